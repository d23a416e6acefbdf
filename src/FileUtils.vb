' Reads and parses the application's JSON settings, creates directories, writes files and copies
' folder trees, turning I/O failures into logged events, message boxes or a process shutdown.
' LoadConfig keeps the last successfully read text in a module field so that a later read failure
' can reuse it. EnsureDirectory and TryWriteFile share one pattern: they try the operation, sort
' any exception by HResult or by substrings of its message, and record an event through
' DownloadService. They show a dialog only when showMessage is set or a per-method count of silent
' failures passes its limit. TryWriteFile calls EnsureDirectory for a missing parent folder, so a
' directory failure is handled there and the write is still attempted afterwards.
Imports System.IO
Imports System.Threading
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Module FileUtils
    ''' <summary>
    ''' Holds the most recent config text that LoadConfig read successfully. Its starting value and
    ''' the value tested in LoadConfig's catch decide whether a failed read may fall back to it.
    ''' </summary>
    Dim cachedConfigText As String = MessageTexts.Zn2
    ''' <summary>
    ''' Counts EnsureDirectory failures that happened with showMessage off. Integer = Nothing makes
    ''' it start at 0, and nothing in this module resets it, so it keeps growing across calls for
    ''' the life of the process.
    ''' </summary>
    Dim directoryErrorCount As Integer = Nothing
    ''' <summary>
    ''' Counts silent TryWriteFile failures separately from directoryErrorCount, with the same start
    ''' at 0 and the same lack of reset.
    ''' </summary>
    Dim writeErrorCount As Integer = Nothing
    ''' <summary>
    ''' Either returns parsed settings or does not return at all: a read failure falls back to the
    ''' cached text or ends the process, and a parse failure always ends it.
    ''' </summary>
    Function LoadConfig() As JObject
        Dim configText As String
        Try
            configText = System.IO.File.ReadAllText(Application.StartupPath + AppConstants.f3)
            ' The cache is refreshed only after a complete read, so a later failure reuses the
            ' last text that was read in full.
            cachedConfigText = configText
        Catch ex As Exception
            ' While the cache still holds this value, a read failure is fatal: the event is
            ' recorded, a message is shown, Closeinfo is shown modally and End stops the process.
            If cachedConfigText = MessageTexts.eqo Then
                DownloadService.RecordEventAsync(MessageTexts.eqp, MessageTexts.eqq, False, MessageTexts.eqr)
                MsgBox(MessageTexts.eqs)
                ' Visible is cleared first because WinForms throws if ShowDialog is called on a
                ' form that is already visible.
                My.Forms.Closeinfo.Visible = False
                My.Forms.Closeinfo.ShowDialog()
                End
            Else
                DownloadService.RecordEventAsync(MessageTexts.eqt, MessageTexts.equ, False, MessageTexts.eqv)
                ' Otherwise the earlier text is parsed instead, so a passing read failure still
                ' yields settings.
                configText = cachedConfigText
            End If
        End Try
        Dim config As JObject
        Try
            ' A parse failure is fatal even when the text came from the cache.
            config = JObject.Parse(configText)
        Catch ex As Exception
            DownloadService.RecordEventAsync(MessageTexts.eqw, MessageTexts.eqx, False, MessageTexts.ao2)
            MsgBox(MessageTexts.bo2)
            My.Forms.Closeinfo.Visible = False
            My.Forms.Closeinfo.ShowDialog()
            End
        End Try
        Return config
    End Function

    ''' <summary>
    ''' Extension method, so callers may write somePath.EnsureDirectory(). reportUnknown reaches
    ''' RecordEventAsync only for unclassified exceptions; every other event here passes False.
    ''' </summary>
    <Runtime.CompilerServices.Extension()>
    Public Sub EnsureDirectory(ByVal path As String, Optional ByVal showMessage As Boolean = True, Optional ByVal reportUnknown As Boolean = True)
        Dim methodName As String = MessageTexts.co2
        Try
            Dim attempt As Object

            ' Relative input is resolved against the current directory, so logs and messages show
            ' the absolute path. GetFullPath can itself throw on invalid input, and that lands in
            ' the catch below.
            path = System.IO.Path.GetFullPath(path)
            System.IO.Directory.CreateDirectory(path)
            ' If the folder is not yet visible, Exists is polled do2 + 1 times, because For 0 To n
            ' is inclusive, sleeping eo2 milliseconds between checks. With a limit of 4, for
            ' example, that is five checks. Success at any check exits without logging.
            If System.IO.Directory.Exists(path) = False Then
                For attempt = 0 To MessageTexts.do2 Step 1
                    If System.IO.Directory.Exists(path) = True Then
                        Exit Sub
                    Else
                        System.Threading.Thread.Sleep(MessageTexts.eo2)
                    End If
                Next
                ' After the polls, one more CreateDirectory is tried and an event is recorded
                ' without a further Exists check.
                If System.IO.Directory.Exists(path) = False Then
                    System.IO.Directory.CreateDirectory(path)
                    DownloadService.RecordEventAsync(methodName, MessageTexts.fo2 + path, False, MessageTexts.go2)
                    Exit Sub
                End If
            End If
            ' Reached when the folder existed right after the first CreateDirectory, or when it
            ' appeared only after the last poll's sleep. Both cases record an event.
            DownloadService.RecordEventAsync(methodName, MessageTexts.ho2 + path, False, MessageTexts.io2)


        Catch ex As Exception
            DownloadService.RecordEventAsync(methodName, MessageTexts.jo2 + path + MessageTexts.ko2 + ex.Message, False, MessageTexts.lo2)
            ' Silent calls still count. Once more than mo2 have failed, this call and every later
            ' silent call show their messages, because the counter only grows.
            If showMessage = False Then
                directoryErrorCount = directoryErrorCount + 1
                If directoryErrorCount > MessageTexts.mo2 Then
                    DownloadService.RecordEventAsync(methodName, MessageTexts.no2, False, MessageTexts.oo2)
                    showMessage = True
                End If
            End If
            ' Branches are tested in order and the first match wins, so a message containing
            ' several of these substrings is handled by the earliest branch. InStr matching
            ' depends on the wording of ex.Message, which .NET localizes.
            If InStr(ex.Message, MessageTexts.po2) <> 0 Then
                DownloadService.RecordEventAsync(methodName, MessageTexts.qo2 + path, False, MessageTexts.ro2)
                If showMessage = True Then
                    MsgBox(MessageTexts.so2)
                End If
            ElseIf ex.HResult = MessageTexts.to2 Then
                ' This HResult is handled unconditionally: the shared flag is set, the message box
                ' ignores showMessage, and ForceExit closes the application through the front
                ' form.
                RuntimeState.FatalIoError = True
                DownloadService.RecordEventAsync(methodName, MessageTexts.uo2, False, MessageTexts.vo2)
                MsgBox(MessageTexts.wo2, MessageTexts.xo2, MessageTexts.yo2)
                DownloadService.ForceExit(My.Forms.front)
            ElseIf InStr(ex.Message, MessageTexts.zo2) <> 0 Then
                DownloadService.RecordEventAsync(methodName, MessageTexts.Ao2, False, MessageTexts.Bo2)
                If showMessage = True Then
                    MsgBox(MessageTexts.Co2, MessageTexts.Do2, MessageTexts.Eo2)
                End If
                ' ForceExit runs even when showMessage suppressed the dialog, so this case always
                ' ends the application.
                DownloadService.ForceExit(My.Forms.front)
            ElseIf InStr(ex.Message, MessageTexts.Fo2) <> 0 Then
                DownloadService.RecordEventAsync(methodName, MessageTexts.Go2, False, MessageTexts.Ho2)
                If showMessage = True Then
                    MsgBox(MessageTexts.Io2, MessageTexts.Jo2, MessageTexts.Ko2)
                    ' OpenLink runs only together with the dialog, so a silent call opens nothing.
                    DownloadService.OpenLink(MessageTexts.Lo2)
                End If
            ElseIf InStr(ex.Message, MessageTexts.Mo2) <> 0 OrElse (InStr(ex.Message, MessageTexts.No2) <> 0 AndAlso InStr(ex.Message, MessageTexts.Oo2) <> 0) Then
                DownloadService.RecordEventAsync(methodName, MessageTexts.Po2, False, MessageTexts.Qo2)
                If showMessage = True Then
                    MsgBox(MessageTexts.Ro2 + path + MessageTexts.So2, MessageTexts.To2, MessageTexts.Uo2)
                End If
            ElseIf InStr(ex.Message, MessageTexts.Vo2) <> 0 Then
                DownloadService.RecordEventAsync(methodName, MessageTexts.Wo2, False, MessageTexts.Xo2)
                If showMessage = True Then
                    MsgBox(MessageTexts.Yo2 + path)
                End If
            ElseIf InStr(ex.Message, MessageTexts.Zo2) <> 0 Then
                DownloadService.RecordEventAsync(methodName, MessageTexts.eqy, False, MessageTexts.eqz)
                If showMessage = True Then
                    ' The third MsgBox argument is the title, so the dialog is titled with
                    ' methodName.
                    MsgBox(MessageTexts.era, MessageTexts.erb, methodName)
                End If
            ElseIf InStr(ex.Message, MessageTexts.erc) <> 0 Then
                DownloadService.RecordEventAsync(methodName, MessageTexts.erd, False, MessageTexts.ere)
                If showMessage = True Then
                    MsgBox(MessageTexts.erf + path)
                End If
            ElseIf InStr(ex.Message, MessageTexts.erg) <> 0 Then
                DownloadService.RecordEventAsync(methodName, MessageTexts.erh, False, MessageTexts.ap2)
                If showMessage = True Then
                    MsgBox(path + MessageTexts.bp2, MessageTexts.cp2, MessageTexts.dp2)
                    DownloadService.OpenLink(MessageTexts.ep2)
                End If
            ElseIf InStr(ex.Message, MessageTexts.fp2) <> 0 Then
                DownloadService.RecordEventAsync(methodName, MessageTexts.gp2, False, MessageTexts.hp2)
                If showMessage = True Then
                    MsgBox(MessageTexts.ip2, MessageTexts.jp2, MessageTexts.kp2)
                End If
            ElseIf InStr(ex.Message, MessageTexts.lp2) <> 0 Then
                DownloadService.RecordEventAsync(methodName, MessageTexts.mp2, False, MessageTexts.np2)
                If showMessage = True Then
                    MsgBox(ex.Message, MessageTexts.op2, MessageTexts.pp2)
                End If
            ElseIf InStr(ex.Message, MessageTexts.qp2) <> 0 OrElse InStr(ex.Message, MessageTexts.rp2) <> 0 OrElse (InStr(ex.Message, MessageTexts.sp2) <> 0 AndAlso InStr(ex.Message, MessageTexts.tp2) <> 0) Then
                DownloadService.RecordEventAsync(methodName, MessageTexts.up2, False, MessageTexts.vp2)
                If showMessage = True Then
                    MsgBox(ex.Message + MessageTexts.wp2)
                End If
            ElseIf ex.HResult = MessageTexts.xp2 OrElse ex.HResult = MessageTexts.yp2 OrElse ex.HResult = MessageTexts.zp2 OrElse ex.HResult = MessageTexts.Ap2 OrElse ex.HResult = MessageTexts.Bp2 OrElse ex.HResult = MessageTexts.Cp2 OrElse ex.HResult = MessageTexts.Dp2 OrElse (ex.HResult >= MessageTexts.Ep2 AndAlso ex.HResult <= MessageTexts.Fp2) Then
                ' Matches several specific HResults plus the inclusive range Ep2 to Fp2. The log
                ' formats the message, HResult and path into placeholders 0, 1 and 2.
                DownloadService.RecordEventAsync(methodName, String.Format(MessageTexts.Gp2, ex.Message, ex.HResult, path), False, MessageTexts.Hp2)
                If showMessage = True Then
                    ' ex.Message is passed twice, as arguments 0 and 4, so the template may place
                    ' it twice. The title is formatted separately with the path.
                    MsgBox(String.Format(MessageTexts.Ip2, ex.Message, MessageTexts.Jp2, MessageTexts.Kp2, MessageTexts.Lp2, ex.Message), MessageTexts.Mp2, String.Format(MessageTexts.Np2, path))
                End If


            Else
                ' Unclassified exceptions are serialized whole with JObject.FromObject, together
                ' with the path and the current showMessage value, so the log shows whether the
                ' dialog was suppressed.
                DownloadService.RecordEventAsync(methodName, AppConstants.j2, reportUnknown, path + MessageTexts.Op2 + CStr(showMessage) + MessageTexts.Pp2 + Newtonsoft.Json.Linq.JObject.FromObject(ex).ToString(Formatting.None))
                If showMessage = True Then
                    MsgBox(ex.Message + MessageTexts.Qp2, MessageTexts.Rp2, MessageTexts.Sp2)
                End If
            End If
            ' Once silent failures pass this limit, Closeinfo is shown modally and End stops the
            ' process. Close and ShowDialog each swallow their own errors, so End runs even if the
            ' dialog cannot open.
            If directoryErrorCount > MessageTexts.Tp2 Then
                My.Forms.Closeinfo.Visible = False
                Try
                    ' Close disposes a modeless instance, so the My.Forms default instance used by
                    ' the ShowDialog below is a fresh one.
                    My.Forms.Closeinfo.Close()
                Catch ex2 As Exception
                End Try
                Try
                    My.Forms.Closeinfo.ShowDialog()
                Catch ex2 As Exception
                End Try
                End


            End If
        End Try
    End Sub

    ''' <summary>
    ''' Async Sub: control returns to the caller at the first Await, and callers can neither await
    ''' completion nor observe failures.
    ''' </summary>
    Async Sub WriteTextWithTimeout(ByVal filePath As String, ByVal content As String, Optional ByVal append As Boolean = False)
        ' A path equal to Gr2 is ignored, with no write and no log.
        If filePath = MessageTexts.Gr2 Then
            Exit Sub
        End If
        Try
            ' The write runs on the thread pool and swallows its own errors, so the outer catch
            ' sees only failures in setting up the tasks, not I/O errors.
            Dim writeTask As Task = Task.Run(
                Sub()
                    Try
                        ' Fr2 is appended to every write. append chooses between adding to the
                        ' file and replacing its content.
                        My.Computer.FileSystem.WriteAllText(filePath, content + MessageTexts.Fr2, append)
                    Catch ex As Exception
                    End Try
                End Sub)
            Dim cancelSource As New CancellationTokenSource()
            Dim delayTask As Task = Task.Delay(MessageTexts.Hr2, cancelSource.Token)
            ' WhenAny returns when either task finishes. On a timeout only the wait ends; the
            ' write keeps running in the background.
            Await Task.WhenAny(writeTask, delayTask)
            If writeTask.IsCompleted Then
                ' Cancelling after a completed write stops the pending delay timer early.
                cancelSource.Cancel()
            End If
        Catch ex As Exception
            DownloadService.RecordEventAsync(MessageTexts.Ir2, Newtonsoft.Json.Linq.JObject.FromObject(ex).ToString(Formatting.None), False, MessageTexts.Jr2)
        End Try
    End Sub
    ''' <summary>
    ''' The writer is used from a thread-pool thread. Because the lambda has no Try, an exception
    ''' from WriteLine faults writeTask, where nothing observes it, and the outer catch never
    ''' receives it.
    ''' </summary>
    Async Sub WriteLineWithTimeout(ByVal writer As System.IO.TextWriter, ByVal line As String, Optional ByVal append As Boolean = False)
        Try
            Dim writeTask As Task = Task.Run(
                Sub()
                    writer.WriteLine(line)
                End Sub)
            Dim cancelSource As New CancellationTokenSource()
            ' Uses its own timeout value, Mr2, which is separate from the Hr2 used for file
            ' writes.
            Dim delayTask As Task = Task.Delay(MessageTexts.Mr2, cancelSource.Token)
            Await Task.WhenAny(writeTask, delayTask)
            If writeTask.IsCompleted Then
                cancelSource.Cancel()
            End If
        Catch ex As Exception
            DownloadService.RecordEventAsync(MessageTexts.Nr2, Newtonsoft.Json.Linq.JObject.FromObject(ex).ToString(Formatting.None), False, MessageTexts.Or2)
        End Try
    End Sub

    <Runtime.CompilerServices.Extension()>
    Function TryWriteFile(ByVal filePath As String, ByVal content As String, Optional ByVal showMessage As Boolean = True) As Boolean
        Dim methodName As String = MessageTexts.Up2
        Try
            ' A missing parent folder is created through EnsureDirectory with its default
            ' showMessage of True, so that call can show its own dialog even when this call is
            ' silent.
            Dim directoryName As String = System.IO.Path.GetDirectoryName(filePath)
            If System.IO.Directory.Exists(directoryName) = False Then
                EnsureDirectory(directoryName)
            End If
            ' WriteAllText replaces any existing content and writes UTF-8 without a byte order
            ' mark.
            System.IO.File.WriteAllText(filePath, content)
            Return True
        Catch ex As Exception
            ' Same escalation as in EnsureDirectory, but counted in writeErrorCount against the
            ' limit Vp2.
            If showMessage = False Then
                writeErrorCount = writeErrorCount + 1
                If writeErrorCount > MessageTexts.Vp2 Then
                    DownloadService.RecordEventAsync(methodName, MessageTexts.Wp2, False, MessageTexts.Xp2)
                    showMessage = True
                End If
            End If
            ' Always fatal, whatever showMessage says: the flag is set, the dialog is shown and
            ' ForceExit runs.
            If ex.HResult = MessageTexts.Yp2 Then
                RuntimeState.FatalIoError = True
                DownloadService.RecordEventAsync(methodName, MessageTexts.Zp2, False, MessageTexts.eri)
                MsgBox(MessageTexts.erj, MessageTexts.erk, MessageTexts.erl)
                DownloadService.ForceExit(My.Forms.front)
            ElseIf InStr(ex.Message, MessageTexts.erm) <> 0 Then
                DownloadService.RecordEventAsync(methodName, MessageTexts.ern, False, MessageTexts.ero)
                If showMessage = True Then
                    MsgBox(MessageTexts.erp)
                End If
            ElseIf InStr(ex.Message, MessageTexts.erq) <> 0 OrElse (InStr(ex.Message, MessageTexts.err) <> 0 AndAlso InStr(ex.Message, MessageTexts.aq2) <> 0) Then
                DownloadService.RecordEventAsync(methodName, MessageTexts.bq2, False, MessageTexts.cq2)
                If showMessage = True Then
                    MsgBox(MessageTexts.dq2 + filePath + MessageTexts.eq2, MessageTexts.fq2, MessageTexts.gq2)
                End If
            ElseIf InStr(ex.Message, MessageTexts.hq2) <> 0 Then
                DownloadService.RecordEventAsync(methodName, MessageTexts.iq2, False, MessageTexts.jq2)
                If showMessage = True Then
                    MsgBox(MessageTexts.kq2 + filePath)
                End If
            ElseIf InStr(ex.Message, MessageTexts.lq2) <> 0 Then
                DownloadService.RecordEventAsync(methodName, MessageTexts.mq2, False, MessageTexts.nq2)
                If showMessage = True Then
                    MsgBox(MessageTexts.oq2)
                End If
            ElseIf InStr(ex.Message, MessageTexts.pq2) <> 0 Then
                DownloadService.RecordEventAsync(methodName, MessageTexts.qq2, False, MessageTexts.rq2)
                If showMessage = True Then
                    MsgBox(MessageTexts.sq2, MessageTexts.tq2, MessageTexts.uq2)
                End If
                ' ForceExit runs even when the dialog was suppressed.
                DownloadService.ForceExit(My.Forms.front)
            ElseIf InStr(ex.Message, MessageTexts.vq2) <> 0 Then
                DownloadService.RecordEventAsync(methodName, MessageTexts.wq2, False, MessageTexts.xq2)
                If showMessage = True Then
                    MsgBox(MessageTexts.yq2)
                End If
            ElseIf InStr(ex.Message, MessageTexts.zq2) <> 0 Then
                DownloadService.RecordEventAsync(methodName, MessageTexts.Aq2, False, MessageTexts.Bq2)
                If showMessage = True Then
                    MsgBox(MessageTexts.Cq2, MessageTexts.Dq2, methodName)
                End If
            ElseIf InStr(ex.Message, MessageTexts.Eq2) <> 0 Then
                DownloadService.RecordEventAsync(methodName, MessageTexts.Fq2, False, MessageTexts.Gq2)
                If showMessage = True Then
                    MsgBox(MessageTexts.Hq2)
                End If
            ElseIf InStr(ex.Message, MessageTexts.Iq2) <> 0 Then
                DownloadService.RecordEventAsync(methodName, MessageTexts.Jq2, False, MessageTexts.Kq2)
                If showMessage = True Then
                    MsgBox(MessageTexts.Lq2, MessageTexts.Mq2, MessageTexts.Nq2)
                    ' The link opens only when the dialog is shown.
                    DownloadService.OpenLink(MessageTexts.Oq2)
                End If
            ElseIf InStr(ex.Message, MessageTexts.Pq2) <> 0 OrElse (InStr(ex.Message, MessageTexts.Qq2) <> 0 AndAlso InStr(ex.Message, MessageTexts.Rq2) <> 0) Then
                ' This branch only records the event and never shows a dialog, even when
                ' showMessage is True.
                DownloadService.RecordEventAsync(methodName, MessageTexts.Sq2, False, MessageTexts.Tq2)
            ElseIf InStr(ex.Message, MessageTexts.Uq2) <> 0 Then
                DownloadService.RecordEventAsync(methodName, MessageTexts.Vq2, False, MessageTexts.Wq2)
                If showMessage = True Then
                    MsgBox(MessageTexts.Xq2 + filePath)
                End If
            ElseIf InStr(ex.Message, MessageTexts.Yq2) <> 0 Then
                DownloadService.RecordEventAsync(methodName, MessageTexts.Zq2, False, MessageTexts.ers)
                If showMessage = True Then
                    MsgBox(filePath + MessageTexts.ert, MessageTexts.eru, MessageTexts.erv)
                    DownloadService.OpenLink(MessageTexts.erw)
                End If
            ElseIf InStr(ex.Message, MessageTexts.erx) <> 0 Then
                DownloadService.RecordEventAsync(methodName, MessageTexts.ery, False, MessageTexts.erz)
                If showMessage = True Then
                    MsgBox(MessageTexts.esa, MessageTexts.esb, MessageTexts.ar2)
                End If
            ElseIf InStr(ex.Message, MessageTexts.br2) <> 0 Then
                DownloadService.RecordEventAsync(methodName, MessageTexts.cr2, False, MessageTexts.dr2)
                If showMessage = True Then
                    MsgBox(MessageTexts.er2, MessageTexts.fr2, MessageTexts.gr2)
                End If
            ElseIf InStr(ex.Message, MessageTexts.hr2) <> 0 Then
                DownloadService.RecordEventAsync(methodName, MessageTexts.ir2, False, MessageTexts.jr2)
                If showMessage = True Then
                    MsgBox(MessageTexts.kr2, MessageTexts.lr2, MessageTexts.mr2)
                End If
            ElseIf InStr(ex.Message, MessageTexts.nr2) <> 0 Then
                DownloadService.RecordEventAsync(methodName, MessageTexts.or2, False, MessageTexts.pr2)
                If showMessage = True Then
                    MsgBox(MessageTexts.qr2, MessageTexts.rr2, MessageTexts.sr2)
                End If
            ElseIf InStr(ex.Message, MessageTexts.tr2) <> 0 Then
                DownloadService.RecordEventAsync(methodName, MessageTexts.ur2, False, MessageTexts.vr2)
                If showMessage = True Then
                    MsgBox(MessageTexts.wr2, MessageTexts.xr2, MessageTexts.yr2)
                End If


            Else
                ' The third RecordEventAsync argument is always True here, while EnsureDirectory
                ' passes its reportUnknown parameter.
                DownloadService.RecordEventAsync(methodName, AppConstants.j2, True, filePath + MessageTexts.zr2 + CStr(showMessage) + MessageTexts.Ar2 + Newtonsoft.Json.Linq.JObject.FromObject(ex).ToString(Formatting.None))
                If showMessage = True Then
                    MsgBox(ex.Message + MessageTexts.Br2, MessageTexts.Cr2, MessageTexts.Dr2)
                End If
            End If
            ' After too many silent failures, Closeinfo is shown modally and End terminates the
            ' process, so the Return below is never reached.
            If writeErrorCount > MessageTexts.Er2 Then
                ' Unlike EnsureDirectory, Closeinfo is not hidden or closed first and ShowDialog
                ' is not wrapped in a Try, so an exception from ShowDialog would skip End and
                ' leave this catch.
                My.Forms.Closeinfo.ShowDialog()
                End
            End If
            ' False is what callers see for every handled failure that did not end the process.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Copies a whole tree, overwriting files that have the same name and leaving any extra files
    ''' already in the target in place. No exception is caught, so the first failure stops the copy
    ''' partway.
    ''' </summary>
    Sub CopyDirectory(sourcePath As String, targetPath As String)
        Dim sourceDir As New DirectoryInfo(sourcePath)
        Dim targetDir As New DirectoryInfo(targetPath)
        CopyDirectoryContents(sourceDir, targetDir)
    End Sub
    Private Sub CopyDirectoryContents(source As DirectoryInfo, target As DirectoryInfo)
        ' CreateDirectory does nothing when the folder already exists, so copying onto an existing
        ' tree merges into it.
        Directory.CreateDirectory(target.FullName)
        For Each file As FileInfo In source.GetFiles()
            ' Overwrite is True, so existing files are replaced; a read-only target file still
            ' makes CopyTo throw.
            file.CopyTo(Path.Combine(target.FullName, file.Name), True)
        Next
        For Each subDir As DirectoryInfo In source.GetDirectories()
            ' The target must not lie inside the source. It is created before GetDirectories runs,
            ' so it would be listed and copied into itself again at each level.
            Dim targetSubDir As DirectoryInfo = target.CreateSubdirectory(subDir.Name)
            CopyDirectoryContents(subDir, targetSubDir)
        Next
    End Sub

End Module
