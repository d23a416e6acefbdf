' Drives an external converter program from this form and keeps the form's grids, tabs, theme and
' help links in step with it. The browse handlers pick a file with one shared dialog, and the
' output browse passes that file straight to RunProcess. RunProcess starts the converter from the
' startup folder, reads its standard error line by line, and turns the time values it finds there
' into progress-bar or up-down values. On load, LoadDataTables is queued to run after the Load
' handler and fills two grids from a JSON file beside the program, removing two tabs if that file
' cannot be read. RunProcess can restart itself with changed arguments after certain error lines,
' and it reports the end of a run through Button10, 素材変換_Label and GroupBox10.
Imports System.ComponentModel
Imports System.IO
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq


Partial Public Class Form4
    Inherits System.Windows.Forms.Form

    '품번 폴더
    Private Sub BrowseInputClick(sender As Object, e As EventArgs)
        品番フォルダ_OpenFileDialog.DefaultExt = UiText.OE
        品番フォルダ_OpenFileDialog.Multiselect = False
        品番フォルダ_OpenFileDialog.Filter = UiText.PE
        ' While the dialog still holds the UiText.QE value there is no earlier pick, so the start
        ' folder comes from the cdr and then b1 tokens of the loaded configuration; if either
        ' token is missing, SelectToken returns Nothing and ToString throws.
        If 品番フォルダ_OpenFileDialog.FileName = UiText.QE Then
            Dim 設定 As JObject = FileUtils.LoadConfig()
            品番フォルダ_OpenFileDialog.InitialDirectory = 設定.SelectToken(AppConstants.cdr).SelectToken(AppConstants.b1).ToString
        Else
            ' Otherwise the start folder is the previous file name cut after the last occurrence
            ' of UiText.RE. If it last occurs at position 12, Mid keeps characters 1 to 12, so the
            ' separator stays at the end. If it does not occur, InStrRev gives 0 and Mid returns
            ' an empty string.
            Dim 最後の出現位置 As Integer = InStrRev(品番フォルダ_OpenFileDialog.FileName, UiText.RE)
            Dim パス As String = Mid(品番フォルダ_OpenFileDialog.FileName, 1, 最後の出現位置)
            品番フォルダ_OpenFileDialog.InitialDirectory = パス
        End If
        品番フォルダ_OpenFileDialog.FileName = UiText.SE
        品番フォルダ_OpenFileDialog.ShowDialog()
        ' The box is filled from FileName whatever ShowDialog returned, so a cancelled dialog
        ' writes the UiText.SE value set just before it.
        TextBox8.Text = 品番フォルダ_OpenFileDialog.FileName
        Button10.Text = UiText.TE
    End Sub

    ''' <summary>
    ''' Chooses the start folder the same way as BrowseInputClick, but converts the chosen file at
    ''' once, using the fixed output value UiText.ZE and the argument strings UiText.dbk and
    ''' UiText.dbl.
    ''' </summary>
    Private Sub BrowseOutputClick(sender As Object, e As EventArgs)

        品番フォルダ_OpenFileDialog.DefaultExt = UiText.UE
        品番フォルダ_OpenFileDialog.Multiselect = False
        品番フォルダ_OpenFileDialog.Filter = UiText.VE
        If 品番フォルダ_OpenFileDialog.FileName = UiText.WE Then
            Dim 設定 As JObject = FileUtils.LoadConfig()
            品番フォルダ_OpenFileDialog.InitialDirectory = 設定.SelectToken(AppConstants.cdr).SelectToken(AppConstants.b1).ToString
        Else
            Dim 最後の出現位置 As Integer = InStrRev(品番フォルダ_OpenFileDialog.FileName, UiText.XE)
            Dim パス As String = Mid(品番フォルダ_OpenFileDialog.FileName, 1, 最後の出現位置)
            品番フォルダ_OpenFileDialog.InitialDirectory = パス
        End If
        品番フォルダ_OpenFileDialog.FileName = UiText.YE
        ' A cancelled dialog starts nothing.
        If 品番フォルダ_OpenFileDialog.ShowDialog() <> DialogResult.OK Then Exit Sub
        FolderText.Text = 品番フォルダ_OpenFileDialog.FileName
        ' RunProcess is an Async Sub and is not awaited. The label below is therefore set as soon
        ' as RunProcess reaches its first pending Await or returns after a start failure, and
        ' RunProcess may set the same label again when the run ends.
        Me.RunProcess(品番フォルダ_OpenFileDialog.FileName, UiText.ZE, UiText.dbk, UiText.dbl)

        素材変換_Label.Text = UiText.dbm
    End Sub

    ''' <summary>
    ''' Replaces the title-bar Help button's usual behaviour with opening a help link. The link
    ''' depends on the selected main tab and, on the first main tab, on the selected sub-tab.
    ''' </summary>
    Private Sub ValidateBeforeClose(sender As Object, e As CancelEventArgs) Handles Me.HelpButtonClicked
        If メインコントロールタブ_TabControl.SelectedIndex = 0 Then
            ' 品番フォルダ is the base link for the first main tab; sub-tabs 0 to 3 wrap it in their own
            ' format strings, and any other index opens it unchanged.
            Dim 品番フォルダ As String = String.Format(UiText.dbn, AppConstants.k3)
            Select Case TabControl2.SelectedIndex
                Case 0
                    DownloadService.OpenLink(String.Format(UiText.dbo, 品番フォルダ))
                Case 1
                    DownloadService.OpenLink(String.Format(UiText.dbp, 品番フォルダ))
                Case 2
                    DownloadService.OpenLink(String.Format(UiText.dbq, 品番フォルダ))
                Case 3
                    DownloadService.OpenLink(String.Format(UiText.dbr, 品番フォルダ))
                Case Else
                    DownloadService.OpenLink(品番フォルダ)
            End Select
        Else
            DownloadService.OpenLink(String.Format(UiText.dbs, AppConstants.k3))
        End If
        ' Setting Cancel stops Windows Forms from entering its help-cursor mode after the link has
        ' been opened.
        e.Cancel = True
    End Sub

    ''' <summary>
    ''' Runs when the window handle is created, because ApplyDarkMode needs Me.Handle; when dark
    ''' mode is off nothing changes.
    ''' </summary>
    Sub ApplyThemeOnLoad(sender As Object, e As EventArgs) Handles Me.HandleCreated
        If RuntimeState.DarkMode = True Then
            My.Forms.front.ApplyDarkMode(Me.Handle, Me.Controls)
        End If
    End Sub

    ''' <summary>
    ''' When dark mode is on, recolours each cell as it is formatted; otherwise the grid's own
    ''' styles are left as they are.
    ''' </summary>
    Private Sub StyleDarkGridCell(sender As Object, e As DataGridViewCellFormattingEventArgs)
        If RuntimeState.DarkMode = True Then
            e.CellStyle.ForeColor = Color.White ''セルの文字色を設定
            e.CellStyle.SelectionBackColor = Color.LightBlue ''選択時セルの背景色を設定
            e.CellStyle.SelectionForeColor = Color.Black ''選択時セルの文字色を設定
            e.CellStyle.BackColor = Color.FromArgb(CInt(UiText.dbt), CInt(UiText.aF), CInt(UiText.bF))
        End If
    End Sub

    Private Sub LoadDataOnUiThread() Handles Me.Load
        ' BeginInvoke posts LoadDataTables to the message queue, so it runs on the UI thread only
        ' after the Load handler has returned.
        Me.BeginInvoke(New MethodInvoker(AddressOf LoadDataTables))
    End Sub

    ''' <summary>
    ''' Reads the JSON file UiText.cF in the startup folder. For each grid, a flag key whose value
    ''' differs from its UiText sentinel means a saved table is present; that table is deserialized
    ''' into a DataTable, bound to the grid and sorted descending by one named column.
    ''' </summary>
    Private Sub LoadDataTables()
        Try
            Dim 設定 As JObject = JObject.Parse(File.ReadAllText(Application.StartupPath() + UiText.cF))
            If 設定(UiText.dF).ToString() <> UiText.eF Then
                ' Each grid has its own Try, so a bad saved table for one grid does not stop the
                ' other grid from loading.
                Try
                    Me.検索DataGridView.DataSource = TryCast(JsonConvert.DeserializeObject(設定.SelectToken(UiText.fF).ToString(), GetType(DataTable)), DataTable)
                    Me.検索DataGridView.Sort(Me.検索DataGridView.Columns(UiText.gF), System.ComponentModel.ListSortDirection.Descending)
                Catch ex As Exception
                End Try
            End If
            If 設定(UiText.hF).ToString() <> UiText.iF Then
                Try
                    Me.詳細検索DataGridView.DataSource = TryCast(JsonConvert.DeserializeObject(設定.SelectToken(UiText.jF).ToString(), GetType(DataTable)), DataTable)
                    Me.詳細検索DataGridView.Sort(Me.詳細検索DataGridView.Columns(UiText.kF), System.ComponentModel.ListSortDirection.Descending)
                Catch ex As Exception
                End Try
            End If
        Catch ex As Exception
            メインコントロールタブ_TabControl.SelectedIndex = 0
            ' This Catch is reached when the file cannot be read or parsed, or when a flag key is
            ' missing, because indexing a JObject with an absent key gives Nothing. Index 2 is
            ' removed before index 1 so the first removal does not shift the second index.
            Try
                メインコントロールタブ_TabControl.TabPages.RemoveAt(2)
                メインコントロールタブ_TabControl.TabPages.RemoveAt(1)
            Catch ex2 As Exception
            End Try
            DownloadService.RecordEventAsync(UiText.lF, UiText.mF, False, UiText.nF)
            MsgBox(UiText.oF)
        End Try
    End Sub

    ''' <summary>
    ''' Starts the converter and follows it until it exits or this method stops it. outputPath
    ''' selects the mode. When it equals UiText.pF, the input path appears twice in the arguments.
    ''' When it equals UiText.RF, the run only reads the duration into the up-down controls. When it
    ''' equals UiText.qG, the completion display is skipped.
    ''' </summary>
    Private Async Sub RunProcess(inputPath As String, outputPath As String, argumentPrefix As String, options As String)

        Dim p As New Process
        p.StartInfo.FileName = Application.StartupPath() + AppConstants.W1
        パソコン_ProgressBar.Value = 0
        FileUtils.LoadConfig()  '設定ファイル読み込み
        ' The arguments are joined by plain concatenation, so any quoting around the paths has to
        ' come from the UiText pieces between them.
        If outputPath = UiText.pF Then
            p.StartInfo.Arguments = argumentPrefix + UiText.qF + inputPath + UiText.rF + options + UiText.sF + inputPath + UiText.tF
        Else
            p.StartInfo.Arguments = argumentPrefix + UiText.uF + inputPath + UiText.vF + options + UiText.wF + outputPath + UiText.xF
        End If
        p.StartInfo.CreateNoWindow = True ' コンソール・ウィンドウを開かない
        ' UseShellExecute must be False for the standard streams to be redirected, and the
        ' progress parsing below depends on that redirection.
        p.StartInfo.UseShellExecute = False ' シェル機能を使用しない
        p.StartInfo.RedirectStandardError = True ' エラー出力をリダイレクトする
        p.StartInfo.RedirectStandardOutput = True
        p.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
        Dim nag As Integer = Process.GetProcessesByName(AppConstants.m).Count
        Try
            p.Start()
            _skippedTasks = p.Id
            ' Standard output is drained unread, so a full pipe never blocks the converter.
            p.StandardOutput.BaseStream.CopyToAsync(Stream.Null)
        Catch ex As Exception
            ' A start failure whose message contains UiText.yF is logged, explained in a message
            ' box and followed by opening a link built from AppConstants.k3; any other failure
            ' logs and shows the exception text. In both cases nothing was started, so the method
            ' ends.
            If InStr(ex.Message, UiText.yF) Then
                DownloadService.RecordEventAsync(AppConstants.n, UiText.zF, False, UiText.AF)
                MsgBox(String.Format(UiText.BF, AppConstants.k3), CInt(UiText.CF_), String.Format(UiText.DF, AppConstants.n))
                DownloadService.OpenLink(String.Format(UiText.EF, AppConstants.k3))
            Else
                DownloadService.RecordEventAsync(AppConstants.n, UiText.FF + ex.Message, False, UiText.GF)
                MsgBox(UiText.HF + ex.Message)
            End If

            Exit Sub
        End Try

        Dim cmd As StreamReader


        Try
            ' Progress arrives on standard error, and the loop awaits this reader. If the reader
            ' cannot be created, the started process is killed before the method ends.
            cmd = New StreamReader(p.StandardError.BaseStream)
        Catch ex As Exception
            Try
                p.Kill()
            Catch ex2 As Exception
            End Try
            MsgBox(String.Format(UiText.[IF], AppConstants.n))
            Exit Sub
        End Try


        Dim styd As Boolean = False
        Dim 進捗表示 As Boolean = False
        Dim xff As Boolean = False
        Dim df As Long = 0
        ' Options containing UiText.JF move progress onto ProgressBar3 and turn on the size check.
        ' If the input file cannot be read, df stays 0, and the df > 0 test keeps the check off.
        If (InStr(options, UiText.JF) <> 0) Then
            進捗表示 = True
            Try
                df = CLng(My.Computer.FileSystem.GetFileInfo(inputPath).Length / UiText.KF * UiText.LF)
            Catch ex As Exception
            End Try
        End If
        Dim txt As String = UiText.MF

        Try
            ' Once standard error is exhausted, ReadLineAsync returns Nothing, and InStr on
            ' Nothing matches no marker. Control reaches the finishing steps after the loop unless
            ' the error-line branch ends with its Exit Sub.
            Do While p.HasExited = False
                txt = Await cmd.ReadLineAsync()
                If styd = False Then
                    If InStr(txt, UiText.NF) <> 0 Then
                        Try
                            ' Takes eight characters starting UiText.PF past UiText.OF and splits
                            ' them on the character whose code is UiText.QF into three parts.
                            ' These parts are combined by late-bound arithmetic as SF × first + TF
                            ' × second + third. If parsing throws, styd stays False and later
                            ' lines are checked again.
                            Dim 時間 As Object() = Mid(txt, InStr(txt, UiText.OF) + UiText.PF, 8).Split(ChrW(UiText.QF))

                            ' In probe mode, the three parts go into the fields and the hours,
                            ' minutes and seconds controls, the other three up-downs are zeroed,
                            ' and the loop stops without reading any progress.
                            If outputPath = UiText.RF Then
                                Me._maxTotal = (UiText.SF * 時間(0)) + (CInt(UiText.TF) * 時間(1)) + 時間(2)
                                Me._defaultFirstValue = 時間(0)
                                Me._completedTasks = 時間(1)
                                Me._defaultThirdValue = 時間(2)
                                Me.NumericUpDown1.Value = 0
                                Me.NumericUpDown2.Value = 0
                                Me.NumericUpDown3.Value = 0
                                Me.HoursUpDown.Value = Me._defaultFirstValue
                                Me.MinutesUpDown.Value = Me._completedTasks
                                Me.SecondsUpDown.Value = Me._defaultThirdValue
                                Exit Do
                            Else
                                ' Setting styd means the duration is read only once. The bar's
                                ' Maximum uses the same units as the later Value, so the two can
                                ' be compared directly.
                                styd = True
                                If 進捗表示 = True Then
                                    Me.ProgressBar3.Maximum = (UiText.UF * 時間(0)) + (CInt(UiText.VF) * 時間(1)) + 時間(2)
                                Else
                                    Me.パソコン_ProgressBar.Maximum = (UiText.WF * 時間(0)) + (CInt(UiText.XF) * 時間(1)) + 時間(2)
                                End If

                            End If
                        Catch ex As Exception
                        End Try
                    End If
                Else

                    ' The position is parsed the same way, from eight characters starting five
                    ' past AppConstants.cdp. A position above the bar's Maximum makes the Value
                    ' assignment throw, and the Catch skips that line.
                    If InStr(txt, AppConstants.cdp) <> 0 Then
                        Try
                            Dim 時間 As Object() = Mid(txt, InStr(txt, AppConstants.cdp) + 5, 8).Split(ChrW(UiText.YF))
                            If 進捗表示 = True Then
                                Me.ProgressBar3.Value = (UiText.ZF * 時間(0)) +
                                    (CInt(UiText.dbu) * 時間(1)) + 時間(2)

                                Try
                                    ' The remaining amount, in bar units, is divided by the speed
                                    ' read after UiText.dbv to give the time left; 300 remaining
                                    ' at a speed of 2.0 gives 150 for FormatDuration. A speed not
                                    ' above UiText.dbx leaves the old text in place.
                                    Dim 残り_MB As Integer = Me.ProgressBar3.Maximum - Me.ProgressBar3.Value
                                    Dim mb_s As Double = Double.Parse(DownloadService.ShortenName(Mid(txt, InStr(txt, UiText.dbv) + 6, 8).Split(ChrW(UiText.dbw))(0), True))
                                    If mb_s > UiText.dbx Then
                                        Me.GroupBox10.Text = String.Format(UiText.dby, (Me.FormatDuration(CLng(残り_MB / mb_s))))
                                    End If
                                Catch ex As Exception
                                End Try

                                Try

                                    If df > 0 AndAlso Me.ProgressBar3.Value / Me.ProgressBar3.Maximum > UiText.dbz Then
                                        ' Projects the final output size by scaling the size read
                                        ' after UiText.dca by Maximum / Value; a size of 50 at
                                        ' position 100 out of 400 projects 200.
                                        Dim mpp As Long = Double.Parse(DownloadService.ShortenName(Mid(txt, InStr(txt, UiText.dca) + 5, CInt(UiText.dcb)).Split(ChrW(UiText.dcc))(0), True)) / Me.ProgressBar3.Value * Me.ProgressBar3.Maximum
                                        ' When the projection is above df and CheckBox1 is ticked,
                                        ' the ratio is stored in txt, xff is set and the loop
                                        ' ends; a projection of 200 against a df of 160 gives 1.25
                                        ' before formatting with UiText.dcd.
                                        If mpp > df AndAlso Me.CheckBox1.Checked Then
                                            Dim ratio As Double = CDbl(mpp) / df
                                            txt = ratio.ToString(UiText.dcd)
                                            xff = True
                                            Exit Do
                                        End If

                                    End If

                                Catch ex As Exception
                                End Try
                            Else
                                Me.パソコン_ProgressBar.Value = (UiText.aG * 時間(0)) +
                                        (CInt(UiText.bG) * 時間(1)) + 時間(2)
                            End If
                        Catch ex As Exception
                        End Try

                        Continue Do
                    End If
                    ' The four error markers matter only when the options contain UiText.gG;
                    ' otherwise the line is ignored and reading continues.
                    If InStr(txt, UiText.cG) <> 0 OrElse InStr(txt, UiText.dG) <> 0 OrElse
                            InStr(txt, UiText.eG) <> 0 OrElse InStr(txt, UiText.fG) <> 0 Then
                        If InStr(options, UiText.gG) <> 0 Then
                            ' This converter stops before its output is deleted or retried.
                            Try
                                p.Kill()
                            Catch ex As Exception
                            End Try
                            If MsgBox(UiText.hG, MsgBoxStyle.OkCancel, UiText.iG) = MsgBoxResult.Ok Then
                                ' Length minus the last marker position counts the characters
                                ' after that marker; a 12-character path whose marker last occurs
                                ' at position 9 gives 3. Both paths must give 3 for this branch to
                                ' run. Replace then changes every occurrence of Q1 in outputPath,
                                ' not only the last one.
                                If outputPath.Length - InStrRev(outputPath, AppConstants.Q1) = 3 AndAlso
                                        inputPath.Length - InStrRev(inputPath, UiText.jG) = 3 Then
                                    My.Computer.FileSystem.DeleteFile(outputPath)
                                    outputPath = outputPath.Replace(AppConstants.Q1, UiText.kG)
                                End If
                                ' The retry is started without being awaited, so this call returns
                                ' at once; Exit Sub skips the finishing steps below (this
                                ' converter was stopped above), which the retry runs itself.
                                Call RunProcess(inputPath, outputPath, argumentPrefix & UiText.lG, options.Replace(UiText.mG, UiText.nG) & UiText.oG)
                            Else
                                ' Declining deletes the output and sets the label, and Exit Sub
                                ' skips the finishing steps, so Button10 and the label keep their
                                ' current enabled state.
                                My.Computer.FileSystem.DeleteFile(outputPath)
                                Me.素材変換_Label.Text = UiText.pG
                            End If
                            p.Dispose()
                            Exit Sub
                        End If
                    End If
                End If
            Loop
        Catch ex As Exception
        End Try
        ' A run reaching this point whose output is not UiText.qG is shown as finished in the
        ' control that matches the progress mode, including a run stopped by the size check.
        If outputPath <> UiText.qG Then
            If 進捗表示 = True Then
                Me.Button10.Text = AppConstants.A
                Me.ProgressBar3.Value = Me.ProgressBar3.Maximum
            Else
                Me.素材変換_Label.Text = AppConstants.A
                Me.パソコン_ProgressBar.Value = パソコン_ProgressBar.Maximum
            End If
        End If
        ' These steps run for every path that reaches this point, so the controls are re-enabled
        ' after a probe, a normal exit or a swallowed exception.
        Me.素材変換_Label.Enabled = True
        Me.Button10.Enabled = True
        Me.GroupBox10.Text = UiText.rG
        ' Kill stops a converter that is still running after an Exit Do; any error Kill raises is
        ' ignored.
        Try
            p.Kill()
        Catch ex As Exception
        End Try
        p.Dispose()

        ' The output is deleted only after the converter has been killed and disposed. At this
        ' point txt holds the formatted ratio from the size check.
        If xff = True Then
            Try
                My.Computer.FileSystem.DeleteFile(outputPath)
            Catch ex As Exception
            End Try
            MsgBox(String.Format(UiText.sG, txt))
        End If
    End Sub
End Class
