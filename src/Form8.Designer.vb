<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Form8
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
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.KeyStatusLabel = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Font = New System.Drawing.Font(r2.TR, r2.UR, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(r2.VR, Byte))
        Me.LinkLabel1.Location = New System.Drawing.Point(r2.WR, r2.XR)
        Me.LinkLabel1.Name = r2.YR
        Me.LinkLabel1.Size = New System.Drawing.Size(r2.ZR, r2.diw)
        Me.LinkLabel1.TabIndex = 0
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = r2.dix
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Button3)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Font = New System.Drawing.Font(r2.diy, r2.diz, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(r2.dja, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(r2.djb, r2.djc)
        Me.GroupBox1.Name = r2.djd
        Me.GroupBox1.Size = New System.Drawing.Size(r2.dje, r2.djf)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font(r2.aS, r2.bS, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(r2.cS, r2.dS)
        Me.Label1.Name = r2.eS
        Me.Label1.Size = New System.Drawing.Size(r2.fS, r2.gS)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = r2.hS
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(r2.iS, r2.jS)
        Me.Button1.Name = r2.kS
        Me.Button1.Size = New System.Drawing.Size(r2.lS, r2.mS)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = r2.nS
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(r2.oS, r2.pS)
        Me.Button2.Name = r2.qS
        Me.Button2.Size = New System.Drawing.Size(r2.rS, r2.sS)
        Me.Button2.TabIndex = 2
        Me.Button2.Text = r2.tS
        Me.Button2.UseVisualStyleBackColor = True
        '
        'LinkLabel2
        '
        Me.LinkLabel2.AutoSize = True
        Me.LinkLabel2.Font = New System.Drawing.Font(r2.uS, r2.vS, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(r2.wS, Byte))
        Me.LinkLabel2.Location = New System.Drawing.Point(r2.xS, r2.yS)
        Me.LinkLabel2.Name = r2.zS
        Me.LinkLabel2.Size = New System.Drawing.Size(r2.AS, r2.BS)
        Me.LinkLabel2.TabIndex = 0
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Text = r2.CS
        '
        'Button3
        '
        Me.Button3.Font = New System.Drawing.Font(r2.DS, r2.ES, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(r2.FS, Byte))
        Me.Button3.Location = New System.Drawing.Point(r2.GS, r2.HS)
        Me.Button3.Name = r2.IS
        Me.Button3.Size = New System.Drawing.Size(r2.JS, r2.KS)
        Me.Button3.TabIndex = 2
        Me.Button3.Text = r2.LS
        Me.Button3.UseVisualStyleBackColor = True
        '
        'KeyStatusLabel
        '
        Me.KeyStatusLabel.AutoSize = True
        Me.KeyStatusLabel.Location = New System.Drawing.Point(12, 9)
        Me.KeyStatusLabel.Name = "KeyStatusLabel"
        Me.KeyStatusLabel.TabIndex = 3
        '
        'Form8
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(r2.MS_, r2.NS)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(r2.OS_, r2.PS_)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.LinkLabel2)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.KeyStatusLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = r2.QS
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = r2.RS
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents LinkLabel1 As LinkLabel
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Button1 As Button
    Friend WithEvents Button2 As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents LinkLabel2 As LinkLabel
    Friend WithEvents Button3 As Button
    Friend WithEvents KeyStatusLabel As Label
End Class
