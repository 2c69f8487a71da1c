<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDelQueue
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
        Me.ProgressbarDelQeueu = New System.Windows.Forms.ProgressBar()
        Me.lblDelQeueu = New System.Windows.Forms.Label()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.SuspendLayout()
        '
        'ProgressbarDelQeueu
        '
        Me.ProgressbarDelQeueu.Location = New System.Drawing.Point(13, 42)
        Me.ProgressbarDelQeueu.Name = "ProgressbarDelQeueu"
        Me.ProgressbarDelQeueu.Size = New System.Drawing.Size(402, 15)
        Me.ProgressbarDelQeueu.TabIndex = 0
        '
        'lblDelQeueu
        '
        Me.lblDelQeueu.AutoSize = True
        Me.lblDelQeueu.Location = New System.Drawing.Point(13, 20)
        Me.lblDelQeueu.Name = "lblDelQeueu"
        Me.lblDelQeueu.Size = New System.Drawing.Size(141, 12)
        Me.lblDelQeueu.TabIndex = 1
        Me.lblDelQeueu.Text = "프린터 대기문서 삭제중.."
        '
        'BackgroundWorker1
        '
        '
        'frmDelQueue
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(430, 94)
        Me.Controls.Add(Me.lblDelQeueu)
        Me.Controls.Add(Me.ProgressbarDelQeueu)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmDelQueue"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmDelQeueu"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ProgressbarDelQeueu As System.Windows.Forms.ProgressBar
    Friend WithEvents lblDelQeueu As System.Windows.Forms.Label
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
End Class
