<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class pointshop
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
        Me.components = New System.ComponentModel.Container()
        Me.PollTimer = New System.Windows.Forms.Timer(Me.components)
        Me.Browser = New Microsoft.Web.WebView2.WinForms.WebView2()
        CType(Me.Browser, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PollTimer
        '
        Me.PollTimer.Interval = 2000
        '
        'Browser
        '
        Me.Browser.AllowExternalDrop = True
        Me.Browser.CreationProperties = Nothing
        Me.Browser.DefaultBackgroundColor = System.Drawing.Color.White
        Me.Browser.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Browser.Location = New System.Drawing.Point(0, 0)
        Me.Browser.Name = "WebView21"
        Me.Browser.Size = New System.Drawing.Size(634, 561)
        Me.Browser.TabIndex = 1
        Me.Browser.ZoomFactor = 1.0R
        '
        'pointshop
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(634, 561)
        Me.Controls.Add(Me.Browser)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "pointshop"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "포인트 결제"
        CType(Me.Browser, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PollTimer As System.Windows.Forms.Timer
    Friend WithEvents Browser As Microsoft.Web.WebView2.WinForms.WebView2
End Class
