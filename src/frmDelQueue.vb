Imports System.Threading

Public Class frmDelQueue
    ''' <summary>
    ''' On load, start the marquee animation and run the queue deletion on the worker so the form
    ''' stays responsive.
    ''' </summary>
    Private Sub frmDelQueue_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lblDelQeueu.Text = "프린터 대기문서 삭제중"
        ProgressbarDelQeueu.Style = ProgressBarStyle.Marquee
        ProgressbarDelQeueu.MarqueeAnimationSpeed = 100
        BackgroundWorker1.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' PrinterTools.Delqueue returns an array: element 0 is "true" on success, element 1 holds the
    ''' failure text. The outcome is passed on through isDelQeueuOk.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Dim rtn() As String = PrinterTools.Delqueue()
        If rtn(0) = "true" Then
            isDelQeueuOk = True
        Else
            MessageBox.Show("프린터 대기문서 삭제실패: " + rtn(1))
            isDelQeueuOk = False
        End If
    End Sub

    ''' <summary>
    ''' Stop the marquee, pause one second, then close.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        ProgressbarDelQeueu.MarqueeAnimationSpeed = 0
        Thread.Sleep(1000)
        Me.Close()
    End Sub
End Class
