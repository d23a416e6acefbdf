Imports Newtonsoft.Json.Linq

' HeadlessEdge2 and pointshop come from builds that named this program's members otherwise.
' Each class below answers to such a name and forwards to the member of the same role here.

''' <summary>
''' DownloadService under HeadlessEdge2's name.
''' </summary>
Friend NotInheritable Class acz
    Public Shared Sub cjv(category As String, message As String, report As Boolean, detail As String)
        DownloadService.RecordEventAsync(category, message, report, detail)
    End Sub

    Public Shared Function cjs(text As String) As String
        Return DownloadService.SanitizeFileName(text)
    End Function

    Public Shared Function cjt(text As String) As String
        Return DownloadService.SanitizePathName(text)
    End Function

    Public Shared Function c(url As String, forceHttps As Boolean, userAgent As String, cacheControl As String, showMsgbox As Boolean, html As String, noClick As Boolean, getRealSource As Boolean) As String
        Return DownloadService.ResolveDownloadLink(url, forceHttps, userAgent, cacheControl, showMsgbox, html, noClick, getRealSource)
    End Function

    Public Shared Function d(url As String, path As String, chk As Boolean, kind As String, cookie As String, pv As String) As Boolean
        Return DownloadService.DownloadPlaylist(url, path, chk, kind, cookie, pv)
    End Function

    Public Shared Function f(text As String) As Integer
        Return DownloadService.ParseDuration(text)
    End Function

    Public Shared Function g(text As String, b1 As Boolean) As String
        Return DownloadService.ShortenName(text, b1)
    End Function

    Public Shared Function h(url As String, replacedel As String, kind As String, pv As String, pageText As String, enOC As Boolean) As JObject
        Return DownloadService.FetchMediaInfo(url, replacedel, kind, pv, pageText, enOC)
    End Function

    Public Shared Sub k(url As String)
        DownloadService.OpenLink(url)
    End Sub

    Public Shared Sub B(taskId As String, delay As Integer)
        DownloadService.RunAfterDelay(taskId, delay)
    End Sub

    ''' <summary>
    ''' The short notice some account levels get when a download starts (StartDownload
    ''' shows it for three levels the same way).
    ''' </summary>
    Public Shared Sub w()
        My.Forms.DownloadNotice.Show()
    End Sub

    ''' <summary>
    ''' An address the page script gave, made whole against the page's address (a relative one is
    ''' completed, a whole one stays); kept as given when either is not an address.
    ''' </summary>
    Public Shared Function I(address As String, baseAddress As String) As String
        Dim baseUri As Uri = Nothing
        Dim whole As Uri = Nothing
        If Uri.TryCreate(baseAddress, UriKind.Absolute, baseUri) AndAlso Uri.TryCreate(baseUri, address, whole) Then
            Return whole.ToString()
        End If
        Return address
    End Function

    ''' <summary>
    ''' A list of media the page script found. This program has no routine that downloads such a
    ''' list, so the list is recorded in the log and nothing is queued.
    ''' </summary>
    Public Shared Sub z(pageUrl As String, media As IEnumerable(Of JProperty), name As String, folder As String, subFolder As String)
        DownloadService.RecordEventAsync(NameOf(z), String.Join(vbTab, media.Select(Function(item) item.ToString(Newtonsoft.Json.Formatting.None))), False, String.Join(vbTab, pageUrl, name, folder, subFolder))
    End Sub
End Class

''' <summary>
''' FileUtils under HeadlessEdge2's name.
''' </summary>
Friend NotInheritable Class R1
    Public Shared Function cfm() As JObject
        Return FileUtils.LoadConfig()
    End Function

    Public Shared Sub cfn(path As String, showMessage As Boolean, reportUnknown As Boolean)
        FileUtils.EnsureDirectory(path, showMessage, reportUnknown)
    End Sub
End Class

''' <summary>
''' RuntimeState under HeadlessEdge2's name. E, H and I have no counterpart here and are kept in
''' this class.
''' </summary>
Friend NotInheritable Class acs
    ' Set once a capture window runs a site's script.
    Public Shared E As Boolean
    ' Downloads go into a sub-folder named after the day.
    Public Shared H As Boolean
    ' The next page of the one-shot host runs its script and reloads once.
    Public Shared I As Boolean

    ' The quality dialog's input list and its result.
    Public Shared Property O As JArray
        Get
            Return RuntimeState.N
        End Get
        Set(value As JArray)
            RuntimeState.N = value
        End Set
    End Property
    Public Shared Property P As JArray
        Get
            Return RuntimeState.O
        End Get
        Set(value As JArray)
            RuntimeState.O = value
        End Set
    End Property
    ' The proxy's user and password, answered to a page's sign-in request.
    Public Shared ReadOnly Property S As String
        Get
            Return RuntimeState.R
        End Get
    End Property
    Public Shared ReadOnly Property T As String
        Get
            Return RuntimeState.S
        End Get
    End Property
    ' The extra browser argument for the disk setting.
    Public Shared ReadOnly Property Y As Boolean
        Get
            Return RuntimeState.m_huidisk
        End Get
    End Property
    ' The system's name, given in a failure report.
    Public Shared ReadOnly Property D As String
        Get
            Return RuntimeState.OsName
        End Get
    End Property
    ' The account level (StartDownload compares FrontState.AccountLevel, the same value, with three levels).
    Public Shared ReadOnly Property cid As String
        Get
            Return RuntimeState.m_level
        End Get
    End Property
    ' The download rows' state captions.
    Public Shared ReadOnly Property ciq As Label()
        Get
            Return RuntimeState.DownloadStates
        End Get
    End Property
End Class

''' <summary>
''' The cookies a capture window read from the site (whole list, and the one kept when it holds a
''' sign-in); nothing else in this program keeps them.
''' </summary>
Friend NotInheritable Class c
    Public Shared l As String = String.Empty
    Public Shared k As String = String.Empty
End Class

''' <summary>
''' The main window's controls under pointshop's names (its Label14, Timer1 and ComboBox1 are
''' front's ChangesLabel, Timer7 and QualityComboBox; its Label39, the end of the membership, is
''' shown in VersionLabel, the account's level beside the account name).
''' </summary>
Friend NotInheritable Class Main
    Public Shared ReadOnly Property Label14 As Label
        Get
            Return My.Forms.front.ChangesLabel
        End Get
    End Property
    Public Shared ReadOnly Property Label39 As Label
        Get
            Return My.Forms.front.VersionLabel
        End Get
    End Property
    Public Shared ReadOnly Property Timer1 As Timer
        Get
            Return My.Forms.front.Timer7
        End Get
    End Property
    Public Shared ReadOnly Property ComboBox1 As ComboBox
        Get
            Return My.Forms.front.QualityComboBox
        End Get
    End Property
End Class
