Imports Newtonsoft.Json.Linq

''' <summary>
''' A download row's job, handed to its worker: source, item key (address), row, settings,
''' folder, file name, slot or tag, part count, and whether to convert afterwards.
''' </summary>
Public Class aaq
    Public apy As String
    Public apz As String
    Public aqa As Integer
    Public aqb As JObject
    Public aqc As String
    Public aqd As String
    Public aqe As String
    Public aqf As Integer
    Public aqg As Boolean
End Class
