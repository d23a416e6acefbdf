''' <summary>
''' The short notice shown while a download starts for some account levels: a moving bar, a
''' message, and a timer that closes it.
''' </summary>
Public Class DownloadNotice
    Inherits Form

    Friend WithEvents MovingBar As New Panel With {.BackColor = Color.SteelBlue, .Height = 4, .Top = 0}
    Friend WithEvents CloseTimer As New Timer With {.Enabled = True}
    Friend WithEvents MessageLabel As New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter}

    Public Sub New()
        Height = 80
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        StartPosition = FormStartPosition.CenterParent
        Controls.Add(MovingBar)
        Controls.Add(MessageLabel)
    End Sub

    Private Sub CloseTimer_Tick(sender As Object, e As EventArgs) Handles CloseTimer.Tick
        Close()
    End Sub
End Class
