' Holds the download service's shared helpers: clocks counted from a base year, network and drive
' checks, JSON default tests, name cleanup, and the page scan that turns a page address into a
' download link. ResolveDownloadLink fetches a page, or takes the HTML it is given, and walks its
' tag pieces to keep the largest or smallest image. It resolves the chosen link against the page
' address, and calls itself once with the fetched text when its first pass finds no size.
' RecordEventAsync is the common log sink: ResolveDownloadLink, ShowError, RunAfterDelay,
' StartUpdate and StartFailureReport all write through it, and it rereads the settings file on
' every call. PendingItems is shared state that RunAfterDelay fills only after its delay has
' passed.
Imports System.Net
Imports Newtonsoft.Json.Linq

Partial Module DownloadService

    ''' <summary>
    ''' Parsed once, when the module is first used; IsDefaultToken compares every token against this
    ''' single instance.
    ''' </summary>
    Private ReadOnly ParsedDefaults As JToken = JToken.Parse(MessageTexts.ezn)

    Public EmptyRecords As New JArray
    ''' <summary>
    ''' RunAfterDelay appends task ids here once their delay has elapsed; readers see an id only
    ''' after that point.
    ''' </summary>
    Public PendingItems As New ArrayList

    Private ReadOnly ConfigKey As String = MessageTexts.ezo

    '''========================================================================
    ''' <summary>
    ''' 기준 연도 1월 1일 이후 경과된 시간 (초단위)를 돌려준다.
    '''======================================================================== 
    ''' <returns></returns>

    Public Function UnixSecondsNow() As Long
        ' The Double from TotalSeconds is converted by CType, which rounds to the nearest whole
        ' number with halves going to the even one, so 90.5 seconds gives 90 and 91.5 gives 92.
        Return CType((Date.UtcNow - New Date(MessageTexts.ezp, 1, 1, 0, 0, 0, 0)).TotalSeconds, Long)

    End Function

    '''========================================================================
    ''' <summary>
    ''' 기준 연도 1월 1일 이후 경과된 시간 (밀리 초단위)를 돌려준다.
    '''======================================================================== 
    ''' <returns></returns>

    Public Function UnixMillisecondsNow() As Long
        ' Uses its own base-year constant, MessageTexts.ezq, separate from the one used for
        ' seconds, and CType rounds the milliseconds the same way.
        Return CType((Date.UtcNow - New Date(MessageTexts.ezq, 1, 1, 0, 0, 0, 0)).TotalMilliseconds, Long)

    End Function

    '''========================================================================
    ''' <summary>
    ''' 인터넷 트래픽이 가장 많은 네트워크인터페이스의 물리 주소를 돌려준다.
    '''======================================================================== 
    ''' <returns></returns>

    Public Function GetBusiestInterfaceAddress() As String
        ' Keyed by the physical address string, so interfaces that report the same address
        ' overwrite each other and the later one's total stays.
        Dim hmNetTraffic As New Dictionary(Of String, Long)

        For Each n As Net.NetworkInformation.NetworkInterface In Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces
            ' Interfaces that are not up are skipped and can never be returned.
            If n.OperationalStatus = Net.NetworkInformation.OperationalStatus.Up Then
                ' The total counts the bytes sent plus the bytes received, as the interface
                ' statistics report them.
                hmNetTraffic(n.GetPhysicalAddress().ToString) = n.GetIPStatistics.BytesSent + n.GetIPStatistics.BytesReceived
            End If
        Next

        ' Starting at 0 with a strict greater-than test means an interface with no traffic is
        ' never picked; when no interface passes, MessageTexts.ezr is returned. On a tie the first
        ' one enumerated wins, so totals A=500, B=500, C=200 give A.
        Dim maxBytes As Long = 0
        Dim maxKey As String = MessageTexts.ezr

        For Each kvp As KeyValuePair(Of String, Long) In hmNetTraffic
            If kvp.Value > maxBytes Then
                maxKey = kvp.Key
                maxBytes = kvp.Value
            End If
        Next

        Return maxKey

    End Function

    '''========================================================================
    ''' <summary>
    ''' 기본값 토큰과 데이터 토큰을 비교한다.
    '''======================================================================== 
    ''' <param name="jsonObject">비교할 토큰</param>
    ''' <returns>같으면 True, 다르면 False</returns>
    Private Function IsDefaultToken(jsonObject As JToken) As Boolean
        ' ParsedDefaults is never Nothing here, so DeepEquals returns False for a Nothing argument
        ' and leaves the null test to IsNullOrDefaultToken.
        Try
            ' Compares the content, so an object or array equal to the defaults counts as default.
            Return JToken.DeepEquals(ParsedDefaults, jsonObject)

        Catch ex As Exception
            Return False

        End Try

    End Function

    '''========================================================================
    ''' <summary>
    ''' 기본값 토큰과 데이터 토큰이 같은지, 아니면 데이터 토큰이 비어 있는 지 확인한다.
    '''======================================================================== 
    ''' <param name="jsonObject">기본값 토큰과 비교할 데이터 토큰</param>
    ''' <returns>기본값 토큰과 데이터 토큰이 같거나 
    ''' 아니면 데이터 토큰이 비어 있으면 True, 아니면 False</returns>
    Public Function IsNullOrDefaultToken(jsonObject As JToken) As Boolean
        Try
            ' The default comparison runs first; a Nothing token fails it and is then caught by
            ' the IsNothing test. An unexpected failure lands in the Catch, which counts the token
            ' as null or default.
            Return IsDefaultToken(jsonObject) OrElse IsNothing(jsonObject)

        Catch ex As Exception
            Return True

        End Try

    End Function

    ''' <summary>
    ''' The cleanup runs in three stages: an input equal to MessageTexts.ezs returns
    ''' MessageTexts.ezt at once; otherwise one regex pass runs, with a second pattern tried only if
    ''' the first throws, and then each character in the invalid-file-name set is replaced in turn.
    ''' </summary>
    Public Function SanitizeFileName(str_arg As String) As String
        If str_arg = MessageTexts.ezs Then Return MessageTexts.ezt

        Try
            str_arg = System.Text.RegularExpressions.Regex.Replace(str_arg, MessageTexts.aL2, MessageTexts.bL2)

        Catch ex As Exception
            Try
                str_arg = System.Text.RegularExpressions.Regex.Replace(str_arg, MessageTexts.cL2, MessageTexts.dL2)

            Catch ex2 As Exception
            End Try

        End Try
        ' The characters are handled one at a time in the order GetInvalidFileNameChars returns
        ' them; each one is turned into a one-character String for the Replace call.
        For Each invalidChar As Object In System.IO.Path.GetInvalidFileNameChars()
            Try
                ' If this Replace throws, the same character is tried once more with
                ' MessageTexts.fL2 as the replacement; a second failure is ignored and the loop
                ' moves on.
                str_arg = Replace(str_arg, CType(invalidChar, String), MessageTexts.eL2)

            Catch ex3 As Exception
                Try
                    str_arg = Replace(str_arg, CType(invalidChar, String), MessageTexts.fL2)

                Catch ex4 As Exception
                End Try

            End Try
        Next

        Return str_arg

    End Function

    '''========================================================================
    ''' <summary>
    ''' 문자열에서 경로에 쓸 수 없는 문자들을 제거하여 돌려준다.
    '''======================================================================== 
    ''' <param name="str_arg">입력 문자열</param>
    ''' <returns>변환 문자열</returns>
    Public Function SanitizePathName(str_arg As String) As String
        ' Same shape as SanitizeFileName, but it uses GetInvalidPathChars, a smaller set that
        ' keeps directory separators. A final regex pass follows, and if it throws, the string is
        ' returned as the earlier stages left it.
        If str_arg = MessageTexts.gL2 Then Return MessageTexts.hL2

        Try
            str_arg = System.Text.RegularExpressions.Regex.Replace(str_arg, MessageTexts.iL2, MessageTexts.jL2)

        Catch ex As Exception
            Try
                str_arg = System.Text.RegularExpressions.Regex.Replace(str_arg, MessageTexts.kL2, MessageTexts.lL2)

            Catch ex2 As Exception
            End Try

        End Try
        For Each invalidChar As Object In System.IO.Path.GetInvalidPathChars()
            Try
                str_arg = Replace(str_arg, CType(invalidChar, String), MessageTexts.mL2)

            Catch ex3 As Exception
                Try
                    str_arg = Replace(str_arg, CType(invalidChar, String), MessageTexts.nL2)

                Catch ex4 As Exception
                End Try

            End Try
        Next

        Try
            ' This last pass runs after the invalid path characters are gone, so its pattern only
            ' sees text that the loop above has already cleaned.
            str_arg = System.Text.RegularExpressions.Regex.Replace(str_arg, MessageTexts.oL2, MessageTexts.pL2)

        Catch ex As Exception
        End Try

        Return str_arg

    End Function

    '''========================================================================
    ''' <summary>
    ''' 주어진 주소에서 루트 도메인을 돌려준다.
    '''======================================================================== 
    ''' <param name="url">주소 문자열</param>
    ''' <returns>루트 도메인 문자열</returns>
    Public Function GetRegistrableHost(url As String) As String
        Try
            ' An input equal to MessageTexts.qL2, or Nothing, is handed back unchanged before any
            ' Uri is built.
            If url = MessageTexts.qL2 OrElse IsNothing(url) Then Return url

            ' A relative or malformed address makes New Uri throw, and the Catch then returns
            ' MessageTexts.uL2.
            Dim thisUri = New Uri(url)
            ' CType of a String to Char takes the first character of MessageTexts.rL2 as the label
            ' separator.
            Dim host As String() = thisUri.Host.Split(CType(MessageTexts.rL2, Char))

            ' The host is cut by label count: labels a,b,c,d,e (five or more) keep the last three,
            ' c,d,e; labels a,b,c,d (three or four) drop the first, giving b,c,d. Two labels keep
            ' the whole host, and a single label becomes AppConstants.Z2 when it contains that
            ' text.
            If host.Length >= 5 Then
                Return Join(host.Skip(host.Length - 3).ToArray, MessageTexts.sL2)

            ElseIf host.Length >= 3 Then
                Return Join(host.Skip(1).ToArray, MessageTexts.tL2)

            ElseIf host.Length = 2 Then
                Return thisUri.Host

            ElseIf InStr(thisUri.Host, AppConstants.Z2) Then
                Return AppConstants.Z2

            Else
                Return thisUri.Host

            End If
        Catch ex As Exception
            Return MessageTexts.uL2
        End Try

    End Function

    Public Function DecodeUnicodeEscapes(str_arg As String) As String
        ' Everything before the first separator, parts(0), is kept untouched; each later part must
        ' start with the four characters of one escape.
        Dim parts As String() = Split(str_arg, MessageTexts.vL2)

        For i As Long = 1 To UBound(parts)
            ' The first four characters, prefixed by MessageTexts.wL2, go through CLng and ChrW to
            ' become one character, and the text from the fifth character on is appended. A part
            ' shorter than four characters makes Substring throw, and nothing here catches it.
            parts(CInt(i)) = ChrW(CInt(CLng(MessageTexts.wL2 & parts(CInt(i)).Substring(0, 4)))) & Mid(parts(CInt(i)), 5)
        Next

        Return Join(parts, MessageTexts.xL2)

    End Function

    ''' <summary>
    ''' 코드 실행을 중단하고 프로그램을 닫는다.
    ''' </summary>
    ''' <param name="form_arg">닫을 폼 객체</param>
    Public Sub ForceExit(form_arg As System.Windows.Forms.Form)
        ' Each step sits in its own Try, so one failing step does not stop the next.
        Try
            End
        Catch ex As Exception
        End Try
        Try
            Process.GetCurrentProcess().Kill()
        Catch ex As Exception
        End Try
        Try
            form_arg.Dispose()
        Catch ex As Exception
        End Try
        Try
            form_arg.Close()
        Catch ex As Exception
        End Try
        Try
            ' The RuntimeState exit markers are written last, after the form steps above.
            RuntimeState.ExitMarker1 = MessageTexts.yL2
            RuntimeState.ExitMarker2 = MessageTexts.zL2
        Catch ex As Exception
        End Try

    End Sub

    ''' 하드디스크 저장공간이 얼마 남지 않으면 경고표시
    Public Sub UpdateDriveWarning()
        Try
            Dim drives = System.IO.DriveInfo.GetDrives()
            ' The configured path is cut to its first three characters, so it can be compared with
            ' DriveInfo.Name, which on Windows has the form of a drive letter, a colon and a
            ' backslash.
            Dim drvLetter As String = Mid(FileUtils.LoadConfig()(AppConstants.cdr)(AppConstants.b1).ToString, 1, 3)
            For Each driver In drives
                ' Drives that are not ready are skipped, because reading their space or format
                ' would throw.
                If driver.IsReady Then
                    If driver.Name = drvLetter Then
                        ' Either test is enough to show the warning. The ratio is a Double
                        ' division, so 20 GB free of 100 GB gives 0.2 and is compared with
                        ' MessageTexts.BL2.
                        If driver.AvailableFreeSpace <= MessageTexts.AL2 OrElse driver.AvailableFreeSpace / driver.TotalSize <= MessageTexts.BL2 Then
                            My.Forms.front.HistoryNoteLabel.Visible = True

                        Else
                            My.Forms.front.HistoryNoteLabel.Visible = False

                        End If
                        ' A drive whose format equals MessageTexts.CL2 shows the label with its
                        ' own text, whatever its free space. Any exception, such as a missing
                        ' config key, leaves the label as it was.
                        If driver.DriveFormat = MessageTexts.CL2 Then
                            My.Forms.front.HistoryNoteLabel.Visible = True

                            My.Forms.front.HistoryNoteLabel.Text = MessageTexts.DL2

                        End If

                    End If
                End If
            Next

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' 주어진 주소의 웹문서를 파싱하여 링크를 돌려준다.
    ''' </summary>
    ''' <param name="url_arg">조회할 주소</param>
    ''' <param name="showMsgbox_in">메세지 출력허용여부</param>
    ''' <param name="html_in">주어진 문자열에서 파싱</param>
    ''' <returns>링크 문자열</returns>
    Public Function ResolveDownloadLink(url_arg As String, Optional force_https_in As Boolean = False,
                       Optional userAgent_in As String = "", Optional cacheControl_in As String = "",
                       Optional showMsgbox_in As Boolean = True, Optional html_in As String = "",
                       Optional noClick_in As Boolean = True, Optional getRealSource_in As Boolean = False) As String

        ' This key tags every log line written by one call, so the start, the download and the
        ' outcome can be grouped.
        Dim _CONNECT_UNIQUE_KEY As String = MessageTexts.EL2
        RecordEventAsync(_CONNECT_UNIQUE_KEY, String.Format(MessageTexts.FL2, url_arg), False, MessageTexts.GL2)

        Dim webClient As New WebClient()

        '' 헤더추가
        webClient.Headers.Add(CType(MessageTexts.HL2, HttpRequestHeader), MessageTexts.IL2)

        Dim sourceOriginal As String
        ' Only when the caller passes no user agent are the default agent and the RuntimeState
        ' proxy used; a caller-supplied agent means no proxy is set.
        If userAgent_in = MessageTexts.JL2 Then
            userAgent_in = MessageTexts.KL2

            If RuntimeState.ProxyHost <> MessageTexts.LL2 Then
                Dim wp As New System.Net.WebProxy(RuntimeState.ProxyHost, RuntimeState.ProxyPort)
                ' Credentials are attached only when a proxy user is configured; otherwise the
                ' proxy is used without them.
                If RuntimeState.ProxyUser <> MessageTexts.ML2 Then
                    wp.Credentials = New NetworkCredential(RuntimeState.ProxyUser,
                                                   RuntimeState.ProxyPassword)

                End If
                webClient.Proxy = wp
            End If

        End If
        If userAgent_in <> MessageTexts.NL2 Then
            webClient.Headers.Add(CType(MessageTexts.OL2, HttpRequestHeader), userAgent_in)

        End If
        If cacheControl_in <> MessageTexts.PL2 Then
            webClient.Headers.Add(CType(MessageTexts.QL2, HttpRequestHeader), cacheControl_in)

        End If

        '' GET 헤더추가
        If RuntimeState.ExtraHeaders.Count > 0 Then
            ' The ExtraHeaders children are walked through First and Next for Count steps. Each
            ' child's Path becomes the header name and its value is looked up by that path; a
            ' header that fails to set is skipped alone.
            Dim tmpPro_ As JToken = RuntimeState.ExtraHeaders.First

            For _Ai As Object = 0 To RuntimeState.ExtraHeaders.Count - 1
                Try
                    webClient.Headers(tmpPro_.Path) = RuntimeState.ExtraHeaders(tmpPro_.Path).ToString

                Catch ex As Exception
                End Try
                tmpPro_ = tmpPro_.Next
            Next

        End If

        ' A caller-supplied html_in skips the download; the recursive call below relies on this to
        ' reuse the fetched source.
        sourceOriginal = html_in
        If sourceOriginal = MessageTexts.RL2 Then
            Try
                '' 소스 다운로드
                sourceOriginal = webClient.DownloadString(url_arg)

                RecordEventAsync(_CONNECT_UNIQUE_KEY, MessageTexts.SL2, False, MessageTexts.TL2)

            Catch exS As Exception
                ' On this failure class the config setting is changed and the Edge form is opened,
                ' but execution then falls through to ShowError and the MessageTexts.eM2 return.
                If InStr(exS.Message, MessageTexts.UL2) AndAlso
                        ((InStr(url_arg, MessageTexts.VL2) AndAlso InStr(url_arg, AppConstants.R1)) OrElse InStr(url_arg, MessageTexts.WL2)) Then
                    RecordEventAsync(MessageTexts.XL2, MessageTexts.YL2, False, MessageTexts.ZL2)

                    If showMsgbox_in Then
                        MsgBox(MessageTexts.ezu, CType(MessageTexts.ezv, MsgBoxStyle), MessageTexts.ezw)

                        ' The setting is written back to the same startup-path file that
                        ' RecordEventAsync reads, so later calls see the change.
                        Dim jbTemp As JObject = FileUtils.LoadConfig()
                        CType(jbTemp(AppConstants.cdr), JObject)(MessageTexts.ezx) = MessageTexts.ezy
                        FileUtils.TryWriteFile(Application.StartupPath & AppConstants.f3, jbTemp.ToString, True)


                        Dim nw = New Edge()
                        nw.Show()
                        nw.Delay = MessageTexts.ezz
                        nw.Mode = String.Format(MessageTexts.faa, AppConstants.q2)
                        nw.TaskName = String.Format(MessageTexts.fab, AppConstants.s2)

                        ' The retry starts only after the form is shown and its Delay, Mode and
                        ' TaskName are set.
                        nw.RetryInitializationAsync()

                    End If

                ElseIf InStr(exS.Message, MessageTexts.fac) OrElse
                        InStr(exS.Message, MessageTexts.fad) Then
                    ' For these error messages the original address is returned, so the caller
                    ' goes on with the page URL itself.
                    RecordEventAsync(_CONNECT_UNIQUE_KEY, String.Format(MessageTexts.aM2, url_arg, userAgent_in), False, MessageTexts.bM2)

                    Return url_arg

                End If

                If showMsgbox_in Then
                    ShowError(exS, MessageTexts.dM2, String.Format(MessageTexts.cM2, url_arg), True)

                End If

                Return MessageTexts.eM2

            End Try
        End If

        ' When both the address and the page text match these markers, MessageTexts.jM2 is
        ' returned before any scanning.
        If InStr(url_arg, MessageTexts.fM2) OrElse InStr(url_arg, MessageTexts.gM2) Then
            If InStr(sourceOriginal, MessageTexts.hM2) OrElse InStr(sourceOriginal, MessageTexts.iM2) Then
                Return MessageTexts.jM2

            End If

        End If

        Dim sourceAllB As String() = sourceOriginal.Split(AppConstants.cdf, AppConstants.cdg)
        Dim images_sizes As Long = 0
        Dim images_resolution As Long = 0
        ' With force_https_in set, the scan searches downward from the starting bounds kM2 and lM2
        ' and keeps the smallest size; otherwise it starts from 0 and keeps the largest.
        If force_https_in Then
            images_sizes = MessageTexts.kM2
            images_resolution = MessageTexts.lM2

        End If

        ' Set when a tag piece has just produced a new best. The next piece that does not start
        ' with the tag marker then supplies the candidate link and clears the flag.
        Dim flg__100Higher As Boolean = False

        Dim theBiggestPicture, orig_width As String
        theBiggestPicture = MessageTexts.mM2
        orig_width = MessageTexts.nM2

        ' Counts the qualifying tag pieces. With getRealSource_in the index of the winning piece
        ' is returned as text instead of the link.
        Dim vi2 As Integer = -1
        ' One Try wraps the whole loop, so a bad piece, such as one with no second token or a size
        ' ShortenName cannot make numeric, ends the scan but keeps the best found so far.
        Try
            For vi As Object = 0 To sourceAllB.Length - 1
                If sourceAllB(vi).Length > 0 Then
                    If sourceAllB(vi).Substring(0, 1) = MessageTexts.oM2 Then
                        Dim sourceSingleLine_ As String() = sourceAllB(vi).Split(CChar(MessageTexts.pM2))

                        If InStr(sourceSingleLine_(0), MessageTexts.qM2) Then
                            sourceSingleLine_ = sourceSingleLine_(1).Split(CChar(MessageTexts.rM2))
                            vi2 += 1

                            If noClick_in Then
                                For Each eachLine1 As Object In sourceSingleLine_

                                    ' Calls the member named by MessageTexts.sM2 on the attribute
                                    ' text, late-bound, and treats the result as a name/value
                                    ' array.
                                    Dim HTML_ATTR_NAME_VALUE_PAIR As String() = CType(CallByName(eachLine1, MessageTexts.sM2, CallType.Get, MessageTexts.tM2), String())

                                    ' Only the attribute matching MessageTexts.uM2 counts. The
                                    ' loop exits on the first one that beats the current best, and
                                    ' otherwise keeps looking for another.
                                    If HTML_ATTR_NAME_VALUE_PAIR(0).ToUpper = MessageTexts.uM2 Then
                                        Dim intWidht As Long = Long.Parse(ShortenName(HTML_ATTR_NAME_VALUE_PAIR(1), False))

                                        If force_https_in Then
                                            If images_sizes > intWidht Then
                                                images_sizes = intWidht

                                                flg__100Higher = True

                                                Exit For ''' WIDTH

                                            End If
                                        Else
                                            If images_sizes < intWidht Then
                                                images_sizes = intWidht

                                                flg__100Higher = True

                                                Exit For ''' WIDTH
                                            End If

                                        End If
                                    End If
                                Next

                            Else
                                ' The area is built from two attributes: the first one found sets
                                ' the value and the second multiplies it, so 640 and then 480 give
                                ' 307200. If only one is present, that single number is used.
                                Dim images_sizes_temp As Long = 0
                                For Each eachLine1 As Object In sourceSingleLine_

                                    Dim HTML_ATTR_NAME_VALUE_PAIR As String() = CType(CallByName(eachLine1, MessageTexts.vM2, CallType.Get, MessageTexts.wM2), String())

                                    If HTML_ATTR_NAME_VALUE_PAIR(0).ToUpper = MessageTexts.xM2 Then
                                        Dim words As String() = HTML_ATTR_NAME_VALUE_PAIR(1).Split(CChar(MessageTexts.yM2))

                                        If images_sizes_temp = 0 Then
                                            images_sizes_temp = Long.Parse(ShortenName(words(0), False))

                                            Continue For
                                        Else
                                            images_sizes_temp = images_sizes_temp * Long.Parse(ShortenName(words(0), False))

                                            Exit For ''' sizes
                                        End If

                                    ElseIf HTML_ATTR_NAME_VALUE_PAIR(0).ToUpper = MessageTexts.zM2 Then
                                        Dim words As String() = HTML_ATTR_NAME_VALUE_PAIR(1).Split(CChar(MessageTexts.AM2))

                                        ' ShortenName is called with True for this attribute and
                                        ' with False for the other one.
                                        Dim widht As Long = Long.Parse(ShortenName(words(0), True))

                                        If images_sizes_temp = 0 Then
                                            images_sizes_temp = widht

                                            Continue For
                                        Else
                                            images_sizes_temp = images_sizes_temp * widht

                                            Exit For ''' sizes
                                        End If

                                    End If
                                Next

                                ' A new best area jumps to the next piece with Continue For, so
                                ' the MessageTexts.BM2 case and the orig_width update below are
                                ' skipped for this piece.
                                If force_https_in Then
                                    If images_resolution > images_sizes_temp Then
                                        images_resolution = images_sizes_temp

                                        flg__100Higher = True

                                        Continue For

                                    End If
                                Else
                                    If images_resolution < images_sizes_temp Then
                                        images_resolution = images_sizes_temp

                                        flg__100Higher = True

                                        Continue For
                                    End If

                                End If
                            End If

                            ' When searching upward on an address containing MessageTexts.BM2, a
                            ' piece containing MessageTexts.CM2 resets both bounds to DM2 and EM2
                            ' and marks a new best.
                            If force_https_in = False AndAlso
                                    InStr(url_arg, MessageTexts.BM2) AndAlso
                                    InStr(sourceAllB(vi), MessageTexts.CM2) Then

                                images_sizes = MessageTexts.DM2
                                images_resolution = MessageTexts.EM2

                                flg__100Higher = True

                            Else
                                If flg__100Higher Then
                                    ' The winning tag text is kept only for the success log line.
                                    orig_width = sourceAllB(vi)

                                End If

                            End If

                        End If

                    ElseIf flg__100Higher Then
                        ' The flag is cleared even when this piece has no link marker, so that
                        ' best keeps its size record but gives no link.
                        flg__100Higher = False

                        If InStr(sourceAllB(vi), AppConstants.R1) OrElse InStr(sourceAllB(vi), MessageTexts.FM2) Then
                            If getRealSource_in Then
                                theBiggestPicture = CStr(vi2)

                            Else
                                theBiggestPicture = sourceAllB(vi).Trim()

                            End If

                        End If

                    End If

                End If
            Next

        Catch ex As Exception
        End Try

        ' This retry happens only after a pass with noClick_in False that found no area, meaning
        ' resolution still at 0 when searching upward or still at MessageTexts.GM2 when searching
        ' downward. The call passes noClick_in True, so it cannot recurse again, and passes the
        ' fetched source, so the page is not downloaded twice.
        If noClick_in = False Then
            If (images_resolution = 0 AndAlso Not force_https_in) OrElse (MessageTexts.GM2 = images_resolution AndAlso force_https_in) Then
                Return ResolveDownloadLink(url_arg, force_https_in, userAgent_in, cacheControl_in, showMsgbox_in, sourceOriginal, True, False)

            End If
        End If

        ' A real-source result is returned as-is when ShortenName leaves it unchanged.
        If getRealSource_in AndAlso theBiggestPicture = ShortenName(theBiggestPicture, False) Then
            Return theBiggestPicture

        ElseIf theBiggestPicture <> MessageTexts.HM2 Then
            Try
                ' A relative candidate is resolved against the page address, and an absolute one
                ' stays as it is; a value Uri rejects falls to the report log and returns the page
                ' address.
                Dim absoluteUrl As String = New Uri(New Uri(url_arg), theBiggestPicture).AbsoluteUri

                RecordEventAsync(_CONNECT_UNIQUE_KEY, String.Format(MessageTexts.IM2, url_arg, orig_width, absoluteUrl), False, MessageTexts.JM2)

                Return absoluteUrl

            Catch ex As Exception
            End Try

            RecordEventAsync(_CONNECT_UNIQUE_KEY, MessageTexts.KM2, True, String.Format(MessageTexts.LM2, url_arg, MessageTexts.MM2, theBiggestPicture))

            Return url_arg

        Else
            ' No candidate was found, so the page address itself is returned.
            RecordEventAsync(_CONNECT_UNIQUE_KEY, MessageTexts.NM2, False, MessageTexts.OM2)

            Return url_arg

        End If

    End Function

    ''' <summary>
    ''' The event log: appends the event to the log file beside the program while the settings
    ''' turn logging on (SaveLogKey; DebugLogKey adds the events flagged for a report). Fire and
    ''' forget: it reads the settings file itself and never throws.
    ''' </summary>
    <Runtime.CompilerServices.Extension()>
    Public Sub RecordEventAsync(category As String, message As String, report As Boolean, detail As String)
        Try
            ' The settings are reread from disk on every call, so a change to the file takes
            ' effect from the next event; an unreadable file means nothing is logged.
            Dim settings As JToken = JObject.Parse(System.IO.File.ReadAllText(Application.StartupPath + AppConstants.f3))(AppConstants.SettingKey)
            ' With SaveLogKey off and DebugLogKey on, only events passed with report True are
            ' written.
            If CBool(settings(AppConstants.SaveLogKey)) OrElse (report AndAlso CBool(settings(AppConstants.DebugLogKey))) Then
                ' Each line holds a sortable timestamp, the category, the detail and the message,
                ' joined by tabs, so detail comes before message in the file.
                FileUtils.WriteTextWithTimeout(Application.StartupPath & AppConstants.DownloaderLogPath, String.Join(vbTab, Now.ToString("s"), category, detail, message) & vbCrLf, True)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' GETs the text at url; a failure throws to the caller.
    ''' </summary>
    Public Function StartQ(url As String) As String
        ' The response is decoded as UTF-8, and Using disposes the client even when the download
        ' throws.
        Using client As New WebClient With {.Encoding = System.Text.Encoding.UTF8}
            client.Headers.Add(HttpRequestHeader.UserAgent, AppConstants.UserAgent)
            Return client.DownloadString(url)
        End Using
    End Function

    ''' <summary>
    ''' Logs the error for a report and, when show is set, tells the user. Returns True once handled.
    ''' </summary>
    Public Function ShowError(ex As Exception, title As String, text As String, show As Boolean) As Boolean
        ' The whole exception is serialized to one-line JSON as the message and logged with report
        ' True, so it is written when either log setting is on.
        RecordEventAsync(title, JObject.FromObject(ex).ToString(Newtonsoft.Json.Formatting.None), True, text)
        If show Then MsgBox(text & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, title)
        Return True
    End Function

    Private Sub ShowWarning(message As String)
        MsgBox(message, MsgBoxStyle.Exclamation)
    End Sub

    ''' <summary>
    ''' Hands a task back to the service: after delay ms its id joins PendingItems.
    ''' </summary>
    Public Async Sub RunAfterDelay(taskId As String, delay As Integer)
        ' As an Async Sub it returns to the caller at the first Await, so the id appears in
        ' PendingItems only after delay milliseconds.
        Await Task.Delay(delay)
        PendingItems.Add(taskId)
        RecordEventAsync(NameOf(RunAfterDelay), taskId, False, CStr(delay))
    End Sub

    ''' <summary>
    ''' Downloads the playlist's segments one after another into outPath, moving row slot's
    ''' progress bar, on a worker thread.
    ''' </summary>
    Public Sub StartUpdate(slot As Integer, outPath As String, segmentUrls As ArrayList)
        ' Returns at once; the download runs on the thread pool, and its failures are logged only,
        ' never thrown to the caller.
        Task.Run(
            Sub()
                Try
                    ' FileMode.Create truncates an existing file. Segments are appended in list
                    ' order, and a failed segment stops the rest, leaving a partial file.
                    Using output As New System.IO.FileStream(outPath, System.IO.FileMode.Create), client As New WebClient
                        For index = 0 To segmentUrls.Count - 1
                            Dim data = client.DownloadData(CStr(segmentUrls(index)))
                            output.Write(data, 0, data.Length)
                            ' The index is copied into done so each queued lambda sees its own
                            ' iteration's value.
                            Dim bar = FrontState.DownloadProgressBars(slot), done = index
                            ' BeginInvoke moves the update to the bar's UI thread without waiting.
                            ' The value is the index, so ten segments end at 9, and Math.Min keeps
                            ' it at or below Maximum.
                            bar.BeginInvoke(Sub() bar.Value = Math.Min(done, bar.Maximum))
                        Next
                    End Using
                Catch ex As Exception
                    RecordEventAsync(NameOf(StartUpdate), JObject.FromObject(ex).ToString(Newtonsoft.Json.Formatting.None), True, outPath)
                End Try
            End Sub)
    End Sub

    ''' <summary>
    ''' Reports a page that refused the download (the page text goes to the log for a report)
    ''' and queues the entry as CheckDownloadStatus does after its message.
    ''' </summary>
    Public Sub StartFailureReport(name As String, url As String, type As String, flv As String, pageText As String, chks As String, cook As String, ref As String, exts As String)
        ' The page text is logged with report True, under category AppConstants.cdk with the entry
        ' name as the detail, before the entry is queued.
        RecordEventAsync(AppConstants.cdk, pageText, True, name)
        My.Forms.front.QueueEntry(name, url, type, flv, False, chks, cook, ref, exts, MessageTexts.BO2)
    End Sub

End Module
