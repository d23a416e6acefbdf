' Runs the form's main action and picks the job from the button's current text and the current
' address. Two button texts short-circuit: one opens a program named in an error report, the other
' stops or resumes a merge row. Otherwise a settings JSON in the startup folder is read and
' checked for version and dates, showing Terms instead of working when a check fails. Each new
' download gets a row, a target folder built from settings values and a DownloadJob run by that
' row's BackgroundWorker in FrontState.DownloadWorkers. DirGetWorker_DoWork is the worker body for
' the directory branch and reports back on the window's thread.
Imports System.ComponentModel
Imports System.Threading
Imports Newtonsoft.Json.Linq

Partial Public Class front
    Inherits System.Windows.Forms.Form




    ''' <summary>
    ''' Checks the button text before anything else, so the error and merge branches return without
    ''' reading the settings file or running the date checks. A file read or parse failure in those
    ''' two branches is not caught here.
    ''' </summary>
    Private Sub OpenExe(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If ActionButton.Text = U2Err Then
            ' The report path is the startup folder plus U2ErrReport, which begins with "/". Shell
            ' starts the command formed by UEErrOpen and the text found under U2ErrResult then
            ' U2ErrTextPath, and gives it focus.
            Dim json1 As JObject = JObject.Parse(System.IO.File.ReadAllText(Application.StartupPath & U2ErrReport))
            Shell(UEErrOpen & json1.SelectToken(U2ErrResult).SelectToken(U2ErrTextPath).ToString, AppWinStyle.NormalFocus)
            Exit Sub
        ElseIf ActionButton.Text = RestingBtnT Then
            ' The timer and the main bar are reset first, so even the branch that finds nothing to
            ' stop leaves the bar at 0 and the button reading MergeStart.
            DownloadTimer.Enabled = False
            DownloadProgressBar.Value = 0
            ActionButton.Text = MergeStart
            ' A negative id on the newest row selects the merge path. The id is turned into a
            ' slotLines row by adding 1, so an id of -1 reads row 0.
            If downloadIds(FrontState.DownloadCount - 1) < 0 Then
                ' MergeMaxHighLevel is 63, so columns 0 to 63 are scanned, which is 64 in all.
                For i = 0 To CInt(MergeMaxHighLevel)
                    ' Only a numeric column is taken as a process id, and every running process is
                    ' listed again for each such column.
                    Dim kkkk As Object = slotLines(1 + downloadIds(FrontState.DownloadCount - 1), i)
                    If IsNumeric(kkkk) Then
                        Dim pro = Diagnostics.Process.GetProcesses
                        For Each p As Object In pro
                            ' Name and Id are read late-bound through CallByName. Because the test
                            ' uses And rather than AndAlso, both reads run for every process.
                            If CallByName(p, ProcNameKey, CallType.Get) = MergeProcName And CallByName(p, ProcIdKey, CallType.Get) = kkkk Then
                                ActionButton.Text = MergeStop
                                FrontState.DownloadStateLabels(FrontState.DownloadCount - 1).Text = DownloadStop
                                ' Only the first process that matches is killed, and the method
                                ' then returns with the row marked DownloadStop.
                                CallByName(p, ProcKillKey, CallType.Method)
                                Exit Sub
                            End If
                        Next
                    End If
                Next
                ' Reached when no numeric column matches a running process, and the button keeps
                ' MergeStart.
                Exit Sub
            End If
            ' A row id of 0 or more is handed to ProcessInput with 0 as its second argument, and
            ' nothing further runs.
            ProcessInput(downloadIds(FrontState.DownloadCount - 1), 0)
            Exit Sub
        End If

        ' This is read outside the Try below, so a missing or unparsable settings file is not sent
        ' to Terms.
        Dim json As JObject = JObject.Parse(System.IO.File.ReadAllText(Application.StartupPath & CommonConfigPath))
        ' Every SelectToken chain below throws if a key is missing, and the Catch turns that into
        ' Terms as well.
        Try
            ' Any failed check or any parse error shows Terms and stops. A download starts only
            ' when all the date checks pass.
            If json.SelectToken(UpdN).SelectToken(UpdNVersion).ToString = LetestVersion Then
                ' A version value equal to LetestVersion is one of the cases that shows Terms
                ' instead of starting a download.
                My.Forms.Terms.Show()
                Exit Sub
            Else
                ' ss is only written to the console. The start date must still parse, though, or
                ' the Catch shows Terms.
                Dim ss = DateDiff(DateInterval.Day, Date.Parse(json.SelectToken(UpdStart).SelectToken(UpdStartDate).ToString), Date.Parse(DateTime.Now.ToString(DateFormat)))
                Console.WriteLine(ss)
                ' DateDiff gives today minus the end date. With an end date of the 10th and today
                ' the 12th, ee is 2, so Terms is shown.
                Dim ee = DateDiff(DateInterval.Day, Date.Parse(json.SelectToken(UpdEnd).SelectToken(UpdEndDate).ToString), Date.Parse(DateTime.Now.ToString(CheckFormat)))
                If ee > 0 Then
                    My.Forms.Terms.Show()
                    Exit Sub
                End If
                ' The accepted date may be at most Canreads (30) days old. A date 30 days back
                ' gives 30 and passes, while 31 days back gives 31 and shows Terms.
                If DateDiff(DateInterval.Day, Date.Parse(json.SelectToken(UpdRead).SelectToken(UpdReadDate).ToString), Date.Parse(DateTime.Now.ToString(ReadFormat))) > Canreads Then
                    My.Forms.Terms.Show()
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            Console.WriteLine(IsUpdCodeErr)
            My.Forms.Terms.Show()
            Exit Sub
        End Try

        ' InStr returns 0 when the text is not found, so this branch runs only when currentAddress contains
        ' DummyFileDirectory.
        If InStr(currentAddress, DummyFileDirectory) Then
            ' The branch below needs the part count from RVersion, the cleaned title, the address
            ' and the slot. All four are copied into locals before any dialog can run.
            Dim pla As Boolean = True
            Dim subs As String = contentCategory
            ' Cleared before aoy and DownloadService.SanitizeFileName run, so the check below sees only a value set during
            ' this click.
            engineBusy = False
            ' videocode bounds the scan of slot columns below and becomes the job's PartCount.
            Dim videocode As Integer = RVersion(currentAddress)
            Dim sub_lang_num As String = DownloadService.SanitizeFileName(ContentTitleLabel.Text)
            Dim linkname As String = currentAddress
            Dim codenumm As Integer = currentSlot

            ' When slotsFull is set, a message is shown and nothing is created.
            If slotsFull Then
                MsgBox(DummyMsg, CType(DummyMsgStyle, MsgBoxStyle), DummyErr)
                Exit Sub
            End If

            ' teng_s starts from engineBusy and the scan can only set it to True, so the prompt
            ' below is decided by engineBusy alone.
            Dim teng_s As Boolean = engineBusy
            For i As Integer = 0 To videocode - 1
                If slotLines(codenumm, i) = Sub_file Then
                    teng_s = True
                    Exit For
                End If
            Next

            If engineBusy And teng_s Then
                ' Yes writes three fields into the IMsgLev object and opens Joinform without
                ' downloading. No shows a notice and then carries on to the download.
                If MessageBox.Show(MultiDummyMsg, MultiDummyMsgT, MessageBoxButtons.YesNo, CType(MultiDummyIcon, MessageBoxIcon)) = System.Windows.Forms.DialogResult.Yes Then
                    ' NotTengFile and IMsgPath are both AppConstants.f3, so the file is read and
                    ' written back at the same path under the startup folder.
                    Dim XDoc As JObject = JObject.Parse(System.IO.File.ReadAllText(Application.StartupPath & NotTengFile))
                    ' The Item result is cast to JObject. If IMsgLev is absent it is Nothing, and
                    ' the assignment on the next line throws.
                    Dim XEl As JObject = XDoc.Item(IMsgLev)
                    XEl.Item(IMsg) = IMsgData
                    XEl.Item(LGetMsg) = GetMsg
                    XEl.Item(LGetMsgLB) = False
                    System.IO.File.WriteAllText(Application.StartupPath & IMsgPath, XDoc.ToString)

                    My.Forms.Joinform.Show()

                    Exit Sub
                Else
                    MsgBox(CancellMsg, CType(CancellStyle, MsgBoxStyle), MsgBoxErr)
                End If
            End If

            ' Both branches below replace this value, but the lookup still runs and throws if
            ' either key is absent.
            Dim teng_flile As String = json.SelectToken(SubsConfigKey).SelectToken(SubsConfigPath).ToString
            ' DownloadService.GetRegistrableHost(currentAddress) must contain FileBox. Without it, InStr gives 0 and Mid gets a length of
            ' -1, which throws.
            Dim subs_filename As String = Mid(DownloadService.GetRegistrableHost(currentAddress), 1, InStr(DownloadService.GetRegistrableHost(currentAddress), FileBox) - 1)

            ' The button text changes before any folder is created. If the creation throws, the
            ' button keeps ESExport.
            ActionButton.Text = ESExport

            ' The dirformat timestamp ends the folder name, so each run gets its own folder, and
            ' it is also passed as job.Source.
            Dim ts As String = DateTime.Now.ToString(dirformat)

            ' A subs value equal to ESExportF gives base path & ESExportF_2 & host part &
            ' ESExportF_3 & timestamp. Any other value adds its sanitized name as one more path
            ' part.
            If subs = ESExportF Then
                teng_flile = json.SelectToken(TagJobject).SelectToken(CnfPath).ToString & ESExportF_2 & subs_filename & ESExportF_3 & ts

                ' CreateDirectory also creates any missing parent folders.
                If Not IO.Directory.Exists(teng_flile) Then
                    IO.Directory.CreateDirectory(teng_flile)
                End If
            Else
                teng_flile = json.SelectToken(TagJobjectSub).SelectToken(TagPath).ToString & ESExportF_Under_1 & subs_filename & ESExportF_Under_2 & DownloadService.SanitizePathName(subs) & ESExportF_Under_3 & ts
                If Not IO.Directory.Exists(teng_flile) Then
                    IO.Directory.CreateDirectory(teng_flile)
                End If
            End If

            ' AddDownload is passed the current count as the new row. The next line takes count
            ' minus 1 as that row, which holds only if the call adds exactly one.
            AddDownload(FrontState.DownloadCount, ContentTitleLabel.Text, -1, Subs_1)
            Dim row As Integer = FrontState.DownloadCount - 1
            ' The slot index is copied into lastJobRow and into the job, so later changes to FrontState.DownloadCount do not
            ' redirect this download.
            lastJobRow = row
            ' Shows the sample panel and hides the others before the layout pass, so ArrangePanels
            ' sees the final visibility.
            OptionsPanel.Visible = False
            SamplePanel.Visible = True
            HistoryPanel.Visible = False
            ListPanel.Visible = False
            ArrangePanels()
            ' Raising OnClientSizeChanged directly makes the form redo its size-based layout at
            ' once.
            Me.OnClientSizeChanged(EventArgs.Empty)
            ' Source holds the timestamp, SlotOrTag holds the slot number as text and PostProcess
            ' is False for this kind of job.
            Dim job As New DownloadJob With {.Source = ts, .ItemKey = linkname, .RowIndex = row, .Settings = json, .Folder = teng_flile, .FileName = sub_lang_num, .SlotOrTag = CStr(codenumm), .PartCount = videocode, .PostProcess = False}
            ' RunWorkerAsync throws if this row's worker is still busy, and that is not caught
            ' here.
            FrontState.DownloadWorkers(row).RunWorkerAsync(job)
        Else
            If DownloadService.GetRegistrableHost(currentAddress) = DirKey Then
                ' Box1 is 100, so the main bar runs from 0 to 100 for a directory fetch, and the
                ' timer started next advances it.
                DownloadProgressBar.Maximum = CInt(Box1)
                ActionButton.Text = GetDirectory
                DownloadTimer.Enabled = True
                Dim address As String = currentAddress
                ' The count is read before CaptureAddress runs, and this value is then used to
                ' index the worker, labels and bar of the row.
                Dim slot As Integer = FrontState.DownloadCount
                CaptureAddress(address, ContentTitleLabel.Text, False)

                Dim job As New DownloadJob
                job.ItemKey = address
                job.RowIndex = slot
                Try
                    ' RowWorker_DoWork is removed first, so only DirGetWorker_DoWork runs on this worker. Failures are
                    ' swallowed so that the layout updates below still run.
                    RemoveHandler FrontState.DownloadWorkers(slot).DoWork, AddressOf RowWorker_DoWork
                    ' The swap makes this row's worker run DirGetWorker_DoWork, which waits on a
                    ' process instead of downloading.
                    AddHandler FrontState.DownloadWorkers(slot).DoWork, AddressOf DirGetWorker_DoWork
                    FrontState.DownloadWorkers(slot).RunWorkerAsync(job)
                Catch ex As Exception

                End Try
                OptionsPanel.Visible = False
                HistoryPanel.Visible = False
                ListPanel.Visible = False
                ArrangePanels()
                Me.OnClientSizeChanged(EventArgs.Empty)
            Else
                ' With useDirectSource set, StartDownloadProcess gets directSourceUrl and
                ' PlayAllMode, and no job object or worker is used here.
                If useDirectSource Then
                    StartDownloadProcess(DownloadService.SanitizeFileName(ContentTitleLabel.Text), directSourceUrl, PlayAllMode)
                    OptionsPanel.Visible = False
                    SamplePanel.Visible = True
                    HistoryPanel.Visible = False
                    ListPanel.Visible = False
                    ArrangePanels()
                    Me.OnClientSizeChanged(EventArgs.Empty)
                Else
                    ' A visible range panel selects the video path. Otherwise the audio path below
                    ' runs.
                    If RangePanel.Visible = True Then
                        Dim teng_ds As Long = 0
                        ' N2 is the seconds left after the range start. A duration of 0:10:00 with
                        ' a start of 0:02:30 gives 0×3600 + 8×60 + (0−30) = 450.
                        Dim N2 As Long = CLng((durationHours.Value - RangeNumericUpDown1.Value) * TimeUnitH + (durationMinutes.Value - RangeNumericUpDown2.Value) * TimeUnitM + durationSeconds.Value - RangeNumericUpDown3.Value)
                        ' If the range length equals totalSeconds, or captureWhole is set, the duplicate path runs.
                        ' Otherwise the length is passed to aot.
                        If N2 = totalSeconds Or captureWhole Then
                            ' When the host equals DupexError the duplicate block is skipped and
                            ' the normal download runs with teng_ds still 0.
                            If Not DownloadService.GetRegistrableHost(currentAddress) = DupexError Then
                                DownloadProgressBar.Maximum = CInt(MaxError)
                                ActionButton.Text = UndefinedError
                                Dim dupUrl As String = currentAddress
                                Try
                                    ' kk is the count before CaptureAddress, and the row at that
                                    ' index is marked done as soon as the call returns.
                                    Dim kk As Integer = FrontState.DownloadCount
                                    CaptureAddress(currentAddress, ContentTitleLabel.Text, False)
                                    ActionButton.Text = DupDoneText
                                    FrontState.DownloadStateLabels(kk).Text = DupDoneBtn
                                    FrontState.DownloadTitleLabels(kk).Text = DupDoneBtn2
                                    FrontState.DownloadProgressBars(kk).Value = FrontState.DownloadProgressBars(kk).Maximum
                                Catch ex As Exception
                                    ' ActionButton keeps the error text and DownloadProgressBar is not filled.
                                    Exit Sub
                                End Try
                                ' DownloadProgressBar is filled only if currentAddress did not change while aox ran.
                                If dupUrl = currentAddress Then
                                    DownloadProgressBar.Value = DownloadProgressBar.Maximum
                                End If
                                Exit Sub
                            End If
                        Else
                            teng_ds = N2
                        End If

                        Dim uurl As String = currentAddress
                        Dim category As String = contentCategory
                        Dim title As String = ContentTitleLabel.Text
                        Dim ulast As Boolean = needsConversion
                        Dim ucur As Integer = FrontState.DownloadCount
                        ' teng_ds is 0 unless a partial range was chosen. An UnknownVideoData
                        ' result ends the method with nothing else changed.
                        Dim ujsonne As String = StartDownload(currentAddress, teng_ds, title, VideoKind, -1)
                        If ujsonne = UnknownVideoData Then Exit Sub
                        ' Takes the part of the host before FileBoxV, with the same need as above
                        ' for the marker to be present.
                        Dim dse_2 As String = Mid(DownloadService.GetRegistrableHost(currentAddress), 1, InStr(DownloadService.GetRegistrableHost(currentAddress), FileBoxV) - 1)

                        Dim un As Integer = 0

                        Dim nup As String

                        ' A settings value of 0 (MainClickNum) appends NoAdds. Any other value
                        ' appends the Sett ResolutionComboBox item at the index the settings give,
                        ' so an index of "2" picks the third item.
                        If CDbl(json.SelectToken(CopyedFile).SelectToken(CopyedFileValue).ToString) = MainClickNum Then
                            nup = ujsonne & NoAdds

                        Else
                            nup = ujsonne & My.Forms.Sett.ResolutionComboBox.Items(CInt(json.SelectToken(BasePathKey).SelectToken(BasePathIndex).ToString)).ToString

                        End If

                        ' This path is used only for the file check below, and it is replaced
                        ' before the job is built.
                        Dim nwf As String = json.SelectToken(XtagJ).SelectToken(BPath).ToString

                        Try
                            ' If FrontState.DownloadCount is unchanged since before aot, no new slot was added. In that
                            ' case only the existing-file check runs.
                            If ucur = FrontState.DownloadCount Then
                                ' Looks for base path & ExistSep & file name. If the file is
                                ' found, the folder is opened with the shell.
                                If IO.File.Exists(nwf & ExistSep & nup) Then
                                    MsgBox(ExistMsg1 & nwf & ExistMsg2)
                                    Diagnostics.Process.Start(nwf)
                                Else
                                    MsgBox(NotExistMsg)
                                End If
                                Exit Sub
                            End If
                            ' The newest slot is the last index of FrontState.DownloadProgressBars. If this fails, un stays 0.
                            un = FrontState.DownloadProgressBars.Length - 1
                        Catch ex As Exception
                            Console.WriteLine(NowProcessError)
                        End Try

                        ' The bar spans progressPerSecond times the seconds from range start to
                        ' the end. At 10 per second with 450 seconds, the maximum is 4500, and
                        ' CInt rounds any fraction.
                        DownloadProgressBar.Maximum = CInt(progressPerSecond * (durationHours.Value * TimeUnitH2 + durationMinutes.Value * TimeUnitM2 + durationSeconds.Value - (RangeNumericUpDown1.Value * TimeUnitH3 + RangeNumericUpDown2.Value * TimeUnitM3 + RangeNumericUpDown3.Value)))
                        ' The row's bar gets the same maximum, so the two bars can be driven by
                        ' the same counts.
                        FrontState.DownloadProgressBars(un).Maximum = DownloadProgressBar.Maximum
                        ActionButton.Text = VideoLoading

                        ' A category equal to ProcessingType saves under the host folder. Any
                        ' other category adds its sanitized name as a subfolder.
                        If category = ProcessingType Then
                            nwf = json.SelectToken(Tag_1_J).SelectToken(BSPaths).ToString & BSPath_1 & dse_2

                            If Not IO.Directory.Exists(nwf) Then
                                IO.Directory.CreateDirectory(nwf)
                            End If
                        Else
                            nwf = json.SelectToken(Tag_2_J).SelectToken(MBaseMPath).ToString & Mbsp_1 & dse_2 & Mbsp_2 & DownloadService.SanitizePathName(category)
                            If Not IO.Directory.Exists(nwf) Then
                                IO.Directory.CreateDirectory(nwf)
                            End If
                        End If

                        ' PartCount is 0 for video, and PostProcess carries needsConversion as
                        ' read before StartDownload ran.
                        Dim job As New DownloadJob With {.Source = ujsonne, .ItemKey = uurl, .RowIndex = un, .Settings = json, .Folder = nwf, .FileName = nup, .SlotOrTag = title, .PartCount = 0, .PostProcess = ulast}
                        FrontState.DownloadWorkers(un).RunWorkerAsync(job)
                    Else
                        ' captureWhole hands the whole address to CaptureAddress, starts the timer
                        ' and makes no job.
                        If captureWhole Then
                            DownloadProgressBar.Maximum = CInt(DupliMax)
                            ActionButton.Text = Downloading
                            CaptureAddress(currentAddress, ContentTitleLabel.Text, False)
                            DownloadTimer.Enabled = True
                            Exit Sub
                        End If
                        Dim category As String = contentCategory
                        Dim title = ContentTitleLabel.Text
                        Dim uurl = currentAddress
                        Dim ulast As Boolean = needsConversion
                        ' Index 2 requests M4a with FirstGetNum. Any other index, including -1 for
                        ' no selection, requests Wav with 0.
                        Dim sel As Integer = QualityComboBox.SelectedIndex

                        Dim ujsonne As String

                        Select Case sel
                            Case 2
                                ujsonne = StartDownload(uurl, FirstGetNum, title, M4a, -1)
                            Case Else
                                ujsonne = StartDownload(uurl, 0, title, Wav, -1)
                        End Select

                        If ujsonne = UnknownAudioData Then Exit Sub


                        ' Takes the part of the host before FileBoxA, and the Mid call throws if
                        ' that marker is absent.
                        Dim dse_2 As String = Mid(DownloadService.GetRegistrableHost(currentAddress), 1, InStr(DownloadService.GetRegistrableHost(currentAddress), FileBoxA) - 1)

                        Dim un As Integer = 0
                        ' If reading the length throws, un is still 0, so the audio path stops.
                        ' The video path above goes on with row 0 instead.
                        Try
                            un = FrontState.DownloadProgressBars.Length - 1
                        Catch ex As Exception
                            Console.WriteLine(NowProcessErrorA)
                            If un = 0 Then
                                Exit Sub
                            End If
                        End Try


                        Dim nup As String
                        If CDbl(json.SelectToken(CopyedFileA).SelectToken(CopyedFileValueA).ToString) = MainClickNumA Then
                            nup = ujsonne & NoAddsA

                        Else
                            nup = ujsonne & My.Forms.Sett.ResolutionComboBox.Items(CInt(json.SelectToken(BasePathKeyA).SelectToken(BasePathIndexA).ToString)).ToString

                        End If
                        ' Unlike the video path, the timer is started before the folder is built.
                        DownloadTimer.Enabled = True
                        ActionButton.Text = Loading

                        ' Both branches below replace this value. The lookup still has to succeed.
                        Dim nwf As String = json.SelectToken(M4_1_J).SelectToken(M4_1_2_J).ToString

                        If category = ProcessingTypeA Then
                            nwf = json.SelectToken(M4_2_J).SelectToken(M4_2_2_J).ToString & M4_2_Path & dse_2

                            If Not IO.Directory.Exists(nwf) Then
                                IO.Directory.CreateDirectory(nwf)
                            End If
                        Else
                            nwf = json.SelectToken(M4_3_J).SelectToken(M4_3_2_J).ToString & M4_3_Path & dse_2 & M4_3_Path2 & DownloadService.SanitizePathName(category)

                            If Not IO.Directory.Exists(nwf) Then
                                IO.Directory.CreateDirectory(nwf)
                            End If
                        End If

                        ' PartCount carries the quality index, so the worker can tell M4a (2) from
                        ' Wav.
                        Dim job As New DownloadJob With {.Source = ujsonne, .ItemKey = uurl, .RowIndex = un, .Settings = json, .Folder = nwf, .FileName = nup, .SlotOrTag = title, .PartCount = sel, .PostProcess = ulast}

                        FrontState.DownloadWorkers(un).RunWorkerAsync(job)
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs on the row's worker thread. downloadIds(rowIndex) is treated as a process id and polled
    ''' every WaitBeMs (500 ms) until that process exits.
    ''' </summary>
    Private Sub DirGetWorker_DoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs)
        Dim job As DownloadJob = CType(e.Argument, DownloadJob)

        Dim itemKey As String = job.ItemKey
        Dim rowIndex As Integer = job.RowIndex
        Try
            ' A missing or already ended process makes GetProcessById or the wait throw. The Catch
            ' then goes straight to marking the row done, so the row is finished either way.
            Using slotProcess As Process = Diagnostics.Process.GetProcessById(CInt(downloadIds(rowIndex)))
                Do Until slotProcess.HasExited
                    Application.DoEvents()
                    Thread.Sleep(WaitBeMs)
                Loop
            End Using
        Catch ex As Exception

        End Try
        ' The row and the main bar are set on the window's own thread.
        Invoke(Sub()
                   ActionButton.Text = DirGetEnd
                   FrontState.DownloadStateLabels(rowIndex).Text = DirGetEndBtn
                   FrontState.DownloadTitleLabels(rowIndex).Text = DirGetEndBtn2
                   FrontState.DownloadProgressBars(rowIndex).Value = FrontState.DownloadProgressBars(rowIndex).Maximum
                   ' DownloadProgressBar is filled only if the form still shows the URL this job started with.
                   If itemKey = currentAddress Then
                       DownloadProgressBar.Value = DownloadProgressBar.Maximum
                   End If
               End Sub)
        ' Invoke is synchronous, so the row's worker is disposed only after the UI updates above
        ' have run.
        FrontState.DownloadWorkers(rowIndex).Dispose()

    End Sub
    ' The hidden texts and numbers this part of front reads by name: each name stands for itself; numbers come from their callers.
    Private Const BPath As String = NameOf(BPath)
    Private Const BSPath_1 As String = NameOf(BSPath_1)
    Private Const BSPaths As String = NameOf(BSPaths)
    Private Const BasePathIndex As String = NameOf(BasePathIndex)
    Private Const BasePathIndexA As String = NameOf(BasePathIndexA)
    Private Const BasePathKey As String = NameOf(BasePathKey)
    Private Const BasePathKeyA As String = NameOf(BasePathKeyA)
    ''' <summary>
    ''' Box1, DupliMax and MaxError are all 100, so each of those paths runs its main bar from 0 to
    ''' 100.
    ''' </summary>
    Private Const Box1 As Integer = 100
    Private Const CancellMsg As String = NameOf(CancellMsg)
    Private Const CancellStyle As Integer = 0
    ''' <summary>
    ''' Canreads is the largest accepted age in days of the accepted date read through UpdRead.
    ''' </summary>
    Private Const Canreads As Integer = 30
    Private Const CheckFormat As String = NameOf(CheckFormat)
    Private Const CnfPath As String = NameOf(CnfPath)
    ''' <summary>
    ''' CommonConfigPath, IMsgPath and NotTengFile all equal AppConstants.f3, so the settings read
    ''' and the message write use the same file.
    ''' </summary>
    Private Const CommonConfigPath As String = AppConstants.f3
    Private Const CopyedFile As String = NameOf(CopyedFile)
    Private Const CopyedFileA As String = NameOf(CopyedFileA)
    Private Const CopyedFileValue As String = NameOf(CopyedFileValue)
    Private Const CopyedFileValueA As String = NameOf(CopyedFileValueA)
    Private Const DateFormat As String = NameOf(DateFormat)
    Private Const DirGetEnd As String = NameOf(DirGetEnd)
    Private Const DirGetEndBtn As String = NameOf(DirGetEndBtn)
    Private Const DirGetEndBtn2 As String = NameOf(DirGetEndBtn2)
    Private Const DirKey As String = NameOf(DirKey)
    Private Const DownloadStop As String = NameOf(DownloadStop)
    Private Const Downloading As String = NameOf(Downloading)
    Private Const DummyErr As String = NameOf(DummyErr)
    Private Const DummyFileDirectory As String = NameOf(DummyFileDirectory)
    Private Const DummyMsg As String = NameOf(DummyMsg)
    Private Const DummyMsgStyle As Integer = 0
    Private Const DupDoneBtn As String = NameOf(DupDoneBtn)
    Private Const DupDoneBtn2 As String = NameOf(DupDoneBtn2)
    Private Const DupDoneText As String = NameOf(DupDoneText)
    Private Const DupexError As String = NameOf(DupexError)
    Private Const DupliMax As Integer = 100
    Private Const ESExport As String = NameOf(ESExport)
    Private Const ESExportF As String = NameOf(ESExportF)
    Private Const ESExportF_2 As String = NameOf(ESExportF_2)
    Private Const ESExportF_3 As String = NameOf(ESExportF_3)
    Private Const ESExportF_Under_1 As String = NameOf(ESExportF_Under_1)
    Private Const ESExportF_Under_2 As String = NameOf(ESExportF_Under_2)
    Private Const ESExportF_Under_3 As String = NameOf(ESExportF_Under_3)
    Private Const ExistMsg1 As String = NameOf(ExistMsg1)
    Private Const ExistMsg2 As String = NameOf(ExistMsg2)
    Private Const ExistSep As String = NameOf(ExistSep)
    Private Const FileBox As String = NameOf(FileBox)
    Private Const FileBoxA As String = NameOf(FileBoxA)
    Private Const FileBoxV As String = NameOf(FileBoxV)
    Private Const FirstGetNum As String = NameOf(FirstGetNum)
    Private Const GetDirectory As String = NameOf(GetDirectory)
    Private Const GetMsg As String = NameOf(GetMsg)
    Private Const IMsg As String = NameOf(IMsg)
    Private Const IMsgData As String = NameOf(IMsgData)
    Private Const IMsgLev As String = NameOf(IMsgLev)
    Private Const IMsgPath As String = AppConstants.f3
    Private Const IsUpdCodeErr As String = NameOf(IsUpdCodeErr)
    Private Const LGetMsg As String = NameOf(LGetMsg)
    Private Const LGetMsgLB As String = NameOf(LGetMsgLB)
    Private Const LetestVersion As String = NameOf(LetestVersion)
    Private Const Loading As String = NameOf(Loading)
    Private Const M4_1_2_J As String = NameOf(M4_1_2_J)
    Private Const M4_1_J As String = NameOf(M4_1_J)
    Private Const M4_2_2_J As String = NameOf(M4_2_2_J)
    Private Const M4_2_J As String = NameOf(M4_2_J)
    Private Const M4_2_Path As String = NameOf(M4_2_Path)
    Private Const M4_3_2_J As String = NameOf(M4_3_2_J)
    Private Const M4_3_J As String = NameOf(M4_3_J)
    Private Const M4_3_Path As String = NameOf(M4_3_Path)
    Private Const M4_3_Path2 As String = NameOf(M4_3_Path2)
    Private Const M4a As String = NameOf(M4a)
    Private Const MBaseMPath As String = NameOf(MBaseMPath)
    Private Const MainClickNum As Integer = 0
    Private Const MainClickNumA As Integer = 0
    Private Const MaxError As Integer = 100
    Private Const Mbsp_1 As String = NameOf(Mbsp_1)
    Private Const Mbsp_2 As String = NameOf(Mbsp_2)
    ''' <summary>
    ''' Sets the last slotLines column scanned in the merge branch, so 64 columns are checked.
    ''' </summary>
    Private Const MergeMaxHighLevel As Integer = 63
    Private Const MergeProcName As String = NameOf(MergeProcName)
    Private Const MergeStart As String = NameOf(MergeStart)
    Private Const MergeStop As String = NameOf(MergeStop)
    Private Const MsgBoxErr As String = NameOf(MsgBoxErr)
    Private Const MultiDummyIcon As Integer = 0
    Private Const MultiDummyMsg As String = NameOf(MultiDummyMsg)
    Private Const MultiDummyMsgT As String = NameOf(MultiDummyMsgT)
    Private Const NoAdds As String = NameOf(NoAdds)
    Private Const NoAddsA As String = NameOf(NoAddsA)
    Private Const NotExistMsg As String = NameOf(NotExistMsg)
    Private Const NotTengFile As String = AppConstants.f3
    Private Const NowProcessError As String = NameOf(NowProcessError)
    Private Const NowProcessErrorA As String = NameOf(NowProcessErrorA)
    Private Const PlayAllMode As String = NameOf(PlayAllMode)
    Private Const ProcIdKey As String = NameOf(ProcIdKey)
    Private Const ProcKillKey As String = NameOf(ProcKillKey)
    Private Const ProcNameKey As String = NameOf(ProcNameKey)
    Private Const ProcessingType As String = NameOf(ProcessingType)
    Private Const ProcessingTypeA As String = NameOf(ProcessingTypeA)
    Private Const ReadFormat As String = NameOf(ReadFormat)
    Private Const RestingBtnT As String = NameOf(RestingBtnT)
    Private Const Sub_file As String = NameOf(Sub_file)
    Private Const SubsConfigKey As String = NameOf(SubsConfigKey)
    Private Const SubsConfigPath As String = NameOf(SubsConfigPath)
    Private Const Subs_1 As String = NameOf(Subs_1)
    Private Const TagJobject As String = NameOf(TagJobject)
    Private Const TagJobjectSub As String = NameOf(TagJobjectSub)
    Private Const TagPath As String = NameOf(TagPath)
    Private Const Tag_1_J As String = NameOf(Tag_1_J)
    Private Const Tag_2_J As String = NameOf(Tag_2_J)
    ''' <summary>
    ''' The H and M constants are the seconds in an hour (3600) and in a minute (60). They are used
    ''' in the range and progress arithmetic.
    ''' </summary>
    Private Const TimeUnitH As Integer = 3600
    Private Const TimeUnitH2 As Integer = 3600
    Private Const TimeUnitH3 As Integer = 3600
    Private Const TimeUnitM As Integer = 60
    Private Const TimeUnitM2 As Integer = 60
    Private Const TimeUnitM3 As Integer = 60
    Private Const U2Err As String = NameOf(U2Err)
    ''' <summary>
    ''' The leading "/" is needed because the name is appended directly to Application.StartupPath.
    ''' </summary>
    Private Const U2ErrReport As String = "/" & NameOf(U2ErrReport)
    Private Const U2ErrResult As String = NameOf(U2ErrResult)
    Private Const U2ErrTextPath As String = NameOf(U2ErrTextPath)
    Private Const UEErrOpen As String = NameOf(UEErrOpen)
    Private Const UndefinedError As String = NameOf(UndefinedError)
    Private Const UnknownAudioData As String = NameOf(UnknownAudioData)
    Private Const UnknownVideoData As String = NameOf(UnknownVideoData)
    Private Const UpdEnd As String = NameOf(UpdEnd)
    Private Const UpdEndDate As String = NameOf(UpdEndDate)
    Private Const UpdN As String = NameOf(UpdN)
    Private Const UpdNVersion As String = NameOf(UpdNVersion)
    ''' <summary>
    ''' UpdRead and UpdReadDate come from AppConstants and MessageTexts rather than from NameOf, so
    ''' those keys are shared with code outside this part of front.
    ''' </summary>
    Private Const UpdRead As String = AppConstants.Setting1
    Private Const UpdReadDate As String = MessageTexts.TermsAcceptedKey
    Private Const UpdStart As String = NameOf(UpdStart)
    Private Const UpdStartDate As String = NameOf(UpdStartDate)
    Private Const VideoKind As String = NameOf(VideoKind)
    Private Const VideoLoading As String = NameOf(VideoLoading)
    ''' <summary>
    ''' Sets the poll interval in milliseconds of DirGetWorker_DoWork. A larger value delays the
    ''' done state by up to that long after the process exits.
    ''' </summary>
    Private Const WaitBeMs As Integer = 500
    Private Const Wav As String = NameOf(Wav)
    Private Const XtagJ As String = NameOf(XtagJ)
    Private Const dirformat As String = NameOf(dirformat)
End Class
