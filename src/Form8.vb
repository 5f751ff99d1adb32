''' <summary>
''' A progress window whose bar is driven by PercentProgress. PerUp sets that value from any thread,
''' and BackgroundWorker1 triggers a redraw from it every 100 ms until the form closes.
''' </summary>
Public Class Form8
    Public PercentProgress As Integer = 0
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick

    End Sub

    Sub PerUp(ByVal val As Integer)
        PercentProgress = val
        If (ProgressBar1.InvokeRequired) Then
            ' Off the bar's thread, PerUp re-runs itself through Invoke, and Exit Sub stops the
            ' calling thread from touching the control.
            ProgressBar1.Invoke(New Action(Sub()
                                               PerUp(val)
                                           End Sub))
            Exit Sub
        Else
            ProgressBar1.Value = PercentProgress
        End If
        ProgressBar1.PerformStep()
        Me.Update()
        ProgressBar1.Update()
        ProgressBar1.PerformStep()
    End Sub

    Private Sub Form8_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub BackgroundWorker1_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Dim i As Integer = 1
        Do
            ' Resetting i each pass leaves it at 2 after the increment, so the loop repeats until
            ' cancellation sets 25, giving 26.
            i = 1
            BackgroundWorker1.ReportProgress(1)
            If BackgroundWorker1.CancellationPending Then
                i = 25
            End If
            Threading.Thread.Sleep(100)
            i += 1
        Loop While (i <= 5)

    End Sub
    Private Sub BackgroundWorker1_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles BackgroundWorker1.ProgressChanged
        ' The reported progress value is ignored; the bar shows whatever PerUp last stored.
        ProgressBar1.Value = PercentProgress
        ProgressBar1.Update()
        Me.Update()
    End Sub

    Private Sub Form8_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        BackgroundWorker1.CancelAsync()
    End Sub
End Class
