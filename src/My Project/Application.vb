Namespace My
    ' The start: the main window is front.
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.down.front
        End Sub
    End Class
End Namespace
