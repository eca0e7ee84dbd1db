Public Class ConfidenceForm
    ''' <summary>
    ''' The confidence-interval method of gfitCurrentFit and the rounds of a bootstrap or Monte
    ''' Carlo search, stored back into the fit on Ok. ShowDialog returns OK or Cancel. The one
    ''' rounds box shows the Monte Carlo rounds when the fit's method is a Monte Carlo one, else the
    ''' bootstrap rounds; Ok stores it into the rounds the chosen method uses.
    ''' </summary>
    Private Function Methods() As RadioButton()
        ' In the order of ConfidenceSearchEnum, from VectorAndAxes (-1) to MonteCarloSearch (5).
        Return New RadioButton() {optVectorAndAxes, optVectorOnly, optFullFit, optBootstrapSigma, optBootstrapSearch, optMonteCarloSigma, optMonteCarloSearch}
    End Function

    Private Sub ConfidenceForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With gfitCurrentFit
            Methods()(.ConfidenceSearchType + 1).Checked = True
            If .ConfidenceSearchType >= NLLSQClass.ConfidenceSearchEnum.MonteCarloSigma Then txtRounds.Value = .MonteCarloRounds Else txtRounds.Value = .BootstrapRounds
        End With
    End Sub

    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        With gfitCurrentFit
            .ConfidenceSearchType = CType(Array.FindIndex(Methods(), Function(o) o.Checked) - 1, NLLSQClass.ConfidenceSearchEnum)
            If .ConfidenceSearchType >= NLLSQClass.ConfidenceSearchEnum.MonteCarloSigma Then
                .MonteCarloRounds = CInt(txtRounds.Value)
            ElseIf .ConfidenceSearchType >= NLLSQClass.ConfidenceSearchEnum.BootstrapSigma Then
                .BootstrapRounds = CInt(txtRounds.Value)
            End If
        End With
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
