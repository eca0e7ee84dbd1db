''' <summary>
''' Shows the critical F ratio for a confidence percentage and two degree-of-freedom counts in
''' F_Output. On load, a completed current fit seeds the spinners with its parameter count and NDF.
''' The ratio is computed once on load, then again whenever a spinner or the percentage text
''' changes.
''' </summary>
Public Class F_stat_calc_form
    Private mblnSettingButtons As Boolean

    ''' <summary>
    ''' The percentage becomes 1 minus its fraction, so 95 passes 0.05 to CriticalF.
    ''' </summary>
    Private Sub spnFirstDegrees_ValueChanged(sender As System.Object, e As System.EventArgs) Handles spnFirstDegrees.ValueChanged
        If mblnSettingButtons Then Return
        'Value changed, recalculate the output critical f ratio probability

        F_Output.Value = FDISTRIB.CriticalF(1 - Probability.Value / 100, _
                                            spnFirstDegrees.Value, _
                                            spnSecondDegrees.Value)

    End Sub

    Private Sub spnSecondDegrees_ValueChanged(sender As System.Object, e As System.EventArgs) Handles spnSecondDegrees.ValueChanged
        If mblnSettingButtons Then Return
        'Value changed, recalculate the output critical f ratio probability

        F_Output.Value = FDISTRIB.CriticalF(1 - Probability.Value / 100, _
                                            spnFirstDegrees.Value, _
                                            spnSecondDegrees.Value)


    End Sub

    Private Sub Probability_TextChanged(sender As System.Object, e As System.EventArgs) Handles Probability.TextChanged
        If mblnSettingButtons Then Return
        ' Only values strictly between 0 and 100 recompute the ratio.
        If (NUMINPUT.CvSng(Probability.Text) > 0) And (NUMINPUT.CvSng(Probability.Text) < 100) Then

            F_Output.Value = FDISTRIB.CriticalF(1 - NUMINPUT.CvSng(Probability.Text) / 100, _
                                           spnFirstDegrees.Value, _
                                           spnSecondDegrees.Value)


        Else
            ' Invalid text leaves F_Output at its last value.
            Beep()
            Probability.Focus()
        End If
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles OkButton.Click
        Me.Close()
    End Sub

    Private Sub F_stat_calc_form_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.HelpProvider1.HelpNamespace = gfrmMainForm.HelpProvider1.HelpNamespace

        If gfitCurrentFit.FitCompleted Then
            lblDegFreedom.Text = Format(gfitCurrentFit.GetNDF(), "#,###,##0")
            ' Parameters are points minus degrees of freedom, so 20 points with 17 NDF shows 3.
            lblNParms.Text = Format(gfitCurrentFit.NPts - gfitCurrentFit.GetNDF(), "#,###,##0")

            ' The flag stops the spinner handlers from recomputing after each of the two
            ' assignments.
            mblnSettingButtons = True
            spnFirstDegrees.Value = gfitCurrentFit.NPts - gfitCurrentFit.GetNDF()
            spnSecondDegrees.Value = gfitCurrentFit.GetNDF
            mblnSettingButtons = False
        Else
            ' Without a completed fit, the spinners keep whatever values they already hold.
            lblDegFreedom.Text = "0"
            lblNParms.Text = "0"
        End If

        ' Runs in both branches and does not check the percentage range the way the text handler
        ' does.
        F_Output.Value = FDISTRIB.CriticalF(1 - NUMINPUT.CvSng(Probability.Text) / 100, _
                                            spnFirstDegrees.Value, _
                                            spnSecondDegrees.Value)
    End Sub

End Class
