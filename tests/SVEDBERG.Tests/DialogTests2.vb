Imports SVEDBERG

''' <summary>
''' The bounds, s(20,w) and mass/diffusion dialogs, each driven as a user would (a timer
''' fills the open dialog and clicks its button) from the code that opens or reads it.
''' </summary>
Public Class DialogTests2

    <Fact>
    Public Sub LimitTypedInBoundsFormBecomesTheFitsBound()
        Dim frm As frmWBMain = NewAnalysis(3)
        ' In ParmBounds the first index picks the bound (1 for the rightmost box, the upper) and
        ' the second picks the parameter; the lower bound is kept so the test can check that it is
        ' left alone.
        Dim Before As Single = gfitCurrentFit.ParmBounds(0, 1)
        WhenShown(Of BoundsForm)(Sub(f)
                                     ' The upper box on the row labelled s(1).
                                     Dim lbl As Label = f.Panel1.Controls.OfType(Of Label)().First(Function(l) l.Text.StartsWith("s(1)"))
                                     ' A box within 10 pixels of the label's Top sits on that
                                     ' label's row, and ordering the row by Left makes the last
                                     ' box the upper bound.
                                     Dim box As MyControls.FloatBox = f.Panel1.Controls.OfType(Of MyControls.FloatBox)().Where(Function(b) Math.Abs(b.Top - lbl.Top) < 10).OrderBy(Function(b) b.Left).Last()
                                     box.Text = "7.5"
                                     f.OkButton.PerformClick()
                                 End Sub)
        frm.cmdSetBounds.PerformClick()
        Assert.Equal(7.5!, gfitCurrentFit.ParmBounds(1, 1))
        Assert.Equal(Before, gfitCurrentFit.ParmBounds(0, 1))
        ' A changed bound marks the analysis as unsaved.
        Assert.True(frm.IsDirty)
    End Sub

    <Fact>
    Public Sub S20wDialogValuesSetTheConversion()
        Dim frm As frmWBMain = NewAnalysis(2)
        ' Water's density at 20 °C, twice its viscosity: s(20,w) and D(20,w) are twice s and D.
        WhenShown(Of s20wForm)(Sub(f)
                                   f.txtTemp.Text = "20.0"
                                   f.txtDensity.Text = "0.998234"
                                   f.txtViscosity.Text = "2.004"
                                   f.txtVbar.Text = "0.73"
                                   ' With the calculated value off, the typed vbar20 equals vbar,
                                   ' and the density equals water's at 20 °C, so the buoyancy
                                   ' terms cancel. Only the viscosity ratio is left: 2.004 / 1.002
                                   ' = 2.
                                   f.chkCalcVbar20.Checked = False
                                   f.txtVbar20.Text = "0.73"
                                   f.OkButton.PerformClick()
                               End Sub)
        ' Flipping the box, whatever it starts as, raises its change event, and that event opens
        ' the dialog.
        frm.chkConvertS20w.Checked = Not frm.chkConvertS20w.Checked
        Assert.True(gfitCurrentFit.Data.IsS20w)
        ' An internal s of 1 for parameter 1 must show as 2 once it is converted to s(20,w).
        Assert.Equal(2.0, gfitCurrentFit.IntToExt(1.0!, 1), 4)
        Assert.Equal(2.0, gfitCurrentFit.Data.DRatio, 4)
    End Sub

    <Fact>
    Public Sub CalculatorGivesTheProgramsDiffusionAndMass()
        NewAnalysis(0)
        gfitCurrentFit.Data.Vbar(0) = 0.73!
        gscnCurrentScans.SampleTemp = 4
        Dim D, M As Single
        WhenShown(Of MWCalcForm)(Sub(f)
                                     f.txtS.Text = "4.5"
                                     f.txtFRatio.Text = "1"
                                     ' D and M are read while the dialog is still open, before OK
                                     ' closes it.
                                     D = f.txtD.Value
                                     M = f.txtM.Value
                                     f.OkButton.PerformClick()
                                 End Sub)
        gfrmMainForm.mnuDoMWCalc.PerformClick()
        ' Single arithmetic can differ in the last digits, so the ratio is allowed 0.1% either
        ' way.
        Assert.InRange(D / DfromS(4.5!), 0.999, 1.001)
        gfitCurrentFit.DoMW = True
        gfitCurrentFit.kDaUnits = WBFit.MWUnitsEnum.TrueM
        ' With DoMW and true mass units set, SetScaleTable makes IntToExt of parameter 2 turn the
        ' ratio s/D into a mass. Here that ratio is 4.5 / DfromS(4.5).
        SetScaleTable()
        Assert.InRange(M / gfitCurrentFit.IntToExt(4.5! / DfromS(4.5!), 2), 0.999, 1.001)
    End Sub

    ''' <summary>A link made in the constraints dialog is dropped by Cancel and kept by OK.</summary>
    <Fact>
    Public Sub ConstraintsDialogDropsALinkOnCancelAndKeepsItOnOk()
        Dim frm As frmWBMain = NewAnalysis(2)
        ' Two species are needed so that the first one has another species to link to.
        frm.spnSpecies.Value = 2
        WhenShown(Of ConstraintForm)(Sub(f)
                                         f._optLinkTo_1.Checked = True
                                         f.CancelButton_Renamed.PerformClick()
                                     End Sub)
        frm.cmdSetConstraints.PerformClick()
        ' Cancel must leave both the constraint count and the switch at zero.
        Assert.Equal(0, CInt(gfitCurrentFit.NumSConstraints))
        Assert.Equal(0, CInt(gfitCurrentFit.DoConstraints))
        WhenShown(Of ConstraintForm)(Sub(f)
                                         f._optLinkTo_1.Checked = True
                                         f.OkButton.PerformClick()
                                     End Sub)
        frm.cmdSetConstraints.PerformClick()
        ' OK keeps exactly the one link.
        Assert.Equal(1, CInt(gfitCurrentFit.NumSConstraints))
    End Sub

    ''' <summary>The F-statistics calculator opens on the fit's own critical F: as many parameters as were fitted.</summary>
    <Fact>
    Public Sub FStatisticsCalculatorGivesTheFitsCriticalF()
        FittedAnalysis()
        Dim Shown, Expected As Single
        WhenShown(Of F_stat_calc_form)(Sub(f)
                                           Shown = f.F_Output.Value
                                           ' The Probability box holds a percent, so 1 - p/100 is
                                           ' passed to CriticalF, with NParms and GetNDF as the
                                           ' two degrees of freedom.
                                           Expected = FDISTRIB.CriticalF(1 - NUMINPUT.CvSng(f.Probability.Text) / 100, gfitCurrentFit.NParms, gfitCurrentFit.GetNDF())
                                           f.OkButton.PerformClick()
                                       End Sub)
        gfrmMainForm.mnuFStatisticsCalculator.PerformClick()
        Assert.InRange(Shown / Expected, 0.999, 1.001)
    End Sub

End Class
