Imports System.IO
Imports Microsoft.Web.WebView2.Core
Imports Newtonsoft.Json.Linq

''' <summary>
''' Hosts the point shop in a WebView2 control. It also keeps the server-side account state in step
''' with what the user does on the shop pages. On load it refuses to open without a login
''' (RuntimeState.m_rcode of -1), hides the window from screen capture and starts the browser,
''' falling back to the temp folder if the first start fails. Requests the filter matches get a
''' header chosen by URL, a 403 for one suffix, and a close of the form when sign-up completes.
''' Payment URLs start PollTimer, which posts the account's credentials up to five times, checks the
''' signed XML reply and pushes the result into RuntimeState and the front form. intTimerCnt and
''' isJoinMode carry state between these event handlers, and pages can post messages that save a
''' file or record an event.
''' </summary>
Public Class pointshop
#Region "외부 프로세스 캡처화면 감춤"
    ''' <summary>
    ''' Win32 call that sets how a window may be captured; with WDA_MONITOR its contents show only
    ''' on the monitor and are left out of screen captures and recordings.
    ''' </summary>
    Public Declare Function SetWindowDisplayAffinity Lib "user32.dll" (ByVal p0 As IntPtr, ByVal p1 As UInteger) As UInteger
    Private Const WDA_NONE As UInteger = &H0UI
    Private Const WDA_MONITOR As UInteger = &H1UI
#End Region

#Region "변수선언"
    ''' <summary>
    ''' Built once when the form instance is constructed, so it carries the RuntimeState credentials
    ''' and ProductVersion as they were then; later changes to those values do not reach the URL
    ''' navigated to.
    ''' </summary>
    Public StartUrl As String = String.Format(MessageTexts.ShopUrlFormat, RuntimeState.m_email, RuntimeState.m_pw, RuntimeState.m_hwid, ProductVersion.Replace(MessageTexts.VersionFind, MessageTexts.VersionReplace))
    ''' <summary>
    ''' Counts PollTimer ticks since the last payment request; reset to 0 there and read by the tick
    ''' handler, which polls while it is 1 to 5 and stops the timer at 6.
    ''' </summary>
    Dim intTimerCnt As Integer = 0
    ''' <summary>
    ''' Set once the sign-up page's script has run; cleared by the first matching sign-up API
    ''' request, so the completion message and Close happen only once.
    ''' </summary>
    Dim isJoinMode As Boolean = False
#End Region

