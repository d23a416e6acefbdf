' Stand-in for the WebView2 browser control: the event arguments and what they carry (requests, responses, headers, downloads, sign-in, certificates, frames).
Namespace Microsoft.Web.WebView2.Core

    Public Class CoreWebView2InitializationCompletedEventArgs
        Inherits EventArgs

        Friend Sub New(isSuccess As Boolean, initializationException As Exception)
            Me.IsSuccess = isSuccess
            Me.InitializationException = initializationException
        End Sub

        Public ReadOnly Property IsSuccess As Boolean
        Public ReadOnly Property InitializationException As Exception
    End Class

    Public Class CoreWebView2NavigationStartingEventArgs
        Inherits EventArgs

        Friend Sub New(uri As String)
            Me.Uri = uri
        End Sub

        Public ReadOnly Property Uri As String
        ''' <summary>Set by a handler to stop the navigation: Source stays as it was.</summary>
        Public Property Cancel As Boolean
    End Class

    Public Class CoreWebView2NavigationCompletedEventArgs
        Inherits EventArgs
    End Class

    ' From here on, nothing in the stand-in raises the events these belong to: each needs a page
    ' (a test raises WebResourceRequested and WebMessageReceived through CoreWebView2's Raise...).

    Public Class CoreWebView2WebMessageReceivedEventArgs
        Inherits EventArgs

        Friend Sub New(webMessageAsJson As String)
            Me.WebMessageAsJson = webMessageAsJson
        End Sub

        Public ReadOnly Property WebMessageAsJson As String
    End Class

    Public Class CoreWebView2NewWindowRequestedEventArgs
        Inherits EventArgs

        Public ReadOnly Property Uri As String
        Public Property Handled As Boolean
    End Class

    Public Class CoreWebView2DownloadStartingEventArgs
        Inherits EventArgs

        Public ReadOnly Property DownloadOperation As CoreWebView2DownloadOperation
    End Class

    Public Class CoreWebView2DownloadOperation
        ' The callers' handlers take (Object, CoreWebView2DownloadStartingEventArgs); with Option
        ' Strict Off that binds to a plain EventHandler.
        Public Event BytesReceivedChanged As EventHandler

        Public ReadOnly Property BytesReceived As Long
        Public ReadOnly Property TotalBytesToReceive As Long
        Public ReadOnly Property EstimatedEndTime As Date
    End Class

    Public Class CoreWebView2BasicAuthenticationRequestedEventArgs
        Inherits EventArgs

        Public ReadOnly Property Response As New CoreWebView2BasicAuthenticationResponse
    End Class

    Public Class CoreWebView2BasicAuthenticationResponse
        Public Property UserName As String
        Public Property Password As String
    End Class

    Public Class CoreWebView2ServerCertificateErrorDetectedEventArgs
        Inherits EventArgs

        Public ReadOnly Property ServerCertificate As New CoreWebView2Certificate
        Public Property Action As CoreWebView2ServerCertificateErrorAction
    End Class

    Public Class CoreWebView2Certificate
        Public ReadOnly Property ValidFrom As Date
        Public ReadOnly Property ValidTo As Date
    End Class

    Public Enum CoreWebView2ServerCertificateErrorAction
        [Default]
    End Enum

    Public Class CoreWebView2FrameCreatedEventArgs
        Inherits EventArgs

        Public ReadOnly Property Frame As CoreWebView2Frame
    End Class

    Public Class CoreWebView2WebResourceRequestedEventArgs
        Inherits EventArgs

        Friend Sub New(request As CoreWebView2WebResourceRequest, resourceContext As CoreWebView2WebResourceContext)
            Me.Request = request
            Me.ResourceContext = resourceContext
        End Sub

        Public ReadOnly Property Request As CoreWebView2WebResourceRequest
        Public ReadOnly Property ResourceContext As CoreWebView2WebResourceContext
        ''' <summary>Set by a handler to answer the request itself.</summary>
        Public Property Response As CoreWebView2WebResourceResponse
    End Class

    Public Class CoreWebView2WebResourceResponseReceivedEventArgs
        Inherits EventArgs

        Public ReadOnly Property Request As CoreWebView2WebResourceRequest
        Public ReadOnly Property Response As CoreWebView2WebResourceResponseView
    End Class

    Public Class CoreWebView2WebResourceRequest
        Friend Sub New(uri As String, method As String)
            Me.Uri = uri
            Me.Method = method
        End Sub

        Public ReadOnly Property Uri As String
        Public ReadOnly Property Method As String
        Public ReadOnly Property Headers As New CoreWebView2HttpRequestHeaders
    End Class

    ''' <summary>An answer made by CoreWebView2Environment.CreateWebResourceResponse.</summary>
    Public Class CoreWebView2WebResourceResponse
        Friend Sub New(content As IO.Stream, statusCode As Integer, reasonPhrase As String, headers As CoreWebView2HttpResponseHeaders)
            Me.Content = content
            Me.StatusCode = statusCode
            Me.ReasonPhrase = reasonPhrase
            Me.Headers = headers
        End Sub

        Public ReadOnly Property Content As IO.Stream
        Public ReadOnly Property StatusCode As Integer
        Public ReadOnly Property ReasonPhrase As String
        Public ReadOnly Property Headers As CoreWebView2HttpResponseHeaders
    End Class

    ''' <summary>A response as it came from the network.</summary>
    Public Class CoreWebView2WebResourceResponseView
        Public ReadOnly Property StatusCode As Integer
        Public ReadOnly Property Headers As New CoreWebView2HttpResponseHeaders(Nothing)

        ' No body ever came through.
        Public Function GetContentAsync() As Task(Of IO.Stream)
            Return Task.FromResult(Of IO.Stream)(Nothing)
        End Function
    End Class

    Public Enum CoreWebView2WebResourceContext
        All
        Fetch
        XmlHttpRequest
        Font
    End Enum

    ''' <summary>Header names compare without case; SetHeader replaces a header of the same name.</summary>
    Public Class CoreWebView2HttpRequestHeaders
        Private ReadOnly _headers As New List(Of KeyValuePair(Of String, String))

        Public Sub SetHeader(name As String, value As String)
            _headers.RemoveAll(Function(h) String.Equals(h.Key, name, StringComparison.OrdinalIgnoreCase))
            _headers.Add(New KeyValuePair(Of String, String)(name, value))
        End Sub

        ' For Each over the headers yields name/value pairs.
        Public Function GetEnumerator() As IEnumerator(Of KeyValuePair(Of String, String))
            Return _headers.GetEnumerator()
        End Function
    End Class

    ''' <summary>Read from lines of "name: value"; names compare without case.</summary>
    Public Class CoreWebView2HttpResponseHeaders
        Private ReadOnly _headers As New List(Of KeyValuePair(Of String, String))

        Friend Sub New(headers As String)
            If headers Is Nothing Then
                Return
            End If
            For Each line As String In headers.Split({ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
                Dim colon As Integer = line.IndexOf(":"c)
                If colon > 0 Then
                    _headers.Add(New KeyValuePair(Of String, String)(line.Substring(0, colon).Trim(), line.Substring(colon + 1).Trim()))
                End If
            Next
        End Sub

        Public Function Contains(name As String) As Boolean
            Return _headers.Exists(Function(h) String.Equals(h.Key, name, StringComparison.OrdinalIgnoreCase))
        End Function

        ''' <summary>The first header of that name, or Nothing.</summary>
        Public Function GetHeader(name As String) As String
            Return _headers.Find(Function(h) String.Equals(h.Key, name, StringComparison.OrdinalIgnoreCase)).Value
        End Function

        ' For Each over the headers yields name/value pairs.
        Public Function GetEnumerator() As IEnumerator(Of KeyValuePair(Of String, String))
            Return _headers.GetEnumerator()
        End Function
    End Class

End Namespace
