' Launches an external engine executable for an address, building its command line from a JSON
' settings file, the account level and the range controls, then reads the engine's standard output
' to decide the outcome. StartDownload watches a bounded number of output lines, turns known
' markers into error returns or a forced re-login, and otherwise finds the engine's child
' processes through NtQueryInformationProcess, recording their ids in downloadIds or in a new
' download row. ProcessInput stops recorded processes, either one by id or every id in
' downloadIds, by killing them or sending Ctrl+C, and fills the matching progress bar. RVersion
' runs the engine once, claims a free entry in slotUsed and copies matching output lines into that
' row of slotLines. The remaining methods size the visible panels and rotate hint text in
' InfoTextBox.
Imports System.IO
Imports Newtonsoft.Json.Linq

Partial Public Class front
    Inherits Form


    '로그인 및 해당 컨텐츠 다운로드 온라인 실행
    Public Function StartDownload(address As String, Optional offset As Long = 0, Optional title As String = "", Optional tag As String = "", Optional slot As Integer = -1) As String
        ' On success returns startTime, the same string passed to the engine and to TrackDownload.
        ' Each failure shows a message box first and returns p.Qw, p.dy, p.py, p.ty or p.zy. A
        ' slot of -1 adds a new download row, and any other slot reuses that index of downloadIds.
        Dim engine As New Process
        ' Checked before the settings file is read, so a missing engine fails without touching
        ' configuration.
        If My.Computer.FileSystem.FileExists(Application.StartupPath & p.Ow) = False Then
            MsgBox(p.Pw)
            Return p.Qw
        End If
        engine.StartInfo.FileName = Application.StartupPath & p.Rw
        ' Settings are parsed again on every call, so edits take effect on the next download. A
        ' missing token makes the chained SelectToken throw out of this method.
        Dim settings As JObject = JObject.Parse(File.ReadAllText(Application.StartupPath & p.Sw))
        Dim firstSetting As String = settings.SelectToken(p.Tw).SelectToken(p.Uw)
        Dim options As String = p.Vw
        ' An offset of 0 starts from the beginning, and the options depend only on the account
        ' level or quality index 1. The DownloadNotice form is set up only when both the outer and
        ' inner level checks match.
        If offset = 0 Then
            If FrontState.AccountLevel = p.Ww Or FrontState.AccountLevel = p.Xw Or FrontState.AccountLevel = p.Yw Or QualityComboBox.SelectedIndex = 1 Then
                options = p.Zw
                If FrontState.AccountLevel = p.blm Or FrontState.AccountLevel = p.bln Or FrontState.AccountLevel = p.blo Then
                    My.Forms.DownloadNotice.Show()
                    My.Forms.DownloadNotice.MovingBar.Left = p.blp
                    My.Forms.DownloadNotice.Width = p.blq
                    My.Forms.DownloadNotice.CloseTimer.Interval = p.blr
                    My.Forms.DownloadNotice.MessageLabel.Text = p.bls
                End If
            End If
        Else
            If FrontState.AccountLevel = p.blt Then
                ' An offset below p.blu is passed through FormatSeconds. From p.blu upward, no time value is
                ' added.
                If offset < p.blu Then
                    If RangePanel.Visible Then options = p.blv & RangeNumericUpDown1.Value & p.ax & RangeNumericUpDown2.Value & p.bx & RangeNumericUpDown3.Value & p.cx & FormatSeconds(offset) Else options = p.dx & FormatSeconds(offset)
                Else
                    If RangePanel.Visible Then options = p.ex & RangeNumericUpDown1.Value & p.fx & RangeNumericUpDown2.Value & p.gx & RangeNumericUpDown3.Value & p.hx Else options = p.ix
                End If
            Else
                ' Levels other than p.blt always append FormatSeconds(offset). A visible
                ' RangePanel adds the three range values in order between the fixed pieces.
                If RangePanel.Visible Then options = p.jx & RangeNumericUpDown1.Value & p.kx & RangeNumericUpDown2.Value & p.lx & RangeNumericUpDown3.Value & p.mx & FormatSeconds(offset) Else options = p.nx & FormatSeconds(offset)
            End If
        End If
        ' InStr returns a position, and any nonzero position counts as True. When the stored flag
        ' is set, a stored value and the result of TextCodec.Decrypt on another stored value are
        ' appended to the options.
        If InStr(address, p.ox) Then
            If CBool(settings.SelectToken(p.px).SelectToken(p.qx)) Then options &= p.rx & settings.SelectToken(p.sx).SelectToken(p.tx).ToString & p.ux & TextCodec.Decrypt(settings.SelectToken(p.vx).SelectToken(p.wx).ToString, p.xx) & p.yx
        End If
        ' This timestamp is embedded in the engine arguments, passed to TrackDownload and
        ' returned, so one string identifies the run in all three places.
        Dim startTime As String = DateTime.Now.ToString(p.zx)
        Dim secondSetting As String = settings.SelectToken(p.Ax).SelectToken(p.Bx).ToString
        ' There are two argument layouts. The second inserts the ResolutionComboBox item whose
        ' index is stored as text in settings, so a stored index outside the list throws.
        If settings.SelectToken(p.Cx).SelectToken(p.Dx).ToString = p.Ex Then
            engine.StartInfo.Arguments = QuoteArgument(address) & p.Gx & firstSetting & p.Hx & secondSetting & p.Ix & startTime & p.Jx & options & p.Lx & FrontState.UserAgent & p.Ox
        Else
            engine.StartInfo.Arguments = QuoteArgument(address) & p.Qx & firstSetting & p.Rx & secondSetting & p.Sx & startTime & My.Forms.Sett.ResolutionComboBox.Items(CInt(settings.SelectToken(p.Tx).SelectToken(p.Ux).ToString)).ToString & p.Vx & options & p.Yx & FrontState.UserAgent & p.blx
        End If
        engine.StartInfo.CreateNoWindow = True
        ' Redirecting standard output requires UseShellExecute to be False.
        engine.StartInfo.UseShellExecute = False
        engine.StartInfo.RedirectStandardOutput = True
        engine.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
        engine.Start()
        Dim reader As New StreamReader(engine.StandardOutput.BaseStream)
        Dim attempts As Integer = 0
        Dim line As String = p.bly
        ' Each pass reads one line, yields to the UI with DoEvents and sleeps for p.bmd. Hitting
        ' the p.blz or p.bmb marker moves the counter to p.bma or p.bmc, so how soon the loop ends
        ' depends on those values against p.ay. The last line read stays in line and decides the
        ' result below.
        While attempts < p.ay
            Try
                ' At end of stream ReadLine returns Nothing. InStr then yields 0, so the loop
                ' simply runs out its attempts.
                line = reader.ReadLine
                If InStr(line, p.blz) Then
                    line = reader.ReadLine()
                    attempts = p.bma
                End If
                If InStr(line, p.bmb) Then
                    attempts = p.bmc
                End If
                Application.DoEvents()
                Threading.Thread.Sleep(p.bmd)
                attempts += 1
            Catch ex As Exception
                Console.WriteLine(p.bme)
                Application.DoEvents()
                Threading.Thread.Sleep(p.bmf)
                attempts += 1
            End Try
        End While
        ' The rest of the output is drained unread, so the engine never blocks on a full pipe.
        reader.BaseStream.CopyToAsync(Stream.Null)
        ' The branches are tested in order against the last captured line, and only the final Else
        ' branch records processes and switches the view.
        If InStr(line, p.by) Then
            MsgBox(p.cy)
            Return p.dy
        ElseIf InStr(line, p.ey) Then
            MsgBox(p.fy, p.gy)
            ' The login section is read from p.hy and written to p.oy with its three fields reset,
            ' and then the join form opens.
            Dim config As JObject = JObject.Parse(File.ReadAllText(Application.StartupPath & p.hy))
            Dim loginSection = CType(config.Item(p.iy), JObject)
            loginSection(p.jy) = p.ky
            loginSection(p.ly) = p.my
            loginSection(p.ny) = False
            File.WriteAllText(Application.StartupPath & p.oy, config.ToString)
            My.Forms.Joinform.Show()
            Return p.py
        ElseIf InStr(line, p.qy) Then
            MsgBox(p.ry, p.sy)
            Return p.ty
        Else
            ' A p.uy line aborts only when the address also contains p.vy. Otherwise it falls
            ' through to the success path.
            If InStr(line, p.uy) Then
                If InStr(address, p.vy) Then
                    MsgBox(p.wy, p.xy, p.yy)
                    Return p.zy
                End If
            End If
            ' The slot's old id is cleared before the search, so the process previously stored
            ' there no longer counts as already known.
            If slot <> -1 Then downloadIds(slot) = 0
            ' processCount is an Object, so the If treats any nonzero count as True.
            Dim processCount As Object = Enumerable.Count(Process.GetProcessesByName(p.Ay))
            If processCount Then
                Dim info = New ProcessBasicInfo
                Dim returnLength As UInteger
                Dim processIndex As Byte
                For processIndex = 0 To processCount - 1
                    ' Information class 0 fills ProcessBasicInfo, and its
                    ' InheritedFromUniqueProcessId is compared with the engine's id to pick out
                    ' processes the engine started.
                    NtQueryInformationProcess(Process.GetProcessesByName(p.By)(processIndex).Handle, 0, info, info.Size(), returnLength)
                    If info.InheritedFromUniqueProcessId.ToString = engine.Id Then
                        ' isNew stops a child that is already in downloadIds from being registered
                        ' twice.
                        Dim isNew As Boolean = True
                        For Each element In downloadIds
                            If info.UniqueProcessId.ToString = element Then isNew = False
                        Next
                        If isNew Then
                            If slot = -1 Then
                                ' When title equals p.Cy, the current ContentTitleLabel text names
                                ' the row. The new row gets FrontState.DownloadCount as its index.
                                If title = p.Cy Then AddDownload(FrontState.DownloadCount, ContentTitleLabel.Text, info.UniqueProcessId.ToString, tag) Else AddDownload(FrontState.DownloadCount, title, info.UniqueProcessId.ToString, tag)
                            Else
                                downloadIds(slot) = info.UniqueProcessId.ToString
                            End If
                        End If
                    End If
                Next
            End If
            ' Visibility is set before ArrangePanels, because that method sizes only the panels
            ' that are visible. OnClientSizeChanged then runs the full relayout handler.
            Me.OptionsPanel.Visible = False
            SamplePanel.Visible = True
            HistoryPanel.Visible = False
            ListPanel.Visible = False
            Me.ArrangePanels()
            OnClientSizeChanged(EventArgs.Empty)
            TrackDownload(startTime)
            Return startTime
        End If
    End Function
    ''' <summary>
    ''' A nonzero pid stops that one process. A pid of 0 with mode 0 stops every process whose id is
    ''' in downloadIds, and any other mode does nothing. The process name chooses between killing it
    ''' and sending repeated Ctrl+C.
    ''' </summary>
    Friend Sub ProcessInput(Optional pid As Object = 0, Optional mode As Object = 0)
        If Not pid = 0 Then
            Dim ad As System.Diagnostics.Process
            For Each ad In System.Diagnostics.Process.GetProcesses
                If ad.Id = pid Then
                    If ad.ProcessName = p.Dy Then
                        ad.Kill()
                    ElseIf ad.ProcessName = p.Ey Then
                        SendCtrlC(ad)
                        Try
                            ' Ctrl+C is resent every p.Fy until the handle count drops to zero.
                            ' Once the process is gone, GetProcessById throws, and the catch ends
                            ' the wait.
                            While Not Process.GetProcessById(pid).HandleCount = 0
                                Threading.Thread.Sleep(p.Fy)
                                SendCtrlC(ad)
                                Application.DoEvents()
                            End While
                        Catch ex As Exception
                            Console.WriteLine(p.Gy)
                        End Try
                    ElseIf ad.ProcessName = p.Hy Then
                        SendCtrlC(ad)
                        Try
                            While Not Process.GetProcessById(pid).HandleCount = 0
                                Threading.Thread.Sleep(p.Iy)
                                SendCtrlC(ad)
                                Application.DoEvents()
                            End While
                        Catch ex As Exception
                            Console.WriteLine(p.Jy)
                        End Try
                    End If
                    For slotIndex = 0 To downloadIds.Length - 1
                        ' Sets the slot's FrontState.DownloadProgressBars control to its Maximum once its process has been
                        ' stopped, on the window's thread (a row's worker calls this too).
                        If ad.Id = downloadIds(slotIndex) Then Invoke(Sub() FrontState.DownloadProgressBars(slotIndex).Value = FrontState.DownloadProgressBars(slotIndex).Maximum)
                    Next
                End If
            Next
        Else
            If mode = 0 Then
                Try
                    Dim id As Integer
                    ' The full scan repeats FrontState.DownloadCount times. Each pass checks every
                    ' running process against every id in downloadIds, and one Try covers the
                    ' whole scan.
                    For id = 0 To FrontState.DownloadCount - 1
                        Dim ad As System.Diagnostics.Process
                        For Each ad In System.Diagnostics.Process.GetProcesses
                            For Each element In downloadIds
                                If ad.Id = element Then
                                    If ad.ProcessName = p.Ky Then
                                        ad.Kill()
                                    ElseIf ad.ProcessName = p.Ly Then
                                        SendCtrlC(ad)
                                        Try
                                            While Not Process.GetProcessById(element).HandleCount = 0
                                                Threading.Thread.Sleep(p.My)
                                                SendCtrlC(ad)
                                                Application.DoEvents()
                                            End While
                                        Catch exx As Exception
                                            Console.WriteLine(p.Ny)
                                        End Try
                                    ElseIf ad.ProcessName = p.Oy Then
                                        SendCtrlC(ad)
                                        Try
                                            While Not Process.GetProcessById(element).HandleCount = 0
                                                Threading.Thread.Sleep(p.Py)
                                                SendCtrlC(ad)
                                                Application.DoEvents()
                                            End While
                                        Catch ex As Exception
                                            Console.WriteLine(p.Qy)
                                        End Try
                                    End If
                                End If
                            Next
                        Next
                    Next
                Catch ex As Exception
                    Console.WriteLine(p.Ry)
                End Try
            Else

            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the number of captured output lines, or the previous slot index when every slot is
    ''' taken. In that case slotsFull is True, and callers must check it to know which meaning
    ''' applies.
    ''' </summary>
    Private Function RVersion(address As String) As Integer
        Dim engine As New Process
        If My.Computer.FileSystem.FileExists(Application.StartupPath & p.Sy) = False Then
            MsgBox(p.Ty)
            Return p.Uy
        End If
        engine.StartInfo.FileName = Application.StartupPath & p.Vy
        Dim settings As JObject = JObject.Parse(File.ReadAllText(Application.StartupPath & p.Wy))
        Dim options As String = p.Xy & FrontState.UserAgent & p.Yy
        If CBool(settings.SelectToken(p.Zy).SelectToken(p.bmg)) Then options &= p.bmh & settings.SelectToken(p.bmi).SelectToken(p.bmj).ToString & p.bmk & TextCodec.Decrypt(settings.SelectToken(p.bml).SelectToken(p.bmm).ToString, p.bmn) & p.bmo
        engine.StartInfo.Arguments = p.bmp & QuoteArgument(address) & options
        engine.StartInfo.CreateNoWindow = True
        engine.StartInfo.UseShellExecute = False
        engine.StartInfo.RedirectStandardOutput = True
        engine.StartInfo.RedirectStandardError = True
        engine.Start()
        ' The flag is cleared before the slot search, so it reflects only this call.
        slotsFull = False
        Dim outputReader As New StreamReader(engine.StandardOutput.BaseStream)
        Dim errorReader As New StreamReader(engine.StandardError.BaseStream)
        ' Standard error is read to its end alongside, so the engine never blocks on it.
        Dim errorText As Task(Of String) = errorReader.ReadToEndAsync()
        Dim index As Integer
        Dim previousSlot As Integer = Me.currentSlot
        ' Claims the first entry from 0 to p.az whose slotUsed is not 1 and makes it currentSlot.
        For index = 0 To p.az
            If slotUsed(index) <> 1 Then
                slotUsed(index) = 1
                Me.currentSlot = index
                Exit For
            End If
        Next
        ' Reaching p.bz with currentSlot unchanged means no free entry was found.
        If index = p.bz And Me.currentSlot = previousSlot Then
            slotsFull = True
            Return previousSlot
        End If
        ' Entries 0 to p.cz of the claimed row are cleared, so lines left by an earlier run cannot
        ' mix with the new ones.
        For index = 0 To p.cz : slotLines(Me.currentSlot, index) = Nothing : Next
        Dim outputLine As String = p.dz
        Dim errorLine As String = p.ez
        Dim lineCount As Integer = 0
        Try
            ' Reads to the end of the output, so lines still buffered when the engine exits are
            ' counted too.
            While Not outputReader.EndOfStream
                outputLine = outputReader.ReadLine
                ' Only lines containing p.fz are stored, packed from index 0, so lineCount is both
                ' the next free column and the result.
                If InStr(outputLine, p.fz) Then
                    slotLines(Me.currentSlot, lineCount) = outputLine
                    lineCount += 1
                End If
            End While
            Try
                ' Result blocks until standard error has closed. Only its first line is checked,
                ' and a p.hz match sets engineBusy, which this method only ever sets to True.
                errorLine = New StringReader(errorText.Result).ReadLine
                If errorLine <> p.gz Then
                    If InStr(errorLine, p.hz) Then
                        Me.engineBusy = True
                    End If
                End If
            Catch exx As Exception
                Console.WriteLine(p.iz)
            End Try
            ' If the engine has already exited, Kill throws, and the outer catch still lets
            ' lineCount be returned.
            engine.Kill()
        Catch ex As Exception
            Console.WriteLine(p.jz)
        End Try
        Return lineCount
    End Function
    ''' <summary>
    ''' Quotes a value for a Windows command line: backslashes are doubled only before a quote or
    ''' the closing quote. For example, a\"b becomes "a\\\"b", C:\dir\ becomes "C:\dir\\", and
    ''' Nothing becomes "".
    ''' </summary>
    Private Shared Function QuoteArgument(value As String) As String
        Dim builder As New System.Text.StringBuilder("""")
        Dim backslashes As Integer = 0
        For Each c As Char In If(value, String.Empty)
            If c = "\"c Then
                backslashes += 1
            ElseIf c = """"c Then
                builder.Append("\"c, backslashes * 2 + 1)
                builder.Append(c)
                backslashes = 0
            Else
                builder.Append("\"c, backslashes)
                builder.Append(c)
                backslashes = 0
            End If
        Next
        builder.Append("\"c, backslashes * 2)
        builder.Append(""""c)
        Return builder.ToString()
    End Function
    Private Function FormatSeconds(seconds As Long) As String
        ' Int floors, so the hour is the whole number of p.kz units, the minute is the whole
        ' number of p.mz units in what remains, and the second is the rest. Each is formatted with
        ' its own pattern and joined by p.qz and p.sz.
        Dim hour As Integer = Int(seconds / p.kz)
        Dim min As Integer = Int((seconds - hour * p.lz) / p.mz)
        Dim sec As Integer = seconds - hour * p.nz - min * p.oz
        Return hour.ToString(p.pz) & p.qz & min.ToString(p.rz) & p.sz & sec.ToString(p.tz)
    End Function

    Private Sub front_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ShowRandomHint()
        ' downloadIds starts with one zero entry, so the loops and the slot assignment in
        ' StartDownload have an array to work on.
        ReDim downloadIds(0)
        downloadIds(0) = 0
        ToolTip1.SetToolTip(Me.ImagePictureBox, p.vz)
        ' When FrontState.AccountId equals p.wz, the account entries are removed and the mode is fixed to index 1
        ' with the selector disabled.
        If FrontState.AccountId = p.wz Then
            My.Forms.pointshop.Controls.Remove(My.Forms.pointshop)
            My.Forms.pointshop.Dispose()
            MainContextMenu.Items.Remove(ExitMenuItem)
            MainContextMenu.Items.Remove(UpdateMenuItem)
            MainContextMenu.Items.Remove(InfoMenuItem)
            QualityComboBox.SelectedIndex = 1
            QualityComboBox.Enabled = False
        Else
            TitleLabel.Text = FrontState.AccountId
            VersionLabel.Text = FrontState.AccountLevel
            MainContextMenu.Items.Remove(VersionMenuItem)
            MainContextMenu.Items.Remove(UpdateMenuItem)
            QualityComboBox.SelectedIndex = 0
        End If
        ' Status 6 or 7 also removes the pointshop control, whichever branch ran above.
        If FrontState.AccountStatus = 6 Or FrontState.AccountStatus = 7 Then
            My.Forms.pointshop.Controls.Remove(My.Forms.pointshop)
            My.Forms.pointshop.Dispose()
        End If
    End Sub
    Private Sub front_ClientSizeChanged(sender As Object, e As EventArgs) Handles Me.ClientSizeChanged
        ArrangeLayout()
        ArrangePanels()
    End Sub

    ''' <summary>
    ''' Widths follow the form width minus fixed margins. VersionLabel and IconPictureBox are
    ''' chained to the right of TitleLabel, so they move when the title text changes width.
    ''' </summary>
    Private Sub ArrangeLayout()
        TopPanel.Width = Me.Width
        StatusPanel.Width = Me.Width
        ImagePictureBox.Left = Me.Width - p.Cz
        InfoTextBox.Width = Me.Width - p.Dz
        StatusLinePanel.Width = InfoTextBox.Width
        VersionLabel.Left = TitleLabel.Left + TitleLabel.Width
        IconPictureBox.Left = VersionLabel.Left + VersionLabel.Width + p.Ez
        HistoryPanel.Width = Me.Width - HistoryPanel.Left - p.Fz
        HistoryPanel.Height = Me.Height - HistoryPanel.Top - p.Gz
        SideMenuPanel.Height = Me.Height - SideMenuPanel.Top
    End Sub
    ''' <summary>
    ''' Only visible panels are resized, so a panel shown later needs another call. The preview
    ''' height keeps the p.Nz_ to p.Oz_ ratio of its width, and QualityPanel sits directly under it.
    ''' </summary>
    Private Sub ArrangePanels()
        If OptionsPanel.Visible Then
            OptionsPanel.Width = Me.Width - OptionsPanel.Left - p.Hz
            ProgressPanel.Width = OptionsPanel.Width
            OptionsPanel.Height = Me.Height - OptionsPanel.Top - p.Iz
            ProgressPanel.Top = OptionsPanel.Height - ProgressPanel.Height
            ActionButton.Left = ProgressPanel.Width - p.Jz
            DownloadProgressBar.Width = ActionButton.Left - p.Kz_
            PreviewPictureBox.Width = OptionsPanel.Width - p.Lz_
            QualityPanel.Width = OptionsPanel.Width
            SavePanel.Left = OptionsPanel.Width - p.Mz_
            PreviewPictureBox.Height = PreviewPictureBox.Width * p.Nz_ / p.Oz_
            QualityPanel.Top = PreviewPictureBox.Top + PreviewPictureBox.Height
        End If
        If SamplePanel.Visible Then
            SamplePanel.Width = Me.Width - SamplePanel.Left - p.Pz
            SamplePanel.Height = Me.Height - SamplePanel.Top - p.Qz
            SampleCheckBox.Left = SamplePanel.Width - p.Rz
            If Not FrontState.DownloadPanels Is Nothing Then
                For itemIndex = 0 To FrontState.DownloadCount - 1
                    ' Each row has its own Try, so a missing control in one row does not stop the
                    ' other rows from being resized.
                    Try
                        FrontState.DownloadPanels(itemIndex).Width = SamplePanel.Width - p.Sz
                        FrontState.DownloadTitleLabels(itemIndex).Width = SamplePanel.Width - p.Tz
                        FrontState.DownloadProgressBars(itemIndex).Width = SamplePanel.Width - p.Uz
                        FrontState.DownloadStateLabels(itemIndex).Left = FrontState.DownloadProgressBars(itemIndex).Width + p.Vz
                    Catch ex As Exception
                        Console.WriteLine(p.Wz)
                    End Try
                Next
            End If
        End If
        If ListPanel.Visible Then
            ListPanel.Width = Me.Width - ListPanel.Left - p.Xz
            ListPanel.Height = Me.Height - ListPanel.Top - p.Yz
        End If
    End Sub
    Private Sub InfoTextBox_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The hint is shown again only when the box holds exactly p.bmq.
        If InfoTextBox.Text = p.bmq Then ShowRandomHint()
    End Sub

    Private Sub InfoTextBox_MouseLeave(ByVal sender As Object, ByVal e As EventArgs)
        ' Any text that matches one of addressHints is treated as a hint and replaced with p.Zz in
        ' white. Text the user typed is left alone.
        For Each element In addressHints
            If InfoTextBox.Text = element Then
                InfoTextBox.Text = p.Zz
                InfoTextBox.ForeColor = Color.White
            End If
        Next
    End Sub

    Private Sub ShowRandomHint()
        Dim generator As Random = New Random()
        ' The upper bound of Next is exclusive, so any index of addressHints can be picked.
        InfoTextBox.Text = addressHints(generator.Next(0, addressHints.Count))
        InfoTextBox.ForeColor = Color.DarkGray
    End Sub

    ''' <summary>
    ''' The menu picture and the title label open the same context menu at the cursor position.
    ''' </summary>
    Private Sub MenuPictureBox_MouseClick(sender As Object, e As EventArgs)
        MenuPictureBox.Focus()
        MainContextMenu.Show(MousePosition.X, MousePosition.Y)
    End Sub

    Private Sub TitleLabel_MouseClick(sender As Object, e As EventArgs)
        TitleLabel.Focus()
        MainContextMenu.Show(MousePosition.X, MousePosition.Y)
    End Sub

    Private Sub TopPanel_MouseMove(sender As Object, e As MouseEventArgs)
        Me.TopPanel.Focus()
    End Sub

    Private Sub StatusPanel_MouseMove(sender As Object, e As MouseEventArgs)
        StatusPanel.Focus()
    End Sub
End Class
