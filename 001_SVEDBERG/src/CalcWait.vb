''' <summary>
''' Wait window of a long table export. The caller writes TextBox1 and ProgressBar1 and re-enables
''' the main form when done; Cancel sets the current fit's WasAborted, which the export loop
''' checks after each DoEvents.
''' </summary>
Public Class CalcWait

    Private Sub CalcWait_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        gfrmMainForm.Enabled = False
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        gfitCurrentFit.WasAborted = True
    End Sub

End Class
