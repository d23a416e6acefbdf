Imports System.IO
Imports Newtonsoft.Json.Linq
Imports down

Public Class ServicesTests
    Private Shared Function Scratch(name As String) As String
        Dim folder = Path.Combine(Path.GetTempPath(), "down-tests", name & "-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.GetDirectoryName(folder))
        Return folder
    End Function

    <Fact>
    Public Sub LoadConfigReadsTheSettingsFile()
        WithSettings(Sub(settings) settings("ServerUrl") = "http://127.0.0.1:1/",
                     Sub() Assert.Equal("http://127.0.0.1:1/", CStr(FileUtils.LoadConfig()("ServerUrl"))))
    End Sub

    <Fact>
    Public Sub EnsureDirectoryMakesTheWholePath()
        Dim folder = Path.Combine(Scratch("dir"), "a", "b")
        FileUtils.EnsureDirectory(folder, False, False)
        Assert.True(Directory.Exists(folder))
    End Sub

    <Fact>
    Public Sub EnsureDirectoryFailureIsSortedAndLoggedWithoutMessage()
        Dim blocker = Scratch("blocker")
        File.WriteAllText(blocker, "a file where the folder should go")
        WithSettings(Sub(settings) settings(AppConstants.SettingKey)(AppConstants.SaveLogKey) = True,
            Sub()
                Dim shown = Answering(Sub() FileUtils.EnsureDirectory(Path.Combine(blocker, "child"), False, True))
                Assert.Empty(shown)
                Assert.False(Directory.Exists(Path.Combine(blocker, "child")))
                Assert.True(Eventually(Function() File.Exists(LogPath) AndAlso File.ReadAllText(LogPath).Contains(Path.Combine(blocker, "child"))))
            End Sub)
    End Sub

    Private Shared ReadOnly Property LogPath As String
        Get
            Return Application.StartupPath & AppConstants.DownloaderLogPath
        End Get
    End Property

    <Fact>
    Public Sub RecordEventAsyncWritesTheEventWhileLoggingIsOn()
        Dim message = "event " & Guid.NewGuid().ToString("N")
        WithSettings(Sub(settings) settings(AppConstants.SettingKey)(AppConstants.SaveLogKey) = True,
                     Sub() Call "category".RecordEventAsync(message, False, "detail"))
        Assert.True(Eventually(Function() File.Exists(LogPath) AndAlso File.ReadAllText(LogPath).Contains(message)))
    End Sub

    <Fact>
    Public Sub RecordEventAsyncWritesNothingWhileLoggingIsOff()
        Dim message = "quiet " & Guid.NewGuid().ToString("N")
        WithSettings(Sub(settings)
                         settings(AppConstants.SettingKey)(AppConstants.SaveLogKey) = False
                         settings(AppConstants.SettingKey)(AppConstants.DebugLogKey) = True
                     End Sub,
                     Sub()
                         DownloadService.RecordEventAsync("category", message, False, "detail")
                         Threading.Thread.Sleep(300)
                     End Sub)
        Assert.False(File.Exists(LogPath) AndAlso File.ReadAllText(LogPath).Contains(message))
    End Sub

    <Fact>
    Public Sub TryWriteFileWritesTheTextAndMakesItsFolder()
        Dim target = Path.Combine(Scratch("write"), "sub", "file.txt")
        Assert.True(target.TryWriteFile("text", False))
        Assert.Equal("text", File.ReadAllText(target))
    End Sub

    <Fact>
    Public Sub WriteTextWithTimeoutAppendsOrReplaces()
        Dim target = Scratch("timeout") & ".txt"
        FileUtils.WriteTextWithTimeout(target, "one")
        Assert.True(Eventually(Function() File.Exists(target) AndAlso File.ReadAllText(target).StartsWith("one")))
        Threading.Thread.Sleep(200)
        FileUtils.WriteTextWithTimeout(target, "two", True)
        Assert.True(Eventually(Function() File.ReadAllText(target).Contains("two")), File.ReadAllText(target))
        Assert.StartsWith("one", File.ReadAllText(target))
    End Sub

    <Fact>
    Public Sub OpenLinkThatCannotOpenOffersToCopyIt()
        Dim shown = Answering(Sub() Call "/nonexistent/down-test-folder".OpenLink())
        Assert.Single(shown)
        Assert.Contains("/nonexistent/down-test-folder", shown(0))
    End Sub

    <Fact>
    Public Sub SanitizeNamesLeaveNoInvalidCharacter()
        Dim file = DownloadService.SanitizeFileName("a/b" & ChrW(0) & "c")
        Assert.DoesNotContain(file, Function(c) Path.GetInvalidFileNameChars().Contains(c))
        Assert.StartsWith("a", file)
        Dim folder = DownloadService.SanitizePathName("x" & ChrW(0) & "y")
        Assert.DoesNotContain(folder, Function(c) Path.GetInvalidPathChars().Contains(c))
    End Sub

    <Fact>
    Public Sub ParseDurationReadsPlainSeconds()
        Assert.Equal(75, DownloadService.ParseDuration("75"))
    End Sub

    <Fact>
    Public Sub DecodeUnicodeEscapesLeavesPlainTextAlone()
        Assert.Equal("plain text", DownloadService.DecodeUnicodeEscapes("plain text"))
    End Sub

    <Fact>
    Public Sub ResolveDownloadLinkResolvesTheLinkAgainstThePage()
        Dim link = DownloadService.ResolveDownloadLink("http://127.0.0.1:9/dir/list", showMsgbox_in:=False, html_in:="no variant here")
        Assert.StartsWith("http://127.0.0.1:9/dir/", link)
    End Sub

    <Fact>
    Public Sub FetchMediaInfoGivesOneEntryForAnUnreachablePage()
        Dim info = DownloadService.FetchMediaInfo("http://127.0.0.1:9/none")
        Assert.NotNull(info)
    End Sub

    <Fact>
    Public Sub FetchMediaInfoNamesAnUnnamedKindAfterTheAddress()
        Dim info = DownloadService.FetchMediaInfo("http://127.0.0.1:9/dir/clip", kind:=MessageTexts.eO2, pageText:="# no entries")
        Assert.Contains(MessageTexts.fO2, CStr(info(AppConstants.Q)))
    End Sub

    ''' <summary>
    ''' The queued entry's download (an Async Sub) stops at the downloader, whose name is hidden; that
    ''' failure reaches the context the call ran in, caught here.
    ''' </summary>
    <Fact>
    Public Sub CheckDownloadStatusQueuesTheEntryWhenThePageFails()
        ' The main window, which takes the entry, exists first: making a window puts the window
        ' system's own context in place.
        Assert.NotNull(Global.down.My.MyProject.Forms.front)
        Dim context As New CatchingContext()
        Dim saved = Threading.SynchronizationContext.Current
        Threading.SynchronizationContext.SetSynchronizationContext(context)
        Try
            Assert.Equal(2, DownloadService.CheckDownloadStatus("name", "http://127.0.0.1:9/none"))
        Finally
            Threading.SynchronizationContext.SetSynchronizationContext(saved)
        End Try
        Assert.IsType(Of ComponentModel.Win32Exception)(context.Failures.Single())
    End Sub

    Private NotInheritable Class CatchingContext
        Inherits Threading.SynchronizationContext
        Public ReadOnly Failures As New List(Of Exception)

        Public Overrides Sub Post(callback As Threading.SendOrPostCallback, state As Object)
            Try
                callback(state)
            Catch ex As Exception
                Failures.Add(ex)
            End Try
        End Sub
    End Class

    <Fact>
    Public Sub DownloadPlaylistFromTextAddsARow()
        Dim rows = FrontState.DownloadCount
        Dim folder = Scratch("playlist")
        Answering(Sub() DownloadService.DownloadPlaylist("http://127.0.0.1:9/none", folder, False, "no segments"))
        Assert.Equal(rows + 1, FrontState.DownloadCount)
    End Sub
End Class
