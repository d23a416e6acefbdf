<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ShowUpdate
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.DarkOrange
        Me.Label1.Location = New System.Drawing.Point(CInt(MessageTexts.UpdateLabel1X), CInt(MessageTexts.UpdateLabel1Y))
        Me.Label1.Name = MessageTexts.UpdateLabel1Name
        Me.Label1.Size = New System.Drawing.Size(MessageTexts.UpdateLabel1Width, CInt(MessageTexts.UpdateLabel1Height))
        Me.Label1.TabIndex = 0
        Me.Label1.Text = MessageTexts.UpdateLabel1Text
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font(MessageTexts.UpdateLabel2FontName, MessageTexts.UpdateLabel2FontSize, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(MessageTexts.UpdateLabel2FontCharset, Byte))
        Me.Label2.Location = New System.Drawing.Point(CInt(MessageTexts.UpdateLabel2X), CInt(MessageTexts.UpdateLabel2Y))
        Me.Label2.Name = MessageTexts.UpdateLabel2Name
        Me.Label2.Size = New System.Drawing.Size(CInt(MessageTexts.UpdateLabel2Width), CInt(MessageTexts.UpdateLabel2Height))
        Me.Label2.TabIndex = 1
        Me.Label2.Text = MessageTexts.UpdateLabel2Text
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(CInt(MessageTexts.UpdateLabel3X), CInt(MessageTexts.UpdateLabel3Y))
        Me.Label3.Name = MessageTexts.UpdateLabel3Name
        Me.Label3.Size = New System.Drawing.Size(MessageTexts.UpdateLabel3Width, CInt(MessageTexts.UpdateLabel3Height))
        Me.Label3.TabIndex = 1
        Me.Label3.Text = MessageTexts.UpdateLabel3Text
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(MessageTexts.UpdateButton1X, MessageTexts.UpdateButton1Y)
        Me.Button1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Button1.Name = MessageTexts.UpdateButton1Name
        Me.Button1.Size = New System.Drawing.Size(MessageTexts.UpdateButton1Width, CInt(MessageTexts.UpdateButton1Height))
        Me.Button1.TabIndex = 2
        Me.Button1.Text = MessageTexts.UpdateButton1Text
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(CInt(MessageTexts.UpdateButton2X), MessageTexts.UpdateButton2Y)
        Me.Button2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Button2.Name = MessageTexts.UpdateButton2Name
        Me.Button2.Size = New System.Drawing.Size(MessageTexts.UpdateButton2Width, CInt(MessageTexts.UpdateButton2Height))
        Me.Button2.TabIndex = 2
        Me.Button2.Text = MessageTexts.UpdateButton2Text
        Me.Button2.UseVisualStyleBackColor = True
        '
        'ShowUpdate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(MessageTexts.UpdateScaleWidth, MessageTexts.UpdateScaleHeight)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(MessageTexts.UpdateClientWidth, MessageTexts.UpdateClientHeight)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font(MessageTexts.UpdateFontName, MessageTexts.UpdateFontSize)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = MessageTexts.UpdateFormName
        Me.ShowIcon = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = MessageTexts.UpdateFormTitle
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
End Class
