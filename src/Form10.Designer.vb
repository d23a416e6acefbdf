<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form10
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
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font(StringTable.Label1FontName, StringTable.Label1FontSize, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(StringTable.Label1CharSet, Byte))
        Me.Label1.Location = New System.Drawing.Point(StringTable.Label1X, StringTable.Label1Y)
        Me.Label1.Name = StringTable.Label1Name
        Me.Label1.Size = New System.Drawing.Size(StringTable.Label1Width, StringTable.Label1Height)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = StringTable.Label1Text
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Font = New System.Drawing.Font(StringTable.LinkLabel1FontName, StringTable.LinkLabel1FontSize, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(StringTable.LinkLabel1CharSet, Byte))
        Me.LinkLabel1.Location = New System.Drawing.Point(StringTable.LinkLabel1X, -1)
        Me.LinkLabel1.Name = StringTable.LinkLabel1Name
        Me.LinkLabel1.Size = New System.Drawing.Size(StringTable.LinkLabel1Width, StringTable.LinkLabel1Height)
        Me.LinkLabel1.TabIndex = 1
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = StringTable.LinkLabel1Text
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.LinkLabel1)
        Me.GroupBox1.Controls.Add(Me.TextBox1)
        Me.GroupBox1.Font = New System.Drawing.Font(StringTable.GroupBox1FontName, StringTable.GroupBox1FontSize, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(StringTable.GroupBox1CharSet, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(StringTable.GroupBox1X, StringTable.GroupBox1Y)
        Me.GroupBox1.Name = StringTable.GroupBox1Name
        Me.GroupBox1.Size = New System.Drawing.Size(StringTable.GroupBox1Width, StringTable.GroupBox1Height)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = StringTable.GroupBox1Text
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font(StringTable.Button1FontName, StringTable.Button1FontSize, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(StringTable.Button1CharSet, Byte))
        Me.Button1.Location = New System.Drawing.Point(StringTable.Button1X, StringTable.Button1Y)
        Me.Button1.Name = StringTable.Button1Name
        Me.Button1.Size = New System.Drawing.Size(StringTable.Button1Width, StringTable.Button1Height)
        Me.Button1.TabIndex = 1
        Me.Button1.Text = StringTable.Button1Text
        Me.Button1.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        Me.TextBox1.Font = New System.Drawing.Font(StringTable.TextBox1FontName, StringTable.TextBox1FontSize, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(StringTable.TextBox1CharSet, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(StringTable.TextBox1X, StringTable.TextBox1Y)
        Me.TextBox1.Name = StringTable.TextBox1Name
        Me.TextBox1.Size = New System.Drawing.Size(StringTable.TextBox1Width, StringTable.TextBox1Height)
        Me.TextBox1.TabIndex = 0
        '
        'Form10
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(StringTable.Form10ScaleWidth, StringTable.Form10ScaleHeight)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(StringTable.Form10ClientWidth, StringTable.Form10ClientHeight)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font(StringTable.Form10FontName, StringTable.Form10FontSize, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(StringTable.Form10CharSet, Byte))
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.Name = StringTable.Form10Name
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = StringTable.Form10Text
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents LinkLabel1 As LinkLabel
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Button1 As Button
    Friend WithEvents TextBox1 As TextBox
End Class
