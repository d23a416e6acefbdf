Imports System.ComponentModel
Imports System.Net.Http
Imports System.Net.Security
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports Newtonsoft
Imports Newtonsoft.Json
Imports System.IO.Compression


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form4
    Inherits System.Windows.Forms.Form

    'Windows Form 디자이너에 필요합니다.
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring a control WithEvents lets handlers bind to it with Handles clauses. Assigning
    ''' another control to the field moves those handlers to the new control.
    ''' </summary>
    Friend WithEvents メインコントロールタブ_TabControl As TabControl
    ''' <summary>
    ''' TabPage6 is added to the outer tab control before TabPage1 and TabPage2, so it has index 0
    ''' and is the page shown when the form opens.
    ''' </summary>
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents TabPage2 As TabPage
    ''' <summary>
    ''' Both result grids are read-only, have no blank new-row line and fill their pages. They share
    ''' StyleDarkGridCell for CellFormatting, so a change to that handler changes how both grids
    ''' look.
    ''' </summary>
    Friend WithEvents 検索DataGridView As DataGridView
    Friend WithEvents 詳細検索DataGridView As DataGridView
    Friend WithEvents DataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As DataGridViewTextBoxColumn
    Friend WithEvents 品番フォルダ_OpenFileDialog As OpenFileDialog
    Friend WithEvents FolderBrowser As FolderBrowserDialog
    Friend WithEvents TabPage6 As TabPage
    ''' <summary>
    ''' TabControl2 sits inside TabPage6 and holds TabPage3, TabPage4, TabPage5 and TabPage7 in that
    ''' order; that order decides their tab positions.
    ''' </summary>
    Friend WithEvents TabControl2 As TabControl
    Friend WithEvents TabPage3 As TabPage
    Friend WithEvents Label8 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents GroupBox3 As GroupBox
    ''' <summary>
    ''' Despite its name this field is a Button. It shares GroupBox3 with パソコン_ProgressBar.
    ''' </summary>
    Friend WithEvents 素材変換_Label As Button
    ''' <summary>
    ''' The range is left at the ProgressBar default of 0 to 100, so any code that sets Value has to
    ''' stay inside it or the control throws.
    ''' </summary>
    Friend WithEvents パソコン_ProgressBar As ProgressBar
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents ComboBox4 As ComboBox
    Friend WithEvents ComboBox1 As ComboBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Label24 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    ''' <summary>
    ''' HoursUpDown, MinutesUpDown and SecondsUpDown send ValueChanged to EnforceLimit.
    ''' NumericUpDown1 to 3 get no handler here. With the maximums set in InitializeComponent, the
    ''' largest end time is 999 h 59 min 59 s, which is 999 × 3600 + 59 × 60 + 59 = 3,596,399
    ''' seconds.
    ''' </summary>
    Friend WithEvents SecondsUpDown As NumericUpDown
    Friend WithEvents MinutesUpDown As NumericUpDown
    ''' <summary>
    ''' NumericUpDown3 is capped at 59, like NumericUpDown2, while NumericUpDown1 allows up to 999.
    ''' This matches the hours, minutes and seconds caps of the end-time boxes.
    ''' </summary>
    Friend WithEvents NumericUpDown3 As NumericUpDown
    Friend WithEvents HoursUpDown As NumericUpDown
    Friend WithEvents NumericUpDown2 As NumericUpDown
    Friend WithEvents NumericUpDown1 As NumericUpDown
    Friend WithEvents Label15 As Label
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents FolderText As TextBox
    ''' <summary>
    ''' Its Click runs BrowseOutputClick. FolderText beside it is a plain editable TextBox, so its
    ''' text can also be typed in directly.
    ''' </summary>
    Friend WithEvents FolderButton As Button
    Friend WithEvents TabPage4 As TabPage
    Friend WithEvents Label9 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents Label16 As Label
    Friend WithEvents GroupBox6 As GroupBox
    ''' <summary>
    ''' Its Click runs MergeButton_Click, the only action button in GroupBox6 next to the name box
    ''' TextBox1 and the ComboBox2 list.
    ''' </summary>
    Friend WithEvents Button4 As Button
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents Label11 As Label
    Friend WithEvents Button5 As Button
    ''' <summary>
    ''' DropDownList style limits the user to the items in the list. No items are added here, so the
    ''' list stays empty until code fills it.
    ''' </summary>
    Friend WithEvents ComboBox2 As ComboBox
    Friend WithEvents Label12 As Label
    ''' <summary>
    ''' AutoSize is on, so the label widens to fit whatever text is put in it and can run past the
    ''' group box edge.
    ''' </summary>
    Friend WithEvents Label10 As Label
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents LinkLabel1 As LinkLabel
    ''' <summary>
    ''' Filelists shares GroupBox4 with Button_sel, whose Click runs Button_sel_Click.
    ''' </summary>
    Friend WithEvents Filelists As ListBox
    Friend WithEvents Button6 As Button
    Friend WithEvents Button3 As Button
    Friend WithEvents Button_sel As Button
    Friend WithEvents TabPage5 As TabPage
    Friend WithEvents GroupBox9 As GroupBox
    ''' <summary>
    ''' Also DropDownList with no items added here, so SelectedItem stays Nothing until items are
    ''' added and one is chosen.
    ''' </summary>
    Friend WithEvents AudioNewFile As ComboBox
    Friend WithEvents ComboBox3 As ComboBox
    Friend WithEvents Label17 As Label
    Friend WithEvents Label18 As Label
    Friend WithEvents Label19 As Label
    Friend WithEvents Label20 As Label
    Friend WithEvents Label21 As Label
    Friend WithEvents Label22 As Label
    Friend WithEvents Label23 As Label
    Friend WithEvents GroupBox8 As GroupBox
    Friend WithEvents Button9 As Button
    ''' <summary>
    ''' ProgressBar2 and ProgressBar3 also keep the default 0 to 100 range.
    ''' </summary>
    Friend WithEvents ProgressBar2 As ProgressBar
    Friend WithEvents GroupBox7 As GroupBox
    Friend WithEvents TextBox3 As TextBox
    Friend WithEvents Button8 As Button
    Friend WithEvents GroupBox5 As GroupBox
    Friend WithEvents TextBox2 As TextBox
    Friend WithEvents Button7 As Button
    Friend WithEvents Label25 As Label
    Friend WithEvents TextBox4 As TextBox
    Friend WithEvents TextBox5 As TextBox
    Friend WithEvents Label28 As Label
    Friend WithEvents Label26 As Label
    Friend WithEvents TabPage7 As TabPage
    Friend WithEvents GroupBox10 As GroupBox
    Friend WithEvents Button10 As Button
    Friend WithEvents ProgressBar3 As ProgressBar
    Friend WithEvents GroupBox11 As GroupBox
    Friend WithEvents LinkLabel2 As LinkLabel
    Friend WithEvents NumericUpDown7 As NumericUpDown
    Friend WithEvents ComboBox5 As ComboBox
    ''' <summary>
    ''' These labels are not declared WithEvents, so Handles clauses cannot name them. Any handler
    ''' for their events has to be attached with AddHandler.
    ''' </summary>
    Friend _infoLabel1 As Label
    Friend _infoLabel2 As Label
    Friend WithEvents GroupBox12 As GroupBox
    Friend WithEvents TextBox8 As TextBox
    ''' <summary>
    ''' Its Click runs BrowseInputClick. It sits next to TextBox8 in GroupBox12 on TabPage7.
    ''' </summary>
    Friend WithEvents Button11 As Button
    Friend WithEvents Label27 As Label
    Friend _infoLabel3 As Label
    Friend _infoLabel4 As Label
    Friend _infoLabel5 As Label
    Friend _infoLabel6 As Label
    Friend _infoLabel7 As Label
    ''' <summary>
    ''' CheckBox1 is placed straight on TabPage7 below GroupBox10, not inside a group box.
    ''' </summary>
    Friend WithEvents CheckBox1 As CheckBox
    Friend WithEvents url As DataGridViewTextBoxColumn
    Friend WithEvents host As DataGridViewTextBoxColumn
    Friend WithEvents dates As DataGridViewTextBoxColumn
    ''' <summary>
    ''' RadioButton1 is the only radio button in GroupBox4. With the default AutoCheck, clicking it
    ''' again does not clear it, so once checked it stays checked unless code sets Checked to False.
    ''' </summary>
    Friend WithEvents RadioButton1 As RadioButton

    ''' <summary>
    ''' These counters start at zero, as VB initializes Integer fields that way. The explicit zero
    ''' on _taskCounter changes nothing.
    ''' </summary>
    Private _defaultFirstValue As Integer
    Private _completedTasks As Integer
    Private _defaultThirdValue As Integer
    Private _taskCounter As Integer = 0
    Private _skippedTasks As Integer
    ''' <summary>
    ''' This field initializer runs when the form is constructed, before InitializeComponent.
    ''' Creating a Process object does not start any process.
    ''' </summary>
    Private _downloadProcess As New Process

    ''' <summary>
    ''' Every control field stays Nothing until InitializeComponent has run. Code added here must
    ''' come after that call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form은 Dispose를 재정의하여 구성 요소 목록을 정리합니다.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block runs the base Dispose even when disposing the components throws, so
        ' the form's own handle is still released.
        Try
            ' When disposing is False the call comes from the finalizer, and other managed objects
            ' must not be touched. _components is only created once a component needs the
            ' container, so it can be Nothing.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            ' The base Dispose also disposes the form's child controls. That takes in the outer
            ' tab control and every control nested under it.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    ''' <summary>
    ''' Creates the controls the form's code uses, in a plain layout: history grids on the second and
    ''' third outer pages, the four tools on the first. The code's handlers are attached here.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.メインコントロールタブ_TabControl = New System.Windows.Forms.TabControl()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.検索DataGridView = New System.Windows.Forms.DataGridView()
        Me.詳細検索DataGridView = New System.Windows.Forms.DataGridView()
        Me.TabControl2 = New System.Windows.Forms.TabControl()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.TabPage7 = New System.Windows.Forms.TabPage()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.FolderText = New System.Windows.Forms.TextBox()
        Me.FolderButton = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDown2 = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDown3 = New System.Windows.Forms.NumericUpDown()
        Me.HoursUpDown = New System.Windows.Forms.NumericUpDown()
        Me.MinutesUpDown = New System.Windows.Forms.NumericUpDown()
        Me.SecondsUpDown = New System.Windows.Forms.NumericUpDown()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.パソコン_ProgressBar = New System.Windows.Forms.ProgressBar()
        Me.素材変換_Label = New System.Windows.Forms.Button()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Filelists = New System.Windows.Forms.ListBox()
        Me.Button_sel = New System.Windows.Forms.Button()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.AudioNewFile = New System.Windows.Forms.ComboBox()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.ProgressBar2 = New System.Windows.Forms.ProgressBar()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.GroupBox12 = New System.Windows.Forms.GroupBox()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.ProgressBar3 = New System.Windows.Forms.ProgressBar()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.品番フォルダ_OpenFileDialog = New System.Windows.Forms.OpenFileDialog()
        CType(Me.検索DataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.詳細検索DataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HoursUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MinutesUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SecondsUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.メインコントロールタブ_TabControl.SuspendLayout()
        Me.TabControl2.SuspendLayout()
        Me.SuspendLayout()
        '
        'メインコントロールタブ_TabControl
        '
        Me.メインコントロールタブ_TabControl.Controls.Add(Me.TabPage6)
        Me.メインコントロールタブ_TabControl.Controls.Add(Me.TabPage1)
        Me.メインコントロールタブ_TabControl.Controls.Add(Me.TabPage2)
        Me.メインコントロールタブ_TabControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.メインコントロールタブ_TabControl.Name = "メインコントロールタブ_TabControl"
        Me.メインコントロールタブ_TabControl.TabIndex = 0
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.TabControl2)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Text = "TabPage6"
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.検索DataGridView)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Text = "TabPage1"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.詳細検索DataGridView)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Text = "TabPage2"
        '
        '検索DataGridView
        '
        Me.検索DataGridView.AllowUserToAddRows = False
        Me.検索DataGridView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.検索DataGridView.Name = "検索DataGridView"
        Me.検索DataGridView.ReadOnly = True
        '
        '詳細検索DataGridView
        '
        Me.詳細検索DataGridView.AllowUserToAddRows = False
        Me.詳細検索DataGridView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.詳細検索DataGridView.Name = "詳細検索DataGridView"
        Me.詳細検索DataGridView.ReadOnly = True
        '
        'TabControl2
        '
        Me.TabControl2.Controls.Add(Me.TabPage3)
        Me.TabControl2.Controls.Add(Me.TabPage4)
        Me.TabControl2.Controls.Add(Me.TabPage5)
        Me.TabControl2.Controls.Add(Me.TabPage7)
        Me.TabControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl2.Name = "TabControl2"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.GroupBox1)
        Me.TabPage3.Controls.Add(Me.GroupBox2)
        Me.TabPage3.Controls.Add(Me.GroupBox3)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Text = "TabPage3"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.FolderText)
        Me.GroupBox1.Controls.Add(Me.FolderButton)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(600, 56)
        Me.GroupBox1.Text = "GroupBox1"
        Me.FolderText.Location = New System.Drawing.Point(10, 22)
        Me.FolderText.Name = "FolderText"
        Me.FolderText.Size = New System.Drawing.Size(470, 23)
        Me.FolderButton.Location = New System.Drawing.Point(490, 20)
        Me.FolderButton.Name = "FolderButton"
        Me.FolderButton.Size = New System.Drawing.Size(100, 27)
        Me.FolderButton.Text = "FolderButton"
        '
        'GroupBox2: start time (NumericUpDown1 to 3) and end time (hours, minutes, seconds)
        '
        Me.GroupBox2.Controls.Add(Me.NumericUpDown1)
        Me.GroupBox2.Controls.Add(Me.NumericUpDown2)
        Me.GroupBox2.Controls.Add(Me.NumericUpDown3)
        Me.GroupBox2.Controls.Add(Me.HoursUpDown)
        Me.GroupBox2.Controls.Add(Me.MinutesUpDown)
        Me.GroupBox2.Controls.Add(Me.SecondsUpDown)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 72)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(600, 56)
        Me.GroupBox2.Text = "GroupBox2"
        Me.NumericUpDown1.Location = New System.Drawing.Point(10, 22)
        Me.NumericUpDown1.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Size = New System.Drawing.Size(50, 23)
        Me.NumericUpDown2.Location = New System.Drawing.Point(70, 22)
        Me.NumericUpDown2.Maximum = New Decimal(New Integer() {59, 0, 0, 0})
        Me.NumericUpDown2.Name = "NumericUpDown2"
        Me.NumericUpDown2.Size = New System.Drawing.Size(50, 23)
        Me.NumericUpDown3.Location = New System.Drawing.Point(130, 22)
        Me.NumericUpDown3.Maximum = New Decimal(New Integer() {59, 0, 0, 0})
        Me.NumericUpDown3.Name = "NumericUpDown3"
        Me.NumericUpDown3.Size = New System.Drawing.Size(50, 23)
        Me.HoursUpDown.Location = New System.Drawing.Point(230, 22)
        Me.HoursUpDown.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.HoursUpDown.Name = "HoursUpDown"
        Me.HoursUpDown.Size = New System.Drawing.Size(50, 23)
        Me.MinutesUpDown.Location = New System.Drawing.Point(290, 22)
        Me.MinutesUpDown.Maximum = New Decimal(New Integer() {59, 0, 0, 0})
        Me.MinutesUpDown.Name = "MinutesUpDown"
        Me.MinutesUpDown.Size = New System.Drawing.Size(50, 23)
        Me.SecondsUpDown.Location = New System.Drawing.Point(350, 22)
        Me.SecondsUpDown.Maximum = New Decimal(New Integer() {59, 0, 0, 0})
        Me.SecondsUpDown.Name = "SecondsUpDown"
        Me.SecondsUpDown.Size = New System.Drawing.Size(50, 23)
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.パソコン_ProgressBar)
        Me.GroupBox3.Controls.Add(Me.素材変換_Label)
        Me.GroupBox3.Location = New System.Drawing.Point(8, 136)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(600, 56)
        Me.GroupBox3.Text = "GroupBox3"
        Me.パソコン_ProgressBar.Location = New System.Drawing.Point(10, 22)
        Me.パソコン_ProgressBar.Name = "パソコン_ProgressBar"
        Me.パソコン_ProgressBar.Size = New System.Drawing.Size(470, 23)
        Me.素材変換_Label.Location = New System.Drawing.Point(490, 20)
        Me.素材変換_Label.Name = "素材変換_Label"
        Me.素材変換_Label.Size = New System.Drawing.Size(100, 27)
        Me.素材変換_Label.Text = "素材変換_Label"
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.GroupBox4)
        Me.TabPage4.Controls.Add(Me.GroupBox6)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Text = "TabPage4"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Filelists)
        Me.GroupBox4.Controls.Add(Me.Button_sel)
        Me.GroupBox4.Controls.Add(Me.RadioButton1)
        Me.GroupBox4.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(600, 160)
        Me.GroupBox4.Text = "GroupBox4"
        Me.Filelists.Location = New System.Drawing.Point(10, 22)
        Me.Filelists.Name = "Filelists"
        Me.Filelists.Size = New System.Drawing.Size(470, 124)
        Me.Button_sel.Location = New System.Drawing.Point(490, 20)
        Me.Button_sel.Name = "Button_sel"
        Me.Button_sel.Size = New System.Drawing.Size(100, 27)
        Me.Button_sel.Text = "Button_sel"
        Me.RadioButton1.Location = New System.Drawing.Point(490, 56)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(100, 24)
        Me.RadioButton1.Text = "RadioButton1"
        '
        'GroupBox6: output name, extension, target folder (Label10) and the merge button (Button4)
        '
        Me.GroupBox6.Controls.Add(Me.TextBox1)
        Me.GroupBox6.Controls.Add(Me.ComboBox2)
        Me.GroupBox6.Controls.Add(Me.Button4)
        Me.GroupBox6.Controls.Add(Me.Label10)
        Me.GroupBox6.Location = New System.Drawing.Point(8, 176)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(600, 86)
        Me.GroupBox6.Text = "GroupBox6"
        Me.TextBox1.Location = New System.Drawing.Point(10, 22)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(300, 23)
        Me.ComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox2.Location = New System.Drawing.Point(320, 22)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(100, 23)
        Me.Button4.Location = New System.Drawing.Point(490, 20)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(100, 27)
        Me.Button4.Text = "Button4"
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(10, 56)
        Me.Label10.Name = "Label10"
        ' MergeButton_Click takes the settings' download folder while the label still shows this.
        Me.Label10.Text = UiText.UG
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.GroupBox5)
        Me.TabPage5.Controls.Add(Me.GroupBox7)
        Me.TabPage5.Controls.Add(Me.GroupBox9)
        Me.TabPage5.Controls.Add(Me.GroupBox8)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Text = "TabPage5"
        Me.GroupBox5.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(600, 56)
        Me.GroupBox5.Text = "GroupBox5"
        Me.GroupBox7.Controls.Add(Me.AudioNewFile)
        Me.GroupBox7.Location = New System.Drawing.Point(8, 72)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(600, 56)
        Me.GroupBox7.Text = "GroupBox7"
        Me.AudioNewFile.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.AudioNewFile.Location = New System.Drawing.Point(10, 22)
        Me.AudioNewFile.Name = "AudioNewFile"
        Me.AudioNewFile.Size = New System.Drawing.Size(200, 23)
        Me.GroupBox9.Location = New System.Drawing.Point(8, 136)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(600, 56)
        Me.GroupBox9.Text = "GroupBox9"
        Me.GroupBox8.Controls.Add(Me.ProgressBar2)
        Me.GroupBox8.Controls.Add(Me.Button9)
        Me.GroupBox8.Location = New System.Drawing.Point(8, 200)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(600, 56)
        Me.GroupBox8.Text = "GroupBox8"
        Me.ProgressBar2.Location = New System.Drawing.Point(10, 22)
        Me.ProgressBar2.Name = "ProgressBar2"
        Me.ProgressBar2.Size = New System.Drawing.Size(470, 23)
        Me.Button9.Location = New System.Drawing.Point(490, 20)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(100, 27)
        Me.Button9.Text = "Button9"
        '
        'TabPage7
        '
        Me.TabPage7.Controls.Add(Me.GroupBox12)
        Me.TabPage7.Controls.Add(Me.GroupBox10)
        Me.TabPage7.Controls.Add(Me.CheckBox1)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Text = "TabPage7"
        Me.GroupBox12.Controls.Add(Me.TextBox8)
        Me.GroupBox12.Controls.Add(Me.Button11)
        Me.GroupBox12.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(600, 56)
        Me.GroupBox12.Text = "GroupBox12"
        Me.TextBox8.Location = New System.Drawing.Point(10, 22)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(470, 23)
        Me.Button11.Location = New System.Drawing.Point(490, 20)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(100, 27)
        Me.Button11.Text = "Button11"
        Me.GroupBox10.Controls.Add(Me.ProgressBar3)
        Me.GroupBox10.Controls.Add(Me.Button10)
        Me.GroupBox10.Location = New System.Drawing.Point(8, 72)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(600, 56)
        Me.GroupBox10.Text = "GroupBox10"
        Me.ProgressBar3.Location = New System.Drawing.Point(10, 22)
        Me.ProgressBar3.Name = "ProgressBar3"
        Me.ProgressBar3.Size = New System.Drawing.Size(470, 23)
        Me.Button10.Location = New System.Drawing.Point(490, 20)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(100, 27)
        Me.Button10.Text = "Button10"
        Me.CheckBox1.Location = New System.Drawing.Point(16, 136)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(300, 24)
        Me.CheckBox1.Text = "CheckBox1"
        '
        'Form4
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(640, 360)
        Me.Controls.Add(Me.メインコントロールタブ_TabControl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form4"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Form4"
        CType(Me.検索DataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.詳細検索DataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HoursUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MinutesUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SecondsUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl2.ResumeLayout(False)
        Me.メインコントロールタブ_TabControl.ResumeLayout(False)
        Me.ResumeLayout(False)
        ' The code files declare these handlers without Handles clauses.
        AddHandler Me.FolderButton.Click, AddressOf BrowseOutputClick
        AddHandler Me.Button11.Click, AddressOf BrowseInputClick
        AddHandler Me.Button_sel.Click, AddressOf Button_sel_Click
        AddHandler Me.Button4.Click, AddressOf MergeButton_Click
        AddHandler Me.HoursUpDown.ValueChanged, AddressOf EnforceLimit
        AddHandler Me.MinutesUpDown.ValueChanged, AddressOf EnforceLimit
        AddHandler Me.SecondsUpDown.ValueChanged, AddressOf EnforceLimit
        AddHandler Me.検索DataGridView.CellFormatting, AddressOf StyleDarkGridCell
        AddHandler Me.詳細検索DataGridView.CellFormatting, AddressOf StyleDarkGridCell
    End Sub
End Class
