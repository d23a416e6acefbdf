Imports Newtonsoft.Json.Linq
Imports System.Threading

Partial Public Class front
    Inherits Form

    Friend Async Sub CaptureAddress(url As String, title As String, useTitle As Boolean)
        Dim topProcess1 = New Process()

        If My.Computer.FileSystem.FileExists(Application.StartupPath & p.Ne1) = False Then
            MsgBox(p.Oe1)
        Else

            topProcess1.StartInfo.FileName = Application.StartupPath & p.Pe1

            Dim json As JObject = JObject.Parse(System.IO.File.ReadAllText(Application.StartupPath & p.Qe1))
            Dim mode = currentAddress

            Dim options As String = p.Re1 & FrontState.UserAgent & p.Se1
            Dim output As String = DateTime.Now.ToString(p.Te1)

            If System.IO.Directory.Exists(json.SelectToken(p.Ue1).SelectToken(p.Ve1).ToString) = False Then
                System.IO.Directory.CreateDirectory(json.SelectToken(p.We1).SelectToken(p.Xe1).ToString)
            End If
            If needsSignIn = True Then options &= p.Ye1 & GetStoredSignIn() & p.Ze1
            If json.SelectToken(p.cck).SelectToken(p.ccl).ToString = p.ccm Then options += p.ccn
            If title <> p.cco Then output = DownloadService.SanitizeFileName(title) & output
            Dim lastError As Exception
            Try
                If CInt(json.SelectToken(p.ccp).SelectToken(p.ccq).ToString) > 3 Then options += p.ccr & Mid(My.Forms.Sett.ResolutionComboBox.Items(json.SelectToken(p.ccs).SelectToken(p.cct).ToString).ToString, 2) & p.af1
            Catch ex As Exception
                lastError = ex
            End Try
            If useTitle Then
                topProcess1.StartInfo.Arguments = p.bf1 & json.SelectToken(p.cf1).SelectToken(p.df1).ToString & p.ef1 & url & options
            Else
                If json.SelectToken(p.ff1).SelectToken(p.gf1).ToString = p.hf1 Then
                    topProcess1.StartInfo.Arguments = p.if1 & json.SelectToken(p.jf1).SelectToken(p.kf1).ToString & p.lf1 & output & p.mf1 & url & options
                Else
                    topProcess1.StartInfo.Arguments = p.nf1 & json.SelectToken(p.of1).SelectToken(p.pf1).ToString & p.qf1 & output & My.Forms.Sett.ResolutionComboBox.Items(json.SelectToken(p.rf1).SelectToken(p.sf1).ToString).ToString & p.tf1 & url & options
                End If
            End If
            If SaveCheckBox.Visible = True Then
                If SaveCheckBox.Checked = True Then
                    If saveSubfolder2 = p.uf1 Then
                        If System.IO.Directory.Exists(json.SelectToken(p.vf1).SelectToken(p.wf1).ToString & p.xf1 & saveSubfolder1) = False Then
                            System.IO.Directory.CreateDirectory(json.SelectToken(p.yf1).SelectToken(p.zf1).ToString & p.Af1 & saveSubfolder1)
                        End If
                        options = p.Bf1 & json.SelectToken(p.Cf1).SelectToken(p.Df1).ToString & p.Ef1 & saveSubfolder1 & p.Ff1 & options & p.Gf1
                        topProcess1.StartInfo.Arguments = p.Hf1 & url & p.If1 & options
                    Else
                        If System.IO.Directory.Exists(json.SelectToken(p.Jf1).SelectToken(p.Kf1).ToString & p.Lf1 & saveSubfolder2) = False Then
                            System.IO.Directory.CreateDirectory(json.SelectToken(p.Mf1).SelectToken(p.Nf1).ToString & p.Of1 & saveSubfolder2)
                        End If
                        options = p.Pf1 & json.SelectToken(p.Qf1).SelectToken(p.Rf1).ToString & p.Sf1 & saveSubfolder2 & p.Tf1 & options & p.Uf1
                        topProcess1.StartInfo.Arguments = p.Vf1 & url & p.Wf1 & options
                    End If
                Else
                    topProcess1.StartInfo.Arguments &= p.Xf1
                End If
            End If

            topProcess1.StartInfo.CreateNoWindow = True

            topProcess1.StartInfo.UseShellExecute = False
            topProcess1.StartInfo.RedirectStandardOutput = True
            topProcess1.StartInfo.RedirectStandardError = True
            topProcess1.Start()

            Dim procCount As Integer = Process.GetProcessesByName(p.Yf1).Count
            Dim baseCount As Integer = procCount

            Dim reader As IO.StreamReader = New IO.StreamReader(topProcess1.StandardOutput.BaseStream)
            Dim reader2 As IO.StreamReader = New IO.StreamReader(topProcess1.StandardError.BaseStream)

            Dim attempts = 0
            Dim line As String = p.Zf1
            Dim cyt As Boolean = False
            Dim fs As Boolean = False
            Dim aaml As Boolean = True
            Dim aqem As Boolean = False

            Dim xc(3) As Object

            If SaveCheckBox.Visible = True Then

                procCount = baseCount

            Else
                While procCount < baseCount + 1
                    procCount = Process.GetProcessesByName(p.ccu).Count
                    Application.DoEvents()
                    If procCount = baseCount + 1 Then
                        Exit While
                    End If
                    Thread.Sleep(p.ccv)
                    If procCount = baseCount + 1 Then
                        Exit While
                    End If
                    Thread.Sleep(p.ccw)
                    If procCount = baseCount + 1 Then
                        Exit While
                    End If
                    Thread.Sleep(p.ccx)
                    If procCount = baseCount + 1 Then
                        Exit While
                    End If
                    Thread.Sleep(p.ccy)
                    If procCount = baseCount + 1 Then
                        Exit While
                    End If
                    Thread.Sleep(p.ccz)
                    attempts += 1
                    If attempts > p.cda Then
                        Exit While
                    End If
                End While
            End If
            Dim pbi As ProcessBasicInfo
            Dim returnLength As Integer
            Dim rangeWasVisible As Boolean
            rangeWasVisible = RangePanel.Visible
            RangePanel.Visible = False


            If procCount = baseCount + 1 Then
                ' This branch reads only standard error; standard output is drained unread.
                reader.BaseStream.CopyToAsync(IO.Stream.Null)
                Dim i2 As Byte
                For i2 = 0 To CByte(procCount - 1)

                    NtQueryInformationProcess(Process.GetProcessesByName(p.cdb)(i2).Handle, CUInt(0), pbi, pbi.Size(), returnLength)

                    If pbi.InheritedFromUniqueProcessId.ToString = topProcess1.Id Then
                        Dim processes = Process.GetProcesses()
                        For Each proc As Object In processes
                            If CallByName(proc, p.cdc, CallType.Get) = p.cdd And CallByName(proc, p.ag1, CallType.Get) = pbi.UniqueProcessId.ToString Then

                                aaml = False

                                Dim avrn As Boolean = True
                                For Each item In downloadIds
                                    If pbi.UniqueProcessId.ToString = item Then
                                        avrn = False
                                    End If
                                Next
                                If avrn = True Then
                                    aqem = True
                                    If title = p.bg1 Then
                                        AddDownload(FrontState.DownloadCount, ContentTitleLabel.Text, CallByName(proc, p.cg1, CallType.Get), p.dg1)
                                    Else
                                        AddDownload(FrontState.DownloadCount, title, CallByName(proc, p.eg1, CallType.Get), p.fg1)
                                    End If
                                    FrontState.DownloadTitleLabels(FrontState.DownloadCount - 1).Text = p.gg1
                                End If

                            End If

                        Next
                    End If
                Next

                Dim buffer As String = p.hg1
                Dim rowIndex As Integer = FrontState.DownloadCount - 1

                Try
                    While topProcess1.HasExited = False
                        line = Await reader2.ReadLineAsync()

                        If cyt Then
                            If fs Then
                                FrontState.DownloadTitleLabels(rowIndex).Text = p.ig1
                                Exit While
                            End If
                            DownloadTimer.Enabled = False
                            If aqem Then
                                If InStr(line, p.jg1) Then
                                    xc = Mid(line, InStr(line, p.kg1) + 5, 8).Split(ChrW(p.lg1))
                                    FrontState.DownloadProgressBars(rowIndex).Value = p.mg1 * xc(0) + CInt(p.ng1) * xc(1) + xc(2)
                                    If mode = currentAddress Then DownloadProgressBar.Value = FrontState.DownloadProgressBars(rowIndex).Value
                                    If FrontState.DownloadProgressBars(rowIndex).Value = FrontState.DownloadProgressBars(rowIndex).Maximum - 1 Then
                                        FrontState.DownloadProgressBars(rowIndex).Value = FrontState.DownloadProgressBars(rowIndex).Maximum
                                        If mode = currentAddress Then DownloadProgressBar.Value = DownloadProgressBar.Maximum
                                        Exit While
                                    End If
                                End If
                            End If
                        Else
                            buffer &= line
                            If InStr(buffer, p.og1) Then
                                cyt = True
                                fs = True
                            ElseIf InStr(buffer, p.pg1) Then
                                cyt = True
                                xc = Mid(line, InStr(line, p.qg1) + p.rg1, 8).Split(ChrW(p.sg1))
                                FrontState.DownloadProgressBars(rowIndex).Maximum = p.tg1 * xc(0) + CInt(p.ug1) * xc(1) + xc(2)
                                DownloadProgressBar.Maximum = FrontState.DownloadProgressBars(rowIndex).Maximum
                                FrontState.DownloadButtons(rowIndex).Enabled = False
                            End If
                        End If
                    End While
                Catch ex As Exception
                    Console.WriteLine(p.vg1)
                End Try

                RangePanel.Visible = rangeWasVisible
                SamplePanel.Visible = True
                OptionsPanel.Visible = False
                ArrangeLayout()
                ArrangePanels()

                Try
                    While topProcess1.HasExited = False
                        line = Await reader2.ReadLineAsync()
                        Application.DoEvents()
                    End While
                Catch ex As Exception
                    Console.WriteLine(p.wg1)
                End Try
                topProcess1.Dispose()
            Else
                ' This branch reads only standard output; standard error is drained unread.
                reader2.BaseStream.CopyToAsync(IO.Stream.Null)
                If title = p.xg1 Then
                    AddDownload(FrontState.DownloadCount, ContentTitleLabel.Text, topProcess1.Id, p.yg1)
                Else
                    AddDownload(FrontState.DownloadCount, title, topProcess1.Id, p.zg1)
                End If

                Dim rowIndex As Integer = FrontState.DownloadCount - 1
                FrontState.DownloadTitleLabels(rowIndex).Text = p.Ag1
                Dim outputLine = p.Bg1
                DownloadProgressBar.Maximum = p.Cg1
                FrontState.DownloadProgressBars(rowIndex).Maximum = p.Dg1

                If SaveCheckBox.Checked = True Then
                    RangePanel.Visible = rangeWasVisible
                    FrontState.DownloadButtons(rowIndex).Enabled = False
                    DownloadTimer.Enabled = False
                    Dim done = p.Eg1
                    Dim total = p.Fg1

                    Try
                        While (topProcess1.HasExited = False)
                            outputLine = Await reader.ReadLineAsync()

                            If InStr(outputLine, p.Gg1) Then
                                If InStr(outputLine, p.Hg1) Then
                                    done = Mid(outputLine, InStr(outputLine, p.Ig1) + p.Jg1)
                                    done = Mid(done, 1, InStr(done, p.Kg1) - 1).Trim
                                    total = Mid(outputLine, InStr(outputLine, p.Lg1) + 3).Trim
                                    FrontState.DownloadProgressBars(rowIndex).Value = p.Mg1 / total

                                    If mode = currentAddress Then DownloadProgressBar.Value = p.Ng1 / total
                                    Exit While
                                End If
                            End If
                        End While

                    Catch ex As Exception

                        Console.WriteLine(p.Og1 & ex.Message)
                    End Try

                    Dim linesRead = 0
                    Do
                        Try
                            outputLine = Await reader.ReadLineAsync()
                            If outputLine = p.Pg1 Then
                                linesRead += 1
                            End If

                            If linesRead < p.Qg1 Then
                                If InStr(outputLine, p.Rg1) Then
                                    If InStr(outputLine, p.Sg1) Then
                                        done = Mid(outputLine, InStr(outputLine, p.Tg1) + p.Ug1)
                                        done = Mid(done, 1, InStr(done, p.Vg1) - 1)
                                        total = Mid(outputLine, InStr(outputLine, p.Wg1) + 3).Trim
                                    End If
                                End If
                            Else
                                Exit Do
                            End If
                        Catch ex As Exception
                            Console.WriteLine(p.Xg1 & ex.Message)
                        End Try

                        If done <> p.Yg1 Then
                            If done <> p.Zg1 And total <> p.cde Then
                                FrontState.DownloadProgressBars(rowIndex).Value = CInt(done) / CInt(total) * p.cdf
                                If mode = currentAddress Then DownloadProgressBar.Value = FrontState.DownloadProgressBars(rowIndex).Value
                                If Not CInt(done) < CInt(total) Then Exit Do
                            End If
                        End If
                    Loop

                    Try
                        While topProcess1.HasExited = False
                            outputLine = Await reader.ReadLineAsync()
                            If InStr(outputLine, p.cdh) Then Exit While
                        End While
                    Catch ex As Exception
                        Console.WriteLine(p.cdi & ex.Message)
                    End Try

                Else
                    RangePanel.Visible = rangeWasVisible

                    Try
                        While topProcess1.HasExited = False
                            outputLine = Await reader.ReadLineAsync()

                            If useTitle Then
                                If InStr(outputLine, p.cdm) Then
                                    Dim fileName As String
                                    If InStr(outputLine, p.cdn) Then
                                        fileName = Mid(outputLine, InStrRev(outputLine, p.ah1) + 1)
                                        fileName = Mid(fileName, 1, InStr(fileName, p.bh1) - 1)
                                    Else
                                        fileName = Mid(outputLine, p.ch1, InStr(outputLine, p.dh1) - p.eh1)
                                    End If
                                    FrontState.DownloadAddressLabels(rowIndex).Text = fileName
                                End If
                            End If
                            If InStr(outputLine, p.fh1) Then
                                FrontState.DownloadButtons(rowIndex).Enabled = False
                                DownloadTimer.Enabled = False
                                Exit While
                            End If
                        End While
                    Catch ex As Exception
                        Console.WriteLine(p.gh1 & ex.Message)
                    End Try

                    Try
                        While topProcess1.HasExited = False
                            outputLine = Await reader.ReadLineAsync()
                            Dim percent As Integer = Int(Mid(outputLine, p.kh1, InStr(outputLine, p.lh1) - p.mh1).Trim)
                            FrontState.DownloadProgressBars(rowIndex).Value = percent
                            If mode = currentAddress Then DownloadProgressBar.Value = percent
                            If percent = p.nh1 Then Exit While
                        End While
                    Catch ex As Exception
                        Console.WriteLine(p.oh1 & ex.Message)
                    End Try

                    Try
                        While topProcess1.HasExited = False
                            outputLine = Await reader.ReadLineAsync()
                            If InStr(outputLine, p.sh1) Then Exit While
                        End While
                    Catch ex As Exception
                        Console.WriteLine(p.th1 & ex.Message)
                    End Try

                End If

                ActionButton.Text = p.uh1
                FrontState.DownloadStateLabels(rowIndex).Text = p.vh1
                FrontState.DownloadTitleLabels(rowIndex).Text = p.wh1
                FrontState.DownloadProgressBars(rowIndex).Value = FrontState.DownloadProgressBars(rowIndex).Maximum
                If mode = currentAddress Then DownloadProgressBar.Value = DownloadProgressBar.Maximum

            End If

            TrackDownload(output)
        End If

    End Sub

End Class
