<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Sett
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

    '참고: 다음 프로시저는 Windows Form 디자이너에 필요합니다.
    '수정하려면 Windows Form 디자이너를 사용하십시오.  
    '코드 편집기를 사용하여 수정하지 마십시오.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.FolderBrowser = New System.Windows.Forms.FolderBrowserDialog()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.FolderText = New System.Windows.Forms.TextBox()
        Me.FolderButton = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Combores = New System.Windows.Forms.ComboBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.Amergdel = New System.Windows.Forms.CheckBox()
        Me.VCompress = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.TsNo = New System.Windows.Forms.CheckBox()
        Me.ResolutionComboBox = New System.Windows.Forms.ComboBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.FFmpeg_fullLog = New System.Windows.Forms.CheckBox()
        Me.FFmpeg_segments = New System.Windows.Forms.CheckBox()
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.logsave = New System.Windows.Forms.CheckBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.dlog = New System.Windows.Forms.CheckBox()
        Me.slog = New System.Windows.Forms.CheckBox()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.uinotify = New System.Windows.Forms.CheckBox()
        Me.UiNetwork = New System.Windows.Forms.CheckBox()
        Me.uimsg = New System.Windows.Forms.CheckBox()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.uisrchtxt = New System.Windows.Forms.CheckBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.HighlightDownchk = New System.Windows.Forms.CheckBox()
        Me.uidownli = New System.Windows.Forms.CheckBox()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.darkmode_CheckBox = New System.Windows.Forms.CheckBox()
        Me.Chzzk_M4V_SET0 = New System.Windows.Forms.CheckBox()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.Twitch_proxy_secure = New System.Windows.Forms.CheckBox()
        Me.Twitch_proxy = New System.Windows.Forms.TextBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.Twitch_proxy_live = New System.Windows.Forms.CheckBox()
        Me.Chzzk_M4V_SET = New System.Windows.Forms.CheckBox()
        Me.chzzkServer = New System.Windows.Forms.CheckBox()
        Me.GroupBox12 = New System.Windows.Forms.GroupBox()
        Me.SelectWebbrowser = New System.Windows.Forms.ComboBox()
        Me.FFmpegNew = New System.Windows.Forms.Button()
        Me.TwitchChapter = New System.Windows.Forms.CheckBox()
        Me.UseOldModule = New System.Windows.Forms.CheckBox()
        Me.FFcheck = New System.ComponentModel.BackgroundWorker()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox12.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Font = New System.Drawing.Font("맑은 고딕", 10.125!)
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.Padding = New System.Drawing.Point(8, 3)
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(659, 391)
        Me.TabControl1.TabIndex = 5
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Controls.Add(Me.GroupBox3)
        Me.TabPage1.Controls.Add(Me.GroupBox5)
        Me.TabPage1.Controls.Add(Me.GroupBox2)
        Me.TabPage1.Location = New System.Drawing.Point(4, 29)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(651, 358)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "기본설정"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.FolderText)
        Me.GroupBox1.Controls.Add(Me.FolderButton)
        Me.GroupBox1.Font = New System.Drawing.Font("맑은 고딕", 9.75!)
        Me.GroupBox1.Location = New System.Drawing.Point(4, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(255, 58)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "다운로드 폴더"
        '
        'FolderText
        '
        Me.FolderText.Font = New System.Drawing.Font("Consolas", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FolderText.Location = New System.Drawing.Point(7, 20)
        Me.FolderText.Name = "FolderText"
        Me.FolderText.Size = New System.Drawing.Size(160, 27)
        Me.FolderText.TabIndex = 4
        '
        'FolderButton
        '
        Me.FolderButton.Font = New System.Drawing.Font("맑은 고딕", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FolderButton.Location = New System.Drawing.Point(171, 20)
        Me.FolderButton.Name = "FolderButton"
        Me.FolderButton.Size = New System.Drawing.Size(78, 28)
        Me.FolderButton.TabIndex = 3
        Me.FolderButton.Text = "변경"
        Me.FolderButton.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Combores)
        Me.GroupBox3.Font = New System.Drawing.Font("맑은 고딕", 9.75!)
        Me.GroupBox3.Location = New System.Drawing.Point(264, 6)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(174, 58)
        Me.GroupBox3.TabIndex = 5
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "TS파일 저장 관리"
        '
        'Combores
        '
        Me.Combores.Font = New System.Drawing.Font("맑은 고딕", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Combores.FormattingEnabled = True
        Me.Combores.Items.AddRange(New Object() {"동영상 파일 만들기 성공 시 삭제", "동영상 파일 만들기 시도 후 삭제", "삭제하지 않음", "TS 파일로만 저장"})
        Me.Combores.Location = New System.Drawing.Point(7, 20)
        Me.Combores.Name = "Combores"
        Me.Combores.Size = New System.Drawing.Size(160, 23)
        Me.Combores.TabIndex = 1
        Me.Combores.Text = "동영상 파일 만들기 성공 시 삭제"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Amergdel)
        Me.GroupBox5.Controls.Add(Me.VCompress)
        Me.GroupBox5.Font = New System.Drawing.Font("맑은 고딕", 9.75!)
        Me.GroupBox5.Location = New System.Drawing.Point(4, 63)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(255, 58)
        Me.GroupBox5.TabIndex = 6
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "동영상 파일 압축여부"
        '
        'Amergdel
        '
        Me.Amergdel.AutoSize = True
        Me.Amergdel.Checked = True
        Me.Amergdel.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Amergdel.Location = New System.Drawing.Point(7, 22)
        Me.Amergdel.Name = "Amergdel"
        Me.Amergdel.Size = New System.Drawing.Size(122, 18)
        Me.Amergdel.TabIndex = 0
        Me.Amergdel.Text = "자동 병합(베타)"
        Me.Amergdel.UseVisualStyleBackColor = True
        '
        'VCompress
        '
        Me.VCompress.AutoSize = True
        Me.VCompress.Checked = True
        Me.VCompress.CheckState = System.Windows.Forms.CheckState.Checked
        Me.VCompress.Location = New System.Drawing.Point(135, 22)
        Me.VCompress.Name = "VCompress"
        Me.VCompress.Size = New System.Drawing.Size(113, 18)
        Me.VCompress.TabIndex = 0
        Me.VCompress.Text = "TS 파일 압축 여부"
        Me.VCompress.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.TsNo)
        Me.GroupBox2.Controls.Add(Me.ResolutionComboBox)
        Me.GroupBox2.Font = New System.Drawing.Font("맑은 고딕", 9.75!)
        Me.GroupBox2.Location = New System.Drawing.Point(264, 63)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(174, 58)
        Me.GroupBox2.TabIndex = 7
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "다운로드 화질"
        '
        'TsNo
        '
        Me.TsNo.AutoSize = True
        Me.TsNo.BackColor = System.Drawing.Color.White
        Me.TsNo.Location = New System.Drawing.Point(80, 0)
        Me.TsNo.Name = "TsNo"
        Me.TsNo.Size = New System.Drawing.Size(92, 18)
        Me.TsNo.TabIndex = 3
        Me.TsNo.Text = "파일 동시 열기"
        Me.TsNo.UseVisualStyleBackColor = False
        '
        'ts
        '
        Me.ResolutionComboBox.Font = New System.Drawing.Font("맑은 고딕", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ResolutionComboBox.FormattingEnabled = True
        Me.ResolutionComboBox.Items.AddRange(New Object() {"자동", "720p60", "720p", "624p", "540p", "360p"})
        Me.ResolutionComboBox.Location = New System.Drawing.Point(7, 20)
        Me.ResolutionComboBox.Name = "ts"
        Me.ResolutionComboBox.Size = New System.Drawing.Size(160, 23)
        Me.ResolutionComboBox.TabIndex = 2
        Me.ResolutionComboBox.Text = "자동"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.GroupBox9)
        Me.TabPage2.Controls.Add(Me.LinkLabel2)
        Me.TabPage2.Controls.Add(Me.LinkLabel1)
        Me.TabPage2.Controls.Add(Me.logsave)
        Me.TabPage2.Controls.Add(Me.Button2)
        Me.TabPage2.Controls.Add(Me.Button1)
        Me.TabPage2.Controls.Add(Me.dlog)
        Me.TabPage2.Controls.Add(Me.slog)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(651, 365)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "폴더/로그/기타"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.FFmpeg_fullLog)
        Me.GroupBox9.Controls.Add(Me.FFmpeg_segments)
        Me.GroupBox9.Location = New System.Drawing.Point(6, 127)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(632, 107)
        Me.GroupBox9.TabIndex = 7
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "FFmpeg 설정"
        '
        'FFmpeg_fullLog
        '
        Me.FFmpeg_fullLog.AutoSize = True
        Me.FFmpeg_fullLog.Font = New System.Drawing.Font("맑은 고딕", 9.75!)
        Me.FFmpeg_fullLog.Location = New System.Drawing.Point(8, 51)
        Me.FFmpeg_fullLog.Name = "FFmpeg_fullLog"
        Me.FFmpeg_fullLog.Size = New System.Drawing.Size(199, 18)
        Me.FFmpeg_fullLog.TabIndex = 6
        Me.FFmpeg_fullLog.Text = "포맷, 라이브러리 상세정보 출력"
        Me.FFmpeg_fullLog.UseVisualStyleBackColor = True
        '
        'FFmpeg_segments
        '
        Me.FFmpeg_segments.AutoSize = True
        Me.FFmpeg_segments.Font = New System.Drawing.Font("맑은 고딕", 9.75!)
        Me.FFmpeg_segments.Location = New System.Drawing.Point(8, 22)
        Me.FFmpeg_segments.Name = "FFmpeg_segments"
        Me.FFmpeg_segments.Size = New System.Drawing.Size(160, 18)
        Me.FFmpeg_segments.TabIndex = 6
        Me.FFmpeg_segments.Text = "분할 파일로 생성/멀티뷰"
        Me.FFmpeg_segments.UseVisualStyleBackColor = True
        '
        'LinkLabel2
        '
        Me.LinkLabel2.AutoSize = True
        Me.LinkLabel2.LinkArea = New System.Windows.Forms.LinkArea(0, 8)
        Me.LinkLabel2.Location = New System.Drawing.Point(23, 80)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(242, 14)
        Me.LinkLabel2.TabIndex = 5
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Text = "로그 폴더 열기"
        Me.LinkLabel2.UseCompatibleTextRendering = True
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.LinkArea = New System.Windows.Forms.LinkArea(0, 4)
        Me.LinkLabel1.Location = New System.Drawing.Point(23, 55)
        Me.LinkLabel1.Margin = New System.Windows.Forms.Padding(0)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(252, 14)
        Me.LinkLabel1.TabIndex = 4
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "오류 발생 시 실행 폴더 열기"
        Me.LinkLabel1.UseCompatibleTextRendering = True
        '
        'logsave
        '
        Me.logsave.AutoSize = True
        Me.logsave.Checked = True
        Me.logsave.CheckState = System.Windows.Forms.CheckState.Checked
        Me.logsave.Enabled = False
        Me.logsave.Font = New System.Drawing.Font("맑은 고딕", 9.75!)
        Me.logsave.Location = New System.Drawing.Point(333, 55)
        Me.logsave.Name = "logsave"
        Me.logsave.Size = New System.Drawing.Size(131, 18)
        Me.logsave.TabIndex = 3
        Me.logsave.Text = "시작 시 로그 정리"
        Me.logsave.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Font = New System.Drawing.Font("맑은 고딕", 10.0!)
        Me.Button2.Location = New System.Drawing.Point(168, 321)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(137, 30)
        Me.Button2.TabIndex = 2
        Me.Button2.Text = "직접 시청 기록 삭제"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("맑은 고딕", 10.0!)
        Me.Button1.Location = New System.Drawing.Point(11, 321)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(136, 30)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "시스템 설정 리셋"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'dlog
        '
        Me.dlog.AutoSize = True
        Me.dlog.Font = New System.Drawing.Font("맑은 고딕", 9.75!)
        Me.dlog.Location = New System.Drawing.Point(333, 20)
        Me.dlog.Name = "dlog"
        Me.dlog.Size = New System.Drawing.Size(166, 18)
        Me.dlog.TabIndex = 0
        Me.dlog.Text = "에러 발생 시 로그 내보내기"
        Me.dlog.UseVisualStyleBackColor = True
        '
        'slog
        '
        Me.slog.AutoSize = True
        Me.slog.Font = New System.Drawing.Font("맑은 고딕", 9.75!)
        Me.slog.Location = New System.Drawing.Point(23, 20)
        Me.slog.Name = "slog"
        Me.slog.Size = New System.Drawing.Size(127, 18)
        Me.slog.TabIndex = 0
        Me.slog.Text = "프로세스 로그 저장"
        Me.slog.UseVisualStyleBackColor = True
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.GroupBox6)
        Me.TabPage3.Controls.Add(Me.GroupBox7)
        Me.TabPage3.Controls.Add(Me.GroupBox4)
        Me.TabPage3.Location = New System.Drawing.Point(4, 179)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(651, 365)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "UI설정"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.uinotify)
        Me.GroupBox6.Controls.Add(Me.UiNetwork)
        Me.GroupBox6.Controls.Add(Me.uimsg)
        Me.GroupBox6.Font = New System.Drawing.Font("맑은 고딕", 9.75!)
        Me.GroupBox6.Location = New System.Drawing.Point(332, 73)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(307, 284)
        Me.GroupBox6.TabIndex = 0
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "기타"
        '
        'uinotify
        '
        Me.uinotify.AutoSize = True
        Me.uinotify.Location = New System.Drawing.Point(36, 60)
        Me.uinotify.Name = "uinotify"
        Me.uinotify.Size = New System.Drawing.Size(190, 18)
        Me.uinotify.TabIndex = 0
        Me.uinotify.Text = "하단부 세부 로그 메세지 표시"
        Me.uinotify.UseVisualStyleBackColor = True
        '
        'UiNetwork
        '
        Me.UiNetwork.AutoSize = True
        Me.UiNetwork.Location = New System.Drawing.Point(36, 97)
        Me.UiNetwork.Name = "UiNetwork"
        Me.UiNetwork.Size = New System.Drawing.Size(294, 18)
        Me.UiNetwork.TabIndex = 0
        Me.UiNetwork.Text = "http:// 및 https://로 시작하는 주소 탐지 활성화"
        Me.UiNetwork.UseVisualStyleBackColor = True
        '
        'uimsg
        '
        Me.uimsg.AutoSize = True
        Me.uimsg.Location = New System.Drawing.Point(36, 134)
        Me.uimsg.Name = "uimsg"
        Me.uimsg.Size = New System.Drawing.Size(177, 18)
        Me.uimsg.TabIndex = 0
        Me.uimsg.Text = "다운로드 목록 삭제시 알림창"
        Me.uimsg.UseVisualStyleBackColor = True
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.uisrchtxt)
        Me.GroupBox7.Font = New System.Drawing.Font("맑은 고딕", 9.75!)
        Me.GroupBox7.Location = New System.Drawing.Point(11, 7)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(628, 60)
        Me.GroupBox7.TabIndex = 0
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "유틸"
        '
        'uisrchtxt
        '
        Me.uisrchtxt.AutoSize = True
        Me.uisrchtxt.Location = New System.Drawing.Point(340, 23)
        Me.uisrchtxt.Name = "uisrchtxt"
        Me.uisrchtxt.Size = New System.Drawing.Size(277, 18)
        Me.uisrchtxt.TabIndex = 0
        Me.uisrchtxt.Text = "목록 필터는 주요단어로(단어 매칭 방식) 탐색"
        Me.uisrchtxt.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.HighlightDownchk)
        Me.GroupBox4.Controls.Add(Me.uidownli)
        Me.GroupBox4.Font = New System.Drawing.Font("맑은 고딕", 9.75!)
        Me.GroupBox4.Location = New System.Drawing.Point(11, 73)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(315, 284)
        Me.GroupBox4.TabIndex = 0
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "다운로드"
        '
        'HighlightDownchk
        '
        Me.HighlightDownchk.AutoSize = True
        Me.HighlightDownchk.Location = New System.Drawing.Point(46, 47)
        Me.HighlightDownchk.Name = "HighlightDownchk"
        Me.HighlightDownchk.Size = New System.Drawing.Size(162, 17)
        Me.HighlightDownchk.TabIndex = 1
        Me.HighlightDownchk.Text = "다운로드된 항목 강조"
        Me.HighlightDownchk.UseVisualStyleBackColor = True
        '
        'uidownli
        '
        Me.uidownli.AutoSize = True
        Me.uidownli.Location = New System.Drawing.Point(46, 22)
        Me.uidownli.Name = "uidownli"
        Me.uidownli.Size = New System.Drawing.Size(179, 18)
        Me.uidownli.TabIndex = 0
        Me.uidownli.Text = "다운로드 완료된 항목 표시"
        Me.uidownli.UseVisualStyleBackColor = True
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.darkmode_CheckBox)
        Me.TabPage4.Controls.Add(Me.Chzzk_M4V_SET0)
        Me.TabPage4.Controls.Add(Me.GroupBox8)
        Me.TabPage4.Controls.Add(Me.Chzzk_M4V_SET)
        Me.TabPage4.Controls.Add(Me.chzzkServer)
        Me.TabPage4.Controls.Add(Me.GroupBox12)
        Me.TabPage4.Controls.Add(Me.FFmpegNew)
        Me.TabPage4.Controls.Add(Me.TwitchChapter)
        Me.TabPage4.Controls.Add(Me.UseOldModule)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(651, 365)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "다운로드 사이트 설정"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'darkmode_CheckBox
        '
        Me.darkmode_CheckBox.AutoSize = True
        Me.darkmode_CheckBox.Location = New System.Drawing.Point(14, 140)
        Me.darkmode_CheckBox.Name = "darkmode_CheckBox"
        Me.darkmode_CheckBox.Size = New System.Drawing.Size(168, 18)
        Me.darkmode_CheckBox.TabIndex = 8
        Me.darkmode_CheckBox.Text = "전체 테마 다크 모드 적용"
        Me.darkmode_CheckBox.UseVisualStyleBackColor = True
        '
        'Chzzk_M4V_SET0
        '
        Me.Chzzk_M4V_SET0.AutoSize = True
        Me.Chzzk_M4V_SET0.Location = New System.Drawing.Point(14, 244)
        Me.Chzzk_M4V_SET0.Name = "Chzzk_M4V_SET0"
        Me.Chzzk_M4V_SET0.Size = New System.Drawing.Size(124, 18)
        Me.Chzzk_M4V_SET0.TabIndex = 7
        Me.Chzzk_M4V_SET0.Text = "치지직 M4V 우선 적용"
        Me.Chzzk_M4V_SET0.UseVisualStyleBackColor = True
        Me.Chzzk_M4V_SET0.Visible = False
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.Twitch_proxy_secure)
        Me.GroupBox8.Controls.Add(Me.Twitch_proxy)
        Me.GroupBox8.Controls.Add(Me.CheckBox1)
        Me.GroupBox8.Controls.Add(Me.Twitch_proxy_live)
        Me.GroupBox8.Font = New System.Drawing.Font("맑은 고딕", 10.5!)
        Me.GroupBox8.Location = New System.Drawing.Point(7, 17)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(634, 110)
        Me.GroupBox8.TabIndex = 4
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "트위치 설정"
        '
        'Twitch_proxy_secure
        '
        Me.Twitch_proxy_secure.AutoSize = True
        Me.Twitch_proxy_secure.BackColor = System.Drawing.Color.White
        Me.Twitch_proxy_secure.Location = New System.Drawing.Point(280, 76)
        Me.Twitch_proxy_secure.Name = "Twitch_proxy_secure"
        Me.Twitch_proxy_secure.Size = New System.Drawing.Size(255, 18)
        Me.Twitch_proxy_secure.TabIndex = 0
        Me.Twitch_proxy_secure.Text = "실패 시 트위치 프록시 사용(라이브 영상만)"
        Me.Twitch_proxy_secure.UseVisualStyleBackColor = False
        Me.Twitch_proxy_secure.Visible = False
        '
        'Twitch_proxy
        '
        Me.Twitch_proxy.Location = New System.Drawing.Point(8, 71)
        Me.Twitch_proxy.Name = "Twitch_proxy"
        Me.Twitch_proxy.Size = New System.Drawing.Size(161, 27)
        Me.Twitch_proxy.TabIndex = 1
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.BackColor = System.Drawing.Color.White
        Me.CheckBox1.Checked = True
        Me.CheckBox1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox1.Enabled = False
        Me.CheckBox1.Location = New System.Drawing.Point(110, 0)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(127, 18)
        Me.CheckBox1.TabIndex = 0
        Me.CheckBox1.Text = "간편 다운로드 사용"
        Me.CheckBox1.UseVisualStyleBackColor = False
        '
        'Twitch_proxy_live
        '
        Me.Twitch_proxy_live.AutoSize = True
        Me.Twitch_proxy_live.BackColor = System.Drawing.Color.White
        Me.Twitch_proxy_live.Location = New System.Drawing.Point(250, 0)
        Me.Twitch_proxy_live.Name = "Twitch_proxy_live"
        Me.Twitch_proxy_live.Size = New System.Drawing.Size(91, 18)
        Me.Twitch_proxy_live.TabIndex = 0
        Me.Twitch_proxy_live.Text = "프록시 사용"
        Me.Twitch_proxy_live.UseVisualStyleBackColor = False
        '
        'Chzzk_M4V_SET
        '
        Me.Chzzk_M4V_SET.AutoSize = True
        Me.Chzzk_M4V_SET.Location = New System.Drawing.Point(14, 270)
        Me.Chzzk_M4V_SET.Name = "Chzzk_M4V_SET"
        Me.Chzzk_M4V_SET.Size = New System.Drawing.Size(132, 18)
        Me.Chzzk_M4V_SET.TabIndex = 6
        Me.Chzzk_M4V_SET.Text = "치지직 M4V 강제 적용"
        Me.Chzzk_M4V_SET.UseVisualStyleBackColor = True
        Me.Chzzk_M4V_SET.Visible = False
        '
        'chzzkServer
        '
        Me.chzzkServer.AutoSize = True
        Me.chzzkServer.Location = New System.Drawing.Point(14, 218)
        Me.chzzkServer.Name = "chzzkServer"
        Me.chzzkServer.Size = New System.Drawing.Size(135, 18)
        Me.chzzkServer.TabIndex = 6
        Me.chzzkServer.Text = "치지직 서버 사용(β)"
        Me.chzzkServer.UseVisualStyleBackColor = True
        Me.chzzkServer.Visible = False
        '
        'GroupBox12
        '
        Me.GroupBox12.Controls.Add(Me.SelectWebbrowser)
        Me.GroupBox12.Location = New System.Drawing.Point(464, 140)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(174, 58)
        Me.GroupBox12.TabIndex = 5
        Me.GroupBox12.TabStop = False
        Me.GroupBox12.Text = "기타"
        Me.GroupBox12.Visible = False
        '
        'SelectWebbrowser
        '
        Me.SelectWebbrowser.FormattingEnabled = True
        Me.SelectWebbrowser.Items.AddRange(New Object() {"엣지(Edge) 웹뷰", "Chromium 웹뷰(CEF)"})
        Me.SelectWebbrowser.Location = New System.Drawing.Point(6, 20)
        Me.SelectWebbrowser.Name = "SelectWebbrowser"
        Me.SelectWebbrowser.Size = New System.Drawing.Size(162, 23)
        Me.SelectWebbrowser.TabIndex = 0
        '
        'FFmpegNew
        '
        Me.FFmpegNew.Location = New System.Drawing.Point(356, 320)
        Me.FFmpegNew.Name = "FFmpegNew"
        Me.FFmpegNew.Size = New System.Drawing.Size(290, 31)
        Me.FFmpegNew.TabIndex = 3
        Me.FFmpegNew.Text = "FFmpeg 저장소를 최신으로"
        Me.FFmpegNew.UseVisualStyleBackColor = True
        Me.FFmpegNew.Visible = False
        '
        'TwitchChapter
        '
        Me.TwitchChapter.AutoSize = True
        Me.TwitchChapter.Location = New System.Drawing.Point(14, 192)
        Me.TwitchChapter.Name = "TwitchChapter"
        Me.TwitchChapter.Size = New System.Drawing.Size(193, 18)
        Me.TwitchChapter.TabIndex = 1
        Me.TwitchChapter.Text = "트위치 다운로드 시 채팅 생성"
        Me.TwitchChapter.UseVisualStyleBackColor = True
        Me.TwitchChapter.Visible = False
        '
        'UseOldModule
        '
        Me.UseOldModule.AutoSize = True
        Me.UseOldModule.Location = New System.Drawing.Point(14, 166)
        Me.UseOldModule.Name = "UseOldModule"
        Me.UseOldModule.Size = New System.Drawing.Size(290, 18)
        Me.UseOldModule.TabIndex = 0
        Me.UseOldModule.Text = "라이브 다운로드 시, 프로그램 재실행(v.1.0.3))"
        Me.UseOldModule.UseVisualStyleBackColor = True
        '
        'Sett
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.ClientSize = New System.Drawing.Size(659, 391)
        Me.Controls.Add(Me.TabControl1)
        Me.Font = New System.Drawing.Font("맑은 고딕", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Sett"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "환경설정"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.GroupBox12.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents FolderBrowser As FolderBrowserDialog
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents FolderText As TextBox
    Friend WithEvents FolderButton As Button
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents Combores As ComboBox
    Friend WithEvents GroupBox5 As GroupBox
    Friend WithEvents VCompress As CheckBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents ResolutionComboBox As ComboBox
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents dlog As CheckBox
    Friend WithEvents slog As CheckBox
    Friend WithEvents Button2 As Button
    Friend WithEvents Button1 As Button
    Friend WithEvents TabPage3 As TabPage
    Friend WithEvents GroupBox7 As GroupBox
    Friend WithEvents uisrchtxt As CheckBox
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents uidownli As CheckBox
    Friend WithEvents Amergdel As CheckBox
    Friend WithEvents GroupBox6 As GroupBox
    Friend WithEvents uimsg As CheckBox
    Friend WithEvents uinotify As CheckBox
    Friend WithEvents logsave As CheckBox
    Friend WithEvents LinkLabel2 As LinkLabel
    Friend WithEvents LinkLabel1 As LinkLabel
    Friend WithEvents HighlightDownchk As CheckBox
    Friend WithEvents TabPage4 As TabPage
    Friend WithEvents UseOldModule As CheckBox
    Friend WithEvents TsNo As CheckBox
    Friend WithEvents TwitchChapter As CheckBox
    Friend WithEvents FFmpegNew As Button
    Friend WithEvents FFcheck As System.ComponentModel.BackgroundWorker
    Friend WithEvents GroupBox8 As GroupBox
    Friend WithEvents Twitch_proxy As TextBox
    Friend WithEvents Twitch_proxy_secure As CheckBox
    Friend WithEvents Twitch_proxy_live As CheckBox
    Friend WithEvents CheckBox1 As CheckBox
    Friend WithEvents UiNetwork As CheckBox
    Friend WithEvents GroupBox9 As GroupBox
    Friend WithEvents FFmpeg_fullLog As CheckBox
    Friend WithEvents FFmpeg_segments As CheckBox
    Friend WithEvents GroupBox12 As GroupBox
    Friend WithEvents SelectWebbrowser As ComboBox
    Friend WithEvents chzzkServer As CheckBox
    Friend WithEvents Chzzk_M4V_SET As CheckBox
    Friend WithEvents Chzzk_M4V_SET0 As CheckBox
    Friend WithEvents darkmode_CheckBox As CheckBox
End Class
