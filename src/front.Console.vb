' Stops a console process by attaching to its console and sending it Ctrl+C, then waiting for it
' to exit.
Partial Class front
    Inherits System.Windows.Forms.Form

    Public Sub SendCtrlC(proc As Process)
        If AttachConsole(CUInt(proc.Id)) Then
            ' Ignores Ctrl+C here, because group 0 sends the event to every process on the
            ' attached console, including this one.
            SetConsoleCtrlHandler(Nothing, True)
            GenerateConsoleCtrlEvent(CtrlTypes.CTRL_C_EVENT, 0UI)
            FreeConsole()
            proc.WaitForExit(Global.p.Nw)
            SetConsoleCtrlHandler(Nothing, False)
        End If
    End Sub
End Class
