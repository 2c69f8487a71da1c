''' <summary>
''' Adds a printer on a background thread while a Korean status label and a marquee bar are shown,
''' then closes itself. Load starts the worker. DoWork passes the printer, port and model names,
''' plus the bidirectional and default flags, from Globals to PrinterTools.AddPrinter and sets
''' Globals.isInstPrnOk.
''' </summary>
Public Class frmInstPrn
    Private Sub frmInstPrn_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lblInstPrn.Text = "프린터 설치중"
        ProgressBarInstPrn.Style = ProgressBarStyle.Marquee
        ProgressBarInstPrn.MarqueeAnimationSpeed = 100

        BackgroundWorker1.RunWorkerAsync()
    End Sub
    Private Sub BackgroundWorker1_DoWork(sender As Object,
        e As System.ComponentModel.DoWorkEventArgs) _
       Handles BackgroundWorker1.DoWork
        Dim strReturn As String()
        ' Do some time-consuming work on this thread.
        strReturn = PrinterTools.AddPrinter(Globals.PrinterName,
                               Globals.PortName,
                               Globals.ModelName,
                               Globals.isBidi,
                               Globals.isDefault)
        ' Only an exact "true" in element 0 counts as success; otherwise element 1 is shown after
        ' a failure prefix.
        If strReturn(0) = "true" Then
            Globals.isInstPrnOk = True
        Else
            MessageBox.Show("프린터 설치 실패: " & strReturn(1))
            Globals.isInstPrnOk = False
        End If


    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        ProgressBarInstPrn.MarqueeAnimationSpeed = 0
        ' This runs on the UI thread, so the form stays visible but unresponsive for one second
        ' with the bar stopped before it closes.
        Threading.Thread.Sleep(1000)
        Me.Close()
    End Sub
End Class
