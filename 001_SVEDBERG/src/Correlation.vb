Public Class Correlation
    ''' <summary>
    ''' NLLSQClass.FillCorrelationGrid fills Grid1 before the form is shown; Ok only closes it.
    ''' </summary>
    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        Me.Close()
    End Sub
End Class
