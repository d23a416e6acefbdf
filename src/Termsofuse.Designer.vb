<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Terms
    Inherits System.Windows.Forms.Form

    'Form에서 Dispose를 재정의하여 구성 요소 목록을 정리합니다.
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
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.RichTextBox2 = New System.Windows.Forms.RichTextBox()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(CInt(MessageTexts.TermsAcceptX), MessageTexts.TermsAcceptY)
        Me.Button1.Name = MessageTexts.TermsAcceptName
        Me.Button1.Size = New System.Drawing.Size(MessageTexts.TermsAcceptWidth, CInt(MessageTexts.TermsAcceptHeight))
        Me.Button1.TabIndex = CInt(MessageTexts.TermsAcceptTabIndex)
        Me.Button1.Text = MessageTexts.TermsAcceptText
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(MessageTexts.TermsDeclineX, MessageTexts.TermsDeclineY)
        Me.Button2.Name = MessageTexts.TermsDeclineName
        Me.Button2.Size = New System.Drawing.Size(MessageTexts.TermsDeclineWidth, CInt(MessageTexts.TermsDeclineHeight))
        Me.Button2.TabIndex = CInt(MessageTexts.TermsDeclineTabIndex)
        Me.Button2.Text = MessageTexts.TermsDeclineText
        Me.Button2.UseVisualStyleBackColor = True
        '
        'RichTextBox2
        '
        Me.RichTextBox2.BackColor = System.Drawing.Color.White
        Me.RichTextBox2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.RichTextBox2.Font = New System.Drawing.Font(MessageTexts.TermsTextFontName, MessageTexts.TermsTextFontSize)
        Me.RichTextBox2.ForeColor = System.Drawing.Color.Black
        Me.RichTextBox2.Location = New System.Drawing.Point(CInt(MessageTexts.TermsTextX), CInt(MessageTexts.TermsTextY))
        Me.RichTextBox2.Name = MessageTexts.TermsTextName
        Me.RichTextBox2.ReadOnly = True
        Me.RichTextBox2.Size = New System.Drawing.Size(MessageTexts.TermsTextWidth, MessageTexts.TermsTextHeight)
        Me.RichTextBox2.TabIndex = CInt(MessageTexts.TermsTextTabIndex)
        Me.RichTextBox2.Text = MessageTexts.TermsTextDefault
        '
        'Terms
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(MessageTexts.TermsScaleWidth, MessageTexts.TermsScaleHeight)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(MessageTexts.TermsClientWidth, MessageTexts.TermsClientHeight)
        Me.Controls.Add(Me.RichTextBox2)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = MessageTexts.TermsFormName
        Me.ShowIcon = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = MessageTexts.TermsFormTitle
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents RichTextBox2 As System.Windows.Forms.RichTextBox
End Class