#Region "폼로드"
    Private Sub pointshop_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' An m_rcode of -1 means no account state is loaded, so the form is closed from inside its
        ' own Load handler and the browser is never created.
        If RuntimeState.m_rcode = -1 Then
            DownloadService.RecordEventAsync(MessageTexts.LoadDeniedCategory, MessageTexts.LoadDeniedMessage, False, MessageTexts.LoadDeniedDetail)
            MsgBox(MessageTexts.LoginRequiredMessage, CType(MessageTexts.LoginRequiredStyle, MsgBoxStyle), MessageTexts.LoginRequiredTitle)
            Close()

        Else
            DownloadService.RecordEventAsync(MessageTexts.LoadCategory, MessageTexts.LoadMessage, False, MessageTexts.LoadDetail)

            Try
                ' Any exception from the native call, such as a missing entry point on an older
                ' Windows, is ignored, and the form still opens without capture exclusion.
                SetWindowDisplayAffinity(Me.Handle, WDA_MONITOR)
            Catch ex As Exception

            End Try

            ' InitializeBrowser is an Async Sub, so Load returns before the browser is ready;
            ' navigation happens later, from inside that method.
            InitializeBrowser()

        End If

    End Sub

    Private Async Sub InitializeBrowser()

        Dim _environmentOptions As CoreWebView2EnvironmentOptions = New CoreWebView2EnvironmentOptions(Nothing, Nothing, Nothing, False, Nothing)

        ' Read once here and used only after a successful start, for the download folder.
        Dim _settingsJson As JObject = FileUtils.LoadConfig()

        ' The previous argument string is formatted into the new one, so each step wraps what came
        ' before; the disk flag then wraps the result again.
        _environmentOptions.AdditionalBrowserArguments = String.Format(MessageTexts.BrowserArgsFormat, _environmentOptions.AdditionalBrowserArguments)


        If (RuntimeState.m_huidisk) Then
            _environmentOptions.AdditionalBrowserArguments = String.Format(MessageTexts.DiskArgsFormat, _environmentOptions.AdditionalBrowserArguments)
        End If

        ' Stays True until an EnsureCoreWebView2Async call completes; it decides whether the
        ' fallback and the failure report run.
        Dim _environmentPending As Boolean = True

        Dim _browserFolder = String.Format(MessageTexts.BrowserFolderFormat, System.Environment.GetFolderPath(CInt(MessageTexts.BrowserFolderRoot)))
        Dim _userDataFolder = Nothing

        ' CreateAsync takes the browser executable folder first and the user data folder second.
        ' So when the lib folder exists beside the program, it is used as the runtime folder;
        ' otherwise Nothing selects the installed runtime. _browserFolder becomes the user data
        ' folder.
        If My.Computer.FileSystem.DirectoryExists(String.Format(MessageTexts.LibFolderFormat, Application.StartupPath, AppConstants.libname)) Then
            _userDataFolder = String.Format(MessageTexts.LibPathFormat, Application.StartupPath, AppConstants.libname)
        End If
        Try
            ' First attempt; any failure is swallowed here and handled by the fallback below.
            Await Browser.EnsureCoreWebView2Async(Await CoreWebView2Environment.CreateAsync(_userDataFolder, _browserFolder, _environmentOptions))
            _environmentPending = False
        Catch ex As Exception

        End Try


        If _environmentPending Then
            ' Records how far the fallback got, so the Catch can tell the failing step: 2 means
            ' environment creation failed, 3 means attaching the control failed, and 1 means
            ' getting the temp path failed.
            Dim _stage As Integer = 0
            Try
                _stage = 1
                Dim loc As String = Path.GetTempPath()
                _stage = 2
                ' Same runtime choice as before, but the user data goes to the temp folder instead
                ' of _browserFolder.
                Dim environment = Await CoreWebView2Environment.CreateAsync(_userDataFolder, loc, _environmentOptions)
                _stage = 3
                Await Browser.EnsureCoreWebView2Async(environment)

                _stage = 4
                _environmentPending = False
            Catch ex As Exception
                DownloadService.RecordEventAsync(MessageTexts.InitErrorCategory, String.Format(MessageTexts.InitErrorFormat, JObject.FromObject(ex).ToString(Newtonsoft.Json.Formatting.None)), False, MessageTexts.InitErrorDetail)
                ' Stages 3 and 2 show their own message and leave with Exit Sub, which skips the
                ' diagnostic report below. Any other stage only records the error and falls
                ' through to that report, because _environmentPending is still True.
                If _stage = 3 Then

                    MsgBox(MessageTexts.InitStep3Message)
                    Exit Sub

                ElseIf _stage = 2 Then

                    ' An error text containing the missing-runtime marker opens the runtime
                    ' download page on the site before telling the user.
                    If InStr(ex.Message, MessageTexts.MissingRuntimeMarker) <> 0 Then
                        DownloadService.OpenLink(String.Format(MessageTexts.RuntimeDownloadFormat, AppConstants.siteurl))
                        MsgBox(MessageTexts.MissingRuntimeMessage)
                    Else
                        DownloadService.RecordEventAsync(MessageTexts.Step2ErrorCategory, MessageTexts.Step2ErrorMessage, True, String.Format(MessageTexts.Step2ErrorFormat, JObject.FromObject(ex).ToString(Newtonsoft.Json.Formatting.None), MessageTexts.Step2ErrorLabel, _stage))
                        MsgBox(MessageTexts.Step2ErrorBox)

                    End If
                    Exit Sub

                Else
                    DownloadService.RecordEventAsync(MessageTexts.InitFailCategory, MessageTexts.InitFailMessage, True, String.Format(MessageTexts.InitFailFormat, JObject.FromObject(ex).ToString(Newtonsoft.Json.Formatting.None), MessageTexts.InitFailLabel, _stage))
                End If

            End Try

        End If

        ' Reached only when both attempts failed without an Exit Sub.
        If _environmentPending Then
            Dim RUNTIME_VERSION As String = MessageTexts.UnknownVersion
            Try
                ' Asks for the installed runtime's version; if none is installed this throws, and
                ' the report keeps UnknownVersion.
                RUNTIME_VERSION = CoreWebView2Environment.GetAvailableBrowserVersionString(Nothing)
                DownloadService.RecordEventAsync(MessageTexts.RuntimeCategory, MessageTexts.RuntimeMessagePrefix & RUNTIME_VERSION, False, MessageTexts.RuntimeDetail)

            Catch ex As Exception

            End Try

            ' The report states whether the user data folder and the temp browser folder exist and
            ' which runtime version was found, so failures can be told apart.
            DownloadService.RecordEventAsync(MessageTexts.BrowserFailCategory, MessageTexts.BrowserFailMessage, True, String.Format(MessageTexts.BrowserFailFormat, My.Computer.FileSystem.DirectoryExists(String.Format(MessageTexts.BrowserFolderCheckFormat, _browserFolder)), MessageTexts.BrowserFailLabel1, My.Computer.FileSystem.DirectoryExists(Path.Combine(Path.GetTempPath(), MessageTexts.TempBrowserFolder)), MessageTexts.BrowserFailLabel2, RUNTIME_VERSION, MessageTexts.BrowserFailLabel3))
            MsgBox(String.Format(MessageTexts.BrowserFailBoxFormat, MessageTexts.BrowserFailBoxArg1, MessageTexts.BrowserFailBoxArg2))

        Else

            Dim selectstoragefolder = _settingsJson(AppConstants.configSection)(AppConstants.storageFolderKey).ToString
            ' WebResourceRequested fires only for URIs that match a registered filter. The handler
            ' itself is attached in Browser_CoreWebView2InitializationCompleted.
            Browser.CoreWebView2.AddWebResourceRequestedFilter(MessageTexts.ResourceFilter, CoreWebView2WebResourceContext.All)

            Browser.CoreWebView2.IsMuted = True

            ' Navigation runs asynchronously, so the download folder set below is already in place
            ' before any download the page could start.
            Browser.CoreWebView2.Navigate(StartUrl)

            Try
                Dim folder = String.Format(MessageTexts.DownloadFolderFormat, _settingsJson(AppConstants.configSection)(AppConstants.storageFolderKey).ToString)
                If Not Directory.Exists(folder) Then
                    ' The folder is created first because DefaultDownloadFolderPath is set to it
                    ' next. Any failure, including a missing config key, leaves the profile's
                    ' default download folder.
                    FileUtils.EnsureDirectory(folder, True, True)

                End If

                Browser.CoreWebView2.Profile.DefaultDownloadFolderPath = folder
            Catch ex As Exception

            End Try

        End If

    End Sub

    ''' <summary>
    ''' Setting Handled without supplying a window suppresses popups whose URI contains the blocked
    ''' marker; other popups open as WebView2 normally does. A nonzero InStr converts to True.
    ''' </summary>
    Private Sub ReplaceNewWindows(sender As Object, e As Microsoft.Web.WebView2.Core.CoreWebView2NewWindowRequestedEventArgs)
        If InStr(e.Uri, MessageTexts.BlockedPopupMarker) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Runs when EnsureCoreWebView2Async finishes, before InitializeBrowser navigates. It wires the
    ''' request and popup handlers and turns off the default context menu and DevTools for every
    ''' page.
    ''' </summary>
    Private Sub Browser_CoreWebView2InitializationCompleted(sender As Object, e As Microsoft.Web.WebView2.Core.CoreWebView2InitializationCompletedEventArgs) Handles Browser.CoreWebView2InitializationCompleted
        AddHandler Browser.CoreWebView2.WebResourceRequested, AddressOf OnWebResourceRequested
        '마우스 오른쪽 컨텍스트 메뉴를 표시하려면 True로.
        Try
            Browser.CoreWebView2.Settings.IsStatusBarEnabled = False
        Catch ex As Exception

        End Try
        Try
            AddHandler Browser.CoreWebView2.NewWindowRequested, AddressOf ReplaceNewWindows
        Catch ex As Exception

        End Try

        Browser.CoreWebView2.Settings.AreDefaultContextMenusEnabled = False
        Browser.CoreWebView2.Settings.AreDevToolsEnabled = False
    End Sub

#End Region

    ''' <summary>
    ''' Called for each request the filter matches. A URI with the blocked suffix, or a sign-up API
    ''' request made while isJoinMode is set, is handled and returns early. Every other request gets
    ''' a header and may start the payment poll.
    ''' </summary>
    Private Sub OnWebResourceRequested(sender As Object, e As Microsoft.Web.WebView2.Core.CoreWebView2WebResourceRequestedEventArgs)

        Dim headers = e.Request.Headers
        Dim uri = e.Request.Uri.ToString()

        If uri.EndsWith(MessageTexts.BlockedResourceSuffix) Then
            ' Answers the request locally with status 403 and no body, so it never reaches the
            ' network.
            e.Response = Browser.CoreWebView2.Environment.CreateWebResourceResponse(Nothing, 403, MessageTexts.BlockedReason, Nothing)
            Return

        ElseIf isJoinMode = True AndAlso InStr(uri, String.Format(MessageTexts.JoinApiUrlFormat, AppConstants.joinurl)) <> 0 AndAlso InStr(uri, MessageTexts.JoinApiMarker) <> 0 AndAlso e.Request.Method = AppConstants.apimethod Then
            isJoinMode = False
            ' BeginInvoke runs the modal box and Close on the UI thread after this handler
            ' returns, so the WebView2 event is not held open by the dialog.
            Me.BeginInvoke(New MethodInvoker(Sub()
                                                 Try
                                                     MsgBox(String.Format(MessageTexts.JoinDoneFormat, MessageTexts.JoinDoneArg1, MessageTexts.JoinDoneArg2, MessageTexts.JoinDoneArg3, MessageTexts.JoinDoneArg4))
                                                     Close()
                                                 Catch ex As Exception

                                                 End Try
                                             End Sub))
            Return

        Else
            Try
                ' The sign-up URL is checked before the admin URL, and anything else gets the
                ' viewer value; a URI matching both takes the sign-up header.
                If InStr(uri, String.Format(MessageTexts.JoinUrlFormat, AppConstants.joinurl)) <> 0 Then
                    e.Request.Headers.SetHeader(AppConstants.huemail, String.Format(MessageTexts.JoinHeaderFormat, AppConstants.siteurl))
                ElseIf InStr(uri, String.Format(MessageTexts.AdminUrlFormat, AppConstants.adminurl)) <> 0 Then

                    e.Request.Headers.SetHeader(AppConstants.huemail, AppConstants.adminurl)
                Else
                    e.Request.Headers.SetHeader(AppConstants.huemail, AppConstants.viewerurl)
                End If
            Catch ex As Exception

            End Try

        End If

        ' Each matching request resets the counter and re-enables the timer, so a new payment page
        ' starts a fresh run of up to five polls.
        If InStr(uri, MessageTexts.PaymentMarker1) <> 0 OrElse InStr(uri, MessageTexts.PaymentMarker2) <> 0 Then
            intTimerCnt = 0
            PollTimer.Enabled = True
            Return
        End If

    End Sub

    Private Sub PollTimer_Tick(sender As Object, e As EventArgs) Handles PollTimer.Tick
        ' The counter is incremented before the check: ticks 1 to 5 poll, and tick 6 disables the
        ' timer without polling.
        intTimerCnt += 1
        If intTimerCnt > 5 Then
            PollTimer.Enabled = False
            Return
        End If


        ' Snapshot of the last-time value before this poll, compared further down to detect a
        ' change made by the server.
        Dim strNow As String = RuntimeState.m_lasttime
        Dim strTime As String = MessageTexts.EmptyResponse


        Try
            Dim objForm As Net.WebClient = New Net.WebClient
            objForm.Headers.Add(Net.HttpRequestHeader.ContentType, MessageTexts.FormContentType)
            ' NoCacheNoStore, together with the tick count in the URL and form, makes each poll
            ' reach the server instead of a cache.
            objForm.CachePolicy = New System.Net.Cache.RequestCachePolicy(System.Net.Cache.RequestCacheLevel.NoCacheNoStore)
            objForm.Headers.Add(CType(MessageTexts.RequestHeaderId, Net.HttpRequestHeader), AppConstants.postreq)
            Dim sBox As System.Collections.Specialized.NameValueCollection = New System.Collections.Specialized.NameValueCollection()
            sBox.Add(AppConstants.post_hwid, RuntimeState.m_hwid)
            sBox.Add(AppConstants.post_pw, RuntimeState.m_pw)
            sBox.Add(MessageTexts.ClientKeyName, MessageTexts.ClientKeyValue)
            sBox.Add(MessageTexts.ModeKeyName, MessageTexts.ModeKeyValue)
            sBox.Add(MessageTexts.TicksKeyName, DateTime.Now.Ticks)
            sBox.Add(MessageTexts.VersionKeyName, ProductVersion)
            ' Any network or server error ends this tick quietly, and the next tick tries again
            ' while the count allows.
            strTime = System.Text.Encoding.UTF8.GetString(objForm.UploadValues(String.Format(MessageTexts.CheckUrlFormat, RuntimeState.m_email, DateTime.Now.Ticks), sBox))
        Catch ex As Exception
            Return
        End Try

        Dim xD As Xml.Linq.XDocument
        Try
            xD = XDocument.Parse(strTime)
        Catch ex As Exception
            Return
        End Try

        If Not IsNothing(xD) Then
            ' State is only updated when the result element equals ResultOk and the sign element
            ' equals the lowercased createSign of four concatenated elements in the fixed order
            ' pw, retcode, part 3, part 4. A missing element yields Nothing and fails the
            ' comparison.
            If xD.Elements(AppConstants.xmlroot).Elements(MessageTexts.ResultElement).Value = MessageTexts.ResultOk Then
                If xD.Elements(AppConstants.xmlroot).Elements(MessageTexts.SignElement).Value = TextCodec.createSign(xD.Elements(AppConstants.xmlroot).Elements(AppConstants.post_pw).Value + xD.Elements(AppConstants.xmlroot).Elements(AppConstants.retcode).Value + xD.Elements(AppConstants.xmlroot).Elements(MessageTexts.SignPart3Element).Value + xD.Elements(AppConstants.xmlroot).Elements(MessageTexts.SignPart4Element).Value).ToLower Then
                    RuntimeState.m_userid = xD.Elements(AppConstants.xmlroot).Elements(AppConstants.post_id).Value
                    RuntimeState.m_userpw = xD.Elements(AppConstants.xmlroot).Elements(AppConstants.post_pw).Value
                    RuntimeState.m_rcode = xD.Elements(AppConstants.xmlroot).Elements(AppConstants.retcode).Value
                    RuntimeState.m_level = xD.Elements(AppConstants.xmlroot).Elements(MessageTexts.LevelElement).Value
                    Dim rcode As String = xD.Elements(AppConstants.xmlroot).Elements(AppConstants.retcode).Value
                    ' Only rcode 0 shows this form; unlisted codes keep the previous m_msg.
                    If rcode = CStr(0) Then
                        RuntimeState.m_msg = MessageTexts.StatusMsg0
                        Me.Show()

                    ElseIf rcode = CStr(1) Then
                        RuntimeState.m_msg = MessageTexts.StatusMsg1
                    ElseIf rcode = CStr(2) Then
                        RuntimeState.m_msg = MessageTexts.StatusMsg2
                    ElseIf rcode = CStr(6) Then
                        RuntimeState.m_msg = MessageTexts.StatusMsg6
                    ElseIf rcode = CStr(CInt(MessageTexts.ExtraStatusCode)) Then
                        RuntimeState.m_msg = MessageTexts.StatusMsgExtra
                    End If
                    ' Codes at or below the threshold end the tick here, without the change check
                    ' below, so polling continues until the count runs out.
                    If CDbl(xD.Elements(AppConstants.xmlroot).Elements(AppConstants.retcode).Value) > MessageTexts.LevelThreshold Then

                        ' Accounts with the unlimited flag only get the status label updated; the
                        ' timer keeps running.
                        If xD.Elements(AppConstants.xmlroot).Elements(MessageTexts.UnlimitedElement).Value = MessageTexts.UnlimitedValue Then
                            My.Forms.front.ChangesLabel.Text = RuntimeState.m_msg
                            Return
                        End If
                        ' bdate is boxed as Object so CallByName can call the member named by
                        ' DateMethodName on it, with the offset element as the argument. m_cdiff
                        ' is then the minutes from that result to m_last, and 0 or more counts as
                        ' not expired.
                        Dim bdate As Object = New Date(MessageTexts.BaseYear, 1, 1, CInt(MessageTexts.BaseHour), 0, 0)
                        RuntimeState.m_last = Date.Parse(xD.Elements(AppConstants.xmlroot).Elements(MessageTexts.LastLoginElement).Value)
                        ' The stored last time is m_last moved forward eight years, as text; the
                        ' comparison with strNow below uses this form.
                        RuntimeState.m_lasttime = RuntimeState.m_last.AddYears(8).ToString
                        RuntimeState.m_cdiff = DateDiff(DateInterval.Minute, CDate(CallByName(bdate, MessageTexts.DateMethodName, CallType.Get, xD.Elements(AppConstants.xmlroot).Elements(MessageTexts.DateOffsetElement).Value)), RuntimeState.m_last)
                        If RuntimeState.m_cdiff > -1 Then
                            My.Forms.front.VersionLabel.Text = MessageTexts.EndDatePrefix & xD.Elements(AppConstants.xmlroot).Elements(MessageTexts.EndDateElement).Value & MessageTexts.EndDateSuffix
                            My.Forms.front.VersionLabel.Visible = True
                            ' Timer7 on the front form starts unless the code equals any of the
                            ' four listed levels.
                            If CDbl(xD.Elements(AppConstants.xmlroot).Elements(AppConstants.retcode).Value) <> MessageTexts.NoTimerLevel1 AndAlso CDbl(xD.Elements(AppConstants.xmlroot).Elements(AppConstants.retcode).Value) <> MessageTexts.NoTimerLevel2 AndAlso CDbl(xD.Elements(AppConstants.xmlroot).Elements(AppConstants.retcode).Value) <> MessageTexts.NoTimerLevel3 AndAlso CDbl(xD.Elements(AppConstants.xmlroot).Elements(AppConstants.retcode).Value) <> MessageTexts.NoTimerLevel4 Then
                                My.Forms.front.Timer7.Enabled = True
                            End If

                            My.Forms.front.ChangesLabel.Text = RuntimeState.m_msg
                        Else
                            RuntimeState.m_msg = RuntimeState.m_msg & MessageTexts.ExpiredSuffix
                            My.Forms.front.ChangesLabel.Text = RuntimeState.m_msg
                        End If
                        ' A changed value means the server recorded something new. Polling stops
                        ' before the fifth tick, the quality list is reset and re-enabled, an
                        ' orange version label is restored, and the user is told.
                        If strNow <> RuntimeState.m_lasttime Then
                            Me.PollTimer.Enabled = False
                            My.Forms.front.QualityComboBox.SelectedIndex = 0
                            My.Forms.front.QualityComboBox.Enabled = True


                            If My.Forms.front.VersionLabel.ForeColor = Color.Orange Then
                                My.Forms.front.VersionLabel.ForeColor = SystemColors.ControlLightLight
                            End If

                            MsgBox(MessageTexts.ChangedMessage)

                        End If
                    End If
                End If
            End If
        End If
    End Sub

    Private Async Sub Vcontrol(_sender As Object, _eventArgs As Microsoft.Web.WebView2.Core.CoreWebView2NavigationCompletedEventArgs) Handles Browser.NavigationCompleted


        ' On the sign-up page, the script is built from the stored password and its first
        ' character. An empty password throws at m_pw(0), which is caught, so join mode stays off.
        If InStr(Browser.CoreWebView2.Source, String.Format(MessageTexts.JoinPageFormat, AppConstants.joinurl)) <> 0 Then
            Try
                Me.Text = MessageTexts.JoinTitle
                Dim script = Await Browser.CoreWebView2.ExecuteScriptAsync(MessageTexts.JoinScript1 + RuntimeState.m_pw + MessageTexts.JoinScript2 + RuntimeState.m_pw + MessageTexts.JoinScript3 + RuntimeState.m_pw(0) + MessageTexts.JoinScript4)

                isJoinMode = True
            Catch ex As Exception

            End Try
        End If

        Try
            Browser.CoreWebView2.Settings.IsStatusBarEnabled = False
        Catch ex As Exception

        End Try


        ' Runs the title script after every completed navigation, whichever page it was.
        Dim titlescript = Await Browser.CoreWebView2.ExecuteScriptAsync(MessageTexts.TitleScript)

    End Sub

    Private Sub ShopMessage(sender As Object, e As Microsoft.Web.WebView2.Core.CoreWebView2WebMessageReceivedEventArgs) Handles Browser.WebMessageReceived

        ' A string posted from the page arrives as a quoted JSON string, so the first and last
        ' characters are cut off to get the raw text.
        Dim message = e.WebMessageAsJson.Substring(1, e.WebMessageAsJson.Length - 2)

        If InStr(message, MessageTexts.SaveMarker) <> 0 Then

            Try
                ' Mid is 1-based: the text from SaveMarkerStart onward becomes the payload, and
                ' the part before the separator is used as the file name.
                message = Mid(message, CInt(MessageTexts.SaveMarkerStart)).Replace(MessageTexts.SaveFind, MessageTexts.SaveReplace)
                Dim strBuilder As String = FileUtils.LoadConfig().SelectToken(AppConstants.configSection).SelectToken(AppConstants.storageFolderKey).ToString & MessageTexts.SaveFolderSuffix

                If Not Directory.Exists(strBuilder) Then FileUtils.EnsureDirectory(strBuilder, True, True)

                ' The folder is normalized to end in exactly one separator, so the prefix test
                ' below cannot match a sibling folder whose name begins the same way.
                Dim saveFolder As String = Path.GetFullPath(strBuilder).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar) & Path.DirectorySeparatorChar
                Dim savePath As String = Path.GetFullPath(strBuilder & message.Split(ChrW(MessageTexts.SaveNameSeparator))(0))
                ' For a name of a.txt, the full path lies inside the folder and is longer than it,
                ' so it is written. A name such as ..\a.txt resolves to the parent and fails
                ' StartsWith, and an empty name equals the folder length; both end silently.
                If Not savePath.StartsWith(saveFolder, StringComparison.OrdinalIgnoreCase) OrElse savePath.Length <= saveFolder.Length Then
                    Exit Sub
                End If

                ' The whole payload, name part included, is written to the file.
                FileUtils.WriteTextWithTimeout(savePath, message, False)

                MsgBox(MessageTexts.SavedMessage)

            Catch ex As Exception

            End Try

        ElseIf InStr(message, MessageTexts.CopyMarker) <> 0 Then
            Try
                message = Mid(message, CInt(MessageTexts.CopyMarkerStart)).Replace(MessageTexts.CopyFind, MessageTexts.CopyReplace)
                ' At least two parts are needed; with fewer, strBuilder(1) throws, the Catch takes
                ' it, and no message is shown.
                Dim strBuilder As String() = Split(message, MessageTexts.CopySeparator)
                ' down.Archive, the window these two values are copied into, is not in this program: they are
                ' recorded instead.
                DownloadService.RecordEventAsync(MessageTexts.CopyMarker, strBuilder(1), False, strBuilder(0))
                ' down.Archive.Show()
                ' down.Archive.TabControl1.SelectedTab = down.Archive.TabPage1
                ' down.Archive.TextBox1.Text = strBuilder(1)

                ' down.Archive.oldc = strBuilder(0)


                ' down.Archive.Focus()
                MsgBox(MessageTexts.CopiedMessage)

            Catch ex As Exception

            End Try


        End If

    End Sub

    Private Sub Browser_NavigationStarting(sender As Object, e As Microsoft.Web.WebView2.Core.CoreWebView2NavigationStartingEventArgs) Handles Browser.NavigationStarting
        ' URIs containing Level3url are not loaded in the browser; they are cancelled and passed
        ' to DownloadService.OpenLink.
        If InStr(e.Uri, AppConstants.Level3url) Then
            e.Cancel = True

            DownloadService.OpenLink(e.Uri)

        End If
    End Sub


    ' The poll counter and one poll of the account's state, for front's row handlers.
    Friend Property PollCount As Integer
        Get
            Return intTimerCnt
        End Get
        Set(value As Integer)
            intTimerCnt = value
        End Set
    End Property
    ''' <summary>
    ''' Runs one tick directly on the same counter, so calls from front count toward the five-poll
    ''' limit and can stop PollTimer.
    ''' </summary>
    Friend Sub Poll(sender As Object, e As EventArgs)
        PollTimer_Tick(sender, e)
    End Sub
End Class
