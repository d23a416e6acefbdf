<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Select_res
    Inherits System.Windows.Forms.Form

    'Form은 Dispose를 재정의하여 구성 요소 목록을 정리합니다.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.TextBox1)
        Me.GroupBox1.Controls.Add(Me.ComboBox1)
        Me.GroupBox1.Controls.Add(Me.CheckBox1)
        Me.GroupBox1.Font = New System.Drawing.Font(MessageTexts.Bx2, MessageTexts.Cx2, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(MessageTexts.Dx2, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(MessageTexts.Ex2, 6)
        Me.GroupBox1.Name = MessageTexts.Fx2
        Me.GroupBox1.Size = New System.Drawing.Size(MessageTexts.Gx2, MessageTexts.Hx2)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font(MessageTexts.Ix2, MessageTexts.Jx2, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(MessageTexts.Kx2, Byte))
        Me.Label3.Location = New System.Drawing.Point(MessageTexts.Lx2, 3)
        Me.Label3.Name = MessageTexts.Mx2
        Me.Label3.Size = New System.Drawing.Size(MessageTexts.Nx2, MessageTexts.Ox2)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = MessageTexts.Px2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font(MessageTexts.Qx2, MessageTexts.Rx2, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(MessageTexts.Sx2, Byte))
        Me.Label2.Location = New System.Drawing.Point(MessageTexts.Tx2, 3)
        Me.Label2.Name = MessageTexts.Ux2
        Me.Label2.Size = New System.Drawing.Size(MessageTexts.Vx2, MessageTexts.Wx2)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = MessageTexts.Xx2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font(MessageTexts.Yx2, MessageTexts.Zx2, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(MessageTexts.euk, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 3)
        Me.Label1.Name = MessageTexts.eul
        Me.Label1.Size = New System.Drawing.Size(MessageTexts.eum, MessageTexts.eun)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = MessageTexts.euo
        '
        'TextBox1
        '
        Me.TextBox1.Font = New System.Drawing.Font(MessageTexts.eup, MessageTexts.euq, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(MessageTexts.eur, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(MessageTexts.eus, MessageTexts.eut)
        Me.TextBox1.Name = MessageTexts.ay2
        Me.TextBox1.Size = New System.Drawing.Size(MessageTexts.by2, MessageTexts.cy2)
        Me.TextBox1.TabIndex = 2
        '
        'ComboBox1
        '
        Me.ComboBox1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ComboBox1.Font = New System.Drawing.Font(MessageTexts.dy2, MessageTexts.ey2_, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(MessageTexts.fy2, Byte))
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(MessageTexts.gy2_, MessageTexts.hy2_)
        Me.ComboBox1.Name = MessageTexts.iy2
        Me.ComboBox1.Size = New System.Drawing.Size(MessageTexts.jy2_, MessageTexts.ky2)
        Me.ComboBox1.TabIndex = 1
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Checked = True
        Me.CheckBox1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox1.Font = New System.Drawing.Font(MessageTexts.ly2, MessageTexts.my2, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(MessageTexts.ny2_, Byte))
        Me.CheckBox1.Location = New System.Drawing.Point(MessageTexts.oy2_, MessageTexts.py2_)
        Me.CheckBox1.Name = MessageTexts.qy2
        Me.CheckBox1.Size = New System.Drawing.Size(MessageTexts.ry2_, MessageTexts.sy2)
        Me.CheckBox1.TabIndex = 0
        Me.CheckBox1.Text = MessageTexts.ty2
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.AutoScroll = True
        Me.Panel1.Location = New System.Drawing.Point(1, MessageTexts.uy2)
        Me.Panel1.Name = MessageTexts.vy2
        Me.Panel1.Size = New System.Drawing.Size(MessageTexts.wy2_, MessageTexts.xy2_)
        Me.Panel1.TabIndex = 1
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(MessageTexts.yy2_, MessageTexts.zy2)
        Me.Button1.Name = MessageTexts.Ay2
        Me.Button1.Size = New System.Drawing.Size(MessageTexts.By2, MessageTexts.Cy2)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = MessageTexts.Dy2
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Select_res
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(MessageTexts.Ey2, MessageTexts.Fy2)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(MessageTexts.Gy2, MessageTexts.Hy2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font(MessageTexts.Iy2, MessageTexts.Jy2, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(MessageTexts.Ky2, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = MessageTexts.Ly2
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = MessageTexts.My2
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Label1 As Label
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents ComboBox1 As ComboBox
    Friend WithEvents CheckBox1 As CheckBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Button1 As Button
End Class
