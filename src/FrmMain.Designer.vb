<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmMain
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
        Me.cboxMenufacture = New System.Windows.Forms.ComboBox()
        Me.cboxModel = New System.Windows.Forms.ComboBox()
        Me.tboxIp = New System.Windows.Forms.TextBox()
        Me.tboxPrinterName = New System.Windows.Forms.TextBox()
        Me.btn_CreatePort = New System.Windows.Forms.Button()
        Me.checkboxDefaultPrinter = New System.Windows.Forms.CheckBox()
        Me.checkboxIsbidi = New System.Windows.Forms.CheckBox()
        Me.btnSimpleinstall = New System.Windows.Forms.Button()
        Me.btnInstall = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnDelQeueu = New System.Windows.Forms.Button()
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cboxMenufacture
        '
        Me.cboxMenufacture.FormattingEnabled = True
        Me.cboxMenufacture.Location = New System.Drawing.Point(117, 102)
        Me.cboxMenufacture.Name = "cboxMenufacture"
        Me.cboxMenufacture.Size = New System.Drawing.Size(246, 20)
        Me.cboxMenufacture.TabIndex = 0
        '
        'cboxModel
        '
        Me.cboxModel.FormattingEnabled = True
        Me.cboxModel.Location = New System.Drawing.Point(117, 128)
        Me.cboxModel.Name = "cboxModel"
        Me.cboxModel.Size = New System.Drawing.Size(246, 20)
        Me.cboxModel.TabIndex = 1
        '
        'tboxIp
        '
        Me.tboxIp.Location = New System.Drawing.Point(117, 154)
        Me.tboxIp.Name = "tboxIp"
        Me.tboxIp.Size = New System.Drawing.Size(142, 21)
        Me.tboxIp.TabIndex = 2
        '
        'tboxPrinterName
        '
        Me.tboxPrinterName.Location = New System.Drawing.Point(117, 184)
        Me.tboxPrinterName.Name = "tboxPrinterName"
        Me.tboxPrinterName.Size = New System.Drawing.Size(283, 21)
        Me.tboxPrinterName.TabIndex = 4
        '
        'btn_CreatePort
        '
        Me.btn_CreatePort.Location = New System.Drawing.Point(265, 153)
        Me.btn_CreatePort.Name = "btn_CreatePort"
        Me.btn_CreatePort.Size = New System.Drawing.Size(98, 24)
        Me.btn_CreatePort.TabIndex = 3
        Me.btn_CreatePort.Text = "포트생성"
        Me.btn_CreatePort.UseVisualStyleBackColor = True
        '
        'checkboxDefaultPrinter
        '
        Me.checkboxDefaultPrinter.AutoSize = True
        Me.checkboxDefaultPrinter.Location = New System.Drawing.Point(117, 221)
        Me.checkboxDefaultPrinter.Name = "checkboxDefaultPrinter"
        Me.checkboxDefaultPrinter.Size = New System.Drawing.Size(148, 16)
        Me.checkboxDefaultPrinter.TabIndex = 5
        Me.checkboxDefaultPrinter.Text = "기본프린터로 설정하기"
        Me.checkboxDefaultPrinter.UseVisualStyleBackColor = True
        '
        'checkboxIsbidi
        '
        Me.checkboxIsbidi.AutoSize = True
        Me.checkboxIsbidi.Location = New System.Drawing.Point(117, 243)
        Me.checkboxIsbidi.Name = "checkboxIsbidi"
        Me.checkboxIsbidi.Size = New System.Drawing.Size(108, 16)
        Me.checkboxIsbidi.TabIndex = 6
        Me.checkboxIsbidi.Text = "양방향해제하기"
        Me.checkboxIsbidi.UseVisualStyleBackColor = True
        '
        'btnSimpleinstall
        '
        Me.btnSimpleinstall.Location = New System.Drawing.Point(55, 305)
        Me.btnSimpleinstall.Name = "btnSimpleinstall"
        Me.btnSimpleinstall.Size = New System.Drawing.Size(158, 37)
        Me.btnSimpleinstall.TabIndex = 7
        Me.btnSimpleinstall.Text = "간편설치"
        Me.btnSimpleinstall.UseVisualStyleBackColor = True
        '
        'btnInstall
        '
        Me.btnInstall.Location = New System.Drawing.Point(226, 305)
        Me.btnInstall.Name = "btnInstall"
        Me.btnInstall.Size = New System.Drawing.Size(158, 37)
        Me.btnInstall.TabIndex = 8
        Me.btnInstall.Text = "정식설치"
        Me.btnInstall.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(44, 105)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 12)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "제조사"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(44, 131)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(41, 12)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "모델명"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(44, 157)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(44, 12)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "IP 주소"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(44, 187)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(65, 12)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "프린터이름"
        '
        'btnDelQeueu
        '
        Me.btnDelQeueu.Location = New System.Drawing.Point(226, 348)
        Me.btnDelQeueu.Name = "btnDelQeueu"
        Me.btnDelQeueu.Size = New System.Drawing.Size(158, 37)
        Me.btnDelQeueu.TabIndex = 10
        Me.btnDelQeueu.Text = "대기문서삭제"
        Me.btnDelQeueu.UseVisualStyleBackColor = True
        '
        'WebBrowser1
        '
        Me.WebBrowser1.Location = New System.Drawing.Point(0, 1)
        Me.WebBrowser1.Margin = New System.Windows.Forms.Padding(1)
        Me.WebBrowser1.MinimumSize = New System.Drawing.Size(8, 6)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.Size = New System.Drawing.Size(434, 72)
        Me.WebBrowser1.TabIndex = 15
        Me.WebBrowser1.TabStop = False
        Me.WebBrowser1.Url = New System.Uri("http://support.example:88/link/index.htm", System.UriKind.Absolute)
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(55, 349)
        Me.Button1.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(158, 36)
        Me.Button1.TabIndex = 9
        Me.Button1.Text = "레지 추가"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.ImageScalingSize = New System.Drawing.Size(40, 40)
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 557)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Padding = New System.Windows.Forms.Padding(1, 0, 6, 0)
        Me.StatusStrip1.Size = New System.Drawing.Size(436, 22)
        Me.StatusStrip1.TabIndex = 18
        Me.StatusStrip1.Text = "문의는 가람전산에게 010-0000-0000"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(123, 17)
        Me.ToolStripStatusLabel1.Text = "문의는 가람전산에게"
        '
        'FrmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(436, 579)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.WebBrowser1)
        Me.Controls.Add(Me.btnDelQeueu)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnInstall)
        Me.Controls.Add(Me.btnSimpleinstall)
        Me.Controls.Add(Me.checkboxIsbidi)
        Me.Controls.Add(Me.checkboxDefaultPrinter)
        Me.Controls.Add(Me.btn_CreatePort)
        Me.Controls.Add(Me.tboxPrinterName)
        Me.Controls.Add(Me.tboxIp)
        Me.Controls.Add(Me.cboxModel)
        Me.Controls.Add(Me.cboxMenufacture)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "FrmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "프린터도우미"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cboxMenufacture As System.Windows.Forms.ComboBox
    Friend WithEvents cboxModel As System.Windows.Forms.ComboBox
    Friend WithEvents tboxIp As System.Windows.Forms.TextBox
    Friend WithEvents tboxPrinterName As System.Windows.Forms.TextBox
    Friend WithEvents btn_CreatePort As System.Windows.Forms.Button
    Friend WithEvents checkboxDefaultPrinter As System.Windows.Forms.CheckBox
    Friend WithEvents checkboxIsbidi As System.Windows.Forms.CheckBox
    Friend WithEvents btnSimpleinstall As System.Windows.Forms.Button
    Friend WithEvents btnInstall As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnDelQeueu As System.Windows.Forms.Button
    Private WithEvents WebBrowser1 As System.Windows.Forms.WebBrowser
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel

End Class
