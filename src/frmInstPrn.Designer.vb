<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInstPrn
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
        Me.ProgressBarInstPrn = New System.Windows.Forms.ProgressBar()
        Me.lblInstPrn = New System.Windows.Forms.Label()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.SuspendLayout()
        '
        'ProgressBarInstPrn
        '
        Me.ProgressBarInstPrn.Location = New System.Drawing.Point(13, 42)
        Me.ProgressBarInstPrn.Name = "ProgressBarInstPrn"
        Me.ProgressBarInstPrn.Size = New System.Drawing.Size(402, 15)
        Me.ProgressBarInstPrn.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.ProgressBarInstPrn.TabIndex = 0
        '
        'lblInstPrn
        '
        Me.lblInstPrn.AutoSize = True
        Me.lblInstPrn.Location = New System.Drawing.Point(12, 17)
        Me.lblInstPrn.Name = "lblInstPrn"
        Me.lblInstPrn.Size = New System.Drawing.Size(77, 12)
        Me.lblInstPrn.TabIndex = 1
        Me.lblInstPrn.Text = "프린터설치중"
        '
        'frmInstPrn
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(430, 94)
        Me.Controls.Add(Me.lblInstPrn)
        Me.Controls.Add(Me.ProgressBarInstPrn)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmInstPrn"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmInstPrn"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ProgressBarInstPrn As System.Windows.Forms.ProgressBar
    Friend WithEvents lblInstPrn As System.Windows.Forms.Label
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
End Class
