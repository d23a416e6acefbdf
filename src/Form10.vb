Imports System.IO
Imports Gecko
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Public Class Form10
    Dim fa As Boolean = False

    Private Sub Form10_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If HTMLEDITOR = StringTable.EditorGecko Then
            InstallGeckofx()
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Switching TopMost on and off brings the window to the front without keeping it above
        ' other windows.
        TopMost = True
        TopMost = False

        Dim token1 As JObject
        Dim token2 As JObject

        Try
            token1 = JObject.Parse(System.IO.File.ReadAllText(Application.StartupPath + systemfile))
        Catch ex As Exception
            WriteLog(StringTable.ReadErrorTitle, StringTable.ReadErrorMessage, False, StringTable.ReadErrorDetail)
            MsgBox(StringTable.ReadErrorNotice)
            Exit Sub
        End Try

        token2 = token1(ConfigSection)

        WriteLog(StringTable.KeyCheckTitle, StringTable.KeyCheckMessage, False, StringTable.KeyCheckDetail)

        ' A key that fails the check writes nothing and leaves the window open.
        If ValidateKey(TextBox1.Text.Trim) = True Then
            WriteLog(StringTable.KeySavedTitle, StringTable.KeySavedMessage, False, StringTable.KeySavedDetail)
            ' token2 is a section inside token1, so setting the key here changes token1, which is
            ' then saved in full.
            token2(StringTable.KeyField) = EncryptText(TextBox1.Text.Trim, StringTable.KeyCipher)
            SaveText(Application.StartupPath + systemfile, token1.ToString, True)
            Form8.KeyStatusLabel.Text = StringTable.KeyStatusText
            Me.Close()
        End If
    End Sub

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        OpenLink(StringTable.HelpLink)
    End Sub
End Class
