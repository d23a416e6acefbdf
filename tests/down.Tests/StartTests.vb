Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class StartTests
    ''' <summary>
    ''' The program's own start (My.Application's OnCreateMainForm) creates the main window, which
    ''' loads and shows its panels, labels and buttons.
    ''' </summary>
    <Fact>
    Public Sub StartCreatesAndShowsTheMainWindow()
        Dim appType = GetType(down.front).Assembly.GetType("down.My.MyApplication")
        Dim app = Activator.CreateInstance(appType)
        appType.GetMethod("OnCreateMainForm", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(app, Nothing)
        Dim main As Form = appType.GetProperty("MainForm", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(app)
        Assert.IsType(Of down.front)(main)
        main.Show()
        Try
            Dim shown = main.Controls.Cast(Of Control).Where(Function(c) c.Visible).ToList()
            Assert.Contains(CType(main, down.front).TopPanel, shown)
            Assert.Contains(CType(main, down.front).SideMenuPanel, shown)
            Assert.True(CType(main, down.front).ActionButton.Parent Is CType(main, down.front).ProgressPanel)
            Assert.True(CType(main, down.front).TitleLabel.Visible)
        Finally
            main.Close()
        End Try
    End Sub
End Class
