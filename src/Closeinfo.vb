''' <summary>
''' Shows a closing notice whose button closes the form, and any close of the form ends the whole
''' application. The help button opens the help file, and dark mode is applied once the window
''' handle exists.
''' </summary>
Public Class Closeinfo
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' End stops the process at once, whatever the close reason.
    ''' </summary>
    Sub HandleFormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        End
    End Sub

    Private Sub Closeinfo_HelpButtonClicked(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        DownloadService.OpenLink(Application.StartupPath + MessageTexts.HelpFileName)
        ' Cancelling keeps the default help-cursor mode from starting.
        e.Cancel = True
    End Sub

    Private Sub Closeinfo_HandleCreated(sender As Object, e As EventArgs) Handles Me.HandleCreated
        If RuntimeState.DarkMode = True Then
            My.Forms.front.ApplyDarkMode(Handle, Controls)
        End If
    End Sub

End Class
