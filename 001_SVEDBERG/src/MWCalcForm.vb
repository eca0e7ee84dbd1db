Public Class MWCalcForm
    ''' <summary>
    ''' D and M for a sedimentation coefficient and frictional ratio, at the sample conditions of
    ''' the current analysis, which DfromS reads. D = DfromS(s) / (f/f0)^1.5, the relation the
    ''' starting guesses use; M (kDa) = s / D times the TrueM mass factor of SetScaleTable.
    ''' </summary>
    Private Sub MWCalcForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblTemp.Text = Format(gscnCurrentScans.SampleTemp, "#0.0")
        lblVbar.Text = Format(gfitCurrentFit.Data.Vbar(0), "0.0000")
        lblDensity.Text = Format(gfitCurrentFit.Data.SolventDensity, "0.000000")
        lblViscosity.Text = Format(gfitCurrentFit.Data.SolventViscosity, "0.0000")
        Calculate()
    End Sub

    Private Sub Inputs_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtS.TextChanged, txtFRatio.TextChanged
        If Me.Visible Then Calculate()
    End Sub

    Private Sub Calculate()
        Dim S As Single = txtS.Value
        Dim D As Single
        ' Only positive s and a ratio of at least 1 give results; otherwise the last ones stay.
        If S <= 0 Or txtFRatio.Value < 1 Then Return
        D = CSng(DfromS(S) / Math.Pow(txtFRatio.Value, 1.5))
        txtD.Value = D
        txtM.Value = CSng(S / D * (gscnCurrentScans.SampleTemp + 273.15) * 0.0831451 / (1 - gfitCurrentFit.Data.Vbar(0) * gfitCurrentFit.Data.SolventDensity))
    End Sub

    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        Me.Close()
    End Sub
End Class
