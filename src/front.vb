Imports System.Runtime.InteropServices

Partial Public Class front
    Private dataRows() As Object
    Private dataRows2() As Object
    Private ReadOnly itemNames() As String = {AppConst.ItemName01, AppConst.ItemName02, AppConst.ItemName03, AppConst.ItemName04, AppConst.ItemName05, AppConst.ItemName06, AppConst.ItemName07, AppConst.ItemName08, AppConst.ItemName09, AppConst.ItemName10, AppConst.ItemName11, AppConst.ItemName12, AppConst.ItemName13, AppConst.ItemName14, AppConst.ItemName15, AppConst.ItemName16, AppConst.ItemName17, AppConst.ItemName18, AppConst.ItemName19, AppConst.ItemName20, AppConst.ItemName21, AppConst.ItemName22, AppConst.ItemName23, AppConst.ItemName24, AppConst.ItemName25, AppConst.ItemName26, AppConst.ItemName27, AppConst.ItemName28, AppConst.ItemName29, AppConst.ItemName30}
    ''' <summary>
    ''' Information class 0 asks NtQueryInformationProcess for the basic information block.
    ''' </summary>
    Public Const ProcessBasicInformation As UInteger = 0
    ''' <summary>
    ''' VB array bounds are upper indexes, so this holds exactly IntValuesLength items; for example,
    ''' 8 gives indexes 0 to 7.
    ''' </summary>
    Private intValues(CInt(AppConst.IntValuesLength) - 1) As Integer
    Private intValue As Integer
    Private textTable(CInt(AppConst.TextTableRows) - 1, CInt(AppConst.TextTableColumns) - 1) As String
    Private flagA As Boolean
    Private flagB As Boolean = False
    Private longValue As Long = 0
    Private textA As String = AppConst.InitialTextA
    Private textB As String = AppConst.InitialTextB
    Private flagC As Boolean = False
    Private flagD As Boolean = False
    Private flagE As Boolean = False
    Private textC As String = AppConst.InitialTextC
    Private textD As String = AppConst.InitialTextD
    Private flagF As Boolean = False
    Private textE As String = AppConst.InitialTextE
    Private longValue2 As Long = 0
    Private numberA As Integer
    Private numberB As Integer
    Private numberC As Integer
    Private numberD As Integer = AppConst.InitialNumberD
    Private numberE As Integer = 0
    Private byteValue As Byte = 0
    Private flagG As Boolean = False
    Private numberF As Integer = 0
    Private textList() As String
    Private numberList() As Integer
    Private numberG As Integer
    Private textF As String = AppConst.InitialTextF
    Private textG As String = AppConst.InitialTextG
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
    End Sub

    ' What the dialogs reach on this window under their own names (issue 5).
    ' ShowUpdate's "later" resets this counter.
    Public Updatecounter As Integer
    ' pointshop's account status label and mode selector.
    Public ReadOnly Property Label14 As Label
        Get
            Return ChangesLabel
        End Get
    End Property
    Public ReadOnly Property ComboBox1 As ComboBox
        Get
            Return QualityComboBox
        End Get
    End Property
    ' pointshop's expiry date label has no counterpart here, so it is made here and placed in the top bar.
    Public ReadOnly Label39 As New Label With {.AutoSize = True, .Visible = False}

    Private Sub AddExpiryLabel(sender As Object, e As EventArgs) Handles MyBase.Load
        Label39.Location = New Point(TopLinkLabel.Right + 10, TopLinkLabel.Top)
        TopPanel.Controls.Add(Label39)
    End Sub

    ' Whether the network is up (Sett's ffmpeg update asks NetworkForm).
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
    ' The same routine under the names the other windows call it by.
    Public Sub SetWindowRgn(handle As IntPtr, controls As Control.ControlCollection)
        ApplyDarkMode(handle, controls)
    End Sub
    Public Sub bce(handle As IntPtr, controls As Control.ControlCollection)
        ApplyDarkMode(handle, controls)
    End Sub
    Public Sub ApplyTheme(handle As IntPtr, controls As Control.ControlCollection)
        ApplyDarkMode(handle, controls)
    End Sub

    ' Where this window opens the dialogs: the settings link, the account menu (sign-up from the login item,
    ' verification from the member item), the update link, and a double click on the item's title (SaveLabel1,
    ' the title a download is named by) for Edittitle.
    Private Sub OpenSettings(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles SettingsLinkLabel.LinkClicked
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

    Private Sub OpenEdittitle(sender As Object, e As EventArgs) Handles SaveLabel1.DoubleClick
        My.Forms.Edittitle.Titletext.Text = SaveLabel1.Text
        My.Forms.Edittitle.Show()
    End Sub
End Class
