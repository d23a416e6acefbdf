' Fetches playlist-style text with WebClient, splits it into lines, and walks them as marker lines
' that set flags, each followed by a URI line that the flags let through. Each URI is resolved
' against the playlist address. DownloadPlaylist turns the accepted URIs into a download row on
' the front form and passes them to StartUpdate. FetchMediaInfo instead builds a JObject with one
' entry per URI, holding a scaled step value and a size summed from a second fetch of that URI.
' Both copy every RuntimeState.ExtraHeaders entry into their request, and CheckDownloadStatus
' probes a URL and queues it with a status code.
Imports System.Data.Common
Imports System.Data
Imports System.Text.RegularExpressions
Partial Module DownloadService

    ''' <summary>
    ''' kkind does two jobs. When it equals PM2, the text is fetched from url into kkind. When it
    ''' contains faf, the url is resolved and the method calls itself. Otherwise kkind is treated as
    ''' the playlist text already. Returns False on a failed fetch, a non-absolute url, or an armed
    ''' URI line before any chk1 marker; otherwise it starts a download and returns True.
    ''' </summary>
    Public Function DownloadPlaylist(ByVal url As String, ByVal path As String, Optional chk As Boolean = True, Optional kkind As String = "-", Optional coo As String = "", Optional pv As String = "") As Boolean
        If kkind = MessageTexts.PM2 Then
            Dim w3 As New System.Net.WebClient
            w3.Headers.Add(CType(MessageTexts.QM2, Net.HttpRequestHeader), MessageTexts.RM2)
            If coo <> MessageTexts.SM2 Then w3.Headers.Add(CType(MessageTexts.TM2, Net.HttpRequestHeader), coo)
            If pv <> MessageTexts.UM2 Then w3.Headers.Add(CType(MessageTexts.VM2, Net.HttpRequestHeader), pv)

            If RuntimeState.ExtraHeaders.Count > 0 Then

                ' Headers from RuntimeState.ExtraHeaders are copied by token path; an entry that fails to
                ' apply is skipped.
                Dim tk As Newtonsoft.Json.Linq.JToken = RuntimeState.ExtraHeaders.First
                ' The loop steps through sibling tokens with Next, once per top-level property,
                ' using Path as both the header name and the key to read the value back.
                For i = 0 To RuntimeState.ExtraHeaders.Count - 1
                    Try
                        w3.Headers(tk.Path) = RuntimeState.ExtraHeaders(tk.Path).ToString
                    Catch ex As Exception

                    End Try
                    tk = tk.Next
                Next
            End If
            Try
                ' On success the body replaces kkind, so the parsing below reads the fetched text
                ' rather than the mode value.
                kkind = w3.DownloadString(url)

                RecordEventAsync(MessageTexts.WM2, MessageTexts.XM2, False, MessageTexts.YM2)
            Catch ex As Exception
                ' chk only decides whether the error is shown; the result is False either way.
                If chk Then ShowError(ex, MessageTexts.fae, String.Format(MessageTexts.ZM2, url), True)
                Return False
            End Try
        ElseIf InStr(kkind, MessageTexts.faf) Then
            ' The nested call gets the resolved link with this call's cookie, pv and chk, and kind
            ' fag; its result is returned as is.
            Return DownloadPlaylist(ResolveDownloadLink(url, False, coo, pv, chk, kkind, True, False), path, chk, MessageTexts.fag, coo, pv)
        End If

        ' Splitting on either character means adjacent separators yield empty pieces, which the
        ' Length check below skips.
        Dim _ChkF As String() = kkind.Split(New Char() {AppConstants.cdf, AppConstants.cdg})

        Dim url0s As New ArrayList
        Dim url1s As New ArrayList

        Try
            ' A url that is not an absolute URI throws here; the Catch then starts no download and
            ' returns False.
            Dim _URI As New Uri(url)
            ' chkF is armed by a marker starting with fai and is consumed by the next accepted URI
            ' line. chk1, once set by a marker containing both faj and fak, stays set for the rest
            ' of the text.
            Dim chkF As Boolean = False
            Dim chk1 As Boolean = False

            For ic = 0 To _ChkF.Length - 1
                If _ChkF(ic).Length > 0 Then
                    ' Marker lines are recognised by their first character alone; they only update
                    ' flags and never add a URL.
                    If _ChkF(ic).Substring(0, 1) = MessageTexts.fah Then
                        If _ChkF(ic).StartsWith(MessageTexts.fai) Then
                            chkF = True
                        ElseIf InStr(_ChkF(ic), MessageTexts.faj) > 0 Then
                            If InStr(_ChkF(ic), MessageTexts.fak) > 0 Then
                                chk1 = True
                            End If
                        End If
                    ElseIf _ChkF(ic).Trim <> MessageTexts.fal Then
                        ' A URI line with no armed fai marker before it is skipped, and lines that
                        ' trim to fal are ignored.
                        If chkF Then
                            If chk1 Then
                                chkF = False
                                Try
                                    ' Relative entries are resolved against the playlist address.
                                    ' An entry that fails to resolve is dropped, and chkF stays
                                    ' cleared.
                                    url1s.Add(New Uri(_URI, _ChkF(ic)).ToString)
                                Catch ex As Exception

                                End Try

                            Else
                                ' An armed URI line seen before any chk1 marker abandons the whole
                                ' playlist before a download row exists.
                                Return False
                            End If

                        End If
                    End If
                End If
            Next
        Catch ex As Exception
            Return False
        End Try
        ' The current DownloadCount becomes this row's index, and the same index is used for the
        ' progress bar, StartUpdate and the pulse timer below.
        Dim i3 As Integer = FrontState.DownloadCount
        My.Forms.front.AddDownload(i3, path, 0L, MessageTexts.fam)
        Try
            ' With 5 resolved URIs the maximum is 4; with none it would be -1, and any exception
            ' from setting it is swallowed.
            FrontState.DownloadProgressBars(i3).Maximum = url1s.Count - 1
        Catch ex As Exception

        End Try


        ' The target is path plus a y1-formatted timestamp plus fan, so two downloads to one path
        ' differ by their start time.
        StartUpdate(i3, path & Now.ToString(AppConstants.y1) & MessageTexts.fan, url1s)
        Try
            If RuntimeState.DownloadPulseTimers(i3) IsNot Nothing Then RuntimeState.DownloadPulseTimers(i3).Enabled = False
        Catch ex As Exception

        End Try

        Return True
    End Function

    ''' <summary>
    ''' Input containing aN2 must split on bN2 into at least three parts, combined as k0*cN2 +
    ''' k1*dN2 + k2; parts 1, 2 and 3 give cN2 + 2*dN2 + 3. Other input is converted whole. Int
    ''' drops any fraction, and a non-numeric part or fewer than three parts throws to the caller.
    ''' </summary>
    Function ParseDuration(ByVal inp As String) As Integer
        If InStr(inp, MessageTexts.aN2) Then
            Dim k() As String = inp.Split(ChrW(MessageTexts.bN2))
            Return Int(k(0)) * MessageTexts.cN2 + Int(k(1)) * MessageTexts.dN2 + Int(k(2))

        Else
            Return Int(inp)
        End If
    End Function

    ''' <summary>
    ''' After the eN2 regex, text from the first gN2 on is cut unless b1 is set. With hN2 present,
    ''' only the first two pieces survive, joined by iN2: pieces 12, 5 and 7 give 12, iN2, 5. A lone
    ''' jN2 becomes kN2. FetchMediaInfo feeds the result to Long.Parse and Double.Parse.
    ''' </summary>
    Function ShortenName(ByVal inp As String, Optional b1 As Boolean = False) As String
        Dim jdl As String = Regex.Replace(inp, MessageTexts.eN2, MessageTexts.fN2)
        If Not b1 Then
            jdl = jdl.Split(ChrW(MessageTexts.gN2))(0)
        End If

        Dim ks As String() = jdl.Split(ChrW(MessageTexts.hN2))
        If ks.Count > 1 Then
            Return ks(0) & MessageTexts.iN2 & ks(1)
        Else
            If jdl = MessageTexts.jN2 Then Return MessageTexts.kN2
            Return jdl
        End If
    End Function

    ''' <summary>
    ''' pageText equal to wN2 means fetch inp; any other value is parsed directly. replacedel equal
    ''' to oN2 enables the RuntimeState proxy and is then replaced by rN2, so later comparisons see
    ''' rN2.
    ''' </summary>
    Function FetchMediaInfo(ByVal inp As String, Optional replacedel As String = "", Optional kind As String = "", Optional pv As String = "", Optional pageText As String = "", Optional enOC As Boolean = False) As Newtonsoft.Json.Linq.JObject
        Dim del As String = MessageTexts.lN2

        Dim w3 As New System.Net.WebClient
        w3.Headers.Add(CType(MessageTexts.mN2, Net.HttpRequestHeader), MessageTexts.nN2)


        If replacedel = MessageTexts.oN2 Then
            If RuntimeState.ProxyHost <> MessageTexts.pN2 Then
                Dim wpy As New Net.WebProxy(RuntimeState.ProxyHost, RuntimeState.ProxyPort)
                If RuntimeState.ProxyUser <> MessageTexts.qN2 Then wpy.Credentials = New Net.NetworkCredential(RuntimeState.ProxyUser, RuntimeState.ProxyPassword)
                w3.Proxy = wpy
            End If
            replacedel = MessageTexts.rN2
        End If
        If replacedel <> MessageTexts.sN2 Then w3.Headers.Add(CType(MessageTexts.tN2, Net.HttpRequestHeader), replacedel)
        If pv <> MessageTexts.uN2 Then w3.Headers.Add(CType(MessageTexts.vN2, Net.HttpRequestHeader), pv)

        If RuntimeState.ExtraHeaders.Count > 0 Then

            Dim tk As Newtonsoft.Json.Linq.JToken = RuntimeState.ExtraHeaders.First
            For i = 0 To RuntimeState.ExtraHeaders.Count - 1
                Try
                    w3.Headers(tk.Path) = RuntimeState.ExtraHeaders(tk.Path).ToString
                Catch ex As Exception

                End Try
                tk = tk.Next
            Next
        End If
        Dim _CF As String
        If pageText = MessageTexts.wN2 Then

            Try
                _CF = w3.DownloadString(inp)
            Catch ex As Exception
                ShowError(ex, MessageTexts.yN2, MessageTexts.xN2, True)
                ' The placeholder's zN2 array is the J1 template with inp substituted for AN2, and
                ' its size is 0.
                Return New Newtonsoft.Json.Linq.JObject From {
                    {AppConstants.Q, kind},
                    {AppConstants.h1, inp},
                    {MessageTexts.zN2, Newtonsoft.Json.Linq.JArray.Parse(AppConstants.J1.Replace(MessageTexts.AN2, inp))},
                    {AppConstants.i1, 0}
                }
            End Try
        Else
            _CF = pageText
        End If
        If replacedel <> MessageTexts.BN2 AndAlso InStr(_CF, MessageTexts.CN2) Then
            Return New Newtonsoft.Json.Linq.JObject From {
                {AppConstants.Q, kind},
                {AppConstants.h1, inp},
                {MessageTexts.DN2_, Newtonsoft.Json.Linq.JArray.Parse(MessageTexts.EN2)},
                {AppConstants.i1, 0}
        }
        End If
        Dim _ChkF As String() = _CF.Split(New Char() {AppConstants.cdf, AppConstants.cdg})

        Dim chkF As Boolean = False
        Dim url0s As New Newtonsoft.Json.Linq.JArray


        Dim istep As Integer = 0
        Dim jo1 As New Newtonsoft.Json.Linq.JObject From {
            {AppConstants.Q, kind},
            {AppConstants.h1, inp},
            {MessageTexts.FN2, Newtonsoft.Json.Linq.JArray.Parse(MessageTexts.GN2_)},
            {AppConstants.i1, 0}
        }

        ' Addresses containing both the formatted HN2 and T1 skip parsing and return one entry for
        ' inp itself, with IN2 0 and size 1.
        If InStr(inp, String.Format(MessageTexts.HN2, AppConstants.y2)) AndAlso InStr(inp, AppConstants.T1) Then
            Dim ot1 As New Newtonsoft.Json.Linq.JObject From {
            {AppConstants.h1, inp},
            {MessageTexts.IN2, 0},
            {AppConstants.i1, 1}
            }
            url0s.Add(ot1)
            jo1(AppConstants.i1) = 1
            jo1(MessageTexts.JN2) = url0s

            Return jo1
        End If
        ' This line is outside the Try, so a relative or malformed inp throws to the caller
        ' instead of returning jo1.
        Dim _URI As New Uri(inp)
        Try


            ' Any exception in this loop, such as a failed parse or an istep overflow, ends
            ' parsing silently. Entries added so far stay in url0s, but the kind renaming and the
            ' gO2 assignment after the loop are skipped.
            For ic = 0 To _ChkF.Length - 1
                If _ChkF(ic).Length > 0 Then
                    If _ChkF(ic).Substring(0, 1) = MessageTexts.KN2 Then
                        Dim ob1() As String = _ChkF(ic).Split(New Char() {ChrW(MessageTexts.LN2)})
                        If InStr(ob1(0), MessageTexts.MN2) > 0 Then
                            ob1 = ob1(1).Split(ChrW(MessageTexts.NN2))
                            For Each bb3 As Object In ob1
                                ' Each attribute piece goes late-bound to the member named ON2
                                ' with PN2 and must return a string array. Element 0 is the name,
                                ' compared upper-case, and element 1 is its value.
                                Dim bd As String() = CType(CallByName(bb3, MessageTexts.ON2, CallType.Get, MessageTexts.PN2), String())
                                If enOC Then
                                    If bd(0).ToUpper = MessageTexts.QN2 Then
                                        istep = bd(1)
                                        chkF = True
                                    End If
                                Else
                                    If bd(0).ToUpper = MessageTexts.RN2 Then

                                        ' With exactly two SN2 pieces, the second is scaled by
                                        ' TN2; otherwise the first is scaled by UN2.
                                        Dim aph() As String = bd(1).Split(New Char() {ChrW(MessageTexts.SN2)})
                                        If aph.Count = 2 Then
                                            istep = Long.Parse(ShortenName(aph(1))) * MessageTexts.TN2
                                        Else
                                            istep = Long.Parse(ShortenName(aph(0))) * MessageTexts.UN2
                                        End If

                                        chkF = True
                                    ElseIf bd(0).ToUpper = MessageTexts.VN2 Then
                                        ' The result depends on attribute order. If a positive
                                        ' istep was already set, the two multiply, so 40 and 3
                                        ' give 120; otherwise istep becomes step2 times XN2.
                                        Dim step2 As Long = Long.Parse(ShortenName(bd(1).Split(ChrW(MessageTexts.WN2))(0), True))
                                        If istep > 0 AndAlso step2 > 0 Then
                                            istep = istep * step2
                                        Else
                                            istep = step2 * MessageTexts.XN2
                                        End If
                                        chkF = True
                                    End If
                                End If
                            Next


                            ' For inp containing YN2, a marker containing ZN2 overrides the
                            ' attribute-derived istep with fao.
                            If InStr(inp, MessageTexts.YN2) AndAlso InStr(_ChkF(ic), MessageTexts.ZN2) > 0 Then

                                istep = MessageTexts.fao
                            End If
                        End If
                    Else

                        ' Only the first non-marker line after a matched attribute is considered.
                        ' chkF clears even if that line lacks R1 and fap, and istep then carries
                        ' over unreset.
                        If chkF Then
                            chkF = False
                            If InStr(_ChkF(ic), AppConstants.R1) OrElse InStr(_ChkF(ic), MessageTexts.fap) Then

                                Dim wef As String = _ChkF(ic).Trim

                                Try
                                    ' If resolving fails, wef keeps the trimmed relative text, and
                                    ' the size fetch below still tries it.
                                    wef = New Uri(_URI, wef).AbsoluteUri
                                    RecordEventAsync(del, String.Format(MessageTexts.faq, wef), False, MessageTexts.far)
                                Catch ex As Exception

                                End Try

                                ' msize starts at fas and adds each fax line's number from the
                                ' nested text; a failure partway keeps the partial sum.
                                Dim msize As Double = MessageTexts.fas
                                Try
                                    ' Clearing drops the custom, pv and RuntimeState.ExtraHeaders headers for
                                    ' this and every later request on w3; the proxy is not a
                                    ' header and stays set.
                                    w3.Headers.Clear()
                                    w3.Headers.Add(CType(MessageTexts.fat, Net.HttpRequestHeader), MessageTexts.fau)

                                    If replacedel <> MessageTexts.fav Then w3.Headers.Add(CType(MessageTexts.faw, Net.HttpRequestHeader), replacedel)

                                    Dim chkname_2 As String() = w3.DownloadString(wef).Split(New Char() {AppConstants.cdf, AppConstants.cdg})
                                    For Each i3 In chkname_2
                                        If InStr(i3, MessageTexts.fax) Then
                                            ' The number is the text after the first aO2 and
                                            ' before the next bO2; b1 is set so ShortenName skips
                                            ' the gN2 cut.
                                            Dim gyy = Double.Parse(ShortenName(i3.Split(ChrW(MessageTexts.aO2))(1).Split(ChrW(MessageTexts.bO2))(0), True))

                                            msize += gyy

                                        End If
                                    Next

                                Catch ex As Exception

                                End Try
                                Dim xr1 As New Newtonsoft.Json.Linq.JObject From {
                                    {AppConstants.h1, wef},
                                    {MessageTexts.cO2, Math.Round(istep / MessageTexts.dO2, 2)},
                                    {AppConstants.i1, msize}
                                }

                                url0s.Add(xr1)
                                ' i1 is overwritten, not added to, so after the loop it holds the
                                ' last entry's msize.
                                jo1(AppConstants.i1) = msize
                                istep = 0
                            End If
                        End If

                    End If
                End If
            Next

            If kind = MessageTexts.eO2 Then

                Dim b444 = inp.Split(CChar(AppConstants.l1))
                ' Runs only when kind equals eO2: the name becomes the sanitised last l1-separated
                ' segment of inp, plus fO2 and a y1 timestamp.
                kind = SanitizeFileName(b444(b444.Length - 1)) & MessageTexts.fO2 & Date.Now.ToString(AppConstants.y1)
                jo1(AppConstants.Q) = kind
            End If
            jo1(MessageTexts.gO2) = url0s
        Catch ex As Exception
        End Try
        ' Both branches return jo1; the count only picks which event is recorded.
        If jo1(MessageTexts.hO2_).Count > 0 Then
            RecordEventAsync(del, MessageTexts.iO2, False, MessageTexts.jO2)

            Return jo1


        Else
            RecordEventAsync(del, MessageTexts.kO2, False, MessageTexts.lO2)

            Return jo1

        End If

    End Function
    ''' <summary>
    ''' Returns 2 when url cannot be fetched, 1 when the body contains vO2, and 0 otherwise. The
    ''' proxy is used only when type contains oO2. Every path logs under cdk, and all but the
    ''' failure-report path queue the entry with a different final argument.
    ''' </summary>
    Function CheckDownloadStatus(ByVal name As String, ByVal url As String, Optional type As String = "", Optional flv As String = "", Optional chks As String = "", Optional cook As String = "", Optional ref As String = "", Optional exts As String = "") As Integer
        Dim wc As New Net.WebClient()


        wc.Headers.Add(CType(MessageTexts.mO2, Net.HttpRequestHeader), MessageTexts.nO2)
        Dim chka1 As New ArrayList
        Dim chkb1 As New ArrayList
        If InStr(type, MessageTexts.oO2) > 0 Then
            If RuntimeState.ProxyHost <> MessageTexts.pO2 Then
                Dim wpy As New Net.WebProxy(RuntimeState.ProxyHost, RuntimeState.ProxyPort)
                If RuntimeState.ProxyUser <> MessageTexts.qO2 Then wpy.Credentials = New Net.NetworkCredential(RuntimeState.ProxyUser, RuntimeState.ProxyPassword)
                wc.Proxy = wpy
            End If
        End If

        Dim flv1 As String
        Try
            flv1 = wc.DownloadString(url)
        Catch ex As Exception
            RecordEventAsync(AppConstants.cdk, MessageTexts.rO2, False, MessageTexts.sO2)
            ' flv is wrapped in the tO2 format before queuing here, so the queued value differs
            ' from the caller's.
            My.Forms.front.QueueEntry(name, url, type, String.Format(MessageTexts.tO2, flv), False, chks, cook, ref, exts, MessageTexts.uO2)
            Return 2

        End Try
        If InStr(flv1, MessageTexts.vO2) Then
            RecordEventAsync(AppConstants.cdk, MessageTexts.wO2, False, MessageTexts.xO2)
            ' A FailureReportLevel above 1 hands the fetched body to StartFailureReport instead of
            ' queuing.
            If RuntimeState.FailureReportLevel > 1 Then
                StartFailureReport(name, url, type, flv, flv1, chks, cook, ref, exts)
            Else
                MsgBox(MessageTexts.yO2, CType(MessageTexts.zO2, MsgBoxStyle), MessageTexts.AO2)
                My.Forms.front.QueueEntry(name, url, type, flv, False, chks, cook, ref, exts, MessageTexts.BO2)
            End If
            Return 1
        End If

        RecordEventAsync(AppConstants.cdk, String.Format(MessageTexts.CO2, chks, name), False, MessageTexts.DO2)
        My.Forms.front.QueueEntry(name, url, type, flv, False, chks, cook, ref, exts, MessageTexts.EO2)

        Return 0


    End Function

    ''' <summary>
    ''' A string trimming to FO2 gets a message instead of a launch. When Process.Start fails with a
    ''' listed HResult or a KO2 message, the launch is retried through SO2 in a hidden window. VO2
    ''' messages and an XO2 in s get fixed notices, and anything else is logged with an offer to
    ''' copy s.
    ''' </summary>
    <Runtime.CompilerServices.Extension()>
    Public Sub OpenLink(ByVal s As String)
        Try
            If s.Trim = MessageTexts.FO2 Then
                MsgBox(MessageTexts.GO2, CType(MessageTexts.HO2, MsgBoxStyle), MessageTexts.IO2)
            Else
                System.Diagnostics.Process.Start(s)
            End If
        Catch ex As Exception
            If ex.HResult = MessageTexts.JO2 OrElse InStr(ex.Message, MessageTexts.KO2) > 0 OrElse ex.HResult = MessageTexts.LO2 OrElse ex.HResult = MessageTexts.MO2 OrElse ex.HResult = MessageTexts.NO2 OrElse ex.HResult = MessageTexts.OO2 OrElse ex.HResult = MessageTexts.PO2 Then
                Try
                    ' A False return from Start is turned into an exception, so both kinds of
                    ' failure end in the same warning.
                    s = s.Replace(MessageTexts.QO2, MessageTexts.RO2)

                    Dim c33 As New Process With {
                    .StartInfo = New ProcessStartInfo(MessageTexts.SO2, String.Format(MessageTexts.TO2, s)) With {
      .CreateNoWindow = True,
       .WindowStyle = ProcessWindowStyle.Hidden}}
                    If Not c33.Start Then Throw New Exception
                Catch ex1a As Exception
                    ShowWarning(String.Format(MessageTexts.UO2, AppConstants.o2, s))

                End Try

                Return
            End If
            If InStr(ex.Message, MessageTexts.VO2) Then
                MsgBox(MessageTexts.WO2, MsgBoxStyle.OkOnly)
                Return
            End If
            If InStr(s, MessageTexts.XO2) Then
                MsgBox(MessageTexts.YO2, MsgBoxStyle.OkOnly)
                Return
            End If
            ' The whole exception is serialised with JObject.FromObject for the log.
            RecordEventAsync(MessageTexts.ZO2, String.Format(MessageTexts.fay, AppConstants.j2, Newtonsoft.Json.Linq.JObject.FromObject(ex).ToString(Newtonsoft.Json.Formatting.None)), False, MessageTexts.faz)

            ' s is still the caller's value here, since only the retry branch rewrites it. A
            ' clipboard error is shown rather than rethrown.
            If MsgBox(MessageTexts.fba & s & MessageTexts.fbb, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Try
                    System.Windows.Forms.Clipboard.SetText(s)
                Catch ex1a As Exception

                    MsgBox(MessageTexts.fbc & ex1a.Message, MsgBoxStyle.OkOnly)
                End Try

            End If

        End Try
    End Sub

    Function RandomString(ByVal n As Integer) As String
        Dim chars As String = MessageTexts.fbd
        Dim rng As New Random()

        ' Enumerable.Repeat yields the fbd pool n times, and Select draws one random index from
        ' each copy. An n of 0 gives an empty string, and a negative n throws.
        Return New String(Enumerable.Repeat(chars, n).Select(Function(s) s(rng.[Next](s.Length))).ToArray())


    End Function

End Module
