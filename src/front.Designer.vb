<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class front
    Inherits System.Windows.Forms.Form

    'Form은 Dispose를 재정의하여 구성 요소 목록을 정리합니다.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows Form 디자이너에 필요합니다.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Searchtext As System.Windows.Forms.TextBox
    Friend WithEvents SearchPanel As System.Windows.Forms.Panel
    Friend WithEvents Searchbtn As System.Windows.Forms.Label
    Friend WithEvents MemPanel As System.Windows.Forms.Panel
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Mname As System.Windows.Forms.Label
    Friend WithEvents Minfo As System.Windows.Forms.Label
    Friend WithEvents Minfopop As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 회원정보ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 로그아웃ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 문의하기ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 로그인ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuPanel As System.Windows.Forms.Panel
    Friend WithEvents SetBtn As System.Windows.Forms.PictureBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents DownPanel As System.Windows.Forms.Panel
    Friend WithEvents SearchResultPanel As System.Windows.Forms.Panel
    Friend WithEvents Preview As System.Windows.Forms.PictureBox
    Friend WithEvents SearchResult As System.Windows.Forms.Panel
    Friend WithEvents LabelTitle As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents LabelTime As System.Windows.Forms.Label
    Friend WithEvents SearchResult2 As System.Windows.Forms.Panel
    Friend WithEvents LabelRes As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents LabelView As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents LabelCat As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents IfVod As System.Windows.Forms.Panel
    Friend WithEvents NumericUpDown6 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDown5 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDown3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDown4 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDown2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents DownprogressStream As System.Windows.Forms.Timer
    Friend WithEvents Uptimetimer As System.Windows.Forms.Timer
    Friend WithEvents QuePanel As System.Windows.Forms.Panel
    Friend WithEvents Line As System.Windows.Forms.Panel
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents Btn4 As System.Windows.Forms.LinkLabel
    Friend WithEvents Btn1 As System.Windows.Forms.LinkLabel
    Friend WithEvents Btn3 As System.Windows.Forms.LinkLabel
    Friend WithEvents Btn2 As System.Windows.Forms.LinkLabel
    Friend WithEvents btn5 As System.Windows.Forms.LinkLabel
    Friend WithEvents StarPanel As System.Windows.Forms.Panel
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents loadt As System.Windows.Forms.Timer
    Friend WithEvents MainPanel As System.Windows.Forms.Panel
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Infobtn As System.Windows.Forms.PictureBox
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel3 As System.Windows.Forms.LinkLabel
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents LinkLabel4 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents LinkLabel5 As System.Windows.Forms.LinkLabel
    Friend WithEvents btn6 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents RichTextBoxPanel As System.Windows.Forms.Panel
    Friend WithEvents downlistchck As System.Windows.Forms.CheckBox
    Friend WithEvents btn7 As System.Windows.Forms.LinkLabel
    Friend WithEvents playafreeca As System.Windows.Forms.Label
    Friend WithEvents quescroll As System.Windows.Forms.Timer
    Friend WithEvents qsort As System.Windows.Forms.Timer
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents Urlcap2 As System.ComponentModel.BackgroundWorker
    Friend WithEvents 오류신고ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
End Class
