Namespace Global
    ' Hidden table reached as Global.p: each name is kept as its own value; numbers come from their callers.
    Public NotInheritable Class p
        ' Milliseconds to wait for a process after Ctrl+C.
        Public Const Nw As Integer = 5000
    End Class
End Namespace
