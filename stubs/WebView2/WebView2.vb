' Stand-in for the WebView2 browser control: the Windows Forms control, a plain Control that runs no browser and draws nothing of its own.
Namespace Microsoft.Web.WebView2.WinForms

    ''' <summary>
    ''' The control the browser windows place on their forms. Its CoreWebView2 exists once
    ''' EnsureCoreWebView2Async has run; navigating through that object raises the navigation
    ''' events here.
    ''' </summary>
    Public Class WebView2
        Inherits Control
        Implements System.ComponentModel.ISupportInitialize

        Private _coreWebView2 As Global.Microsoft.Web.WebView2.Core.CoreWebView2

        Public Event CoreWebView2InitializationCompleted As EventHandler(Of Global.Microsoft.Web.WebView2.Core.CoreWebView2InitializationCompletedEventArgs)
        Public Event NavigationStarting As EventHandler(Of Global.Microsoft.Web.WebView2.Core.CoreWebView2NavigationStartingEventArgs)
        Public Event NavigationCompleted As EventHandler(Of Global.Microsoft.Web.WebView2.Core.CoreWebView2NavigationCompletedEventArgs)
        ' Only a page sends a message, and no page runs here: only a test raises this, through
        ' CoreWebView2.RaiseWebMessageReceived.
        Public Event WebMessageReceived As EventHandler(Of Global.Microsoft.Web.WebView2.Core.CoreWebView2WebMessageReceivedEventArgs)

        Public Property AllowExternalDrop As Boolean
        ' The designers only ever set this to Nothing.
        Public Property CreationProperties As Object
        Public Property DefaultBackgroundColor As Color
        Public Property ZoomFactor As Double

        ''' <summary>Nothing until EnsureCoreWebView2Async has run.</summary>
        Public ReadOnly Property CoreWebView2 As Global.Microsoft.Web.WebView2.Core.CoreWebView2
            Get
                Return _coreWebView2
            End Get
        End Property

        ''' <summary>
        ''' Creates the CoreWebView2 once (later calls find it there and do nothing) and raises
        ''' CoreWebView2InitializationCompleted on the calling thread, before the returned task
        ''' completes. Without an environment a default one is made.
        ''' </summary>
        Public Async Function EnsureCoreWebView2Async(Optional environment As Global.Microsoft.Web.WebView2.Core.CoreWebView2Environment = Nothing) As Task
            If _coreWebView2 IsNot Nothing Then
                Return
            End If
            If environment Is Nothing Then
                environment = Await Global.Microsoft.Web.WebView2.Core.CoreWebView2Environment.CreateAsync(Nothing, Nothing, Nothing)
            End If
            _coreWebView2 = New Global.Microsoft.Web.WebView2.Core.CoreWebView2(Me, environment)
            RaiseEvent CoreWebView2InitializationCompleted(Me, New Global.Microsoft.Web.WebView2.Core.CoreWebView2InitializationCompletedEventArgs(True, Nothing))
        End Function

        Friend Sub OnNavigationStarting(e As Global.Microsoft.Web.WebView2.Core.CoreWebView2NavigationStartingEventArgs)
            RaiseEvent NavigationStarting(Me, e)
        End Sub

        Friend Sub OnWebMessageReceived(e As Global.Microsoft.Web.WebView2.Core.CoreWebView2WebMessageReceivedEventArgs)
            RaiseEvent WebMessageReceived(Me, e)
        End Sub

        Friend Sub OnNavigationCompleted(e As Global.Microsoft.Web.WebView2.Core.CoreWebView2NavigationCompletedEventArgs)
            RaiseEvent NavigationCompleted(Me, e)
        End Sub

        ' The designers wrap their property settings in these; nothing waits for the end.
        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
