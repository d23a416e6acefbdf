Partial Class front
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(front))
        Me.InfoTextBox = New System.Windows.Forms.TextBox()
        Me.StatusPanel = New System.Windows.Forms.Panel()
        Me.StatusLinePanel = New System.Windows.Forms.Panel()
        Me.StatusLabel = New System.Windows.Forms.Label()
        Me.ProgressLabel = New System.Windows.Forms.Label()
        Me.DownloadProgressBar = New System.Windows.Forms.ProgressBar()
        Me.ActionButton = New System.Windows.Forms.Button()
        Me.TopPanel = New System.Windows.Forms.Panel()
        Me.TopLinkLabel = New System.Windows.Forms.LinkLabel()
        Me.IconPictureBox = New System.Windows.Forms.PictureBox()
        Me.ImagePictureBox = New System.Windows.Forms.PictureBox()
        Me.MenuPictureBox = New System.Windows.Forms.PictureBox()
        Me.MainContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.InfoMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UpdateMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VersionMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContactMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VersionLabel = New System.Windows.Forms.Label()
        Me.IdLabel = New System.Windows.Forms.Label()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.SideMenuPanel = New System.Windows.Forms.Panel()
        Me.VideoLinkLabel = New System.Windows.Forms.LinkLabel()
        Me.AudioLinkLabel = New System.Windows.Forms.LinkLabel()
        Me.ShortsLinkLabel = New System.Windows.Forms.LinkLabel()
        Me.SplitLinkLabel = New System.Windows.Forms.LinkLabel()
        Me.SettingsLinkLabel = New System.Windows.Forms.LinkLabel()
        Me.AccountLinkLabel = New System.Windows.Forms.LinkLabel()
        Me.UpdateLinkLabel = New System.Windows.Forms.LinkLabel()
        Me.ProgressPanel = New System.Windows.Forms.Panel()
        Me.OptionsPanel = New System.Windows.Forms.Panel()
        Me.PreviewPictureBox = New System.Windows.Forms.PictureBox()
        Me.QualityPanel = New System.Windows.Forms.Panel()
        Me.NoticeLabel = New System.Windows.Forms.Label()
        Me.RangePanel = New System.Windows.Forms.Panel()
        Me.RangeNumericUpDown1 = New System.Windows.Forms.NumericUpDown()
        Me.RangeNumericUpDown2 = New System.Windows.Forms.NumericUpDown()
        Me.RangeNumericUpDown3 = New System.Windows.Forms.NumericUpDown()
        Me.durationHours = New System.Windows.Forms.NumericUpDown()
        Me.durationMinutes = New System.Windows.Forms.NumericUpDown()
        Me.durationSeconds = New System.Windows.Forms.NumericUpDown()
        Me.RangeLabel = New System.Windows.Forms.Label()
        Me.RangeTitleLabel = New System.Windows.Forms.Label()
        Me.QualityComboBox = New System.Windows.Forms.ComboBox()
        Me.ResolutionLabel = New System.Windows.Forms.Label()
        Me.OptionTitleLabel1 = New System.Windows.Forms.Label()
        Me.ViewCountLabel = New System.Windows.Forms.Label()
        Me.CategoryLabel = New System.Windows.Forms.Label()
        Me.OptionTitleLabel2 = New System.Windows.Forms.Label()
        Me.SavePanel = New System.Windows.Forms.Panel()
        Me.SaveCheckBox = New System.Windows.Forms.CheckBox()
        Me.SaveLinkLabel = New System.Windows.Forms.LinkLabel()
        Me.OpenFolderLinkLabel = New System.Windows.Forms.LinkLabel()
        Me.FolderPictureBox = New System.Windows.Forms.PictureBox()
        Me.ContentTitleLabel = New System.Windows.Forms.Label()
        Me.SaveTitleLabel1 = New System.Windows.Forms.Label()
        Me.SaveLabel2 = New System.Windows.Forms.Label()
        Me.SaveTitleLabel2 = New System.Windows.Forms.Label()
        Me.DownloadTimer = New System.Windows.Forms.Timer(Me.components)
        Me.ElapsedTimer = New System.Windows.Forms.Timer(Me.components)
        Me.SamplePanel = New System.Windows.Forms.Panel()
        Me.SampleCheckBox = New System.Windows.Forms.CheckBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ListPanel = New System.Windows.Forms.Panel()
        Me.ItemListView = New System.Windows.Forms.ListView()
        Me.ItemImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        Me.HistoryPanel = New System.Windows.Forms.Panel()
        Me.HistoryLinePanel = New System.Windows.Forms.Panel()
        Me.HistoryTitleLabel = New System.Windows.Forms.Label()
        Me.HistoryDateLabel = New System.Windows.Forms.Label()
        Me.HistoryRichTextBox = New System.Windows.Forms.RichTextBox()
        Me.HistoryLinkLabel = New System.Windows.Forms.LinkLabel()
        Me.ChangesLinkLabel = New System.Windows.Forms.LinkLabel()
        Me.ChangesLabel = New System.Windows.Forms.Label()
        Me.HistoryNoteLabel = New System.Windows.Forms.Label()
        Me.Timer4 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer5 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer6 = New System.Windows.Forms.Timer(Me.components)
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.Timer7 = New System.Windows.Forms.Timer(Me.components)
        Me.StatusPanel.SuspendLayout()
        Me.TopPanel.SuspendLayout()
        CType(Me.IconPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImagePictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MenuPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MainContextMenu.SuspendLayout()
        Me.SideMenuPanel.SuspendLayout()
        Me.ProgressPanel.SuspendLayout()
        Me.OptionsPanel.SuspendLayout()
        CType(Me.PreviewPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.QualityPanel.SuspendLayout()
        Me.RangePanel.SuspendLayout()
        CType(Me.RangeNumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RangeNumericUpDown2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RangeNumericUpDown3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.durationHours, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.durationMinutes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.durationSeconds, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SavePanel.SuspendLayout()
        CType(Me.FolderPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SamplePanel.SuspendLayout()
        Me.ListPanel.SuspendLayout()
        Me.HistoryPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'InfoTextBox
        '
        Me.InfoTextBox.BackColor = System.Drawing.Color.FromArgb(CInt(DesignValues.InfoTextBoxBackR), CInt(DesignValues.InfoTextBoxBackG), CInt(DesignValues.InfoTextBoxBackB))
        Me.InfoTextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.InfoTextBox.Font = New System.Drawing.Font(DesignValues.InfoTextBoxFontName, DesignValues.InfoTextBoxFontSize, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(DesignValues.InfoTextBoxFontCharset))
        Me.InfoTextBox.ForeColor = System.Drawing.Color.OliveDrab
        Me.InfoTextBox.Location = New System.Drawing.Point(CInt(DesignValues.InfoTextBoxX), CInt(DesignValues.InfoTextBoxY))
        Me.InfoTextBox.Name = DesignValues.InfoTextBoxName
        Me.InfoTextBox.Size = New System.Drawing.Size(DesignValues.InfoTextBoxWidth, CInt(DesignValues.InfoTextBoxHeight))
        Me.InfoTextBox.TabIndex = 7
        Me.InfoTextBox.TabStop = False
        Me.InfoTextBox.Text = DesignValues.InfoTextBoxText
        '
        'StatusPanel
        '
        Me.StatusPanel.BackColor = System.Drawing.Color.FromArgb(CInt(DesignValues.StatusPanelBackR), CInt(DesignValues.StatusPanelBackG), CInt(DesignValues.StatusPanelBackB))
        Me.StatusPanel.Controls.Add(Me.StatusLinePanel)
        Me.StatusPanel.Controls.Add(Me.InfoTextBox)
        Me.StatusPanel.Controls.Add(Me.StatusLabel)
        Me.StatusPanel.Location = New System.Drawing.Point(0, CInt(DesignValues.StatusPanelY))
        Me.StatusPanel.Name = DesignValues.StatusPanelName
        Me.StatusPanel.Size = New System.Drawing.Size(DesignValues.StatusPanelWidth, CInt(DesignValues.StatusPanelHeight))
        Me.StatusPanel.TabIndex = 1
        '
        'StatusLinePanel
        '
        Me.StatusLinePanel.BackColor = System.Drawing.Color.White
        Me.StatusLinePanel.Location = New System.Drawing.Point(CInt(DesignValues.StatusLinePanelX), CInt(DesignValues.StatusLinePanelY))
        Me.StatusLinePanel.Name = DesignValues.StatusLinePanelName
        Me.StatusLinePanel.Size = New System.Drawing.Size(DesignValues.StatusLinePanelWidth, 1)
        Me.StatusLinePanel.TabIndex = 8
        '
        'StatusLabel
        '
        Me.StatusLabel.AutoSize = True
        Me.StatusLabel.BackColor = System.Drawing.Color.Transparent
        Me.StatusLabel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.StatusLabel.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.StatusLabel.Font = New System.Drawing.Font(DesignValues.StatusLabelFontName, DesignValues.StatusLabelFontSize, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(DesignValues.StatusLabelFontCharset))
        Me.StatusLabel.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.StatusLabel.Location = New System.Drawing.Point(DesignValues.StatusLabelX, CInt(DesignValues.StatusLabelY))
        Me.StatusLabel.Name = DesignValues.StatusLabelName
        Me.StatusLabel.Size = New System.Drawing.Size(CInt(DesignValues.StatusLabelWidth), CInt(DesignValues.StatusLabelHeight))
        Me.StatusLabel.TabIndex = 1
        Me.StatusLabel.Text = DesignValues.StatusLabelText
        '
        'ProgressLabel
        '
        Me.ProgressLabel.AutoSize = True
        Me.ProgressLabel.Font = New System.Drawing.Font(DesignValues.ProgressLabelFontName, DesignValues.ProgressLabelFontSize, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(DesignValues.ProgressLabelFontCharset))
        Me.ProgressLabel.Location = New System.Drawing.Point(CInt(DesignValues.ProgressLabelX), 6)
        Me.ProgressLabel.Name = DesignValues.ProgressLabelName
        Me.ProgressLabel.Size = New System.Drawing.Size(CInt(DesignValues.ProgressLabelWidth), CInt(DesignValues.ProgressLabelHeight))
        Me.ProgressLabel.TabIndex = CInt(DesignValues.ProgressLabelTabIndex)
        Me.ProgressLabel.Text = DesignValues.ProgressLabelText
        '
        'DownloadProgressBar
        '
        Me.DownloadProgressBar.Location = New System.Drawing.Point(CInt(DesignValues.DownloadProgressBarX), 6)
        Me.DownloadProgressBar.Name = DesignValues.DownloadProgressBarName
        Me.DownloadProgressBar.Size = New System.Drawing.Size(DesignValues.DownloadProgressBarWidth, CInt(DesignValues.DownloadProgressBarHeight))
        Me.DownloadProgressBar.TabIndex = CInt(DesignValues.DownloadProgressBarTabIndex)
        '
        'ActionButton
        '
        Me.ActionButton.Location = New System.Drawing.Point(DesignValues.ActionButtonX, 1)
        Me.ActionButton.Name = DesignValues.ActionButtonName
        Me.ActionButton.Size = New System.Drawing.Size(CInt(DesignValues.ActionButtonWidth), CInt(DesignValues.ActionButtonHeight))
        Me.ActionButton.TabIndex = CInt(DesignValues.ActionButtonTabIndex)
        Me.ActionButton.Text = DesignValues.ActionButtonText
        Me.ActionButton.UseVisualStyleBackColor = True
        '
        'TopPanel
        '
        Me.TopPanel.BackColor = System.Drawing.Color.FromArgb(CInt(DesignValues.TopPanelBackR), CInt(DesignValues.TopPanelBackG), CInt(DesignValues.TopPanelBackB))
        Me.TopPanel.Controls.Add(Me.TopLinkLabel)
        Me.TopPanel.Controls.Add(Me.IconPictureBox)
        Me.TopPanel.Controls.Add(Me.ImagePictureBox)
        Me.TopPanel.Controls.Add(Me.MenuPictureBox)
        Me.TopPanel.Controls.Add(Me.VersionLabel)
        Me.TopPanel.Controls.Add(Me.IdLabel)
        Me.TopPanel.Controls.Add(Me.TitleLabel)
        Me.TopPanel.Location = New System.Drawing.Point(0, 0)
        Me.TopPanel.Name = DesignValues.TopPanelName
        Me.TopPanel.Size = New System.Drawing.Size(DesignValues.TopPanelWidth, CInt(DesignValues.TopPanelHeight))
        Me.TopPanel.TabIndex = 8
        '
        'TopLinkLabel
        '
        Me.TopLinkLabel.ActiveLinkColor = System.Drawing.Color.White
        Me.TopLinkLabel.AutoSize = True
        Me.TopLinkLabel.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.TopLinkLabel.LinkColor = System.Drawing.Color.White
        Me.TopLinkLabel.Location = New System.Drawing.Point(DesignValues.TopLinkLabelX, CInt(DesignValues.TopLinkLabelY))
        Me.TopLinkLabel.Name = DesignValues.TopLinkLabelName
        Me.TopLinkLabel.Size = New System.Drawing.Size(DesignValues.TopLinkLabelWidth, CInt(DesignValues.TopLinkLabelHeight))
        Me.TopLinkLabel.TabIndex = 2
        Me.TopLinkLabel.TabStop = True
        Me.TopLinkLabel.Text = DesignValues.TopLinkLabelText
        Me.TopLinkLabel.VisitedLinkColor = System.Drawing.Color.White
        '
        'IconPictureBox
        '
        Me.IconPictureBox.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.IconPictureBox.Cursor = System.Windows.Forms.Cursors.Hand
        Me.IconPictureBox.ErrorImage = Nothing
        Me.IconPictureBox.Image = My.Resources.Resources.TopIcon
        Me.IconPictureBox.InitialImage = Nothing
        Me.IconPictureBox.Location = New System.Drawing.Point(DesignValues.IconPictureBoxX, 8)
        Me.IconPictureBox.Name = DesignValues.IconPictureBoxName
        Me.IconPictureBox.Size = New System.Drawing.Size(CInt(DesignValues.IconPictureBoxWidth), CInt(DesignValues.IconPictureBoxHeight))
        Me.IconPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.IconPictureBox.TabIndex = 0
        Me.IconPictureBox.TabStop = False
        '
        'ImagePictureBox
        '
        Me.ImagePictureBox.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ImagePictureBox.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ImagePictureBox.ErrorImage = Nothing
        Me.ImagePictureBox.Image = CType(resources.GetObject(DesignValues.ImagePictureBoxImageKey), System.Drawing.Image)
        Me.ImagePictureBox.InitialImage = Nothing
        Me.ImagePictureBox.Location = New System.Drawing.Point(DesignValues.ImagePictureBoxX, 6)
        Me.ImagePictureBox.Name = DesignValues.ImagePictureBoxName
        Me.ImagePictureBox.Size = New System.Drawing.Size(CInt(DesignValues.ImagePictureBoxWidth), CInt(DesignValues.ImagePictureBoxHeight))
        Me.ImagePictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.ImagePictureBox.TabIndex = 0
        Me.ImagePictureBox.TabStop = False
        '
        'MenuPictureBox
        '
        Me.MenuPictureBox.BackColor = System.Drawing.Color.FromArgb(CInt(DesignValues.MenuPictureBoxBackR), CInt(DesignValues.MenuPictureBoxBackG), CInt(DesignValues.MenuPictureBoxBackB))
        Me.MenuPictureBox.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.MenuPictureBox.ContextMenuStrip = Me.MainContextMenu
        Me.MenuPictureBox.Cursor = System.Windows.Forms.Cursors.Hand
        Me.MenuPictureBox.Image = My.Resources.Resources.MenuIcon
        Me.MenuPictureBox.Location = New System.Drawing.Point(CInt(DesignValues.MenuPictureBoxX), 6)
        Me.MenuPictureBox.Name = DesignValues.MenuPictureBoxName
        Me.MenuPictureBox.Size = New System.Drawing.Size(CInt(DesignValues.MenuPictureBoxWidth), CInt(DesignValues.MenuPictureBoxHeight))
        Me.MenuPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.MenuPictureBox.TabIndex = 0
        Me.MenuPictureBox.TabStop = False
        '
        'MainContextMenu
        '
        Me.MainContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InfoMenuItem, Me.UpdateMenuItem, Me.VersionMenuItem, Me.ContactMenuItem, Me.MenuSeparator, Me.ExitMenuItem})
        Me.MainContextMenu.Name = DesignValues.MainContextMenuName
        Me.MainContextMenu.ShowImageMargin = False
        Me.MainContextMenu.Size = New System.Drawing.Size(CInt(DesignValues.MainContextMenuWidth), CInt(DesignValues.MainContextMenuHeight))
        '
        'InfoMenuItem
        '
        Me.InfoMenuItem.Name = DesignValues.InfoMenuItemName
        Me.InfoMenuItem.Size = New System.Drawing.Size(CInt(DesignValues.InfoMenuItemWidth), CInt(DesignValues.InfoMenuItemHeight))
        Me.InfoMenuItem.Text = DesignValues.InfoMenuItemText
        '
        'UpdateMenuItem
        '
        Me.UpdateMenuItem.Name = DesignValues.UpdateMenuItemName
        Me.UpdateMenuItem.ShowShortcutKeys = False
        Me.UpdateMenuItem.Size = New System.Drawing.Size(CInt(DesignValues.UpdateMenuItemWidth), CInt(DesignValues.UpdateMenuItemHeight))
        Me.UpdateMenuItem.Text = DesignValues.UpdateMenuItemText
        Me.UpdateMenuItem.Visible = False
        '
        'VersionMenuItem
        '
        Me.VersionMenuItem.Name = DesignValues.VersionMenuItemName
        Me.VersionMenuItem.Size = New System.Drawing.Size(CInt(DesignValues.VersionMenuItemWidth), CInt(DesignValues.VersionMenuItemHeight))
        Me.VersionMenuItem.Text = DesignValues.VersionMenuItemText
        '
        'ContactMenuItem
        '
        Me.ContactMenuItem.Name = DesignValues.ContactMenuItemName
        Me.ContactMenuItem.Size = New System.Drawing.Size(CInt(DesignValues.ContactMenuItemWidth), CInt(DesignValues.ContactMenuItemHeight))
        Me.ContactMenuItem.Text = DesignValues.ContactMenuItemText
        '
        'MenuSeparator
        '
        Me.MenuSeparator.Name = DesignValues.MenuSeparatorName
        Me.MenuSeparator.Size = New System.Drawing.Size(CInt(DesignValues.MenuSeparatorWidth), 6)
        '
        'ExitMenuItem
        '
        Me.ExitMenuItem.Name = DesignValues.ExitMenuItemName
        Me.ExitMenuItem.Size = New System.Drawing.Size(CInt(DesignValues.ExitMenuItemWidth), CInt(DesignValues.ExitMenuItemHeight))
        Me.ExitMenuItem.Text = DesignValues.ExitMenuItemText
        '
        'VersionLabel
        '
        Me.VersionLabel.AutoSize = True
        Me.VersionLabel.BackColor = System.Drawing.Color.Transparent
        Me.VersionLabel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.VersionLabel.Font = New System.Drawing.Font(DesignValues.VersionLabelFontName, DesignValues.VersionLabelFontSize, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(DesignValues.VersionLabelFontCharset))
        Me.VersionLabel.ForeColor = System.Drawing.Color.DarkGray
        Me.VersionLabel.Location = New System.Drawing.Point(CInt(DesignValues.VersionLabelX), CInt(DesignValues.VersionLabelY))
        Me.VersionLabel.Name = DesignValues.VersionLabelName
        Me.VersionLabel.Size = New System.Drawing.Size(CInt(DesignValues.VersionLabelWidth), CInt(DesignValues.VersionLabelHeight))
        Me.VersionLabel.TabIndex = 1
        Me.VersionLabel.Text = DesignValues.VersionLabelText
        '
        'IdLabel
        '
        Me.IdLabel.AutoSize = True
        Me.IdLabel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.IdLabel.Font = New System.Drawing.Font(DesignValues.IdLabelFontName, DesignValues.IdLabelFontSize, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(DesignValues.IdLabelFontCharset))
        Me.IdLabel.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.IdLabel.Location = New System.Drawing.Point(DesignValues.IdLabelX, CInt(DesignValues.IdLabelY))
        Me.IdLabel.Name = DesignValues.IdLabelName
        Me.IdLabel.Size = New System.Drawing.Size(CInt(DesignValues.IdLabelWidth), CInt(DesignValues.IdLabelHeight))
        Me.IdLabel.TabIndex = 1
        Me.IdLabel.Text = DesignValues.IdLabelText
        Me.IdLabel.Visible = False
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.ContextMenuStrip = Me.MainContextMenu
        Me.TitleLabel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.TitleLabel.Font = New System.Drawing.Font(DesignValues.TitleLabelFontName, DesignValues.TitleLabelFontSize, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(DesignValues.TitleLabelFontCharset))
        Me.TitleLabel.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.TitleLabel.Location = New System.Drawing.Point(CInt(DesignValues.TitleLabelX), CInt(DesignValues.TitleLabelY))
        Me.TitleLabel.Name = DesignValues.TitleLabelName
        Me.TitleLabel.Size = New System.Drawing.Size(CInt(DesignValues.TitleLabelWidth), CInt(DesignValues.TitleLabelHeight))
        Me.TitleLabel.TabIndex = 1
        Me.TitleLabel.Text = DesignValues.TitleLabelText
        '
        'SideMenuPanel
        '
        Me.SideMenuPanel.BackColor = System.Drawing.Color.FromArgb(CInt(DesignValues.SideMenuPanelBackR), CInt(DesignValues.SideMenuPanelBackG), CInt(DesignValues.SideMenuPanelBackB))
        Me.SideMenuPanel.Controls.Add(Me.VideoLinkLabel)
        Me.SideMenuPanel.Controls.Add(Me.AudioLinkLabel)
        Me.SideMenuPanel.Controls.Add(Me.ShortsLinkLabel)
        Me.SideMenuPanel.Controls.Add(Me.SplitLinkLabel)
        Me.SideMenuPanel.Controls.Add(Me.SettingsLinkLabel)
        Me.SideMenuPanel.Controls.Add(Me.AccountLinkLabel)
        Me.SideMenuPanel.Controls.Add(Me.UpdateLinkLabel)
        Me.SideMenuPanel.Location = New System.Drawing.Point(0, CInt(DesignValues.SideMenuPanelY))
        Me.SideMenuPanel.Name = DesignValues.SideMenuPanelName
        Me.SideMenuPanel.Size = New System.Drawing.Size(CInt(DesignValues.SideMenuPanelWidth), DesignValues.SideMenuPanelHeight)
        Me.SideMenuPanel.TabIndex = CInt(DesignValues.SideMenuPanelTabIndex)
        '
        'VideoLinkLabel
        '
        Me.VideoLinkLabel.ActiveLinkColor = System.Drawing.Color.White
        Me.VideoLinkLabel.BackColor = System.Drawing.Color.Transparent
        Me.VideoLinkLabel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.VideoLinkLabel.DisabledLinkColor = System.Drawing.Color.Transparent
        Me.VideoLinkLabel.Font = New System.Drawing.Font(DesignValues.VideoLinkLabelFontName, DesignValues.VideoLinkLabelFontSize, System.Drawing.FontStyle.Bold)
        Me.VideoLinkLabel.ForeColor = System.Drawing.Color.DimGray
        Me.VideoLinkLabel.LinkArea = New System.Windows.Forms.LinkArea(0, CInt(DesignValues.VideoLinkLabelLinkLength))
        Me.VideoLinkLabel.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.VideoLinkLabel.LinkColor = System.Drawing.Color.White
        Me.VideoLinkLabel.Location = New System.Drawing.Point(5, DesignValues.VideoLinkLabelY)
        Me.VideoLinkLabel.Name = DesignValues.VideoLinkLabelName
        Me.VideoLinkLabel.Padding = New System.Windows.Forms.Padding(5, CInt(DesignValues.VideoLinkLabelPaddingTop), 0, 0)
        Me.VideoLinkLabel.Size = New System.Drawing.Size(CInt(DesignValues.VideoLinkLabelWidth), CInt(DesignValues.VideoLinkLabelHeight))
        Me.VideoLinkLabel.TabIndex = CInt(DesignValues.VideoLinkLabelTabIndex)
        Me.VideoLinkLabel.TabStop = True
        Me.VideoLinkLabel.Text = DesignValues.VideoLinkLabelText
        Me.VideoLinkLabel.UseCompatibleTextRendering = True
        Me.VideoLinkLabel.VisitedLinkColor = System.Drawing.Color.White
        '
        'AudioLinkLabel
        '
        Me.AudioLinkLabel.ActiveLinkColor = System.Drawing.Color.White
        Me.AudioLinkLabel.BackColor = System.Drawing.Color.Transparent
        Me.AudioLinkLabel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.AudioLinkLabel.DisabledLinkColor = System.Drawing.Color.Transparent
        Me.AudioLinkLabel.Font = New System.Drawing.Font(DesignValues.AudioLinkLabelFontName, DesignValues.AudioLinkLabelFontSize, System.Drawing.FontStyle.Bold)
        Me.AudioLinkLabel.ForeColor = System.Drawing.Color.DimGray
        Me.AudioLinkLabel.LinkArea = New System.Windows.Forms.LinkArea(0, CInt(DesignValues.AudioLinkLabelLinkLength))
        Me.AudioLinkLabel.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.AudioLinkLabel.LinkColor = System.Drawing.Color.White
        Me.AudioLinkLabel.Location = New System.Drawing.Point(5, DesignValues.AudioLinkLabelY)
        Me.AudioLinkLabel.Name = DesignValues.AudioLinkLabelName
        Me.AudioLinkLabel.Padding = New System.Windows.Forms.Padding(5, CInt(DesignValues.AudioLinkLabelPaddingTop), 0, 0)
        Me.AudioLinkLabel.Size = New System.Drawing.Size(CInt(DesignValues.AudioLinkLabelWidth), CInt(DesignValues.AudioLinkLabelHeight))
        Me.AudioLinkLabel.TabIndex = CInt(DesignValues.AudioLinkLabelTabIndex)
        Me.AudioLinkLabel.TabStop = True
        Me.AudioLinkLabel.Text = DesignValues.AudioLinkLabelText
        Me.AudioLinkLabel.UseCompatibleTextRendering = True
        Me.AudioLinkLabel.VisitedLinkColor = System.Drawing.Color.White
        '
        'ShortsLinkLabel
        '
        Me.ShortsLinkLabel.ActiveLinkColor = System.Drawing.Color.White
        Me.ShortsLinkLabel.BackColor = System.Drawing.Color.Transparent
        Me.ShortsLinkLabel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ShortsLinkLabel.DisabledLinkColor = System.Drawing.Color.Transparent
        Me.ShortsLinkLabel.Enabled = False
        Me.ShortsLinkLabel.Font = New System.Drawing.Font(DesignValues.ShortsLinkLabelFontName, DesignValues.ShortsLinkLabelFontSize, System.Drawing.FontStyle.Bold)
        Me.ShortsLinkLabel.ForeColor = System.Drawing.Color.DimGray
        Me.ShortsLinkLabel.LinkArea = New System.Windows.Forms.LinkArea(0, CInt(DesignValues.ShortsLinkLabelLinkLength))
        Me.ShortsLinkLabel.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.ShortsLinkLabel.LinkColor = System.Drawing.Color.White
        Me.ShortsLinkLabel.Location = New System.Drawing.Point(5, DesignValues.ShortsLinkLabelY)
        Me.ShortsLinkLabel.Name = DesignValues.ShortsLinkLabelName
        Me.ShortsLinkLabel.Padding = New System.Windows.Forms.Padding(5, CInt(DesignValues.ShortsLinkLabelPaddingTop), 0, 0)
        Me.ShortsLinkLabel.Size = New System.Drawing.Size(CInt(DesignValues.ShortsLinkLabelWidth), CInt(DesignValues.ShortsLinkLabelHeight))
        Me.ShortsLinkLabel.TabIndex = CInt(DesignValues.ShortsLinkLabelTabIndex)
        Me.ShortsLinkLabel.TabStop = True
        Me.ShortsLinkLabel.Text = DesignValues.ShortsLinkLabelText
        Me.ShortsLinkLabel.UseCompatibleTextRendering = True
        Me.ShortsLinkLabel.VisitedLinkColor = System.Drawing.Color.White
        '
        'SplitLinkLabel
        '
        Me.SplitLinkLabel.ActiveLinkColor = System.Drawing.Color.White
        Me.SplitLinkLabel.BackColor = System.Drawing.Color.Transparent
        Me.SplitLinkLabel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.SplitLinkLabel.Font = New System.Drawing.Font(DesignValues.SplitLinkLabelFontName, DesignValues.SplitLinkLabelFontSize, System.Drawing.FontStyle.Bold)
        Me.SplitLinkLabel.ForeColor = System.Drawing.Color.White
        Me.SplitLinkLabel.LinkArea = New System.Windows.Forms.LinkArea(0, CInt(DesignValues.SplitLinkLabelLinkLength))
        Me.SplitLinkLabel.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.SplitLinkLabel.LinkColor = System.Drawing.Color.White
        Me.SplitLinkLabel.Location = New System.Drawing.Point(5, CInt(DesignValues.SplitLinkLabelY))
        Me.SplitLinkLabel.Name = DesignValues.SplitLinkLabelName
        Me.SplitLinkLabel.Padding = New System.Windows.Forms.Padding(5, CInt(DesignValues.SplitLinkLabelPaddingTop), 0, 0)
        Me.SplitLinkLabel.Size = New System.Drawing.Size(CInt(DesignValues.SplitLinkLabelWidth), CInt(DesignValues.SplitLinkLabelHeight))
        Me.SplitLinkLabel.TabIndex = CInt(DesignValues.SplitLinkLabelTabIndex)
        Me.SplitLinkLabel.TabStop = True
        Me.SplitLinkLabel.Text = DesignValues.SplitLinkLabelText
        Me.SplitLinkLabel.UseCompatibleTextRendering = True
        Me.SplitLinkLabel.VisitedLinkColor = System.Drawing.Color.White
        '
        'SettingsLinkLabel
        '
        Me.SettingsLinkLabel.ActiveLinkColor = System.Drawing.Color.White
        Me.SettingsLinkLabel.BackColor = System.Drawing.Color.Transparent
        Me.SettingsLinkLabel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.SettingsLinkLabel.Font = New System.Drawing.Font(DesignValues.SettingsLinkLabelFontName, DesignValues.SettingsLinkLabelFontSize, System.Drawing.FontStyle.Bold)
        Me.SettingsLinkLabel.ForeColor = System.Drawing.Color.White
        Me.SettingsLinkLabel.LinkArea = New System.Windows.Forms.LinkArea(0, CInt(DesignValues.SettingsLinkLabelLinkLength))
        Me.SettingsLinkLabel.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.SettingsLinkLabel.LinkColor = System.Drawing.Color.White
        Me.SettingsLinkLabel.Location = New System.Drawing.Point(5, CInt(DesignValues.SettingsLinkLabelY))
        Me.SettingsLinkLabel.Name = DesignValues.SettingsLinkLabelName
        Me.SettingsLinkLabel.Padding = New System.Windows.Forms.Padding(5, CInt(DesignValues.SettingsLinkLabelPaddingTop), 0, 0)
        Me.SettingsLinkLabel.Size = New System.Drawing.Size(CInt(DesignValues.SettingsLinkLabelWidth), CInt(DesignValues.SettingsLinkLabelHeight))
        Me.SettingsLinkLabel.TabIndex = CInt(DesignValues.SettingsLinkLabelTabIndex)
        Me.SettingsLinkLabel.TabStop = True
        Me.SettingsLinkLabel.Text = DesignValues.SettingsLinkLabelText
        Me.SettingsLinkLabel.UseCompatibleTextRendering = True
        Me.SettingsLinkLabel.VisitedLinkColor = System.Drawing.Color.White
        '
        'AccountLinkLabel
        '
        Me.AccountLinkLabel.ActiveLinkColor = System.Drawing.Color.White
        Me.AccountLinkLabel.BackColor = System.Drawing.Color.Transparent
        Me.AccountLinkLabel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.AccountLinkLabel.Font = New System.Drawing.Font(DesignValues.AccountLinkLabelFontName, DesignValues.AccountLinkLabelFontSize, System.Drawing.FontStyle.Bold)
        Me.AccountLinkLabel.ForeColor = System.Drawing.Color.White
        Me.AccountLinkLabel.LinkArea = New System.Windows.Forms.LinkArea(0, CInt(DesignValues.AccountLinkLabelLinkLength))
        Me.AccountLinkLabel.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.AccountLinkLabel.LinkColor = System.Drawing.Color.White
        Me.AccountLinkLabel.Location = New System.Drawing.Point(5, CInt(DesignValues.AccountLinkLabelY))
        Me.AccountLinkLabel.Name = DesignValues.AccountLinkLabelName
        Me.AccountLinkLabel.Padding = New System.Windows.Forms.Padding(5, CInt(DesignValues.AccountLinkLabelPaddingTop), 0, 0)
        Me.AccountLinkLabel.Size = New System.Drawing.Size(CInt(DesignValues.AccountLinkLabelWidth), CInt(DesignValues.AccountLinkLabelHeight))
        Me.AccountLinkLabel.TabIndex = CInt(DesignValues.AccountLinkLabelTabIndex)
        Me.AccountLinkLabel.TabStop = True
        Me.AccountLinkLabel.Text = DesignValues.AccountLinkLabelText
        Me.AccountLinkLabel.UseCompatibleTextRendering = True
        Me.AccountLinkLabel.VisitedLinkColor = System.Drawing.Color.White
        '
        'UpdateLinkLabel
        '
        Me.UpdateLinkLabel.ActiveLinkColor = System.Drawing.Color.White
        Me.UpdateLinkLabel.BackColor = System.Drawing.Color.Transparent
        Me.UpdateLinkLabel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.UpdateLinkLabel.DisabledLinkColor = System.Drawing.Color.Transparent
        Me.UpdateLinkLabel.Font = New System.Drawing.Font(DesignValues.UpdateLinkLabelFontName, DesignValues.UpdateLinkLabelFontSize, System.Drawing.FontStyle.Bold)
        Me.UpdateLinkLabel.ForeColor = System.Drawing.Color.DimGray
        Me.UpdateLinkLabel.LinkArea = New System.Windows.Forms.LinkArea(0, CInt(DesignValues.UpdateLinkLabelLinkLength))
        Me.UpdateLinkLabel.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.UpdateLinkLabel.LinkColor = System.Drawing.Color.DeepSkyBlue
        Me.UpdateLinkLabel.Location = New System.Drawing.Point(5, DesignValues.UpdateLinkLabelY)
        Me.UpdateLinkLabel.Name = DesignValues.UpdateLinkLabelName
        Me.UpdateLinkLabel.Padding = New System.Windows.Forms.Padding(5, CInt(DesignValues.UpdateLinkLabelPaddingTop), 0, 0)
        Me.UpdateLinkLabel.Size = New System.Drawing.Size(CInt(DesignValues.UpdateLinkLabelWidth), CInt(DesignValues.UpdateLinkLabelHeight))
        Me.UpdateLinkLabel.TabIndex = CInt(DesignValues.UpdateLinkLabelTabIndex)
        Me.UpdateLinkLabel.TabStop = True
        Me.UpdateLinkLabel.Text = DesignValues.UpdateLinkLabelText
        Me.ToolTip1.SetToolTip(Me.UpdateLinkLabel, DesignValues.UpdateLinkLabelToolTip)
        Me.UpdateLinkLabel.UseCompatibleTextRendering = True
        Me.UpdateLinkLabel.VisitedLinkColor = System.Drawing.Color.White
        '
        'ProgressPanel
        '
        Me.ProgressPanel.Controls.Add(Me.DownloadProgressBar)
        Me.ProgressPanel.Controls.Add(Me.ActionButton)
        Me.ProgressPanel.Controls.Add(Me.ProgressLabel)
        Me.ProgressPanel.Location = New System.Drawing.Point(0, DesignValues.ProgressPanelY)
        Me.ProgressPanel.Name = DesignValues.ProgressPanelName
        Me.ProgressPanel.Size = New System.Drawing.Size(DesignValues.ProgressPanelWidth, CInt(DesignValues.ProgressPanelHeight))
        Me.ProgressPanel.TabIndex = CInt(DesignValues.ProgressPanelTabIndex)
        '
        'OptionsPanel
        '
        Me.OptionsPanel.BackColor = System.Drawing.Color.White
        Me.OptionsPanel.Controls.Add(Me.ProgressPanel)
        Me.OptionsPanel.Controls.Add(Me.PreviewPictureBox)
        Me.OptionsPanel.Controls.Add(Me.QualityPanel)
        Me.OptionsPanel.Controls.Add(Me.SavePanel)
        Me.OptionsPanel.Location = New System.Drawing.Point(CInt(DesignValues.OptionsPanelX), CInt(DesignValues.OptionsPanelY))
        Me.OptionsPanel.Name = DesignValues.OptionsPanelName
        Me.OptionsPanel.Size = New System.Drawing.Size(DesignValues.OptionsPanelWidth, DesignValues.OptionsPanelHeight)
        Me.OptionsPanel.TabIndex = CInt(DesignValues.OptionsPanelTabIndex)
        Me.OptionsPanel.Visible = False
        '
        'PreviewPictureBox
        '
        Me.PreviewPictureBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PreviewPictureBox.ErrorImage = Nothing
        Me.PreviewPictureBox.InitialImage = Nothing
        Me.PreviewPictureBox.Location = New System.Drawing.Point(6, CInt(DesignValues.PreviewPictureBoxY))
        Me.PreviewPictureBox.MaximumSize = New System.Drawing.Size(DesignValues.PreviewPictureBoxMaxWidth, DesignValues.PreviewPictureBoxMaxHeight)
        Me.PreviewPictureBox.MinimumSize = New System.Drawing.Size(DesignValues.PreviewPictureBoxMinWidth, CInt(DesignValues.PreviewPictureBoxMinHeight))
        Me.PreviewPictureBox.Name = DesignValues.PreviewPictureBoxName
        Me.PreviewPictureBox.Size = New System.Drawing.Size(DesignValues.PreviewPictureBoxWidth, CInt(DesignValues.PreviewPictureBoxHeight))
        Me.PreviewPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PreviewPictureBox.TabIndex = CInt(DesignValues.PreviewPictureBoxTabIndex)
        Me.PreviewPictureBox.TabStop = False
        '
        'QualityPanel
        '
        Me.QualityPanel.BackColor = System.Drawing.Color.Transparent
        Me.QualityPanel.Controls.Add(Me.NoticeLabel)
        Me.QualityPanel.Controls.Add(Me.RangePanel)
        Me.QualityPanel.Controls.Add(Me.QualityComboBox)
        Me.QualityPanel.Controls.Add(Me.ResolutionLabel)
        Me.QualityPanel.Controls.Add(Me.OptionTitleLabel1)
        Me.QualityPanel.Controls.Add(Me.ViewCountLabel)
        Me.QualityPanel.Controls.Add(Me.CategoryLabel)
        Me.QualityPanel.Controls.Add(Me.OptionTitleLabel2)
        Me.QualityPanel.Location = New System.Drawing.Point(6, CInt(DesignValues.QualityPanelY))
        Me.QualityPanel.Name = DesignValues.QualityPanelName
        Me.QualityPanel.Size = New System.Drawing.Size(DesignValues.QualityPanelWidth, CInt(DesignValues.QualityPanelHeight))
        Me.QualityPanel.TabIndex = CInt(DesignValues.QualityPanelTabIndex)
        '
        'NoticeLabel
        '
        Me.NoticeLabel.AutoSize = True
        Me.NoticeLabel.ForeColor = System.Drawing.Color.SteelBlue
        Me.NoticeLabel.Location = New System.Drawing.Point(7, CInt(DesignValues.NoticeLabelY))
        Me.NoticeLabel.Name = DesignValues.NoticeLabelName
        Me.NoticeLabel.Size = New System.Drawing.Size(DesignValues.NoticeLabelWidth, CInt(DesignValues.NoticeLabelHeight))
        Me.NoticeLabel.TabIndex = CInt(DesignValues.NoticeLabelTabIndex)
        Me.NoticeLabel.Text = DesignValues.NoticeLabelText
        Me.NoticeLabel.Visible = False
        '
        'RangePanel
        '
        Me.RangePanel.Controls.Add(Me.RangeNumericUpDown1)
        Me.RangePanel.Controls.Add(Me.RangeNumericUpDown2)
        Me.RangePanel.Controls.Add(Me.RangeNumericUpDown3)
        Me.RangePanel.Controls.Add(Me.durationHours)
        Me.RangePanel.Controls.Add(Me.durationMinutes)
        Me.RangePanel.Controls.Add(Me.durationSeconds)
        Me.RangePanel.Controls.Add(Me.RangeLabel)
        Me.RangePanel.Controls.Add(Me.RangeTitleLabel)
        Me.RangePanel.Location = New System.Drawing.Point(3, CInt(DesignValues.RangePanelY))
        Me.RangePanel.Name = DesignValues.RangePanelName
        Me.RangePanel.Size = New System.Drawing.Size(DesignValues.RangePanelWidth, CInt(DesignValues.RangePanelHeight))
        Me.RangePanel.TabIndex = CInt(DesignValues.RangePanelTabIndex)
        Me.RangePanel.Visible = False
        '
        'RangeNumericUpDown1
        '
        Me.RangeNumericUpDown1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.RangeNumericUpDown1.Location = New System.Drawing.Point(DesignValues.RangeNumericUpDown1X, 3)
        Me.RangeNumericUpDown1.Maximum = New Decimal(New Integer() {DesignValues.RangeNumericUpDown1Maximum, 0, 0, 0})
        Me.RangeNumericUpDown1.Name = DesignValues.RangeNumericUpDown1Name
        Me.RangeNumericUpDown1.Size = New System.Drawing.Size(CInt(DesignValues.RangeNumericUpDown1Width), CInt(DesignValues.RangeNumericUpDown1Height))
        Me.RangeNumericUpDown1.TabIndex = CInt(DesignValues.RangeNumericUpDown1TabIndex)
        '
        'RangeNumericUpDown2
        '
        Me.RangeNumericUpDown2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.RangeNumericUpDown2.Location = New System.Drawing.Point(DesignValues.RangeNumericUpDown2X, 3)
        Me.RangeNumericUpDown2.Maximum = New Decimal(New Integer() {DesignValues.RangeNumericUpDown2Maximum, 0, 0, 0})
        Me.RangeNumericUpDown2.Name = DesignValues.RangeNumericUpDown2Name
        Me.RangeNumericUpDown2.Size = New System.Drawing.Size(CInt(DesignValues.RangeNumericUpDown2Width), CInt(DesignValues.RangeNumericUpDown2Height))
        Me.RangeNumericUpDown2.TabIndex = CInt(DesignValues.RangeNumericUpDown2TabIndex)
        '
        'RangeNumericUpDown3
        '
        Me.RangeNumericUpDown3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.RangeNumericUpDown3.Location = New System.Drawing.Point(CInt(DesignValues.RangeNumericUpDown3X), 3)
        Me.RangeNumericUpDown3.Maximum = New Decimal(New Integer() {DesignValues.RangeNumericUpDown3Maximum, 0, 0, 0})
        Me.RangeNumericUpDown3.Name = DesignValues.RangeNumericUpDown3Name
        Me.RangeNumericUpDown3.Size = New System.Drawing.Size(CInt(DesignValues.RangeNumericUpDown3Width), CInt(DesignValues.RangeNumericUpDown3Height))
        Me.RangeNumericUpDown3.TabIndex = CInt(DesignValues.RangeNumericUpDown3TabIndex)
        '
        'RangeNumericUpDown4
        '
        Me.durationHours.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.durationHours.Location = New System.Drawing.Point(DesignValues.RangeNumericUpDown4X, 3)
        Me.durationHours.Maximum = New Decimal(New Integer() {DesignValues.RangeNumericUpDown4Maximum, 0, 0, 0})
        Me.durationHours.Name = DesignValues.RangeNumericUpDown4Name
        Me.durationHours.Size = New System.Drawing.Size(CInt(DesignValues.RangeNumericUpDown4Width), CInt(DesignValues.RangeNumericUpDown4Height))
        Me.durationHours.TabIndex = CInt(DesignValues.RangeNumericUpDown4TabIndex)
        '
        'RangeNumericUpDown5
        '
        Me.durationMinutes.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.durationMinutes.Location = New System.Drawing.Point(CInt(DesignValues.RangeNumericUpDown5X), 3)
        Me.durationMinutes.Maximum = New Decimal(New Integer() {DesignValues.RangeNumericUpDown5Maximum, 0, 0, 0})
        Me.durationMinutes.Name = DesignValues.RangeNumericUpDown5Name
        Me.durationMinutes.Size = New System.Drawing.Size(CInt(DesignValues.RangeNumericUpDown5Width), CInt(DesignValues.RangeNumericUpDown5Height))
        Me.durationMinutes.TabIndex = CInt(DesignValues.RangeNumericUpDown5TabIndex)
        '
        'RangeNumericUpDown6
        '
        Me.durationSeconds.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.durationSeconds.Location = New System.Drawing.Point(CInt(DesignValues.RangeNumericUpDown6X), 3)
        Me.durationSeconds.Maximum = New Decimal(New Integer() {DesignValues.RangeNumericUpDown6Maximum, 0, 0, 0})
        Me.durationSeconds.Name = DesignValues.RangeNumericUpDown6Name
        Me.durationSeconds.Size = New System.Drawing.Size(CInt(DesignValues.RangeNumericUpDown6Width), CInt(DesignValues.RangeNumericUpDown6Height))
        Me.durationSeconds.TabIndex = CInt(DesignValues.RangeNumericUpDown6TabIndex)
        '
        'RangeLabel
        '
        Me.RangeLabel.AutoSize = True
        Me.RangeLabel.Font = New System.Drawing.Font(DesignValues.RangeLabelFontName, DesignValues.RangeLabelFontSize, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(DesignValues.RangeLabelFontCharset))
        Me.RangeLabel.Location = New System.Drawing.Point(DesignValues.RangeLabelX, 5)
        Me.RangeLabel.Name = DesignValues.RangeLabelName
        Me.RangeLabel.Size = New System.Drawing.Size(CInt(DesignValues.RangeLabelWidth), CInt(DesignValues.RangeLabelHeight))
        Me.RangeLabel.TabIndex = CInt(DesignValues.RangeLabelTabIndex)
        Me.RangeLabel.Text = DesignValues.RangeLabelText
        '
        'RangeTitleLabel
        '
        Me.RangeTitleLabel.AutoSize = True
        Me.RangeTitleLabel.Font = New System.Drawing.Font(DesignValues.RangeTitleLabelFontName, DesignValues.RangeTitleLabelFontSize, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(DesignValues.RangeTitleLabelFontCharset))
        Me.RangeTitleLabel.Location = New System.Drawing.Point(0, 5)
        Me.RangeTitleLabel.Name = DesignValues.RangeTitleLabelName
        Me.RangeTitleLabel.Size = New System.Drawing.Size(CInt(DesignValues.RangeTitleLabelWidth), CInt(DesignValues.RangeTitleLabelHeight))
        Me.RangeTitleLabel.TabIndex = CInt(DesignValues.RangeTitleLabelTabIndex)
        Me.RangeTitleLabel.Text = DesignValues.RangeTitleLabelText
        '
        'QualityComboBox
        '
        Me.QualityComboBox.FormattingEnabled = True
        Me.QualityComboBox.Items.AddRange(New Object() {DesignValues.QualityComboBoxItem1, DesignValues.QualityComboBoxItem2, DesignValues.QualityComboBoxItem3})
        Me.QualityComboBox.Location = New System.Drawing.Point(DesignValues.QualityComboBoxX, CInt(DesignValues.QualityComboBoxY))
        Me.QualityComboBox.Name = DesignValues.QualityComboBoxName
        Me.QualityComboBox.Size = New System.Drawing.Size(DesignValues.QualityComboBoxWidth, CInt(DesignValues.QualityComboBoxHeight))
        Me.QualityComboBox.TabIndex = CInt(DesignValues.QualityComboBoxTabIndex)
        Me.QualityComboBox.Text = DesignValues.QualityComboBoxText
        '
        'OptionLabel1
        '
        Me.ResolutionLabel.AutoSize = True
        Me.ResolutionLabel.Font = New System.Drawing.Font(DesignValues.OptionLabel1FontName, DesignValues.OptionLabel1FontSize, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(DesignValues.OptionLabel1FontCharset))
        Me.ResolutionLabel.Location = New System.Drawing.Point(3, CInt(DesignValues.OptionLabel1Y))
        Me.ResolutionLabel.Name = DesignValues.OptionLabel1Name
        Me.ResolutionLabel.Size = New System.Drawing.Size(CInt(DesignValues.OptionLabel1Width), CInt(DesignValues.OptionLabel1Height))
        Me.ResolutionLabel.TabIndex = CInt(DesignValues.OptionLabel1TabIndex)
        Me.ResolutionLabel.Text = DesignValues.OptionLabel1Text
        Me.ResolutionLabel.TextAlign = CType(CInt(DesignValues.OptionLabel1TextAlign), System.Drawing.ContentAlignment)
        Me.ToolTip1.SetToolTip(Me.ResolutionLabel, DesignValues.OptionLabel1ToolTip)
        '
        'OptionTitleLabel1
        '
        Me.OptionTitleLabel1.AutoSize = True
        Me.OptionTitleLabel1.Font = New System.Drawing.Font(DesignValues.OptionTitleLabel1FontName, DesignValues.OptionTitleLabel1FontSize, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(DesignValues.OptionTitleLabel1FontCharset))
        Me.OptionTitleLabel1.Location = New System.Drawing.Point(4, CInt(DesignValues.OptionTitleLabel1Y))
        Me.OptionTitleLabel1.Name = DesignValues.OptionTitleLabel1Name
        Me.OptionTitleLabel1.Size = New System.Drawing.Size(CInt(DesignValues.OptionTitleLabel1Width), CInt(DesignValues.OptionTitleLabel1Height))
        Me.OptionTitleLabel1.TabIndex = CInt(DesignValues.OptionTitleLabel1TabIndex)
        Me.OptionTitleLabel1.Text = DesignValues.OptionTitleLabel1Text
        '
        'OptionLabel2
        '
        Me.ViewCountLabel.AutoSize = True
        Me.ViewCountLabel.Location = New System.Drawing.Point(CInt(DesignValues.OptionLabel2X), CInt(DesignValues.OptionLabel2Y))
        Me.ViewCountLabel.Name = DesignValues.OptionLabel2Name
        Me.ViewCountLabel.Size = New System.Drawing.Size(CInt(DesignValues.OptionLabel2Width), CInt(DesignValues.OptionLabel2Height))
        Me.ViewCountLabel.TabIndex = CInt(DesignValues.OptionLabel2TabIndex)
        Me.ViewCountLabel.Text = DesignValues.OptionLabel2Text
        '
        'OptionLabel3
        '
        Me.CategoryLabel.AutoSize = True
        Me.CategoryLabel.Font = New System.Drawing.Font(DesignValues.OptionLabel3FontName, DesignValues.OptionLabel3FontSize, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(DesignValues.OptionLabel3FontCharset))
        Me.CategoryLabel.Location = New System.Drawing.Point(CInt(DesignValues.OptionLabel3X), CInt(DesignValues.OptionLabel3Y))
        Me.CategoryLabel.Name = DesignValues.OptionLabel3Name
        Me.CategoryLabel.Size = New System.Drawing.Size(CInt(DesignValues.OptionLabel3Width), CInt(DesignValues.OptionLabel3Height))
        Me.CategoryLabel.TabIndex = CInt(DesignValues.OptionLabel3TabIndex)
        Me.CategoryLabel.Text = DesignValues.OptionLabel3Text
        '
        'OptionTitleLabel2
        '
        Me.OptionTitleLabel2.AutoSize = True
        Me.OptionTitleLabel2.Font = New System.Drawing.Font(DesignValues.OptionTitleLabel2FontName, DesignValues.OptionTitleLabel2FontSize, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(DesignValues.OptionTitleLabel2FontCharset))
        Me.OptionTitleLabel2.Location = New System.Drawing.Point(3, CInt(DesignValues.OptionTitleLabel2Y))
        Me.OptionTitleLabel2.Name = DesignValues.OptionTitleLabel2Name
        Me.OptionTitleLabel2.Size = New System.Drawing.Size(CInt(DesignValues.OptionTitleLabel2Width), CInt(DesignValues.OptionTitleLabel2Height))
        Me.OptionTitleLabel2.TabIndex = CInt(DesignValues.OptionTitleLabel2TabIndex)
        Me.OptionTitleLabel2.Text = DesignValues.OptionTitleLabel2Text
        '
        'SavePanel
        '
        Me.SavePanel.BackColor = System.Drawing.Color.Transparent
        Me.SavePanel.Controls.Add(Me.SaveCheckBox)
        Me.SavePanel.Controls.Add(Me.SaveLinkLabel)
        Me.SavePanel.Controls.Add(Me.OpenFolderLinkLabel)
        Me.SavePanel.Controls.Add(Me.FolderPictureBox)
        Me.SavePanel.Controls.Add(Me.ContentTitleLabel)
        Me.SavePanel.Controls.Add(Me.SaveTitleLabel1)
        Me.SavePanel.Controls.Add(Me.SaveLabel2)
        Me.SavePanel.Controls.Add(Me.SaveTitleLabel2)
        Me.SavePanel.Location = New System.Drawing.Point(DesignValues.SavePanelX, 0)
        Me.SavePanel.Name = DesignValues.SavePanelName
        Me.SavePanel.Size = New System.Drawing.Size(DesignValues.SavePanelWidth, DesignValues.SavePanelHeight)
        Me.SavePanel.TabIndex = CInt(DesignValues.SavePanelTabIndex)
        '
        'SaveCheckBox
        '
        Me.SaveCheckBox.AutoSize = True
        Me.SaveCheckBox.Location = New System.Drawing.Point(CInt(DesignValues.SaveCheckBoxX), CInt(DesignValues.SaveCheckBoxY))
        Me.SaveCheckBox.Name = DesignValues.SaveCheckBoxName
        Me.SaveCheckBox.Size = New System.Drawing.Size(CInt(DesignValues.SaveCheckBoxWidth), CInt(DesignValues.SaveCheckBoxHeight))
        Me.SaveCheckBox.TabIndex = CInt(DesignValues.SaveCheckBoxTabIndex)
        Me.SaveCheckBox.Text = DesignValues.SaveCheckBoxText
        Me.SaveCheckBox.UseVisualStyleBackColor = True
        Me.SaveCheckBox.Visible = False
        '
        'SaveLinkLabel
        '
        Me.SaveLinkLabel.AutoSize = True
        Me.SaveLinkLabel.Location = New System.Drawing.Point(CInt(DesignValues.SaveLinkLabelX), CInt(DesignValues.SaveLinkLabelY))
        Me.SaveLinkLabel.Name = DesignValues.SaveLinkLabelName
        Me.SaveLinkLabel.Size = New System.Drawing.Size(CInt(DesignValues.SaveLinkLabelWidth), CInt(DesignValues.SaveLinkLabelHeight))
        Me.SaveLinkLabel.TabIndex = CInt(DesignValues.SaveLinkLabelTabIndex)
        Me.SaveLinkLabel.TabStop = True
        Me.SaveLinkLabel.Text = DesignValues.SaveLinkLabelText
        Me.SaveLinkLabel.Visible = False
        '
        'OpenFolderLinkLabel
        '
        Me.OpenFolderLinkLabel.ActiveLinkColor = System.Drawing.Color.LightGray
        Me.OpenFolderLinkLabel.AutoSize = True
        Me.OpenFolderLinkLabel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.OpenFolderLinkLabel.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.OpenFolderLinkLabel.LinkColor = System.Drawing.Color.Black
        Me.OpenFolderLinkLabel.Location = New System.Drawing.Point(CInt(DesignValues.OpenFolderLinkLabelX), CInt(DesignValues.OpenFolderLinkLabelY))
        Me.OpenFolderLinkLabel.Name = DesignValues.OpenFolderLinkLabelName
        Me.OpenFolderLinkLabel.Size = New System.Drawing.Size(CInt(DesignValues.OpenFolderLinkLabelWidth), CInt(DesignValues.OpenFolderLinkLabelHeight))
        Me.OpenFolderLinkLabel.TabIndex = CInt(DesignValues.OpenFolderLinkLabelTabIndex)
        Me.OpenFolderLinkLabel.TabStop = True
        Me.OpenFolderLinkLabel.Text = DesignValues.OpenFolderLinkLabelText
        Me.OpenFolderLinkLabel.VisitedLinkColor = System.Drawing.Color.Gray
        '
        'FolderPictureBox
        '
        Me.FolderPictureBox.BackColor = System.Drawing.Color.WhiteSmoke
        Me.FolderPictureBox.Cursor = System.Windows.Forms.Cursors.Hand
        Me.FolderPictureBox.ErrorImage = Nothing
        Me.FolderPictureBox.Image = My.Resources.Resources.FolderIcon
        Me.FolderPictureBox.InitialImage = Nothing
        Me.FolderPictureBox.Location = New System.Drawing.Point(CInt(DesignValues.FolderPictureBoxX), CInt(DesignValues.FolderPictureBoxY))
        Me.FolderPictureBox.Name = DesignValues.FolderPictureBoxName
        Me.FolderPictureBox.Size = New System.Drawing.Size(CInt(DesignValues.FolderPictureBoxWidth), CInt(DesignValues.FolderPictureBoxHeight))
        Me.FolderPictureBox.TabIndex = CInt(DesignValues.FolderPictureBoxTabIndex)
        Me.FolderPictureBox.TabStop = False
        '
        'SaveLabel1
        '
        Me.ContentTitleLabel.AutoSize = True
        Me.ContentTitleLabel.Font = New System.Drawing.Font(DesignValues.SaveLabel1FontName, DesignValues.SaveLabel1FontSize, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(DesignValues.SaveLabel1FontCharset))
        Me.ContentTitleLabel.Location = New System.Drawing.Point(CInt(DesignValues.SaveLabel1X), CInt(DesignValues.SaveLabel1Y))
        Me.ContentTitleLabel.Name = DesignValues.SaveLabel1Name
        Me.ContentTitleLabel.Size = New System.Drawing.Size(CInt(DesignValues.SaveLabel1Width), CInt(DesignValues.SaveLabel1Height))
        Me.ContentTitleLabel.TabIndex = CInt(DesignValues.SaveLabel1TabIndex)
        Me.ContentTitleLabel.Text = DesignValues.SaveLabel1Text
        '
        'SaveTitleLabel1
        '
        Me.SaveTitleLabel1.AutoSize = True
        Me.SaveTitleLabel1.Font = New System.Drawing.Font(DesignValues.SaveTitleLabel1FontName, DesignValues.SaveTitleLabel1FontSize, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(DesignValues.SaveTitleLabel1FontCharset))
        Me.SaveTitleLabel1.Location = New System.Drawing.Point(CInt(DesignValues.SaveTitleLabel1X), CInt(DesignValues.SaveTitleLabel1Y))
        Me.SaveTitleLabel1.Name = DesignValues.SaveTitleLabel1Name
        Me.SaveTitleLabel1.Size = New System.Drawing.Size(CInt(DesignValues.SaveTitleLabel1Width), CInt(DesignValues.SaveTitleLabel1Height))
        Me.SaveTitleLabel1.TabIndex = CInt(DesignValues.SaveTitleLabel1TabIndex)
        Me.SaveTitleLabel1.Text = DesignValues.SaveTitleLabel1Text
        '
        'SaveLabel2
        '
        Me.SaveLabel2.AutoSize = True
        Me.SaveLabel2.Font = New System.Drawing.Font(DesignValues.SaveLabel2FontName, DesignValues.SaveLabel2FontSize, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(DesignValues.SaveLabel2FontCharset))
        Me.SaveLabel2.Location = New System.Drawing.Point(CInt(DesignValues.SaveLabel2X), CInt(DesignValues.SaveLabel2Y))
        Me.SaveLabel2.Name = DesignValues.SaveLabel2Name
        Me.SaveLabel2.Size = New System.Drawing.Size(CInt(DesignValues.SaveLabel2Width), CInt(DesignValues.SaveLabel2Height))
        Me.SaveLabel2.TabIndex = CInt(DesignValues.SaveLabel2TabIndex)
        Me.SaveLabel2.Text = DesignValues.SaveLabel2Text
        '
        'SaveTitleLabel2
        '
        Me.SaveTitleLabel2.AutoSize = True
        Me.SaveTitleLabel2.Font = New System.Drawing.Font(DesignValues.SaveTitleLabel2FontName, DesignValues.SaveTitleLabel2FontSize, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(DesignValues.SaveTitleLabel2FontCharset))
        Me.SaveTitleLabel2.Location = New System.Drawing.Point(CInt(DesignValues.SaveTitleLabel2X), CInt(DesignValues.SaveTitleLabel2Y))
        Me.SaveTitleLabel2.Name = DesignValues.SaveTitleLabel2Name
        Me.SaveTitleLabel2.Size = New System.Drawing.Size(CInt(DesignValues.SaveTitleLabel2Width), CInt(DesignValues.SaveTitleLabel2Height))
        Me.SaveTitleLabel2.TabIndex = CInt(DesignValues.SaveTitleLabel2TabIndex)
        Me.SaveTitleLabel2.Text = DesignValues.SaveTitleLabel2Text
        '
        'Timer1
        '
        Me.DownloadTimer.Interval = DesignValues.Timer1Interval
        '
        'Timer2
        '
        Me.ElapsedTimer.Interval = DesignValues.Timer2Interval
        '
        'SamplePanel
        '
        Me.SamplePanel.AutoScroll = True
        Me.SamplePanel.BackColor = System.Drawing.Color.Transparent
        Me.SamplePanel.Controls.Add(Me.SampleCheckBox)
        Me.SamplePanel.Location = New System.Drawing.Point(CInt(DesignValues.SamplePanelX), CInt(DesignValues.SamplePanelY))
        Me.SamplePanel.Name = DesignValues.SamplePanelName
        Me.SamplePanel.Size = New System.Drawing.Size(DesignValues.SamplePanelWidth, DesignValues.SamplePanelHeight)
        Me.SamplePanel.TabIndex = CInt(DesignValues.SamplePanelTabIndex)
        Me.SamplePanel.Visible = False
        '
        'SampleCheckBox
        '
        Me.SampleCheckBox.AutoSize = True
        Me.SampleCheckBox.ForeColor = System.Drawing.Color.Black
        Me.SampleCheckBox.Location = New System.Drawing.Point(DesignValues.SampleCheckBoxX, 3)
        Me.SampleCheckBox.Name = DesignValues.SampleCheckBoxName
        Me.SampleCheckBox.Size = New System.Drawing.Size(DesignValues.SampleCheckBoxWidth, CInt(DesignValues.SampleCheckBoxHeight))
        Me.SampleCheckBox.TabIndex = CInt(DesignValues.SampleCheckBoxTabIndex)
        Me.SampleCheckBox.Text = DesignValues.SampleCheckBoxText
        Me.SampleCheckBox.UseVisualStyleBackColor = True
        '
        'ToolTip1
        '
        Me.ToolTip1.ShowAlways = True
        '
        'ListPanel
        '
        Me.ListPanel.AutoScroll = True
        Me.ListPanel.BackColor = System.Drawing.Color.Transparent
        Me.ListPanel.Controls.Add(Me.ItemListView)
        Me.ListPanel.Location = New System.Drawing.Point(DesignValues.ListPanelX, DesignValues.ListPanelY)
        Me.ListPanel.Name = DesignValues.ListPanelName
        Me.ListPanel.Size = New System.Drawing.Size(DesignValues.ListPanelWidth, DesignValues.ListPanelHeight)
        Me.ListPanel.TabIndex = CInt(DesignValues.ListPanelTabIndex)
        Me.ListPanel.Visible = False
        '
        'ItemListView
        '
        Me.ItemListView.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.ItemListView.AllowDrop = True
        Me.ItemListView.BackColor = System.Drawing.Color.White
        Me.ItemListView.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ItemListView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ItemListView.LabelEdit = True
        Me.ItemListView.LargeImageList = Me.ItemImageList
        Me.ItemListView.Location = New System.Drawing.Point(0, 0)
        Me.ItemListView.Name = DesignValues.ItemListViewName
        Me.ItemListView.ShowItemToolTips = True
        Me.ItemListView.Size = New System.Drawing.Size(DesignValues.ItemListViewWidth, DesignValues.ItemListViewHeight)
        Me.ItemListView.TabIndex = 0
        Me.ItemListView.TileSize = New System.Drawing.Size(DesignValues.ItemListViewTileWidth, DesignValues.ItemListViewTileHeight)
        Me.ItemListView.UseCompatibleStateImageBehavior = False
        '
        'ItemImageList
        '
        Me.ItemImageList.ColorDepth = CType(CInt(DesignValues.ItemImageListColorDepth), System.Windows.Forms.ColorDepth)
        Me.ItemImageList.ImageSize = New System.Drawing.Size(CInt(DesignValues.ItemImageListImageWidth), CInt(DesignValues.ItemImageListImageHeight))
        Me.ItemImageList.TransparentColor = System.Drawing.Color.Transparent
        '
        'Timer3
        '
        Me.Timer3.Enabled = True
        '
        'HistoryPanel
        '
        Me.HistoryPanel.AutoScroll = True
        Me.HistoryPanel.BackColor = System.Drawing.Color.Transparent
        Me.HistoryPanel.Controls.Add(Me.HistoryLinePanel)
        Me.HistoryPanel.Controls.Add(Me.HistoryTitleLabel)
        Me.HistoryPanel.Controls.Add(Me.HistoryDateLabel)
        Me.HistoryPanel.Controls.Add(Me.HistoryRichTextBox)
        Me.HistoryPanel.Controls.Add(Me.HistoryLinkLabel)
        Me.HistoryPanel.Controls.Add(Me.ChangesLinkLabel)
        Me.HistoryPanel.Controls.Add(Me.ChangesLabel)
        Me.HistoryPanel.Controls.Add(Me.HistoryNoteLabel)
        Me.HistoryPanel.Location = New System.Drawing.Point(DesignValues.HistoryPanelX, CInt(DesignValues.HistoryPanelY))
        Me.HistoryPanel.Name = DesignValues.HistoryPanelName
        Me.HistoryPanel.Size = New System.Drawing.Size(DesignValues.HistoryPanelWidth, DesignValues.HistoryPanelHeight)
        Me.HistoryPanel.TabIndex = CInt(DesignValues.HistoryPanelTabIndex)
        '
        'HistoryLinePanel
        '
        Me.HistoryLinePanel.BackColor = System.Drawing.Color.LightCyan
        Me.HistoryLinePanel.Location = New System.Drawing.Point(1, CInt(DesignValues.HistoryLinePanelY))
        Me.HistoryLinePanel.Name = DesignValues.HistoryLinePanelName
        Me.HistoryLinePanel.Size = New System.Drawing.Size(CInt(DesignValues.HistoryLinePanelWidth), DesignValues.HistoryLinePanelHeight)
        Me.HistoryLinePanel.TabIndex = 5
        '
        'HistoryTitleLabel
        '
        Me.HistoryTitleLabel.AutoSize = True
        Me.HistoryTitleLabel.Font = New System.Drawing.Font(DesignValues.HistoryTitleLabelFontName, DesignValues.HistoryTitleLabelFontSize, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(DesignValues.HistoryTitleLabelFontCharset))
        Me.HistoryTitleLabel.Location = New System.Drawing.Point(CInt(DesignValues.HistoryTitleLabelX), CInt(DesignValues.HistoryTitleLabelY))
        Me.HistoryTitleLabel.Name = DesignValues.HistoryTitleLabelName
        Me.HistoryTitleLabel.Size = New System.Drawing.Size(DesignValues.HistoryTitleLabelWidth, CInt(DesignValues.HistoryTitleLabelHeight))
        Me.HistoryTitleLabel.TabIndex = 4
        Me.HistoryTitleLabel.Text = DesignValues.HistoryTitleLabelText
        '
        'HistoryDateLabel
        '
        Me.HistoryDateLabel.AutoSize = True
        Me.HistoryDateLabel.Font = New System.Drawing.Font(DesignValues.HistoryDateLabelFontName, DesignValues.HistoryDateLabelFontSize, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(DesignValues.HistoryDateLabelFontCharset))
        Me.HistoryDateLabel.Location = New System.Drawing.Point(CInt(DesignValues.HistoryDateLabelX), CInt(DesignValues.HistoryDateLabelY))
        Me.HistoryDateLabel.Name = DesignValues.HistoryDateLabelName
        Me.HistoryDateLabel.Size = New System.Drawing.Size(DesignValues.HistoryDateLabelWidth, CInt(DesignValues.HistoryDateLabelHeight))
        Me.HistoryDateLabel.TabIndex = 4
        Me.HistoryDateLabel.Text = DesignValues.HistoryDateLabelText
        '
        'HistoryRichTextBox
        '
        Me.HistoryRichTextBox.BackColor = System.Drawing.Color.LightCyan
        Me.HistoryRichTextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.HistoryRichTextBox.Font = New System.Drawing.Font(DesignValues.HistoryRichTextBoxFontName, DesignValues.HistoryRichTextBoxFontSize, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(DesignValues.HistoryRichTextBoxFontCharset))
        Me.HistoryRichTextBox.ForeColor = System.Drawing.Color.Black
        Me.HistoryRichTextBox.Location = New System.Drawing.Point(CInt(DesignValues.HistoryRichTextBoxX), CInt(DesignValues.HistoryRichTextBoxY))
        Me.HistoryRichTextBox.Name = DesignValues.HistoryRichTextBoxName
        Me.HistoryRichTextBox.ReadOnly = True
        Me.HistoryRichTextBox.Size = New System.Drawing.Size(DesignValues.HistoryRichTextBoxWidth, DesignValues.HistoryRichTextBoxHeight)
        Me.HistoryRichTextBox.TabIndex = 3
        Me.HistoryRichTextBox.TabStop = False
        Me.HistoryRichTextBox.Text = DesignValues.HistoryRichTextBoxText
        '
        'HistoryLinkLabel
        '
        Me.HistoryLinkLabel.ActiveLinkColor = System.Drawing.Color.White
        Me.HistoryLinkLabel.AutoSize = True
        Me.HistoryLinkLabel.LinkBehavior = System.Windows.Forms.LinkBehavior.AlwaysUnderline
        Me.HistoryLinkLabel.LinkColor = System.Drawing.Color.Blue
        Me.HistoryLinkLabel.Location = New System.Drawing.Point(DesignValues.HistoryLinkLabelX, CInt(DesignValues.HistoryLinkLabelY))
        Me.HistoryLinkLabel.Name = DesignValues.HistoryLinkLabelName
        Me.HistoryLinkLabel.Size = New System.Drawing.Size(CInt(DesignValues.HistoryLinkLabelWidth), CInt(DesignValues.HistoryLinkLabelHeight))
        Me.HistoryLinkLabel.TabIndex = 2
        Me.HistoryLinkLabel.TabStop = True
        Me.HistoryLinkLabel.Text = DesignValues.HistoryLinkLabelText
        Me.HistoryLinkLabel.VisitedLinkColor = System.Drawing.Color.White
        '
        'ChangesLinkLabel
        '
        Me.ChangesLinkLabel.AutoSize = True
        Me.ChangesLinkLabel.Location = New System.Drawing.Point(CInt(DesignValues.ChangesLinkLabelX), CInt(DesignValues.ChangesLinkLabelY))
        Me.ChangesLinkLabel.Name = DesignValues.ChangesLinkLabelName
        Me.ChangesLinkLabel.Size = New System.Drawing.Size(CInt(DesignValues.ChangesLinkLabelWidth), CInt(DesignValues.ChangesLinkLabelHeight))
        Me.ChangesLinkLabel.TabIndex = 1
        Me.ChangesLinkLabel.TabStop = True
        Me.ChangesLinkLabel.Text = DesignValues.ChangesLinkLabelText
        '
        'ChangesLabel
        '
        Me.ChangesLabel.AutoSize = True
        Me.ChangesLabel.Location = New System.Drawing.Point(CInt(DesignValues.ChangesLabelX), CInt(DesignValues.ChangesLabelY))
        Me.ChangesLabel.Name = DesignValues.ChangesLabelName
        Me.ChangesLabel.Size = New System.Drawing.Size(CInt(DesignValues.ChangesLabelWidth), CInt(DesignValues.ChangesLabelHeight))
        Me.ChangesLabel.TabIndex = 0
        Me.ChangesLabel.Text = DesignValues.ChangesLabelText
        '
        'HistoryNoteLabel
        '
        Me.HistoryNoteLabel.AutoSize = True
        Me.HistoryNoteLabel.Font = New System.Drawing.Font(DesignValues.HistoryNoteLabelFontName, DesignValues.HistoryNoteLabelFontSize, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(DesignValues.HistoryNoteLabelFontCharset))
        Me.HistoryNoteLabel.ForeColor = System.Drawing.Color.FromArgb(0, 0, DesignValues.HistoryNoteLabelForeB)
        Me.HistoryNoteLabel.Location = New System.Drawing.Point(CInt(DesignValues.HistoryNoteLabelX), CInt(DesignValues.HistoryNoteLabelY))
        Me.HistoryNoteLabel.Name = DesignValues.HistoryNoteLabelName
        Me.HistoryNoteLabel.Size = New System.Drawing.Size(DesignValues.HistoryNoteLabelWidth, CInt(DesignValues.HistoryNoteLabelHeight))
        Me.HistoryNoteLabel.TabIndex = 2
        Me.HistoryNoteLabel.Text = DesignValues.HistoryNoteLabelText
        Me.HistoryNoteLabel.Visible = False
        '
        'Timer4
        '
        Me.Timer4.Enabled = True
        Me.Timer4.Interval = DesignValues.Timer4Interval
        '
        'Timer7
        '
        Me.Timer7.Enabled = True
        Me.Timer7.Interval = DesignValues.Timer7Interval
        '
        'front
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.ClientSize = New System.Drawing.Size(DesignValues.FormClientWidth, DesignValues.FormClientHeight)
        Me.Controls.Add(Me.OptionsPanel)
        Me.Controls.Add(Me.HistoryPanel)
        Me.Controls.Add(Me.ListPanel)
        Me.Controls.Add(Me.SideMenuPanel)
        Me.Controls.Add(Me.TopPanel)
        Me.Controls.Add(Me.StatusPanel)
        Me.Controls.Add(Me.SamplePanel)
        Me.Icon = CType(resources.GetObject(DesignValues.FormIconKey), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(DesignValues.FormMinWidth, DesignValues.FormMinHeight)
        Me.Name = DesignValues.FormName
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = DesignValues.FormText
        Me.StatusPanel.ResumeLayout(False)
        Me.StatusPanel.PerformLayout()
        Me.TopPanel.ResumeLayout(False)
        Me.TopPanel.PerformLayout()
        CType(Me.IconPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImagePictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MenuPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MainContextMenu.ResumeLayout(False)
        Me.SideMenuPanel.ResumeLayout(False)
        Me.ProgressPanel.ResumeLayout(False)
        Me.ProgressPanel.PerformLayout()
        Me.OptionsPanel.ResumeLayout(False)
        CType(Me.PreviewPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.QualityPanel.ResumeLayout(False)
        Me.QualityPanel.PerformLayout()
        Me.RangePanel.ResumeLayout(False)
        Me.RangePanel.PerformLayout()
        CType(Me.RangeNumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RangeNumericUpDown2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RangeNumericUpDown3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.durationHours, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.durationMinutes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.durationSeconds, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SavePanel.ResumeLayout(False)
        Me.SavePanel.PerformLayout()
        CType(Me.FolderPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SamplePanel.ResumeLayout(False)
        Me.SamplePanel.PerformLayout()
        Me.ListPanel.ResumeLayout(False)
        Me.HistoryPanel.ResumeLayout(False)
        Me.HistoryPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
