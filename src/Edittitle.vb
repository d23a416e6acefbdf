''' <summary>
''' A small dialog for renaming the main form's content title: confirming (Button1 or Enter) copies
''' Titletext into front's ContentTitleLabel and closes, Button2 closes without change.
''' </summary>
Public Class Edittitle
    Private firstClick As Boolean = True

    Public Sub New()
        InitializeComponent()
    End Sub
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        My.Forms.front.ContentTitleLabel.Text = Titletext.Text
        Me.Close()

    End Sub

    Private Sub Titletext_TextChanged(sender As Object, e As EventArgs) Handles Titletext.TextChanged
        ' Only the first text change selects the whole text; firstClick then stays False for the
        ' dialog's lifetime.
        If firstClick = True Then
            Titletext.SelectAll()
            firstClick = False
        End If
    End Sub

    Private Sub Titletext_KeyDown(sender As Object, e As KeyEventArgs) Handles Titletext.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter goes through Button1 so both ways of confirming set the title identically.
            Button1.PerformClick()
        End If
    End Sub

    Private Sub Edittitle_HandleCreated(sender As Object, e As EventArgs) Handles Me.HandleCreated
        If RuntimeState.darkMode Then
            My.Forms.front.applyDarkMode(Me.Handle, Me.Controls)
        End If
    End Sub
End Class
