Imports System.IO
Imports Newtonsoft.Json.Linq

''' <summary>
''' What the tests share: the settings file beside the program, and answering the dialogs a job opens.
''' </summary>
Module TestSupport
    Public ReadOnly SettingsPath As String = Application.StartupPath & down.AppConstants.f3
    ' The shipped settings file (src/f3), copied beside the tests.
    Public ReadOnly ShippedSettings As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "f3.shipped")

    ''' <summary>
    ''' Runs action with the shipped settings file changed by edit, then puts the shipped file back.
    ''' </summary>
    Public Sub WithSettings(edit As Action(Of JObject), action As Action)
        Dim shipped = File.ReadAllText(ShippedSettings)
        Dim settings = JObject.Parse(shipped)
        edit(settings)
        File.WriteAllText(SettingsPath, settings.ToString())
        Try
            action()
        Finally
            File.WriteAllText(SettingsPath, shipped)
        End Try
    End Sub

    ''' <summary>
    ''' Runs action; each modal dialog it opens is closed, and the texts it showed are returned.
    ''' </summary>
    Public Function AnswerDialogs(action As Action) As List(Of String)
        Dim shown As New List(Of String)
        Dim closer As New Timer With {.Interval = 200}
        AddHandler closer.Tick,
            Sub()
                For Each dialog In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal).ToList()
                    shown.Add(String.Join(" ", AllTexts(dialog)))
                    dialog.Close()
                Next
            End Sub
        closer.Start()
        Try
            action()
        Finally
            closer.Stop()
        End Try
        Return shown
    End Function

    Private Function AllTexts(control As Control) As IEnumerable(Of String)
        Return {control.Text}.Concat(control.Controls.Cast(Of Control)().SelectMany(AddressOf AllTexts))
    End Function

    ''' <summary>
    ''' Waits up to two seconds for a condition a fire-and-forget job makes true.
    ''' </summary>
    Public Function Eventually(condition As Func(Of Boolean)) As Boolean
        For attempt = 1 To 40
            If condition() Then Return True
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        Next
        Return condition()
    End Function
End Module
