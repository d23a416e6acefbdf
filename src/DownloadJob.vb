Imports Newtonsoft.Json.Linq

''' <summary>
''' A download row's job, handed to its worker: source, item key (address), row, settings,
''' folder, file name, slot or tag, part count, and whether to convert afterwards.
''' </summary>
Public Class DownloadJob
    Public Source As String
    Public ItemKey As String
    Public RowIndex As Integer
    Public Settings As JObject
    Public Folder As String
    Public FileName As String
    Public SlotOrTag As String
    Public PartCount As Integer
    Public PostProcess As Boolean
End Class
