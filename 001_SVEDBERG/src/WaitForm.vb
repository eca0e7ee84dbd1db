''' <summary>
''' Progress window of the confidence-interval, bootstrap and Monte Carlo runs. The run writes
''' Label2 and ProgressBar1 while the window is visible; Cancel aborts the current fit's run.
''' </summary>
Public Class WaitForm

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        gfitCurrentFit.AbortOperation()
        cmdCancel.Enabled = False
    End Sub

End Class
