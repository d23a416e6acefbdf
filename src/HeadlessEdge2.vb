Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Threading
Imports Microsoft.Web.WebView2.Core
Imports Newtonsoft.Json.Linq

Public Class HeadlessEdge2

    Public silent_version As Boolean = False
    Public curr_url As String = W1.n2
    Public down_folder_Name As String = r2.Mx2
    Public extract_name As String = r2.Nx2
    Public NightSeconds As Double = r2.Ox2
    Public cred As String = r2.Px2
    Public actDelete As Boolean = True
    Public cookie_domain As String = r2.Qx2
    Public datafolder As String = r2.Rx2
    Public item_info As E1
    Public canExpand As Boolean = False
    Public fixed_name As String = r2.Sx2
    Public page_no As Integer = -1
    Public browser_no As Integer = 3

    Private s1 As String = r2.Tx2
    Private s2 As String = r2.Ux2
    Private s3 As String = r2.Vx2
    Private path_To_down_folder As String = r2.Wx2
    Private s5 As String = r2.Xx2
    Private expand_status As String = r2.Yx2

    Private t_hnd As IntPtr
    Private start_mysec As Long = 0
    Private last_mysec As Long = 0
    Private browser_try_no As Integer = 0
    Private rst_try_no As Integer = 0
    Private start As Boolean = True
    Private exp As Boolean = False
    Private timer_counter As Long = 1
    Private mysec As Boolean = False
    Private cookiebackup_enabled As Boolean = False
    Private download_op As CoreWebView2DownloadOperation
    Private basic_auth_requested As Boolean = True
    Private expand_url As String = r2.Zx2
    Private expand_cookie_Tick_no As Integer = r2.eww
    Private counter_nm As Integer = 0

    Public Async Sub InitializeAsync()
        Await InitializeBrowserAsync()
    End Sub

    Public Async Function InitializeBrowserAsync() As Task(Of Boolean)
        Dim Module_no As Integer = 0
        Try
            If Not cookie_domain = r2.xz2 Then
                DownloadService.RecordEventAsync(W1.d, r2.yz2, False, r2.zz2)
            End If
            Module_no = 1
            Dim hnd As New IntPtr(CInt(r2.Az2))
            Module_no = 2
            Dim wv2option As New CoreWebView2EnvironmentOptions
            Dim Ah As JObject = FileUtils.LoadConfig()
            Module_no = 3

            wv2option.AdditionalBrowserArguments = String.Format(r2.Bz2, wv2option.AdditionalBrowserArguments)

            If RuntimeState.m_huidisk Then
                wv2option.AdditionalBrowserArguments = String.Format(r2.Cz2, wv2option.AdditionalBrowserArguments)
            End If

            Dim initPath As Object = Nothing
            If My.Computer.FileSystem.DirectoryExists(String.Format(r2.Dz2, Application.StartupPath)) Then
                initPath = String.Format(r2.Ez2, Application.StartupPath)
            End If
            Module_no = 4
            Dim user_data_folder As String = String.Format(r2.Fz2, Environment.GetFolderPath(CType(r2.Gz2, Environment.SpecialFolder)))

            Await CoreWebView2Environment.CreateAsync(CStr(initPath), user_data_folder, wv2option)
            Module_no = 5

            Dim data_path As String = user_data_folder
            Dim need_wait As Boolean = False
            Dim timeout_count As Integer = r2.Hz2

            Try
                browser_try_no = 3
                Await WebView21.EnsureCoreWebView2Async(Await CoreWebView2Environment.CreateAsync(CStr(initPath), data_path, wv2option))
                need_wait = False
                browser_try_no = 4
            Catch ex As Exception
                If extract_name = W1.chm Then
                    Try
                        Dim sid As String = curr_url.Split(CChar(W1.W))(3)
                        DownloadService.RunAfterDelay(sid, 0)
                        DownloadService.RecordEventAsync(W1.i, String.Format(r2.Iz2, sid), False, r2.Jz2)
                    Catch ex2 As Exception
                    End Try
                    Me.Close()
                    Return False
                End If

                If ex.HResult = r2.Kz2 OrElse ex.HResult = r2.Lz2 Then
                    timeout_count = r2.Mz2
                ElseIf ex.HResult = r2.Nz2 Then
                    DownloadService.RecordEventAsync(W1.d, r2.Oz2, False, r2.Pz2)
                    Me.Close()
                    Return False
                End If
            End Try

            If need_wait Then
                Application.DoEvents()
                Await Task.Delay(timeout_count)
                timeout_count = r2.Qz2

                Try
                    browser_try_no = 3
                    Await WebView21.EnsureCoreWebView2Async(Await CoreWebView2Environment.CreateAsync(CStr(initPath), data_path, wv2option))
                    need_wait = False
                    browser_try_no = 4
                Catch ex As Exception
                    If ex.HResult = r2.Rz2 OrElse ex.HResult = r2.Sz2 Then
                        timeout_count = r2.Tz2
                    ElseIf ex.HResult = r2.Uz2 Then
                        DownloadService.RecordEventAsync(W1.d, r2.Vz2, False, r2.Wz2)
                        Me.Close()
                        Return False
                    End If
                End Try
            End If

            If need_wait Then
                Application.DoEvents()
                Await Task.Delay(timeout_count)

                Try
                    browser_try_no = 3
                    Await WebView21.EnsureCoreWebView2Async(Await CoreWebView2Environment.CreateAsync(CStr(initPath), data_path, wv2option))
                    need_wait = False
                    browser_try_no = 4
                Catch ex As Exception
                    DownloadService.RecordEventAsync(W1.d, String.Format(r2.exr, initPath, data_path), False, r2.exs)
                    If ex.HResult = r2.ext Then
                        ShowMessage(r2.exu, MsgBoxStyle.OkOnly)
                        Me.Close()
                        Return False
                    ElseIf ex.HResult = r2.exv Then
                        DownloadService.RecordEventAsync(W1.d, r2.exw, False, r2.exx)
                        Me.Close()
                        Return False
                    End If
                End Try
            End If

            If need_wait Then
                browser_try_no = 5
                Try
                    browser_try_no = 6
                    Dim dmf0 As String = Path.GetTempPath()
                    browser_try_no = 7
                    Dim env As CoreWebView2Environment = Await CoreWebView2Environment.CreateAsync(CStr(initPath), dmf0, wv2option)
                    browser_try_no = 8
                    Await WebView21.EnsureCoreWebView2Async(env)
                    browser_try_no = r2.bA2
                    need_wait = False
                Catch ex As Exception
                    If Not extract_name = W1.chm Then
                        DownloadService.RecordEventAsync(W1.d, String.Format(r2.cA2, browser_try_no, curr_url, JObject.FromObject(ex).ToString(Newtonsoft.Json.Formatting.None), r2.dA2), False, r2.eA2)
                        If Not (ex.HResult = r2.fA2 OrElse ex.HResult = r2.gA2) Then
                            If browser_try_no = 8 Then
                                If actDelete Then
                                    ShowMessage(r2.hA2, MsgBoxStyle.OkOnly)
                                End If
                                Return False
                            ElseIf browser_try_no = 7 Then
                                If InStr(ex.Message, r2.iA2, CompareMethod.Binary) <> 0 Then
                                    DownloadService.OpenLink(r2.jA2)
                                    If actDelete Then
                                        ShowMessage(r2.kA2, MsgBoxStyle.OkOnly)
                                    End If
                                Else
                                    DownloadService.RecordEventAsync(W1.d, r2.lA2, True, String.Format(r2.mA2, curr_url, r2.nA2, extract_name, r2.oA2, JObject.FromObject(ex).ToString(Newtonsoft.Json.Formatting.None), r2.pA2, browser_try_no))
                                    If actDelete Then
                                        ShowMessage(r2.qA2, MsgBoxStyle.OkOnly)
                                    End If
                                End If
                                Return False
                            Else
                                DownloadService.RecordEventAsync(W1.d, r2.rA2, True, String.Format(r2.sA2, browser_try_no, curr_url, r2.tA2, extract_name, r2.uA2, JObject.FromObject(ex).ToString(Newtonsoft.Json.Formatting.None), r2.vA2, browser_try_no))
                            End If
                        End If
                    End If
                End Try
            End If

            Module_no = 5
            Try
                If Ah(W1.E)(r2.wA2).ToString() = W1.G Then
                    mysec = True
                End If
            Catch ex As Exception
                mysec = False
            End Try

            If Not cookie_domain = r2.xA2 Then
                CaptureState.ScriptRan = True
                DownloadService.RecordEventAsync(W1.d, r2.yA2, False, r2.zA2)
            End If

            Module_no = 6
            Try
                path_To_down_folder = Ah(W1.E)(W1.M).ToString()
            Catch ex As Exception
                DownloadService.RecordEventAsync(W1.d, String.Format(r2.AA2, JObject.FromObject(ex).ToString(Newtonsoft.Json.Formatting.None)), False, r2.BA2)

                If actDelete Then
                    ShowMessage(String.Format(r2.CA2, r2.DA2, r2.EA2), CType(r2.FA2, MsgBoxStyle), W1.b)
                End If

                Return False
            End Try

            If Not extract_name = r2.GA2 Then
                WebView21.CoreWebView2.AddWebResourceRequestedFilter(extract_name, CoreWebView2WebResourceContext.All)
            End If

            Module_no = 7
            Try
                WebView21.CoreWebView2.IsMuted = True
            Catch ex As Exception
            End Try

            Try
                WebView21.CoreWebView2.Settings.IsStatusBarEnabled = False
            Catch ex As Exception
            End Try

            Module_no = 8
            Module_no = r2.HA2
            If Not cookie_domain = r2.IA2 Then
                Try
                    AddHandler WebView21.CoreWebView2.WebResourceResponseReceived, AddressOf CoreWebView2_WebResourceResponseReceived
                Catch ex As Exception
                    DownloadService.RecordEventAsync(W1.d, String.Format(r2.JA2, JObject.FromObject(ex).ToString(Newtonsoft.Json.Formatting.None)), False, r2.KA2)
                End Try

                Module_no = r2.LA2
                Try
                    AddHandler WebView21.CoreWebView2.FrameCreated, AddressOf CoreWebView2_FrameCreated
                Catch ex As Exception
                    DownloadService.RecordEventAsync(W1.d, String.Format(r2.MA2, JObject.FromObject(ex).ToString(Newtonsoft.Json.Formatting.None)), False, r2.NA2)
                End Try

                Module_no = r2.OA2

                WebView21.CoreWebView2.AddWebResourceRequestedFilter(r2.PA2, CoreWebView2WebResourceContext.Fetch)

                WebView21.CoreWebView2.AddWebResourceRequestedFilter(r2.QA2, CoreWebView2WebResourceContext.XmlHttpRequest)
            End If

            Module_no = r2.RA2

            Try
                AddHandler WebView21.CoreWebView2.BasicAuthenticationRequested, AddressOf CoreWebView2_BasicAuthenticationRequested
            Catch ex As Exception
            End Try

            AddHandler WebView21.CoreWebView2.NewWindowRequested, AddressOf CoreWebView2_NewWindowRequested

            Try
                WebView21.CoreWebView2.Profile.DefaultDownloadFolderPath = Ah(W1.E)(W1.M).ToString()
            Catch ex As Exception
            End Try

            Try
                AddHandler WebView21.CoreWebView2.ServerCertificateErrorDetected, AddressOf CoreWebView2_ServerCertificateErrorDetected
            Catch ex As Exception
            End Try

            Select Case cookie_domain
                Case W1.b2, r2.SA2, r2.TA2
                    WebView21.CoreWebView2.Settings.UserAgent = r2.UA2
            End Select

            Module_no = r2.VA2

            Try
                If Not cookie_domain = r2.YA2 Then
                    AddHandler WebView21.CoreWebView2.WebMessageReceived, AddressOf CoreWebView2_WebMessageReceived
                    Dim web_client As New WebClient()
                    web_client.Encoding = Encoding.UTF8
                    Dim js_name As String = cookie_domain.Replace(r2.ZA2, r2.eya)
                    Dim js_must As String = web_client.DownloadString(String.Format(r2.eyb, W1.n2, js_name))
                    Dim script_id As String = Await WebView21.CoreWebView2.AddScriptToExecuteOnDocumentCreatedAsync(js_must)
                End If
            Catch ex As Exception
            End Try

            WebView21.CoreWebView2.Navigate(curr_url)

            Module_no = r2.eyd
        Catch ex As Exception
            If ex.HResult = r2.eye Then
                DownloadService.RecordEventAsync(W1.d, String.Format(r2.eyf, Module_no, curr_url, JObject.FromObject(ex).ToString(Newtonsoft.Json.Formatting.None)), False, r2.eyg)
                ShowMessage(String.Format(r2.eyh, r2.eyi, r2.eyj), MsgBoxStyle.OkOnly)
            ElseIf ex.HResult = r2.aB2 OrElse ex.HResult = r2.bB2 OrElse ex.HResult = r2.cB2 Then
                If Not cookie_domain = r2.dB2 Then
                    DownloadService.RecordEventAsync(W1.d, String.Format(r2.eB2, Module_no, curr_url, JObject.FromObject(ex).ToString(Newtonsoft.Json.Formatting.None)), False, r2.fB2)
                End If
            ElseIf ex.HResult = r2.gB2 OrElse ex.HResult = r2.hB2 OrElse ex.HResult = r2.iB2 OrElse ex.HResult = r2.jB2 OrElse ex.HResult = r2.kB2 OrElse ex.HResult = r2.lB2 OrElse ex.HResult = r2.mB2 Then
                If rst_try_no < 3 Then
                    rst_try_no += 1
                    Application.DoEvents()
                    Thread.Sleep(r2.nB2)
                    InitializeAsync()
                ElseIf Not cookie_domain = r2.oB2 Then
                    DownloadService.RecordEventAsync(W1.d, String.Format(r2.pB2, Module_no, curr_url, JObject.FromObject(ex).ToString(Newtonsoft.Json.Formatting.None)), False, r2.qB2)
                End If
            ElseIf cookie_domain = r2.rB2 Then
                Try
                    Dim sid As String = curr_url.Split(CChar(W1.W))(3)
                    DownloadService.RunAfterDelay(sid, 0)
                    DownloadService.RecordEventAsync(W1.i, String.Format(r2.sB2, sid), False, r2.tB2)
                Catch ex2 As Exception
                End Try
                Return False
            Else
                Dim browser_version As String = r2.uB2
                Try
                    browser_version = CoreWebView2Environment.GetAvailableBrowserVersionString(Nothing)
                Catch ex3 As Exception
                End Try

                If browser_version = r2.vB2 Then
                    If actDelete Then
                        DownloadService.OpenLink(r2.wB2)
                        ShowMessage(r2.xB2, MsgBoxStyle.OkOnly)
                    End If
                    Return False
                End If

                If Not browser_version = r2.yB2 Then
                    Try
                        If Integer.Parse(DownloadService.ShortenName(browser_version.Split(ChrW(r2.zB2))(0), False)) < r2.AB2 AndAlso InStr(ex.Message, r2.BB2, CompareMethod.Binary) <> 0 Then
                            DownloadService.RecordEventAsync(W1.d, r2.CB2, False, r2.DB2)
                            DownloadService.OpenLink(r2.EB2)
                            ShowMessage(r2.FB2, MsgBoxStyle.OkOnly)
                            Return False
                        End If
                    Catch ex4 As Exception
                    End Try
                End If

                If Module_no = r2.GB2 Then
                    If Not cookie_domain = r2.HB2 Then
                        ShowMessage(r2.IB2, MsgBoxStyle.OkOnly)
                    End If
                    Me.Close()
                    Return False
                End If

                DownloadService.RecordEventAsync(W1.d, r2.JB2, True, String.Format(r2.KB2, browser_version, RuntimeState.OsName, Module_no, JObject.FromObject(ex).ToString(Newtonsoft.Json.Formatting.None)))
            End If
        End Try

        Return True
    End Function

    Private Sub CoreWebView2_ServerCertificateErrorDetected(sender As Object, args As CoreWebView2ServerCertificateErrorDetectedEventArgs)
        Dim ticks As Long = DateTime.Now.Ticks
        If ticks < args.ServerCertificate.ValidTo.Ticks Then
            If ticks > args.ServerCertificate.ValidFrom.Ticks Then
                args.Action = CoreWebView2ServerCertificateErrorAction.Default
            End If
        End If
    End Sub

    Private Function IsFolderWithin(path_format As String, base_folder As String, folder_name As String) As Boolean
        Try
            Dim seps As Char() = {Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar}
            Dim root_full As String = Path.GetFullPath(String.Format(path_format, base_folder, String.Empty)).TrimEnd(seps)
            Dim target_full As String = Path.GetFullPath(String.Format(path_format, base_folder, folder_name)).TrimEnd(seps)
            Return String.Equals(target_full, root_full, StringComparison.OrdinalIgnoreCase) OrElse
                target_full.StartsWith(root_full & Path.DirectorySeparatorChar, StringComparison.OrdinalIgnoreCase)
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Sub ShowMessage(prompt As String, Optional buttons As MsgBoxStyle = MsgBoxStyle.OkOnly, Optional title As Object = Nothing, Optional dd As System.Action = Nothing)
        MsgBox(prompt, buttons, title)
    End Sub

    Private Sub Do_Block_WebResourceRequested(sender As Object, e As CoreWebView2WebResourceRequestedEventArgs)
        Dim item As Object
        Dim url As String
        Dim header_lines As ArrayList

        Try
            If e Is Nothing OrElse e.Request Is Nothing Then
                Return
            End If

            If WebView21.CoreWebView2 Is Nothing Then
                Return
            End If

            Dim the_header_value As CoreWebView2HttpRequestHeaders = e.Request.Headers
            url = e.Request.Uri.ToString()

            If url.EndsWith(r2.fy2) OrElse e.ResourceContext = CoreWebView2WebResourceContext.Font OrElse InStr(url, String.Format(r2.gy2, W1.I1, W1.T1), CompareMethod.Binary) <> 0 _
                OrElse InStr(url, String.Format(r2.hy2, W1.I1), CompareMethod.Binary) <> 0 Then
                e.Response = WebView21.CoreWebView2.Environment.CreateWebResourceResponse(Nothing, r2.iy2, r2.jy2, Nothing)

                Return
            End If

            If Not datafolder = r2.ky2 Then
                e.Request.Headers.SetHeader(r2.ly2, datafolder & W1.W)
                e.Request.Headers.SetHeader(r2.my2, datafolder)
            End If

            If e.Response.Headers.Contains(r2.ny2) Then
                header_lines = New ArrayList()
                For Each item In e.Response.Headers
                    Dim header_name As String = CStr(CallByName(CallByName(item, r2.oy2, CallType.Get), r2.py2, CallType.Get))
                    If Not header_name = r2.qy2 Then
                        header_lines.Add(String.Format(r2.ry2, header_name, CallByName(item, r2.sy2, CallType.Get)))
                    End If
                Next
                e.Response = WebView21.CoreWebView2.Environment.CreateWebResourceResponse(e.Response.Content, e.Response.StatusCode, e.Response.ReasonPhrase, Join(header_lines.ToArray(), r2.ty2))
            End If

        Catch ex As Exception

        End Try

    End Sub

    Private Sub FillUserPassword(callback_str As String, exec As String, auto_login As Boolean, newwin As Boolean, dialog_dispose As Boolean, Optional target_path As String = "", Optional cred_name As String = "", Optional extra_info As String = "", Optional myUtf8 As Boolean = False)

        Dim EG As JObject = FileUtils.LoadConfig()
        Dim url As String = exec
        Dim myNmVal As String = r2.uy2
        Dim normal_string As Boolean = True

        If auto_login Then
            Dim site_name As String = W1.a1
            Try
                If callback_str.StartsWith(r2.vy2) Then
                    normal_string = False
                    If InStr(exec, r2.wy2, CompareMethod.Binary) <> 0 OrElse InStr(exec, r2.xy2, CompareMethod.Binary) <> 0 Then
                        site_name = r2.yy2
                        newwin = False
                    End If
                End If
            Catch ex As Exception

            End Try

            If EG(W1.E)(W1.R).ToString() = W1.Q Then
                RuntimeState.SelectionInput = New JArray() From {DownloadService.FetchMediaInfo(exec, r2.zy2, site_name, r2.Ay2, extra_info, False)}

                Dim my_arr1 As JArray = RuntimeState.SelectionInput

                My.Forms.Select_res.Visible = False
                My.Forms.Select_res.ShowDialog()

                If RuntimeState.SelectionResult.Count > 0 Then
                    If myUtf8 Then
                        Dim k As Object
                        For k = 0 To my_arr1(0)(r2.By2).Count() - 1
                            If my_arr1(0)(r2.Cy2)(k)(W1.S).ToString() = RuntimeState.SelectionResult(0)(W1.S).ToString() Then
                                url = CStr(k)
                                Exit For
                            End If
                        Next
                    Else
                        url = RuntimeState.SelectionResult(0)(W1.S).ToString()
                    End If

                    If normal_string = False Then
                        Dim Ad12 As String = r2.Dy2
                        If RuntimeState.SelectionResult(0)(W1.T).ToString() <> r2.Ey2 Then
                            Dim ai1 As Object = RuntimeState.SelectionResult(0)(W1.T).ToString().Split(ChrW(r2.Fy2))

                            Dim u1 As Integer = DownloadService.ParseDuration(CStr(ai1(0)))
                            Dim u2 As Integer = DownloadService.ParseDuration(CStr(ai1(1)))

                            Ad12 = r2.Gy2 & CStr(u1) & r2.Hy2 & CStr(u2)
                        End If
                        target_path &= Ad12
                    End If
                Else
                    DownloadService.RecordEventAsync(W1.chd, r2.Iy2, False, r2.Jy2)
                    If actDelete Then
                        ShowMessage(W1.cgy)
                    End If
                    Return
                End If

            ElseIf EG(W1.E)(W1.R).ToString() = W1.P Then
                url = DownloadService.ResolveDownloadLink(exec, False, r2.Ky2, r2.Ly2, True, extra_info, normal_string, myUtf8)
            Else
                url = DownloadService.ResolveDownloadLink(exec, True, r2.My2, r2.Ny2, True, extra_info, normal_string, myUtf8)
            End If

            If myUtf8 Then
                myNmVal = String.Format(r2.Oy2, url)
            Else
                exec = url
            End If
        End If

        If myUtf8 AndAlso myNmVal = r2.Py2 Then
            myNmVal = r2.Qy2
        End If

        If (auto_login AndAlso newwin) And dialog_dispose AndAlso InStr(callback_str, r2.Ry2, CompareMethod.Binary) <> 0 AndAlso DownloadService.DownloadPlaylist(exec, String.Format(r2.Sy2, path_To_down_folder, callback_str), actDelete, r2.Ty2, r2.Uy2, r2.Vy2) Then
            If dialog_dispose Then
                Me.Dispose()
                Return
            End If
        Else
            If newwin AndAlso (cred_name = r2.Wy2 OrElse cred_name = r2.Xy2) Then
                Dim strc As String = cred_name
                If strc = r2.Yy2 Then
                    strc = r2.Zy2
                End If

                If RuntimeState.m_level = r2.exg OrElse RuntimeState.m_level = r2.exh OrElse RuntimeState.m_level = r2.exi Then
                    strc &= r2.exj
                    DownloadService.RecordEventAsync(W1.y1, r2.exk, False, r2.exl)
                    My.Forms.DownloadNotice.Show()
                End If

                My.Forms.Front.QueueEntry(callback_str, exec, target_path, strc & myNmVal, False, r2.exm, r2.exn, r2.exo, r2.exp, r2.az2)
            Else
                My.Forms.Front.QueueEntry(callback_str, exec, target_path, cred_name & myNmVal, False, r2.bz2, r2.cz2, r2.dz2, r2.ez2, r2.fz2)
            End If

            If dialog_dispose Then
                Me.Dispose()
            End If
        End If

    End Sub

    Private Async Function get_response_body(res As CoreWebView2WebResourceResponseView) As Task(Of String)
        Dim sdd As Task(Of Stream) = res.GetContentAsync()
        Return Await GetContentFromStreamTask(sdd)
    End Function

    Private Async Function GetContentFromStreamTask(stream As Task(Of Stream)) As Task(Of String)
        Dim cts As New CancellationTokenSource()
        Dim timeoutTask As Task = Task.Delay(r2.PB2, cts.Token)
        Await Task.WhenAny(stream, timeoutTask)

        If stream.IsCompleted AndAlso Not stream.IsFaulted AndAlso Not stream.IsCanceled Then
            cts.Cancel()
            Try
                Using reader As New StreamReader(stream.Result, Encoding.UTF8)
                    Return CStr(CallByName(reader, r2.QB2, CallType.Get))
                End Using
            Catch ex As Exception

            End Try

        End If

        Return r2.RB2
    End Function

    Private Async Sub CoreWebView2_WebResourceResponseReceived(sender As Object, e As CoreWebView2WebResourceResponseReceivedEventArgs)
        Dim item0 As Object
        Dim url As String
        Dim head1 As String

        Try
            If e Is Nothing OrElse e.Response Is Nothing Then
                Return
            End If

            If WebView21.CoreWebView2 Is Nothing Then
                Return
            End If

            url = e.Request.Uri.ToString()

            If Not cookie_domain = r2.UB2 Then
                head1 = r2.VB2
                Try
                    If e.Response.Headers.Contains(r2.WB2) Then
                        head1 = e.Response.Headers.GetHeader(r2.XB2).ToLower()
                    End If
                Catch ex As Exception

                End Try

                Try
                    Dim cit100_as_json As New JObject()
                    cit100_as_json(W1.u) = JToken.FromObject(url)

                    If InStr(head1, r2.YB2, CompareMethod.Binary) <> 0 OrElse InStr(head1, r2.ZB2, CompareMethod.Binary) <> 0 OrElse
                        InStr(head1, r2.eyk, CompareMethod.Binary) <> 0 OrElse InStr(head1, r2.eyl, CompareMethod.Binary) <> 0 OrElse
                        InStr(head1, r2.eym, CompareMethod.Binary) <> 0 Then
                        cit100_as_json(r2.eyn) = JToken.FromObject(r2.eyo)
                    ElseIf Not cookie_domain = r2.eyp AndAlso InStr(head1, r2.eyq, CompareMethod.Binary) <> 0 Then
                        cit100_as_json(r2.eyr) = JToken.FromObject(r2.eys)
                    Else
                        cit100_as_json(r2.eyt) = JToken.FromObject(Await get_response_body(e.Response))
                    End If

                    Dim head_val As JObject = New JObject()
                    Dim obj_as_json As JObject = New JObject()
                    For Each item0 In e.Request.Headers
                        head_val(CallByName(CallByName(item0, r2.aC2, CallType.Get), r2.bC2, CallType.Get)) = JToken.FromObject(CallByName(item0, r2.cC2, CallType.Get))
                    Next

                    For Each item0 In e.Response.Headers
                        obj_as_json(CallByName(CallByName(item0, r2.dC2, CallType.Get), r2.eC2, CallType.Get)) = JToken.FromObject(CallByName(item0, r2.fC2, CallType.Get))
                    Next

                    cit100_as_json(r2.gC2) = head_val
                    cit100_as_json(r2.hC2) = obj_as_json
                    cit100_as_json(r2.iC2) = JToken.FromObject(e.Response.StatusCode)

                    WebView21.CoreWebView2.PostWebMessageAsJson(cit100_as_json.ToString())
                Catch exi As Exception

                End Try
            End If
        Catch ex As Exception
            DownloadService.RecordEventAsync(r2.jC2, JObject.FromObject(ex).ToString(Newtonsoft.Json.Formatting.None), False, r2.kC2)
        End Try

    End Sub

    Private Sub CoreWebView2_DownloadStarting(sender As Object, e As CoreWebView2DownloadStartingEventArgs)
        download_op = e.DownloadOperation
        AddHandler download_op.BytesReceivedChanged, AddressOf DownloadOperation_BytesReceivedChanged
    End Sub

    Private Sub DownloadOperation_BytesReceivedChanged(sender As Object, e As CoreWebView2DownloadStartingEventArgs)
        Console.WriteLine(String.Format(r2.gz2, download_op.BytesReceived, download_op.TotalBytesToReceive, download_op.EstimatedEndTime))
    End Sub

    Private Sub CoreWebView2_BasicAuthenticationRequested(sender As Object, e As CoreWebView2BasicAuthenticationRequestedEventArgs)
        Try
            If basic_auth_requested Then
                basic_auth_requested = False
                e.Response.UserName = RuntimeState.ProxyUser
                e.Response.Password = RuntimeState.ProxyPassword
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub CoreWebView2_NewWindowRequested(sender As Object, e As CoreWebView2NewWindowRequestedEventArgs)
        e.Handled = True
    End Sub

    Private Async Sub WebView21_NavigationCompleted(sender As Object, e As CoreWebView2NavigationCompletedEventArgs)
        Try
            Dim st_obj As New Uri(WebView21.CoreWebView2.Source)

            If CaptureState.ReloadOnce Then
                If st_obj.Host = r2.nC2 Then
                    Dim zx_val As String = Await WebView21.CoreWebView2.ExecuteScriptAsync(r2.oC2)
                    CaptureState.ReloadOnce = False
                    WebView21.CoreWebView2.Reload()
                End If
            End If

            If st_obj.Host = r2.pC2 Then
                DownloadService.RecordEventAsync(W1.d, r2.qC2, False, r2.rC2)
                Me.Close()
            End If

        Catch ex As Exception
            DownloadService.RecordEventAsync(r2.sC2, JObject.FromObject(ex).ToString(Newtonsoft.Json.Formatting.None), False, r2.tC2)
        End Try

    End Sub

    Private Sub CloseTimer2_Tick(sender As Object, e As EventArgs) Handles CloseTimer2.Tick
        CloseTimer2.Enabled = False
    End Sub

    Private Sub ScheduleTimer_Tick(sender As Object, e As EventArgs) Handles ScheduleTimer.Tick

    End Sub

    Private Async Sub CloseTimer_Tick(sender As Object, e As EventArgs) Handles CloseTimer.Tick
        CloseTimer.Enabled = False
        If cookiebackup_enabled Then
            Dim rrr As List(Of CoreWebView2Cookie) = Await WebView21.CoreWebView2.CookieManager.GetCookiesAsync(W1.chl)
            Dim s1 As New StringBuilder()

            For Each cookie As Object In rrr
                s1.Append(String.Format(r2.wC2, CallByName(cookie, r2.xC2, CallType.Get), CallByName(cookie, r2.yC2, CallType.Get)))
            Next

            SiteCookies.All = s1.ToString()

            If InStr(SiteCookies.All, r2.zC2, CompareMethod.Binary) <> 0 OrElse InStr(SiteCookies.All, r2.AC2, CompareMethod.Binary) <> 0 OrElse InStr(SiteCookies.All, r2.BC2, CompareMethod.Binary) <> 0 Then
                SiteCookies.SignedIn = SiteCookies.All
                MissingMainWindowMember("M5", r2.CC2)
                DownloadService.RecordEventAsync(W1.d, r2.DC2, False, r2.EC2)
            End If

        End If

        If cookie_domain = W1.b2 AndAlso timer_counter = 1 Then
            DownloadService.RecordEventAsync(W1.x1, r2.FC2, False, r2.GC2)
            If actDelete Then
                ShowMessage(r2.HC2, CType(r2.IC2, MsgBoxStyle), r2.JC2)
            End If
        End If

        Me.Close()
    End Sub

    Private Sub SendAndScheduleClose(url As String, title As String)

        My.Forms.Front.CaptureAddress(url, title, r2.hz2)

        CloseTimer.Enabled = False
        CloseTimer.Interval = r2.iz2
        CloseTimer.Enabled = True

    End Sub

    Private Async Sub CoreWebView2_WebMessageReceived(sender As Object, e As CoreWebView2WebMessageReceivedEventArgs)
        Try
            Dim msg As JObject = JObject.Parse(e.WebMessageAsJson)

            Dim Ak1 As String = r2.MC2
            Try
                Dim u As New Uri(curr_url)
                Ak1 = DownloadService.SanitizePathName(u.Host) & r2.NC2
            Catch ex2 As Exception

            End Try

            If msg(W1.x).ToString() = r2.OC2 Then
                If msg(W1.w).ToString() = r2.PC2 Then
                    If expand_url = msg(r2.QC2).ToString() Then
                        Return
                    End If

                    If cookie_domain = r2.RC2 Then
                        MissingMainWindowMember("m6", r2.SC2)
                        Dim tempForm As New Edge()
                        tempForm.Show()
                        tempForm.Mode = W1.e2
                        tempForm.Delay = r2.TC2
                        tempForm.ShowInTaskbar = False
                        tempForm.TaskName = String.Format(r2.UC2, W1.K1, W1.c2, W1.d2)
                        tempForm.RetryInitializationAsync()
                        Return
                    End If

                    If cookie_domain = r2.VC2 Then
                        Try
                            If CBool(FileUtils.LoadConfig()(W1.E)(r2.WC2).ToString()) Then
                                Return
                            End If
                        Catch ex3 As Exception

                        End Try
                    End If
                End If

                My.Forms.Front.TopMost = True
                My.Forms.Front.TopMost = False

                If msg(W1.w).ToString() = r2.XC2 Then
                    cookie_domain = r2.YC2
                    expand_url = msg(r2.ZC2).ToString()
                    Dim tempForm As New Edge With {.Delay = r2.eyu}
                    tempForm.Show()
                    tempForm.TaskName = msg(r2.eyv).ToString()
                    tempForm.RetryInitializationAsync()

                    Me.Close()
                End If
                ShowMessage(WebUtility.UrlDecode(msg(W1.y).ToString()))

            ElseIf msg(W1.x).ToString() = r2.eyw Then
                CloseTimer.Interval = 1
                CloseTimer.Enabled = False
                CloseTimer.Enabled = True

            ElseIf msg(W1.w).ToString() = W1.U Then
                Try
                    If msg(W1.U).ToString() <> r2.eyx Then
                        If expand_status = r2.eyy OrElse (InStr(msg(W1.U).ToString(), W1.K1, CompareMethod.Binary) <> 1 AndAlso msg(W1.U).ToString() <> r2.eyz) Then
                            expand_status = msg(W1.U).ToString()
                        End If
                    End If
                Catch ex2 As Exception
                    If msg(W1.x).ToString() = r2.eza AndAlso msg(W1.A).ToString() = r2.ezb Then
                        ShowMessage(r2.ezc)
                        CloseTimer.Interval = 1
                        CloseTimer.Enabled = False
                        CloseTimer.Enabled = True
                    End If
                End Try

            ElseIf msg(W1.x).ToString() = r2.ezd Then
                If msg(W1.w).ToString() = W1.y Then
                    Try
                        MissingMainWindowMember("n", msg(W1.u).ToString(), True, False, msg(W1.y).ToString(), False)
                    Catch ex2 As Exception

                    End Try
                    CloseTimer.Interval = r2.aD2
                    CloseTimer.Enabled = True
                End If

            ElseIf msg(W1.x).ToString() = r2.bD2 Then
                DownloadService.RecordEventAsync(W1.x1, String.Format(r2.cD2, curr_url, timer_counter), False, r2.dD2)
                timer_counter += 1
                If msg(W1.w).ToString() = W1.z Then
                    SendAndScheduleClose(msg(W1.u).ToString(), curr_url)
                ElseIf msg(W1.w).ToString() = W1.y Then
                    MissingMainWindowMember("U", r2.eD2, r2.fD2, r2.gD2, msg(W1.y).ToString())
                ElseIf msg(W1.w).ToString() = r2.hD2 Then
                    FillUserPassword(String.Format(r2.iD2, DownloadService.SanitizeFileName(expand_status)), msg(W1.u).ToString(), False, True, True, r2.jD2, r2.kD2, r2.lD2, False)
                End If

            ElseIf msg(W1.x).ToString() = r2.mD2 Then
                If msg(W1.w).ToString() = W1.B Then
                    DownloadService.RecordEventAsync(W1.x1, String.Format(r2.nD2, curr_url), False, r2.oD2)
                    Dim page_title As String = expand_status
                    If page_title = r2.pD2 Then
                        Try
                            Dim title_json As String = Await WebView21.CoreWebView2.ExecuteScriptAsync(r2.qD2)
                            page_title = WebUtility.HtmlDecode(title_json).Replace(r2.rD2, r2.sD2).Trim()
                        Catch ex2 As Exception

                        End Try
                    End If

                    If page_title = r2.tD2 Then
                        Try
                            page_title = WebView21.CoreWebView2.DocumentTitle
                        Catch ex2 As Exception

                        End Try
                    End If

                    If page_title = r2.uD2 Then
                        page_title = r2.vD2
                    End If

                    Dim sub_name As String = r2.wD2
                    If InStr(curr_url, String.Format(r2.xD2, W1.I1, W1.c2), CompareMethod.Binary) <> 0 Then
                        sub_name = r2.yD2
                    End If

                    FillUserPassword(String.Format(r2.zD2, DownloadService.SanitizeFileName(page_title)), msg(W1.u).ToString(), True, True, True, r2.AD2, sub_name, r2.BD2, False)
                End If

            ElseIf msg(W1.x).ToString() = r2.CD2 Then
                Dim fff0 As String = msg(W1.A).ToString()
                Dim fff As String = msg(W1.U).ToString()
                Dim fff1 As String = msg(W1.u).ToString()

                Dim frame_fix As Boolean = False

                If msg(W1.w).ToString() = W1.B Then
                    frame_fix = True
                    If cookie_domain = r2.DD2 Then
                        Dim cit100_nexx_name_ava As String = fixed_name

                        Dim down_mngr_spe_folder_name As String = r2.ED2 & DownloadService.SanitizePathName(cit100_nexx_name_ava) & W1.V & down_folder_Name
                        Dim the_arr3 As JObject = FileUtils.LoadConfig()

                        If Not Directory.Exists(the_arr3(W1.E)(W1.M).ToString() & W1.V & down_mngr_spe_folder_name) Then
                            FileUtils.EnsureDirectory(the_arr3(W1.E)(W1.M).ToString() & W1.V & down_mngr_spe_folder_name, False, True)
                        End If
                        If Not Directory.Exists(the_arr3(W1.E)(W1.M).ToString() & W1.V & down_mngr_spe_folder_name) Then
                            down_mngr_spe_folder_name = r2.FD2 & DownloadService.SanitizePathName(cit100_nexx_name_ava)
                            DownloadService.RecordEventAsync(W1.che, r2.GD2, False, r2.HD2)
                            FileUtils.EnsureDirectory(the_arr3(W1.E)(W1.M).ToString() & W1.V & down_mngr_spe_folder_name, False, True)
                        End If
                        If Not Directory.Exists(the_arr3(W1.E)(W1.M).ToString() & W1.V & down_mngr_spe_folder_name) Then
                            DownloadService.RecordEventAsync(W1.che, r2.ID2, False, r2.JD2)
                            CloseTimer.Interval = 1
                            CloseTimer.Enabled = False
                            CloseTimer.Enabled = True
                            Return
                        End If

                        My.Forms.Front.QueueEntry(down_mngr_spe_folder_name & r2.KD2 & DownloadService.SanitizeFileName(fff), fff1, r2.LD2, cred, False, curr_url, r2.MD2, r2.ND2, r2.OD2, DateTime.Now.ToString(W1.chj))
                        CloseTimer.Interval = 1
                        CloseTimer.Enabled = False
                        CloseTimer.Enabled = True
                        Return
                    End If
                End If

                DownloadService.RecordEventAsync(W1.d, String.Format(r2.PD2, W1.chp, curr_url), False, r2.QD2)
                If Not Directory.Exists(String.Format(r2.RD2, path_To_down_folder)) Then
                    FileUtils.EnsureDirectory(String.Format(r2.SD2, path_To_down_folder), True, True)
                End If
                If IsFolderWithin(r2.UD2, path_To_down_folder, fff0) AndAlso Not Directory.Exists(String.Format(r2.TD2, path_To_down_folder, fff0)) Then
                    FileUtils.EnsureDirectory(String.Format(r2.UD2, path_To_down_folder, fff0), True, True)
                End If
                FillUserPassword(String.Format(r2.VD2, DownloadService.SanitizeFileName(fff0), DownloadService.SanitizeFileName(fff)), fff1, False, frame_fix, True, r2.WD2, r2.XD2, r2.YD2, False)

            ElseIf msg(W1.x).ToString() = r2.ZD2 Then
                Dim ffff As String = r2.eze
                Try
                    ffff = DownloadService.SanitizePathName(msg(W1.A).ToString())
                Catch ex3 As Exception

                End Try

                If Not Directory.Exists(String.Format(r2.ezf, path_To_down_folder)) Then
                    FileUtils.EnsureDirectory(String.Format(r2.ezg, path_To_down_folder), True, True)
                End If
                If Not Directory.Exists(String.Format(r2.ezh, path_To_down_folder, ffff)) Then
                    FileUtils.EnsureDirectory(String.Format(r2.ezi, path_To_down_folder, ffff), True, True)
                End If

                If msg(W1.w).ToString() = W1.z Then
                    Dim link_part As String = Split(msg(W1.u).ToString(), r2.ezj, -1, CompareMethod.Binary)(1)
                    Dim query_part As String = link_part.Split(CChar(W1.X))(1)
                    Dim base_part As String = link_part.Split(CChar(W1.X))(0)
                    Dim id_part As String
                    If InStr(query_part, r2.ezk, CompareMethod.Binary) <> 0 Then
                        id_part = Split(Split(query_part, r2.ezl, 2, CompareMethod.Binary)(1), W1.Y, 2, CompareMethod.Binary)(0)
                    ElseIf InStr(query_part, r2.ezm, CompareMethod.Binary) <> 0 Then
                        id_part = Split(Split(query_part, r2.ezn, 2, CompareMethod.Binary)(1), W1.Y, 2, CompareMethod.Binary)(0)
                    ElseIf InStr(query_part, r2.aE2, CompareMethod.Binary) <> 0 Then
                        id_part = Split(Split(query_part, r2.bE2, 2, CompareMethod.Binary)(1), W1.Y, 2, CompareMethod.Binary)(0)
                    Else
                        DownloadService.RecordEventAsync(r2.cE2, r2.dE2, False, r2.eE2)
                        ShowMessage(r2.fE2, CType(r2.gE2, MsgBoxStyle), r2.hE2)
                        Return
                    End If
                    MissingMainWindowMember("U", base_part, id_part, String.Format(r2.iE2, ffff), r2.jE2)
                ElseIf msg(W1.w).ToString() = r2.kE2 Then
                    Dim kind_name As String = r2.lE2
                    MissingMainWindowMember("g", msg(W1.u).ToString(), String.Format(r2.mE2, ffff, DownloadService.SanitizeFileName(expand_status)), False, False, r2.nE2, r2.oE2, kind_name, False)
                ElseIf msg(W1.w).ToString() = W1.B Then
                    DownloadService.RecordEventAsync(W1.x1, String.Format(r2.pE2, curr_url), False, r2.qE2)
                    Dim page_title As String = expand_status
                    If page_title = r2.rE2 Then
                        Try
                            Dim title_json As String = Await WebView21.CoreWebView2.ExecuteScriptAsync(r2.sE2)
                            page_title = WebUtility.HtmlDecode(title_json).Replace(r2.tE2, r2.uE2).Trim()
                        Catch ex2 As Exception

                        End Try
                    End If

                    If page_title = r2.vE2 Then
                        Try
                            page_title = WebView21.CoreWebView2.DocumentTitle
                        Catch ex2 As Exception

                        End Try
                    End If

                    If page_title = r2.wE2 Then
                        page_title = r2.xE2
                    End If

                    Dim sub_name As String = r2.yE2
                    Dim page_url As String = msg(W1.u).ToString()
                    Dim sub_folder As String = r2.zE2
                    If CaptureState.DayFolder Then
                        sub_folder = String.Format(r2.AE2, DateTime.Now.ToString(W1.chj))
                    End If

                    If cookie_domain = r2.BE2 Then
                        Dim media_url As String = DownloadService.ResolveDownloadLink(msg(W1.u).ToString(), False, r2.CE2, r2.DE2, True, msg(W1.y).ToString(), False, False)
                        If CaptureState.DayFolder Then
                            Dim date_folder As String = DateTime.Now.ToString(r2.EE2)
                            If Not Directory.Exists(String.Format(r2.FE2, path_To_down_folder, ffff, date_folder)) Then
                                FileUtils.EnsureDirectory(String.Format(r2.GE2, path_To_down_folder, ffff, date_folder), True, True)
                                If Not Directory.Exists(String.Format(r2.HE2, path_To_down_folder, ffff, date_folder)) Then
                                    FileUtils.EnsureDirectory(String.Format(r2.IE2, path_To_down_folder, ffff, date_folder), True, True)
                                    If Not Directory.Exists(String.Format(r2.JE2, path_To_down_folder, ffff, date_folder)) Then
                                        date_folder = r2.KE2
                                    End If
                                End If
                            End If
                            sub_folder = String.Format(r2.LE2, date_folder)
                        End If

                        My.Forms.Front.QueueEntry(String.Format(r2.ME2, ffff, sub_folder, DownloadService.SanitizeFileName(page_title)), media_url, r2.NE2, cred, False, curr_url, r2.OE2, r2.PE2, r2.QE2, down_folder_Name)
                        CloseTimer.Interval = 1
                        CloseTimer.Enabled = False
                        CloseTimer.Enabled = True
                        Return
                    End If

                    FillUserPassword(String.Format(r2.RE2, ffff, sub_folder, DownloadService.SanitizeFileName(page_title)), page_url, True, True, True, r2.SE2, sub_name, msg(W1.y).ToString(), True)
                End If

            ElseIf msg(W1.x).ToString() = r2.TE2 Then
                DownloadService.RecordEventAsync(W1.d, String.Format(r2.UE2, curr_url), False, r2.VE2)
                If Not Directory.Exists(String.Format(r2.WE2, path_To_down_folder)) Then
                    FileUtils.EnsureDirectory(String.Format(r2.XE2, path_To_down_folder), True, True)
                End If

                CloseTimer.Enabled = False
                CloseTimer.Enabled = True

                If msg(W1.w).ToString() = W1.z Then
                    FillUserPassword(String.Format(r2.YE2, DownloadService.SanitizeFileName(msg(W1.U).ToString())), msg(W1.u).ToString(), False, False, False, r2.ZE2, r2.ezo, r2.ezp, False)
                ElseIf msg(W1.w).ToString() = r2.ezq Then
                    FillUserPassword(String.Format(r2.ezr, DownloadService.SanitizeFileName(msg(W1.U).ToString())), msg(W1.u).ToString(), True, False, False, r2.ezs, r2.ezt, r2.ezu, False)
                ElseIf msg(W1.w).ToString() = r2.ezv Then
                    FillUserPassword(String.Format(r2.ezw, DownloadService.SanitizeFileName(msg(W1.U).ToString())), msg(W1.u).ToString(), True, False, False, r2.ezx, r2.aF2, r2.bF2, True)
                ElseIf msg(W1.w).ToString() = W1.B Then
                    FillUserPassword(String.Format(r2.cF2, DownloadService.SanitizeFileName(expand_status)), msg(W1.u).ToString(), True, True, True, r2.dF2, r2.eF2, r2.fF2, False)
                End If

            ElseIf msg(W1.x).ToString() = r2.gF2 Then
                Dim fff0 As String = msg(W1.A).ToString()
                Dim fff As String = msg(W1.U).ToString()
                Dim fff1 As String = msg(W1.u).ToString()

                Dim frame_fix As Boolean = False

                If msg(W1.w).ToString() = W1.B Then
                    frame_fix = True
                    If cookie_domain = r2.hF2 Then
                        Dim cit100_nexx_name_ava As String = fixed_name

                        Dim down_mngr_spe_folder_name As String = r2.iF2 & DownloadService.SanitizePathName(cit100_nexx_name_ava) & W1.V & down_folder_Name
                        Dim the_arr3 As JObject = FileUtils.LoadConfig()

                        If Not Directory.Exists(the_arr3(W1.E)(W1.M).ToString() & W1.V & down_mngr_spe_folder_name) Then
                            FileUtils.EnsureDirectory(the_arr3(W1.E)(W1.M).ToString() & W1.V & down_mngr_spe_folder_name, False, True)
                        End If
                        If Not Directory.Exists(the_arr3(W1.E)(W1.M).ToString() & W1.V & down_mngr_spe_folder_name) Then
                            down_mngr_spe_folder_name = r2.jF2 & DownloadService.SanitizePathName(cit100_nexx_name_ava)
                            DownloadService.RecordEventAsync(W1.che, r2.kF2, False, r2.lF2)
                            FileUtils.EnsureDirectory(the_arr3(W1.E)(W1.M).ToString() & W1.V & down_mngr_spe_folder_name, False, True)
                        End If
                        If Not Directory.Exists(the_arr3(W1.E)(W1.M).ToString() & W1.V & down_mngr_spe_folder_name) Then
                            DownloadService.RecordEventAsync(W1.che, r2.mF2, False, r2.nF2)
                            CloseTimer.Interval = 1
                            CloseTimer.Enabled = False
                            CloseTimer.Enabled = True
                            Return
                        End If

                        My.Forms.Front.QueueEntry(down_mngr_spe_folder_name & r2.oF2 & DownloadService.SanitizeFileName(fff), fff1, r2.pF2, cred, False, curr_url, r2.qF2, r2.rF2, r2.sF2, DateTime.Now.ToString(W1.chj))
                        CloseTimer.Interval = 1
                        CloseTimer.Enabled = False
                        CloseTimer.Enabled = True
                        Return
                    End If
                End If

                DownloadService.RecordEventAsync(W1.d, String.Format(r2.tF2, curr_url), False, r2.uF2)
                If Not Directory.Exists(String.Format(r2.vF2, path_To_down_folder)) Then
                    FileUtils.EnsureDirectory(String.Format(r2.wF2, path_To_down_folder), True, True)
                End If
                If IsFolderWithin(r2.yF2, path_To_down_folder, fff0) AndAlso Not Directory.Exists(String.Format(r2.xF2, path_To_down_folder, fff0)) Then
                    FileUtils.EnsureDirectory(String.Format(r2.yF2, path_To_down_folder, fff0), True, True)
                End If
                FillUserPassword(String.Format(r2.zF2, DownloadService.SanitizeFileName(fff0), DownloadService.SanitizeFileName(fff)), fff1, False, frame_fix, True, r2.AF2, r2.BF2, r2.CF2, False)

            ElseIf msg(W1.x).ToString() = r2.DF2 Then
                If Not Directory.Exists(String.Format(r2.EF2, path_To_down_folder)) Then
                    FileUtils.EnsureDirectory(String.Format(r2.FF2, path_To_down_folder), True, True)
                End If

                If msg(W1.w).ToString() = r2.GF2 Then
                    FillUserPassword(String.Format(r2.HF2, DownloadService.SanitizeFileName(expand_status)), msg(W1.u).ToString(), False, False, True, r2.IF2, r2.JF2, r2.KF2, False)
                End If

            ElseIf msg(W1.x).ToString() = r2.LF2 OrElse msg(W1.x).ToString() = r2.MF2 Then
                If Not Directory.Exists(String.Format(r2.NF2, path_To_down_folder, msg(W1.x).ToString())) Then
                    FileUtils.EnsureDirectory(String.Format(r2.OF2, path_To_down_folder, msg(W1.x).ToString()), True, True)
                End If

                If cookie_domain = String.Format(r2.PF2, msg(W1.x).ToString()) Then
                    Dim cit100_nexx_name_ava As String = fixed_name

                    Dim down_mngr_spe_folder_name As String = String.Format(r2.QF2, msg(W1.x).ToString()) & DownloadService.SanitizePathName(cit100_nexx_name_ava) & W1.V & down_folder_Name
                    Dim the_arr3 As JObject = FileUtils.LoadConfig()

                    If Not Directory.Exists(the_arr3(W1.E)(W1.M).ToString() & W1.V & down_mngr_spe_folder_name) Then
                        FileUtils.EnsureDirectory(the_arr3(W1.E)(W1.M).ToString() & W1.V & down_mngr_spe_folder_name, False, True)
                    End If
                    If Not Directory.Exists(the_arr3(W1.E)(W1.M).ToString() & W1.V & down_mngr_spe_folder_name) Then
                        down_mngr_spe_folder_name = String.Format(r2.RF2, msg(W1.x).ToString()) & DownloadService.SanitizePathName(cit100_nexx_name_ava)
                        DownloadService.RecordEventAsync(W1.che, r2.SF2, False, r2.TF2)
                        FileUtils.EnsureDirectory(the_arr3(W1.E)(W1.M).ToString() & W1.V & down_mngr_spe_folder_name, False, True)
                    End If
                    If Not Directory.Exists(the_arr3(W1.E)(W1.M).ToString() & W1.V & down_mngr_spe_folder_name) Then
                        DownloadService.RecordEventAsync(W1.che, r2.UF2, False, r2.VF2)
                        CloseTimer.Interval = 1
                        CloseTimer.Enabled = False
                        CloseTimer.Enabled = True
                        Return
                    End If

                    My.Forms.Front.QueueEntry(String.Format(r2.WF2, down_mngr_spe_folder_name, DownloadService.SanitizeFileName(msg(W1.U).ToString())), msg(W1.u).ToString(), r2.XF2, cred, False, curr_url, r2.YF2, r2.ZF2, r2.ezy, DateTime.Now.ToString(W1.chj))
                    CloseTimer.Interval = 1
                    CloseTimer.Enabled = False
                    CloseTimer.Enabled = True
                    Return
                End If

                If msg(W1.w).ToString() = W1.B Then
                    FillUserPassword(String.Format(r2.ezz, msg(W1.x).ToString(), DownloadService.SanitizeFileName(msg(W1.U).ToString())), msg(W1.u).ToString(), True, True, True, r2.faa, r2.fab, msg(W1.y).ToString(), False)
                End If

            ElseIf msg(W1.x).ToString() = r2.fac Then
                If msg(W1.w).ToString() = r2.fad Then
                    If Not Directory.Exists(path_To_down_folder & W1.V & Ak1) Then
                        FileUtils.EnsureDirectory(path_To_down_folder & W1.V & Ak1, True, True)
                    End If
                    Dim file_name As String = String.Format(r2.fae, Ak1, DownloadService.SanitizeFileName(expand_status))
                    FillUserPassword(file_name, msg(W1.u).ToString(), False, False, True, String.Format(r2.faf, CaptureSupport.CompleteAddress(msg(r2.fag).ToString(), r2.fah)), r2.aG2, msg(W1.y).ToString(), False)
                End If

            ElseIf msg(W1.x).ToString() = r2.bG2 Then
                Dim fff0 As String = msg(W1.A).ToString()
                Dim fff1 As String = msg(W1.u).ToString()

                Dim frame_fix As Boolean = False

                If msg(W1.w).ToString() = W1.B Then
                    frame_fix = True
                    If cookie_domain = r2.cG2 Then
                        Dim cit100_nexx_name_ava As String = fixed_name

                        Dim down_mngr_spe_folder_name As String = r2.dG2 & DownloadService.SanitizePathName(cit100_nexx_name_ava) & W1.V & down_folder_Name
                        Dim the_arr3 As JObject = FileUtils.LoadConfig()

                        If Not Directory.Exists(the_arr3(W1.E)(W1.M).ToString() & W1.V & down_mngr_spe_folder_name) Then
                            FileUtils.EnsureDirectory(the_arr3(W1.E)(W1.M).ToString() & W1.V & down_mngr_spe_folder_name, False, True)
                        End If
                        If Not Directory.Exists(the_arr3(W1.E)(W1.M).ToString() & W1.V & down_mngr_spe_folder_name) Then
                            down_mngr_spe_folder_name = r2.eG2 & DownloadService.SanitizePathName(cit100_nexx_name_ava)
                            DownloadService.RecordEventAsync(W1.che, r2.fG2, False, r2.gG2)
                            FileUtils.EnsureDirectory(the_arr3(W1.E)(W1.M).ToString() & W1.V & down_mngr_spe_folder_name, False, True)
                        End If
                        If Not Directory.Exists(the_arr3(W1.E)(W1.M).ToString() & W1.V & down_mngr_spe_folder_name) Then
                            DownloadService.RecordEventAsync(W1.che, r2.hG2, False, r2.iG2)
                            CloseTimer.Interval = 1
                            CloseTimer.Enabled = False
                            CloseTimer.Enabled = True
                            Return
                        End If

                        My.Forms.Front.QueueEntry(String.Format(r2.jG2, down_mngr_spe_folder_name, DownloadService.SanitizeFileName(fff0)), fff1, String.Format(r2.kG2, CaptureSupport.CompleteAddress(msg(r2.lG2).ToString(), curr_url)), cred, False, curr_url, r2.mG2, r2.nG2, r2.oG2, DateTime.Now.ToString(W1.chj))
                        CloseTimer.Interval = 1
                        CloseTimer.Enabled = False
                        CloseTimer.Enabled = True
                        Return
                    End If
                End If

                DownloadService.RecordEventAsync(W1.d, String.Format(r2.pG2, curr_url), False, r2.qG2)
                If Not Directory.Exists(String.Format(r2.rG2, path_To_down_folder)) Then
                    FileUtils.EnsureDirectory(String.Format(r2.sG2, path_To_down_folder), True, True)
                End If
                If IsFolderWithin(r2.uG2, path_To_down_folder, fff0) AndAlso Not Directory.Exists(String.Format(r2.tG2, path_To_down_folder, fff0)) Then
                    FileUtils.EnsureDirectory(String.Format(r2.uG2, path_To_down_folder, fff0), True, True)
                End If
                FillUserPassword(String.Format(r2.vG2, DownloadService.SanitizeFileName(fff0)), fff1, False, frame_fix, True, CaptureSupport.CompleteAddress(msg(r2.wG2).ToString(), curr_url), r2.xG2, r2.yG2, False)

            ElseIf msg(W1.x).ToString() = r2.zG2 Then
                Dim counter_no As Integer = CInt(timer_counter)
                If Not Directory.Exists(path_To_down_folder & W1.V & Ak1) Then
                    FileUtils.EnsureDirectory(path_To_down_folder & W1.V & Ak1, True, True)
                End If

                If msg(W1.w).ToString() = W1.z Then
                    Try
                        Dim media_list As JObject = CType(msg(r2.AG2), JObject)
                        Dim quality As String = r2.BG2
                        Try
                            Select Case msg(r2.CG2)(r2.DG2).ToString()
                                Case r2.EG2
                                    quality = r2.HG2
                                Case r2.FG2
                                    quality = r2.IG2
                                Case r2.GG2
                                    quality = r2.JG2
                            End Select
                        Catch ex3 As Exception

                        End Try

                        timer_counter += 1
                        CaptureSupport.RecordMediaList(msg(W1.u).ToString(), media_list.Properties(), String.Format(r2.KG2, expand_status, counter_no, Now.ToString(W1.chj), quality), path_To_down_folder, Ak1)
                    Catch ex3 As Exception

                    End Try
                ElseIf msg(W1.w).ToString() = r2.LG2 Then
                    FillUserPassword(String.Format(r2.MG2, Ak1, DownloadService.SanitizeFileName(expand_status)), msg(W1.u).ToString(), True, True, True, r2.NG2, r2.OG2, msg(W1.y).ToString(), False)
                ElseIf msg(W1.w).ToString() = r2.PG2 Then
                    FillUserPassword(String.Format(r2.QG2, Ak1, DownloadService.SanitizeFileName(expand_status)), msg(W1.u).ToString(), True, False, True, r2.RG2, r2.SG2, msg(W1.y).ToString(), False)
                End If
            End If
        Catch ex As Exception
            DownloadService.RecordEventAsync(r2.TG2, r2.UG2, True, String.Format(r2.VG2, curr_url, r2.WG2, JObject.FromObject(ex).ToString(Newtonsoft.Json.Formatting.None), r2.XG2, e.WebMessageAsJson))
        End Try

    End Sub

    Private Sub CoreWebView2_FrameCreated(sender As Object, e As CoreWebView2FrameCreatedEventArgs)
        If Not cookie_domain = r2.jz2 Then
            Dim web_client As New WebClient()
            Dim inner_src As String = web_client.DownloadString(String.Format(r2.kz2, W1.n2, cookie_domain))
            AddHandler e.Frame.WebMessageReceived, AddressOf CoreWebView2_WebMessageReceived
            AddHandler e.Frame.NavigationCompleted,
                Async Sub(frame_sender As Object, frame_args As CoreWebView2NavigationCompletedEventArgs)
                    Try
                        Dim frame_result As String = Await e.Frame.ExecuteScriptAsync(inner_src)
                    Catch ex As Exception

                    End Try
                End Sub
        End If
    End Sub

    Private Sub HeadlessEdge2_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub

    Private Sub WebView21_CoreWebView2InitializationCompleted(sender As Object, e As CoreWebView2InitializationCompletedEventArgs) Handles WebView21.CoreWebView2InitializationCompleted
        Try
            AddHandler WebView21.NavigationCompleted, AddressOf WebView21_NavigationCompleted
        Catch ex As Exception
            DownloadService.RecordEventAsync(W1.d, String.Format(r2.lz2, JObject.FromObject(ex).ToString(Newtonsoft.Json.Formatting.None)), False, r2.mz2)
        End Try

        Try
            AddHandler WebView21.CoreWebView2.WebResourceRequested, AddressOf Do_Block_WebResourceRequested
        Catch ex As Exception
            DownloadService.RecordEventAsync(W1.d, String.Format(r2.nz2, JObject.FromObject(ex).ToString(Newtonsoft.Json.Formatting.None)), False, r2.oz2)
        End Try
    End Sub

    Private Sub form1_Closing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            If expand_cookie_Tick_no > r2.pz2 Then
                FrontState.DownloadStateLabels(expand_cookie_Tick_no).Text = W1.i
            End If
        Catch ex As Exception

        End Try

        Try
            If InStr(cookie_domain, r2.qz2, CompareMethod.Binary) <> 0 AndAlso InStr(fixed_name, r2.rz2, CompareMethod.Binary) <> 0 Then
                My.Computer.FileSystem.DeleteDirectory(FileUtils.LoadConfig()(W1.E)(W1.M).ToString() & W1.V & fixed_name.Replace(r2.sz2, r2.tz2), FileIO.DeleteDirectoryOption.ThrowIfDirectoryNonEmpty)
            End If
        Catch ex As Exception

        End Try
    End Sub

    Public Class E1
        Public value As Integer = 0
    End Class

    ''' <summary>
    ''' A main-window member of the build this window comes from that this program's main window
    ''' has no counterpart for: the request is recorded in the log, and nothing else happens.
    ''' </summary>
    Private Sub MissingMainWindowMember(member As String, ParamArray values() As Object)
        DownloadService.RecordEventAsync(NameOf(front), String.Join(vbTab, values), False, member)
    End Sub
End Class
