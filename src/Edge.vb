' A browser window built on the WebView2 control opens the address in TaskName, watches the page,
' and closes itself when the browser cannot start or its task is done. RetryInitializationAsync
' starts the browser after Delay. The initialization handler then either attaches the request,
' response, download, login, certificate and new-window handlers, or sorts the failure by HResult
' into logging, messages, one retry or closing. After navigation starts, OpacityTimer reveals the
' window. When MonitorMemory is set, ScheduleTimer reloads the page on a period or when responses
' stop. CloseTimer2 closes the window after a failed start, and a successful start disarms it.
Imports Microsoft.Web.WebView2.Core
Imports Newtonsoft.Json.Linq

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Edge
    Inherits System.Windows.Forms.Form

    'Windows Form 디자이너에 필요합니다.
    Private components As System.ComponentModel.IContainer
    Friend WithEvents WebView21 As Microsoft.Web.WebView2.WinForms.WebView2
    Friend WithEvents OpacityTimer As System.Windows.Forms.Timer
    Friend WithEvents CloseTimer As System.Windows.Forms.Timer
    Friend WithEvents ScheduleTimer As System.Windows.Forms.Timer
    Friend WithEvents CloseTimer2 As System.Windows.Forms.Timer

#Region "변수"
    ''' <summary>
    ''' MonitorMemory turns on ScheduleTimer's reload checks. It or RetryOnFailure also makes the
    ''' initialization handler attach the response and download handlers, and the response handler
    ''' keeps LastLoadTime current for those checks.
    ''' </summary>
    Public MonitorMemory As Boolean = False, RetryOnFailure As Boolean = False, ShowAlerts As Boolean = True
    ''' <summary>
    ''' TaskName is the address RetryInitializationAsync navigates to. In mode G2, after a failed
    ''' start, it is split on AppConstants.l1 and its fourth field goes to
    ''' DownloadService.RunAfterDelay.
    ''' </summary>
    Public TaskName As String = String.Format(MessageTexts.B3, AppConstants.s2)
    ''' <summary>
    ''' Delay is the wait in milliseconds before each start attempt; CInt rounds it, so 1500.6 waits
    ''' 1501 ms. Mode equal to AppConstants.G2 marks the task mode that closes after one page load.
    ''' </summary>
    Public SavePath As String = MessageTexts.C3, Mode As String = AppConstants.cdy, Delay As Double = MessageTexts.D3, StatusText As String = MessageTexts.E3
    ''' <summary>
    ''' BlockNewWindows makes the new-window handler swallow pop-up requests. PromptOnError gates
    ''' the configuration rewrite in one failure branch and the message in another.
    ''' </summary>
    Public BlockNewWindows As Boolean = False, PromptOnError As Boolean = True, RetryLimit As Integer = -1
    Public DataStream As IO.Stream
    Public RequestHeaders As CoreWebView2HttpRequestHeaders
    Public History As New ArrayList
    Public MaxRetries As Integer = 3

    Dim extensionUrl As String = MessageTexts.F3, extensionUrl_pc2 As String = MessageTexts.G3, extensionUrl_notebook As String = MessageTexts.H3, extensionUrl_pc3 As String = MessageTexts.I3, extensionUrl_pc4 As String = MessageTexts.J3

#End Region

    ''' <summary>
    ''' Holds the handle last added to RuntimeState.activeWindowHandles, so a re-created handle can
    ''' replace it.
    ''' </summary>
    Dim WindowHandle As IntPtr
    ''' <summary>
    ''' Unix seconds of the form load or the last web response; ScheduleTimer reloads the page when
    ''' this grows too old.
    ''' </summary>
    Dim LastLoadTime As Long = 0
    ''' <summary>
    ''' Unix seconds of the last periodic reload. Starting at 0 makes the first monitored tick count
    ''' the whole epoch as elapsed, so that tick reloads unless h5 is larger.
    ''' </summary>
    Dim FirstMemoryLoadTime As Long = 0
    Dim alreadyCheckCount As Integer = 0
    ''' <summary>
    ''' Allows a single retry from the initialization handler for the four HResults that ask for
    ''' one.
    ''' </summary>
    Dim CanRetryInit As Boolean = True
    Dim CertShown As Boolean = False

