Imports Newtonsoft.Json.Linq

''' <summary>
''' The main window's shared state: the download rows (n.h … n.o, count n.p), the account, the
''' request header values and the helpers front reads under these names.
''' </summary>
Public NotInheritable Class n
    ' Download rows by slot: container, progress bar, link text, name/status, state caption,
    ' button, timer, worker; p is the row count and next slot.
    Public Shared h(-1) As Panel
    Public Shared i(-1) As ProgressBar
    Public Shared j(-1) As Label
    Public Shared k(-1) As Label
    Public Shared l(-1) As Label
    Public Shared m(-1) As Button
    Public Shared o(-1) As System.ComponentModel.BackgroundWorker
    Public Shared p As Integer
    ' Each row's kind (the tag it was added with).
    Public Shared axv(-1) As String
End Class
