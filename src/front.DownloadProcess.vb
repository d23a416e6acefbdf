Imports System.IO
Imports System.Threading
Imports Newtonsoft.Json.Linq

Partial Public Class front
    Inherits System.Windows.Forms.Form

    Private Async Sub StartDownloadProcess(itemName As String, sourceUrl As String, extraOption As String)
        Dim downloader = New Process
        downloader.StartInfo.FileName = Application.StartupPath & Global.p.Qd1

        Dim selectedName As String = currentAddress

        DownloadProgressBar().Value = 0

        Dim settings As JObject = JObject.Parse(File.ReadAllText(Application.StartupPath & Global.p.Rd1))

        If CDbl(settings.SelectToken(Global.p.Sd1).SelectToken(Global.p.Td1).ToString()) = Global.p.Ud1 Then
            downloader.StartInfo.Arguments = Global.p.Wd1 & sourceUrl & Global.p.Xd1 & FrontState.UserAgent & Global.p.Yd1 & extraOption & Global.p.Zd1 & settings.SelectToken(Global.p.cca).SelectToken(Global.p.ccb).ToString() & Global.p.ccc & itemName & Now.ToString(Global.p.ccf) & Global.p.cch
        Else
            downloader.StartInfo.Arguments = Global.p.ccj & sourceUrl & Global.p.ae1 & FrontState.UserAgent & Global.p.be1 & extraOption & Global.p.ce1 & settings.SelectToken(Global.p.de1).SelectToken(Global.p.ee1).ToString() & Global.p.fe1 & itemName & Now.ToString(Global.p.ie1) & My.Forms.Sett.ResolutionComboBox.Items(CInt(settings.SelectToken(Global.p.ke1).SelectToken(Global.p.le1).ToString())).ToString() & Global.p.ne1
        End If

        Console.WriteLine(downloader.StartInfo.Arguments)

        downloader.StartInfo.CreateNoWindow = True
        downloader.StartInfo.UseShellExecute = False
        downloader.StartInfo.RedirectStandardError = True
        downloader.StartInfo.RedirectStandardOutput = True
        downloader.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
        Dim processCount As Integer = Process.GetProcessesByName(Global.p.oe1).Count
        downloader.Start()
        ' Only standard error is read; standard output is drained unread.
        downloader.StandardOutput.BaseStream.CopyToAsync(Stream.Null)
        Dim reader = New StreamReader(downloader.StandardError.BaseStream)
        Dim durationFound As Boolean = False
        Dim startCount As Integer = processCount
        Dim attempts As Integer = 0
        While processCount < startCount + 1
            processCount = Process.GetProcessesByName(Global.p.pe1).Count
            Application.DoEvents()

            If processCount = startCount + 1 Then
                Exit While
            Else
                Thread.Sleep(Global.p.qe1_)
            End If
            If processCount = startCount + 1 Then
                Exit While
            Else
                Thread.Sleep(Global.p.re1)
            End If
            If processCount = startCount + 1 Then
                Exit While
            Else
                Thread.Sleep(Global.p.se1)
            End If
            If processCount = startCount + 1 Then
                Exit While
            Else
                Thread.Sleep(Global.p.te1)
            End If
            If processCount = startCount + 1 Then
                Exit While
            Else
                Thread.Sleep(Global.p.ue1)
            End If
            attempts += 1

            If attempts > Global.p.ve1 Then

                Exit While
            End If
        End While
        If processCount = startCount + 1 Then

            AddDownload(FrontState.DownloadCount, itemName, downloader.Id, Global.p.we1)
            Dim rowIndex As Integer = FrontState.DownloadCount - 1
            If RangePanel().Visible = False Then
                FrontState.DownloadButtons(rowIndex).Enabled = False
            End If
            FrontState.DownloadTitleLabels(rowIndex).Text = Global.p.xe1
            Dim line As String = Global.p.ye1

            While Not downloader.HasExited

                line = Await reader.ReadLineAsync()

                If Not durationFound Then
                    If InStr(line, Global.p.ze1) <> 0 Then
                        ' A duration that is no time (a live stream's) fails here, and a later
                        ' line is still tried.
                        Try
                            Dim parts As Object() = Mid(line, InStr(line, Global.p.Ae1) + Global.p.Be1, 8).Split(ChrW(Global.p.Ce1))
                            FrontState.DownloadProgressBars(rowIndex).Maximum = (Global.p.De1 * parts(0)) + (CInt(Global.p.Ee1) * parts(1)) + parts(2)

                            DownloadProgressBar().Maximum = FrontState.DownloadProgressBars(rowIndex).Maximum
                            durationFound = True
                        Catch ex As Exception
                        End Try
                    End If
                Else
                    If InStr(line, Global.p.Fe1) <> 0 Then
                        ' A position that is no time is skipped; the bar keeps its last value.
                        Try
                            Dim parts As Object() = Mid(line, InStr(line, Global.p.Ge1) + 5, 8).Split(ChrW(Global.p.He1))
                            FrontState.DownloadProgressBars(rowIndex).Value = (Global.p.Ie1 * parts(0)) + (CInt(Global.p.Je1) * parts(1)) + parts(2)
                            If selectedName = currentAddress Then
                                DownloadProgressBar().Value = FrontState.DownloadProgressBars(rowIndex).Value
                            End If
                        Catch ex As Exception
                        End Try
                    End If
                End If

            End While
            FrontState.DownloadStateLabels(rowIndex).Text = Global.p.Ke1
            downloader.Dispose()

        Else
            ' Untracked, nothing reads standard error either, so it is drained unread.
            reader.BaseStream.CopyToAsync(Stream.Null)
        End If
    End Sub
End Class
