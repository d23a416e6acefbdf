''' <summary>
''' The dialogs run as a user would: opened from the main window, filled in and answered. Each test
''' starts from the shipped settings file (src/f3, copied beside the tests as f3.shipped), put where the program reads it, and puts back what
''' was there before.
''' </summary>
Public Class DialogTests
    Implements IDisposable

    Private Const ChildVariable As String = "DOWN_DIALOG_TEST_CHILD"
    Private ReadOnly settingsPath As String = Application.StartupPath & AppConstants.f3

    Public Sub New()
        IO.File.Copy(ShippedSettings, settingsPath, True)
        RuntimeState.DarkMode = False
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each window In Application.OpenForms.Cast(Of Form)().ToList()
            window.Dispose()
        Next
        IO.File.Copy(ShippedSettings, settingsPath, True)
    End Sub

    <Fact>
    Public Sub SettingsOpenFromTheMainWindowAndKeepTheirValuesAfterReopening()
        Dim main = MainWindow()
        Dim folder = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), "down-dialogs-" & Guid.NewGuid().ToString("N"))).FullName
        ClickLink(main.SettingsLinkLabel)
        Dim settings = Global.down.My.MyProject.Forms.Sett
        Assert.True(settings.Visible)

        settings.FolderBrowser.SelectedPath = folder
        Answering(Sub() settings.FolderButton.PerformClick(), "OK")
        settings.ResolutionComboBox.SelectedIndex = 2
        settings.uimsg.Checked = True
        settings.Twitch_proxy.Text = AppConstants.ProxyOffText
        settings.Close()

        ClickLink(main.SettingsLinkLabel)
        Dim reopened = Global.down.My.MyProject.Forms.Sett
        Assert.NotSame(settings, reopened)
        Assert.Equal(folder, reopened.FolderText.Text)
        Assert.Equal(2, reopened.ResolutionComboBox.SelectedIndex)
        Assert.True(reopened.uimsg.Checked)
        Assert.False(main.ToolTip1.Active)
        Assert.Equal(AppConstants.ProxyOffText, reopened.Twitch_proxy.Text)
        Dim stored = CStr(FileUtils.LoadConfig()(AppConstants.SettingKey)(AppConstants.ProxyKey))
        Assert.DoesNotContain(AppConstants.ProxyOffText, stored)
        Assert.Equal(AppConstants.ProxyOffText, TextCodec.Decrypt(stored, AppConstants.CryptKey))
        IO.Directory.Delete(folder)
    End Sub

    <Fact>
    Public Sub ASettingsFileWithoutAKeyShowsTheNoticeAndEndsTheProgram()
        If InChild(NameOf(ASettingsFileWithoutAKeyShowsTheNoticeAndEndsTheProgram)) Then
            Dim settings = Newtonsoft.Json.Linq.JObject.Parse(IO.File.ReadAllText(settingsPath))
            CType(settings(AppConstants.SettingKey), Newtonsoft.Json.Linq.JObject).Remove(AppConstants.DarkModeKey)
            IO.File.WriteAllText(settingsPath, settings.ToString())
            Dim main = MainWindow()
            Answering(Sub() ClickLink(main.SettingsLinkLabel))
            Return
        End If
        Dim exitCode As Integer
        Dim output = RunInChild(NameOf(ASettingsFileWithoutAKeyShowsTheNoticeAndEndsTheProgram), exitCode)
        Assert.Equal(0, exitCode)
        Assert.Matches("(?s)SHOWN MessageBoxForm.*SHOWN Closeinfo", output)
        Assert.DoesNotContain("TEST EXECUTION SUMMARY", output)
    End Sub

    <Fact>
    Public Sub ClosingTheCloseNoticeEndsTheProgram()
        If InChild(NameOf(ClosingTheCloseNoticeEndsTheProgram)) Then
            Dim notice = Global.down.My.MyProject.Forms.Closeinfo
            notice.Show()
            Console.WriteLine("CLOSING " & notice.GetType().Name)
            notice.Close()
            Return
        End If
        Dim exitCode As Integer
        Dim output = RunInChild(NameOf(ClosingTheCloseNoticeEndsTheProgram), exitCode)
        Assert.Equal(0, exitCode)
        Assert.Contains("CLOSING Closeinfo", output)
        Assert.DoesNotContain("TEST EXECUTION SUMMARY", output)
    End Sub

    <Fact>
    Public Sub SignUpFromTheAccountMenuRefusesAShortIdBeforeAnyRequest()
        Dim main = MainWindow()
        main.VersionMenuItem.PerformClick()
        Dim signUp = Global.down.My.MyProject.Forms.Joinform
        Assert.True(signUp.Visible)
        signUp.IdBox.Text = "ab"
        Dim shown = Answering(Sub() signUp.CheckIdButton.PerformClick())
        Assert.Equal({"아이디 길이를 체크해주세요(최소3 최대15)"}, shown)
        signUp.IdBox.Text = "abcdefghijklmnop"
        shown = Answering(Sub() signUp.CheckIdButton.PerformClick())
        Assert.Equal({"아이디 길이를 체크해주세요(최소3 최대15)"}, shown)
    End Sub

    ' The tests from here to the helpers talk to the stand-in server (stubs/Server), which the run
    ' starts on 127.0.0.1:8765, the address in the shipped settings file.

    <Fact>
    Public Sub SignUpChecksTheIdAndRegistersOnTheServer()
        Dim main = MainWindow()
        main.VersionMenuItem.PerformClick()
        Dim signUp = Global.down.My.MyProject.Forms.Joinform
        Dim id = "t" & (DateTime.UtcNow.Ticks Mod 100000000000L).ToString()
        signUp.IdBox.Text = id
        Assert.Equal({"사용할 수 있는 아이디입니다."}, Answering(Sub() signUp.CheckIdButton.PerformClick()))
        signUp.EmailBox.Text = "me/x/y"
        signUp.PasswordBox.Text = "secret12"
        signUp.ConfirmPasswordBox.Text = "secret12"
        signUp.FirstNameBox.Text = "Kim"
        signUp.LastNameBox.Text = "friend"
        Dim shown = Answering(Sub() signUp.SubmitButton.PerformClick(), "Yes")
        Assert.Equal(2, shown.Count)
        Assert.Equal("me/x/y", RuntimeState.SignUpEmail)
        Assert.True(signUp.IsDisposed)

        main.VersionMenuItem.PerformClick()
        Dim again = Global.down.My.MyProject.Forms.Joinform
        again.IdBox.Text = id
        Assert.Equal({"사용할 수 없는 아이디입니다"}, Answering(Sub() again.CheckIdButton.PerformClick()))
    End Sub

    <Fact>
    Public Sub TheIssuedCodeVerifiesTheAccountAndEnablesTheMainWindow()
        ' The verification asks for the account named accountKey; the stand-in issues its code at sign-up
        ' into its data folder, where a person would read it.
        Dim code = IO.Path.Combine(Environment.GetEnvironmentVariable("DOWN_SERVER_DATA"), "codes", Everify.accountKey & ".txt")
        Dim main = MainWindow()
        If Not IO.File.Exists(code) Then
            main.VersionMenuItem.PerformClick()
            Dim signUp = Global.down.My.MyProject.Forms.Joinform
            signUp.IdBox.Text = Everify.accountKey
            Answering(Sub() signUp.CheckIdButton.PerformClick())
            signUp.EmailBox.Text = "me/x/y"
            signUp.PasswordBox.Text = "secret12"
            signUp.ConfirmPasswordBox.Text = "secret12"
            signUp.FirstNameBox.Text = "Kim"
            signUp.LastNameBox.Text = "friend"
            Answering(Sub() signUp.SubmitButton.PerformClick(), "Yes")
        End If
        main.InfoMenuItem.PerformClick()
        Dim verification = Global.down.My.MyProject.Forms.Everify
        verification.TextBox1.Text = IO.File.ReadAllText(code).Trim()
        Assert.Equal({"인증 성공"}, Answering(Sub() verification.Button1.PerformClick()))
        Assert.True(main.Enabled)
        Assert.True(verification.IsDisposed)
    End Sub

    <Fact>
    Public Sub AWrongVerificationCodeKeepsTheWindowAndTheMainWindowDisabled()
        Dim main = MainWindow()
        main.InfoMenuItem.PerformClick()
        Dim verification = Global.down.My.MyProject.Forms.Everify
        verification.TextBox1.Text = "000000"
        Assert.Equal({"인증 실패"}, Answering(Sub() verification.Button1.PerformClick()))
        Assert.True(verification.Visible)
        Assert.False(main.Enabled)
    End Sub

    <Fact>
    Public Sub TheTermsShowTheServersText()
        Dim expected = New Net.WebClient With {.Encoding = Text.Encoding.UTF8}.DownloadString(RuntimeState.ServerUrl & MessageTexts.TermsFallbackPath).Trim()
        Dim terms = Global.down.My.MyProject.Forms.Terms
        Assert.Empty(Answering(Sub() terms.Show()))
        Assert.Equal(expected.Replace(vbCrLf, vbLf), terms.RichTextBox2.Text.Replace(vbCrLf, vbLf))
    End Sub

    <Fact>
    Public Sub UpdateNowPingsTheInstallCounterBeforeItStops()
        Dim counter = RuntimeState.ServerUrl & MessageTexts.UpdateCountPath & RuntimeState.CounterQuery
        Dim before = CLng(New Net.WebClient().DownloadString(counter))
        Dim main = MainWindow()
        ClickLink(main.UpdateLinkLabel)
        Dim update = Global.down.My.MyProject.Forms.ShowUpdate
        Assert.Throws(Of IO.FileNotFoundException)(CType(Sub() update.Button2.PerformClick(), Action))
        Assert.Equal(before + 2, CLng(New Net.WebClient().DownloadString(counter)))
    End Sub

    <Fact>
    Public Sub SignUpClosesAtOnceForABannedAccount()
        RuntimeState.AccountState = "ban"
        Try
            Dim main = MainWindow()
            Dim shown = Answering(Sub() main.VersionMenuItem.PerformClick())
            Assert.Equal({"회원정보가 일치 하지않는 접근입니다."}, shown)
            Assert.True(Global.down.My.MyProject.Forms.Joinform.IsDisposed OrElse Not Global.down.My.MyProject.Forms.Joinform.Visible)
        Finally
            RuntimeState.AccountState = String.Empty
        End Try
    End Sub

    <Fact>
    Public Sub VerificationKeepsTheMainWindowDisabledAndStaysOpenWhenClosingIsDeclined()
        Dim main = MainWindow()
        main.InfoMenuItem.PerformClick()
        Dim verification = Global.down.My.MyProject.Forms.Everify
        Assert.True(verification.Visible)
        Assert.False(main.Enabled)
        Dim shown = Answering(Sub() verification.Close(), "No")
        Assert.Equal({"인증이 완료되지 않았습니다. 그래도 창을 닫으시겠습니까?"}, shown)
        Assert.True(verification.Visible)
        Assert.False(main.Enabled)
    End Sub

    <Fact>
    Public Sub AcceptingTheTermsStoresTheDateAndPressesTheMainButtonAgain()
        Dim main = MainWindow()
        main.OptionsPanel.Visible = True
        Dim pressed = 0
        AddHandler main.ActionButton.Click, Sub() pressed += 1
        RuntimeState.TermsPending = 1
        Dim terms = Global.down.My.MyProject.Forms.Terms
        Answering(Sub() terms.Show())
        Dim before = Now.ToString(AppConstants.DateTimeNow)
        Answering(Sub() terms.Button1.PerformClick())
        Dim after = Now.ToString(AppConstants.DateTimeNow)
        Dim stored = CStr(FileUtils.LoadConfig()(AppConstants.Setting1)(MessageTexts.TermsAcceptedKey))
        Assert.Contains(stored, {before, after})
        Assert.Equal(0, RuntimeState.TermsPending)
        Assert.True(terms.IsDisposed)
        Assert.Equal(1, pressed)
    End Sub

    <Fact>
    Public Sub DecliningTheTermsEndsTheProgram()
        If InChild(NameOf(DecliningTheTermsEndsTheProgram)) Then
            Dim terms = Global.down.My.MyProject.Forms.Terms
            Answering(Sub() terms.Show())
            Console.WriteLine("DECLINING " & terms.GetType().Name)
            terms.Button2.PerformClick()
            Return
        End If
        Dim exitCode As Integer
        Dim output = RunInChild(NameOf(DecliningTheTermsEndsTheProgram), exitCode)
        Assert.Equal(0, exitCode)
        Assert.Contains("DECLINING Terms", output)
        Assert.DoesNotContain("TEST EXECUTION SUMMARY", output)
    End Sub

    <Fact>
    Public Sub UpdateLaterResetsTheCounter()
        Dim main = MainWindow()
        main.Updatecounter = 3
        ClickLink(main.UpdateLinkLabel)
        Dim update = Global.down.My.MyProject.Forms.ShowUpdate
        Assert.True(update.Visible)
        update.Button1.PerformClick()
        Assert.Equal(0, main.Updatecounter)
        Assert.True(update.IsDisposed)
    End Sub

    <Fact>
    Public Sub UpdateNowStopsAtTheHiddenUpdaterName()
        Dim main = MainWindow()
        ClickLink(main.UpdateLinkLabel)
        Dim update = Global.down.My.MyProject.Forms.ShowUpdate
        Dim failure = Assert.Throws(Of IO.FileNotFoundException)(CType(Sub() update.Button2.PerformClick(), Action))
        Assert.Contains("Shell", failure.StackTrace)
        Assert.True(update.Visible)
    End Sub

    <Fact>
    Public Sub ThePickerBuildsARowPerItemAndWritesTheChoice()
        RuntimeState.SelectionInput = PickerItems("first", "second")
        Dim picker = Global.down.My.MyProject.Forms.Select_res
        Dim rows As List(Of GroupBox) = Nothing
        WhileOpen(Sub() picker.ShowDialog(),
                  Sub()
                      rows = picker.Panel1.Controls.OfType(Of GroupBox)().OrderBy(Function(row) row.Top).ToList()
                      rows(0).Controls.OfType(Of CheckBox)().Single().Checked = False
                      Dim choice = rows(1).Controls.OfType(Of ComboBox)().Single()
                      choice.SelectedItem = choice.Items.Cast(Of Object)().First(Function(item) item.ToString() = "480")
                      picker.Button1.PerformClick()
                  End Sub)
        Assert.Equal({"first", "second"}, rows.Select(Function(row) row.Text))
        Assert.Equal(1, RuntimeState.SelectionResult.Count)
        Assert.Equal("second", CStr(RuntimeState.SelectionResult(0)(AppConstants.Q)))
        Assert.Equal("format480", CStr(RuntimeState.SelectionResult(0)(AppConstants.h1)))
    End Sub

    <Fact>
    Public Sub ThePickerPreselectsTheLargestOptionAndClosingItLeavesNoChoice()
        RuntimeState.SelectionInput = PickerItems("only", "other")
        Dim picker = Global.down.My.MyProject.Forms.Select_res
        Dim preselected As List(Of Object) = Nothing
        WhileOpen(Sub() picker.ShowDialog(),
                  Sub()
                      preselected = picker.Panel1.Controls.OfType(Of GroupBox)().Select(Function(row) row.Controls.OfType(Of ComboBox)().Single().SelectedItem).ToList()
                      picker.Close()
                  End Sub)
        Assert.Equal({"720", "720"}, preselected.Select(Function(item) CStr(item)))
        Assert.Empty(RuntimeState.SelectionResult)
    End Sub

    <Fact>
    Public Sub ThePickersSmallestChoiceSkipsAnOptionWithoutANumber()
        RuntimeState.SelectionInput = PickerItems("first", "second")
        For Each item In RuntimeState.SelectionInput
            CType(item(MessageTexts.eva), Newtonsoft.Json.Linq.JArray).Add(New Newtonsoft.Json.Linq.JObject From {{MessageTexts.evb, MessageTexts.Jz2}, {MessageTexts.QA2, MessageTexts.Jz2}, {AppConstants.h1, "audio"}})
        Next
        Dim picker = Global.down.My.MyProject.Forms.Select_res
        Dim failure As Exception = Nothing
        Dim chosen As List(Of Object) = Nothing
        WhileOpen(Sub() picker.ShowDialog(),
                  Sub()
                      failure = Record.Exception(Sub() picker.ComboBox1.SelectedItem = MessageTexts.CA2)
                      chosen = picker.Panel1.Controls.OfType(Of GroupBox)().Select(Function(row) row.Controls.OfType(Of ComboBox)().Single().SelectedItem).ToList()
                      picker.Close()
                  End Sub)
        Assert.Null(failure)
        Assert.Equal({"480", "480"}, chosen.Select(Function(item) CStr(item)))
    End Sub

    <Fact>
    Public Sub TheEditedTitleLandsOnTheMainWindowsTitleLabel()
        Dim main = MainWindow()
        main.ContentTitleLabel.Text = "first title"
        Dim editor = Global.down.My.MyProject.Forms.Edittitle
        editor.Titletext.Text = main.ContentTitleLabel.Text
        editor.Show()
        Assert.True(editor.Visible)
        Assert.Equal("first title", editor.Titletext.Text)
        editor.Titletext.Text = "second title"
        Raise(editor.Titletext, "OnKeyDown", New KeyEventArgs(Keys.Enter))
        Assert.Equal("second title", main.ContentTitleLabel.Text)
        Assert.True(editor.IsDisposed)
    End Sub

    <Fact>
    Public Sub CancellingTheTitleEditKeepsTheTitle()
        Dim main = MainWindow()
        main.ContentTitleLabel.Text = "kept title"
        Dim editor = Global.down.My.MyProject.Forms.Edittitle
        editor.Titletext.Text = main.ContentTitleLabel.Text
        editor.Show()
        editor.Titletext.Text = "dropped title"
        editor.Button2.PerformClick()
        Assert.Equal("kept title", main.ContentTitleLabel.Text)
        Assert.True(editor.IsDisposed)
    End Sub

    <Fact>
    Public Sub DarkModeThemesTheDialogsAndOwnerDrawsTheSettingsTabs()
        RuntimeState.DarkMode = True
        Dim main = MainWindow()
        ClickLink(main.SettingsLinkLabel)
        Dim settings = Global.down.My.MyProject.Forms.Sett
        Assert.Equal(TabDrawMode.OwnerDrawFixed, settings.TabControl1.DrawMode)
        Assert.Equal(Drawing.Color.FromArgb(32, 37, 41).ToArgb(), settings.BackColor.ToArgb())
        ClickLink(main.UpdateLinkLabel)
        Assert.Equal(Drawing.Color.FromArgb(32, 37, 41).ToArgb(), Global.down.My.MyProject.Forms.ShowUpdate.Button2.BackColor.ToArgb())
    End Sub

    ''' <summary>
    ''' Items as the picker reads them: a kind, an id, a length in seconds and two options, each
    ''' with its text, size and format id.
    ''' </summary>
    Private Shared Function PickerItems(ParamArray kinds() As String) As Newtonsoft.Json.Linq.JArray
        Dim items As New Newtonsoft.Json.Linq.JArray
        For Each kind In kinds
            Dim options As New Newtonsoft.Json.Linq.JArray
            For Each height In {"480", "720"}
                options.Add(New Newtonsoft.Json.Linq.JObject From {{MessageTexts.evb, height}, {MessageTexts.QA2, height}, {AppConstants.h1, "format" & height}})
            Next
            items.Add(New Newtonsoft.Json.Linq.JObject From {{AppConstants.Q, kind}, {AppConstants.h1, kind & "-id"}, {AppConstants.i1, "125"}, {MessageTexts.eva, options}})
        Next
        Return items
    End Function

    ''' <summary>The program's main window, shown.</summary>
    Private Shared Function MainWindow() As front
        Dim main = Global.down.My.MyProject.Forms.front
        main.Show()
        Return main
    End Function

    Private Shared Function InChild(test As String) As Boolean
        Return Environment.GetEnvironmentVariable(ChildVariable) = test
    End Function

    ''' <summary>
    ''' Runs one test of this class again in a new runner process, where it takes the path that ends
    ''' the program, and returns that process's output.
    ''' </summary>
    Private Shared Function RunInChild(test As String, ByRef exitCode As Integer) As String
        Dim start As New ProcessStartInfo("mono", String.Format("""{0}"" ""{1}"" -noshadow -method ""{2}.{3}""", Application.ExecutablePath, GetType(DialogTests).Assembly.Location, GetType(DialogTests).FullName, test)) With {
            .UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True}
        start.EnvironmentVariables(ChildVariable) = test
        Using child = Process.Start(start)
            Dim output = child.StandardOutput.ReadToEndAsync()
            Dim errors = child.StandardError.ReadToEndAsync()
            Assert.True(child.WaitForExit(120000), "the child runner did not end")
            exitCode = child.ExitCode
            Return output.Result & errors.Result
        End Using
    End Function
End Class
