''' <summary>
''' The short notice shown while a download starts for some account levels: a moving bar, a
''' message, and a timer that closes it.
''' </summary>
Public Class acf
    Inherits Form

    Friend WithEvents G As New Panel With {.BackColor = Color.SteelBlue, .Height = 4, .Top = 0}
    Friend WithEvents C As New Timer With {.Enabled = True}
    Friend WithEvents MessageLabel As New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter}

    Public Sub New()
        Height = 80
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        StartPosition = FormStartPosition.CenterParent
        Controls.Add(G)
        Controls.Add(MessageLabel)
    End Sub

    Private Sub C_Tick(sender As Object, e As EventArgs) Handles C.Tick
        Close()
    End Sub
End Class
