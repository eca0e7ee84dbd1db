Public Class Correlation
    ''' <summary>
    ''' NLLSQClass.FillCorrelationGrid fills Grid1 before the form is shown; Ok only closes it.
    ''' </summary>
    Private Sub Correlation_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The row headers ("correlation with ...") are only known once the grid is filled.
        Grid1.AutoResizeRowHeadersWidth(DataGridViewRowHeadersWidthSizeMode.AutoSizeToAllHeaders)
    End Sub

    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        Me.Close()
    End Sub
End Class
