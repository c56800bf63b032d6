Public Class frmProgress

    ''' <summary>
    ''' Shows the calculations done out of the total and the time since the run started; the
    ''' window closes once the count is done or the run is stopped.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If frmCalc.StopCalc Or frmCalc.iCalc >= frmCalc.iCount Then
            Me.Close()
            Return
        End If
        ProgressBar1.Maximum = frmCalc.iCount
        ProgressBar1.Value = frmCalc.iCalc
        lblCount.Text = "Calculation " & frmCalc.iCalc.ToString() & " of " & frmCalc.iCount.ToString()
        lblTime.Text = "Elapsed time: " & (Date.Now - frmCalc.iTime).ToString("hh\:mm\:ss")
    End Sub

    Private Sub btnStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStop.Click
        frmCalc.StopCalc = True
    End Sub

End Class
