<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Closeinfo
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font(MessageTexts.CloseInfoFontName, MessageTexts.CloseInfoFontSize, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(Fix(MessageTexts.CloseInfoFontCharSet)))
        Me.Label1.Location = New System.Drawing.Point(CInt(Fix(MessageTexts.CloseInfoLabelLeft)), 3)
        Me.Label1.Name = MessageTexts.CloseInfoLabelName
        Me.Label1.Size = New System.Drawing.Size(MessageTexts.CloseInfoLabelWidth, CInt(Fix(MessageTexts.CloseInfoLabelHeight)))
        Me.Label1.TabIndex = 0
        Me.Label1.Text = MessageTexts.CloseInfoLabelText
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(MessageTexts.CloseInfoButtonLeft, CInt(Fix(MessageTexts.CloseInfoButtonTop)))
        Me.Button1.Name = MessageTexts.CloseInfoButtonName
        Me.Button1.Size = New System.Drawing.Size(CInt(Fix(MessageTexts.CloseInfoButtonWidth)), CInt(Fix(MessageTexts.CloseInfoButtonHeight)))
        Me.Button1.TabIndex = 1
        Me.Button1.Text = MessageTexts.CloseInfoButtonText
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Closeinfo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(MessageTexts.CloseInfoScaleWidth, MessageTexts.CloseInfoScaleHeight)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(MessageTexts.CloseInfoClientWidth, CInt(Fix(MessageTexts.CloseInfoClientHeight)))
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = MessageTexts.CloseInfoFormName
        Me.ShowIcon = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = MessageTexts.CloseInfoFormTitle
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
End Class
