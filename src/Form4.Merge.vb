' Runs an external converter from the application folder in two ways and keeps the form's controls
' in step with it. RunWithProgress starts it with given arguments and reads its error stream line
' by line: the first line with a marker gives the bar's maximum, later lines give its value.
' Button_sel_Click fills Filelists from a multi-select dialog. MergeButton_Click writes that list
' to a file in the target folder, runs the converter there and polls until it exits. Button4's
' text is the merge state: start text (ZG), busy (E), done (A), and each click acts on the current
' state.
Imports System.IO
Imports Newtonsoft.Json.Linq

Partial Public Class Form4
    Inherits Form

    ''' <summary>
    ''' Async Sub, so callers cannot await it; the form's groups are re-enabled only after the
    ''' converter exits and the read loop ends.
    ''' </summary>
    Private Async Sub RunWithProgress(js As String, ldm As Short)
        Dim Start_Info As String = js

        Dim down_var As Process
        down_var = New Process()
        down_var.StartInfo.FileName = Application.StartupPath & AppConstants.W1
        ProgressBar2.Value = 0
        FileUtils.LoadConfig()
        down_var.StartInfo.Arguments = Start_Info
        down_var.StartInfo.CreateNoWindow = True
        down_var.StartInfo.UseShellExecute = False
        down_var.StartInfo.RedirectStandardError = True
        down_var.StartInfo.RedirectStandardOutput = True
        down_var.StartInfo.WindowStyle = ProcessWindowStyle.Hidden

        Dim rs As Integer
        rs = Aggregate pros4 In Process.GetProcessesByName(AppConstants.m) Into Count()

        Try
            down_var.Start()
            _skippedTasks = down_var.Id
            ' Standard output is drained unread, so a full pipe never blocks the converter.
            down_var.StandardOutput.BaseStream.CopyToAsync(Stream.Null)
        Catch ex As Exception
            ' A start failure whose message contains vG gets a logged event, a dialog and a link
            ' built from k3; any other failure shows the raw message. Both paths leave before any
            ' progress is read.
            If InStr(ex.Message, UiText.vG) Then
                DownloadService.RecordEventAsync(AppConstants.n, UiText.wG, False, UiText.xG)
                MsgBox(String.Format(UiText.yG, AppConstants.k3), CType(UiText.zG, MsgBoxStyle), String.Format(UiText.AG, AppConstants.n))
                DownloadService.OpenLink(String.Format(UiText.BG, AppConstants.k3))
            Else
                DownloadService.RecordEventAsync(AppConstants.n, UiText.CG & ex.Message, False, UiText.DG)
                MsgBox(UiText.EG & ex.Message)
            End If

            Exit Sub
        End Try

        ' Output is redirected, so the error stream must be read or the converter can stall; if no
        ' reader can be made the process is killed and the run is dropped.
        Dim readerx As StreamReader
        Try
            readerx = New StreamReader(down_var.StandardError.BaseStream)
        Catch ex As Exception
            Try
                down_var.Kill()

            Catch ex3 As Exception

            End Try
            MsgBox(String.Format(UiText.FG, AppConstants.n))
            Exit Sub
        End Try

        Dim state As Boolean = False


        Dim programlines As String = UiText.GG
        Dim programver As Integer = 0

        Try
            ' HasExited is checked only between reads, so lines still buffered after exit may go
            ' unread and the bar is forced full below anyway.
            Do Until down_var.HasExited = True

                programlines = Await readerx.ReadLineAsync


                ' Until a total has been parsed, only lines with HG are examined. Eight characters
                ' after the IG position plus JG are split on KG and weighted, so fields 1, 2 and 3
                ' give LG + 2×MG + 3. A failed parse is swallowed and state stays False, so the
                ' next marked line is tried.
                If state = False Then
                    If InStr(programlines, UiText.HG) Then

                        Try
                            Dim programdata = Mid(programlines, InStr(programlines, UiText.IG) + UiText.JG, 8)
                            Dim splits As String() = programdata.Split(ChrW(UiText.KG))
                            programver = (UiText.LG * Int(splits(0))) + (UiText.MG * Int(splits(1))) + Int(splits(2))


                            '전체 진행률
                            ProgressBar2.Maximum = programver
                            state = True

                        Catch ex As Exception

                        End Try

                    End If
                Else
                    ' After the total is known, lines with cdp give the current value the same
                    ' way, starting five characters past the marker. A value above Maximum makes
                    ' the ProgressBar throw, and the Catch drops that line.
                    If InStr(programlines, AppConstants.cdp) Then

                        Try
                            Dim programdata = Mid(programlines, InStr(programlines, AppConstants.cdp) + 5, 8)
                            Dim splits As String() = programdata.Split(ChrW(UiText.NG))
                            ProgressBar2.Value = (UiText.OG * Int(splits(0))) + (UiText.PG * Int(splits(1))) + Int(splits(2))

                        Catch ex As Exception

                        End Try
                    End If
                End If

            Loop
        Catch ex As Exception

        End Try

        ' Reached on any exit, with no exit-code check, so a failed conversion also reports done.
        Button9.Text = AppConstants.A
        MsgBox(AppConstants.A)

        ProgressBar2.Value = ProgressBar2.Maximum

        GroupBox5.Enabled = True
        ' Mirrors Button_sel_Click: GroupBox7 stays disabled while AudioNewFile has a selection
        ' past its first item.
        If AudioNewFile.SelectedIndex > 0 Then
            GroupBox7.Enabled = False
        Else
            GroupBox7.Enabled = True
        End If
        GroupBox9.Enabled = True

        Try
            ' The process has normally exited by now, so Kill is wrapped and its error ignored
            ' before the handle is disposed.
            down_var.Kill()

        Catch ex3 As Exception

        End Try
        down_var.Dispose()

    End Sub

    Private Sub Button_sel_Click(sender As Object, e As EventArgs)
        Button_sel.Enabled = False
        If AudioNewFile.SelectedIndex > 0 Then
            GroupBox7.Enabled = False
        End If

        RadioButton1.Enabled = False

        Button_sel.Enabled = False

        ' Cleared before the dialog, so a cancel leaves an empty list.
        Filelists.Items.Clear()
        ' The dialog is shared with the single-file pickers, which turn Multiselect off before each use.
        品番フォルダ_OpenFileDialog.Multiselect = True



        If 品番フォルダ_OpenFileDialog.ShowDialog() = DialogResult.OK Then

            ' BeginInvoke posts the fill to the UI thread to run after this handler returns.
            BeginInvoke(New MethodInvoker(
                Sub()
                    For i = 0 To 品番フォルダ_OpenFileDialog.FileNames.Length - 1
                        Filelists.Items.Add(品番フォルダ_OpenFileDialog.FileNames(i))
                    Next
                    Button4.Text = UiText.TG
                End Sub))

        Else
            ' On cancel only Button_sel is re-enabled; RadioButton1 stays disabled.
            Button4.Text = UiText.TG
            Button_sel.Enabled = True
        End If
    End Sub

    Private Async Sub MergeButton_Click(sender As Object, e As EventArgs)
        Dim config As JObject
        config = FileUtils.LoadConfig()
        ' The config folder (cdr then b1) is the default; Label10 overrides it unless it still
        ' shows UG, in which case it takes the config value.
        Dim targetFolder As String = config.SelectToken(AppConstants.cdr).SelectToken(AppConstants.b1).ToString()
        If Label10.Text <> UiText.UG Then
            targetFolder = Label10.Text
        Else
            Label10.Text = targetFolder
        End If

        ' The name is the sanitized TextBox1 text plus the ComboBox2 item; the empty check below
        ' uses the raw text.
        Dim outputName As String = DownloadService.SanitizeFileName(TextBox1.Text) & ComboBox2.SelectedItem
        If TextBox1.Text = UiText.VG Then
            MsgBox(UiText.WG)
            Exit Sub
        End If

        ' An existing output file stops the merge, so nothing is overwritten.
        If File.Exists(targetFolder & UiText.XG & outputName) Then
            MsgBox(UiText.YG)
            Exit Sub
        End If

        If Button4.Text = UiText.ZG Then
            Button4.Text = AppConstants.E

            ' Each list item is wrapped in dcf and dcg, one entry per file, in list order.
            Dim listText As String = UiText.dce
            Dim itemIndex As Object
            For itemIndex = 0 To Filelists.Items.Count - 1
                listText = listText & UiText.dcf & Filelists.Items(itemIndex).ToString() & UiText.dcg
            Next
            FileUtils.TryWriteFile(targetFolder & AppConstants.ceb, listText, True)

            _downloadProcess.StartInfo.FileName = Application.StartupPath & AppConstants.W1
            _downloadProcess.StartInfo.Arguments = UiText.dch & outputName & UiText.dci
            ' The converter runs in the target folder, the same folder that prefixes the list file
            ' and the existence check.
            _downloadProcess.StartInfo.WorkingDirectory = targetFolder
            _downloadProcess.StartInfo.CreateNoWindow = True
            _downloadProcess.StartInfo.UseShellExecute = False
            _downloadProcess.StartInfo.WindowStyle = ProcessWindowStyle.Hidden

            Try
                _downloadProcess.Start()
            Catch ex As Exception
                If InStr(ex.Message, UiText.dcj) Then
                    DownloadService.RecordEventAsync(AppConstants.n, UiText.dck, False, UiText.dcl)
                    MsgBox(String.Format(UiText.dcm, AppConstants.k3), CType(UiText.dcn, MsgBoxStyle), String.Format(UiText.aH, AppConstants.n))
                    DownloadService.OpenLink(String.Format(UiText.bH, AppConstants.k3))
                Else
                    DownloadService.RecordEventAsync(AppConstants.n, UiText.CG & ex.Message, False, UiText.DG)
                    MsgBox(UiText.EG & ex.Message)
                End If
                ' Nothing runs: the button goes back to its start text and the list file goes.
                Button4.Text = UiText.ZG
                Try
                    My.Computer.FileSystem.DeleteFile(targetFolder & AppConstants.ceb)
                Catch ex2 As Exception
                End Try
                Exit Sub
            End Try

            Try
                ' No stream is redirected here, so the loop only polls HasExited every cH
                ' milliseconds.
                Do Until _downloadProcess.HasExited
                    Await Task.Delay(UiText.cH)
                Loop
            Catch ex As Exception

            End Try

            Try
                ' The list file is removed whether the converter finished or was stopped.
                My.Computer.FileSystem.DeleteFile(targetFolder & AppConstants.ceb)
            Catch ex As Exception

            End Try

            Button4.Text = AppConstants.A
        ElseIf Button4.Text = AppConstants.E Then
            Try
                ' In the busy state a click asks the front form to send Ctrl+C; the polling loop
                ' above then sees the exit and does the cleanup.
                My.Forms.front.SendCtrlC(_downloadProcess)
            Catch ex As Exception

            End Try
        ElseIf Button4.Text = AppConstants.A Then
            ' In the done state a click opens either the configured folder or the one shown in
            ' Label10.
            If InStrRev(品番フォルダ_OpenFileDialog.FileName, UiText.dH) = -1 Then
                DownloadService.OpenLink(config.SelectToken(AppConstants.cdr).SelectToken(AppConstants.b1).ToString())
            Else
                DownloadService.OpenLink(Label10.Text)
            End If
        End If
    End Sub

End Class
