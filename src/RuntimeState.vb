Imports Newtonsoft.Json.Linq

''' <summary>
''' The program's shared state.
''' </summary>
Public NotInheritable Class RuntimeState
    ' Extra request headers copied onto every page request.
    Public Shared ExtraHeaders As New JObject
    ' The parsed proxy setting.
    Public Shared ProxyHost As String = String.Empty
    Public Shared ProxyPort As Integer
    Public Shared ProxyUser As String = String.Empty
    Public Shared ProxyPassword As String = String.Empty
    Public Shared wsUsername As String = String.Empty
    Public Shared wsPassword As String = String.Empty

    ' The maker's server address: the settings file's ServerUrl (this machine's stand-in).
    Private Shared serverAddress As String
    Public Shared Property ServerUrl As String
        Get
            If serverAddress Is Nothing Then serverAddress = CStr(FileUtils.LoadConfig()(NameOf(ServerUrl)))
            Return serverAddress
        End Get
        Set(value As String)
            serverAddress = value
        End Set
    End Property

    ' Dark mode.
    Public Shared DarkMode As Boolean

    ' The selection dialog's input list and its result.
    Public Shared SelectionInput As New JArray
    Public Shared SelectionResult As New JArray

    ' Markers ForceExit leaves, the failure-report level, the fatal IO flag, the account state.
    Public Shared ExitMarker1 As String
    Public Shared ExitMarker2 As String
    Public Shared FailureReportLevel As Integer
    Public Shared FatalIoError As Boolean
    Public Shared AccountState As String = String.Empty
    ' The e-mail address entered at sign-up.
    Public Shared SignUpEmail As String
    ' Each download row's pulsing timer (the rows are FrontState's).
    Public Shared DownloadPulseTimers(-1) As Timer

    Public Shared autostart As Boolean
    Public Shared ForbidDownloadLog As Boolean
    Public Shared activeWindowHandles As New List(Of IntPtr)
    Public Shared FfmpegVersion As String = String.Empty
    Public Shared ShowNotify As Boolean
    Public Shared HighlightDownloaded As Boolean
    Public Shared ToolBusy As Boolean
    Public Shared OsName As String = AppConstants.OsNameUnset
    Public Shared DetectLinks As Boolean
    Public Shared CounterQuery As String = String.Empty
    Public Shared TermsPending As Integer

    ' The logged-in account (m_rcode -1: not logged in).
    Public Shared m_email As String = String.Empty
    Public Shared m_pw As String = String.Empty
    Public Shared m_hwid As String = String.Empty
    Public Shared m_rcode As Integer = -1
    Public Shared m_huidisk As Boolean
    Public Shared m_userid As String
    Public Shared m_userpw As String
    Public Shared m_level As String
    Public Shared m_msg As String = String.Empty
    Public Shared m_last As Date
    Public Shared m_lasttime As String = String.Empty
    Public Shared m_cdiff As Long
End Class
