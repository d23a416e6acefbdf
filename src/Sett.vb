Imports Newtonsoft.Json.Linq
Imports System.Text.RegularExpressions
''' <summary>
''' Settings window that copies one section of the JSON config into its controls on Load and writes
''' each change straight back to disk. Every change handler follows the same pattern. It checks
''' svload, updates the section under SettingKey in the shared settings object, logs the event where
''' it applies, and then serializes the whole object to StartupPath plus SettingFilePath. Some
''' handlers also push the new value into RuntimeState, so the running program sees it without a
''' restart.
''' </summary>
Public Class Sett

    ''' <summary>
    ''' Loaded once, when the form instance is created, and shared by every handler here. Each save
    ''' writes this whole in-memory object, so the settings file ends up matching what this form
    ''' holds, not what was on disk at save time.
    ''' </summary>
    Private settings As JObject = FileUtils.LoadConfig()
    ''' <summary>
    ''' Gate for the change handlers. It stays False while Sett_Load fills the controls, because
    ''' setting Checked, Text or SelectedIndex there raises the same change events. Without the
    ''' gate, each loaded value would be written back and logged as if the user had changed it.
    ''' </summary>
    Private svload As Boolean = False
    Sub New()

        ' 이 호출은 디자이너에 필요합니다.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Also wired to clicks on the text box itself. The path is saved only when the dialog returns
    ''' OK; cancelling leaves both the config and the displayed path unchanged. This handler does
    ''' not check svload, since it only runs on a user click.
    ''' </summary>
    Private Sub FolderButton_Click(sender As Object, e As EventArgs) Handles FolderButton.Click, FolderText.Click

        If Windows.Forms.DialogResult.OK = FolderBrowser.ShowDialog() Then
            settings(AppConstants.SettingKey)(AppConstants.DownloadFolderKey) = FolderBrowser.SelectedPath
            Call $"{Application.StartupPath}{AppConstants.SettingFilePath}".TryWriteFile(settings.ToString, True)
            FolderText.Text = FolderBrowser.SelectedPath

        End If
    End Sub
    ''' <summary>
    ''' Copies each stored option into its control, then sets svload so that later events count as
    ''' user edits.
    ''' </summary>
    Private Sub Sett_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AppConstants.SettingLog.RecordEventAsync("사용자가 설정 창 열기 버튼을 눌렀습니다.", False, "설정 창 열기")
        ' Setting TopMost on and immediately off brings the window to the front without leaving it
        ' pinned above other windows.
        TopMost = True
        TopMost = False

        Try
            ' A missing key or failed conversion anywhere in this block jumps to the outer Catch,
            ' which treats the whole config as unreadable.
            FolderBrowser.SelectedPath = settings(AppConstants.SettingKey)(AppConstants.DownloadFolderKey).ToString
            FolderText.Text = FolderBrowser.SelectedPath
            ' The stored resolution is an index, used directly as the combo box position.
            ResolutionComboBox.SelectedIndex = settings(AppConstants.SettingKey)(AppConstants.ResolutionKey)
            ' GroupBox5 starts disabled and is enabled only for the delete-on-success mode, the
            ' same rule Combores_SelectedIndexChanged applies to index 0.
            GroupBox5.Enabled = False
            Dim tsSave As JToken = settings(AppConstants.SettingKey)(AppConstants.TsSaveKey)
            Select Case CStr(tsSave)
                Case AppConstants.TsSaveDeleteOnSuccess
                    Combores.SelectedIndex = 0
                    GroupBox5.Enabled = True
                Case AppConstants.TsSaveDeleteAfterTry
                    Combores.SelectedIndex = 1
                Case AppConstants.TsSaveKeep
                    Combores.SelectedIndex = 2
                ' An unrecognized value, including a missing one, selects index 3. No stored value
                ' is mapped to index 4 here.
                Case Else
                    Combores.SelectedIndex = 3
            End Select
            VCompress.Checked = CType(settings(AppConstants.SettingKey)(AppConstants.VCompressKey), Boolean)
            ' Amergdel can only be changed while VCompress is checked, and
            ' VCompress_CheckedChanged keeps the same coupling afterwards.
            Amergdel.Enabled = VCompress.Checked
            Amergdel.Checked = CType(settings(AppConstants.SettingKey)(AppConstants.AutoMergeKey), Boolean)
            slog.Checked = CType(settings(AppConstants.SettingKey)(AppConstants.SaveLogKey), Boolean)
            dlog.Checked = CType(settings(AppConstants.SettingKey)(AppConstants.DebugLogKey), Boolean)
            uidownli.Checked = CType(settings(AppConstants.SettingKey)(AppConstants.ShowDownloadedKey), Boolean)
            uisrchtxt.Checked = CType(settings(AppConstants.SettingKey)(AppConstants.SearchWordKey), Boolean)
            uimsg.Checked = CType(settings(AppConstants.SettingKey)(AppConstants.UiMsgKey), Boolean)
            UiNetwork.Checked = CType(settings(AppConstants.SettingKey)(AppConstants.UiNetworkKey), Boolean)
            uinotify.Checked = CType(settings(AppConstants.SettingKey)(AppConstants.UiNotifyKey), Boolean)
            ' This box is always shown checked and has no stored setting read for it here.
            logsave.Checked = True
            HighlightDownchk.Checked = CType(settings(AppConstants.SettingKey)(AppConstants.HighlightKey), Boolean)
            UseOldModule.Checked = CType(settings(AppConstants.SettingKey)(AppConstants.OldModuleKey), Boolean)
            TsNo.Checked = CType(settings(AppConstants.SettingKey)(AppConstants.TsNoKey), Boolean)
            Twitch_proxy_live.Checked = CType(settings(AppConstants.SettingKey)(AppConstants.ProxyLiveKey), Boolean)
            FFmpeg_fullLog.Checked = CType(settings(AppConstants.SettingKey)(AppConstants.FullLogKey), Boolean)
            FFmpeg_segments.Checked = CType(settings(AppConstants.SettingKey)(AppConstants.SegmentsKey), Boolean)
            ' The proxy field has its own Try, so a lookup or decryption failure leaves the box
            ' empty instead of reaching the fatal config error below.
            Try
                ' The stored proxy is decrypted only when the TwitchTypeKey value differs from
                ' TwitchTypeNone. Because svload is still False, filling Twitch_proxy here does
                ' not trigger a reparse or a save.
                If CType(settings(AppConstants.SettingKey)(AppConstants.TwitchTypeKey), String) <> AppConstants.TwitchTypeNone Then
                    Twitch_proxy.Text = TextCodec.Decrypt(CType(settings(AppConstants.SettingKey)(AppConstants.ProxyKey), String), AppConstants.CryptKey)


                End If
            Catch ex As Exception

            End Try
            darkmode_CheckBox.Checked = CType(settings(AppConstants.SettingKey)(AppConstants.DarkModeKey), Boolean)

        Catch ex As Exception
            ' Any failure in the block above shows this message, opens Closeinfo modally and then
            ' closes this form.
            MsgBox("환경 설정 파일을 읽는데 오류가 있습니다. 해당 현상을 막으려면 1.0.2 버전 이상의 프로그램으로 설정 파일을 만들어주세요. 프로그램을 종료합니다.")
            My.Forms.Closeinfo.ShowDialog()
            Me.Close()

        End Try
        ' From here on, control events are treated as user changes and persisted.
        svload = True
        Try
            ' The update button is shown unless the recorded FFmpeg value equals one of these
            ' three strings. A failure while reading it is swallowed and leaves the button hidden.
            If RuntimeState.FfmpegVersion <> "1.0.0." AndAlso RuntimeState.FfmpegVersion <> "1.0.1." AndAlso RuntimeState.FfmpegVersion <> "1.0.2." Then

                FFmpegNew.Visible = True
            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Combores_SelectedIndexChanged also sets this combo box. That re-enters this handler, which
    ''' logs and saves the resolution on its own.
    ''' </summary>
    Private Sub ResolutionComboBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ResolutionComboBox.SelectedIndexChanged
        If svload Then
            settings(AppConstants.SettingKey)(AppConstants.ResolutionKey) = ResolutionComboBox.SelectedIndex
            AppConstants.SettingLog.RecordEventAsync(MessageTexts.ResolutionChanged & CStr(ResolutionComboBox.SelectedIndex), False, "설정난")
            Call $"{Application.StartupPath}{AppConstants.SettingFilePath}".TryWriteFile(settings.ToString, True)

        End If
    End Sub

    ''' <summary>
    ''' Maps the chosen index to a TS-save mode string and adjusts the resolution to fit that mode.
    ''' Indexes 0 and 1 clamp a resolution index above 3 to 0, index 2 forces resolution 5, and
    ''' indexes 3 and 4 leave it alone. Example: choosing index 1 while the resolution is 4 writes
    ''' 0. The ResolutionComboBox assignment then re-enters its handler, which saves 0 before the
    ''' mode itself is saved below.
    ''' </summary>
    Private Sub Combores_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Combores.SelectedIndexChanged
        If svload Then
            ' Value kept for an index outside 0 to 4, such as -1 when the selection is cleared.
            Dim tsave As String = AppConstants.TsSaveDefault
            ' Disabled for every mode except index 0, which turns it back on below.
            GroupBox5.Enabled = False
            Dim section As JObject = settings(AppConstants.SettingKey)
            AppConstants.SettingLog.RecordEventAsync(MessageTexts.TsSaveChanged & CStr(Combores.SelectedIndex), False, MessageTexts.SettingTitle)
            Select Case Combores.SelectedIndex
                Case 0
                    tsave = AppConstants.TsSaveDeleteOnSuccess
                    GroupBox5.Enabled = True
                    If ResolutionComboBox.SelectedIndex > 3 Then
                        section(AppConstants.ResolutionKey) = 0
                        ResolutionComboBox.SelectedIndex = 0
                    End If
                Case 1
                    tsave = AppConstants.TsSaveDeleteAfterTry
                    If ResolutionComboBox.SelectedIndex > 3 Then
                        section(AppConstants.ResolutionKey) = 0
                        ResolutionComboBox.SelectedIndex = 0
                    End If
                Case 2
                    tsave = AppConstants.TsSaveKeep
                    section(AppConstants.ResolutionKey) = 5
                    ResolutionComboBox.SelectedIndex = 5
                Case 3
                    tsave = AppConstants.TsSaveOnly
                Case 4
                    tsave = AppConstants.TsSaveExtra
            End Select
            ' Written after the Select, so the mode and any resolution change go out in the same
            ' file write.
            section(AppConstants.TsSaveKey) = tsave
            Call $"{Application.StartupPath}{AppConstants.SettingFilePath}".TryWriteFile(settings.ToString, True)
        End If
    End Sub

    ''' <summary>
    ''' Turning compression off also disables Amergdel, but its checked state and stored value are
    ''' left as they are.
    ''' </summary>
    Private Sub VCompress_CheckedChanged(sender As Object, e As EventArgs) Handles VCompress.CheckedChanged
        If svload Then
            settings(AppConstants.SettingKey)(AppConstants.VCompressKey) = VCompress.Checked
            Amergdel.Enabled = VCompress.Checked
            AppConstants.SettingLog.RecordEventAsync(MessageTexts.VCompressChanged & CStr(VCompress.Checked), False, MessageTexts.SettingTitle)
            Call $"{Application.StartupPath}{AppConstants.SettingFilePath}".TryWriteFile(settings.ToString, True)

        End If
    End Sub

    Private Sub Amergdel_CheckedChanged(sender As Object, e As EventArgs) Handles Amergdel.CheckedChanged
        If svload Then
            settings(AppConstants.SettingKey)(AppConstants.AutoMergeKey) = Amergdel.Checked
            AppConstants.SettingLog.RecordEventAsync(MessageTexts.AutoMergeChanged & CStr(Amergdel.Checked), False, MessageTexts.SettingTitle)
            Call $"{Application.StartupPath}{AppConstants.SettingFilePath}".TryWriteFile(settings.ToString, True)

        End If
    End Sub

    Private Sub slog_CheckedChanged(sender As Object, e As EventArgs) Handles slog.CheckedChanged
        If svload Then
            settings(AppConstants.SettingKey)(AppConstants.SaveLogKey) = slog.Checked
            AppConstants.SettingLog.RecordEventAsync(MessageTexts.SaveLogChanged & CStr(slog.Checked), False, MessageTexts.SettingTitle)
            Call $"{Application.StartupPath}{AppConstants.SettingFilePath}".TryWriteFile(settings.ToString, True)

        End If
    End Sub

    Private Sub dlog_CheckedChanged(sender As Object, e As EventArgs) Handles dlog.CheckedChanged
        If svload Then
            settings(AppConstants.SettingKey)(AppConstants.DebugLogKey) = dlog.Checked
            AppConstants.SettingLog.RecordEventAsync("디버그 모드가 " & CStr(dlog.Checked), False, "설정창")
            Call $"{Application.StartupPath}{AppConstants.SettingFilePath}".TryWriteFile(settings.ToString, True)

        End If
    End Sub

    ''' <summary>
    ''' Empties the record section of a separate program config file, read fresh from disk, rather
    ''' than anything in the settings object held by this form. Nothing happens unless the user
    ''' confirms. Any read, parse or write error is shown in a critical message box.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If svload Then
            AppConstants.SettingLog.RecordEventAsync("사용자가 시스템 설정 리셋을 선택했습니다.", False, "설정창")
            If MessageBox.Show(MessageTexts.ResetConfirm, MessageTexts.ResetTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                Try
                    Dim ff4 As JObject = JObject.Parse(IO.File.ReadAllText(Application.StartupPath & "\config\프로그램.threenine"))
                    ' Replace swaps the whole token, so every entry under RecordKey is discarded.
                    ' If the key is missing, the indexer returns Nothing, and the call throws into
                    ' the Catch.
                    ff4(AppConstants.RecordKey).Replace(JToken.Parse("{}"))
                    Call $"{Application.StartupPath}\config\프로그램.threenine".TryWriteFile(ff4.ToString, True)
                    AppConstants.SettingLog.RecordEventAsync("리소스캔슬에 정상적으로 전달되었습니다.", False, "설정창")
                    MsgBox(MessageTexts.ResetDone)

                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Critical)
                End Try

            End If
        End If
    End Sub

    ''' <summary>
    ''' Same flow as Button1_Click, applied to the viewing-history file.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        If svload Then
            AppConstants.SettingLog.RecordEventAsync("사용자가 시스템 설정 / 시청 기록 삭제 버튼을 눌렀습니다.", False, "설정창")
            If MessageBox.Show(MessageTexts.HistoryConfirm, MessageTexts.HistoryTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                Try
                    Dim ff5 As JObject = JObject.Parse(IO.File.ReadAllText(Application.StartupPath & "\config\시청 기록.threenine"))
                    ff5(AppConstants.RecordKey).Replace(JToken.Parse("{}"))
                    Call $"{Application.StartupPath}\config\시청 기록.threenine".TryWriteFile(ff5.ToString, True)
                    AppConstants.SettingLog.RecordEventAsync("리소스캔슬에 정상적으로 전달되었습니다.", False, "설정창")
                    MsgBox(MessageTexts.HistoryDone)

                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Critical)
                End Try

            End If
        End If
    End Sub

    Private Sub uidownli_CheckedChanged(sender As Object, e As EventArgs) Handles uidownli.CheckedChanged
        If svload Then
            settings(AppConstants.SettingKey)(AppConstants.ShowDownloadedKey) = uidownli.Checked
            AppConstants.SettingLog.RecordEventAsync(MessageTexts.ShowDownloadedChanged & CStr(uidownli.Checked), False, MessageTexts.SettingTitle)
            Call $"{Application.StartupPath}{AppConstants.SettingFilePath}".TryWriteFile(settings.ToString, True)

        End If
    End Sub

    Private Sub uisrchtxt_CheckedChanged(sender As Object, e As EventArgs) Handles uisrchtxt.CheckedChanged
        If svload Then
            settings(AppConstants.SettingKey)(AppConstants.SearchWordKey) = uisrchtxt.Checked
            AppConstants.SettingLog.RecordEventAsync(MessageTexts.SearchWordChanged & CStr(uisrchtxt.Checked), False, MessageTexts.SettingTitle)
            Call $"{Application.StartupPath}{AppConstants.SettingFilePath}".TryWriteFile(settings.ToString, True)

        End If
    End Sub

    ''' <summary>
    ''' The effect on ToolTip1 is inverted: checking the option deactivates the front form's
    ''' tooltips and unchecking reactivates them, taking effect immediately.
    ''' </summary>
    Private Sub UiMsg_CheckedChanged(sender As Object, e As EventArgs) Handles uimsg.CheckedChanged
        If svload Then
            settings(AppConstants.SettingKey)(AppConstants.UiMsgKey) = uimsg.Checked
            AppConstants.SettingLog.RecordEventAsync(MessageTexts.UiMsgChanged & CStr(uimsg.Checked), False, MessageTexts.SettingTitle)
            If uimsg.Checked Then
                My.Forms.front.ToolTip1.Active = False
            Else
                My.Forms.front.ToolTip1.Active = True
            End If
            Call $"{Application.StartupPath}{AppConstants.SettingFilePath}".TryWriteFile(settings.ToString, True)

        End If
    End Sub

    Private Sub uinotify_CheckedChanged(sender As Object, e As EventArgs) Handles uinotify.CheckedChanged
        If svload Then
            settings(AppConstants.SettingKey)(AppConstants.UiNotifyKey) = uinotify.Checked
            ' Updating RuntimeState.ShowNotify lets the running program use the new choice without
            ' reloading the config.
            RuntimeState.ShowNotify = uinotify.Checked
            AppConstants.SettingLog.RecordEventAsync(MessageTexts.UiNotifyChanged & CStr(uinotify.Checked), False, MessageTexts.SettingTitle)
            Call $"{Application.StartupPath}{AppConstants.SettingFilePath}".TryWriteFile(settings.ToString, True)

        End If
    End Sub

    ''' <summary>
    ''' Opens the help page built from HelpPageFormat and WikiServer. Setting Cancel stops the form
    ''' from entering its built-in help-cursor mode afterwards.
    ''' </summary>
    Private Sub Sett_HelpButtonClicked(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        String.Format(AppConstants.HelpPageFormat, AppConstants.WikiServer).OpenLink()
        e.Cancel = True
    End Sub

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Application.StartupPath.OpenLink()

    End Sub

    Private Sub LinkLabel2_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        ' The downloader log location is opened only when this subfolder exists; otherwise the
        ' application folder is opened instead.
        If My.Computer.FileSystem.DirectoryExists(Application.StartupPath & "\downloader\c") Then
            Call $"{Application.StartupPath}{AppConstants.DownloaderLogPath}".OpenLink()
        Else
            Application.StartupPath.OpenLink()

        End If
    End Sub

    ''' <summary>
    ''' Turning highlighting on repaints existing panels at once: each download whose state label
    ''' reads CompletedText gets a light gray panel. Turning it off only updates the flag and the
    ''' setting, and panels already painted keep their color here.
    ''' </summary>
    Private Sub HighlightDownchk_CheckedChanged(sender As Object, e As EventArgs) Handles HighlightDownchk.CheckedChanged
        If svload Then
            settings(AppConstants.SettingKey)(AppConstants.HighlightKey) = HighlightDownchk.Checked
            RuntimeState.HighlightDownloaded = HighlightDownchk.Checked
            If RuntimeState.HighlightDownloaded Then
                ' Indexing DownloadStateLabels and DownloadPanels up to DownloadCount can fail if
                ' the collections and the count disagree. Such an error is swallowed, so the
                ' setting is still saved.
                Try
                    For i = 0 To FrontState.DownloadCount - 1
                        If FrontState.DownloadStateLabels(i).Text = AppConstants.CompletedText Then
                            FrontState.DownloadPanels(i).BackColor = Color.LightGray
                        End If

                    Next
                Catch ex As Exception

                End Try
            End If
            AppConstants.SettingLog.RecordEventAsync(MessageTexts.HighlightChanged & CStr(HighlightDownchk.Checked), False, MessageTexts.SettingTitle)
            Call $"{Application.StartupPath}{AppConstants.SettingFilePath}".TryWriteFile(settings.ToString, True)

        End If
    End Sub

    ''' <summary>
    ''' Enabling the option downloads a gzip archive, first from the main server and then from the
    ''' mirror, and expands it to OldModuleFile. On cancel, download failure or extraction failure,
    ''' the box is unchecked again. That assignment re-enters this handler while svload is True.
    ''' Because both calls share the same section object, the nested call and the outer save both
    ''' end up writing False.
    ''' </summary>
    Private Sub UseOldModule_CheckedChanged(sender As Object, e As EventArgs) Handles UseOldModule.CheckedChanged
        If svload Then
            Dim section As JObject = settings(AppConstants.SettingKey)
            section(AppConstants.OldModuleKey) = UseOldModule.Checked
            If UseOldModule.Checked Then
                ' The target folder is created before the user is asked, so it exists even if they
                ' cancel.
                Call $"{Application.StartupPath}{AppConstants.OldModuleFolder}".EnsureDirectory(True, True)
                If MsgBox(MessageTexts.OldModuleConfirm, MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
                    ' ToolBusy stays True across download and extraction and is reset on each exit
                    ' path below.
                    RuntimeState.ToolBusy = True
                    Dim client As New Net.WebClient
                    Try
                        client.DownloadFile(String.Format(AppConstants.OldModuleUrlFormat, AppConstants.MainServer), Application.StartupPath & AppConstants.OldModuleArchive)
                        AppConstants.DownloadLog.RecordEventAsync(String.Format(MessageTexts.ModuleDownloadedLog, AppConstants.AppName), False, MessageTexts.OldModuleTitle)
                    Catch ex As Exception
                        Try
                            client.DownloadFile(String.Format(AppConstants.OldModuleMirrorUrlFormat, AppConstants.MirrorServer), Application.StartupPath & AppConstants.OldModuleArchive)
                            AppConstants.DownloadLog.RecordEventAsync(String.Format(MessageTexts.ModuleDownloadedLog, AppConstants.AppName), False, MessageTexts.OldModuleTitle)
                        Catch ex2 As Exception
                            AppConstants.DownloadLog.RecordEventAsync(String.Format(MessageTexts.ModuleDownloadFailedLog, AppConstants.AppName), False, MessageTexts.OldModuleTitle)
                            ' Unchecking here re-enters the handler, which stores False and saves
                            ' before this line writes it again.
                            UseOldModule.Checked = False
                            section(AppConstants.OldModuleKey) = UseOldModule.Checked
                            MsgBox(MessageTexts.OldModuleFailed)
                            RuntimeState.ToolBusy = False
                            client.Dispose()
                            Exit Sub
                        End Try
                    End Try
                    ' Reaching this point means one of the two downloads succeeded.
                    Dim archive As New IO.FileInfo(Application.StartupPath & AppConstants.OldModuleArchive)
                    AppConstants.DownloadLog.RecordEventAsync(String.Format(MessageTexts.ModuleExtractLog, AppConstants.AppName), False, MessageTexts.OldModuleTitle)
                    client.Dispose()
                    Try
                        Using source As IO.FileStream = archive.OpenRead()
                            Using target As IO.FileStream = IO.File.Create(Application.StartupPath & AppConstants.OldModuleFile)
                                ' The archive is a single gzip stream rather than a zip, so
                                ' decompressing it yields exactly one file. The nested Using
                                ' blocks close the gzip stream, the output and the input even when
                                ' CopyTo throws.
                                Using gzip As New IO.Compression.GZipStream(source, IO.Compression.CompressionMode.Decompress)
                                    gzip.CopyTo(target)
                                End Using
                            End Using
                        End Using
                    Catch ex As Exception
                        ' A broken archive is reported like a failed download, and the setting goes back.
                        AppConstants.DownloadLog.RecordEventAsync(String.Format(MessageTexts.ModuleDownloadFailedLog, AppConstants.AppName), False, MessageTexts.OldModuleTitle)
                        RuntimeState.ToolBusy = False
                        UseOldModule.Checked = False
                        section(AppConstants.OldModuleKey) = UseOldModule.Checked
                        MsgBox(MessageTexts.OldModuleFailed)
                        Exit Sub
                    End Try
                    RuntimeState.ToolBusy = False
                    AppConstants.DownloadLog.RecordEventAsync(String.Format(MessageTexts.ModuleExtractedLog, AppConstants.AppName), False, MessageTexts.OldModuleTitle)
                    ' The archive is deleted only after a successful extraction; after a failure
                    ' it stays on disk.
                    My.Computer.FileSystem.DeleteFile(Application.StartupPath & AppConstants.OldModuleArchive)
                Else
                    ' Cancelling the prompt unchecks the box, which re-enters this handler and
                    ' stores False.
                    UseOldModule.Checked = False
                End If
            End If
            ' On the success path this is the only save, and it persists the True written at the
            ' start.
            Call $"{Application.StartupPath}{AppConstants.SettingFilePath}".TryWriteFile(settings.ToString, True)


        End If
    End Sub

    Private Sub TsNo_CheckedChanged(sender As Object, e As EventArgs) Handles TsNo.CheckedChanged
        If svload Then
            settings(AppConstants.SettingKey)(AppConstants.TsNoKey) = TsNo.Checked
            ' The notice appears only when the option is switched off; switching it on saves
            ' silently.
            If Not TsNo.Checked Then
                MsgBox(MessageTexts.TsNoNotice, MsgBoxStyle.Information, MessageTexts.TsNoTitle)
            End If
            Call $"{Application.StartupPath}{AppConstants.SettingFilePath}".TryWriteFile(settings.ToString, True)

        End If
    End Sub

    ''' <summary>
    ''' Paints tabs with a dark palette only while RuntimeState.DarkMode is on. The first such paint
    ''' switches the control to owner-drawn, fixed-size tabs.
    ''' </summary>
    Private Sub TabControl1_DrawItem(sender As Object, e As DrawItemEventArgs) Handles TabControl1.DrawItem
        If RuntimeState.DarkMode Then
            DirectCast(sender, TabControl).DrawMode = TabDrawMode.OwnerDrawFixed
            DirectCast(sender, TabControl).SizeMode = TabSizeMode.Fixed

            Dim page As TabPage = DirectCast(sender, TabControl).TabPages(e.Index)
            Dim tabRect As Rectangle = DirectCast(sender, TabControl).GetTabRect(e.Index)

            Dim darkColor As Color = System.Drawing.Color.FromArgb(32, 37, 41)
            Dim backBrush As SolidBrush = New SolidBrush(darkColor)
            Dim textBrush As SolidBrush = New SolidBrush(Color.White)
            Dim textFormat As StringFormat = New StringFormat With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
            ' The selected tab gets a blue background and is drawn 2 pixels larger on every side,
            ' so it stands out from its neighbours.
            If Convert.ToBoolean(e.State And DrawItemState.Selected) Then
                backBrush.Color = System.Drawing.Color.FromArgb(48, 125, 189)
                textBrush.Color = Color.White
                tabRect.Inflate(2, 2)
            End If
            ' Side tabs need rotated text. The origin moves to the tab centre and is rotated 270
            ' degrees for left tabs and 90 for right tabs. The rectangle is then rebuilt around
            ' the new origin with width and height swapped. Example: a left tab 30 wide and 100
            ' tall at (0, 0) has its centre at (15, 50). The new rectangle starts at (-50, -15)
            ' and is 100 by 30, which after rotation covers the original tab with text running
            ' along its length.
            If DirectCast(sender, TabControl).Alignment = TabAlignment.Left OrElse DirectCast(sender, TabControl).Alignment = TabAlignment.Right Then
                Dim angle0 As Single = 90
                If DirectCast(sender, TabControl).Alignment = TabAlignment.Left Then
                    angle0 = 270


                End If

                Dim width_halftab As Single = tabRect.Width / 2
                Dim height_halftab As Single = tabRect.Height / 2
                Dim prect As PointF = New PointF(tabRect.Left + width_halftab, tabRect.Top + height_halftab)

                e.Graphics.TranslateTransform(prect.X, prect.Y)
                e.Graphics.RotateTransform(angle0)
                tabRect = New Rectangle(CInt(-(height_halftab)), CInt(-(width_halftab)), tabRect.Height, tabRect.Width)
            End If
            e.Graphics.FillRectangle(backBrush, tabRect)
            e.Graphics.DrawString(page.Text, e.Font, textBrush, tabRect, textFormat)
            ' Resetting the transform keeps later drawing with this Graphics object from being
            ' shifted or rotated.
            e.Graphics.ResetTransform()
            ' Both brushes and the format are created on every paint, so they are disposed here to
            ' release their GDI resources.
            backBrush.Dispose()
            textBrush.Dispose()
            textFormat.Dispose()
        End If

    End Sub


    ''' <summary>
    ''' Replaces the FFmpeg executable. On an OS whose full name contains LegacyOsName, it first
    ''' fetches the plain executable from the main server and then the mirror, returning on the
    ''' first success. If both fail, or on any other OS, it downloads a gzip archive, expands it
    ''' over FfmpegPath and deletes the archive. After a success, the recorded FFmpeg value becomes
    ''' a hash of the new file's bytes and the update button is hidden.
    ''' </summary>
    Private Sub FFmpegNew_Click(sender As Object, e As EventArgs) Handles FFmpegNew.Click
        RuntimeState.ToolBusy = True
        If My.Forms.front.IsOnline() Then
            Dim client As Net.WebClient
            ' The OS name is looked up only while RuntimeState still holds the unset marker. If
            ' the lookup throws, the marker is kept.
            If RuntimeState.OsName = AppConstants.OsNameUnset Then
                Try
                    RuntimeState.OsName = My.Computer.Info.OSFullName
                Catch ex As Exception

                End Try
            End If
            client = New Net.WebClient
            ' InStr returns 0 when the substring is absent, so this is a contains test.
            If InStr(RuntimeState.OsName, AppConstants.LegacyOsName) <> 0 Then
                Try
                    client.DownloadFile(String.Format(AppConstants.LegacyFfmpegUrlFormat, AppConstants.MainServer), Application.StartupPath & AppConstants.FfmpegPath)
                    AppConstants.DownloadLog.RecordEventAsync(String.Format(MessageTexts.FfmpegDownloadedLog, AppConstants.AppName), False, MessageTexts.FfmpegTitle)
                    String.Format(MessageTexts.FfmpegUpdatedLog, AppConstants.AppName).RecordEventAsync(AppConstants.CompletedText, False, MessageTexts.FfmpegTitle)
                    RuntimeState.FfmpegVersion = TextCodec.ComputeHash(IO.File.ReadAllBytes(Application.StartupPath & AppConstants.FfmpegPath))
                    MsgBox(MessageTexts.FfmpegUpdated, MsgBoxStyle.Information)
                    FFmpegNew.Visible = False
                    RuntimeState.ToolBusy = False
                    client.Dispose()
                    Exit Sub
                Catch ex As Exception
                    Try
                        client.DownloadFile(String.Format(AppConstants.LegacyFfmpegMirrorUrlFormat, AppConstants.MirrorServer), Application.StartupPath & AppConstants.FfmpegPath)
                        AppConstants.DownloadLog.RecordEventAsync(String.Format(MessageTexts.FfmpegDownloadedLog, AppConstants.AppName), False, MessageTexts.FfmpegTitle)
                        String.Format(MessageTexts.FfmpegUpdatedLog, AppConstants.AppName).RecordEventAsync(AppConstants.CompletedText, False, MessageTexts.FfmpegTitle)
                        RuntimeState.FfmpegVersion = TextCodec.ComputeHash(IO.File.ReadAllBytes(Application.StartupPath & AppConstants.FfmpegPath))
                        MsgBox(MessageTexts.FfmpegUpdated, MsgBoxStyle.Information)
                        FFmpegNew.Visible = False
                        RuntimeState.ToolBusy = False
                        client.Dispose()
                        Exit Sub
                    Catch ex2 As Exception

                    End Try
                End Try
            End If
            ' Both archive downloads can fail silently. If no archive file is present afterwards,
            ' opening it below throws and the outer Catch reports the failure.
            Try
                client.DownloadFile(String.Format(AppConstants.FfmpegArchiveUrlFormat, AppConstants.MainServer), Application.StartupPath & AppConstants.FfmpegArchive)
                AppConstants.DownloadLog.RecordEventAsync(String.Format(MessageTexts.FfmpegDownloadedLog, AppConstants.AppName), False, MessageTexts.FfmpegTitle)
            Catch ex As Exception
                Try
                    client.DownloadFile(String.Format(AppConstants.FfmpegArchiveMirrorUrlFormat, AppConstants.MirrorServer), Application.StartupPath & AppConstants.FfmpegArchive)
                    AppConstants.DownloadLog.RecordEventAsync(String.Format(MessageTexts.FfmpegDownloadedLog, AppConstants.AppName), False, MessageTexts.FfmpegTitle)
                Catch ex2 As Exception

                End Try
            End Try
            Try
                Dim archive As New IO.FileInfo(Application.StartupPath & AppConstants.FfmpegArchive)
                Using source As IO.FileStream = archive.OpenRead()
                    Using target As IO.FileStream = IO.File.Create(Application.StartupPath & AppConstants.FfmpegPath)
                        Using gzip As New IO.Compression.GZipStream(source, IO.Compression.CompressionMode.Decompress)
                            gzip.CopyTo(target)
                        End Using
                    End Using
                End Using
                ' A failure to delete the archive is ignored, since the new executable is already
                ' in place.
                Try
                    My.Computer.FileSystem.DeleteFile(Application.StartupPath & AppConstants.FfmpegArchive)
                Catch ex As Exception

                End Try
                String.Format(MessageTexts.FfmpegUpdatedLog, AppConstants.AppName).RecordEventAsync(AppConstants.CompletedText, False, MessageTexts.FfmpegTitle)
                RuntimeState.FfmpegVersion = TextCodec.ComputeHash(IO.File.ReadAllBytes(Application.StartupPath & AppConstants.FfmpegPath))
                MsgBox(MessageTexts.FfmpegUpdated, MsgBoxStyle.Information)
                FFmpegNew.Visible = False
            Catch ex As Exception
                String.Format(MessageTexts.FfmpegFailedLog, AppConstants.AppName).RecordEventAsync(ex.Message, False, MessageTexts.FfmpegTitle)
                MsgBox(MessageTexts.FfmpegUpdateFailed, MsgBoxStyle.Critical)
            End Try
            client.Dispose()
        Else
            MsgBox(MessageTexts.OfflineNotice)
        End If
        ' Reached on the archive path and when offline. Successes on the legacy path reset
        ' ToolBusy before their early return.
        RuntimeState.ToolBusy = False
    End Sub

    ''' <summary>
    ''' Cancel is set and then cleared, so the close always proceeds. A running FFcheck worker is
    ''' only asked to cancel, and the form does not wait for it to finish.
    ''' </summary>
    Private Sub Sett_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        e.Cancel = True
        Try
            If FFcheck.IsBusy Then
                FFcheck.CancelAsync()
            End If
        Catch ex As Exception

        End Try
        e.Cancel = False
    End Sub


    ''' <summary>
    ''' Applies the proxy when the box loses focus, using ProxyPattern: group 1 holds the
    ''' credentials, group 2 the host and group 3 the port. Credentials equal to DefaultProxyAuth
    ''' map to the default user and password. Anything else is split on colons: the first part is
    ''' the user, and the second part minus its last character is the password. For a group value of
    ''' "a:bc", that gives user "a" and password "b"; parts after a second colon are ignored.
    ''' </summary>
    Private Sub Twitch_proxy_LostFocus(sender As Object, e As EventArgs) Handles Twitch_proxy.LostFocus
        If svload Then
            Dim section As JObject = settings(AppConstants.SettingKey)
            Dim proxyMatch As Match = Regex.Match(Twitch_proxy.Text, AppConstants.ProxyPattern)
            If proxyMatch.Success Then
                If proxyMatch.Groups(1).ToString = AppConstants.DefaultProxyAuth Then
                    RuntimeState.ProxyUser = AppConstants.DefaultProxyUser
                    RuntimeState.ProxyPassword = AppConstants.DefaultProxyPassword
                Else
                    Dim p As String() = proxyMatch.Groups(1).ToString.Split(":")
                    RuntimeState.ProxyUser = p(0)
                    ' With no colon, the password keeps whatever value RuntimeState already held.
                    If p.Length >= 2 Then
                        RuntimeState.ProxyPassword = p(1).Substring(0, (p(1).Length) - 1)
                    End If

                End If

                RuntimeState.ProxyHost = proxyMatch.Groups(2).ToString
                ' Int converts the port text to a number and drops any fractional part.
                RuntimeState.ProxyPort = Int(proxyMatch.Groups(3).ToString)
                ' Only the encrypted full text is stored, not the parsed parts; Sett_Load decrypts
                ' it back into the box.
                section(AppConstants.ProxyKey) = TextCodec.Encrypt(Twitch_proxy.Text, AppConstants.CryptKey)
                Call $"{Application.StartupPath}{AppConstants.SettingFilePath}".TryWriteFile(settings.ToString, True)
            Else
                ' Text equal to TwitchTypeNone is accepted silently. Any other non-matching text
                ' gets a format warning, and nothing is saved.
                If Twitch_proxy.Text = AppConstants.TwitchTypeNone Then
                Else
                    MsgBox(MessageTexts.ProxyFormatError)
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs on every keystroke with ProxyInputPattern, so the runtime proxy values and the stored
    ''' text update as soon as the input matches; LostFocus then checks the final text against
    ''' ProxyPattern. Credential handling follows Twitch_proxy_LostFocus, with the SimpleProxy
    ''' constants as the special case.
    ''' </summary>
    Private Sub Twitch_proxy_TextChanged(sender As Object, e As EventArgs) Handles Twitch_proxy.TextChanged
        If svload Then
            Dim section As JObject = settings(AppConstants.SettingKey)
            Dim proxyMatch As Match = Regex.Match(Twitch_proxy.Text, AppConstants.ProxyInputPattern)
            If proxyMatch.Success Then
                If proxyMatch.Groups(1).ToString = AppConstants.SimpleProxyAuth Then
                    RuntimeState.ProxyUser = AppConstants.SimpleProxyUser
                    RuntimeState.ProxyPassword = AppConstants.SimpleProxyPassword
                Else
                    Dim p As String() = proxyMatch.Groups(1).ToString.Split(":")
                    RuntimeState.ProxyUser = p(0)
                    If p.Length >= 2 Then
                        RuntimeState.ProxyPassword = p(1).Substring(0, (p(1).Length) - 1)
                    End If

                End If
                RuntimeState.ProxyHost = proxyMatch.Groups(2).ToString
                RuntimeState.ProxyPort = Int(proxyMatch.Groups(3).ToString)
                section(AppConstants.ProxyKey) = TextCodec.Encrypt(Twitch_proxy.Text, AppConstants.CryptKey)
                Call $"{Application.StartupPath}{AppConstants.SettingFilePath}".TryWriteFile(settings.ToString, True)
            Else
                ' Typing exactly ProxyOffText clears the runtime proxy, sets port 0 and stores
                ' that text. Other partial input is ignored until it matches.
                If Twitch_proxy.Text = AppConstants.ProxyOffText Then
                    RuntimeState.ProxyUser = AppConstants.ProxyOffUser
                    RuntimeState.ProxyPassword = AppConstants.ProxyOffPassword
                    RuntimeState.ProxyHost = AppConstants.ProxyOffHost
                    RuntimeState.ProxyPort = 0
                    section(AppConstants.ProxyKey) = TextCodec.Encrypt(Twitch_proxy.Text, AppConstants.CryptKey)
                    Call $"{Application.StartupPath}{AppConstants.SettingFilePath}".TryWriteFile(settings.ToString, True)
                End If

            End If
        End If
    End Sub

    Private Sub Twitch_proxy_live_CheckedChanged(sender As Object, e As EventArgs) Handles Twitch_proxy_live.CheckedChanged
        If svload Then
            ' Only persisted here; no runtime value changes.
            settings(AppConstants.SettingKey)(AppConstants.ProxyLiveKey) = Twitch_proxy_live.Checked
            Call $"{Application.StartupPath}{AppConstants.SettingFilePath}".TryWriteFile(settings.ToString, True)
        End If
    End Sub

    Private Sub UiNetwork_CheckedChanged(sender As Object, e As EventArgs) Handles UiNetwork.CheckedChanged
        If svload Then
            settings(AppConstants.SettingKey)(AppConstants.UiNetworkKey) = UiNetwork.Checked
            AppConstants.SettingLog.RecordEventAsync(MessageTexts.UiNetworkChanged & CStr(UiNetwork.Checked), False, MessageTexts.SettingTitle)
            ' RuntimeState.DetectLinks follows the box immediately, and the notice appears only
            ' when turning it on.
            If UiNetwork.Checked Then
                RuntimeState.DetectLinks = True
                MsgBox(MessageTexts.UiNetworkNotice)
            Else
                RuntimeState.DetectLinks = False
            End If
            Call $"{Application.StartupPath}{AppConstants.SettingFilePath}".TryWriteFile(settings.ToString, True)

        End If
    End Sub

    Private Sub FFmpeg_fullLog_CheckedChanged(sender As Object, e As EventArgs) Handles FFmpeg_fullLog.CheckedChanged
        If svload Then
            ' Stored for later reads; nothing in RuntimeState changes here, and the same holds for
            ' FFmpeg_segments below.
            settings(AppConstants.SettingKey)(AppConstants.FullLogKey) = FFmpeg_fullLog.Checked
            Call $"{Application.StartupPath}{AppConstants.SettingFilePath}".TryWriteFile(settings.ToString, True)

        End If
    End Sub

    Private Sub FFmpeg_segments_CheckedChanged(sender As Object, e As EventArgs) Handles FFmpeg_segments.CheckedChanged
        If svload Then
            settings(AppConstants.SettingKey)(AppConstants.SegmentsKey) = FFmpeg_segments.Checked
            Call $"{Application.StartupPath}{AppConstants.SettingFilePath}".TryWriteFile(settings.ToString, True)

        End If
    End Sub

    ''' <summary>
    ''' Dark styling is applied once, when the window handle is created, so toggling the option does
    ''' not restyle a window that is already open.
    ''' </summary>
    Private Sub Sett_HandleCreated(sender As Object, e As EventArgs) Handles MyBase.HandleCreated
        If RuntimeState.DarkMode Then
            My.Forms.front.ApplyDarkMode(Me.Handle, Me.Controls)

        End If
    End Sub

    ''' <summary>
    ''' RuntimeState.DarkMode changes at once, and TabControl1_DrawItem reads it on its next paint.
    ''' Other controls keep their current styling, and the message tells the user to restart.
    ''' </summary>
    Private Sub darkmode_CheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles darkmode_CheckBox.CheckedChanged
        If svload Then
            Dim section As JObject = settings(AppConstants.SettingKey)
            RuntimeState.DarkMode = darkmode_CheckBox.Checked
            section(AppConstants.DarkModeKey) = RuntimeState.DarkMode
            Call $"{Application.StartupPath}{AppConstants.SettingFilePath}".TryWriteFile(settings.ToString, True)
            MsgBox(MessageTexts.DarkModeRestart)


        End If

    End Sub
End Class
