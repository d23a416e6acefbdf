Imports System.IO
Imports Gecko
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Public Class Form10
    Dim fa As Boolean = False

    ''' <summary>
    ''' The HTML editor the settings choose. This program's settings hold no editor choice (its one
    ''' browser choice, Sett's SelectWebbrowser, is hidden and never saved), so it stays Nothing and
    ''' Form10_Load does not take the Gecko branch.
    ''' </summary>
    Dim HTMLEDITOR As String

    ''' <summary>
    ''' Would install GeckoFX for the Gecko editor. No package source here serves GeckoFX and this
    ''' program offers no Gecko editor, so nothing is installed.
    ''' </summary>
    Private Sub InstallGeckofx()
    End Sub

    ''' <summary>
    ''' The licence check. It stays in force: no key is issued for it in this program and none is made
    ''' here, so it refuses every key and Button1 never stores one.
    ''' </summary>
    Private Function ValidateKey(key As String) As Boolean
        Return False
    End Function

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
            token1 = JObject.Parse(System.IO.File.ReadAllText(Application.StartupPath + AppConstants.f3))
        Catch ex As Exception
            DownloadService.RecordEventAsync(StringTable.ReadErrorTitle, StringTable.ReadErrorMessage, False, StringTable.ReadErrorDetail)
            MsgBox(StringTable.ReadErrorNotice)
            Exit Sub
        End Try

        token2 = token1(AppConstants.cdr)

        DownloadService.RecordEventAsync(StringTable.KeyCheckTitle, StringTable.KeyCheckMessage, False, StringTable.KeyCheckDetail)

        ' A key that fails the check writes nothing and leaves the window open.
        If ValidateKey(TextBox1.Text.Trim) = True Then
            DownloadService.RecordEventAsync(StringTable.KeySavedTitle, StringTable.KeySavedMessage, False, StringTable.KeySavedDetail)
            ' token2 is a section inside token1, so setting the key here changes token1, which is
            ' then saved in full.
            token2(StringTable.KeyField) = TextCodec.Encrypt(TextBox1.Text.Trim, StringTable.KeyCipher)
            FileUtils.TryWriteFile(Application.StartupPath + AppConstants.f3, token1.ToString, True)
            Form8.KeyStatusLabel.Text = StringTable.KeyStatusText
            Me.Close()
        End If
    End Sub

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        OpenLink(StringTable.HelpLink)
    End Sub
End Class
