''' <summary>
''' Installs a printer driver from an INF file on a background thread while a marquee progress bar
''' runs, then closes itself. Load starts the worker. DoWork builds the INF path from
''' Globals.TempPath and Globals.InfName, calls PrinterTools.InstDrv, and sets Globals.isInstdrvOk.
''' RunWorkerCompleted stops the animation and closes the form.
''' </summary>
Public Class frmInstDrv
    Private Sub probarInstDrv_Click(sender As Object, e As EventArgs) Handles probarInstDrv.Click

    End Sub

    Private Sub frmInstDrv_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        probarInstDrv.Style = ProgressBarStyle.Marquee
        probarInstDrv.MarqueeAnimationSpeed = 100
        BackgroundWorker1.RunWorkerAsync()
    End Sub

    Private Sub BackgroundWorker1_DoWork(sender As Object,
        e As System.ComponentModel.DoWorkEventArgs) _
       Handles BackgroundWorker1.DoWork
        Dim strReturn As String()
        Dim strInfName As String
        strInfName = IO.Path.Combine(Globals.TempPath, Globals.InfName)

        strReturn = PrinterTools.InstDrv(strInfName)

        ' Element 0 holds the status and element 1 the message; any value other than exactly
        ' "true" counts as failure and shows that message.
        If strReturn(0) = "true" Then
            Globals.isInstdrvOk = True
        Else
            MessageBox.Show(strReturn(1))
            Globals.isInstdrvOk = False
        End If


    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        probarInstDrv.MarqueeAnimationSpeed = 0
        ' An exception thrown in DoWork arrives here as e.Error instead of propagating, so the
        ' flag is forced to False before closing.
        If e.Error IsNot Nothing Then Globals.isInstdrvOk = False
        Me.Close()
    End Sub
End Class
