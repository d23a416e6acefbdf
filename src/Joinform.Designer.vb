<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Joinform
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Joinform))
        Me.PasswordBox = New System.Windows.Forms.TextBox()
        Me.IdBox = New System.Windows.Forms.TextBox()
        Me.TitleBar = New System.Windows.Forms.Panel()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.MinimizeButton = New System.Windows.Forms.Button()
        Me.Divider = New System.Windows.Forms.Panel()
        Me.CheckIdButton = New System.Windows.Forms.Button()
        Me.ShowPasswordCheck = New System.Windows.Forms.CheckBox()
        Me.ConfirmPasswordBox = New System.Windows.Forms.TextBox()
        Me.SubmitButton = New System.Windows.Forms.Button()
        Me.FirstNameBox = New System.Windows.Forms.TextBox()
        Me.LastNameBox = New System.Windows.Forms.TextBox()
        Me.EmailBox = New System.Windows.Forms.TextBox()
        Me.HintToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.LoadingIconBox = New System.Windows.Forms.PictureBox()
        Me.SuccessIconBox = New System.Windows.Forms.PictureBox()
        Me.FirstIconBox = New System.Windows.Forms.PictureBox()
        Me.LogoBox = New System.Windows.Forms.PictureBox()
        Me.ErrorLabel = New System.Windows.Forms.Label()
        Me.InfoLabel = New System.Windows.Forms.Label()
        Me.TitleBar.SuspendLayout()
        CType(Me.LoadingIconBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SuccessIconBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FirstIconBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LogoBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PasswordBox
        '
        Me.PasswordBox.Font = New System.Drawing.Font("Arial", 14.0!)
        Me.PasswordBox.Location = New System.Drawing.Point(4, 108)
        Me.PasswordBox.Name = "PasswordBox"
        Me.PasswordBox.Size = New System.Drawing.Size(265, 27)
        Me.PasswordBox.TabIndex = 2
        Me.PasswordBox.Text = "PW"
        '
        'IdBox
        '
        Me.IdBox.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.IdBox.Location = New System.Drawing.Point(4, 35)
        Me.IdBox.Name = "IdBox"
        Me.IdBox.Size = New System.Drawing.Size(265, 25)
        Me.IdBox.TabIndex = 1
        Me.IdBox.Text = "ID"
        '
        'TitleBar
        '
        Me.TitleBar.BackColor = System.Drawing.Color.FromArgb(CType(CType(20, Byte), Integer), CType(CType(39, Byte), Integer), CType(CType(65, Byte), Integer))
        Me.TitleBar.Controls.Add(Me.TitleLabel)
        Me.TitleBar.Controls.Add(Me.CloseButton)
        Me.TitleBar.Controls.Add(Me.MinimizeButton)
        Me.TitleBar.Location = New System.Drawing.Point(0, 0)
        Me.TitleBar.Name = "TitleBar"
        Me.TitleBar.Size = New System.Drawing.Size(573, 23)
        Me.TitleBar.TabIndex = 12
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.Font = New System.Drawing.Font("Arial", 11.0!)
        Me.TitleLabel.ForeColor = System.Drawing.Color.White
        Me.TitleLabel.Location = New System.Drawing.Point(7, 6)
        Me.TitleLabel.Name = "TitleLabel"
        Me.TitleLabel.Size = New System.Drawing.Size(85, 17)
        Me.TitleLabel.TabIndex = 4
        Me.TitleLabel.Text = "회원가입"
        '
        'CloseButton
        '
        Me.CloseButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.CloseButton.FlatAppearance.BorderSize = 0
        Me.CloseButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CloseButton.ForeColor = System.Drawing.Color.White
        Me.CloseButton.Location = New System.Drawing.Point(543, 5)
        Me.CloseButton.Margin = New System.Windows.Forms.Padding(0)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Size = New System.Drawing.Size(30, 18)
        Me.CloseButton.TabIndex = 1
        Me.CloseButton.Text = "╳"
        Me.CloseButton.UseVisualStyleBackColor = True
        '
        'MinimizeButton
        '
        Me.MinimizeButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.MinimizeButton.FlatAppearance.BorderSize = 0
        Me.MinimizeButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.MinimizeButton.ForeColor = System.Drawing.Color.White
        Me.MinimizeButton.Location = New System.Drawing.Point(505, 5)
        Me.MinimizeButton.Margin = New System.Windows.Forms.Padding(0)
        Me.MinimizeButton.Name = "MinimizeButton"
        Me.MinimizeButton.Size = New System.Drawing.Size(35, 18)
        Me.MinimizeButton.TabIndex = 3
        Me.MinimizeButton.Text = "ㅡ"
        Me.MinimizeButton.UseVisualStyleBackColor = True
        '
        'Divider
        '
        Me.Divider.BackColor = System.Drawing.Color.FromArgb(CType(CType(20, Byte), Integer), CType(CType(39, Byte), Integer), CType(CType(65, Byte), Integer))
        Me.Divider.Location = New System.Drawing.Point(8, 377)
        Me.Divider.Name = "Divider"
        Me.Divider.Size = New System.Drawing.Size(561, 2)
        Me.Divider.TabIndex = 38
        '
        'CheckIdButton
        '
        Me.CheckIdButton.Location = New System.Drawing.Point(162, 165)
        Me.CheckIdButton.Name = "CheckIdButton"
        Me.CheckIdButton.Size = New System.Drawing.Size(107, 25)
        Me.CheckIdButton.TabIndex = 1
        Me.CheckIdButton.Text = "중복확인"
        Me.CheckIdButton.UseVisualStyleBackColor = True
        '
        'ShowPasswordCheck
        '
        Me.ShowPasswordCheck.AutoSize = True
        Me.ShowPasswordCheck.Location = New System.Drawing.Point(354, 143)
        Me.ShowPasswordCheck.Name = "ShowPasswordCheck"
        Me.ShowPasswordCheck.Size = New System.Drawing.Size(106, 16)
        Me.ShowPasswordCheck.TabIndex = 7
        Me.ShowPasswordCheck.Text = "비밀번호 보기"
        Me.ShowPasswordCheck.UseVisualStyleBackColor = True
        '
        'ConfirmPasswordBox
        '
        Me.ConfirmPasswordBox.Font = New System.Drawing.Font("Arial", 14.0!)
        Me.ConfirmPasswordBox.Location = New System.Drawing.Point(4, 224)
        Me.ConfirmPasswordBox.Name = "ConfirmPasswordBox"
        Me.ConfirmPasswordBox.Size = New System.Drawing.Size(265, 27)
        Me.ConfirmPasswordBox.TabIndex = 3
        Me.ConfirmPasswordBox.Text = "PW"
        '
        'SubmitButton
        '
        Me.SubmitButton.Location = New System.Drawing.Point(4, 283)
        Me.SubmitButton.Name = "SubmitButton"
        Me.SubmitButton.Size = New System.Drawing.Size(413, 29)
        Me.SubmitButton.TabIndex = 8
        Me.SubmitButton.Text = "회원가입"
        Me.SubmitButton.UseVisualStyleBackColor = True
        '
        'FirstNameBox
        '
        Me.FirstNameBox.Font = New System.Drawing.Font("Arial", 11.0!)
        Me.FirstNameBox.Location = New System.Drawing.Point(4, 297)
        Me.FirstNameBox.Name = "FirstNameBox"
        Me.FirstNameBox.Size = New System.Drawing.Size(265, 25)
        Me.FirstNameBox.TabIndex = 4
        Me.FirstNameBox.Text = "이름"
        '
        'LastNameBox
        '
        Me.LastNameBox.Font = New System.Drawing.Font("Arial", 11.0!)
        Me.LastNameBox.Location = New System.Drawing.Point(4, 342)
        Me.LastNameBox.Name = "LastNameBox"
        Me.LastNameBox.Size = New System.Drawing.Size(226, 25)
        Me.LastNameBox.TabIndex = 5
        Me.LastNameBox.Text = "키워드(친구,직업 등)"
        '
        'EmailBox
        '
        Me.EmailBox.Font = New System.Drawing.Font("Arial", 11.0!)
        Me.EmailBox.Location = New System.Drawing.Point(4, 59)
        Me.EmailBox.Name = "EmailBox"
        Me.EmailBox.Size = New System.Drawing.Size(265, 25)
        Me.EmailBox.TabIndex = 6
        Me.EmailBox.Text = "식별자(이메일, 전화번호 등)"
        '
        'LoadingIconBox
        '
        Me.LoadingIconBox.Image = My.Resources.LocalizedResources.GetBitmapResource4()
        Me.LoadingIconBox.Location = New System.Drawing.Point(135, 77)
        Me.LoadingIconBox.Name = "LoadingIconBox"
        Me.LoadingIconBox.Size = New System.Drawing.Size(129, 108)
        Me.LoadingIconBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.LoadingIconBox.TabIndex = 11
        Me.LoadingIconBox.TabStop = False
        Me.HintToolTip.SetToolTip(Me.LoadingIconBox, "이름")
        '
        'SuccessIconBox
        '
        Me.SuccessIconBox.Image = My.Resources.LocalizedResources.GetBitmapResource4()
        Me.SuccessIconBox.Location = New System.Drawing.Point(425, 28)
        Me.SuccessIconBox.Name = "SuccessIconBox"
        Me.SuccessIconBox.Size = New System.Drawing.Size(129, 108)
        Me.SuccessIconBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.SuccessIconBox.TabIndex = 10
        Me.SuccessIconBox.TabStop = False
        Me.HintToolTip.SetToolTip(Me.SuccessIconBox, "Pw")
        Me.SuccessIconBox.Visible = False
        '
        'FirstIconBox
        '
        Me.FirstIconBox.Image = My.Resources.LocalizedResources.GetBitmapResource4()
        Me.FirstIconBox.Location = New System.Drawing.Point(425, 283)
        Me.FirstIconBox.Name = "FirstIconBox"
        Me.FirstIconBox.Size = New System.Drawing.Size(129, 108)
        Me.FirstIconBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.FirstIconBox.TabIndex = 9
        Me.FirstIconBox.TabStop = False
        Me.HintToolTip.SetToolTip(Me.FirstIconBox, "Id")
        '
        'LogoBox
        '
        Me.LogoBox.Image = My.Resources.LocalizedResources.GetBitmapResource4()
        Me.LogoBox.Location = New System.Drawing.Point(435, 291)
        Me.LogoBox.Name = "LogoBox"
        Me.LogoBox.Size = New System.Drawing.Size(119, 51)
        Me.LogoBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.LogoBox.TabIndex = 13
        Me.LogoBox.TabStop = False
        Me.HintToolTip.SetToolTip(Me.LogoBox, "친구키워드")
        '
        'ErrorLabel
        '
        Me.ErrorLabel.AutoSize = True
        Me.ErrorLabel.Font = New System.Drawing.Font("Arial", 14.0!)
        Me.ErrorLabel.ForeColor = System.Drawing.Color.Red
        Me.ErrorLabel.Location = New System.Drawing.Point(4, 134)
        Me.ErrorLabel.Name = "ErrorLabel"
        Me.ErrorLabel.Size = New System.Drawing.Size(222, 18)
        Me.ErrorLabel.TabIndex = 14
        Me.ErrorLabel.Text = "비밀번호 확인"
        '
        'InfoLabel
        '
        Me.InfoLabel.AutoSize = True
        Me.InfoLabel.Font = New System.Drawing.Font("Arial", 13.0!)
        Me.InfoLabel.ForeColor = System.Drawing.Color.Blue
        Me.InfoLabel.Location = New System.Drawing.Point(3, 10)
        Me.InfoLabel.Name = "InfoLabel"
        Me.InfoLabel.Size = New System.Drawing.Size(189, 16)
        Me.InfoLabel.TabIndex = 15
        Me.InfoLabel.Text = "이메일 / 전화번호"
        '
        'Joinform
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(5.0!, 10.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(573, 392)
        Me.Controls.Add(Me.InfoLabel)
        Me.Controls.Add(Me.ErrorLabel)
        Me.Controls.Add(Me.LogoBox)
        Me.Controls.Add(Me.LoadingIconBox)
        Me.Controls.Add(Me.SuccessIconBox)
        Me.Controls.Add(Me.FirstIconBox)
        Me.Controls.Add(Me.SubmitButton)
        Me.Controls.Add(Me.ShowPasswordCheck)
        Me.Controls.Add(Me.CheckIdButton)
        Me.Controls.Add(Me.EmailBox)
        Me.Controls.Add(Me.LastNameBox)
        Me.Controls.Add(Me.FirstNameBox)
        Me.Controls.Add(Me.ConfirmPasswordBox)
        Me.Controls.Add(Me.PasswordBox)
        Me.Controls.Add(Me.IdBox)
        Me.Controls.Add(Me.TitleBar)
        Me.Controls.Add(Me.Divider)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Joinform"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "회원가입"
        Me.TitleBar.ResumeLayout(False)
        Me.TitleBar.PerformLayout()
        CType(Me.LoadingIconBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SuccessIconBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FirstIconBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LogoBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents PasswordBox As System.Windows.Forms.TextBox
    Friend WithEvents IdBox As System.Windows.Forms.TextBox
    Friend WithEvents TitleBar As System.Windows.Forms.Panel
    Friend WithEvents TitleLabel As Label
    Friend WithEvents CloseButton As System.Windows.Forms.Button
    Friend WithEvents MinimizeButton As System.Windows.Forms.Button
    Friend WithEvents Divider As System.Windows.Forms.Panel
    Friend WithEvents CheckIdButton As System.Windows.Forms.Button
    Friend WithEvents ShowPasswordCheck As System.Windows.Forms.CheckBox
    Friend WithEvents ConfirmPasswordBox As System.Windows.Forms.TextBox
    Friend WithEvents SubmitButton As System.Windows.Forms.Button
    Friend WithEvents FirstNameBox As System.Windows.Forms.TextBox
    Friend WithEvents LastNameBox As System.Windows.Forms.TextBox
    Friend WithEvents EmailBox As System.Windows.Forms.TextBox
    Friend WithEvents HintToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents FirstIconBox As System.Windows.Forms.PictureBox
    Friend WithEvents SuccessIconBox As System.Windows.Forms.PictureBox
    Friend WithEvents LoadingIconBox As System.Windows.Forms.PictureBox
    Friend WithEvents LogoBox As System.Windows.Forms.PictureBox
    Friend WithEvents ErrorLabel As Label
    Friend WithEvents InfoLabel As Label
End Class
