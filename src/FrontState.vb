Imports Newtonsoft.Json.Linq

''' <summary>
''' The main window's shared state: the download rows, the account, the request
''' header values and the helpers front reads.
''' </summary>
Public NotInheritable Class FrontState
    ' Download rows by slot; DownloadCount is the row count and the next slot.
    Public Shared DownloadPanels(-1) As Panel
    Public Shared DownloadProgressBars(-1) As ProgressBar
    Public Shared DownloadAddressLabels(-1) As Label
    Public Shared DownloadTitleLabels(-1) As Label
    Public Shared DownloadStateLabels(-1) As Label
    Public Shared DownloadButtons(-1) As Button
    Public Shared DownloadWorkers(-1) As System.ComponentModel.BackgroundWorker
    Public Shared DownloadCount As Integer
    Public Shared DownloadTags(-1) As String

    ' While set, an entered address is not handled.
    Public Shared SuppressAddressInput As Boolean
    ' The user agent sent with the program's requests, and the one the episode requests send.
    Public Shared ReadOnly UserAgent As String = AppConstants.UserAgent
    Public Shared EpisodeUserAgent As String = String.Empty
    ' The lookup table the episode reply gives.
    Public Shared EpisodeLookup As JToken

    ' The account: its ID (Global.p.wz, the guest, until sign-in), level, status code and count.
    Public Shared Property AccountId As String
        Get
            Return If(String.IsNullOrEmpty(RuntimeState.m_userid), Global.p.wz, RuntimeState.m_userid)
        End Get
        Set(value As String)
            RuntimeState.m_userid = value
        End Set
    End Property
    Public Shared Property AccountLevel As String
        Get
            Return RuntimeState.m_level
        End Get
        Set(value As String)
            RuntimeState.m_level = value
        End Set
    End Property
    Public Shared Property AccountStatus As Integer
        Get
            Return RuntimeState.m_rcode
        End Get
        Set(value As Integer)
            RuntimeState.m_rcode = value
        End Set
    End Property
    Public Shared AccountCount As Integer = -1
End Class
