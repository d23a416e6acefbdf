''' <summary>
''' The browser windows (Edge, pointshop, HeadlessEdge2) on the WebView2 stand-in: each job from
''' where the program starts it to where it stops.
''' </summary>
Public Class BrowserFormsTests
    ''' <summary>
    ''' A page the service cannot read, for an error it hands to the browser: the service opens
    ''' Edge on the task's page, with the configured download folder, listed among the open
    ''' browser windows until it closes.
    ''' </summary>
    <Fact>
    Public Sub DownloadServiceOpensEdgeOnTheTaskPage()
        Using settings As New SettingsFile(), boxes As New MessageBoxCloser()
            Dim listed = down.RuntimeState.activeWindowHandles.Count
            ' The address is read as a file that does not exist; its error names the path.
            Dim address = "file://" & IO.Path.Combine(settings.Folder, down.MessageTexts.UL2, CStr(down.MessageTexts.WL2))

            Dim result = down.DownloadService.ResolveDownloadLink(address, False, "", "", True, down.MessageTexts.RL2, True, False)

            Assert.Equal(down.MessageTexts.eM2, result)
            Assert.Contains(down.MessageTexts.ezw, boxes.Captions)
            Assert.Equal(down.MessageTexts.ezy, settings.Read()(down.AppConstants.cdr)(down.MessageTexts.ezx).ToString())
            Dim browser = Application.OpenForms.OfType(Of down.Edge)().Single()
            Try
                Assert.Equal(String.Format(down.MessageTexts.fab, down.AppConstants.s2), browser.WebView21.CoreWebView2.Source)
                Assert.Equal(settings.Folder, browser.WebView21.CoreWebView2.Profile.DefaultDownloadFolderPath)
                Assert.False(browser.WebView21.CoreWebView2.Settings.IsStatusBarEnabled)
                Assert.Contains(browser.Handle, down.RuntimeState.activeWindowHandles)
                ' Once the page is up the window is shown in the taskbar, which gives it a new
                ' handle: that one is listed in place of the old.
                Dim until = Date.Now.AddSeconds(5)
                While browser.Opacity < 1 AndAlso Date.Now < until
                    Application.DoEvents()
                End While
                Assert.True(browser.ShowInTaskbar)
                Assert.Contains(browser.Handle, down.RuntimeState.activeWindowHandles)
                Assert.Equal(listed + 1, down.RuntimeState.activeWindowHandles.Count)
            Finally
                Dim handle = browser.Handle
                browser.Close()
                Assert.DoesNotContain(handle, down.RuntimeState.activeWindowHandles)
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' In the task mode the window closes once its page has loaded; in any other mode it stays.
    ''' </summary>
    <Fact>
    Public Sub EdgeInTaskModeClosesOnceItsPageHasLoaded()
        Using settings As New SettingsFile()
            Dim task As New down.Edge()
            task.Show()
            task.Mode = down.AppConstants.G2
            task.TaskName = "https://site.test/task"
            task.RetryInitializationAsync()
            Assert.True(task.IsDisposed)

            Dim page As New down.Edge()
            page.Show()
            page.TaskName = "https://site.test/page"
            page.RetryInitializationAsync()
            Assert.False(page.IsDisposed)
            Assert.Equal("https://site.test/page", page.WebView21.CoreWebView2.Source)
            page.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Clicking the account's name opens the point shop, which refuses an account that is not
    ''' logged in: it shows the login message and closes before loading the shop.
    ''' </summary>
    <Fact>
    Public Sub PointshopClosesWithTheLoginMessageWhenNotLoggedIn()
        Dim count = down.FrontState.AccountCount
        Try
            Using settings As New SettingsFile(), boxes As New MessageBoxCloser()
                down.RuntimeState.m_rcode = -1
                down.FrontState.AccountCount = 0
                Dim main = Global.down.My.MyProject.Forms.front
                main.TitleLabel.Text = Global.p.bxp & "-"
                Dim shop = Global.down.My.MyProject.Forms.pointshop

                GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(main.TitleLabel, {EventArgs.Empty})

                Assert.Contains(down.MessageTexts.LoginRequiredTitle, boxes.Captions)
                Assert.True(shop.IsDisposed)
                Assert.Null(shop.Browser.CoreWebView2)
            End Using
        Finally
            down.FrontState.AccountCount = count
        End Try
    End Sub

    ''' <summary>
    ''' A logged-in account gets the shop page. A payment page starts the poll of the account's
    ''' state; the poll gets no answer from the maker's server, so the account stays as it was
    ''' (unpaid), and after the fifth poll the polling stops.
    ''' </summary>
    <Fact>
    Public Sub PointshopPurchaseAnswersUnpaid()
        Dim shopFolder = IO.Path.GetFullPath(String.Format(down.MessageTexts.DownloadFolderFormat, ""))
        Dim pollFile = IO.Path.GetFullPath(String.Format(down.MessageTexts.CheckUrlFormat, "", ""))
        Using settings As New SettingsFile()
            down.RuntimeState.m_rcode = 2
            down.RuntimeState.m_msg = "before"
            Dim shop As New down.pointshop()
            Try
                shop.Show()
                Assert.Equal(shop.StartUrl, shop.Browser.CoreWebView2.Source)
                Assert.True(shop.Browser.CoreWebView2.IsMuted)
                Assert.False(shop.Browser.CoreWebView2.Settings.AreDevToolsEnabled)

                shop.Browser.CoreWebView2.RaiseWebResourceRequested(down.MessageTexts.PaymentMarker1, "GET")
                Assert.True(shop.PollTimer.Enabled)
                shop.Poll(shop.PollTimer, EventArgs.Empty)

                Assert.Equal(2, down.RuntimeState.m_rcode)
                Assert.Equal("before", down.RuntimeState.m_msg)
                Assert.True(shop.PollTimer.Enabled)

                shop.PollCount = 5
                shop.Poll(shop.PollTimer, EventArgs.Empty)
                Assert.False(shop.PollTimer.Enabled)
            Finally
                shop.Close()
                down.RuntimeState.m_rcode = -1
                down.RuntimeState.m_msg = String.Empty
                If IO.Directory.Exists(shopFolder) Then IO.Directory.Delete(shopFolder)
                If IO.File.Exists(pollFile) Then IO.File.Delete(pollFile)
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' The capture window starts its browser, takes the configured download folder, and opens its
    ''' page, unseen.
    ''' </summary>
    <Fact>
    Public Sub HeadlessEdge2StartsItsBrowserAndOpensThePage()
        Using settings As New SettingsFile()
            Dim capture As New down.HeadlessEdge2 With {.curr_url = "https://site.test/watch", .actDelete = False}
            capture.Show()
            Try
                capture.InitializeAsync()

                Assert.Equal("https://site.test/watch", capture.WebView21.CoreWebView2.Source)
                Assert.Equal(settings.Folder, capture.WebView21.CoreWebView2.Profile.DefaultDownloadFolderPath)
                Assert.True(capture.WebView21.CoreWebView2.IsMuted)
                Assert.False(capture.WebView21.CoreWebView2.Settings.IsStatusBarEnabled)
                Assert.Equal(0.0, capture.Opacity)
                Assert.True(capture.CloseTimer.Enabled)
            Finally
                capture.Close()
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' A page's message that its work is done closes the capture window at once, not after its
    ''' whole lifetime.
    ''' </summary>
    <Fact>
    Public Sub HeadlessEdge2ClosesWhenThePageSaysItIsDone()
        Using settings As New SettingsFile()
            Dim capture As New down.HeadlessEdge2 With {.curr_url = "https://site.test/watch", .actDelete = False}
            capture.Show()
            capture.InitializeAsync()

            capture.WebView21.CoreWebView2.RaiseWebMessageReceived((New Newtonsoft.Json.Linq.JObject From {{down.W1.x, down.r2.eyw}}).ToString())

            Assert.Equal(1, capture.CloseTimer.Interval)
            Dim until = Date.Now.AddSeconds(5)
            While Not capture.IsDisposed AndAlso Date.Now < until
                Application.DoEvents()
            End While
            Assert.True(capture.IsDisposed)
        End Using
    End Sub

    ''' <summary>
    ''' The settings file the program reads beside itself, holding a download folder made for the
    ''' test; the file as it was is put back afterwards.
    ''' </summary>
    Private NotInheritable Class SettingsFile
        Implements IDisposable

        Private ReadOnly filePath As String = Application.StartupPath & down.AppConstants.f3
        Private ReadOnly before As String
        Public ReadOnly Folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "down-browser-" & Guid.NewGuid().ToString("N"))

        Public Sub New()
            If IO.File.Exists(filePath) Then before = IO.File.ReadAllText(filePath)
            IO.Directory.CreateDirectory(Folder)
            Dim section As New Newtonsoft.Json.Linq.JObject
            section(down.AppConstants.b1) = Folder
            section(down.W1.M) = Folder
            section(down.AppConstants.storageFolderKey) = Folder
            Dim settings As New Newtonsoft.Json.Linq.JObject
            settings(down.AppConstants.cdr) = section
            settings(down.W1.E) = section
            settings(down.AppConstants.configSection) = section
            IO.File.WriteAllText(filePath, settings.ToString())
        End Sub

        Public Function Read() As Newtonsoft.Json.Linq.JObject
            Return Newtonsoft.Json.Linq.JObject.Parse(IO.File.ReadAllText(filePath))
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            If before Is Nothing Then IO.File.Delete(filePath) Else IO.File.WriteAllText(filePath, before)
            IO.Directory.Delete(Folder, True)
        End Sub
    End Class

    ''' <summary>
    ''' Answers the message boxes shown meanwhile, as a user closing them would, and keeps their
    ''' captions.
    ''' </summary>
    Private NotInheritable Class MessageBoxCloser
        Implements IDisposable

        Private ReadOnly ticker As New Timer With {.Interval = 100}
        Public ReadOnly Captions As New List(Of String)

        Public Sub New()
            AddHandler ticker.Tick, Sub()
                                        For Each box In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.GetType().Name.Contains("MessageBox")).ToList()
                                            Captions.Add(box.Text)
                                            box.Close()
                                        Next
                                    End Sub
            ticker.Start()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ticker.Dispose()
        End Sub
    End Class
End Class
