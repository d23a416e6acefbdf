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
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents SView As DataGridView
    Friend WithEvents DView As DataGridView
    Friend WithEvents DataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As DataGridViewTextBoxColumn
    Friend WithEvents OpenFileDialog As OpenFileDialog
    Friend WithEvents FolderBrowser As FolderBrowserDialog
    Friend WithEvents TabPage6 As TabPage
    Friend WithEvents TabControl2 As TabControl
    Friend WithEvents TabPage3 As TabPage
    Friend WithEvents Label8 As WebHelpers.StatusLabel
    Friend WithEvents Label7 As WebHelpers.StatusLabel
    Friend WithEvents Label6 As WebHelpers.StatusLabel
    Friend WithEvents Label5 As WebHelpers.StatusLabel
    Friend WithEvents Label4 As WebHelpers.StatusLabel
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents Button1 As Button
    Friend WithEvents ProgressBar1 As ProgressBar
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents ComboBox4 As ComboBox
    Friend WithEvents ComboBox1 As ComboBox
    Friend WithEvents Label3 As WebHelpers.StatusLabel
    Friend WithEvents Label24 As WebHelpers.StatusLabel
    Friend WithEvents Label2 As WebHelpers.StatusLabel
    Friend WithEvents Label1 As WebHelpers.StatusLabel
    Friend WithEvents NumericUpDown6 As NumericUpDown
    Friend WithEvents NumericUpDown5 As NumericUpDown
    Friend WithEvents NumericUpDown3 As NumericUpDown
    Friend WithEvents NumericUpDown4 As NumericUpDown
    Friend WithEvents NumericUpDown2 As NumericUpDown
    Friend WithEvents NumericUpDown1 As NumericUpDown
    Friend WithEvents Label15 As WebHelpers.StatusLabel
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents FolderText As TextBox
    Friend WithEvents FolderButton As Button
    Friend WithEvents TabPage4 As TabPage
    Friend WithEvents Label9 As WebHelpers.StatusLabel
    Friend WithEvents Label13 As WebHelpers.StatusLabel
    Friend WithEvents Label14 As WebHelpers.StatusLabel
    Friend WithEvents Label16 As WebHelpers.StatusLabel
    Friend WithEvents GroupBox6 As GroupBox
    Friend WithEvents Button4 As Button
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents Label11 As WebHelpers.StatusLabel
    Friend WithEvents Button5 As Button
    Friend WithEvents ComboBox2 As ComboBox
    Friend WithEvents Label12 As WebHelpers.StatusLabel
    Friend WithEvents Label10 As WebHelpers.StatusLabel
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents LinkLabel1 As WebHelpers.HyperLinkLabel
    Friend WithEvents Filelists As ListBox
    Friend WithEvents Button6 As Button
    Friend WithEvents Button3 As Button
    Friend WithEvents Button2 As Button
    Friend WithEvents TabPage5 As TabPage
    Friend WithEvents GroupBox9 As GroupBox
    Friend WithEvents AudioNewFile As ComboBox
    Friend WithEvents ComboBox3 As ComboBox
    Friend WithEvents Label17 As WebHelpers.StatusLabel
    Friend WithEvents Label18 As WebHelpers.StatusLabel
    Friend WithEvents Label19 As WebHelpers.StatusLabel
    Friend WithEvents Label20 As WebHelpers.StatusLabel
    Friend WithEvents Label21 As WebHelpers.StatusLabel
    Friend WithEvents Label22 As WebHelpers.StatusLabel
    Friend WithEvents Label23 As WebHelpers.StatusLabel
    Friend WithEvents GroupBox8 As GroupBox
    Friend WithEvents Button9 As Button
    Friend WithEvents ProgressBar2 As ProgressBar
    Friend WithEvents GroupBox7 As GroupBox
    Friend WithEvents TextBox3 As TextBox
    Friend WithEvents Button8 As Button
    Friend WithEvents GroupBox5 As GroupBox
    Friend WithEvents TextBox2 As TextBox
    Friend WithEvents Button7 As Button
    Friend WithEvents Label25 As WebHelpers.StatusLabel
    Friend WithEvents TextBox4 As TextBox
    Friend WithEvents TextBox5 As TextBox
    Friend WithEvents Label28 As WebHelpers.StatusLabel
    Friend WithEvents Label26 As WebHelpers.StatusLabel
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
    Friend _infoLabel1 As WebHelpers.StatusLabel
    Friend _infoLabel2 As WebHelpers.StatusLabel
    Friend WithEvents GroupBox12 As GroupBox
    Friend WithEvents TextBox8 As TextBox
    Friend WithEvents Button11 As Button
    Friend WithEvents Label27 As Label
    Friend _infoLabel3 As WebHelpers.StatusLabel
    Friend _infoLabel4 As WebHelpers.StatusLabel
    Friend _infoLabel5 As WebHelpers.StatusLabel
    Friend _infoLabel6 As WebHelpers.StatusLabel
    Friend _infoLabel7 As WebHelpers.StatusLabel
    Friend WithEvents CheckBox1 As CheckBox
    Friend WithEvents url As DataGridViewTextBoxColumn
    Friend WithEvents host As DataGridViewTextBoxColumn
    Friend WithEvents dates As DataGridViewTextBoxColumn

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
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
