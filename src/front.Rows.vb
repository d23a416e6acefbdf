' Handles the per-row download lifecycle on the main form, plus the home and point-shop actions.
' Each row is an index shared by the FrontState arrays, Me.downloadIds and, for negative ids,
' Me.slotLines. A row timer pulses the row's progress bar. When the row's process has ended, the
' timer moves the finished file from a folder named in a JSON settings file into a type folder,
' and into a category subfolder when the row's tag calls for one. A row button either runs a shell
' command or stops the row's process, then moves the file the same way. Both routes end by setting
' the row's bar and labels to a finished look.
Imports System.IO
Imports Newtonsoft.Json.Linq

Partial Public Class front
    Inherits Form


    ''' <summary>
    ''' The timer's Tag holds the row index. A row whose state label reads p.l01 is treated as done:
    ''' its bar is filled and its button disabled. Any other row has its bar switched to p.o01 when
    ''' it sits at p.m01, and to p.n01 otherwise, so the bar moves on each tick. Only rows whose
    ''' address contains p.p01 are checked for completion.
    ''' </summary>
    Private Sub RowTimer_Tick(ByVal sender As Object, e As System.EventArgs)
        Dim index As Integer

        index = CInt(sender.Tag)
        If FrontState.DownloadStateLabels(index).Text = p.l01 Then
            FrontState.DownloadProgressBars(index).Value = FrontState.DownloadProgressBars(index).Maximum
            FrontState.DownloadButtons(index).Enabled = False
        Else
            FrontState.DownloadProgressBars(index).Value = If(FrontState.DownloadProgressBars(index).Value = p.m01, p.o01, p.n01)
            If InStr(FrontState.DownloadAddressLabels(index).Text, p.p01, CompareMethod.Binary) <> 0 Then
                Try
                    ' GetProcessById throws when no process has that id, so a process that is
                    ' already gone ends up in the Catch branch below. That branch moves the file
                    ' too, but only for rows with a numeric title. A process that still runs
                    ' leaves the row untouched until a later tick.
                    Dim ProcessSIN As Process = Process.GetProcessById(CInt(Me.downloadIds(index)))
                    If ProcessSIN.HasExited Then
                        Dim objJson As JObject = JObject.Parse(File.ReadAllText(Application.StartupPath & p.q01))

                        Dim tmpFilename As String
                        ' The type folder name is the registrable host cut just before its first
                        ' p.r01. For example, if p.r01 first appears at position 6, the first 5
                        ' characters are kept. If p.r01 is absent, InStr gives 0 and Mid gets a
                        ' length of -1, which raises an exception.
                        Dim tmpFiletype As String = Mid(DownloadService.GetRegistrableHost(FrontState.DownloadAddressLabels(index).Text), 1, InStr(DownloadService.GetRegistrableHost(FrontState.DownloadAddressLabels(index).Text), p.r01, CompareMethod.Binary) - 1)
                        ' The file name is the row title plus a suffix. The suffix is the fixed
                        ' p.v01 when the setting equals p.u01. Otherwise it is the text of the
                        ' Sett form's resolution item at the index stored in the settings, so that
                        ' index must exist in the combo box.
                        If CDbl(objJson.SelectToken(p.s01).SelectToken(p.t01).ToString) = p.u01 Then
                            tmpFilename = FrontState.DownloadTitleLabels(index).Text & p.v01
                        Else
                            tmpFilename = FrontState.DownloadTitleLabels(index).Text & My.Forms.Sett.ResolutionComboBox.Items(CInt(objJson.SelectToken(p.w01).SelectToken(p.x01).ToString())).ToString
                        End If

                        Dim tmpPath As String = objJson.SelectToken(p.y01).SelectToken(p.z01).ToString
                        ' Rows matching p.A01 go to a folder for the type only. Other rows get
                        ' an extra subfolder named from the category lookup DownloadService.SanitizePathName.
                        If FrontState.DownloadTags(index) = p.A01 Then
                            tmpPath = objJson.SelectToken(p.B01).SelectToken(p.C01).ToString & p.D01 & tmpFiletype
                            ' CreateDirectory also creates any missing parent folders, so the
                            ' settings path needs no folders prepared beforehand.
                            If Not Directory.Exists(tmpPath) Then
                                Directory.CreateDirectory(tmpPath)
                            End If
                        Else
                            tmpPath = objJson.SelectToken(p.E01).SelectToken(p.F01).ToString & p.G01 & tmpFiletype & p.H01 & DownloadService.SanitizePathName(FrontState.DownloadTags(index))
                            If Not Directory.Exists(tmpPath) Then
                                Directory.CreateDirectory(tmpPath)
                            End If
                        End If

                        ' The source is the settings download folder joined with the same file
                        ' name. MoveTo raises an exception if the source is missing or the target
                        ' already exists. The handler only logs, and the labels stay unchanged, so
                        ' each later tick tries the move again while the process stays exited.
                        Dim oFile As New FileInfo(objJson.SelectToken(p.I01).SelectToken(p.J01).ToString & p.K01 & tmpFilename)
                        Try
                            oFile.MoveTo(tmpPath & p.L01 & tmpFilename)
                            ' On success the title is replaced by p.M01. Later ticks therefore no
                            ' longer see the original title, and they stop at the p.l01 check only
                            ' if p.N01 equals p.l01.
                            FrontState.DownloadButtons(index).Enabled = False
                            FrontState.DownloadTitleLabels(index).Text = p.M01
                            FrontState.DownloadProgressBars(index).Value = FrontState.DownloadProgressBars(index).Maximum
                            FrontState.DownloadStateLabels(index).Text = p.N01
                        Catch ex As Exception
                            Console.WriteLine(p.O01)
                        End Try
                    End If
                Catch ex As Exception
                    ' Any exception raised in the Try body outside the inner move handler also
                    ' lands here, including JSON parse and folder errors. The steps below then run
                    ' with no handler around them.
                    Console.WriteLine(p.P01)
                    Dim objJson As JObject = JObject.Parse(File.ReadAllText(Application.StartupPath & p.Q01))
                    Dim tmpFilename As String
                    Dim tmpFiletype As String = Mid(DownloadService.GetRegistrableHost(FrontState.DownloadAddressLabels(index).Text), 1, InStr(DownloadService.GetRegistrableHost(FrontState.DownloadAddressLabels(index).Text), p.R01, CompareMethod.Binary) - 1)
                    If CDbl(objJson.SelectToken(p.S01).SelectToken(p.T01).ToString) = p.U01 Then
                        tmpFilename = FrontState.DownloadTitleLabels(index).Text & p.V01
                    Else
                        tmpFilename = FrontState.DownloadTitleLabels(index).Text & My.Forms.Sett.ResolutionComboBox.Items(CInt(objJson.SelectToken(p.W01).SelectToken(p.X01).ToString())).ToString
                    End If
                    Dim tmpPath As String = objJson.SelectToken(p.Y01).SelectToken(p.Z01).ToString
                    If FrontState.DownloadTags(index) = p.bxa Then
                        tmpPath = objJson.SelectToken(p.bxb).SelectToken(p.bxc).ToString & p.bxd & tmpFiletype
                        If Not Directory.Exists(tmpPath) Then
                            Directory.CreateDirectory(tmpPath)
                        End If
                    Else
                        tmpPath = objJson.SelectToken(p.bxe).SelectToken(p.bxf).ToString & p.bxg & tmpFiletype & p.bxh & DownloadService.SanitizePathName(FrontState.DownloadTags(index))
                        If Not Directory.Exists(tmpPath) Then
                            Directory.CreateDirectory(tmpPath)
                        End If
                    End If
                    ' The move and the finishing labels apply only when the row's title is
                    ' numeric. A non-numeric title leaves the row as it is, and the next tick goes
                    ' through this path again.
                    If IsNumeric(FrontState.DownloadTitleLabels(index).Text) Then
                        Dim oFile As New FileInfo(objJson.SelectToken(p.bxi).SelectToken(p.bxj).ToString & p.a11 & tmpFilename)
                        ' As in the path above, a failed move is only logged and the row stays.
                        Try
                            oFile.MoveTo(tmpPath & p.b11 & tmpFilename)
                        Catch ex2 As Exception
                            Console.WriteLine(p.O01)
                            Exit Sub
                        End Try
                        FrontState.DownloadButtons(index).Enabled = False
                        FrontState.DownloadTitleLabels(index).Text = p.c11
                        FrontState.DownloadProgressBars(index).Value = FrontState.DownloadProgressBars(index).Maximum
                        FrontState.DownloadStateLabels(index).Text = p.d11
                        ' offerPointShop is cleared only after Yes, so answering No lets the prompt
                        ' appear again on a later completion.
                        If Me.offerPointShop AndAlso MsgBox(p.e11, MsgBoxStyle.YesNo, p.f11) = MsgBoxResult.Yes Then
                            ' PollCount is set to 1 before Poll runs. The timer's own sender and
                            ' event args are passed through to Poll.
                            My.Forms.pointshop.PollCount = 1
                            Me.offerPointShop = False
                            My.Forms.pointshop.Poll(sender, e)
                        End If
                    End If
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' The row index is the button's Name from the fifth character on. For example, a
    ''' four-character prefix followed by "12" gives row 12. A row in state p.g11 only runs a shell
    ''' command made from p.i11 and a settings value; Shell starts it without waiting. Any other row
    ''' has its process stopped and is then marked finished.
    ''' </summary>
    Private Sub RowButton_Click(ByVal sender As Object, e As System.EventArgs)
        Dim index As Integer

        index = CInt(Mid(CType(sender, Button).Name, 5))
        If FrontState.DownloadStateLabels(index).Text = p.g11 Then
            Dim tmpJson As JObject = JObject.Parse(File.ReadAllText(Application.StartupPath & p.h11))
            Shell(p.i11 & tmpJson.SelectToken(p.j11).SelectToken(p.k11).ToString, AppWinStyle.NormalFocus, False, -1)
        Else
            Try
                ' A negative id points to a row of slotLines: id -1 gives row 0, and -2 gives row
                ' 1. Columns 0 to p.l11 are scanned for numeric process ids named p.m11. The first
                ' match is killed and its state label set to p.n11. Return then skips the file
                ' move and the final labels below.
                If Me.downloadIds(index) < 0 Then
                    Dim cnt_1 As Object
                    For cnt_1 = 0 To p.l11
                        Dim i As Object = Me.slotLines(1 + Me.downloadIds(index), cnt_1)
                        If IsNumeric(i) Then
                            Dim pro As Process
                            For Each pro In Process.GetProcesses()
                                If (pro.ProcessName = p.m11) And (pro.Id = i) Then
                                    FrontState.DownloadStateLabels(index).Text = p.n11
                                    pro.Kill()
                                    Return
                                End If
                            Next
                        End If
                    Next
                Else
                    ' With a non-negative id, the matching process is handled by its name. One
                    ' name is killed outright. The other two receive Ctrl+C, which is sent again
                    ' every few milliseconds while DoEvents keeps the window responsive. The wait
                    ' ends when the handle count reaches zero, or when GetProcessById throws once
                    ' the process is gone; that exception is logged in the handler below.
                    Dim pro2 As Process
                    For Each pro2 In Process.GetProcesses()
                        If pro2.Id = Me.downloadIds(index) Then
                            If pro2.ProcessName = p.o11 Then
                                pro2.Kill()
                            End If
                            If pro2.ProcessName = p.p11 Then
                                Me.SendCtrlC(pro2)
                                Try
                                    Do While Process.GetProcessById(CInt(Me.downloadIds(index))).HandleCount <> 0
                                        System.Threading.Thread.Sleep(p.q11)
                                        Me.SendCtrlC(pro2)
                                        Application.DoEvents()
                                    Loop
                                Catch ex As Exception
                                    Console.WriteLine(p.r11)
                                End Try
                            End If
                            If pro2.ProcessName = p.s11 Then
                                Me.SendCtrlC(pro2)
                                Try
                                    Do While Process.GetProcessById(CInt(Me.downloadIds(index))).HandleCount <> 0
                                        System.Threading.Thread.Sleep(p.t11)
                                        Me.SendCtrlC(pro2)
                                        Application.DoEvents()
                                    Loop
                                Catch ex As Exception
                                    Console.WriteLine(p.u11)
                                End Try
                            End If
                        End If
                    Next
                    ' The button is disabled after the scan even when no process matched the id.
                    FrontState.DownloadButtons(index).Enabled = False
                End If
            Catch ex As Exception
                Console.WriteLine(p.v11)
            End Try

            ' Only rows whose address contains p.w11 have their file moved here. The title is read
            ' before anything changes it and used as the base of the file name.
            If InStr(FrontState.DownloadAddressLabels(index).Text, p.w11, CompareMethod.Binary) <> 0 Then
                Dim objJson As JObject = JObject.Parse(File.ReadAllText(Application.StartupPath & p.x11))
                Dim OldName As String = FrontState.DownloadTitleLabels(index).Text
                Dim tmpFiletype As String = Mid(DownloadService.GetRegistrableHost(FrontState.DownloadAddressLabels(index).Text), 1, InStr(DownloadService.GetRegistrableHost(FrontState.DownloadAddressLabels(index).Text), p.y11, CompareMethod.Binary) - 1)
                Dim tmpFilename As String
                If CDbl(objJson.SelectToken(p.z11).SelectToken(p.A11).ToString) = p.B11 Then
                    tmpFilename = OldName & p.C11
                Else
                    tmpFilename = OldName & My.Forms.Sett.ResolutionComboBox.Items(CInt(objJson.SelectToken(p.D11).SelectToken(p.E11).ToString())).ToString
                End If
                Dim oFile As New FileInfo(objJson.SelectToken(p.F11).SelectToken(p.G11).ToString & p.H11 & tmpFilename)
                Dim tmpPath As String = objJson.SelectToken(p.I11).SelectToken(p.J11).ToString
                If FrontState.DownloadTags(index) = p.K11 Then
                    tmpPath = objJson.SelectToken(p.L11).SelectToken(p.M11).ToString & p.N11 & tmpFiletype
                    If Not Directory.Exists(tmpPath) Then
                        Directory.CreateDirectory(tmpPath)
                    End If
                Else
                    tmpPath = objJson.SelectToken(p.O11).SelectToken(p.P11).ToString & p.Q11 & tmpFiletype & p.R11 & DownloadService.SanitizePathName(FrontState.DownloadTags(index))
                    If Not Directory.Exists(tmpPath) Then
                        Directory.CreateDirectory(tmpPath)
                    End If
                End If
                ' Repeats until the file exists at the target. A failed move is logged and
                ' retried after the sleep, up to p.FX times, as the capture's own move is.
                Dim moveTries As Integer = 0
                Do While Not My.Computer.FileSystem.FileExists(tmpPath & p.Y11 & tmpFilename)
                    moveTries += 1
                    If moveTries > p.FX Then Exit Do
                    Application.DoEvents()
                    System.Threading.Thread.Sleep(p.S11)
                    Try
                        My.Computer.FileSystem.MoveFile(objJson.SelectToken(p.T11).SelectToken(p.U11).ToString & p.V11 & tmpFilename, tmpPath & p.W11 & tmpFilename)
                    Catch ex As Exception
                        Console.WriteLine(p.X11)
                    End Try
                Loop
                ' This prompt does not check offerPointShop, so it can appear each time a row is
                ' stopped. Answering Yes also clears offerPointShop, which stops the timer's own
                ' completion prompt.
                If FrontState.AccountCount > 0 Then
                    If MsgBox(p.Z11, MsgBoxStyle.YesNo, p.bxk) = MsgBoxResult.Yes Then
                        My.Forms.pointshop.PollCount = 1
                        Me.offerPointShop = False
                        My.Forms.pointshop.Poll(sender, e)
                    End If
                End If
            End If
            ' These lines run whether or not the move above succeeded. They also run for rows
            ' whose address lacks p.w11.
            FrontState.DownloadProgressBars(index).Value = FrontState.DownloadProgressBars(index).Maximum
            FrontState.DownloadStateLabels(index).Text = p.bxl
        End If
    End Sub

    ''' <summary>
    ''' The home view shows the history panel and hides the other three. Calling OnClientSizeChanged
    ''' reruns any layout that depends on size. homeClickCount is never reset here, so from the
    ''' third call on, every call downloads the notice again.
    ''' </summary>
    Private Async Sub ShowHomePanel(ByVal sender As Object, e As System.EventArgs)
        Me.HistoryPanel.Visible = True
        Me.OptionsPanel.Visible = False
        Me.SamplePanel.Visible = False
        Me.ListPanel.Visible = False
        Me.ArrangePanels()
        Me.OnClientSizeChanged(EventArgs.Empty)

        Me.homeClickCount += 1
        If Me.homeClickCount >= 3 Then
            ' The Using block disposes the WebClient only after the awaited download has finished
            ' or failed.
            Using aag As New System.Net.WebClient
                aag.Headers.Add(CType(p.bxm, System.Net.HttpRequestHeader), p.bxn)
                ' The notice is awaited, so the window stays responsive; a network error leaves
                ' the text as it was.
                Try
                    Me.HistoryRichTextBox.Text = (Await aag.DownloadStringTaskAsync(p.bxo)).TrimEnd()
                Catch ex As Exception
                End Try
            End Using
        End If
    End Sub

    ''' <summary>
    ''' The point shop opens only while the title label differs from p.bxp.
    ''' </summary>
    Private Sub OpenPointShop(ByVal sender As Object, e As System.EventArgs)
        If Me.TitleLabel.Text <> p.bxp Then
            ' This check accepts FrontState.AccountCount equal to 0, while the follow-up prompt in RowButton_Click requires
            ' FrontState.AccountCount above 0.
            If FrontState.AccountCount > -1 Then
                My.Forms.pointshop.Show()
            End If
        End If
    End Sub

End Class
