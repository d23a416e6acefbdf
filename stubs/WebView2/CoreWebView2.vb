' Stand-in for the WebView2 browser control: the browser object behind the control, with its environment, settings, profile and cookies; it loads no pages.
Namespace Microsoft.Web.WebView2.Core

    ''' <summary>
    ''' Navigating records the address as Source and raises the control's NavigationStarting and,
    ''' unless a handler cancels, NavigationCompleted, both before Navigate returns. No page is
    ''' fetched or run, so scripts have no result and nothing raises the page's own events
    ''' (requests, responses, downloads, sign-in, certificates, new windows, frames, messages).
    ''' </summary>
    Public Class CoreWebView2
        Private ReadOnly _owner As WinForms.WebView2
        Private ReadOnly _environment As CoreWebView2Environment
        Private ReadOnly _filters As New List(Of KeyValuePair(Of String, CoreWebView2WebResourceContext))
        Private ReadOnly _documentScripts As New List(Of String)
        Private _source As String = String.Empty

        Public Event WebResourceRequested As EventHandler(Of CoreWebView2WebResourceRequestedEventArgs)
        Public Event WebResourceResponseReceived As EventHandler(Of CoreWebView2WebResourceResponseReceivedEventArgs)
        Public Event DownloadStarting As EventHandler(Of CoreWebView2DownloadStartingEventArgs)
        Public Event BasicAuthenticationRequested As EventHandler(Of CoreWebView2BasicAuthenticationRequestedEventArgs)
        Public Event ServerCertificateErrorDetected As EventHandler(Of CoreWebView2ServerCertificateErrorDetectedEventArgs)
        Public Event NewWindowRequested As EventHandler(Of CoreWebView2NewWindowRequestedEventArgs)
        Public Event FrameCreated As EventHandler(Of CoreWebView2FrameCreatedEventArgs)
        Public Event WebMessageReceived As EventHandler(Of CoreWebView2WebMessageReceivedEventArgs)

        Friend Sub New(owner As WinForms.WebView2, environment As CoreWebView2Environment)
            _owner = owner
            _environment = environment
        End Sub

        Public ReadOnly Property Environment As CoreWebView2Environment
            Get
                Return _environment
            End Get
        End Property

        Public ReadOnly Property Settings As New CoreWebView2Settings
        Public ReadOnly Property Profile As New CoreWebView2Profile
        Public ReadOnly Property CookieManager As New CoreWebView2CookieManager
        Public Property IsMuted As Boolean
        Public Property MemoryUsageTargetLevel As CoreWebView2MemoryUsageTargetLevel
        ' No separate browser process runs, so there is no id to give: it stays 0.
        Public ReadOnly Property BrowserProcessId As UInteger
        ' No document is loaded, so it has no title.
        Public ReadOnly Property DocumentTitle As String = String.Empty

        ''' <summary>The last address navigated to (empty before the first).</summary>
        Public ReadOnly Property Source As String
            Get
                Return _source
            End Get
        End Property

        Public Sub AddWebResourceRequestedFilter(uri As String, resourceContext As CoreWebView2WebResourceContext)
            _filters.Add(New KeyValuePair(Of String, CoreWebView2WebResourceContext)(uri, resourceContext))
        End Sub

        Public Sub Navigate(uri As String)
            Dim starting As New CoreWebView2NavigationStartingEventArgs(uri)
            _owner.OnNavigationStarting(starting)
            If starting.Cancel Then
                Return
            End If
            _source = uri
            _owner.OnNavigationCompleted(New CoreWebView2NavigationCompletedEventArgs())
        End Sub

        Public Sub Reload()
            Navigate(_source)
        End Sub

        ''' <summary>No script runs, so the result is JSON for no value.</summary>
        Public Function ExecuteScriptAsync(javaScript As String) As Task(Of String)
            Return Task.FromResult("null")
        End Function

        ''' <summary>Keeps the script and returns its number in the list as its id.</summary>
        Public Function AddScriptToExecuteOnDocumentCreatedAsync(javaScript As String) As Task(Of String)
            _documentScripts.Add(javaScript)
            Return Task.FromResult(CStr(_documentScripts.Count))
        End Function

        ' No page runs here to receive the message.
        Public Sub PostWebMessageAsJson(webMessageAsJson As String)
        End Sub

        ''' <summary>
        ''' For a test, in place of a page: raises WebResourceRequested as a request of the page to
        ''' uri with method would (as if it matched a filter), and returns the event's arguments,
        ''' where a handler may have set Response.
        ''' </summary>
        Public Function RaiseWebResourceRequested(uri As String, method As String) As CoreWebView2WebResourceRequestedEventArgs
            Dim e As New CoreWebView2WebResourceRequestedEventArgs(New CoreWebView2WebResourceRequest(uri, method), CoreWebView2WebResourceContext.All)
            RaiseEvent WebResourceRequested(Me, e)
            Return e
        End Function

        ''' <summary>
        ''' For a test, in place of a page's script: raises WebMessageReceived here and on the
        ''' control, as a message the page posts would.
        ''' </summary>
        Public Sub RaiseWebMessageReceived(webMessageAsJson As String)
            Dim e As New CoreWebView2WebMessageReceivedEventArgs(webMessageAsJson)
            RaiseEvent WebMessageReceived(Me, e)
            _owner.OnWebMessageReceived(e)
        End Sub
    End Class

    Public Class CoreWebView2Environment
        Private ReadOnly _browserExecutableFolder As String
        Private ReadOnly _userDataFolder As String
        Private ReadOnly _options As CoreWebView2EnvironmentOptions

        Private Sub New(browserExecutableFolder As String, userDataFolder As String, options As CoreWebView2EnvironmentOptions)
            _browserExecutableFolder = browserExecutableFolder
            _userDataFolder = userDataFolder
            _options = options
        End Sub

        Public Shared Function CreateAsync(browserExecutableFolder As String, userDataFolder As String, options As CoreWebView2EnvironmentOptions) As Task(Of CoreWebView2Environment)
            Return Task.FromResult(New CoreWebView2Environment(browserExecutableFolder, userDataFolder, options))
        End Function

        ''' <summary>The version of this stand-in, the only browser there is.</summary>
        Public Shared Function GetAvailableBrowserVersionString(Optional browserExecutableFolder As String = Nothing) As String
            Return GetType(CoreWebView2Environment).Assembly.GetName().Version.ToString()
        End Function

        ''' <summary>headers: lines of "name: value".</summary>
        Public Function CreateWebResourceResponse(content As IO.Stream, statusCode As Integer, reasonPhrase As String, headers As String) As CoreWebView2WebResourceResponse
            Return New CoreWebView2WebResourceResponse(content, statusCode, reasonPhrase, New CoreWebView2HttpResponseHeaders(headers))
        End Function
    End Class

    Public Class CoreWebView2EnvironmentOptions
        ' The five-value form is only ever called with Nothing, Nothing, Nothing, False, Nothing,
        ' so the callers do not show what the values stand for; they are not kept.
        Public Sub New(Optional value1 As Object = Nothing, Optional value2 As Object = Nothing, Optional value3 As Object = Nothing, Optional value4 As Boolean = False, Optional value5 As Object = Nothing)
        End Sub

        Public Property AdditionalBrowserArguments As String
    End Class

    Public Class CoreWebView2Settings
        Public Property IsStatusBarEnabled As Boolean
        Public Property AreDefaultContextMenusEnabled As Boolean
        Public Property AreDevToolsEnabled As Boolean
        Public Property UserAgent As String
    End Class

    Public Class CoreWebView2Profile
        Public Property DefaultDownloadFolderPath As String
    End Class

    Public Class CoreWebView2CookieManager
        ''' <summary>No page is loaded, so no site has set a cookie: the list is empty.</summary>
        Public Function GetCookiesAsync(uri As String) As Task(Of List(Of CoreWebView2Cookie))
            Return Task.FromResult(New List(Of CoreWebView2Cookie))
        End Function
    End Class

    ' The callers read a cookie's parts only through CallByName with names from a hidden table.
    Public Class CoreWebView2Cookie
    End Class

    ''' <summary>A frame inside a page; none is ever created here.</summary>
    Public Class CoreWebView2Frame
        Public Event WebMessageReceived As EventHandler(Of CoreWebView2WebMessageReceivedEventArgs)
        Public Event NavigationCompleted As EventHandler(Of CoreWebView2NavigationCompletedEventArgs)

        Public Function ExecuteScriptAsync(javaScript As String) As Task(Of String)
            Return Task.FromResult("null")
        End Function
    End Class

    Public Enum CoreWebView2MemoryUsageTargetLevel
        Normal
    End Enum

End Namespace
