Imports Newtonsoft.Json.Linq

''' <summary>
''' What a capture window (HeadlessEdge2) asks of the program beyond DownloadService.
''' </summary>
Friend NotInheritable Class CaptureSupport
    ''' <summary>
    ''' An address the page script gave, made whole against the page's address (a relative one is
    ''' completed, a whole one stays); kept as given when either is not an address.
    ''' </summary>
    Public Shared Function CompleteAddress(address As String, baseAddress As String) As String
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
    Public Shared Sub RecordMediaList(pageUrl As String, media As IEnumerable(Of JProperty), name As String, folder As String, subFolder As String)
        DownloadService.RecordEventAsync(NameOf(RecordMediaList), String.Join(vbTab, media.Select(Function(item) item.ToString(Newtonsoft.Json.Formatting.None))), False, String.Join(vbTab, pageUrl, name, folder, subFolder))
    End Sub
End Class

''' <summary>
''' The capture windows' shared state.
''' </summary>
Friend NotInheritable Class CaptureState
    ' Set once a capture window runs a site's script.
    Public Shared ScriptRan As Boolean
    ' Downloads go into a sub-folder named after the day.
    Public Shared DayFolder As Boolean
    ' The next page of the one-shot host runs its script and reloads once.
    Public Shared ReloadOnce As Boolean
End Class

''' <summary>
''' The cookies a capture window read from the site (whole list, and the one kept when it holds a
''' sign-in); nothing else in this program keeps them.
''' </summary>
Friend NotInheritable Class SiteCookies
    Public Shared All As String = String.Empty
    Public Shared SignedIn As String = String.Empty
End Class
