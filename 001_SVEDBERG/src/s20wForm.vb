Public Class s20wForm
    ''' <summary>
    ''' Set by Ok. Closing the form any other way reports a cancel through WasAborted, which the
    ''' callers test before converting.
    ''' </summary>
    Private mblnAccepted As Boolean
    Private mblnSettingButtons As Boolean

    Private Sub s20wForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        mblnSettingButtons = True
        With gfitCurrentFit.Data
            txtTemp.Value = .Scans.SampleTemp
            txtDensity.Value = .SolventDensity
            txtViscosity.Value = .SolventViscosity
            txtVbar.Value = .Vbar(0)
            txtVbar20.Value = .Vbar20
            chkCalcVbar20.Checked = .CalcVbar
        End With
        ' Each box keeps the text first shown, so a value left untouched is not rounded to it.
        For Each box As MyControls.FloatBox In New MyControls.FloatBox() {txtTemp, txtDensity, txtViscosity, txtVbar, txtVbar20}
            box.Tag = box.Text
        Next
        mblnSettingButtons = False
        ShowVbar20()
    End Sub

    ''' <summary>
    ''' With the box checked, vbar(20) follows vbar(T) by 0.000425 mL/g per degree, as the program
    ''' derives it elsewhere: 0.7368 at 4 °C gives 0.73.
    ''' </summary>
    Private Sub ShowVbar20()
        If mblnSettingButtons Then Return
        txtVbar20.ReadOnly = chkCalcVbar20.Checked
        If chkCalcVbar20.Checked Then txtVbar20.Value = txtVbar.Value - 0.000425 * (txtTemp.Value - 20)
    End Sub

    Private Sub Inputs_Changed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCalcVbar20.CheckedChanged, txtVbar.Leave, txtTemp.Leave
        ShowVbar20()
    End Sub

    Private Function Changed(ByVal box As MyControls.FloatBox) As Boolean
        Return box.Text <> CStr(box.Tag)
    End Function

    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        Dim i As Integer
        With gfitCurrentFit.Data
            If Changed(txtTemp) Then .Scans.SampleTemp = txtTemp.Value
            If Changed(txtDensity) Then .SolventDensity = txtDensity.Value
            If Changed(txtViscosity) Then .SolventViscosity = txtViscosity.Value
            ' One vbar serves every species in s(20,w) units.
            If Changed(txtVbar) Then
                For i = 0 To UBound(.Vbar)
                    .Vbar(i) = txtVbar.Value
                Next i
            End If
            .CalcVbar = chkCalcVbar20.Checked
            If .CalcVbar Then
                .Vbar20 = .Vbar(0) - 0.000425 * (.Scans.SampleTemp - 20)
            ElseIf Changed(txtVbar20) Then
                .Vbar20 = txtVbar20.Value
            End If
            ' s(20,w) = s * (viscosity(T) / 1.002) * (1 - vbar(20) * 0.998234) / (1 - vbar(T) * density(T)),
            ' with water's viscosity (cp) and density (g/mL) at 20 °C. DRatio as RestoreFitSpecial
            ' computes it.
            .SRatio = .SolventViscosity * (1 - .Vbar20 * 0.998234) / (1.002 * (1 - .Vbar(0) * .SolventDensity))
            .DRatio = .SolventViscosity * (20 + 273.15) / (1.002 * (.Scans.SampleTemp + 273.15))
        End With
        mblnAccepted = True
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub s20wForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Not mblnAccepted Then gfitCurrentFit.WasAborted = True
    End Sub
End Class
