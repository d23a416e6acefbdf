Imports System.Net
Imports down

Public Class FrontTests
    Private Shared Function Shown() As front
        Dim main As New front()
        main.Show()
        Application.DoEvents()
        Return main
    End Function

    <Fact>
    Public Sub StartShowsAHintAndTheGuestAccountMenu()
        Dim main = Shown()
        Try
            Assert.StartsWith(NameOf(AppConst.ItemName01).Substring(0, 8), main.InfoTextBox.Text)
            Assert.DoesNotContain(main.ExitMenuItem, main.MainContextMenu.Items.Cast(Of ToolStripItem)())
            Assert.Contains(main.VersionMenuItem, main.MainContextMenu.Items.Cast(Of ToolStripItem)())
            Assert.False(main.QualityComboBox.Enabled)
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub EnteredAddressIsReportedToTheServer()
        Dim listener As New HttpListener()
        Dim port = New Random().Next(40000, 50000)
        listener.Prefixes.Add($"http://127.0.0.1:{port}/")
        listener.Start()
        Dim received As String = Nothing
        Dim serving = Threading.Tasks.Task.Run(
            Sub()
                Dim context = listener.GetContext()
                received = context.Request.RawUrl
                context.Response.Close()
            End Sub)
        Dim saved = RuntimeState.ServerUrl
        RuntimeState.ServerUrl = $"http://127.0.0.1:{port}"
        Dim main = Shown()
        Try
            Answering(Sub() main.InfoTextBox.Text = "https://example.com/watch?v=1")
            Assert.True(serving.Wait(5000))
            Assert.Contains("example.com/watch", Uri.UnescapeDataString(received))
            Assert.False(main.HistoryPanel.Visible)
        Finally
            RuntimeState.ServerUrl = saved
            listener.Stop()
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub AddedRowPulsesAndItsButtonStops()
        Dim main = Shown()
        Try
            Dim row = FrontState.DownloadCount
            main.AddDownload(row, "title", Integer.MaxValue, "tag")
            Assert.Equal(row + 1, FrontState.DownloadCount)
            Assert.Equal("title", FrontState.DownloadTitleLabels(row).Text)
            Assert.True(Eventually(Function() FrontState.DownloadProgressBars(row).Value = 50))
            main.SamplePanel.Visible = True
            FrontState.DownloadButtons(row).PerformClick()
            Assert.False(FrontState.DownloadButtons(row).Enabled)
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub NoticeLinkShowsTheHomePanel()
        Dim main = Shown()
        Try
            main.ListPanel.Visible = True
            main.HistoryPanel.Visible = False
            ClickLink(main.VideoLinkLabel)
            Assert.True(main.HistoryPanel.Visible)
            Assert.False(main.ListPanel.Visible)
            ' From the third click on the notice is fetched; a failed fetch keeps the window going.
            ClickLink(main.VideoLinkLabel)
            ClickLink(main.VideoLinkLabel)
            Application.DoEvents()
            Assert.True(main.HistoryPanel.Visible)
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ResizingLaysTheAddressBoxOut()
        Dim main = Shown()
        Try
            main.Width = 1100
            Application.DoEvents()
            Assert.Equal(main.Width - p.Dz, main.InfoTextBox.Width)
            Assert.Equal(main.InfoTextBox.Width, main.StatusLinePanel.Width)
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub MainButtonWithoutAValidReadDateShowsTheTerms()
        Dim main = Shown()
        Try
            main.OptionsPanel.Visible = True
            Answering(Sub() main.ActionButton.PerformClick())
            Assert.True(Global.down.My.MyProject.Forms.Terms.Visible)
            Global.down.My.MyProject.Forms.Terms.Dispose()
        Finally
            main.Close()
        End Try
    End Sub

    Private Shared Function Hidden(name As String) As String
        Return CStr(GetType(front).GetField(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).GetValue(Nothing))
    End Function

    <Fact>
    Public Sub MainButtonStopsTheRunningRows()
        Dim main = Shown()
        Dim running = Process.Start(New ProcessStartInfo("sleep", "30") With {.UseShellExecute = False})
        Try
            main.AddDownload(FrontState.DownloadCount, "first", running.Id, "tag")
            main.AddDownload(FrontState.DownloadCount, "second", running.Id, "tag")
            main.OptionsPanel.Visible = True
            main.ActionButton.Text = Hidden("RestingBtnT")
            main.ActionButton.PerformClick()
            Assert.Equal(Hidden("MergeStart"), main.ActionButton.Text)
        Finally
            running.Kill()
            main.Close()
        End Try
    End Sub

    ''' <summary>
    ''' A joined row's worker (through RowWorker_DoWork, as AddDownload joins it) and a fetched row's worker (DirGetWorker_DoWork,
    ''' as the fetch paths swap it in) finish their rows on the window's thread, with the cross-thread
    ''' check left on.
    ''' </summary>
    <Fact>
    Public Sub RowWorkersFinishTheirRowsOnTheWindowsThread()
        Dim main = Shown()
        Dim saved = Control.CheckForIllegalCrossThreadCalls
        Control.CheckForIllegalCrossThreadCalls = True
        Try
            Dim joined = FrontState.DownloadCount
            main.AddDownload(joined, "joined", -1, "tag")
            Dim settings As New Newtonsoft.Json.Linq.JObject From {{p.tW, New Newtonsoft.Json.Linq.JObject From {{p.uW, False}}}}
            FrontState.DownloadWorkers(joined).RunWorkerAsync(New DownloadJob With {.ItemKey = "joined", .RowIndex = joined, .Settings = settings, .SlotOrTag = "0", .PartCount = 0})
            Dim fetched = FrontState.DownloadCount
            main.AddDownload(fetched, "fetched", Integer.MaxValue, "tag")
            Dim doWork = GetType(ComponentModel.BackgroundWorker).GetEvent("DoWork")
            doWork.RemoveEventHandler(FrontState.DownloadWorkers(fetched), [Delegate].CreateDelegate(GetType(ComponentModel.DoWorkEventHandler), main, "RowWorker_DoWork"))
            doWork.AddEventHandler(FrontState.DownloadWorkers(fetched), [Delegate].CreateDelegate(GetType(ComponentModel.DoWorkEventHandler), main, "DirGetWorker_DoWork"))
            FrontState.DownloadWorkers(fetched).RunWorkerAsync(New DownloadJob With {.ItemKey = "fetched", .RowIndex = fetched})
            Assert.True(Eventually(Function() FrontState.DownloadStateLabels(joined).Text = p.UW AndAlso FrontState.DownloadProgressBars(joined).Value = FrontState.DownloadProgressBars(joined).Maximum))
            Assert.True(Eventually(Function() FrontState.DownloadProgressBars(fetched).Value = FrontState.DownloadProgressBars(fetched).Maximum))
            Assert.True(Control.CheckForIllegalCrossThreadCalls)
        Finally
            Control.CheckForIllegalCrossThreadCalls = saved
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub AnEmptyAddressShowsNoResult()
        Dim main = Shown()
        Try
            Dim shown = Answering(Sub() main.InfoTextBox.Text = "")
            Assert.False(main.OptionsPanel.Visible)
            Assert.False(main.SamplePanel.Visible)
        Finally
            main.Close()
        End Try
    End Sub
End Class
