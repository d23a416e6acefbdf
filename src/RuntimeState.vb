Imports Newtonsoft.Json.Linq

''' <summary>
''' The program's shared state. Members that are one value under two names share one storage.
''' </summary>
Public NotInheritable Class RuntimeState
    ' Extra request headers copied onto every page request.
    Public Shared B As New JObject
    ' The parsed proxy setting (T/U/R/S are the same values under the services' names).
    Public Shared ProxyHost As String = String.Empty
    Public Shared ProxyPort As Integer
    Public Shared ProxyUser As String = String.Empty
    Public Shared ProxyPassword As String = String.Empty
    Public Shared Property T As String
        Get
            Return ProxyHost
        End Get
        Set(value As String)
            ProxyHost = value
        End Set
    End Property
    Public Shared Property U As Integer
        Get
            Return ProxyPort
        End Get
        Set(value As Integer)
            ProxyPort = value
        End Set
    End Property
    Public Shared Property R As String
        Get
            Return ProxyUser
        End Get
        Set(value As String)
            ProxyUser = value
        End Set
    End Property
    Public Shared Property S As String
        Get
            Return ProxyPassword
        End Get
        Set(value As String)
            ProxyPassword = value
        End Set
    End Property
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
    Public Shared Property cfh As String
        Get
            Return ServerUrl
        End Get
        Set(value As String)
            ServerUrl = value
        End Set
    End Property

    ' Dark mode: one switch under four names.
    Public Shared DarkMode As Boolean
    Public Shared Property cfi As Boolean
        Get
            Return DarkMode
        End Get
        Set(value As Boolean)
            DarkMode = value
        End Set
    End Property
    Public Shared Property ThemeEnabled As Boolean
        Get
            Return DarkMode
        End Get
        Set(value As Boolean)
            DarkMode = value
        End Set
    End Property
    Public Shared Property UseWindowRegion As Boolean
        Get
            Return DarkMode
        End Get
        Set(value As Boolean)
            DarkMode = value
        End Set
    End Property

    ' The selection dialog's input list and its result.
    Public Shared N As New JArray
    Public Shared O As New JArray

    ' Markers ForceExit leaves, the failure-report level, the fatal IO flag, the account status.
    Public Shared cfa As String
    Public Shared cfb As String
    Public Shared cfc As Integer
    Public Shared h1 As Boolean
    Public Shared d As String = String.Empty
    ' The identifier entered at sign-up.
    Public Shared cfe As String
    ' Download rows: progress bars, row controls, next free slot.
    ' Download rows: the main window's rows (n), with each row's pulsing timer in cfo.
    Public Shared cfo(-1) As Timer
    Public Shared ReadOnly Property cfk As ProgressBar()
        Get
            Return Global.down.FrontState.DownloadProgressBars
        End Get
    End Property
    Public Shared ReadOnly Property cfq As Integer
        Get
            Return Global.down.FrontState.DownloadCount
        End Get
    End Property
    Public Shared ReadOnly Property DownloadCount As Integer
        Get
            Return Global.down.FrontState.DownloadCount
        End Get
    End Property
    Public Shared ReadOnly Property DownloadStates As Label()
        Get
            Return Global.down.FrontState.DownloadStateLabels
        End Get
    End Property
    Public Shared ReadOnly Property DownloadGrids As Panel()
        Get
            Return Global.down.FrontState.DownloadPanels
        End Get
    End Property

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
