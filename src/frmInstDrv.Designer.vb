<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInstDrv
    Inherits System.Windows.Forms.Form

    'Form는 Dispose를 재정의하여 구성 요소 목록을 정리합니다.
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
        Me.probarInstDrv = New System.Windows.Forms.ProgressBar()
        Me.lblInstDrv = New System.Windows.Forms.Label()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.SuspendLayout()
        '
        'probarInstDrv
        '
        Me.probarInstDrv.Location = New System.Drawing.Point(13, 42)
        Me.probarInstDrv.Name = "probarInstDrv"
        Me.probarInstDrv.Size = New System.Drawing.Size(402, 15)
        Me.probarInstDrv.TabIndex = 0
        '
        'lblInstDrv
        '
        Me.lblInstDrv.AutoSize = True
        Me.lblInstDrv.Location = New System.Drawing.Point(12, 17)
        Me.lblInstDrv.Name = "lblInstDrv"
        Me.lblInstDrv.Size = New System.Drawing.Size(93, 12)
        Me.lblInstDrv.TabIndex = 1
        Me.lblInstDrv.Text = "드라이버 설치중"
        '
        'frmInstDrv
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(430, 94)
        Me.Controls.Add(Me.lblInstDrv)
        Me.Controls.Add(Me.probarInstDrv)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmInstDrv"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmInstDrv"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents probarInstDrv As System.Windows.Forms.ProgressBar
    Friend WithEvents lblInstDrv As System.Windows.Forms.Label
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
End Class
