' Shows the update notes fetched from a remote address and lets the user postpone or start the
' update. On load it downloads the text, takes the third separator-delimited field, and moves the
' buttons and the form height to fit the label. Postponing resets front's Updatecounter and closes
' the form. Updating sends a count request, runs the program at the startup-relative path, waits
' for it, then ends this process.
Imports System.Net

Public Class ShowUpdate
    Sub New()
        InitializeComponent()
    End Sub

    Private Sub ShowUpdate_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' The field at index 2 loses its first character before the text replacement. If fewer
            ' than three fields come back, or the download fails, the empty handler leaves the
            ' label and layout as designed.
            Label3.Text = DownloadService.StartQ(String.Format(MessageTexts.UpdateInfoUrlFormat, AppConstants.BunWebClass)).Split(ChrW(MessageTexts.UpdateInfoSeparator))(2).Substring(1).Replace(MessageTexts.UpdateInfoOldText, MessageTexts.UpdateInfoNewText)
            Button1.Top = Label3.Top + Label3.Height + MessageTexts.UpdateButtonSpacing
            Button2.Top = Button1.Top
            Me.Height = Button1.Top + MessageTexts.UpdateFormBottomPadding
        Catch ex As Exception

        End Try
    End Sub

    Private Sub UpdateButton2(sender As Object, e As EventArgs) Handles Button1.Click
        My.Forms.front.Updatecounter = 0
        Me.Close()
    End Sub

    Private Sub UpdateButton3(sender As Object, e As EventArgs) Handles Button2.Click
        Try
            Dim wc As WebClient = New WebClient()
            wc.Headers.Add(CType(MessageTexts.UserAgentHeader, HttpRequestHeader), MessageTexts.UpdateUserAgent)
            wc.Headers.Add(CType(MessageTexts.RefererHeader, HttpRequestHeader), AppConstants.GlobalVariable)
            ' The response is discarded. A failed request only logs to the console and never
            ' blocks the update launch below.
            wc.DownloadString(RuntimeState.ServerUrl & MessageTexts.UpdateCountPath & RuntimeState.CounterQuery)
        Catch ex As Exception
            Console.WriteLine(MessageTexts.UpdateCountError)
        End Try
        ' With Wait set to True, Shell blocks until the launched program exits, and only then does
        ' End terminate this application.
        Shell(Application.StartupPath & AppConstants.ApplicationStartupPath, AppWinStyle.NormalFocus, True)
        End
    End Sub

    Private Sub ShowUpdate_HandleCreated(sender As Object, e As EventArgs) Handles MyBase.HandleCreated
        If RuntimeState.DarkMode Then
            My.Forms.front.ApplyDarkMode(Me.Handle, Me.Controls)
        End If
    End Sub
End Class
