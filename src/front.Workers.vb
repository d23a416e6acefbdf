' Two background-worker handlers each drive one download row, chosen by rowIndex, and share form
' state with the rest of the class: the FrontState row arrays, currentAddress, slotLines, slotUsed
' and downloadIds. The join handler runs a job's parts one after another through
' StartPartOrConversion. For each part it waits for the part's slotLines entry to become a process
' id and for that process to exit, while building a list text. It can then write that list into
' the folder, run a program from the startup path against it, and delete intermediate files. The
' watch handler waits for a file, fills the row's bar from a performance counter, then optionally
' converts the file, removes the source and moves it into the folder.
Imports System.IO
Imports System.Threading
Imports Newtonsoft.Json.Linq

Partial Public Class front
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Builds its result by side effect only: per-part processes, an optional merge output,
    ''' cleaned-up files, a freed slot and a finished row.
    ''' </summary>
    Private Sub JoinWorker_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs)
        ' This runs on a background worker, so every control is read and set through Invoke on the
        ' window's own thread.
        Dim part As Object
        Dim args As DownloadJob = e.Argument
        Dim source As String = args.Source
        Dim itemKey As String = args.ItemKey
        Dim rowIndex As Integer = args.RowIndex
        Dim settings As JObject = args.Settings
        Dim folder As String = args.Folder
        Dim fileName As String = args.FileName
        ' The slot selects the first dimension of slotLines and the entry of slotUsed that is
        ' released at the end; the watch handler reads the same field as a string tag instead.
        Dim slot As Integer = CInt(args.SlotOrTag)
        Dim partCount As Integer = args.PartCount
        Dim postProcess As Boolean = args.PostProcess
        ' listText grows by one entry per part that is actually started and is written to disk
        ' before the merge program runs.
        Dim listText As String = p.bvh
        Console.WriteLine(partCount)
        ' part is an Object, so CInt(part - 1) turns it into a zero-based column: part 1 reads
        ' slotLines(slot, 0), part 3 reads slotLines(slot, 2).
        For part = 1 To partCount
            If itemKey = currentAddress Then Invoke(Sub() ActionButton.Text = p.bvi)
            Invoke(Sub() FrontState.DownloadTitleLabels(rowIndex).Text = part & p.bvj & partCount & p.bvk)
            ' A matching state label stops any further parts from starting, but Exit For only
            ' leaves the loop, so the merge step, slot release and completion labels below still
            ' run.
            If Invoke(Function() FrontState.DownloadStateLabels(rowIndex).Text) = p.bvl Then
                MsgBox(p.aW)
                Invoke(Sub() ActionButton.Text = p.bW)
                Exit For
            End If
            ' A slot entry equal to p.cW skips this part entirely: no list entry is added and
            ' nothing is started.
            If slotLines(slot, CInt(part - 1)) = p.cW Then
            Else
                If settings.SelectToken(p.dW).SelectToken(p.eW).ToString = p.fW Then
                    listText = listText & p.gW & part & p.hW & p.iW
                Else
                    ' The stored setting is text holding an index into ResolutionComboBox, so a
                    ' stored "2" appends the third item's text after the part number.
                    listText = listText & p.jW & part & My.Forms.Sett.ResolutionComboBox.Items(CInt(settings.SelectToken(p.kW).SelectToken(p.lW).ToString)).ToString & p.mW & p.nW
                End If
                ' The final False marks this as a part download rather than the post-download
                ' conversion the watch handler requests with True.
                StartPartOrConversion(source, slotLines(slot, CInt(part - 1)), part, folder, rowIndex, slot, False)
                Try
                    ' Polls until StartPartOrConversion has put a numeric value in this slot cell;
                    ' any exception here is only logged and the code moves on to the process wait.
                    Do Until IsNumeric(slotLines(slot, CInt(part - 1)))
                        Application.DoEvents()
                        Thread.Sleep(p.oW)
                    Loop
                Catch ex As Exception
                    Console.WriteLine(p.pW)
                End Try
                Try
                    ' If the process has already exited or the id is invalid, GetProcessById
                    ' throws, the catch logs it, and the part is treated as finished.
                    Using partProcess As Process = Process.GetProcessById(slotLines(slot, CInt(part - 1)))
                        ' Waiting for exit keeps parts strictly sequential; the next part starts
                        ' only after this process ends.
                        Do Until partProcess.HasExited
                            Application.DoEvents()
                            Thread.Sleep(p.qW)
                            If itemKey = currentAddress Then Invoke(Sub() ActionButton.Text = p.rW)
                        Loop
                    End Using
                Catch ex As Exception
                    Console.WriteLine(p.sW)
                End Try
            End If
        Next
        ' A missing token converts to Nothing, which If treats as False, so the merge and clean-up
        ' are skipped.
        If CType(settings.SelectToken(p.tW).SelectToken(p.uW), Boolean?) Then
            Dim merger As Process = New Process()
            ' The list is written before the merger starts so the program can read it from its
            ' working directory, which is set to folder.
            File.WriteAllText(folder & p.vW, listText)
            merger.StartInfo.FileName = System.Windows.Forms.Application.StartupPath & p.wW
            If settings.SelectToken(p.xW).SelectToken(p.yW).ToString = p.zW Then
                ' The arguments follow the same setting as the list entries, so the output name
                ' matches the part names.
                merger.StartInfo.Arguments = p.AW & fileName & p.BW
            Else
                merger.StartInfo.Arguments = p.CW & fileName & My.Forms.Sett.ResolutionComboBox.Items(CInt(settings.SelectToken(p.DW).SelectToken(p.EW).ToString)).ToString & p.FW
            End If
            merger.StartInfo.WorkingDirectory = folder
            merger.StartInfo.CreateNoWindow = True
            merger.StartInfo.UseShellExecute = False
            merger.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
            merger.Start()
            Invoke(Sub() FrontState.DownloadTitleLabels(rowIndex).Text = p.GW)
            Try
                Do Until merger.HasExited
                    Application.DoEvents()
                    Thread.Sleep(p.HW)
                Loop
            Catch ex As Exception
            End Try
            merger.Dispose()
            Try
                ' The list file is deleted only after the merger has exited; a failed delete is
                ' ignored.
                My.Computer.FileSystem.DeleteFile(folder & p.IW)
            Catch ex As Exception
            End Try
            If CType(settings.SelectToken(p.JW).SelectToken(p.KW), Boolean?) Then
                For part = 1 To partCount
                    Try
                        ' Part file names mirror the list entries, so the same setting decides
                        ' whether the resolution text is included.
                        If settings.SelectToken(p.LW).SelectToken(p.MW).ToString = p.NW Then My.Computer.FileSystem.DeleteFile(folder & p.OW & part & p.PW) Else My.Computer.FileSystem.DeleteFile(folder & p.QW & part & My.Forms.Sett.ResolutionComboBox.Items(CInt(settings.SelectToken(p.RW).SelectToken(p.SW).ToString)).ToString)
                    Catch ex As Exception
                    End Try
                Next
            End If
        End If
        ' Frees the slot before the row is updated so another job can reuse it.
        slotUsed(slot) = 0
        Invoke(Sub()
                   FrontState.DownloadTitleLabels(rowIndex).Text = p.TW
                   FrontState.DownloadProgressBars(rowIndex).Value = FrontState.DownloadProgressBars(rowIndex).Maximum
                   FrontState.DownloadStateLabels(rowIndex).Text = p.UW
                   If itemKey = currentAddress Then
                       ProgressLabel.Text = p.VW
                       DownloadProgressBar.Value = DownloadProgressBar.Maximum
                       ActionButton.Text = p.WW
                   End If
               End Sub)
        ' The worker disposes its own FrontState entry from inside its DoWork.
        FrontState.DownloadWorkers(rowIndex).Dispose()

    End Sub

    ''' <summary>
    ''' Waits for a file in a settings-configured directory, tracks its progress, and then
    ''' post-processes and relocates it.
    ''' </summary>
    Private Sub WatchWorker_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs)
        Dim args As DownloadJob = e.Argument
        Dim source As String = args.Source
        Dim itemKey As String = args.ItemKey
        Dim rowIndex As Integer = args.RowIndex
        Dim settings As JObject = args.Settings
        Dim folder As String = args.Folder
        Dim fileName As String = args.FileName
        Dim tag As String = args.SlotOrTag
        Dim partCount As Integer = args.PartCount
        Dim postProcess As Boolean = args.PostProcess
        Dim waitCount As Integer = 0
        Do Until File.Exists(settings.SelectToken(p.bvm).SelectToken(p.bvn).ToString & p.bvo & fileName)
            waitCount = waitCount + 1
            ' After p.XW failed checks, spaced by p.ZW, it shows a message and returns without
            ' updating the row or disposing the worker.
            If waitCount > p.XW Then
                MsgBox(p.YW)
                Exit Sub
            End If
            Application.DoEvents()
            Thread.Sleep(p.ZW)
        Loop
        ' FileShare.ReadWrite lets another writer keep the file open; this handle stays open until
        ' reader.Close below.
        Dim stream As FileStream = New FileStream(settings.SelectToken(p.bvp).SelectToken(p.bvq).ToString & p.bvr & fileName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite, p.bvs, True)
        Dim reader As BinaryReader = New BinaryReader(stream)
        ' The counter is held as Object, so its values are read late-bound through CallByName.
        Dim counter As Object = New PerformanceCounter(p.bvt, p.bvu, p.bvv, True)
        Do
            Try
                ' The scaled value is checked against DownloadProgressBar.Maximum, not the row bar's own maximum.
                ' Reaching it pins the row at its maximum, which ends the loop.
                If CallByName(counter, p.aX, CallType.Get) / p.bX < DownloadProgressBar.Maximum Then
                    ' The sample is divided and rounded by CInt, so a reading of 5000 with a
                    ' divisor of 10 sets the bar to 500; a value beyond the row bar's own maximum
                    ' throws and falls into the catch.
                    Invoke(Sub() FrontState.DownloadProgressBars(rowIndex).Value = CInt(CallByName(counter, p.cX, CallType.Get) / p.dX))
                    If itemKey = currentAddress Then Invoke(Sub() DownloadProgressBar.Value = FrontState.DownloadProgressBars(rowIndex).Value)
                Else
                    Invoke(Sub() FrontState.DownloadProgressBars(rowIndex).Value = FrontState.DownloadProgressBars(rowIndex).Maximum)
                    If itemKey = currentAddress Then Invoke(Sub() DownloadProgressBar.Value = DownloadProgressBar.Maximum)
                End If
                If FrontState.DownloadProgressBars(rowIndex).Value = FrontState.DownloadProgressBars(rowIndex).Maximum Then
                    Invoke(Sub()
                               ActionButton.Text = p.eX
                               FrontState.DownloadStateLabels(rowIndex).Text = p.fX
                           End Sub)
                    Exit Do
                End If
            Catch ex As Exception
                Console.WriteLine(p.gX)
                Invoke(Sub()
                           If itemKey = currentAddress Then DownloadProgressBar.Value = DownloadProgressBar.Maximum
                           FrontState.DownloadProgressBars(rowIndex).Value = FrontState.DownloadProgressBars(rowIndex).Maximum
                           ActionButton.Text = p.hX
                           FrontState.DownloadStateLabels(rowIndex).Text = p.iX
                       End Sub)
                Exit Do
            End Try
            Application.DoEvents()
            Thread.Sleep(p.jX)
        Loop
        Console.WriteLine(p.kX)
        counter.Dispose()
        reader.Close()
        ProcessInput(downloadIds(rowIndex), 0)
        Dim info As FileInfo = New FileInfo(settings.SelectToken(p.lX).SelectToken(p.mX).ToString & p.nX & fileName)
        Try
            If postProcess Then
                ' The conversion target is the sanitized tag prefixed to fileName inside folder,
                ' with slot 0 and True as the conversion flag.
                StartPartOrConversion(DownloadService.SanitizeFileName(tag) & fileName, folder & p.oX & fileName, 0, folder, rowIndex, 0, True)
                Dim outputWait As Integer = 0
                ' Either of two output names ends the wait, as does exceeding p.qX polls; deletion
                ' follows in every case.
                Do Until File.Exists(folder & p.sX & DownloadService.SanitizeFileName(tag) & fileName)
                    outputWait = outputWait + 1
                    If File.Exists(folder & p.pX & DownloadService.SanitizeFileName(tag) & fileName) Then Exit Do
                    If outputWait > p.qX Then Exit Do
                    Application.DoEvents()
                    Thread.Sleep(p.rX)
                Loop
                Dim deleteTries As Integer = 0
                ' Not applies after the comparison, so the loop runs while the source file still
                ' exists, for at most p.tX attempts; a failed delete ends early if the file has
                ' already disappeared.
                Do Until Not File.Exists(settings.SelectToken(p.BX).SelectToken(p.CX).ToString & p.DX & fileName) = True
                    deleteTries = deleteTries + 1
                    If deleteTries > p.tX Then Exit Do
                    Try
                        My.Computer.FileSystem.DeleteFile(settings.SelectToken(p.uX).SelectToken(p.vX).ToString & p.wX & fileName)
                    Catch ex As Exception
                        If Not File.Exists(settings.SelectToken(p.xX).SelectToken(p.yX).ToString & p.zX & fileName) = True Then Exit Do
                    End Try
                    Application.DoEvents()
                    Thread.Sleep(p.AX)
                Loop
            End If
        Catch ex As Exception
            Console.WriteLine(p.EX)
        End Try
        Try
            Dim moveTries As Integer = 0
            ' If post-processing removed the source, this loop exits immediately and nothing is
            ' moved; otherwise MoveFile is retried up to p.FX times, with its errors ignored.
            Do Until Not File.Exists(settings.SelectToken(p.LX).SelectToken(p.MX).ToString & p.NX & fileName) = True
                moveTries = moveTries + 1
                If moveTries > p.FX Then Exit Do
                Try
                    My.Computer.FileSystem.MoveFile(settings.SelectToken(p.GX).SelectToken(p.HX).ToString & p.IX & fileName, folder & p.JX & DownloadService.SanitizeFileName(tag) & fileName)
                Catch ex As Exception
                End Try
                Application.DoEvents()
                Thread.Sleep(p.KX)
            Loop
        Catch ex As Exception
            Console.WriteLine(p.OX)
        End Try
        Invoke(Sub()
                   ' Unlike the join handler, ProgressLabel is updated even when this row is not
                   ' the item at currentAddress.
                   ProgressLabel.Text = p.PX
                   FrontState.DownloadTitleLabels(rowIndex).Text = p.QX
                   FrontState.DownloadProgressBars(rowIndex).Value = FrontState.DownloadProgressBars(rowIndex).Maximum
                   FrontState.DownloadStateLabels(rowIndex).Text = p.RX
                   If itemKey = currentAddress Then
                       DownloadProgressBar.Value = DownloadProgressBar.Maximum
                       ActionButton.Text = p.SX
                   End If
               End Sub)
        FrontState.DownloadWorkers(rowIndex).Dispose()
    End Sub
End Class
