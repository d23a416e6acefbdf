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

    Friend WithEvents InfoTextBox As System.Windows.Forms.TextBox
    Friend WithEvents StatusPanel As System.Windows.Forms.Panel
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend WithEvents TopPanel As System.Windows.Forms.Panel
    Friend WithEvents MenuPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents VersionLabel As System.Windows.Forms.Label
    Friend WithEvents MainContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents InfoMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExitMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContactMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VersionMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SideMenuPanel As System.Windows.Forms.Panel
    Friend WithEvents ImagePictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents ProgressLabel As System.Windows.Forms.Label
    Friend WithEvents DownloadProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents ActionButton As System.Windows.Forms.Button
    Friend WithEvents ProgressPanel As System.Windows.Forms.Panel
    Friend WithEvents OptionsPanel As System.Windows.Forms.Panel
    Friend WithEvents PreviewPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents SavePanel As System.Windows.Forms.Panel
    Friend WithEvents ContentTitleLabel As System.Windows.Forms.Label
    Friend WithEvents SaveTitleLabel1 As System.Windows.Forms.Label
    Friend WithEvents SaveLabel2 As System.Windows.Forms.Label
    Friend WithEvents QualityPanel As System.Windows.Forms.Panel
    Friend WithEvents ResolutionLabel As System.Windows.Forms.Label
    Friend WithEvents OptionTitleLabel1 As System.Windows.Forms.Label
    Friend WithEvents ViewCountLabel As System.Windows.Forms.Label
    Friend WithEvents OptionTitleLabel2 As System.Windows.Forms.Label
    Friend WithEvents CategoryLabel As System.Windows.Forms.Label
    Friend WithEvents NoticeLabel As System.Windows.Forms.Label
    Friend WithEvents RangePanel As System.Windows.Forms.Panel
    Friend WithEvents RangeNumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents RangeNumericUpDown2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents RangeNumericUpDown3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents durationHours As System.Windows.Forms.NumericUpDown
    Friend WithEvents durationMinutes As System.Windows.Forms.NumericUpDown
    Friend WithEvents durationSeconds As System.Windows.Forms.NumericUpDown
    Friend WithEvents RangeLabel As System.Windows.Forms.Label
    Friend WithEvents RangeTitleLabel As System.Windows.Forms.Label
    Friend WithEvents DownloadTimer As System.Windows.Forms.Timer
    Friend WithEvents ElapsedTimer As System.Windows.Forms.Timer
    Friend WithEvents SamplePanel As System.Windows.Forms.Panel
    Friend WithEvents StatusLinePanel As System.Windows.Forms.Panel
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents IconPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents TopLinkLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents VideoLinkLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents AudioLinkLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents ShortsLinkLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents SplitLinkLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents SettingsLinkLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents ListPanel As System.Windows.Forms.Panel
    Friend WithEvents ItemListView As System.Windows.Forms.ListView
    Friend WithEvents ItemImageList As System.Windows.Forms.ImageList
    Friend WithEvents Timer3 As System.Windows.Forms.Timer
    Friend WithEvents HistoryPanel As System.Windows.Forms.Panel
    Friend WithEvents HistoryTitleLabel As System.Windows.Forms.Label
    Friend WithEvents FolderPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents Timer4 As System.Windows.Forms.Timer
    Friend WithEvents IdLabel As System.Windows.Forms.Label
    Friend WithEvents HistoryLinkLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents ChangesLinkLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents QualityComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents SaveLinkLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents HistoryDateLabel As System.Windows.Forms.Label
    Friend WithEvents HistoryRichTextBox As System.Windows.Forms.RichTextBox
    Friend WithEvents OpenFolderLinkLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents AccountLinkLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents ChangesLabel As System.Windows.Forms.Label
    Friend WithEvents SaveTitleLabel2 As System.Windows.Forms.Label
    Friend WithEvents HistoryLinePanel As System.Windows.Forms.Panel
    Friend WithEvents SampleCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents UpdateLinkLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents HistoryNoteLabel As System.Windows.Forms.Label
    Friend WithEvents Timer5 As System.Windows.Forms.Timer
    Friend WithEvents Timer6 As System.Windows.Forms.Timer
    Friend WithEvents SaveCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents UpdateMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Timer7 As System.Windows.Forms.Timer
End Class
