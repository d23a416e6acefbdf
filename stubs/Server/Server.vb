' Stand-in for the program maker's server: answers, on 127.0.0.1, the requests the program's callers send to it (ID check, sign-up, verification, terms, install counter, address reports).
Module Server
    ' Accounts, issued codes, the install count and the address log live here, so they outlast a restart.
    Private dataFolder As String
    Private ReadOnly codeMaker As New Random()

    ''' <summary>
    ''' Arguments: [port] [datafolder]. The port defaults to 8765, the data folder to "data" beside the program.
    ''' Requests are answered one at a time; the program runs until its process is stopped.
    ''' </summary>
    Sub Main(args As String())
        Dim port As Integer = 8765
        If args.Length > 0 Then port = CInt(args(0))
        dataFolder = If(args.Length > 1, args(1), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data"))
        Directory.CreateDirectory(Path.Combine(dataFolder, "codes"))

        Dim listener As New HttpListener
        listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
        listener.Start()
        Console.WriteLine("Stand-in server on http://127.0.0.1:" & port & "/, data in " & dataFolder)
        Do
            Dim context As HttpListenerContext = listener.GetContext()
            Dim status As Integer = 200
            Dim answer As String
            Try
                answer = Reply(context.Request.RawUrl, status)
            Catch ex As Exception
                status = 500
                answer = ex.Message
            End Try
            ' The query is left out of the log line: sign-up sends the password in it.
            Console.WriteLine(status & " " & context.Request.HttpMethod & " " & context.Request.RawUrl.Split("?"c)(0))
            Dim bytes As Byte() = Encoding.UTF8.GetBytes(answer)
            context.Response.StatusCode = status
            context.Response.ContentType = "text/plain; charset=utf-8"
            context.Response.ContentLength64 = bytes.Length
            context.Response.OutputStream.Write(bytes, 0, bytes.Length)
            context.Response.Close()
        Loop
    End Sub

    ''' <summary>
    ''' Picks the answer by the request's path. Paths the program builds from a hidden table member are
    ''' "/" and the member's name, some with the caller's text joined right after it, so those match by prefix.
    ''' </summary>
    Private Function Reply(raw As String, ByRef status As Integer) As String
        Dim pathPart As String = raw.Split("?"c)(0)
        Dim query As Dictionary(Of String, String) = ReadQuery(raw)

        If pathPart = "/login/licsearch" Then
            ' Joinform's ID check: "BAN" when the ID is registered.
            If FindAccount(GetValue(query, "Grdnh")) Then Return "BAN"
            Return "free"

        ElseIf pathPart = "/login/jcheck" Then
            ' Joinform's sign-up: Grdnh id, Grdne password, Grdnf keyword, Grdnk name, Grdns identifier.
            Dim id As String = GetValue(query, "Grdnh")
            If id = "" OrElse FindAccount(id) Then Return "ban"
            File.AppendAllText(Path.Combine(dataFolder, "accounts.txt"), String.Join(vbTab, New String() {
                Uri.EscapeDataString(id), HashText(GetValue(query, "Grdne")), Uri.EscapeDataString(GetValue(query, "Grdnf")),
                Uri.EscapeDataString(GetValue(query, "Grdnk")), Uri.EscapeDataString(GetValue(query, "Grdns"))}) & vbLf)
            IssueCode(id)
            Return "pwb"

        ElseIf raw.StartsWith("/splitKey", StringComparison.Ordinal) Then
            ' Everify: server address & splitKey & account & ".cc&hash=" & entered code.
            Dim rest As String = raw.Substring("/splitKey".Length)
            Dim mark As Integer = rest.IndexOf(".cc&hash=", StringComparison.Ordinal)
            If mark < 0 Then Return "Failure"
            Dim codeFile As String = CodePath(Uri.UnescapeDataString(rest.Substring(0, mark)))
            Dim code As String = Uri.UnescapeDataString(rest.Substring(mark + ".cc&hash=".Length))
            If code <> "" AndAlso File.Exists(codeFile) AndAlso File.ReadAllText(codeFile).Trim() = code Then Return "Success"
            Return "Failure"

        ElseIf pathPart = "/TermsFallbackPath" Then
            ' Terms (MessageTexts.TermsFallbackPath): the text file shipped beside this program, without its first line.
            Dim lines As String() = File.ReadAllLines(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "terms.txt"))
            Return String.Join(vbCrLf, lines, 1, lines.Length - 1)

        ElseIf raw.StartsWith("/UpdateCountPath", StringComparison.Ordinal) Then
            ' ShowUpdate's install counter (MessageTexts.UpdateCountPath & RuntimeState.CounterQuery): answers the new count.
            Dim countFile As String = Path.Combine(dataFolder, "count.txt")
            Dim count As Long = 0
            If File.Exists(countFile) Then count = CLng(File.ReadAllText(countFile).Trim())
            count += 1
            File.WriteAllText(countFile, count.ToString())
            Return count.ToString()

        ElseIf raw.StartsWith("/lB", StringComparison.Ordinal) OrElse raw.StartsWith("/fD", StringComparison.Ordinal) Then
            ' HandleAddress's report of an entered address (p.lB / p.LB & address; p.fD & address and its details).
            File.AppendAllText(Path.Combine(dataFolder, "addresses.txt"),
                DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") & vbTab & raw.Substring(1, 2) & vbTab & Uri.UnescapeDataString(raw.Substring(3)) & vbLf)
            Return ""
        End If

        status = 404
        Return "Not found"
    End Function

    ''' <summary>Makes a new code for the account, prints it here and writes it to codes/&lt;id&gt;.txt in the data folder.</summary>
    Private Sub IssueCode(id As String)
        Dim code As String = codeMaker.Next(100000, 1000000).ToString()
        File.WriteAllText(CodePath(id), code)
        Console.WriteLine("Verification code for " & id & ": " & code)
    End Sub

    Private Function CodePath(id As String) As String
        Return Path.Combine(dataFolder, "codes", Uri.EscapeDataString(id) & ".txt")
    End Function

    ' accounts.txt holds one account a line: escaped id, password hash, escaped keyword, name and identifier, tab-separated.
    Private Function FindAccount(id As String) As Boolean
        Dim accounts As String = Path.Combine(dataFolder, "accounts.txt")
        If id = "" OrElse Not File.Exists(accounts) Then Return False
        For Each line As String In File.ReadAllLines(accounts)
            If line.Split(ControlChars.Tab)(0) = Uri.EscapeDataString(id) Then Return True
        Next
        Return False
    End Function

    Private Function HashText(text As String) As String
        Using sha As New Security.Cryptography.SHA256Managed()
            Return BitConverter.ToString(sha.ComputeHash(Encoding.UTF8.GetBytes(text))).Replace("-", "")
        End Using
    End Function

    ' The callers escape every value with Uri.EscapeDataString, so the query is read back the same way.
    Private Function ReadQuery(raw As String) As Dictionary(Of String, String)
        Dim query As New Dictionary(Of String, String)
        Dim mark As Integer = raw.IndexOf("?"c)
        If mark < 0 Then Return query
        For Each pair As String In raw.Substring(mark + 1).Split("&"c)
            Dim eq As Integer = pair.IndexOf("="c)
            If eq > 0 Then query(Uri.UnescapeDataString(pair.Substring(0, eq))) = Uri.UnescapeDataString(pair.Substring(eq + 1))
        Next
        Return query
    End Function

    Private Function GetValue(query As Dictionary(Of String, String), name As String) As String
        If query.ContainsKey(name) Then Return query(name)
        Return ""
    End Function
End Module
