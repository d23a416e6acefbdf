Imports System.IO
Imports System.Reflection
Imports Newtonsoft.Json.Linq

''' <summary>
''' Form4 (tools and history), Form8 (version notice) and Form10 (licence key), opened as the program
''' would open them and driven through their buttons.
''' </summary>
Public Class OtherFormsTests
    Private Shared ReadOnly SettingsFile As String = Application.StartupPath & down.AppConstants.f3
    Private Shared ReadOnly HistoryFile As String = Application.StartupPath() + down.UiText.cF

    ''' <summary>
    ''' Sets the download folder (the section and key FileUtils.LoadConfig's callers read) to folder.
    ''' </summary>
    Private Shared Sub SetDownloadFolder(settings As JObject, folder As String)
        If settings(down.AppConstants.cdr) Is Nothing Then settings(down.AppConstants.cdr) = New JObject()
        settings(down.AppConstants.cdr)(down.AppConstants.b1) = folder
    End Sub

    Private Shared Sub Pump()
        For attempt = 1 To 10
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Next
    End Sub

    Private Shared Sub CallPrivate(target As Object, name As String, ParamArray args() As Object)
        target.GetType().GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(target, args)
    End Sub

    Private Shared Function PrivateField(target As Object, name As String) As FieldInfo
        Return target.GetType().GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic)
    End Function

    ''' <summary>
    ''' Form4's Load defers LoadDataTables, which fills both history grids from the history file and
    ''' sorts them newest first.
    ''' </summary>
    <Fact>
    Public Sub Form4LoadFillsTheHistoryGrids()
        Dim first As New JArray From {New JObject From {{down.UiText.gF, "a"}}, New JObject From {{down.UiText.gF, "b"}}}
        Dim second As New JArray From {New JObject From {{CStr(down.UiText.kF), "c"}}}
        File.WriteAllText(HistoryFile, New JObject From {{down.UiText.dF, "1"}, {down.UiText.fF, first}, {down.UiText.hF, "1"}, {down.UiText.jF, second}}.ToString())
        Dim form As New down.Form4
        Try
            Dim dialogs = Answering(Sub()
                                           form.Show()
                                           Pump()
                                       End Sub)
            Assert.Empty(dialogs)
            Assert.Equal(3, form.メインコントロールタブ_TabControl.TabPages.Count)
            Assert.Equal(2, form.検索DataGridView.Rows.Count)
            Assert.Equal("b", form.検索DataGridView.Rows(0).Cells(down.UiText.gF).Value)
            Assert.Equal(1, form.詳細検索DataGridView.Rows.Count)
        Finally
            form.Close()
            File.Delete(HistoryFile)
        End Try
    End Sub

    ''' <summary>
    ''' Without a history file the load tells the user and leaves only the tools page.
    ''' </summary>
    <Fact>
    Public Sub Form4LoadWithoutHistoryKeepsOnlyTheToolsPage()
        File.Delete(HistoryFile)
        Dim form As New down.Form4
        Try
            Dim dialogs = Answering(Sub()
                                           form.Show()
                                           Pump()
                                       End Sub)
            Assert.Single(dialogs)
            Assert.Equal(1, form.メインコントロールタブ_TabControl.TabPages.Count)
            Assert.Same(form.TabPage6, form.メインコントロールタブ_TabControl.TabPages(0))
        Finally
            form.Close()
        End Try
    End Sub

    ''' <summary>
    ''' The probe FolderButton starts after its dialog, run on a file made here: the tool it starts
    ''' lies at StartupPath and AppConstants.W1, a hidden name with no file behind it, so the start
    ''' fails, the user is told, and the time boxes and the progress bar are left as they were.
    ''' </summary>
    <Fact>
    Public Sub Form4ProbeStopsWhereTheToolIsHidden()
        Dim folder = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
        Dim media = Path.Combine(folder, "clip.bin")
        File.WriteAllBytes(media, New Byte(4095) {})
        Assert.False(File.Exists(Application.StartupPath & down.AppConstants.W1))
        WithSettings(Sub(s) SetDownloadFolder(s, folder & "/"),
            Sub()
                Dim form As New down.Form4
                Try
                    Answering(Sub()
                                     form.Show()
                                     Pump()
                                 End Sub)
                    Dim dialogs = Answering(Sub() CallPrivate(form, "RunProcess", media, down.UiText.ZE, down.UiText.dbk, down.UiText.dbl))
                    Assert.NotEmpty(dialogs)
                    Assert.Equal(0, form.パソコン_ProgressBar.Value)
                    Assert.Equal(0D, form.HoursUpDown.Value)
                    Assert.Equal(0, PrivateField(form, "_skippedTasks").GetValue(form))
                    Assert.True(form.素材変換_Label.Enabled)
                Finally
                    form.Close()
                End Try
            End Sub)
        Directory.Delete(folder, True)
    End Sub

    ''' <summary>
    ''' The merge button, with a file in the list and an output name: it takes the download folder from
    ''' the settings and writes the tool's list file there; the (hidden) tool can't start, which is
    ''' shown, and the button and list file go back to how they were.
    ''' </summary>
    <Fact>
    Public Sub Form4MergeThatCannotStartSaysSoAndResets()
        Dim folder = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName & "/"
        Dim media = folder & "part1.bin"
        File.WriteAllBytes(media, New Byte(1023) {})
        WithSettings(Sub(s) SetDownloadFolder(s, folder),
            Sub()
                Dim form As New down.Form4
                Try
                    Answering(Sub()
                                     form.Show()
                                     Pump()
                                 End Sub)
                    form.TabControl2.SelectedTab = form.TabPage4
                    form.Filelists.Items.Add(media)
                    form.TextBox1.Text = "joined"
                    form.Button4.Text = down.UiText.TG
                    Dim dialogs = Answering(Sub() form.Button4.PerformClick())
                    Assert.Single(dialogs)
                    Assert.StartsWith(down.UiText.EG, dialogs(0))
                    Assert.Equal(folder, form.Label10.Text)
                    Assert.Equal(down.UiText.ZG, form.Button4.Text)
                    Assert.False(File.Exists(folder & down.AppConstants.ceb))
                Finally
                    form.Close()
                End Try
            End Sub)
        Directory.Delete(folder, True)
    End Sub

    ''' <summary>
    ''' A merge without an output name is refused with a message and does not start.
    ''' </summary>
    <Fact>
    Public Sub Form4MergeWithoutANameIsRefused()
        Dim folder = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName & "/"
        WithSettings(Sub(s) SetDownloadFolder(s, folder),
            Sub()
                Dim form As New down.Form4
                Try
                    Answering(Sub()
                                     form.Show()
                                     Pump()
                                 End Sub)
                    form.TabControl2.SelectedTab = form.TabPage4
                    form.TextBox1.Text = down.UiText.VG
                    form.Button4.Text = down.UiText.TG
                    Assert.Equal(1, Answering(Sub() form.Button4.PerformClick()).Count)
                    Assert.Equal(down.UiText.TG, form.Button4.Text)
                Finally
                    form.Close()
                End Try
            End Sub)
        Directory.Delete(folder, True)
    End Sub

    ''' <summary>
    ''' An end time beyond the probed total puts all three boxes back to the probed duration; one within
    ''' it is kept.
    ''' </summary>
    <Fact>
    Public Sub Form4EndTimeIsKeptWithinTheProbedTotal()
        Dim form As New down.Form4
        Try
            Answering(Sub()
                             form.Show()
                             Pump()
                         End Sub)
            form.HoursUpDown.Value = 1
            Assert.Equal(0D, form.HoursUpDown.Value)
            PrivateField(form, "_maxTotal").SetValue(form, 2 * 3600)
            form.HoursUpDown.Value = 1
            form.MinutesUpDown.Value = 30
            Assert.Equal(1D, form.HoursUpDown.Value)
            Assert.Equal(30D, form.MinutesUpDown.Value)
        Finally
            form.Close()
        End Try
    End Sub

    Private Shared Function VersionText(lead As String, ParamArray parts() As String) As String
        Return String.Join(down.W1.W, {lead, "x", String.Join(down.r2.TS.Substring(0, 1), parts)})
    End Function

    ''' <summary>
    ''' SetString on a version text of numeric parts: the numeric title and text, the link to the text,
    ''' and the controls below the group restacked from the label's height.
    ''' </summary>
    <Fact>
    Public Sub Form8SetStringFillsItFromAVersionText()
        Dim form As New down.Form8
        Try
            form.Show()
            Dim text = VersionText("v", "2", "4", "1")
            form.SetString(text)
            Assert.Equal(CStr(down.r2.YS), form.GroupBox1.Text)
            Assert.Equal(CStr(down.r2.ZS), form.Label1.Text)
            Assert.Equal(down.r2.US & text, form.LinkLabel1.Text)
            Assert.Equal(form.Label1.Height + down.r2.eT, form.GroupBox1.Height)
            Assert.Equal(form.GroupBox1.Bottom + down.r2.fT, form.LinkLabel1.Top)
            Assert.Equal(form.Button1.Top, form.Button2.Top)
        Finally
            form.Close()
        End Try
    End Sub

    ''' <summary>
    ''' The other SetString branches: the marker W1.k1 in a numeric text, a named second-to-last part,
    ''' any other name, and a single part (title only, no restacking).
    ''' </summary>
    <Fact>
    Public Sub Form8SetStringPicksTitleByVersionKind()
        Dim form As New down.Form8
        Try
            form.Show()
            form.SetString(VersionText(down.W1.k1, "2", "4", "1"))
            Assert.Equal(CStr(down.r2.WS), form.GroupBox1.Text)
            Assert.Equal(CStr(down.r2.XS), form.Label1.Text)
            form.SetString(VersionText("v", "a", down.r2.djh, "z"))
            Assert.Equal(down.r2.aT, form.GroupBox1.Text)
            Assert.Equal(down.r2.bT, form.Label1.Text)
            form.SetString(VersionText("v", "a", "b", "z"))
            Assert.Equal(down.r2.cT, form.GroupBox1.Text)
            Dim linkTop = form.LinkLabel1.Top
            form.SetString(VersionText("v", "a"))
            Assert.Equal(CStr(down.r2.VS), form.GroupBox1.Text)
            Assert.Equal(linkTop, form.LinkLabel1.Top)
        Finally
            form.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Form10's licence check refuses the key: nothing is written to the settings file, Form8's key
    ''' status is not changed, and the window stays open.
    ''' </summary>
    <Fact>
    Public Sub Form10RefusesAKey()
        WithSettings(Sub(s) SetDownloadFolder(s, Path.GetTempPath()),
            Sub()
                Dim before = File.ReadAllText(SettingsFile)
                Dim form As New down.Form10
                Try
                    form.Show()
                    form.TextBox1.Text = "ABCD-1234-EFGH-5678"
                    Assert.Equal(0, Answering(Sub() form.Button1.PerformClick()).Count)
                    Assert.Equal(before, File.ReadAllText(SettingsFile))
                    Assert.False(form.IsDisposed)
                    Assert.True(form.Visible)
                    Assert.Equal("", down.My.Forms.Form8.KeyStatusLabel.Text)
                Finally
                    form.Close()
                End Try
            End Sub)
    End Sub

    ''' <summary>
    ''' When the settings file cannot be read, Form10 tells the user and checks no key.
    ''' </summary>
    <Fact>
    Public Sub Form10WithoutSettingsTellsTheUser()
        File.Delete(SettingsFile)
        Dim form As New down.Form10
        Try
            form.Show()
            form.TextBox1.Text = "ABCD-1234-EFGH-5678"
            Assert.Equal(1, Answering(Sub() form.Button1.PerformClick()).Count)
            Assert.False(File.Exists(SettingsFile))
            Assert.False(form.IsDisposed)
        Finally
            form.Close()
            File.Copy(ShippedSettings, SettingsFile, True)
        End Try
    End Sub
End Class
