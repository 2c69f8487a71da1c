<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDown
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
        Me.components = New System.ComponentModel.Container()
        Me.probar = New System.Windows.Forms.ProgressBar()
        Me.probarUnzip = New System.Windows.Forms.ProgressBar()
        Me.btn_down = New System.Windows.Forms.Button()
        Me.btnEnd = New System.Windows.Forms.Button()
        Me.lblProgress = New System.Windows.Forms.Label()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.TimerUnzip = New System.Windows.Forms.Timer(Me.components)
        Me.lblExtractProgress = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'probar
        '
        Me.probar.Location = New System.Drawing.Point(14, 37)
        Me.probar.Name = "probar"
        Me.probar.Size = New System.Drawing.Size(402, 15)
        Me.probar.TabIndex = 0
        '
        'probarUnzip
        '
        Me.probarUnzip.Location = New System.Drawing.Point(13, 88)
        Me.probarUnzip.Name = "probarUnzip"
        Me.probarUnzip.Size = New System.Drawing.Size(280, 15)
        Me.probarUnzip.TabIndex = 1
        '
        'btn_down
        '
        Me.btn_down.Location = New System.Drawing.Point(14, 218)
        Me.btn_down.Name = "btn_down"
        Me.btn_down.Size = New System.Drawing.Size(75, 23)
        Me.btn_down.TabIndex = 2
        Me.btn_down.Text = "다운로드"
        Me.btn_down.UseVisualStyleBackColor = True
        '
        'btnEnd
        '
        Me.btnEnd.Location = New System.Drawing.Point(209, 218)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(75, 23)
        Me.btnEnd.TabIndex = 3
        Me.btnEnd.Text = "종료"
        Me.btnEnd.UseVisualStyleBackColor = True
        '
        'lblProgress
        '
        Me.lblProgress.AutoSize = True
        Me.lblProgress.Location = New System.Drawing.Point(14, 15)
        Me.lblProgress.Name = "lblProgress"
        Me.lblProgress.Size = New System.Drawing.Size(53, 12)
        Me.lblProgress.TabIndex = 4
        Me.lblProgress.Text = "다운로드"
        '
        'BackgroundWorker1
        '
        '
        'TimerUnzip
        '
        '
        'lblExtractProgress
        '
        Me.lblExtractProgress.AutoSize = True
        Me.lblExtractProgress.Location = New System.Drawing.Point(11, 68)
        Me.lblExtractProgress.Name = "lblExtractProgress"
        Me.lblExtractProgress.Size = New System.Drawing.Size(53, 12)
        Me.lblExtractProgress.TabIndex = 5
        Me.lblExtractProgress.Text = "압축풀기"
        '
        'frmDown
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(430, 94)
        Me.Controls.Add(Me.lblExtractProgress)
        Me.Controls.Add(Me.lblProgress)
        Me.Controls.Add(Me.btnEnd)
        Me.Controls.Add(Me.btn_down)
        Me.Controls.Add(Me.probarUnzip)
        Me.Controls.Add(Me.probar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmDown"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "설치"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents probar As System.Windows.Forms.ProgressBar
    Friend WithEvents probarUnzip As System.Windows.Forms.ProgressBar
    Friend WithEvents btn_down As System.Windows.Forms.Button
    Friend WithEvents btnEnd As System.Windows.Forms.Button
    Friend WithEvents lblProgress As System.Windows.Forms.Label
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents TimerUnzip As System.Windows.Forms.Timer
    Friend WithEvents lblExtractProgress As System.Windows.Forms.Label
End Class
