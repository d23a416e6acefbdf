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

    Public Sub ClickLink(link As LinkLabel)
        Raise(link, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(New LinkLabel.Link()))
    End Sub

    ''' <summary>Raises a control's event the way a user's click or key does (its protected On... method).</summary>
    Public Sub Raise(target As Control, method As String, e As EventArgs)
        Dim handler = target.GetType().GetMethod(method, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic, Nothing, {e.GetType()}, Nothing)
        If handler Is Nothing Then handler = target.GetType().GetMethod(method, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        handler.Invoke(target, {e})
    End Sub

    ''' <summary>
    ''' Runs action while a timer answers each modal window that opens (a message box, a folder
    ''' browser, a notice): it presses the button with the next answer's text, or closes the window.
    ''' Returns the messages shown; each window is also written to the output as "SHOWN type: text".
    ''' </summary>
    Public Function Answering(action As Action, ParamArray answers() As String) As List(Of String)
        Dim shown As New List(Of String)
        Dim pending As New Queue(Of String)(answers)
        Dim handled As New HashSet(Of Form)
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick,
            Sub()
                For Each window In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal AndAlso Not handled.Contains(f)).ToList()
                    handled.Add(window)
                    Dim field = window.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                    Dim text = If(field Is Nothing, window.Text, CStr(field.GetValue(window)))
                    shown.Add(text)
                    Console.WriteLine("SHOWN " & window.GetType().Name & ": " & text)
                    Dim answer = If(pending.Count > 0, pending.Dequeue(), Nothing)
                    Dim button = window.Controls.OfType(Of Button)().FirstOrDefault(Function(b) b.Text = answer)
                    If button IsNot Nothing Then button.PerformClick() Else window.Close()
                Next
            End Sub
        timer.Start()
        Try
            action()
        Finally
            timer.Stop()
            timer.Dispose()
        End Try
        Return shown
    End Function

    '''<summary>Runs action (which shows a modal window) and, once that window is open, what the user does in it.</summary>
    Public Sub WhileOpen(action As Action, user As Action)
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick,
            Sub()
                If Application.OpenForms.Cast(Of Form)().Any(Function(f) f.Modal) Then
                    timer.Stop()
                    user()
                End If
            End Sub
        timer.Start()
        Try
            action()
        Finally
            timer.Stop()
            timer.Dispose()
        End Try
    End Sub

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
