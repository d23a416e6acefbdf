Imports System.IO
Imports System.Net
Imports Newtonsoft.Json.Linq

Partial Public Class front
    Inherits Form

    ''' <summary>
    ''' Neither sender nor e is read. Everything comes from InfoTextBox.Text and the form's fields,
    ''' so a direct call with Nothing arguments behaves like an event-driven one.
    ''' </summary>
    Private Sub HandleAddress(ByVal sender As Object, ByVal e As EventArgs)
        ' While FrontState.SuppressAddressInput is set, nothing else runs and no state is changed.
        If FrontState.SuppressAddressInput Then
            MsgBox(p.PA)
            Exit Sub
        End If
        ' isNewUrl is True unless the box text equals the address remembered from the previous
        ' run. It gates only the tracking requests further down; the details lookup runs either
        ' way.
        Dim isNewUrl As Boolean = True
        If currentAddress = Me.InfoTextBox.Text Then
            isNewUrl = False
        Else
            ' The remembered value is whatever currentAddress holds when this run ends, including
            ' the rewrites below, so the equality test on the next call compares the box text
            ' against that final form.
            currentAddress = Me.InfoTextBox.Text
        End If
        ' currentAddress is already updated when this check runs. An address found in ang still becomes
        ' the remembered address, but the handler stops silently.
        For Each listItem As Object In addressHints
            ' The comparison is late-bound between an Object element and a String, so an element
            ' of another type is converted before it is compared.
            If listItem = currentAddress Then
                Exit Sub
            End If
        Next

        ' InStr returns 0 when p.QA is absent, and only then is p.RA put in front of the address.
        If InStr(currentAddress, p.QA) = 0 Then
            currentAddress = p.RA & currentAddress
        End If

        ' These panels are hidden before any lookup, so a run that exits early or fails leaves
        ' them hidden.
        Me.SamplePanel.Visible = False
        Me.ListPanel.Visible = False
        Me.HistoryPanel.Visible = False
        ' needsFallback starts True and is cleared only after the first three calls of the
        ' tracking request succeed. While it stays True, the WebClient request further down is
        ' tried instead.
        Dim needsFallback As Boolean = True
        ' A nonzero InStr result counts as True, so p.SA at any position triggers the replacement.
        If InStr(currentAddress, p.SA) Then
            currentAddress = Replace(currentAddress, p.TA, p.UA)
            ' Echoing the rewrite into the box keeps the box in line with currentAddress, and the
            ' equality test at the start of the next call depends on that.
            Me.InfoTextBox.Text = currentAddress
        End If

        ' An empty result stops the handler without a message, with the panels already hidden.
        Dim siteKind As String = DownloadService.GetRegistrableHost(currentAddress)
        If siteKind.Length = 0 Then Exit Sub
        ' Each case rewrites currentAddress and switches siteKind, so the If chain below
        ' dispatches on the new kind rather than on the host returned above. These rewrites run
        ' before either Try block, so an exception thrown in them propagates out of the handler to
        ' its caller.
        Select Case siteKind
            Case p.VA
                ' When p.bna is absent, InStr gives 0 and Mid starts at position p.bnb of the
                ' whole address instead of throwing.
                currentAddress = p.ZA & Mid(currentAddress, InStr(currentAddress, p.bna) + p.bnb)
                siteKind = p.bnc
                Me.InfoTextBox.Text = currentAddress
            Case p.WA
                If InStr(currentAddress, p.bnd) Then
                    ' Split(p.bnf)(4) takes the fifth piece. An address with fewer pieces throws
                    ' IndexOutOfRangeException outside any Try.
                    currentAddress = p.bne & currentAddress.Split(p.bnf)(4)
                    siteKind = p.bng
                Else
                    currentAddress = p.bnh & Mid(currentAddress, InStr(currentAddress, p.bni) + p.bnj)
                    siteKind = p.aB
                End If
                Me.InfoTextBox.Text = currentAddress
            Case p.XA
                ' The offset of 7 counts from the first character of p.cB, so the kept tail starts
                ' seven positions past where p.cB begins.
                currentAddress = p.bB & Mid(currentAddress, InStr(currentAddress, p.cB) + 7)
                siteKind = p.dB
                Me.InfoTextBox.Text = currentAddress
            Case p.YA
                ' The tail starts eight positions past the start of p.fB, and only its part before
                ' the first p.gB is kept.
                currentAddress = p.eB & Mid(currentAddress, InStr(currentAddress, p.fB) + 8).Split(p.gB)(0)
                siteKind = p.hB
                Me.InfoTextBox.Text = currentAddress
        End Select
        ' RangePanel is hidden here, so only a branch that turns it back on shows it for this
        ' address.
        Me.RangePanel.Visible = False

        ' One late-bound request object serves every sequential request in this run. Each method
        ' name given to CallByName is resolved at run time, and the call made with CallType.Get
        ' returns the body that later lines read as response.
        Dim http As Object = New WinHttp.WinHttpRequest
        Try
            If isNewUrl Then
                t()
                ' The tracking address is RuntimeState.ServerUrl, then p.lB, then the address as
                ' rewritten above.
                CallByName(http, p.jB, CallType.Method, p.kB, RuntimeState.ServerUrl & p.lB & currentAddress)
                CallByName(http, p.mB, CallType.Method, p.nB, p.oB)
                CallByName(http, p.rB, CallType.Method)
                ' Clearing needsFallback before the fourth call means a failure in that last call
                ' is only logged. A failure in any of the first three leaves needsFallback True,
                ' so the WebClient request is tried later.
                needsFallback = False
                CallByName(http, p.sB, CallType.Method)
            End If
        Catch ex As Exception
            ' The error is written to the console and swallowed, and the lookup below proceeds
            ' regardless.
            Console.WriteLine(p.tB)
        End Try

        Try
            Dim response As String
            ' An address containing p.uB skips the details lookup and goes straight to a download.
            ' The field reset below does not run on this path.
            If InStr(currentAddress, p.uB) Then
                Dim configJson As JObject = JObject.Parse(File.ReadAllText(Application.StartupPath + p.vB))
                ' InStrRev finds the last p.wB, so the file name is the text after it. When p.wB
                ' is absent, InStrRev returns 0 and Mid starts at 1, so SanitizeFileName gets the
                ' whole address.
                Dim fileName As String = DownloadService.SanitizeFileName(Mid(currentAddress, InStrRev(currentAddress, p.wB) + 1))
                StartDownloadProcess(fileName, currentAddress, p.xB)
                Me.OptionsPanel.Visible = False
                Me.SamplePanel.Visible = True
                Me.HistoryPanel.Visible = False
                Me.ListPanel.Visible = False
                ' ArrangePanels runs after the visibility changes, and OnClientSizeChanged is
                ' raised by hand so that size-dependent layout follows the new set of panels.
                ArrangePanels()
                Me.OnClientSizeChanged(EventArgs.Empty)

                Exit Sub
            End If

            ' Down to the duration reset, the listed per-address fields and controls go back to
            ' their starting values. A branch that does not set one of them therefore shows the
            ' default rather than the previous address's value.
            contentCategory = p.yB
            aoj = p.zB
            aok = p.AB
            saveSubfolder1 = p.BB
            saveSubfolder2 = p.CB
            directSourceUrl = p.DB

            ' Many branches below show RangePanel with Enabled = False. This line undoes that for
            ' the new address.
            Me.RangePanel.Enabled = True
            captureWhole = False
            needsSignIn = False
            Me.NoticeLabel.Visible = False
            needsConversion = False
            useDirectSource = False
            Me.SaveCheckBox.Visible = False
            Me.SaveCheckBox.Checked = False
            ' Both timers are stopped, so a countdown started for the previous address does not
            ' keep running into this one.
            Me.ElapsedTimer.Enabled = False

            ' Setting Value requires zero to lie between each control's Minimum and Maximum;
            ' otherwise ArgumentOutOfRangeException goes to the outer Catch.
            Me.RangeNumericUpDown1.Value = Decimal.Zero
            Me.RangeNumericUpDown2.Value = Decimal.Zero
            Me.RangeNumericUpDown3.Value = Decimal.Zero
            Me.SaveLabel2.Text = p.EB
            Me.DownloadTimer.Enabled = False

            Me.ContentTitleLabel.Text = p.FB
            Me.PreviewPictureBox.ImageLocation = p.GB
            Me.DownloadProgressBar.Value = 0
            ' Title, preview, progress bar and button text go back to p values, so a failed lookup
            ' shows those rather than the previous item.
            Me.ActionButton.Text = p.HB

            ' -1 stays in totalSeconds for branches that read no duration.
            totalSeconds = -1

            ' This WebClient request runs only when the tracking request above did not get past
            ' its third call, and only for a new address. Any error it raises is dropped silently.
            If needsFallback Then
                Try
                    If isNewUrl Then
                        t()

                        Dim pingClient As New WebClient

                        pingClient.Headers.Add(CType(p.IB, HttpRequestHeader), FrontState.UserAgent)
                        pingClient.Headers.Add(CType(p.JB, HttpRequestHeader), p.KB)

                        ' The downloaded text is discarded; only the request itself matters here.
                        pingClient.DownloadString(RuntimeState.ServerUrl & p.LB & currentAddress)
                    End If
                Catch ex As Exception
                End Try
            End If

            ' The chain checks siteKind and, in between, InStr tests on the address. Order
            ' matters: an address matching an earlier test never reaches a later one. A branch
            ' that ends without Exit Sub continues to the OptionsPanel step after the chain.
            If siteKind = p.MB Then
                ' quality stays at p.NB for every address form and goes into each query built
                ' below.
                Dim quality As String = p.NB
                Dim apiQuery As String

                ' The address form decides where the id comes from (a fixed split index, a cut
                ' after a marker, or a user id), and each form lays out apiQuery differently.
                If InStr(currentAddress, p.OB) Then
                    ' The fifth piece of the split becomes the id, and anything from p.RB onward
                    ' is cut off. An address with fewer than five pieces throws into the outer
                    ' Catch.
                    Dim idPart As String = currentAddress.Split(p.PB)(4)
                    If InStr(idPart, p.QB) Then
                        idPart = Mid(idPart, 1, InStr(idPart, p.RB) - 1)
                    End If
                    apiQuery = p.SB & idPart & p.TB & quality & p.UB
                ElseIf InStr(currentAddress, p.VB) Then
                    ' Same shape as the branch above, but the id is the piece at index 5.
                    Dim idPart As String = currentAddress.Split(p.WB)(5)
                    If InStr(idPart, p.XB) Then
                        idPart = Mid(idPart, 1, InStr(idPart, p.YB) - 1)
                    End If
                    apiQuery = p.ZB & idPart & p.bnk & quality & p.bnl
                ElseIf InStr(currentAddress, p.bnm) Then
                    ' The address is shortened at p.bno before the id is taken, and the shortened
                    ' address stays in currentAddress for the InStr checks further down.
                    If InStr(currentAddress, p.bnn) Then
                        currentAddress = Mid(currentAddress, 1, InStr(currentAddress, p.bno) - 1)
                    End If

                    apiQuery = p.bnp & Mid(currentAddress, InStr(currentAddress, p.bnq) + p.bnr) & p.bns & quality & p.bnt
                ElseIf InStr(currentAddress, p.aC) Then
                    Dim userId As String
                    If InStr(currentAddress, p.bC) Then
                        ' The id starts six characters past p.cC and ends before p.dC. If p.cC and
                        ' p.eC are found at the same position P and p.dC is at Q, the length is Q
                        ' − P − 6. For P = 10 and Q = 30, the id covers positions 16 to 29.
                        userId = Mid(currentAddress, InStr(currentAddress, p.cC) + 6, InStr(currentAddress, p.dC) - InStr(currentAddress, p.eC) - 6)
                    Else
                        ' Without p.bC, the id is everything from six characters past p.fC to the
                        ' end.
                        userId = Mid(currentAddress, InStr(currentAddress, p.fC) + 6)
                    End If

                    ' currentAddress is rewritten here, so the InStr checks and the log request below see
                    ' the rebuilt address.
                    currentAddress = p.gC & userId
                    apiQuery = p.hC & userId & p.iC & quality & p.jC
                Else
                    ' An address that is none of the forms above must split into exactly four
                    ' pieces. Otherwise a message is shown and nothing more happens.
                    If currentAddress.Split(p.kC).Length <> 4 Then
                        MsgBox(p.pC)
                        Exit Sub
                    End If

                    ' This query takes the address tail from p.nC past p.mC and ends with quality,
                    ' with no p value appended after it, unlike the other three forms.
                    apiQuery = p.lC & Mid(currentAddress, InStr(currentAddress, p.mC) + p.nC) & p.oC & quality
                End If

                CallByName(http, p.qC, CallType.Method, p.rC, apiQuery)
                CallByName(http, p.sC, CallType.Method, p.tC, p.uC)
                CallByName(http, p.vC, CallType.Method, p.wC, FrontState.UserAgent)
                CallByName(http, p.zC, CallType.Method)
                CallByName(http, p.AC, CallType.Method)
                ' The body arrives through a late-bound property read and CStr. A body that is not
                ' a JSON object makes JObject.Parse throw into the outer Catch, which hands the
                ' address to Edge.
                response = CStr(CallByName(http, p.BC, CallType.Get))
                CallByName(http, p.CC, CallType.Method)

                Dim apiJson As JObject = JObject.Parse(response)

                ' The two InStr results are joined with Or as integers, bitwise, so the test is
                ' nonzero, and the branch is taken, when either marker appears.
                If InStr(currentAddress, p.DC) Or InStr(currentAddress, p.EC) Then
                    ' A match on either token means only a message is shown. The panels stay
                    ' hidden and no fields are filled.
                    If apiJson.SelectToken(p.FC) = p.GC Or apiJson.SelectToken(p.HC) = p.IC Then
                        MsgBox(p.JC)
                    Else
                        ' totalSeconds receives JSON text and becomes a number when it is first used in
                        ' arithmetic. Non-numeric text throws InvalidCastException into the
                        ' outer Catch.
                        totalSeconds = apiJson.SelectToken(p.KC).ToString
                        ' The split only adds back up to totalSeconds if p.MC and p.OC equal p.LC and
                        ' p.PC equals p.NC. Int rounds toward negative infinity, so a negative
                        ' totalSeconds gives a negative first part.
                        hoursPart = Int(totalSeconds / p.LC)
                        minutesPart = Int((totalSeconds - hoursPart * p.MC) / p.NC)
                        secondsPart = totalSeconds - hoursPart * p.OC - minutesPart * p.PC
                        Me.durationHours.Value = hoursPart
                        Me.durationMinutes.Value = minutesPart
                        Me.durationSeconds.Value = secondsPart
                        ' Each SelectToken assumes the token exists. A missing one returns
                        ' Nothing, and the following .ToString throws NullReferenceException into
                        ' the outer Catch.
                        Me.ContentTitleLabel.Text = apiJson.SelectToken(p.QC).ToString
                        Me.ResolutionLabel.Text = apiJson.SelectToken(p.RC).SelectToken(p.SC).ToString
                        Me.CategoryLabel.Text = apiJson.SelectToken(p.TC).ToString
                        Me.ViewCountLabel.Text = apiJson.SelectToken(p.UC).ToString
                        Me.PreviewPictureBox.ImageLocation = apiJson.SelectToken(p.VC).SelectToken(p.WC).ToString

                        Dim logId As String
                        ' Which JSON place supplies the log id depends on whether the first one
                        ' contains p.ZC. In both cases the text after the marker is cut at the
                        ' next delimiter, so a delimiter that is missing sends the run to the
                        ' outer Catch.
                        If InStr(apiJson.SelectToken(p.XC).SelectToken(p.YC).ToString, p.ZC) Then
                            logId = Mid(apiJson.SelectToken(p.bnu).SelectToken(p.bnv).ToString, InStr(apiJson.SelectToken(p.bnw).SelectToken(p.bnx).ToString, p.bny) + p.bnz)
                            logId = Mid(logId, 1, InStr(logId, p.boa) - 1)
                        Else
                            logId = Mid(apiJson.SelectToken(p.bob).ToString, InStr(apiJson.SelectToken(p.boc).ToString, p.bod) + p.aD)
                            logId = Mid(logId, 1, InStr(logId, p.bD) - 1)
                        End If

                        Try
                            ' The log address joins the address, log id, title and image location.
                            ' A failure is only printed, so the labels set above stay and the
                            ' branch continues.
                            CallByName(http, p.cD, CallType.Method, p.dD, RuntimeState.ServerUrl & p.fD & currentAddress & p.gD & logId & p.hD & Me.ContentTitleLabel.Text & p.iD & Me.PreviewPictureBox.ImageLocation)
                            CallByName(http, p.jD, CallType.Method, p.kD, p.lD)
                            CallByName(http, p.oD, CallType.Method)
                            CallByName(http, p.pD, CallType.Method)
                        Catch ex As Exception
                            Console.WriteLine(p.qD)
                        End Try

                        ' contentCategory is set before the rate table is consulted, so it is kept
                        ' even when no Select case matches.
                        contentCategory = apiJson.SelectToken(p.rD).SelectToken(p.sD).ToString
                        ' progressPerSecond is not among the fields reset above. When ResolutionLabel.Text matches none
                        ' of these cases, progressPerSecond keeps whatever the previous address left in it.
                        If JObject.Parse(File.ReadAllText(Application.StartupPath + p.tD)).SelectToken(p.uD).SelectToken(p.vD).ToString = p.wD Then
                            Select Case Me.ResolutionLabel.Text
                                Case p.xD
                                    progressPerSecond = p.DD
                                Case p.yD
                                    progressPerSecond = p.ED
                                Case p.zD
                                    progressPerSecond = p.FD
                                Case p.AD
                                    progressPerSecond = p.GD
                                Case p.BD
                                    progressPerSecond = p.HD
                                Case p.CD
                                    progressPerSecond = p.ID
                            End Select
                        Else
                            ' When the setting does not equal p.wD, the single rate p.JD is used
                            ' whatever the resolution.
                            progressPerSecond = p.JD
                        End If
                        Me.RangePanel.Visible = True
                        Me.SavePanel.Visible = True
                    End If
                Else
                    If InStr(currentAddress, p.KD) Or InStr(currentAddress, p.LD) Then
                        If apiJson.SelectToken(p.MD) = p.ND Or apiJson.SelectToken(p.OD) = p.PD Then
                            MsgBox(p.QD)
                        Else
                            ' This branch mirrors the one above, but ResolutionLabel and
                            ' progressPerSecond take fixed p values, RangePanel stays disabled,
                            ' and no log request is sent.
                            totalSeconds = apiJson.SelectToken(p.RD).ToString
                            hoursPart = Int(totalSeconds / p.SD)
                            minutesPart = Int((totalSeconds - hoursPart * p.TD) / p.UD)
                            secondsPart = totalSeconds - hoursPart * p.VD - minutesPart * p.WD
                            Me.durationHours.Value = hoursPart
                            Me.durationMinutes.Value = minutesPart
                            Me.durationSeconds.Value = secondsPart

                            Me.ContentTitleLabel.Text = apiJson.SelectToken(p.XD).ToString

                            Me.ResolutionLabel.Text = p.YD
                            progressPerSecond = p.ZD
                            Me.CategoryLabel.Text = apiJson.SelectToken(p.boe).ToString

                            Me.ViewCountLabel.Text = apiJson.SelectToken(p.bof).ToString
                            Me.PreviewPictureBox.ImageLocation = apiJson.SelectToken(p.bog).SelectToken(p.boh).ToString
                            contentCategory = apiJson.SelectToken(p.boi).SelectToken(p.boj).ToString

                            Me.RangePanel.Visible = True
                            Me.RangePanel.Enabled = False
                            Me.SavePanel.Visible = True
                        End If
                    Else
                        ' For other addresses, the reply's p.bok token decides between a message
                        ' and filling the labels. If the p.bon and p.aE token does not equal p.bE,
                        ' nothing is filled and SavePanel stays hidden.
                        If apiJson.SelectToken(p.bok).ToString = p.bol Then
                            MsgBox(p.bom)
                        Else
                            If apiJson.SelectToken(p.bon).SelectToken(p.aE).ToString = p.bE Then
                                ' The reads go three levels deep. A missing middle level makes the
                                ' next SelectToken run on Nothing and throw NullReferenceException
                                ' into the outer Catch.
                                Me.ContentTitleLabel.Text = apiJson.SelectToken(p.cE).SelectToken(p.dE).SelectToken(p.eE).ToString
                                Me.CategoryLabel.Text = apiJson.SelectToken(p.fE).SelectToken(p.gE).SelectToken(p.hE).ToString
                                Me.ViewCountLabel.Text = apiJson.SelectToken(p.iE).SelectToken(p.jE).ToString
                                ' p.mE is appended after the JSON value.
                                Me.ResolutionLabel.Text = apiJson.SelectToken(p.kE).SelectToken(p.lE).ToString & p.mE
                                Me.PreviewPictureBox.ImageLocation = apiJson.SelectToken(p.nE).SelectToken(p.oE).SelectToken(p.pE).ToString

                                contentCategory = apiJson.SelectToken(p.qE).SelectToken(p.rE).SelectToken(p.sE).ToString

                                ' elapsedTime is the DateDiff, in the interval converted from
                                ' p.tE, from the first parsed time to the second, so it is
                                ' negative when the second is earlier. A parse failure throws
                                ' FormatException into the outer Catch.
                                elapsedTime = DateDiff(CType(p.tE, DateInterval), DateTime.Parse(apiJson.SelectToken(p.uE).SelectToken(p.vE).ToString), DateTime.Parse(apiJson.SelectToken(p.wE).SelectToken(p.xE).SelectToken(p.yE).ToString))
                                Me.SaveLabel2.Text = FormatSeconds(elapsedTime)
                                Me.ElapsedTimer.Enabled = True

                                aok = apiJson.SelectToken(p.zE).SelectToken(p.AE).SelectToken(p.BE).ToString

                                Me.SavePanel.Visible = True
                            End If
                        End If
                    End If
                End If

            ElseIf siteKind = p.CE Then
                If InStr(currentAddress, p.DE) Then

                    ' clipId is the rest of the address from p.FE characters past the start of
                    ' p.EE. If p.EE is missing, InStr gives 0 and the id starts at position p.FE.
                    Dim clipId As String = Mid(currentAddress, InStr(currentAddress, p.EE) + p.FE)
                    If InStr(clipId, p.GE) Then
                        clipId = Mid(clipId, 1, InStr(clipId, p.HE) - 1)
                        ' saveSubfolder1 and the option box are set only when the clip id carried p.GE.
                        saveSubfolder1 = Mid(currentAddress, InStr(currentAddress, p.IE) + 6)
                        Me.SaveCheckBox.Visible = True
                    End If

                    ' The first request goes to p.LE plus clipId, not to the page address.
                    CallByName(http, p.JE, CallType.Method, p.KE, p.LE & clipId)
                    CallByName(http, p.ME, CallType.Method, p.NE, p.OE)
                    CallByName(http, p.PE, CallType.Method, p.QE, FrontState.UserAgent)
                    CallByName(http, p.TE, CallType.Method)
                    CallByName(http, p.UE, CallType.Method)
                    response = CStr(CallByName(http, p.VE, CallType.Get))
                    CallByName(http, p.WE, CallType.Method)

                    ' markerPos keeps the position of p.XE in this first reply and is read again
                    ' later to decide on needsSignIn.
                    Dim markerPos As Integer = InStr(response, p.XE)

                    ' Comparison binds tighter than And, so this is markerPos And (InStr(...) = 0)
                    ' on integers. When p.YE is absent, True is −1 and the result is markerPos;
                    ' otherwise False gives 0. The branch runs only when p.XE is found and p.YE is
                    ' not.
                    If markerPos And InStr(response, p.YE) = 0 Then
                        Console.WriteLine(p.ZE)

                        ' This path fetches the address page itself and takes the fields from its
                        ' text instead of from the first reply.
                        CallByName(http, p.boo, CallType.Method, p.bop, currentAddress)
                        CallByName(http, p.boq, CallType.Method, p.bor, p.bos)
                        CallByName(http, p.bot, CallType.Method, p.bou, FrontState.UserAgent)
                        CallByName(http, p.box, CallType.Method)
                        CallByName(http, p.aF, CallType.Method)
                        response = CStr(CallByName(http, p.bF, CallType.Get))
                        CallByName(http, p.cF, CallType.Method)

                        Try
                            ' Each field is found by locating a marker, skipping a fixed count and
                            ' cutting at a delimiter. A missing delimiter throws and the Catch
                            ' shows a message, leaving in place the fields already set.
                            Dim segment As String = Mid(response, InStr(response, p.dF) + p.eF)
                            Me.ContentTitleLabel.Text = Mid(segment, 1, InStr(segment, p.fF) - 1)

                            segment = Mid(response, InStr(response, p.gF) + p.hF)
                            Me.ResolutionLabel.Text = Mid(segment, 1, InStr(segment, p.iF) - 1)
                            ' The third argument caps the segment at p.lF characters, so the
                            ' delimiter must fall inside that window for the cut to work.
                            segment = Mid(response, InStr(response, p.jF) + p.kF, p.lF)
                            Me.PreviewPictureBox.ImageLocation = Mid(segment, 1, InStr(segment, p.mF) - 1)
                            Me.CategoryLabel.Text = p.nF
                            segment = Mid(response, InStr(response, p.oF) + p.pF, p.qF)
                            Me.ViewCountLabel.Text = Mid(segment, 1, InStr(segment, p.rF) - 1)

                            segment = Mid(response, InStr(response, p.sF) + p.tF, p.uF)
                            ' The subtraction converts the text before p.vF to a number. Text that
                            ' is not numeric throws into the local Catch.
                            totalSeconds = Mid(segment, 1, InStr(segment, p.vF) - 1) - p.wF
                            hoursPart = Int(totalSeconds / p.xF)
                            minutesPart = Int((totalSeconds - hoursPart * p.yF) / p.zF)
                            secondsPart = totalSeconds - hoursPart * p.AF - minutesPart * p.BF
                            Me.durationHours.Value = hoursPart
                            Me.durationMinutes.Value = minutesPart
                            Me.durationSeconds.Value = secondsPart
                            Me.RangePanel.Visible = True
                        Catch ex As Exception
                            Console.WriteLine(p.CF)
                            MsgBox(p.DF)
                        End Try
                    Else
                        ' This segment is at most five characters long.
                        Dim segment As String = Mid(response, InStr(response, p.EF) + p.FF, 5)
                        ' Unlike the other cuts, the length here is InStr itself rather than InStr
                        ' − 1, so the delimiter stays in the label. When p.GF is absent, the
                        ' length is 0 and the label becomes empty instead of raising an error.
                        Me.ResolutionLabel.Text = Mid(segment, 1, InStr(segment, p.GF))
                        ' The segment is up to p.IF characters starting five positions past p.HF.
                        ' aoj takes p.KF plus the part before p.LF when p.JF is present, or p.MF
                        ' plus the whole segment otherwise.
                        segment = Mid(response, InStr(response, p.HF) + 5, p.IF)
                        If InStr(segment, p.JF) Then
                            aoj = p.KF & Mid(segment, 1, InStr(segment, p.LF) - 1)
                        Else
                            aoj = p.MF & segment
                        End If

                        Try
                            segment = Mid(response, InStr(response, p.NF) + p.OF, p.PF)
                            ' Mid(s, 1, InStr(s, d) - 1) throws ArgumentException when d is
                            ' missing, because the length becomes -1. That throw is what
                            ' switches contentCategory to p.SF. A d at position 1 gives an empty string
                            ' instead of a throw.
                            contentCategory = WebUtility.UrlDecode(Mid(segment, 1, InStr(segment, p.QF) - 1))
                        Catch ex As Exception
                            Console.WriteLine(p.RF)
                            contentCategory = p.SF
                        End Try

                        ' The title segment starts six characters past p.TF. It is cut at p.WF
                        ' when p.VF is present, kept whole when p.XF is absent, and cut at p.YF
                        ' otherwise, and it is URL-decoded in each case.
                        segment = Mid(response, InStr(response, p.TF) + 6, p.UF)
                        If InStr(segment, p.VF) Then
                            Me.ContentTitleLabel.Text = WebUtility.UrlDecode(Mid(segment, 1, InStr(segment, p.WF) - 1))
                        Else
                            If InStr(segment, p.XF) = 0 Then
                                Me.ContentTitleLabel.Text = WebUtility.UrlDecode(segment)
                            Else
                                Me.ContentTitleLabel.Text = WebUtility.UrlDecode(Mid(segment, 1, InStr(segment, p.YF) - 1))
                            End If
                        End If
                        Me.CategoryLabel.Text = p.ZF

                        ' p.boy in the reply selects the path that reads a time, with a duration
                        ' as fallback. Its absence selects a plain duration read.
                        If InStr(response, p.boy) Then
                            Try
                                ' baseDate is typed Object, so the read through CallByName below
                                ' is late-bound. Its year comes from p.boz.
                                Dim baseDate As Object = New DateTime(p.boz, 1, 1, 0, 0, 0)

                                ' With p.bpa present, RangePanel is shown but disabled and no
                                ' countdown is set.
                                If InStr(response, p.bpa) Then
                                    Me.RangePanel.Visible = True
                                    Me.RangePanel.Enabled = False
                                Else
                                    ' At most p.bpd characters starting p.bpc past p.bpb. That
                                    ' text is the argument of the late-bound read on baseDate, and
                                    ' the result of that read is parsed as a date.
                                    Dim uploadText As String = Mid(response, InStr(response, p.bpb) + p.bpc, p.bpd)
                                    ' Measured against UtcNow, so the parsed time must be UTC
                                    ' for elapsedTime to be right. The scraped-page paths of the other
                                    ' comic branch compare with local Now instead.
                                    elapsedTime = DateDiff(CType(p.bpe, DateInterval), DateTime.Parse(CStr(CallByName(baseDate, p.bpf, CallType.Get, uploadText))), DateTime.UtcNow)

                                    Me.SaveLabel2.Text = FormatSeconds(elapsedTime)
                                    Me.ElapsedTimer.Enabled = True

                                    ' needsConversion is set on both this path and the Catch path below.
                                    needsConversion = True

                                    ' A countdown and a range selection are not offered together;
                                    ' RangePanel is hidden when the countdown starts.
                                    Me.RangePanel.Visible = False
                                End If
                            Catch ex As Exception
                                Console.WriteLine(p.bpg)

                                Me.RangePanel.Visible = True
                                needsConversion = True
                                ' This path treats the reply as carrying a duration instead. The
                                ' segment runs from p.aG past p.bph to the end of the reply.
                                segment = Mid(response, InStr(response, p.bph) + p.aG)
                                ' In the numeric case only totalSeconds changes. The duration boxes
                                ' keep the zeros from the reset.
                                If IsNumeric(segment) Then
                                    totalSeconds = segment - p.bG
                                Else
                                    Try
                                        ' If p.cG is missing or the text is not numeric, the
                                        ' second form is tried: it cuts at p.jG and does no
                                        ' subtraction.
                                        totalSeconds = Mid(segment, 1, InStr(segment, p.cG) - 1) - p.dG
                                        hoursPart = Int(totalSeconds / p.eG)
                                        minutesPart = Int((totalSeconds - hoursPart * p.fG) / p.gG)
                                        secondsPart = totalSeconds - hoursPart * p.hG - minutesPart * p.iG
                                        Me.durationHours.Value = hoursPart
                                        Me.durationMinutes.Value = minutesPart
                                        Me.durationSeconds.Value = secondsPart
                                    Catch ex2 As Exception
                                        Try
                                            totalSeconds = Mid(segment, 1, InStr(segment, p.jG) - 1)
                                            hoursPart = Int(totalSeconds / p.kG)
                                            minutesPart = Int((totalSeconds - hoursPart * p.lG) / p.mG)
                                            secondsPart = totalSeconds - hoursPart * p.nG - minutesPart * p.oG
                                            Me.durationHours.Value = hoursPart
                                            Me.durationMinutes.Value = minutesPart
                                            Me.durationSeconds.Value = secondsPart
                                        Catch ex3 As Exception
                                            Console.WriteLine(p.pG)
                                            Console.WriteLine(Mid(segment, 1, p.qG))
                                        End Try
                                        ' RangePanel is disabled whenever the first form fails,
                                        ' even when the second form then succeeds.
                                        Me.RangePanel.Enabled = False
                                    End Try
                                    If totalSeconds = 0 Then
                                        Me.RangePanel.Visible = False
                                    End If
                                End If
                            End Try
                        Else
                            ' Without p.boy, the duration follows p.rG and is at most p.tG
                            ' characters long.
                            segment = Mid(response, InStr(response, p.rG) + p.sG, p.tG)
                            Try
                                totalSeconds = Mid(segment, 1, InStr(segment, p.uG) - 1) - p.vG
                            Catch ex As Exception
                                ' The fallback reads the whole segment as a number: Int floors it
                                ' and 1 is subtracted, so "12.7" gives 11. Text that is not
                                ' numeric throws into the outer Catch.
                                totalSeconds = Int(segment) - 1
                            End Try

                            ' Either path can produce -1. The exit happens with ContentTitleLabel, ResolutionLabel and CategoryLabel
                            ' already filled and the panel not shown.
                            If totalSeconds = -1 Then
                                MsgBox(p.wG)
                                Exit Sub
                            End If

                            hoursPart = Int(totalSeconds / p.xG)
                            minutesPart = Int((totalSeconds - hoursPart * p.yG) / p.zG)
                            secondsPart = totalSeconds - hoursPart * p.AG - minutesPart * p.BG

                            Me.durationHours.Value = hoursPart
                            Me.durationMinutes.Value = minutesPart
                            Me.durationSeconds.Value = secondsPart
                            Me.RangePanel.Visible = True
                        End If

                        ' The view count is read only after the duration step, so the −1 exit
                        ' above leaves ViewCountLabel as it was before this run.
                        segment = Mid(response, InStr(response, p.CG) + p.DG, p.EG)
                        Me.ViewCountLabel.Text = Mid(segment, 1, InStr(segment, p.FG) - 1)

                        ' The preview address is built from clipId alone rather than read from the
                        ' reply.
                        Me.PreviewPictureBox.ImageLocation = p.GG & clipId & p.HG
                        If markerPos Then
                            ' The warning depends on these FrontState values, but needsSignIn is set whenever
                            ' the marker was found.
                            If FrontState.AccountCount = -1 Or FrontState.AccountStatus = 6 Or FrontState.AccountStatus = 7 Or FrontState.AccountStatus = 8 Then
                                MsgBox(p.IG, p.JG, p.KG)
                            End If
                            needsSignIn = True
                        End If
                        Me.SavePanel.Visible = True
                    End If
                Else
                    ' An address of this kind without p.DE gets only a message.
                    MsgBox(p.LG)
                End If

            ElseIf siteKind = p.MG Then

                ' The request goes out with p.NG replaced by p.OG in the address.
                currentAddress = Replace(currentAddress, p.NG, p.OG)

                CallByName(http, p.PG, CallType.Method, p.QG, currentAddress)
                CallByName(http, p.RG, CallType.Method, p.SG, p.TG)
                CallByName(http, p.UG, CallType.Method, p.VG, FrontState.UserAgent)
                CallByName(http, p.YG, CallType.Method)
                CallByName(http, p.ZG, CallType.Method)
                response = CStr(CallByName(http, p.bpi, CallType.Get))
                CallByName(http, p.bpj, CallType.Method)

                ' This cut comes after the page was requested with the full address, so it affects
                ' Edge, the InStr tests below and the stored address. A missing p.bpl makes Mid
                ' throw into the outer Catch.
                If InStr(currentAddress, p.bpk) Then
                    currentAddress = Mid(currentAddress, 1, InStr(currentAddress, p.bpl) - 1)
                End If

                ' token starts at p.bpm and is reused as scratch by the steps below, so after a
                ' failed step it still holds the text of the previous one.
                Dim token As String = p.bpm

                If InStr(response, p.bpn) Then
                    ' Hands the address, after the cut above, to Edge and stops.
                    My.Forms.Edge.Show()
                    My.Forms.Edge.OpenAddress(currentAddress)
                    Exit Sub
                ElseIf InStr(currentAddress, p.bpo) Then
                    ' p.bpp in the reply ends this path with a message before captureWhole is set.
                    If InStr(response, p.bpp) Then
                        MsgBox(p.bpq, p.bpr, p.aH)
                        Exit Sub
                    End If
                    ' captureWhole is set before the token path below, so it stays set even when that
                    ' path exits early.
                    captureWhole = True
                    If InStr(response, p.bH) Then

                        ' The settings file is parsed before any request, so a missing or
                        ' malformed file ends in the outer Catch.
                        Dim comicSettings As JObject = JObject.Parse(File.ReadAllText(Application.StartupPath + p.cH))

                        CallByName(http, p.dH, CallType.Method, p.eH, currentAddress)
                        CallByName(http, p.fH, CallType.Method, p.gH, p.hH)
                        ' This branch sends FrontState.EpisodeUserAgent where other branches send FrontState.UserAgent.
                        CallByName(http, p.iH, CallType.Method, p.jH, FrontState.EpisodeUserAgent)
                        CallByName(http, p.mH, CallType.Method)
                        CallByName(http, p.nH, CallType.Method)
                        response = CStr(CallByName(http, p.oH, CallType.Get))
                        CallByName(http, p.pH, CallType.Method)
                        ' viewerUrl is the second piece of the reply split on p.qH. A reply
                        ' without p.qH gives one piece, and index 1 throws into the outer Catch.
                        Dim viewerUrl As String = response.Split(p.qH)(1)

                        CallByName(http, p.rH, CallType.Method, p.sH, viewerUrl)
                        CallByName(http, p.tH, CallType.Method, p.uH, p.vH)
                        CallByName(http, p.wH, CallType.Method, p.xH, FrontState.EpisodeUserAgent)
                        CallByName(http, p.AH, CallType.Method)
                        CallByName(http, p.BH, CallType.Method)
                        response = CStr(CallByName(http, p.CH, CallType.Get))
                        CallByName(http, p.DH, CallType.Method)
                        Try
                            ' On failure, token keeps p.bpm, and that value is still sent as the
                            ' first form value below.
                            token = Mid(response, InStr(response, p.EH) + p.FH, p.GH)
                            token = token.Split(p.HH)(1)
                        Catch ex As Exception
                            Console.WriteLine(p.IH)
                        End Try

                        Dim apiClient As New WebClient
                        apiClient.Headers.Add(CType(p.JH, HttpRequestHeader), FrontState.EpisodeUserAgent)
                        apiClient.QueryString.Add(p.KH, token)
                        ' The pieces at indices 5 and 6 of viewerUrl become two of the form
                        ' values. A shorter viewerUrl throws into the outer Catch.
                        apiClient.QueryString.Add(p.LH, viewerUrl.Split(p.MH)(5))
                        apiClient.QueryString.Add(p.NH, viewerUrl.Split(p.OH)(6))
                        apiClient.QueryString.Add(p.PH, p.QH)

                        ' UploadValues posts the QueryString collection as the form body. Because
                        ' the same collection is also WebClient.QueryString, WebClient appends it
                        ' to the request address too, so each value travels both in the address
                        ' and in the body.
                        Dim apiResponse As String = System.Text.Encoding.UTF8.GetString(apiClient.UploadValues(p.RH, p.SH, apiClient.QueryString))
                        Dim episodeJson As JObject = JObject.Parse(apiResponse)

                        SetLabelLookup(episodeJson)
                        ' The settings token is converted to Boolean. False takes the branch that
                        ' shows only the title and offers to change the settings.
                        If comicSettings.SelectToken(p.TH).SelectToken(p.UH) Then
                            ' When the p.VH token does not equal p.WH, none of the fields are
                            ' filled, but RangePanel and OptionsPanel are still shown.
                            If episodeJson.SelectToken(p.VH).ToString = p.WH Then
                                contentCategory = episodeJson.SelectToken(p.XH).SelectToken(p.YH).ToString
                                Me.ContentTitleLabel.Text = DownloadService.DecodeUnicodeEscapes(episodeJson.SelectToken(p.ZH).SelectToken(p.bps).ToString)
                                Me.ViewCountLabel.Text = episodeJson.SelectToken(p.bpt).SelectToken(p.bpu).ToString

                                Try
                                    ' The token text is divided by p.bpx before it is split into
                                    ' parts. If the division fails, totalSeconds stays at −1 and
                                    ' the boxes stay at zero, because the Catch is empty.
                                    totalSeconds = episodeJson.SelectToken(p.bpv).SelectToken(p.bpw).ToString / p.bpx
                                    hoursPart = Int(totalSeconds / p.bpy)
                                    minutesPart = Int((totalSeconds - hoursPart * p.bpz) / p.bqa)
                                    secondsPart = totalSeconds - hoursPart * p.bqb - minutesPart * p.aI
                                    Me.durationHours.Value = hoursPart
                                    Me.durationMinutes.Value = minutesPart
                                    Me.durationSeconds.Value = secondsPart
                                Catch ex As Exception
                                End Try
                                Me.ResolutionLabel.Text = episodeJson.SelectToken(p.bI).SelectToken(p.cI).ToString
                                ' The label is looked up in the first element of FrontState.EpisodeLookup under
                                ' p.dI, keyed by the JSON value, then p.gI is replaced.
                                Me.CategoryLabel.Text = Replace(FrontState.EpisodeLookup.SelectToken(p.dI)(0).SelectToken(episodeJson.SelectToken(p.eI).SelectToken(p.fI).ToString), p.gI, p.hI)
                                Me.PreviewPictureBox.ImageLocation = episodeJson.SelectToken(p.iI).SelectToken(p.jI).ToString
                                Try
                                    token = episodeJson.SelectToken(p.kI).SelectToken(p.lI).ToString
                                    ' aok is built from the token's first two characters and the
                                    ' token itself twice. A token shorter than two characters
                                    ' gives a shorter prefix, since Mid stops at the end of the
                                    ' text.
                                    aok = p.mI & Mid(token, 1, 2) & p.nI & token & p.oI & token & p.pI
                                Catch ex As Exception
                                End Try
                            End If
                            Me.RangePanel.Visible = True
                            Me.RangePanel.Enabled = False
                            Me.OptionsPanel.Visible = True
                            ArrangePanels()
                        Else
                            Me.ContentTitleLabel.Text = DownloadService.DecodeUnicodeEscapes(episodeJson.SelectToken(p.qI).SelectToken(p.rI).ToString)
                            ' Yes rewrites three keys of the p.vI section, saves the whole
                            ' settings object back to the file and opens Joinform. The indexer
                            ' returns the section that lives inside comicSettings, so the edits
                            ' are part of what ToString writes.
                            If MessageBox.Show(p.sI, p.tI, MessageBoxButtons.YesNo, p.uI) = DialogResult.Yes Then
                                Dim section As JObject = comicSettings(p.vI)
                                section(p.wI) = p.xI
                                section(p.yI) = p.zI
                                section(p.AI) = False
                                File.WriteAllText(Application.StartupPath + p.BI, comicSettings.ToString)
                                My.Forms.Joinform.Show()
                            End If
                        End If
                        ' This path always exits here, so the OptionsPanel step after the chain is
                        ' skipped. The filled branch calls ArrangePanels itself.
                        Exit Sub
                    End If
                    Try
                        ' The worker starts without an argument. If it is still running,
                        ' RunWorkerAsync throws InvalidOperationException, which is dropped, so no
                        ' second run starts while one is active.
                        Me.BackgroundWorker1.RunWorkerAsync()
                    Catch ex As Exception
                    End Try

                    Try
                        ' From here on, each field is read inside its own Try, so one missing
                        ' marker loses only that field.
                        token = Mid(response, InStr(response, p.CI) + p.DI, p.EI)
                        Me.ContentTitleLabel.Text = Mid(token, 1, InStr(token, p.FI) - 1)
                    Catch ex As Exception
                        Console.WriteLine(p.GI)
                    End Try

                    Try
                        token = Mid(response, InStr(response, p.HI) + p.II, p.JI)
                        Me.CategoryLabel.Text = Mid(token, 1, InStr(token, p.KI) - 1)
                    Catch ex As Exception
                        Me.CategoryLabel.Text = p.LI
                        Console.WriteLine(p.MI)
                    End Try

                    Try
                        token = Mid(response, InStr(response, p.NI) + p.OI, p.PI)
                        Me.ResolutionLabel.Text = Mid(token, 1, InStr(token, p.QI) - 1)
                    Catch ex As Exception
                        Console.WriteLine(p.RI)
                    End Try

                    Try
                        token = Mid(response, InStr(response, p.SI) + p.TI, p.UI)
                        Me.ViewCountLabel.Text = Mid(token, 1, InStr(token, p.VI) - 1)
                    Catch ex As Exception
                        Console.WriteLine(p.WI)
                    End Try

                    ' When the first marker fails, a second one is tried without a guard. A
                    ' failure there reaches the outer Catch and hands the address to Edge.
                    Try
                        token = Mid(response, InStr(response, p.XI) + p.YI, p.ZI)
                        contentCategory = Mid(token, 1, InStr(token, p.bqc) - 1)
                    Catch ex As Exception
                        token = Mid(response, InStr(response, p.bqd) + p.bqe, p.bqf)
                        contentCategory = Mid(token, 1, InStr(token, p.bqg) - 1)
                    End Try

                    Try
                        token = Mid(response, InStr(response, p.bqh) + p.bqi, p.bqj)
                        Me.PreviewPictureBox.ImageLocation = Mid(token, 1, InStr(token, p.bqk) - 1)
                    Catch ex As Exception
                    End Try

                    Try
                        ' If either line fails, token keeps the text from the preview step, and
                        ' the date step below works on that text instead.
                        token = Mid(response, InStr(response, p.bql) + p.aJ, p.bJ)
                        token = Mid(token, 1, InStr(token, p.cJ) - 1)
                    Catch ex As Exception
                    End Try

                    Try
                        ' The token is read as two times: the part before p.eJ, and the part from
                        ' three characters past p.fJ. totalSeconds is the DateDiff between them in
                        ' the interval converted from p.dJ.
                        totalSeconds = DateDiff(CType(p.dJ, DateInterval), DateTime.Parse(Mid(token, 1, InStr(token, p.eJ) - 1)), DateTime.Parse(Mid(token, InStr(token, p.fJ) + 3)))
                        hoursPart = Int(totalSeconds / p.gJ)
                        minutesPart = Int((totalSeconds - hoursPart * p.hJ) / p.iJ)
                        secondsPart = totalSeconds - hoursPart * p.jJ - minutesPart * p.kJ

                        Me.durationHours.Value = hoursPart
                        Me.durationMinutes.Value = minutesPart
                        Me.durationSeconds.Value = secondsPart
                    Catch ex As Exception
                    End Try
                    Me.RangePanel.Visible = True
                    ' On this path RangePanel is shown but disabled, whatever the date step
                    ' produced.
                    Me.RangePanel.Enabled = False
                ElseIf InStr(currentAddress, p.lJ) Then
                    Me.NoticeLabel.Visible = True
                    ' contentId is the piece at index 3 of the address split on p.mJ. A shorter
                    ' address throws into the outer Catch.
                    Dim contentId As String = Split(currentAddress, p.mJ)(3)
                    ' When IsAlreadyListed returns True, nothing is requested.
                    If IsAlreadyListed(contentId) Then
                        MsgBox(p.nJ)
                        Exit Sub
                    End If
                    Try
                        Dim client As New WebClient
                        client.Headers.Add(CType(p.oJ, HttpRequestHeader), FrontState.UserAgent)
                        client.QueryString.Add(p.pJ, contentId)
                        ' As with apiClient above, the id goes both into the request address and
                        ' into the posted form.
                        Dim resultText As String = System.Text.Encoding.UTF8.GetString(client.UploadValues(p.qJ, p.rJ, client.QueryString))

                        Dim resultJson As JObject = JObject.Parse(resultText)
                        ' There are three outcomes: p.uJ together with p.xJ shows a message and
                        ' exits; p.uJ alone fills everything from JSON; anything else falls back
                        ' to scraping the page reply or to messages.
                        If resultJson.SelectToken(p.sJ).SelectToken(p.tJ).ToString = p.uJ Then
                            If resultJson.SelectToken(p.vJ).SelectToken(p.wJ).ToString = p.xJ Then
                                MsgBox(p.yJ, p.zJ)
                                Exit Sub
                            End If

                            Me.ContentTitleLabel.Text = DownloadService.DecodeUnicodeEscapes(resultJson.SelectToken(p.AJ).SelectToken(p.BJ).ToString)
                            Me.CategoryLabel.Text = Replace(FrontState.EpisodeLookup.SelectToken(p.CJ)(0).SelectToken(resultJson.SelectToken(p.DJ).SelectToken(p.EJ).ToString), p.FJ, p.GJ)
                            Me.ResolutionLabel.Text = resultJson.SelectToken(p.HJ).SelectToken(p.IJ).ToString
                            contentCategory = DownloadService.DecodeUnicodeEscapes(resultJson.SelectToken(p.JJ).SelectToken(p.KJ).ToString)
                            Try
                                token = Mid(currentAddress, InStr(currentAddress, p.LJ) + p.MJ)
                                token = Mid(token, 1, InStr(token, p.NJ) - 1)
                                aok = p.OJ & Mid(token, 1, 2) & p.PJ & token & p.QJ & token & p.RJ
                            Catch ex As Exception
                            End Try

                            Try
                                ' The preview is read from response, the page fetched before this
                                ' branch, not from resultText.
                                token = Mid(response, InStr(response, p.SJ) + p.TJ, p.UJ)
                                Me.PreviewPictureBox.ImageLocation = p.VJ & Mid(token, 1, InStr(token, p.WJ) - 1)
                            Catch ex As Exception
                                Try
                                    ' Fallback preview: an address of five pieces builds it from
                                    ' the piece at index 4; otherwise it is built from contentId,
                                    ' including that id's first two characters. If that fails too,
                                    ' the fixed p.bqr is used.
                                    If Split(currentAddress, p.XJ).Length = 5 Then
                                        Me.PreviewPictureBox.ImageLocation = p.YJ & Split(currentAddress, p.ZJ)(4) & p.bqm
                                    Else
                                        Me.PreviewPictureBox.ImageLocation = p.bqn & Mid(contentId, 1, 2) & p.bqo & contentId & p.bqp & contentId & p.bqq
                                    End If
                                Catch ex2 As Exception
                                    Me.PreviewPictureBox.ImageLocation = p.bqr
                                End Try
                            End Try

                            Me.ViewCountLabel.Text = p.bqs
                            ' elapsedTime receives JSON text and is converted when aoz uses it.
                            elapsedTime = resultJson.SelectToken(p.bqt).SelectToken(p.bqu).ToString
                            Me.SaveLabel2.Text = FormatSeconds(elapsedTime)
                            Me.ElapsedTimer.Enabled = True
                        Else
                            If resultJson.SelectToken(p.bqv).SelectToken(p.aK).ToString = p.bK Then
                                Try
                                    token = Mid(response, InStr(response, p.cK) + p.dK, p.eK)
                                    Me.ContentTitleLabel.Text = Mid(token, 1, InStr(token, p.fK) - 1)
                                Catch ex As Exception
                                    Me.ContentTitleLabel.Text = p.gK
                                End Try

                                Try
                                    token = Mid(response, InStr(response, p.hK) + p.iK, p.jK)
                                    Me.CategoryLabel.Text = Mid(token, 1, InStr(token, p.kK) - 1)
                                Catch ex As Exception
                                    Me.CategoryLabel.Text = p.lK
                                End Try

                                Try
                                    token = Mid(response, InStr(response, p.mK) + p.nK, p.oK)
                                    Me.ResolutionLabel.Text = Mid(token, 1, InStr(token, p.pK) - 1)
                                Catch ex As Exception
                                    Me.ResolutionLabel.Text = p.qK
                                End Try

                                Try
                                    token = Mid(response, InStr(response, p.rK) + p.sK, p.tK)
                                    contentCategory = Mid(token, 1, InStr(token, p.uK) - 1)
                                Catch ex As Exception
                                End Try

                                Try
                                    token = Mid(response, InStr(response, p.vK) + p.wK, p.xK)
                                    Me.PreviewPictureBox.ImageLocation = p.yK & Mid(token, 1, InStr(token, p.zK) - 1)
                                Catch ex As Exception
                                End Try

                                Try
                                    token = Mid(currentAddress, InStr(currentAddress, p.AK) + p.BK)
                                    token = Mid(token, 1, InStr(token, p.CK) - 1)
                                    aok = p.DK & Mid(token, 1, 2) & p.EK & token & p.FK & token & p.GK
                                Catch ex As Exception
                                End Try

                                Try
                                    token = Mid(response, InStr(response, p.HK) + p.IK, p.JK)
                                    token = Mid(token, 1, InStr(token, p.KK) - 1)
                                    elapsedTime = DateDiff(CType(p.LK, DateInterval), DateTime.Parse(token), DateTime.Now)
                                    Me.SaveLabel2.Text = FormatSeconds(elapsedTime)
                                    Me.ElapsedTimer.Enabled = True
                                Catch ex As Exception
                                End Try

                                Try
                                    Me.ViewCountLabel.Text = p.MK
                                Catch ex As Exception
                                End Try
                            Else
                                ' A four-piece address whose last piece is numeric is opened with
                                ' Process.Start, which hands it to the shell's default handler.
                                ' Four pieces with a non-numeric last piece get a different
                                ' message, and any other shape gets a third.
                                If Split(currentAddress, p.NK).Length = 4 Then
                                    If IsNumeric(currentAddress.Split(p.OK)(3)) Then
                                        MsgBox(p.PK & currentAddress & p.QK, p.RK)
                                        Process.Start(currentAddress)
                                        Exit Sub
                                    End If
                                    MsgBox(p.SK, p.TK)
                                    Exit Sub
                                End If
                                MsgBox(p.UK, p.VK)
                                Exit Sub
                            End If
                        End If
                    Catch ex As Exception
                        ' Any failure in the JSON route ends up here, including a reply that is
                        ' not JSON or a missing token. The same field-by-field scraping as above
                        ' then runs against the page reply, and fields set before the failure may
                        ' be overwritten.
                        Try
                            token = Mid(response, InStr(response, p.WK) + p.XK, p.YK)
                            Me.ContentTitleLabel.Text = Mid(token, 1, InStr(token, p.ZK) - 1)
                        Catch ex2 As Exception
                            Me.ContentTitleLabel.Text = p.bqw
                        End Try

                        Try
                            token = Mid(response, InStr(response, p.bqx) + p.bqy, p.bqz)
                            Me.CategoryLabel.Text = Mid(token, 1, InStr(token, p.bra) - 1)
                        Catch ex2 As Exception
                            Me.CategoryLabel.Text = p.brb
                        End Try

                        Try
                            token = Mid(response, InStr(response, p.brc) + p.brd, p.bre)
                            Me.ResolutionLabel.Text = Mid(token, 1, InStr(token, p.brf) - 1)
                        Catch ex2 As Exception
                            Me.ResolutionLabel.Text = p.aL
                        End Try

                        Try
                            token = Mid(response, InStr(response, p.bL) + p.cL, p.dL)
                            contentCategory = Mid(token, 1, InStr(token, p.eL) - 1)
                            Console.WriteLine(contentCategory)
                        Catch ex2 As Exception
                        End Try

                        Try
                            token = Mid(response, InStr(response, p.fL) + p.gL, p.hL)
                            Me.PreviewPictureBox.ImageLocation = p.iL & Mid(token, 1, InStr(token, p.jL) - 1)
                        Catch ex2 As Exception
                        End Try

                        Try
                            token = Mid(currentAddress, InStr(currentAddress, p.kL) + p.lL)
                            token = Mid(token, 1, InStr(token, p.mL) - 1)
                            aok = p.nL & Mid(token, 1, 2) & p.oL & token & p.pL & token & p.qL
                        Catch ex2 As Exception
                        End Try

                        Try
                            token = Mid(response, InStr(response, p.rL) + p.sL, p.tL)
                            token = Mid(token, 1, InStr(token, p.uL) - 1)
                            elapsedTime = DateDiff(CType(p.vL, DateInterval), DateTime.Parse(token), DateTime.Now)
                            Me.SaveLabel2.Text = FormatSeconds(elapsedTime)
                            Me.ElapsedTimer.Enabled = True
                        Catch ex2 As Exception
                        End Try

                        Try
                            Me.ViewCountLabel.Text = p.wL
                        Catch ex2 As Exception
                        End Try
                    End Try
                End If

            ElseIf siteKind = p.xL Then
                Dim apiUrl As String
                If InStr(currentAddress, p.yL) Then
                    ' With p.yL, the id runs from p.BL past p.AL to p.CL, with its length reduced
                    ' by p.EL. Otherwise it is the rest of the address from p.IL past p.HL.
                    apiUrl = p.zL & Mid(currentAddress, InStr(currentAddress, p.AL) + p.BL, InStr(currentAddress, p.CL) - InStr(currentAddress, p.DL) - p.EL) & p.FL
                Else
                    apiUrl = p.GL & Mid(currentAddress, InStr(currentAddress, p.HL) + p.IL) & p.JL
                End If

                CallByName(http, p.KL, CallType.Method, p.LL, apiUrl)
                CallByName(http, p.ML, CallType.Method, p.NL, p.OL)
                CallByName(http, p.PL, CallType.Method, p.QL, FrontState.UserAgent)
                CallByName(http, p.TL, CallType.Method)
                CallByName(http, p.UL, CallType.Method)
                response = CStr(CallByName(http, p.VL, CallType.Get))
                CallByName(http, p.WL, CallType.Method)

                Dim infoJson As JObject = JObject.Parse(response)
                Try
                    ' The Try works in reverse. If the reply has p.XL, ToString succeeds and only
                    ' a message is shown. When the token is absent, SelectToken returns Nothing,
                    ' ToString throws NullReferenceException, and the Catch fills in the details.
                    ' A failure inside that Catch reaches the outer Catch.
                    response = infoJson.SelectToken(p.XL).ToString
                    MsgBox(p.YL)
                Catch ex As Exception
                    totalSeconds = infoJson.SelectToken(p.ZL).ToString
                    hoursPart = Int(totalSeconds / p.brg)
                    minutesPart = Int((totalSeconds - hoursPart * p.brh) / p.bri)
                    secondsPart = totalSeconds - hoursPart * p.brj - minutesPart * p.brk
                    Me.durationHours.Value = hoursPart
                    Me.durationMinutes.Value = minutesPart
                    Me.durationSeconds.Value = secondsPart
                    ' The token is converted to Boolean. True hides RangePanel.
                    If infoJson.SelectToken(p.brl) Then
                        Me.RangePanel.Visible = False
                    Else
                        Me.RangePanel.Visible = True
                    End If
                    Me.ContentTitleLabel.Text = infoJson.SelectToken(p.brm).ToString
                    Me.ResolutionLabel.Text = infoJson.SelectToken(p.brn).ToString & p.bro
                    Me.CategoryLabel.Text = p.brp
                    Me.ViewCountLabel.Text = infoJson.SelectToken(p.aM).ToString
                    Me.PreviewPictureBox.ImageLocation = infoJson.SelectToken(p.bM).ToString
                End Try

            ElseIf siteKind = p.cM Then
                If InStr(currentAddress, p.dM) Then
                    ' saveSubfolder2 and the option box are set only for addresses containing p.dM.
                    saveSubfolder2 = Mid(currentAddress, InStr(currentAddress, p.eM) + p.fM)
                    Me.SaveCheckBox.Visible = True
                End If

                CallByName(http, p.gM, CallType.Method, p.hM, currentAddress)
                CallByName(http, p.iM, CallType.Method, p.jM, p.kM)
                CallByName(http, p.lM, CallType.Method, p.mM, FrontState.UserAgent)
                CallByName(http, p.pM, CallType.Method)
                CallByName(http, p.qM, CallType.Method)
                response = CStr(CallByName(http, p.rM, CallType.Get))
                CallByName(http, p.sM, CallType.Method)

                ' A second request, made with WebClient, fetches status text for the clip. Its
                ' address ends in a whole-second timestamp.
                Dim client As New WebClient
                client.Headers.Add(CType(p.tM, HttpRequestHeader), FrontState.UserAgent)
                client.Headers.Add(CType(p.uM, HttpRequestHeader), p.vM)
                ' The timestamp is the seconds elapsed since the p.wM base date, measured in UTC.
                ' Assigning the Double TotalSeconds to an Integer rounds to nearest, half to even,
                ' and a value past the Int32 range throws OverflowException.
                Dim elapsed As TimeSpan = DateTime.UtcNow - New DateTime(p.wM, 1, 1, 0, 0, 0, 0)
                Dim timestamp As Integer = elapsed.TotalSeconds
                ' clipKey is the piece at index 4 of the address, cut at the first p.zM only when
                ' p.yM is present.
                Dim clipKey As String = currentAddress.Split(p.xM)(4)
                If InStr(clipKey, p.yM) Then
                    clipKey = clipKey.Split(p.zM)(0)
                End If
                Dim statusText As String = client.DownloadString(p.AM & clipKey & p.BM & timestamp)

                ' Title and preview come from the page reply and the view count from statusText.
                ' None of these cuts is guarded, so a missing delimiter throws into the outer
                ' Catch.
                Dim segment As String = Mid(response, InStr(response, p.CM) + p.DM)
                segment = Mid(segment, 1, InStr(segment, p.EM) - 1)
                Me.ContentTitleLabel.Text = segment
                segment = Mid(response, InStr(response, p.FM) + p.GM)
                segment = Mid(segment, 1, InStr(segment, p.HM) - 1)
                Me.PreviewPictureBox.ImageLocation = segment
                segment = Mid(statusText, InStr(statusText, p.IM) + p.JM)
                Me.ViewCountLabel.Text = Mid(segment, 1, InStr(segment, p.KM) - 1)
                Me.CategoryLabel.Text = p.LM
                segment = Mid(response, InStr(response, p.MM) + p.NM, p.OM)
                Me.ResolutionLabel.Text = Mid(segment, 1, InStr(segment, p.PM) - 1)
                segment = Mid(response, InStr(response, p.QM) + p.RM, p.SM)
                ' The category takes two hops: first a window after p.QM, then the text past p.TM
                ' inside that window.
                segment = Mid(segment, InStr(segment, p.TM) + p.UM)
                contentCategory = Mid(segment, 1, InStr(segment, p.VM) - 1)

                ' Three outcomes: p.WM shows a disabled RangePanel, p.brw sets a countdown, anything
                ' else shows a message and stops.
                If InStr(statusText, p.WM) Then
                    ' The duration is read only when p.XM is in the page. Otherwise the zeroed
                    ' boxes and the −1 in totalSeconds remain, while the panel is still shown
                    ' disabled.
                    If InStr(response, p.XM) Then
                        segment = Mid(response, InStr(response, p.YM) + 3, p.ZM)
                        totalSeconds = Mid(segment, 1, InStr(segment, p.brq) - 1)
                        hoursPart = Int(totalSeconds / p.brr)
                        minutesPart = Int((totalSeconds - hoursPart * p.brs) / p.brt)
                        secondsPart = totalSeconds - hoursPart * p.bru - minutesPart * p.brv
                        Me.durationHours.Value = hoursPart
                        Me.durationMinutes.Value = minutesPart
                        Me.durationSeconds.Value = secondsPart
                    End If
                    Me.RangePanel.Visible = True
                    Me.RangePanel.Enabled = False
                ElseIf InStr(statusText, p.brw) Then
                    segment = Mid(statusText, InStr(statusText, p.brx) + p.bry)
                    ' CInt converts the first piece after p.bry. Text that is not numeric throws
                    ' InvalidCastException into the outer Catch.
                    elapsedTime = CInt(segment.Split(p.brz)(0))
                    Me.SaveLabel2.Text = FormatSeconds(elapsedTime)
                    Me.ElapsedTimer.Enabled = True
                    Me.RangePanel.Visible = False
                Else
                    segment = Mid(statusText, InStr(statusText, p.aN) + p.bN)
                    MsgBox(p.cN & CInt(segment.Split(p.dN)(0)) & p.eN)
                    ' Clearing currentAddress makes the next paste of the same text count as a new
                    ' address at the top of this handler.
                    currentAddress = p.fN
                    Exit Sub
                End If

            ElseIf InStr(currentAddress, p.gN) Then
                If InStr(currentAddress, p.hN) Then
                    ' Everything from the first p.iN onward is dropped, and the shortened address
                    ' is the one requested and stored.
                    currentAddress = currentAddress.Split(p.iN)(0)

                    CallByName(http, p.jN, CallType.Method, p.kN, currentAddress)
                    CallByName(http, p.lN, CallType.Method, p.mN, p.nN)
                    CallByName(http, p.oN, CallType.Method, p.pN, FrontState.UserAgent)
                    CallByName(http, p.sN, CallType.Method)
                    CallByName(http, p.tN, CallType.Method)
                    response = CStr(CallByName(http, p.uN, CallType.Get))
                    CallByName(http, p.vN, CallType.Method)

                    Dim segment As String = Mid(response, InStr(response, p.wN) + p.xN, p.yN)
                    Me.ContentTitleLabel.Text = WebUtility.UrlDecode(Mid(segment, 1, InStr(segment, p.zN) - 1))
                    segment = Mid(response, InStr(response, p.AN) + p.BN)
                    segment = Mid(segment, 1, InStr(segment, p.CN) - 1)
                    Me.PreviewPictureBox.ImageLocation = segment
                    segment = Mid(response, InStr(response, p.DN) + p.EN, p.FN)
                    Me.ViewCountLabel.Text = Mid(segment, 1, InStr(segment, p.GN) - 1)
                    segment = Mid(response, InStr(response, p.HN) + p.IN, p.JN)
                    Me.ResolutionLabel.Text = Mid(segment, 1, InStr(segment, p.KN) - 1)
                    Me.CategoryLabel.Text = p.LN
                    segment = Mid(response, InStr(response, p.MN) + p.NN, p.ON)
                    ' p.QN is added to the text before p.PN, and the addition converts that text
                    ' to a number.
                    totalSeconds = Mid(segment, 1, InStr(segment, p.PN) - 1) + p.QN
                    hoursPart = Int(totalSeconds / p.RN)
                    minutesPart = Int((totalSeconds - hoursPart * p.SN) / p.TN)
                    secondsPart = totalSeconds - hoursPart * p.UN - minutesPart * p.VN
                    Me.durationHours.Value = hoursPart
                    Me.durationMinutes.Value = minutesPart
                    Me.durationSeconds.Value = secondsPart
                    Me.RangePanel.Visible = True
                    Me.RangePanel.Enabled = False
                    ' captureWhole is set together with a disabled RangePanel, as in the other
                    ' kinds whose details are read from a page.
                    captureWhole = True
                ElseIf InStr(currentAddress, p.WN) Then
                    Dim client As New WebClient
                    client.Headers.Add(CType(p.XN, HttpRequestHeader), p.YN)
                    client.Headers.Add(CType(p.ZN, HttpRequestHeader), FrontState.UserAgent)
                    ' This page is fetched with its own WebClient and header values, not with the
                    ' shared request object.
                    response = client.DownloadString(currentAddress)

                    Dim keyA As String = p.bsa
                    Dim keyB As String = p.bsb
                    Try
                        ' Each key is the second piece of a window after its marker. If either is
                        ' missing, the user gets a message and the handler stops.
                        keyA = Mid(response, InStr(response, p.bsc) + p.bsd, p.bse).Split(p.bsf)(1)
                        keyB = Mid(response, InStr(response, p.bsg) + p.bsh, p.bsi).Split(p.bsj)(1)
                    Catch ex As Exception
                        MsgBox(p.aO, p.bO, p.cO)
                        Exit Sub
                    End Try

                    ' Assigning through the indexer replaces the earlier value of that header
                    ' instead of adding a second one.
                    client.Headers(CType(p.dO, HttpRequestHeader)) = p.eO
                    response = client.DownloadString(p.fO & keyA & p.gO & keyB)
                    Dim videoJson As JObject = JObject.Parse(response)
                    totalSeconds = videoJson.SelectToken(p.hO).SelectToken(p.iO)(0).SelectToken(p.jO).ToString
                    hoursPart = Int(totalSeconds / p.kO)
                    minutesPart = Int((totalSeconds - hoursPart * p.lO) / p.mO)
                    secondsPart = totalSeconds - hoursPart * p.nO - minutesPart * p.oO
                    Me.durationHours.Value = hoursPart
                    Me.durationMinutes.Value = minutesPart
                    Me.durationSeconds.Value = secondsPart
                    Me.RangePanel.Visible = True
                    Me.RangePanel.Enabled = False

                    Me.ContentTitleLabel.Text = DownloadService.DecodeUnicodeEscapes(videoJson.SelectToken(p.pO).SelectToken(p.qO).ToString)
                    ' The last element is picked with Count − 1 of the p.tO and p.uO array. An
                    ' empty array gives index −1 and throws into the outer Catch.
                    Me.ResolutionLabel.Text = videoJson.SelectToken(p.rO).SelectToken(p.sO)(videoJson.SelectToken(p.tO).SelectToken(p.uO).Count - 1).SelectToken(p.vO).SelectToken(p.wO).ToString & p.xO
                    Me.CategoryLabel.Text = p.yO
                    Me.ViewCountLabel.Text = videoJson.SelectToken(p.zO).SelectToken(p.AO).ToString

                    Me.PreviewPictureBox.ImageLocation = videoJson.SelectToken(p.BO).SelectToken(p.CO).SelectToken(p.DO).ToString
                    ' directSourceUrl comes from the last element of the p.EO and p.FO array,
                    ' picked the same way as for the resolution above.
                    directSourceUrl = videoJson.SelectToken(p.EO).SelectToken(p.FO)(videoJson.SelectToken(p.GO).SelectToken(p.HO).Count - 1).SelectToken(p.IO).ToString
                    useDirectSource = True
                Else
                    ' A piece at index 4 equal to p.KO stops with a message. Next, each of three
                    ' markers hands the address to CaptureCurrentAddress and stops, and an address
                    ' with none of them gets a message.
                    If currentAddress.Split(p.JO)(4) = p.KO Then
                        MsgBox(p.LO)
                        Exit Sub
                    End If
                    If InStr(currentAddress, p.MO) Then
                        CaptureCurrentAddress()
                        Exit Sub
                    End If
                    If InStr(currentAddress, p.NO) Then
                        CaptureCurrentAddress()
                        Exit Sub
                    End If
                    If InStr(currentAddress, p.OO) Then
                        CaptureCurrentAddress()
                        Exit Sub
                    End If
                    MsgBox(p.PO)
                    Exit Sub
                End If

            ElseIf siteKind = p.QO Then
                ' This kind has no details lookup; the address goes straight to
                ' CaptureCurrentAddress.
                CaptureCurrentAddress()
                Exit Sub

            ElseIf siteKind = p.RO Then
                If InStr(currentAddress, p.SO) Then
                    ' As in the p.gN branch, the address is cut at the first p.TO, and the
                    ' shortened form is the one requested and stored.
                    currentAddress = currentAddress.Split(p.TO)(0)

                    CallByName(http, p.UO, CallType.Method, p.VO, currentAddress)
                    CallByName(http, p.WO, CallType.Method, p.XO, p.YO)
                    CallByName(http, p.ZO, CallType.Method, p.bsk, FrontState.UserAgent)
                    CallByName(http, p.bsn, CallType.Method)
                    CallByName(http, p.bso, CallType.Method)
                    response = CStr(CallByName(http, p.bsp, CallType.Get))
                    CallByName(http, p.bsq, CallType.Method)

                    Dim segment As String = Mid(response, InStr(response, p.bsr) + p.bss, p.bst)
                    Me.ContentTitleLabel.Text = WebUtility.UrlDecode(Mid(segment, 1, InStr(segment, p.aP) - 1))
                    segment = Mid(response, InStr(response, p.bP) + p.cP)
                    segment = Mid(segment, 1, InStr(segment, p.dP) - 1)
                    Me.PreviewPictureBox.ImageLocation = segment
                    segment = Mid(response, InStr(response, p.eP) + p.fP, p.gP)
                    contentCategory = Mid(segment, 1, InStr(segment, p.hP) - 1)
                    segment = Mid(response, InStr(response, p.iP) + p.jP, p.kP)
                    Me.ViewCountLabel.Text = Mid(segment, 1, InStr(segment, p.lP) - 1)
                    segment = Mid(response, InStr(response, p.mP) + p.nP, p.oP)
                    totalSeconds = Mid(segment, 1, InStr(segment, p.pP) - 1)
                    hoursPart = Int(totalSeconds / p.qP)
                    minutesPart = Int((totalSeconds - hoursPart * p.rP) / p.sP)
                    secondsPart = totalSeconds - hoursPart * p.tP - minutesPart * p.uP
                    Me.durationHours.Value = hoursPart
                    Me.durationMinutes.Value = minutesPart
                    Me.durationSeconds.Value = secondsPart
                    Me.CategoryLabel.Text = p.vP
                    Me.ResolutionLabel.Text = p.wP
                    Me.RangePanel.Visible = True
                    Me.RangePanel.Enabled = False
                    captureWhole = True
                End If

            ElseIf InStr(currentAddress, p.xP) Then
                ' This kind requires p.yP in the address; without it, only a message is shown.
                If InStr(currentAddress, p.yP) = 0 Then
                    MsgBox(p.zP)
                    Exit Sub
                End If

                ' clipKey is the piece at index 7 of the address split on p.AP, cut before the
                ' first p.BP. Fewer pieces throw into the outer Catch.
                Dim clipKey As String = currentAddress.Split(p.AP)(7).Split(p.BP)(0)
                Dim client As New WebClient
                client.Headers.Add(CType(p.CP, HttpRequestHeader), p.DP)
                client.Headers.Add(CType(p.EP, HttpRequestHeader), FrontState.UserAgent)
                response = client.DownloadString(p.FP & clipKey & p.GP)
                Dim clipJson As JObject = JObject.Parse(response)
                Try
                    Dim durationText As String = clipJson.SelectToken(p.HP).SelectToken(p.IP).SelectToken(p.JP).ToString
                    ' Digits are read as SS, MMSS or HHMMSS, so "012345" gives 1, 23 and 45.
                    ' For any other length no case runs, and the parts stay at the 0 set here.
                    hoursPart = 0 : minutesPart = 0 : secondsPart = 0
                    Select Case Len(durationText)
                        Case 2
                            hoursPart = 0
                            minutesPart = 0
                            ' The text becomes a number by the time it reaches the duration box at
                            ' the latest, so text that is not numeric throws into the Catch below.
                            secondsPart = durationText
                            Me.durationHours.Value = hoursPart
                            Me.durationMinutes.Value = minutesPart
                            Me.durationSeconds.Value = secondsPart
                        Case 4
                            hoursPart = 0
                            minutesPart = Mid(durationText, 1, 2)
                            secondsPart = Mid(durationText, 3, 2)
                            Me.durationHours.Value = hoursPart
                            Me.durationMinutes.Value = minutesPart
                            Me.durationSeconds.Value = secondsPart
                        Case 6
                            hoursPart = Mid(durationText, 1, 2)
                            minutesPart = Mid(durationText, 3, 2)
                            secondsPart = Mid(durationText, 5, 2)
                            Me.durationHours.Value = hoursPart
                            Me.durationMinutes.Value = minutesPart
                            Me.durationSeconds.Value = secondsPart
                    End Select
                    ' totalSeconds is rebuilt from the three parts with p.KP and p.LP as
                    ' multipliers, so when no length matches it comes out 0.
                    totalSeconds = hoursPart * p.KP + minutesPart * p.LP + secondsPart
                Catch ex As Exception
                    ' Any parse failure leaves totalSeconds at 0.
                    totalSeconds = 0
                End Try
                Me.RangePanel.Visible = True
                Me.RangePanel.Enabled = False
                Me.ContentTitleLabel.Text = clipJson.SelectToken(p.MP).SelectToken(p.NP).SelectToken(p.OP).ToString
                Me.ResolutionLabel.Text = clipJson.SelectToken(p.PP).SelectToken(p.QP).SelectToken(p.RP).SelectToken(p.SP).ToString
                Me.CategoryLabel.Text = p.TP
                Me.ViewCountLabel.Text = clipJson.SelectToken(p.UP).SelectToken(p.VP).SelectToken(p.WP).ToString
                Me.PreviewPictureBox.ImageLocation = clipJson.SelectToken(p.XP).SelectToken(p.YP).SelectToken(p.ZP).ToString
                directSourceUrl = clipJson.SelectToken(p.bsu).SelectToken(p.bsv).SelectToken(p.bsw).SelectToken(p.bsx).ToString
                useDirectSource = True

            ElseIf InStr(currentAddress, p.bsy) Then
                If InStr(currentAddress, p.bsz) Then
                    ' clipId is the text from p.btb past p.bta up to the first p.btc.
                    Dim clipId As String = Mid(currentAddress, InStr(currentAddress, p.bta) + p.btb).Split(p.btc)(0)

                    Dim client As New WebClient
                    client.Headers.Add(CType(p.btd, HttpRequestHeader), p.aQ)
                    client.Headers.Add(CType(p.bQ, HttpRequestHeader), FrontState.UserAgent)
                    response = client.DownloadString(p.cQ & clipId)
                    Dim clipJson As JObject = JObject.Parse(response)
                    Me.RangePanel.Visible = True
                    Me.RangePanel.Enabled = False
                    Me.ContentTitleLabel.Text = clipJson.SelectToken(p.dQ).ToString
                    Me.CategoryLabel.Text = p.eQ
                    Me.ViewCountLabel.Text = p.fQ
                    Me.PreviewPictureBox.ImageLocation = clipJson.SelectToken(p.gQ).ToString
                    ' The second request needs accessKey from the first reply. That second reply
                    ' supplies the resolution, the duration and the direct source, and it reuses
                    ' the same WebClient and headers.
                    Dim accessKey As String = clipJson.SelectToken(p.hQ).ToString
                    response = client.DownloadString(p.iQ & clipId & p.jQ & accessKey)
                    clipJson = JObject.Parse(response)
                    Me.ResolutionLabel.Text = clipJson.SelectToken(p.kQ).ToString

                    totalSeconds = clipJson.SelectToken(p.lQ).ToString
                    hoursPart = Int(totalSeconds / p.mQ)
                    minutesPart = Int((totalSeconds - hoursPart * p.nQ) / p.oQ)
                    secondsPart = totalSeconds - hoursPart * p.pQ - minutesPart * p.qQ
                    Me.durationHours.Value = hoursPart
                    Me.durationMinutes.Value = minutesPart
                    Me.durationSeconds.Value = secondsPart

                    directSourceUrl = clipJson.SelectToken(p.rQ).ToString
                    useDirectSource = True
                End If

            ElseIf InStr(currentAddress, p.sQ) Then
                If InStr(currentAddress, p.tQ) Then
                    ' Mid here starts at p.uQ itself, so the marker stays in the text, and the id
                    ' is then cut at both p.vQ and p.wQ.
                    Dim clipId As String = Mid(currentAddress, InStr(currentAddress, p.uQ)).Split(p.vQ)(0).Split(p.wQ)(0)

                    Dim client As New WebClient
                    client.Headers.Add(CType(p.xQ, HttpRequestHeader), p.yQ)
                    client.Headers.Add(CType(p.zQ, HttpRequestHeader), FrontState.UserAgent)
                    Dim clipJson As JObject
                    ' Which address is used depends on p.AQ in the address, and the reads below
                    ' use the same paths for either reply.
                    If InStr(currentAddress, p.AQ) Then
                        response = client.DownloadString(p.BQ & clipId)
                    Else
                        response = client.DownloadString(p.CQ & clipId)
                    End If
                    clipJson = JObject.Parse(response)

                    totalSeconds = clipJson.SelectToken(p.DQ).SelectToken(p.EQ).SelectToken(p.FQ).ToString
                    hoursPart = Int(totalSeconds / p.GQ)
                    minutesPart = Int((totalSeconds - hoursPart * p.HQ) / p.IQ)
                    secondsPart = totalSeconds - hoursPart * p.JQ - minutesPart * p.KQ
                    Me.durationHours.Value = hoursPart
                    Me.durationMinutes.Value = minutesPart
                    Me.durationSeconds.Value = secondsPart

                    Me.ContentTitleLabel.Text = clipJson.SelectToken(p.LQ).SelectToken(p.MQ).SelectToken(p.NQ).ToString
                    Me.ResolutionLabel.Text = p.OQ
                    Me.CategoryLabel.Text = p.PQ
                    Me.ViewCountLabel.Text = p.QQ
                    Me.PreviewPictureBox.ImageLocation = clipJson.SelectToken(p.RQ).SelectToken(p.SQ).SelectToken(p.TQ).ToString
                    Me.RangePanel.Visible = True
                    Me.RangePanel.Enabled = False

                    directSourceUrl = clipJson.SelectToken(p.UQ).SelectToken(p.VQ).SelectToken(p.WQ).ToString
                    useDirectSource = True
                Else
                    ' An address of this kind without p.tQ ends with one of two messages,
                    ' depending on p.XQ.
                    If InStr(currentAddress, p.XQ) Then
                        MsgBox(p.YQ)
                        Exit Sub
                    End If
                    MsgBox(p.ZQ)
                    Exit Sub
                End If

            ElseIf siteKind = p.bte Then
                CallByName(http, p.btf, CallType.Method, p.btg, currentAddress)
                CallByName(http, p.bth, CallType.Method, p.bti, p.btj)
                CallByName(http, p.btk, CallType.Method, p.btl, FrontState.UserAgent)
                CallByName(http, p.aR, CallType.Method)
                CallByName(http, p.bR, CallType.Method)
                response = CStr(CallByName(http, p.cR, CallType.Get))
                CallByName(http, p.dR, CallType.Method)

                Dim segment As String = p.eR
                captureWhole = True
                ' The page text is taken from the fixed position p.fR onward before p.gR is
                ' searched for, so a p.gR earlier in the page is not found.
                segment = Mid(response, p.fR)
                segment = Mid(segment, InStr(segment, p.gR) + p.hR, p.iR)
                segment = Mid(segment, 1, InStr(segment, p.jR) - 1).TrimEnd()
                ' The title drops its last character and then gets two replacements. An empty
                ' segment makes the length −1, and Mid throws into the outer Catch.
                Me.ContentTitleLabel.Text = Mid(segment, 1, segment.Length - 1).Replace(p.kR, p.lR).Replace(p.mR, p.nR)
                Me.CategoryLabel.Text = p.oR
                Try
                    segment = Mid(response, InStr(response, p.pR) + p.qR, p.rR)
                    Me.ResolutionLabel.Text = Mid(segment, 1, InStr(segment, p.sR) - 1)
                Catch ex As Exception
                    Console.WriteLine(p.tR)
                End Try

                Try
                    segment = Mid(response, InStr(response, p.uR) + p.vR, p.wR)
                    Me.ViewCountLabel.Text = Mid(segment, 1, InStr(segment, p.xR) - 1)
                Catch ex As Exception
                    Console.WriteLine(p.yR)
                End Try

                Try
                    segment = Mid(response, InStr(response, p.zR) + p.AR, p.BR)
                    contentCategory = Mid(segment, 1, InStr(segment, p.CR) - 1)
                Catch ex As Exception
                    Console.WriteLine(p.DR)
                End Try

                Try
                    segment = Mid(response, InStr(response, p.ER) + p.FR, p.GR)
                    Me.PreviewPictureBox.ImageLocation = Mid(segment, 1, InStr(segment, p.HR) - 1)
                Catch ex As Exception
                End Try

                Try
                    ' This kind has no duration. totalSeconds and the boxes are set to zero,
                    ' unlike the −1 left by branches that never read one.
                    totalSeconds = 0
                    Me.durationHours.Value = Decimal.Zero
                    Me.durationMinutes.Value = Decimal.Zero
                    Me.durationSeconds.Value = Decimal.Zero
                Catch ex As Exception
                End Try
                Me.RangePanel.Visible = True
                Me.RangePanel.Enabled = False

            ElseIf siteKind = p.IR Then
                If MessageBox.Show(p.JR, p.KR, MessageBoxButtons.YesNo, p.LR) = DialogResult.Yes Then
                    ' slot is read before CaptureAddress runs, so the job's RowIndex and the
                    ' worker used both follow DownloadCount as it stood before the capture.
                    Dim slot As Integer = FrontState.DownloadCount
                    CaptureAddress(currentAddress, p.MR, True)
                    Dim job As New DownloadJob With {.ItemKey = currentAddress, .RowIndex = slot}
                    Try
                        ' RemoveHandler for a handler that is not attached does nothing, so the
                        ' swap works whether or not this worker ran before. An index outside
                        ' DownloadWorkers or a busy worker throws, and that error is dropped: no
                        ' job starts, yet the panels below still switch.
                        RemoveHandler FrontState.DownloadWorkers(slot).DoWork, AddressOf RowWorker_DoWork
                        AddHandler FrontState.DownloadWorkers(slot).DoWork, AddressOf DirGetWorker_DoWork
                        FrontState.DownloadWorkers(slot).RunWorkerAsync(job)
                    Catch ex As Exception
                    End Try
                    Me.OptionsPanel.Visible = False
                    Me.SamplePanel.Visible = True
                    Me.HistoryPanel.Visible = False
                    Me.ListPanel.Visible = False
                    ArrangePanels()
                    Me.OnClientSizeChanged(EventArgs.Empty)
                End If
                Exit Sub

            ElseIf siteKind = p.NR Or InStr(currentAddress, p.OR) Then
                If MessageBox.Show(p.PR, p.QR, MessageBoxButtons.YesNo, p.RR) = DialogResult.Yes Then
                    Dim slot As Integer = FrontState.DownloadCount
                    CaptureAddress(currentAddress, p.SR, True)
                    Dim job As New DownloadJob With {.ItemKey = currentAddress, .RowIndex = slot}
                    Try
                        RemoveHandler FrontState.DownloadWorkers(slot).DoWork, AddressOf RowWorker_DoWork
                        AddHandler FrontState.DownloadWorkers(slot).DoWork, AddressOf DirGetWorker_DoWork
                        FrontState.DownloadWorkers(slot).RunWorkerAsync(job)
                    Catch ex As Exception
                    End Try
                    Me.OptionsPanel.Visible = False
                    Me.SamplePanel.Visible = True
                    Me.HistoryPanel.Visible = False
                    Me.ListPanel.Visible = False
                    ArrangePanels()
                    Me.OnClientSizeChanged(EventArgs.Empty)
                End If
                Exit Sub

            ElseIf siteKind = p.TR Then
                If MessageBox.Show(p.UR, p.VR, MessageBoxButtons.YesNo, p.WR) = DialogResult.Yes Then
                    Dim slot As Integer = FrontState.DownloadCount
                    CaptureAddress(currentAddress, p.XR, True)
                    Dim job As New DownloadJob With {.ItemKey = currentAddress, .RowIndex = slot}
                    Try
                        RemoveHandler FrontState.DownloadWorkers(slot).DoWork, AddressOf RowWorker_DoWork
                        AddHandler FrontState.DownloadWorkers(slot).DoWork, AddressOf DirGetWorker_DoWork
                        FrontState.DownloadWorkers(slot).RunWorkerAsync(job)
                    Catch ex As Exception
                    End Try
                    Me.OptionsPanel.Visible = False
                    Me.SamplePanel.Visible = True
                    Me.HistoryPanel.Visible = False
                    Me.ListPanel.Visible = False
                    ArrangePanels()
                    Me.OnClientSizeChanged(EventArgs.Empty)
                End If
                Exit Sub

            ElseIf siteKind = p.YR Then
                If MessageBox.Show(p.ZR, p.bto, MessageBoxButtons.YesNo, p.btp) = DialogResult.Yes Then
                    ' This kind and the next show SamplePanel before capturing, while the three
                    ' before them show it afterwards. The panel state at the end is the same.
                    Me.SamplePanel.Visible = True
                    Dim slot As Integer = FrontState.DownloadCount
                    CaptureAddress(currentAddress, p.btq, True)
                    Dim job As New DownloadJob With {.ItemKey = currentAddress, .RowIndex = slot}
                    Try
                        RemoveHandler FrontState.DownloadWorkers(slot).DoWork, AddressOf RowWorker_DoWork
                        AddHandler FrontState.DownloadWorkers(slot).DoWork, AddressOf DirGetWorker_DoWork
                        FrontState.DownloadWorkers(slot).RunWorkerAsync(job)
                    Catch ex As Exception
                    End Try

                    Me.OptionsPanel.Visible = False
                    Me.HistoryPanel.Visible = False
                    Me.ListPanel.Visible = False
                    ArrangePanels()
                    Me.OnClientSizeChanged(EventArgs.Empty)
                End If
                Exit Sub

            ElseIf siteKind = p.btr Then
                If MessageBox.Show(p.bts, p.btt, MessageBoxButtons.YesNo, p.btu) = DialogResult.Yes Then
                    Me.SamplePanel.Visible = True
                    Dim slot As Integer = FrontState.DownloadCount
                    CaptureAddress(currentAddress, p.btv, True)
                    Dim job As New DownloadJob With {.ItemKey = currentAddress, .RowIndex = slot}
                    Try
                        RemoveHandler FrontState.DownloadWorkers(slot).DoWork, AddressOf RowWorker_DoWork
                        AddHandler FrontState.DownloadWorkers(slot).DoWork, AddressOf DirGetWorker_DoWork
                        FrontState.DownloadWorkers(slot).RunWorkerAsync(job)
                    Catch ex As Exception
                    End Try

                    Me.OptionsPanel.Visible = False
                    Me.HistoryPanel.Visible = False
                    Me.ListPanel.Visible = False
                    ArrangePanels()
                    Me.OnClientSizeChanged(EventArgs.Empty)
                End If
                Exit Sub

            Else
                ' An address matching none of the kinds gets a message and stops.
                MsgBox(p.btw, p.btx, p.aS)
                Exit Sub
            End If

            ' Only branches that finish without Exit Sub reach this point. The options panel is
            ' shown and the layout is arranged for the new details.
            Me.OptionsPanel.Visible = True
            ArrangePanels()

        Catch ex As Exception
            ' Every exception not caught locally lands here. Edge gets currentAddress as it stands at
            ' that point, possibly rewritten.
            My.Forms.Edge.Show()
            My.Forms.Edge.OpenAddress(currentAddress)
        End Try

    End Sub

End Class