#Region "BrowserProcessId"
    Dim BrowserProcessId As UInteger = 0

#End Region

    Dim LastProc As Process
    ''' <summary>
    ''' Stays True until the first login challenge has been answered.
    ''' </summary>
    Dim AuthPending As Boolean = True
    Dim AuthShown As Boolean = False
    Dim ServerCertShown As Boolean = False
    Dim RedirectError As Boolean = False
    ''' <summary>
    ''' The download most recently started; each new download replaces it, and the progress handler
    ''' reads this field rather than its own arguments.
    ''' </summary>
    Dim CurrDownOperation As CoreWebView2DownloadOperation
    Dim FirstServerCertError As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form은 Dispose를 재정의하여 구성 요소 목록을 정리합니다.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Sits in Finally so the base form is released even if disposing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    '참고: 다음 프로시저는 Windows Form 디자이너에 필요합니다.
    '수정하려면 Windows Form 디자이너를 사용하십시오.  
    '코드 편집기를 사용하여 수정하지 마십시오.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Edge))
        Me.WebView21 = New Microsoft.Web.WebView2.WinForms.WebView2()
        Me.OpacityTimer = New System.Windows.Forms.Timer(Me.components)
        Me.CloseTimer = New System.Windows.Forms.Timer(Me.components)
        Me.ScheduleTimer = New System.Windows.Forms.Timer(Me.components)
        Me.CloseTimer2 = New System.Windows.Forms.Timer(Me.components)
        CType(Me.WebView21, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'WebView21
        '
        Me.WebView21.AllowExternalDrop = True
        Me.WebView21.BackColor = System.Drawing.Color.White
        Me.WebView21.CreationProperties = Nothing
        Me.WebView21.DefaultBackgroundColor = System.Drawing.Color.White
        Me.WebView21.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WebView21.Location = New System.Drawing.Point(0, 0)
        Me.WebView21.Name = MessageTexts.K3
        Me.WebView21.Size = New System.Drawing.Size(MessageTexts.L3, MessageTexts.M3)
        Me.WebView21.TabIndex = 0
        Me.WebView21.ZoomFactor = MessageTexts.N3
        '
        'OpacityTimer
        '
        Me.OpacityTimer.Interval = MessageTexts.O3
        '
        'CloseTimer
        '
        Me.CloseTimer.Interval = MessageTexts.P3
        '
        'ScheduleTimer
        '
        Me.ScheduleTimer.Interval = MessageTexts.Q3
        '
        'CloseTimer2
        '
        Me.CloseTimer2.Interval = MessageTexts.R3
        '
        'Edge
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(MessageTexts.S3, MessageTexts.T3)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(MessageTexts.U3, MessageTexts.V3)
        Me.Controls.Add(Me.WebView21)
        Me.Icon = CType(resources.GetObject(MessageTexts.W3), System.Drawing.Icon)
        Me.Name = MessageTexts.X3
        Me.Opacity = MessageTexts.Y3
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = MessageTexts.Z3
        CType(Me.WebView21, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#Region "초기화 - 에러"
    Private Sub WebView21_CoreWebView2InitializationCompleted(sender As Object, e As CoreWebView2InitializationCompletedEventArgs) Handles WebView21.CoreWebView2InitializationCompleted
        ' Any exception in either branch is logged under MessageTexts.cnt instead of escaping the
        ' event handler.
        Try
            If e.IsSuccess Then
                ' Success cancels the fallback close that an earlier failed attempt may have
                ' armed.
                CloseTimer2.Enabled = False
                WebView21.CoreWebView2.Settings.IsStatusBarEnabled = False
                AddHandler WebView21.CoreWebView2.WebResourceRequested, AddressOf CoreWebView2_WebResourceRequested
                ' The response and download handlers serve only monitoring or retry, so a plain
                ' window skips them.
                If MonitorMemory = True OrElse RetryOnFailure = True Then
                    AddHandler WebView21.CoreWebView2.WebResourceResponseReceived, AddressOf CoreWebView2_WebResourceResponseReceived
                    AddHandler WebView21.CoreWebView2.DownloadStarting, AddressOf CoreWebView2_DownloadStarting
                    Try
                        WebView21.CoreWebView2.MemoryUsageTargetLevel = CoreWebView2MemoryUsageTargetLevel.Normal
                    Catch ex As Exception
                    End Try
                End If
                ' Each optional registration sits in its own Try, so one failure leaves the rest
                ' of the setup running.
                Try
                    AddHandler WebView21.CoreWebView2.BasicAuthenticationRequested, AddressOf CoreWebView2_BasicAuthenticationRequested
                Catch ex As Exception
                End Try
                Try
                    AddHandler WebView21.CoreWebView2.ServerCertificateErrorDetected, AddressOf CoreWebView2_ServerCertificateErrorDetected
                Catch ex As Exception
                End Try
                AddHandler WebView21.CoreWebView2.NewWindowRequested, AddressOf CoreWebView2_NewWindowRequested
                Try
                    Dim tJson As JObject = FileUtils.LoadConfig()
                    ' The default download folder comes from the config's cdr section, key b1. A
                    ' missing section or key throws, is caught, and the profile keeps its own
                    ' default.
                    WebView21.CoreWebView2.Profile.DefaultDownloadFolderPath = tJson(AppConstants.cdr)(AppConstants.b1).ToString()
                Catch ex As Exception
                End Try
            Else
                ' Armed first, so every failure branch below that ends with Exit Sub still closes
                ' the window on CloseTimer2's tick. The exception is a retried start that succeeds
                ' earlier and disarms it.
                CloseTimer2.Enabled = True
                If Mode = AppConstants.G2 Then
                    Try
                        ' A TaskName with fewer than four fields throws here and is ignored; the
                        ' window still closes.
                        DownloadService.RunAfterDelay(TaskName.Split(CChar(AppConstants.l1))(3), 0)
                    Catch exIgnore As Exception
                    End Try
                    Close()
                    Exit Sub
                End If

                ' Logs only when a CoreWebView2 object exists despite the failure.
                If WebView21 IsNot Nothing AndAlso WebView21.CoreWebView2 IsNot Nothing Then
                    DownloadService.RecordEventAsync(AppConstants.r, String.Format(MessageTexts.cne, TaskName), False, MessageTexts.cnf)
                End If

                ' A message containing cng is checked before any HResult. It is logged and
                ' explained in a box, a help link opens, and the window closes at once.
                If InStr(e.InitializationException.Message, MessageTexts.cng) <> 0 Then
                    DownloadService.RecordEventAsync(AppConstants.r, String.Format(MessageTexts.cnh, alreadyCheckCount, TaskName) & e.InitializationException.Message, False, MessageTexts.cni)
                    MsgBox(String.Format(MessageTexts.cnj, MessageTexts.cnk, MessageTexts.cnl))
                    DownloadService.OpenLink(String.Format(MessageTexts.cnm, AppConstants.i3))
                    Close()
                    Exit Sub
                ElseIf alreadyCheckCount < 5 AndAlso e.InitializationException.HResult = MessageTexts.cnn Then
                    ' HResult cnn is dropped without logging while alreadyCheckCount is below 5;
                    ' CloseTimer2 still closes the window.
                    Exit Sub
                End If

                ' HResult branches are tested in order, and the first match wins and ends the
                ' handler. Only an unmatched code reaches the detailed report at the bottom.
                If e.InitializationException.HResult = MessageTexts.a4 Then
                    DownloadService.RecordEventAsync(AppConstants.r, String.Format(MessageTexts.b4, JObject.FromObject(e.InitializationException).ToString(Newtonsoft.Json.Formatting.None)), False, MessageTexts.c4)
                    MsgBox(String.Format(MessageTexts.d4, MessageTexts.e4, MessageTexts.f4))
                    Exit Sub
                ElseIf e.InitializationException.HResult = MessageTexts.g4 OrElse e.InitializationException.HResult = MessageTexts.h4 Then
                    DownloadService.RecordEventAsync(AppConstants.r, String.Format(MessageTexts.i4, alreadyCheckCount, TaskName) & e.InitializationException.Message, False, MessageTexts.j4)
                    If PromptOnError = True Then
                        Dim tJson As JObject = FileUtils.LoadConfig()
                        Dim tJson2 As JObject = CType(tJson(AppConstants.cdr), JObject)
                        ' Flips the start setting by the current k4 value. If it equals
                        ' AppConstants.cdt, False goes to l4; otherwise True goes to m4.
                        ' RuntimeState.autostart mirrors the written value, and the whole config
                        ' is saved to the startup folder's f3 file.
                        If tJson2(MessageTexts.k4).ToString = AppConstants.cdt Then
                            tJson2(MessageTexts.l4) = False
                            RuntimeState.autostart = False
                        Else
                            tJson2(MessageTexts.m4) = True
                            RuntimeState.autostart = True
                        End If
                        FileUtils.TryWriteFile(Application.StartupPath & AppConstants.f3, CType(tJson, Object).ToString, True)
                        MsgBox(String.Format(MessageTexts.n4, MessageTexts.o4, MessageTexts.p4))
                        DownloadService.OpenLink(String.Format(MessageTexts.q4, AppConstants.k3))
                    End If
                    Exit Sub
                ElseIf e.InitializationException.HResult = MessageTexts.r4 OrElse e.InitializationException.HResult = MessageTexts.s4 Then
                    DownloadService.RecordEventAsync(AppConstants.r, String.Format(MessageTexts.t4, alreadyCheckCount, TaskName) & e.InitializationException.Message, False, MessageTexts.u4)
                    Exit Sub
                ElseIf e.InitializationException.HResult = MessageTexts.v4 OrElse e.InitializationException.HResult = MessageTexts.w4 Then
                    DownloadService.RecordEventAsync(AppConstants.r, String.Format(MessageTexts.x4, alreadyCheckCount, TaskName) & e.InitializationException.Message, False, MessageTexts.y4)
                    MsgBox(e.InitializationException.Message, CType(MessageTexts.z4, MsgBoxStyle), AppConstants.r)
                    Exit Sub
                ElseIf e.InitializationException.HResult = MessageTexts.A4 OrElse e.InitializationException.HResult = MessageTexts.B4 OrElse e.InitializationException.HResult = MessageTexts.C4 OrElse e.InitializationException.HResult = MessageTexts.D4 Then
                    ' The first such failure clears CanRetryInit and starts again after Delay. A
                    ' second one is only logged and left to CloseTimer2.
                    If CanRetryInit = True Then
                        CanRetryInit = False
                        RetryInitializationAsync()
                    Else
                        DownloadService.RecordEventAsync(AppConstants.r, String.Format(MessageTexts.E4, alreadyCheckCount, TaskName) & e.InitializationException.Message, False, MessageTexts.F4)
                    End If
                    Exit Sub
                ElseIf e.InitializationException.HResult = MessageTexts.G4 Then
                    DownloadService.RecordEventAsync(AppConstants.r, String.Format(MessageTexts.H4, alreadyCheckCount, TaskName) & e.InitializationException.Message, False, MessageTexts.I4)
                    MsgBox(e.InitializationException.Message & MessageTexts.J4, CType(MessageTexts.K4, MsgBoxStyle), AppConstants.r)
                    Exit Sub
                ElseIf e.InitializationException.HResult = MessageTexts.L4 OrElse e.InitializationException.HResult = MessageTexts.M4 Then
                    ' These two HResults end quietly, with no log or message.
                    Exit Sub
                ElseIf e.InitializationException.HResult = MessageTexts.N4 Then
                    DownloadService.RecordEventAsync(AppConstants.r, AppConstants.j2, False, MessageTexts.O4)
                    ' The log and the message both use AppConstants.j2; only the message depends
                    ' on PromptOnError.
                    If PromptOnError = True Then
                        MsgBox(String.Format(MessageTexts.P4, AppConstants.r, AppConstants.j2, MessageTexts.Q4, MessageTexts.R4, MessageTexts.S4, MessageTexts.T4), CType(MessageTexts.U4, MsgBoxStyle), AppConstants.r)
                    End If
                    Exit Sub
                End If
                DownloadService.RecordEventAsync(AppConstants.r, MessageTexts.V4 & e.InitializationException.Message, False, MessageTexts.W4)
                ' X4 stays in the report when the installed runtime version cannot be read.
                Dim CVersion As String = MessageTexts.X4
                Try
                    CVersion = CoreWebView2Environment.GetAvailableBrowserVersionString()
                Catch ex As Exception
                End Try
                ' After a failed start CoreWebView2 is usually missing. The error is caught and
                ' BrowserProcessId stays 0 in the report.
                Try
                    BrowserProcessId = WebView21.CoreWebView2.BrowserProcessId
                Catch ex As Exception
                End Try

                ' Unlike the branch logs above, this call passes True and a long detail text. That
                ' text carries the process id, attempt count, TaskName, runtime version and the
                ' serialized exception.
                DownloadService.RecordEventAsync(AppConstants.r, String.Format(MessageTexts.Y4, alreadyCheckCount), True, String.Format(MessageTexts.Z4, CType(BrowserProcessId, Object), alreadyCheckCount, MessageTexts.cnp, TaskName, MessageTexts.cnq, CVersion, MessageTexts.cnr, JObject.FromObject(e.InitializationException).ToString(Newtonsoft.Json.Formatting.None), MessageTexts.cns))
            End If
        Catch exl As Exception
            DownloadService.RecordEventAsync(MessageTexts.cnt, JObject.FromObject(exl).ToString(Newtonsoft.Json.Formatting.None), False, MessageTexts.cnu)
        End Try
    End Sub

    Private Sub CoreWebView2_ServerCertificateErrorDetected(sender As Object, e As CoreWebView2ServerCertificateErrorDetectedEventArgs)
        Dim currentTime As Long = Date.Now.Ticks
        ' Compares local ticks with the certificate's ValidTo and ValidFrom. Only a certificate
        ' whose period contains the present gets its action set explicitly; any other keeps the
        ' action the event arrived with.
        If currentTime < e.ServerCertificate.ValidTo.Ticks Then '아직 유효기간이 만료가 안됨
            If currentTime > e.ServerCertificate.ValidFrom.Ticks Then '현재 날짜가 유효기간 시작일부터 종료일 사이(이전 날짜는 확인이 필요없다)
                e.Action = CoreWebView2ServerCertificateErrorAction.Default
            End If
        End If
    End Sub

    Private Sub Edge_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' While download logging is allowed, loading this window stops the main form's
        ' DownloadTimer, Timer4 and Timer5.
        If RuntimeState.ForbidDownloadLog = False Then
            My.Forms.front.DownloadTimer.Enabled = False
            My.Forms.front.Timer4.Enabled = False
            My.Forms.front.Timer5.Enabled = False
        End If
        ' Starts the stale-page clock at load time, so the first reload check does not measure
        ' from 0.
        LastLoadTime = DownloadService.UnixSecondsNow()
    End Sub
#End Region

#Region "인증"
    Private Sub CoreWebView2_BasicAuthenticationRequested(sender As Object, e As CoreWebView2BasicAuthenticationRequestedEventArgs)
        Try
            ' Only the first challenge receives RuntimeState's web credentials. Later challenges
            ' get none from here, so rejected credentials are not sent again.
            If AuthPending = True Then
                AuthPending = False
                e.Response.UserName = RuntimeState.wsUsername
                e.Response.Password = RuntimeState.wsPassword
            End If
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "폼 stopUpdate"
    Private Sub Edge_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Removes the current handle, matching what Edge_HandleCreated added.
        RuntimeState.activeWindowHandles.Remove(Me.Handle)
        If Mode <> AppConstants.G2 Then
            DownloadService.RecordEventAsync(AppConstants.r, String.Format(MessageTexts.cnv, TaskName), False, MessageTexts.cnw)
        End If

        Try
            ' If LastProc was never set, this throws and the catch skips the step. An exited
            ' process has its id passed to the main form's ProcessInput.
            If LastProc.HasExited Then
                My.Forms.front.ProcessInput(LastProc.Id)
            End If
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "스케줄러"
    Private Sub OpacityTimer_Tick(sender As Object, e As EventArgs) Handles OpacityTimer.Tick
        ' Runs once: it reveals the window and its taskbar entry, then stops itself.
        Opacity = MessageTexts.cnx
        ShowInTaskbar = True
        OpacityTimer.Enabled = False
    End Sub
#End Region

    Private Sub CoreWebView2_NewWindowRequested(sender As Object, e As CoreWebView2NewWindowRequestedEventArgs)
        If BlockNewWindows = True Then
            ' Marking the request handled without supplying a window means no new window opens.
            e.Handled = True
        End If
    End Sub

    Private Sub CoreWebView2_DownloadStarting(ByVal sender As Object, ByVal e As CoreWebView2DownloadStartingEventArgs)
        CurrDownOperation = e.DownloadOperation
        ' Progress is then reported through BytesReceivedChanged on the stored operation.
        AddHandler CurrDownOperation.BytesReceivedChanged, AddressOf CoreWebView2_DownloadStarting2
    End Sub

    Private Sub CoreWebView2_DownloadStarting2(ByVal sender As Object, ByVal e As CoreWebView2DownloadStartingEventArgs)
        ' Prints received bytes, expected total and estimated end time of the download held in
        ' CurrDownOperation.
        Console.WriteLine(String.Format(MessageTexts.a5, CurrDownOperation.BytesReceived, CurrDownOperation.TotalBytesToReceive, CurrDownOperation.EstimatedEndTime))
    End Sub

    Private Sub CloseOnNavigationCompleted(sender As Object, e As CoreWebView2NavigationCompletedEventArgs)
        ' Attached only in G2 mode, so the first finished navigation logs under AppConstants.u1
        ' and ends the window.
        DownloadService.RecordEventAsync(AppConstants.u1, String.Format(MessageTexts.b5, TaskName), False, MessageTexts.c5)
        Close()
    End Sub

#Region "타이머"
    Private Sub ScheduleTimer_Tick(sender As Object, e As EventArgs) Handles ScheduleTimer.Tick
        ' A tick does nothing unless MonitorMemory is set.
        If MonitorMemory = True Then
            Try
                If MonitorMemory = True Then
                    Dim currentTime As Long = DownloadService.UnixSecondsNow()
                    ' Once the browser is lost after start, the window cannot recover. The timer
                    ' stops, free and total physical memory are logged, and the window closes.
                    If WebView21 Is Nothing OrElse WebView21.CoreWebView2 Is Nothing Then
                        ScheduleTimer.Enabled = False
                        DownloadService.RecordEventAsync(AppConstants.u1, String.Format(MessageTexts.d5, TaskName), False, MessageTexts.e5)
                        Try
                            DownloadService.RecordEventAsync(AppConstants.r, String.Format(MessageTexts.f5, My.Computer.Info.AvailablePhysicalMemory, My.Computer.Info.TotalPhysicalMemory), False, MessageTexts.g5)
                        Catch ex As Exception
                        End Try
                        Me.Close()
                        Return
                    End If
                    ' The periodic reload is checked before the stale-page one, so a tick reloads
                    ' at most once. Example: LastLoadTime 100 and currentTime 250 give 150
                    ' seconds; that reloads only if 150 exceeds k5, and LastLoadTime then becomes
                    ' 250.
                    If currentTime - FirstMemoryLoadTime > MessageTexts.h5 Then
                        FirstMemoryLoadTime = currentTime '이렇게 해야 에러 반복 안함
                        DownloadService.RecordEventAsync(AppConstants.u1, String.Format(MessageTexts.i5, TaskName), False, MessageTexts.j5)
                        WebView21.CoreWebView2.Reload()
                    ElseIf currentTime - LastLoadTime > MessageTexts.k5 Then
                        LastLoadTime = currentTime
                        DownloadService.RecordEventAsync(AppConstants.u1, String.Format(MessageTexts.l5, TaskName), False, MessageTexts.m5)
                        WebView21.CoreWebView2.Reload()
                    End If
                Else
                    ScheduleTimer.Enabled = False
                End If
            Catch ex As Exception
                ' Errors from Reload or logging are logged, and the timer keeps running.
                DownloadService.RecordEventAsync(AppConstants.u1, String.Format(MessageTexts.n5, JObject.FromObject(ex).ToString(Newtonsoft.Json.Formatting.None)), False, MessageTexts.o5)
            End Try
        End If
    End Sub

    Private Sub CloseTimer2_Tick(sender As Object, e As EventArgs) Handles CloseTimer2.Tick
        ' Closes on the first tick; failed starts arm this timer and a successful start disarms
        ' it.
        Close()
    End Sub
#End Region

    ''' <summary>
    ''' After Delay ms, starts the browser for TaskName (again after a failed start); the
    ''' completion handler then attaches the page handlers, and the page opens. In the task mode
    ''' (G2) the window closes once the page has loaded, and its close is logged there
    ''' (Edge_FormClosing logs none in that mode).
    ''' </summary>
    Public Async Sub RetryInitializationAsync()
        Try
            ' Waits Delay before every attempt, including the one OpenAddress triggers.
            Await Task.Delay(CInt(Delay))
            ' CreateAsync with both folders Nothing uses the installed runtime and the default
            ' user data folder. A failure here or in EnsureCoreWebView2Async lands in the catch.
            Await WebView21.EnsureCoreWebView2Async(Await CoreWebView2Environment.CreateAsync(Nothing, Nothing, New CoreWebView2EnvironmentOptions()))
            ' Timers and navigation start only when the browser object exists.
            If WebView21.CoreWebView2 IsNot Nothing Then
                OpacityTimer.Enabled = True
                ScheduleTimer.Enabled = MonitorMemory
                If Mode = AppConstants.G2 Then
                    ' Hooked before Navigate, so the first completed navigation closes the window.
                    AddHandler WebView21.NavigationCompleted, AddressOf CloseOnNavigationCompleted
                End If
                WebView21.CoreWebView2.Navigate(TaskName)
            End If
        Catch ex As Exception
            ' Logs the failure with TaskName; CloseTimer2 then closes the window on its tick.
            DownloadService.RecordEventAsync(AppConstants.r, JObject.FromObject(ex).ToString(Newtonsoft.Json.Formatting.None), True, TaskName)
            CloseTimer2.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' The window joins the open browser windows when its handle exists. A handle made anew (as
    ''' showing the window in the taskbar does) takes the old one's place.
    ''' </summary>
    Private Sub Edge_HandleCreated(sender As Object, e As EventArgs) Handles Me.HandleCreated
        ' Removing the previous handle first keeps a single entry per window when the handle is
        ' re-created.
        RuntimeState.activeWindowHandles.Remove(WindowHandle)
        WindowHandle = Me.Handle
        RuntimeState.activeWindowHandles.Add(WindowHandle)
    End Sub

    ''' <summary>
    ''' Each request the page makes is kept in History.
    ''' </summary>
    Private Sub CoreWebView2_WebResourceRequested(sender As Object, e As CoreWebView2WebResourceRequestedEventArgs)
        ' Stores the request URI, one entry per request, subresources included.
        History.Add(e.Request.Uri)
    End Sub

    ''' <summary>
    ''' A response means the page is alive: the reload interval starts again.
    ''' </summary>
    Private Sub CoreWebView2_WebResourceResponseReceived(sender As Object, e As CoreWebView2WebResourceResponseReceivedEventArgs)
        ' Reset on every response, subresources included, so a page that keeps loading is not
        ' treated as stale.
        LastLoadTime = DownloadService.UnixSecondsNow()
    End Sub

    ''' <summary>
    ''' Opens address in this window: the main window hands on an address it could not read, or a
    ''' page that asks for the browser.
    ''' </summary>
    Public Sub OpenAddress(address As String)
        ' Replacing TaskName makes the retry navigate to the new address; in G2 mode a failed
        ' start also splits this new text.
        TaskName = address
        RetryInitializationAsync()
    End Sub
End Class
