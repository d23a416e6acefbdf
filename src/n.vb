Imports Newtonsoft.Json.Linq

''' <summary>
''' The main window's shared state: the download rows (n.h … n.o, count n.p), the account, the
''' request header values and the helpers front reads under these names.
''' </summary>
Public NotInheritable Class n
    ' Download rows by slot: container, progress bar, address, name/status, state caption,
    ' button, worker; p is the row count and the next slot; axv is each row's kind.
    Public Shared h(-1) As Panel
    Public Shared i(-1) As ProgressBar
    Public Shared j(-1) As Label
    Public Shared k(-1) As Label
    Public Shared l(-1) As Label
    Public Shared m(-1) As Button
    Public Shared o(-1) As System.ComponentModel.BackgroundWorker
    Public Shared p As Integer
    Public Shared axv(-1) As String

    ' While set, an entered address is not handled.
    Public Shared a As Boolean
    ' The user agent sent with the program's requests, and the one the episode requests send.
    Public Shared ReadOnly b As String = AppConstants.UserAgent
    Public Shared c As String = String.Empty
    ' The lookup table the episode reply gives.
    Public Shared q As JToken

    ' The account: its ID (Global.p.wz, the guest, until sign-in), level, status code and count.
    Public Shared Property axm As String
        Get
            Return If(String.IsNullOrEmpty(RuntimeState.m_userid), Global.p.wz, RuntimeState.m_userid)
        End Get
        Set(value As String)
            RuntimeState.m_userid = value
        End Set
    End Property
    Public Shared Property axn As String
        Get
            Return RuntimeState.m_level
        End Get
        Set(value As String)
            RuntimeState.m_level = value
        End Set
    End Property
    Public Shared Property axo As Integer
        Get
            Return RuntimeState.m_rcode
        End Get
        Set(value As Integer)
            RuntimeState.m_rcode = value
        End Set
    End Property
    Public Shared axt As Integer = -1

    ' The maker's server.
    Public Shared ReadOnly Property axq As String
        Get
            Return RuntimeState.ServerUrl
        End Get
    End Property

    Public Shared Function axw(text As String) As String
        Return DownloadService.SanitizeFileName(text)
    End Function

    Public Shared Function axx(text As String) As String
        Return DownloadService.SanitizePathName(text)
    End Function

    ' The site an address belongs to.
    Public Shared Function axy(url As String) As String
        Return DownloadService.GetRegistrableHost(url)
    End Function

    Public Shared Function axz(text As String) As String
        Return DownloadService.DecodeUnicodeEscapes(text)
    End Function
End Class
