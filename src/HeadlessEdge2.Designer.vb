<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class HeadlessEdge2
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
    '개체를 사용하여 수정할 수 있습니다.
    '코드 편집기를 사용하여 수정하지 마십시오.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()

        Me.components = New System.ComponentModel.Container()
        Me.WebView21 = New Microsoft.Web.WebView2.WinForms.WebView2()
        Me.CloseTimer = New System.Windows.Forms.Timer(Me.components)
        Me.CloseTimer2 = New System.Windows.Forms.Timer(Me.components)
        Me.ScheduleTimer = New System.Windows.Forms.Timer(Me.components)
        CType(Me.WebView21, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'WebView21
        '
        Me.WebView21.AllowExternalDrop = True
        Me.WebView21.BackColor = System.Drawing.Color.White
        Me.WebView21.CreationProperties = Nothing
        Me.WebView21.DefaultBackgroundColor = System.Drawing.Color.White
        Me.WebView21.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WebView21.Location = New System.Drawing.Point(0, 0)
        Me.WebView21.Name = r2.ewx
        Me.WebView21.Size = New System.Drawing.Size(r2.ewy, r2.ewz)
        Me.WebView21.TabIndex = 1
        Me.WebView21.ZoomFactor = r2.exa
        '
        'CloseTimer
        '
        Me.CloseTimer.Enabled = True
        Me.CloseTimer.Interval = r2.exb
        '
        'CloseTimer2
        '
        Me.CloseTimer2.Interval = r2.exc
        '
        'ScheduleTimer
        '
        Me.ScheduleTimer.Interval = r2.exd
        '
        'HeadlessEdge2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(r2.exe, r2.exf)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(r2.ay2, r2.by2)
        Me.Controls.Add(Me.WebView21)
        Me.Name = r2.cy2
        Me.Opacity = r2.dy2
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = r2.ey2
        CType(Me.WebView21, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents WebView21 As Microsoft.Web.WebView2.WinForms.WebView2
    Friend WithEvents CloseTimer As System.Windows.Forms.Timer
    Friend WithEvents CloseTimer2 As System.Windows.Forms.Timer
    Friend WithEvents ScheduleTimer As System.Windows.Forms.Timer
End Class
