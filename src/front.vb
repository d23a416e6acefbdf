Imports System.Runtime.InteropServices
Imports Newtonsoft.Json.Linq

Partial Public Class front
    Private downloadIds() As Object
    Private dataRows2() As Object
    Private ReadOnly addressHints() As String = {AppConst.ItemName01, AppConst.ItemName02, AppConst.ItemName03, AppConst.ItemName04, AppConst.ItemName05, AppConst.ItemName06, AppConst.ItemName07, AppConst.ItemName08, AppConst.ItemName09, AppConst.ItemName10, AppConst.ItemName11, AppConst.ItemName12, AppConst.ItemName13, AppConst.ItemName14, AppConst.ItemName15, AppConst.ItemName16, AppConst.ItemName17, AppConst.ItemName18, AppConst.ItemName19, AppConst.ItemName20, AppConst.ItemName21, AppConst.ItemName22, AppConst.ItemName23, AppConst.ItemName24, AppConst.ItemName25, AppConst.ItemName26, AppConst.ItemName27, AppConst.ItemName28, AppConst.ItemName29, AppConst.ItemName30}
    ''' <summary>
    ''' Information class 0 asks NtQueryInformationProcess for the basic information block.
    ''' </summary>
    Public Const ProcessBasicInformation As UInteger = 0
    ''' <summary>
    ''' VB array bounds are upper indexes, so this holds exactly IntValuesLength items; for example,
    ''' 8 gives indexes 0 to 7.
    ''' </summary>
    Private slotUsed(CInt(AppConst.IntValuesLength) - 1) As Integer
    Private currentSlot As Integer
    Private slotLines(CInt(AppConst.TextTableRows) - 1, CInt(AppConst.TextTableColumns) - 1) As String
    Private slotsFull As Boolean
    Private engineBusy As Boolean = False
    Private elapsedTime As Long = 0
    Private currentAddress As String = AppConst.InitialTextA
    Private contentCategory As String = AppConst.InitialTextB
    Private captureWhole As Boolean = False
    Private needsConversion As Boolean = False
    Private needsSignIn As Boolean = False
    Private saveSubfolder1 As String = AppConst.InitialTextC
    Private saveSubfolder2 As String = AppConst.InitialTextD
    Private useDirectSource As Boolean = False
    Private directSourceUrl As String = AppConst.InitialTextE
    Private totalSeconds As Long = 0
    Private hoursPart As Integer
    Private minutesPart As Integer
    Private secondsPart As Integer
    Private progressPerSecond As Integer = AppConst.InitialNumberD
    Private lastJobRow As Integer = 0
    Private byteValue As Byte = 0
    Private offerPointShop As Boolean = False
    Private homeClickCount As Integer = 0
    Private textList() As String
    Private numberList() As Integer
    Private numberG As Integer
    Private aoj As String = AppConst.InitialTextF
    Private aok As String = AppConst.InitialTextG
    Private numberH As Integer = 0
    Private textH As String
    Private numberI As Integer = 5
    Private textI As String
    Private numberJ As Integer = 0
    Private numberK As Integer = 0

    ''' <summary>
    ''' Returns an NTSTATUS that is zero on success, and the length argument must equal the size of
    ''' ProcessBasicInfo.
    ''' </summary>
    <DllImport("ntdll.dll")>
    Public Shared Function NtQueryInformationProcess(ByVal processHandle As IntPtr, ByVal processInformationClass As UInteger, ByRef processInformation As ProcessBasicInfo, ByVal processInformationLength As Integer, ByRef returnLength As UInteger) As Integer
    End Function

    ''' <summary>
    ''' SetLastError lets Marshal.GetLastWin32Error report why attaching failed, and a process can
    ''' hold only one console at a time.
    ''' </summary>
    <DllImport("kernel32.dll", SetLastError:=True)>
    Private Shared Function AttachConsole(ByVal processId As UInteger) As Boolean
    End Function

    Private Declare Function FreeConsole Lib "kernel32.dll" Alias "FreeConsole" () As Boolean

    ''' <summary>
    ''' The handler delegate must stay referenced while it is registered, because a
    ''' garbage-collected delegate makes the console callback fail.
    ''' </summary>
    <DllImport("kernel32.dll")>
    Private Shared Function SetConsoleCtrlHandler(ByVal handler As ConsoleCtrlHandler, ByVal add As Boolean) As Boolean
    End Function

    ''' <summary>
    ''' Process group 0 signals every process on the attached console, including this one.
    ''' </summary>
    <DllImport("kernel32.dll")>
    Private Shared Function GenerateConsoleCtrlEvent(ByVal ctrlEvent As CtrlTypes, ByVal processGroupId As UInteger) As Boolean
    End Function

    Public Sub New()
        InitializeComponent()
        AddHandler InfoTextBox.TextChanged, AddressOf HandleAddress
        AddHandler InfoTextBox.MouseEnter, AddressOf InfoTextBox_MouseEnter
        AddHandler InfoTextBox.MouseLeave, AddressOf InfoTextBox_MouseLeave
        AddHandler ActionButton.Click, AddressOf OpenExe
        AddHandler VideoLinkLabel.LinkClicked, AddressOf ShowHomePanel
        AddHandler TitleLabel.Click, AddressOf OpenPointShop
        AddHandler TitleLabel.MouseClick, AddressOf TitleLabel_MouseClick
        AddHandler MenuPictureBox.MouseClick, AddressOf MenuPictureBox_MouseClick
        AddHandler TopPanel.MouseMove, AddressOf TopPanel_MouseMove
        AddHandler StatusPanel.MouseMove, AddressOf StatusPanel_MouseMove
    End Sub

    ''' <summary>
    ''' Adds download row slot (FrontState.DownloadCount) to the download list for process pid: the row's panel, its
    ''' address, name and state, progress bar, button, pulsing timer and worker; tag is its kind.
    ''' </summary>
    Public Sub AddDownload(slot As Integer, title As String, pid As Object, tag As String)
        ReDim Preserve FrontState.DownloadPanels(slot), FrontState.DownloadProgressBars(slot), FrontState.DownloadAddressLabels(slot), FrontState.DownloadTitleLabels(slot), FrontState.DownloadStateLabels(slot), FrontState.DownloadButtons(slot), FrontState.DownloadWorkers(slot), FrontState.DownloadTags(slot), downloadIds(slot), RuntimeState.DownloadPulseTimers(slot)
        FrontState.DownloadPanels(slot) = New Panel With {.Top = slot * 56, .Width = SamplePanel.Width - 20, .Height = 54, .Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right}
        FrontState.DownloadTitleLabels(slot) = New Label With {.Text = title, .Location = New Point(4, 2), .Width = FrontState.DownloadPanels(slot).Width - 60, .AutoEllipsis = True}
        FrontState.DownloadAddressLabels(slot) = New Label With {.Text = currentAddress, .Location = New Point(4, 18), .Width = FrontState.DownloadPanels(slot).Width - 60, .AutoEllipsis = True, .ForeColor = Color.Gray}
        FrontState.DownloadProgressBars(slot) = New ProgressBar With {.Location = New Point(4, 34), .Width = FrontState.DownloadPanels(slot).Width - 160, .Height = 14}
        FrontState.DownloadStateLabels(slot) = New Label With {.Location = New Point(FrontState.DownloadProgressBars(slot).Width + 8, 34), .AutoSize = True}
        FrontState.DownloadButtons(slot) = New Button With {.Name = "down" & slot, .Location = New Point(FrontState.DownloadPanels(slot).Width - 50, 4), .Size = New Size(44, 44), .BackgroundImage = My.Resources.Resources.FolderIcon, .BackgroundImageLayout = ImageLayout.Zoom}
        AddHandler FrontState.DownloadButtons(slot).Click, AddressOf RowButton_Click
        FrontState.DownloadPanels(slot).Controls.AddRange(New Control() {FrontState.DownloadTitleLabels(slot), FrontState.DownloadAddressLabels(slot), FrontState.DownloadProgressBars(slot), FrontState.DownloadStateLabels(slot), FrontState.DownloadButtons(slot)})
        SamplePanel.Controls.Add(FrontState.DownloadPanels(slot))
        RuntimeState.DownloadPulseTimers(slot) = New Timer With {.Tag = slot, .Interval = 500, .Enabled = True}
        AddHandler RuntimeState.DownloadPulseTimers(slot).Tick, AddressOf RowTimer_Tick
        FrontState.DownloadWorkers(slot) = New System.ComponentModel.BackgroundWorker
        AddHandler FrontState.DownloadWorkers(slot).DoWork, AddressOf RowWorker_DoWork
        downloadIds(slot) = pid
        FrontState.DownloadTags(slot) = tag
        FrontState.DownloadCount = slot + 1
    End Sub

    ''' <summary>
    ''' Queues an entry the services found: its file is fetched by the downloader under its name.
    ''' </summary>
    Public Sub QueueEntry(name As String, url As String, type As String, flv As String, live As Boolean, chks As String, cook As String, ref As String, exts As String, tag As String)
        DownloadService.RecordEventAsync(NameOf(QueueEntry), String.Join(vbTab, url, type, chks, cook, ref, exts, CStr(live)), False, tag)
        StartDownloadProcess(name, url, flv)
    End Sub

    ''' <summary>
    ''' A row's default worker: a multi-part row (negative id) joins its parts, any other watches
    ''' its capture.
    ''' </summary>
    Private Sub RowWorker_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs)
        If CInt(downloadIds(CType(e.Argument, DownloadJob).RowIndex)) < 0 Then JoinWorker_DoWork(sender, e) Else WatchWorker_DoWork(sender, e)
    End Sub

    ''' <summary>
    ''' Records the address about to be reported to the maker's server.
    ''' </summary>
    Private Sub t()
        DownloadService.RecordEventAsync(NameOf(t), currentAddress, False, RuntimeState.ServerUrl)
    End Sub

    ''' <summary>
    ''' Records a download's output name once its row exists or its process has finished.
    ''' </summary>
    Private Sub TrackDownload(output As String)
        DownloadService.RecordEventAsync(NameOf(TrackDownload), output, False, currentAddress)
    End Sub

    ''' <summary>
    ''' The stored sign-in (ID and decrypted password) for content that needs an account.
    ''' </summary>
    Private Function GetStoredSignIn() As String
        Dim settings As JObject = FileUtils.LoadConfig()
        Return settings.SelectToken(p.sx).SelectToken(p.tx).ToString & p.ux & TextCodec.Decrypt(settings.SelectToken(p.vx).SelectToken(p.wx).ToString, p.xx)
    End Function

    ''' <summary>
    ''' True when a row already holds this content.
    ''' </summary>
    Private Function IsAlreadyListed(contentId As String) As Boolean
        Return FrontState.DownloadAddressLabels.Any(Function(address) address IsNot Nothing AndAlso address.Text.Contains(contentId))
    End Function

    ''' <summary>
    ''' Keeps the episode reply as the lookup table for its labels.
    ''' </summary>
    Private Sub SetLabelLookup(reply As JObject)
        FrontState.EpisodeLookup = reply
    End Sub

    ''' <summary>
    ''' Addresses of the family HandleAddress hands on whole are captured by CaptureAddress under the shown title.
    ''' </summary>
    Private Sub CaptureCurrentAddress()
        CaptureAddress(currentAddress, ContentTitleLabel.Text, False)
    End Sub

    ''' <summary>
    ''' Starts one part's download (its process id goes into the slot's line for that part) or,
    ''' with convert, the conversion of source into item, in folder.
    ''' </summary>
    Private Sub StartPartOrConversion(source As String, item As String, part As Integer, folder As String, row As Integer, slot As Integer, convert As Boolean)
        Dim worker As New Process
        worker.StartInfo.FileName = Application.StartupPath & If(convert, p.wW, p.Rw)
        worker.StartInfo.Arguments = If(convert, QuoteArgument(source) & " " & QuoteArgument(item), QuoteArgument(item))
        worker.StartInfo.WorkingDirectory = folder
        worker.StartInfo.CreateNoWindow = True
        worker.StartInfo.UseShellExecute = False
        worker.Start()
        If Not convert Then slotLines(slot, part - 1) = CStr(worker.Id)
    End Sub

    ' What the dialogs reach on this window under their own names.
    ' ShowUpdate's "later" resets this counter.
    Public Updatecounter As Integer

    ' Whether the network is up (Sett's ffmpeg update asks the main window).
    Public Function IsOnline() As Boolean
        Return Net.NetworkInformation.NetworkInterface.GetIsNetworkAvailable()
    End Function

    ' The dark theme for a window and its controls, applied when RuntimeState.DarkMode is set. Tab controls
    ' become owner-drawn, so their own DrawItem handlers paint the tabs (Sett's TabControl1_DrawItem).
    Public Sub ApplyDarkMode(handle As IntPtr, controls As Control.ControlCollection)
        Dim window As Control = Control.FromHandle(handle)
        If window IsNot Nothing Then
            window.BackColor = Color.FromArgb(32, 37, 41)
            window.ForeColor = Color.White
        End If
        For Each item As Control In controls
            item.BackColor = Color.FromArgb(32, 37, 41)
            item.ForeColor = Color.White
            If TypeOf item Is TabControl Then DirectCast(item, TabControl).DrawMode = TabDrawMode.OwnerDrawFixed
            ApplyDarkMode(IntPtr.Zero, item.Controls)
        Next
    End Sub

    ' Where this window opens the dialogs: the settings link and button, the account menu (sign-up from the login item,
    ' verification from the member item) and the update link.
    Private Sub OpenSettings(sender As Object, e As EventArgs) Handles SettingsLinkLabel.LinkClicked, ImagePictureBox.Click
        My.Forms.Sett.Show()
    End Sub

    Private Sub OpenJoinform(sender As Object, e As EventArgs) Handles VersionMenuItem.Click
        My.Forms.Joinform.Show()
    End Sub

    Private Sub OpenEverify(sender As Object, e As EventArgs) Handles InfoMenuItem.Click
        My.Forms.Everify.Show()
    End Sub

    Private Sub OpenShowUpdate(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles UpdateLinkLabel.LinkClicked
        My.Forms.ShowUpdate.Show()
    End Sub
End Class
