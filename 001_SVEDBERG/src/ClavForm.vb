Public Class ClavForm
    ''' <summary>
    ''' TransferClavData reads the choices: the optical system of the simulated scans, and Check1
    ''' (only when enabled) to add them to the scans already loaded. ShowDialog returns OK or
    ''' Cancel. The simulation's parameters come from gclvCurrentClavParms and go back to it on Ok.
    ''' </summary>
    Private Sub ClavForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With gclvCurrentClavParms
            txtS.Value = .S
            txtD.Value = .D
            txtCdep.Value = .cdep
            txtLoadC.Value = .LoadC
            txtNoise.Value = .Noise
            txtInner.Value = .Inner
            txtMeniscus.Value = .Meniscus
            txtOuter.Value = .Outer
            txtNumPts.Value = .numpts
            txtRPM.Value = .RPM
            txtStart.Value = .Start
            txtInterval.Value = .Interval
            txtNumSets.Value = .NumSets
            txtCalcInterval.Value = .CalcInterval
        End With
        ' Adding needs loaded scans, and the simulation then starts from their optical system.
        Check1.Enabled = gscnCurrentScans.ScansLoaded
        If gscnCurrentScans.ScansLoaded Then
            If gscnCurrentScans.Interference Then
                optInt.Checked = True
            ElseIf gscnCurrentScans.Fluorescence Then
                optFluor.Checked = True
            End If
        End If
    End Sub

    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        ' The simulation runs from the meniscus to the outer radius and reads scans from the inner radius.
        If Not (txtOuter.Value > txtMeniscus.Value AndAlso txtMeniscus.Value >= txtInner.Value) Then
            MsgBox("The radii must be in the order inner <= meniscus < outer.", MsgBoxStyle.Exclamation, TheProgram)
            Exit Sub
        End If
        With gclvCurrentClavParms
            .S = txtS.Value
            .D = txtD.Value
            .cdep = txtCdep.Value
            .LoadC = txtLoadC.Value
            .Noise = txtNoise.Value
            .Inner = txtInner.Value
            .Meniscus = txtMeniscus.Value
            .Outer = txtOuter.Value
            .numpts = txtNumPts.Value
            .RPM = txtRPM.Value
            .Start = txtStart.Value
            .Interval = txtInterval.Value
            .NumSets = txtNumSets.Value
            .CalcInterval = txtCalcInterval.Value
        End With
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
