Imports System.ComponentModel

Public Class Everify
    Dim verified As Boolean = False
    Private Sub Everify_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.Focus()
        ' The main window stays disabled until verification succeeds.
        My.Forms.front.Enabled = False
        If hash <> "" Then
            Me.Text = "?v=" + hash
        End If
    End Sub

    ''' <summary>
    ''' While verified is False, every close is cancelled unless the user answers Yes. Then
    ''' setting_firstAuthLayer is saved as False before the app restarts.
    ''' </summary>
    Private Sub Everify_Closing(ByVal sender As System.Object, ByVal e As CancelEventArgs) Handles Me.Closing
        If verified = False Then
            e.Cancel = True
            If System.Windows.Forms.MessageBox.Show("인증이 완료되지 않았습니다. 그래도 창을 닫으시겠습니까?", "정보", System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Information) = System.Windows.Forms.DialogResult.Yes Then
                e.Cancel = False
                Dim SettingsJSON As Newtonsoft.Json.Linq.JObject
                SettingsJSON = FileUtils.LoadConfig()
                CType(SettingsJSON(rootSetting), Newtonsoft.Json.Linq.JObject)(setting_firstAuthLayer) = False
                FileUtils.TryWriteFile(Windows.Forms.Application.StartupPath + appSettingFile, SettingsJSON.ToString, True)
                Windows.Forms.Application.Restart()
            End If
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim getver As New Net.WebClient
        getver.Headers.Add(Net.HttpRequestHeader.UserAgent, userAgent)
        getver.Headers.Add(Net.HttpRequestHeader.Referer, acript)
        Dim verifystring = getver.DownloadString(updatecheck & splitKey & accountKey + ".cc&hash=" & TextBox1.Text)
        ' Only an exact "Success" reply unlocks the main window. Any other text keeps the dialog open.
        If verifystring = "Success" Then
            My.Forms.front.Enabled = True
            ' verified must be set before Me.Close, or the Closing handler would cancel this close and
            ' ask the user to confirm.
            verified = True
            MsgBox("인증 성공")
            authHash = ""
            My.Forms.front.IdLabel.Text = "내 정보"
            Me.Close()
        Else
            MsgBox("인증 실패", MsgBoxStyle.Information)
        End If

    End Sub

    ' The names the verification shares with the account code. String values are their own names (the
    ' hidden-table rule); the address is the server's (RuntimeState.ServerUrl) and the settings file is f3.
    Friend Shared hash As String = NameOf(hash)
    Friend Shared authHash As String = NameOf(authHash)
    Friend Const rootSetting As String = NameOf(rootSetting)
    Friend Const setting_firstAuthLayer As String = NameOf(setting_firstAuthLayer)
    Friend Const appSettingFile As String = AppConstants.f3
    Friend Const userAgent As String = NameOf(userAgent)
    Friend Const acript As String = NameOf(acript)
    Friend Const splitKey As String = "/" & NameOf(splitKey)
    Friend Const accountKey As String = NameOf(accountKey)
    Friend Shared ReadOnly Property updatecheck As String
        Get
            Return RuntimeState.ServerUrl
        End Get
    End Property
End Class
