' Stand-in for the Windows WinHttp COM request object (WinHttp.WinHttpRequest), which mono does not have.
' The program reaches its methods only through CallByName with names from its hidden table, so the
' stand-in holds no members: each such call fails as a missing member, and the callers' Try blocks
' take their fallback paths.
Namespace WinHttp
    Public Class WinHttpRequest
    End Class
End Namespace
