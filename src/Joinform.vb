Imports System.Net
Public Class Joinform
    Dim idChecked As Boolean = False
#Region "폼 드래그 이동"
    Private dragOffset As Point

    Private Sub info_MouseDown(sender As Object, e As MouseEventArgs) Handles TitleBar.MouseDown, TitleLabel.MouseDown
        If (e.Button And MouseButtons.Left) = MouseButtons.Left Then
            dragOffset = New Point(Control.MousePosition.X - Me.Left, Control.MousePosition.Y - Me.Top) 'point를 현재 위치로 한다.
        End If
    End Sub

    Private Sub info_MouseMove(sender As Object, e As MouseEventArgs) Handles TitleBar.MouseMove, TitleLabel.MouseMove
        If (e.Button And MouseButtons.Left) = MouseButtons.Left Then
            Me.Left = Control.MousePosition.X - dragOffset.X
            Me.Top = Control.MousePosition.Y - dragOffset.Y
        End If
    End Sub


#End Region
#Region "화면 로드 처리"
    Private Sub Joinform_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If RuntimeState.AccountState = "ban" Then
            MsgBox("회원정보가 일치 하지않는 접근입니다.")
            Me.Close()
        End If
    End Sub
#End Region
#Region "이벤트 처리"
    Private Sub CheckIdButton_Click(sender As Object, e As EventArgs) Handles CheckIdButton.Click
        If IdBox.TextLength > 15 OrElse IdBox.TextLength < 3 Then
            MsgBox("아이디 길이를 체크해주세요(최소3 최대15)")
            Return
        End If

        Dim client As New WebClient
        client.Headers.Add(HttpRequestHeader.UserAgent, "TORBEBEX_RE_DOWNLOADER_LOADER")
        client.Headers.Add(HttpRequestHeader.Authorization, AppConstants.L)
        Try
            Dim Data = client.DownloadString(RuntimeState.ServerUrl & "/login/licsearch?Grdnh=" & Uri.EscapeDataString(IdBox.Text))
            If Data = "BAN" Then
                idChecked = False
                MsgBox("사용할 수 없는 아이디입니다")
                IdBox.ForeColor = Color.Red
            Else
                idChecked = True
                MsgBox("사용할 수 있는 아이디입니다.")
            End If
        Catch ex As Exception
            idChecked = False
            MsgBox("서버와 연결할 수 없습니다. 서비스 상태를 체크해 주세요.", MsgBoxStyle.Exclamation, "로그인 실패")
        End Try
    End Sub

    Private Sub CloseButton_Click(sender As Object, e As EventArgs) Handles CloseButton.Click
        Me.Close()
    End Sub


    Private Sub MinimizeButton_Click(sender As Object, e As EventArgs) Handles MinimizeButton.Click

        Me.WindowState = FormWindowState.Minimized
    End Sub

    Private Sub ShowPasswordCheck_CheckedChanged(sender As Object, e As EventArgs) Handles ShowPasswordCheck.CheckedChanged
        If ShowPasswordCheck.Checked Then
            PasswordBox.PasswordChar = ""
            ConfirmPasswordBox.PasswordChar = ""
        Else
            PasswordBox.PasswordChar = "●"
            ConfirmPasswordBox.PasswordChar = "●"
        End If
    End Sub

    Private Sub IdBox_GotFocus(sender As Object, e As EventArgs) Handles IdBox.GotFocus
        If IdBox.Text = "ID" Then
            IdBox.Text = ""
        End If
        IdBox.ForeColor = Color.Black
    End Sub

    Private Sub ConfirmPasswordBox_GotFocus(sender As Object, e As EventArgs) Handles ConfirmPasswordBox.GotFocus
        If Not ShowPasswordCheck.Checked Then
            If ConfirmPasswordBox.Text = "PW" Then
                ConfirmPasswordBox.PasswordChar = "●"
                ConfirmPasswordBox.Text = ""
            End If
        End If

    End Sub


    Private Sub IdBox_LostFocus(sender As Object, e As EventArgs) Handles IdBox.LostFocus
        If IdBox.Text = "" Then
            IdBox.Text = "ID"
        ElseIf IdBox.Text <> "ID" Then
            If Chfc(IdBox.Text) = True Then
                IdBox.ForeColor = Color.Red
            Else
                IdBox.ForeColor = Color.Black
            End If
        End If
    End Sub

    Private Sub PasswordBox_GotFocus(sender As Object, e As EventArgs) Handles PasswordBox.GotFocus
        If ShowPasswordCheck.Checked = False Then
            If PasswordBox.Text = "PW" Then
                PasswordBox.PasswordChar = "●"
                PasswordBox.Text = ""
            End If
        End If
    End Sub


    Private Sub PasswordBox_LostFocus(sender As Object, e As EventArgs) Handles PasswordBox.LostFocus, ConfirmPasswordBox.LostFocus
        If PasswordBox.Text = "" Then
            PasswordBox.PasswordChar = ""
            PasswordBox.Text = "PW"
        ElseIf PasswordBox.Text = "PW" Then
            Return
        ElseIf Chfc(PasswordBox.Text) = True Then
            PasswordBox.ForeColor = Color.Red
        Else
            PasswordBox.ForeColor = Color.Black
        End If
        If ConfirmPasswordBox.Text = "" Then
            ConfirmPasswordBox.PasswordChar = ""
            ConfirmPasswordBox.Text = "PW"
            Return
        End If
        If ConfirmPasswordBox.Text <> "PW" Then
            If Chfc(ConfirmPasswordBox.Text) = True Then
                ConfirmPasswordBox.ForeColor = Color.Red
            Else
                ConfirmPasswordBox.ForeColor = Color.Black
            End If
        End If

    End Sub


    Private Function Chfc(ByVal word As String) As Boolean
        If InStr(word, "\") <> 0 OrElse InStr(word, "|") <> 0 OrElse InStr(word, AppConstants.m1) <> 0 OrElse InStr(word, "÷r ") <> 0 OrElse InStr(word, " ÷") <> 0 OrElse InStr(word, "<") <> 0 OrElse InStr(word, "€") <> 0 OrElse InStr(word, "㏂") <> 0 OrElse InStr(word, "私") <> 0 OrElse InStr(word, "\&") <> 0 OrElse InStr(word, AppConstants.l1) <> 0 OrElse InStr(word, "&?&") <> 0 OrElse InStr(word, "誰") <> 0 Then
            Return True
        End If
        Return False
    End Function


#End Region


    Private Sub SubmitButton_Click(sender As Object, e As EventArgs) Handles SubmitButton.Click
        If IdBox.TextLength > 20 OrElse IdBox.TextLength < 3 Then
            MsgBox("아이디 길이를 체크해주세요(최소3 최대20)")
            Return
        End If
        If Chfc(IdBox.Text) Then
            MsgBox("특수문자 제외!")
            Return
        End If
        If idChecked = False Then
            MsgBox("중복확인을 해주세요")
            Return
        End If
        If PasswordBox.TextLength < 6 Then
            MsgBox("비밀번호 길이를 체크해주세요(6이상)")
        ElseIf PasswordBox.Text <> ConfirmPasswordBox.Text Then
            MsgBox("비밀번호가 같지 않습니다!")
        Else
            If Chfc(PasswordBox.Text) Then
                MsgBox("비밀번호 특수문자 제외!")
                Return
            End If
            If PasswordBox.ForeColor = Color.Red OrElse ConfirmPasswordBox.ForeColor = Color.Red Then
                MsgBox("비밀번호 특수문자를 체크해 주세요")
                Return
            End If
            If FirstNameBox.Text = "이름" OrElse LastNameBox.Text = "키워드(친구,직업 등)" OrElse ConfirmPasswordBox.Text = "PW" OrElse IdBox.Text = "ID" OrElse PasswordBox.Text = "PW" OrElse EmailBox.Text = "식별자(이메일, 전화번호 등)" Then
                MsgBox("아이디를 제외한 란에는 비공백이어야 합니다.")
                Return
            End If
            If EmailBox.ForeColor = Color.Red Then
                MsgBox("아이디 란을 확인해주세요")
                Return
            End If
            If Chfc(EmailBox.Text) = True Then
                MsgBox("아이디에 특수문자 제외!")
                Return
            End If
            If MsgBox(EmailBox.Text & "가 회원정보와 일치합니다.", MsgBoxStyle.YesNo, "안내") = MsgBoxResult.No Then
                Return
            End If
            If (InStr(EmailBox.Text, "sex") <> 0) OrElse (InStr(EmailBox.Text, "왕걸래") <> 0) OrElse (InStr(EmailBox.Text, "gay") <> 0) OrElse (InStr(EmailBox.Text, "섹스") <> 0) OrElse
                   (InStr(EmailBox.Text, "야동") <> 0) OrElse (InStr(EmailBox.Text, "보지") <> 0) OrElse (InStr(EmailBox.Text, "자지") <> 0) OrElse (InStr(EmailBox.Text, "부랄") <> 0) OrElse (InStr(EmailBox.Text, "porn") <> 0) Then
                MsgBox(EmailBox.Text)
                Return
            End If
            Dim ads As New WebClient
            ads.Headers.Add(HttpRequestHeader.UserAgent, "TORBEBEX_RE_DOWNLOADER_LOADER")
            ads.Headers.Add(HttpRequestHeader.Authorization, AppConstants.L)
            Try
                Dim SoC = ads.DownloadString(RuntimeState.ServerUrl & "/login/jcheck?Grdnh=" & Uri.EscapeDataString(IdBox.Text) & "&Grdne=" & Uri.EscapeDataString(PasswordBox.Text) & "&Grdnf=" & Uri.EscapeDataString(LastNameBox.Text) & "&Grdnk=" & Uri.EscapeDataString(FirstNameBox.Text) & "&Grdns=" & Uri.EscapeDataString(EmailBox.Text))
                If SoC = "pwb" Then
                    RuntimeState.SignUpEmail = EmailBox.Text
                    MsgBox(EmailBox.Text & "님 bravimex 회원가입을 환영합니다.", MsgBoxStyle.OkOnly, "miviZo Private")
                    Me.Close()
                ElseIf SoC = "ban" Then
                    MsgBox("회원가입에 실패했습니다. 서비스가 중지되어 있을수 있습니다.", MsgBoxStyle.Exclamation, "회원가입실패")
                Else
                    MsgBox(AppConstants.j2, MsgBoxStyle.Exclamation, "회원가입실패")
                End If


            Catch ex As Exception
                MsgBox("서버와 연결할 수 없습니다. 서비스 상태를 체크해 주세요.", vbExclamation, AppConstants.j2)
            End Try




        End If
    End Sub




    Private Sub FirstNameBox_GotFocus(sender As Object, e As EventArgs) Handles FirstNameBox.GotFocus
        If FirstNameBox.Text = "이름" Then
            FirstNameBox.Text = ""
        End If
    End Sub


    Private Sub FirstNameBox_LostFocus(sender As Object, e As EventArgs) Handles FirstNameBox.LostFocus
        If FirstNameBox.Text = "" Then
            FirstNameBox.Text = "이름"
        End If
    End Sub

    Private Sub LastNameBox_GotFocus(sender As Object, e As EventArgs) Handles LastNameBox.GotFocus
        If LastNameBox.Text = "키워드(친구,직업 등)" Then
            LastNameBox.Text = ""
        End If
    End Sub

    Private Sub LastNameBox_LostFocus(sender As Object, e As EventArgs) Handles LastNameBox.LostFocus
        If LastNameBox.Text = "" Then
            LastNameBox.Text = "키워드(친구,직업 등)"
        End If
    End Sub

    Private Sub EmailBox_GotFocus(sender As Object, e As EventArgs) Handles EmailBox.GotFocus
        If EmailBox.Text = "식별자(이메일, 전화번호 등)" Then
            EmailBox.Text = ""
        End If
    End Sub

    Private Sub EmailBox_LostFocus(sender As Object, e As EventArgs) Handles EmailBox.LostFocus
        If EmailBox.Text = "" Then
            EmailBox.Text = "식별자(이메일, 전화번호 등)"
            Return
        ElseIf EmailBox.Text = "식별자(이메일, 전화번호 등)" Then
            Return
        End If
        If Chfc(EmailBox.Text) Then
            EmailBox.ForeColor = Color.Red
        ElseIf InStr(EmailBox.Text, "/") Then
            If InStr(InStr(EmailBox.Text, "/") + 1, EmailBox.Text, "/") Then
                EmailBox.ForeColor = Color.Black
            Else
                EmailBox.ForeColor = Color.Red
            End If
        Else
            EmailBox.ForeColor = Color.Red
        End If
    End Sub

#Region "입력 길이 제한"
    Private Sub LastNameBox_TextChanged(sender As Object, e As EventArgs) Handles LastNameBox.TextChanged
        If LastNameBox.TextLength > 30 Then
            MsgBox("키워드는 30자 이하로 입력해주세요.")
            LastNameBox.Text = Mid(LastNameBox.Text, 1, 30)
        End If
    End Sub

    Private Sub FirstNameBox_TextChanged(sender As Object, e As EventArgs) Handles FirstNameBox.TextChanged
        If FirstNameBox.TextLength > 20 Then
            MsgBox("이름은 20자 이하로 입력해주세요.")
            FirstNameBox.Text = Mid(FirstNameBox.Text, 1, 20)
        End If
    End Sub

    Private Sub IdBox_TextChanged(sender As Object, e As EventArgs) Handles IdBox.TextChanged
        If IdBox.TextLength > 20 Then
            MsgBox("아이디는 20자 이하로 입력해주세요.")
            IdBox.Text = Mid(IdBox.Text, 1, 20)
        End If
    End Sub

    Private Sub PasswordBox_TextChanged(sender As Object, e As EventArgs) Handles PasswordBox.TextChanged
        If PasswordBox.TextLength > 20 Then
            MsgBox("비밀번호는 20자 이하로 입력해주세요.")
            PasswordBox.Text = Mid(PasswordBox.Text, 1, 20)
        End If
    End Sub

    Private Sub ConfirmPasswordBox_TextChanged(sender As Object, e As EventArgs) Handles ConfirmPasswordBox.TextChanged
        If ConfirmPasswordBox.TextLength > 20 Then
            MsgBox("비밀번호는 20자 이하로 입력해주세요.")
            ConfirmPasswordBox.Text = Mid(ConfirmPasswordBox.Text, 1, 20)
        End If
    End Sub
#End Region

End Class

Namespace My.Resources
    ' The sign-up window's picture: a blank placeholder, the art is missing.
    Friend Module LocalizedResources
        Friend Function GetBitmapResource4() As Bitmap
            Return New Bitmap(16, 16)
        End Function
    End Module
End Namespace
