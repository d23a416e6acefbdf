' Shows the terms text and records the user's acceptance in the config file. The text comes from
' the primary terms URL, or from a server path on the configured server if that fails. Accepting
' stamps the current time into the Setting1 object, writes the config, clears TermsPending, closes
' the form and clicks front's ActionButton again. Declining calls DownloadService.ForceExit.
Imports System.Net
Imports Newtonsoft.Json.Linq

Public Class Terms
    Sub New()

        ' 이 호출은 디자이너에 필요합니다.
        InitializeComponent()

    End Sub

    Private Sub Terms_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim wc As WebClient
        wc = New WebClient()
        wc.Headers.Add(CType(MessageTexts.TermsUserAgentHeader, HttpRequestHeader), AppConstants.UserAgent)
        Try

            RichTextBox2.Text = wc.DownloadString(MessageTexts.TermsUrl).Trim()
        Catch ex As Exception
            Try
                RichTextBox2.Text = DownloadService.StartQ(RuntimeState.ServerUrl & MessageTexts.TermsFallbackPath).Trim()
            Catch ex2 As Exception
                ' This is reached only when both sources fail. The message box appears only if
                ' ShowError returns True, and the text box stays empty either way.
                If DownloadService.ShowError(ex2, MessageTexts.TermsErrorTitle, MessageTexts.TermsErrorText, True) Then
                    MsgBox(MessageTexts.TermsErrorMessage)
                    Exit Sub
                End If
            End Try
        End Try


    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim sl1 As JObject = FileUtils.LoadConfig()
        ' Config must hold an object under Setting1, or this throws with no handler around it.
        CType(sl1(AppConstants.Setting1), JObject).Item(MessageTexts.TermsAcceptedKey) = (DateTime.Now.ToString(AppConstants.DateTimeNow).Trim())
        FileUtils.TryWriteFile(Application.StartupPath & AppConstants.ServerPath, sl1.ToString, True)
        RuntimeState.TermsPending = 0
        MsgBox((DateTime.Now.ToString(AppConstants.DateTimeNow).Trim()) & MessageTexts.TermsAcceptedMessage, CType(MessageTexts.TermsAcceptedStyle, MsgBoxStyle), MessageTexts.TermsAcceptedTitle)
        Me.Close()
        ' The form closes first, so front's action runs again with TermsPending already 0.
        My.Forms.front.ActionButton.PerformClick()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        DownloadService.ForceExit(Me)
    End Sub


End Class
