Imports SVEDBERG

''' <summary>The Claverie simulation and confidence-interval buttons, pressed as a user would.</summary>
Public Class ClaverieAndConfidenceTests

    <Fact>
    Public Sub ClaverieButtonLoadsTheSimulatedScans()
        Dim frm As frmWBMain = NewAnalysis(0, False)
        WhenShown(Of ClavForm)(Sub(f)
                                   f.txtNumSets.Value = 5
                                   f.txtNumPts.Value = 201
                                   f.optInt.Checked = True
                                   f.OkButton.PerformClick()
                               End Sub)
        frm.cmdClaverie.PerformClick()
        With gfitCurrentFit.Data.Scans
            Assert.Equal(5, .HighestIndex)
            Assert.Equal(5, frm.lstFileList.Items.Count)
            Assert.Equal(201, .SetPoints(4))
            Assert.True(.Interference)
            ' The loading concentration stays on the plateau, below it near the base.
            Assert.InRange(.RawY(100, 0), 0.9 * frm.ClaverieParms.LoadC, 1.01 * frm.ClaverieParms.LoadC)
        End With
        Assert.True(frm.IsDirty)
    End Sub

    ''' <summary>Computes the intervals of a fit of the test scans by the method Search picks in the dialog; each must hold its fitted value.</summary>
    Private Shared Sub IntervalsBracketTheFittedValues(ByVal Search As Func(Of ConfidenceForm, RadioButton))
        Dim frm As frmWBMain = FittedAnalysis()
        Dim Fit As WBFit = gfitCurrentFit
        Assert.True(Fit.FitCompleted)
        WhenShown(Of ConfidenceForm)(Sub(f)
                                         Search(f).Checked = True
                                         f.OkButton.PerformClick()
                                     End Sub)
        frm.cmdComputeConfidence.PerformClick()
        Assert.True(Fit.ConfidenceIntervalsComputed)
        For j As Integer = 0 To Fit.NParms - 1
            Dim Value As Single = Fit.Parms(Fit.ParmsMap(j))
            Assert.True(Fit.ConfidenceIntervals(j, 0) < Value And Value < Fit.ConfidenceIntervals(j, 1), Fit.ParmLabels(Fit.ParmsMap(j)))
        Next
    End Sub

    <Fact>
    Public Sub FStatisticSearchBracketsTheFittedValues()
        IntervalsBracketTheFittedValues(Function(f) f.optVectorOnly)
    End Sub

    ''' <summary>Each parameter held in turn while the others are refitted.</summary>
    <Fact>
    Public Sub RefittingSearchBracketsTheFittedValues()
        IntervalsBracketTheFittedValues(Function(f) f.optFullFit)
    End Sub

    ''' <summary>Bootstrap chosen in the dialog with 20 rounds refits 20 times and offers the graph of them.</summary>
    <Fact>
    Public Sub BootstrapChosenInTheDialogRunsItsRounds()
        Dim frm As frmWBMain = FittedAnalysis()
        Dim Fit As WBFit = gfitCurrentFit
        Dim ShowIterations As Short = Fit.ShowIterations
        WhenShown(Of ConfidenceForm)(Sub(f)
                                         f.optBootstrapSigma.Checked = True
                                         f.txtRounds.Value = 20
                                         f.OkButton.PerformClick()
                                     End Sub)
        ' A round whose rms is well above the mean brings up a warning, answered.
        Dim Yes As System.Windows.Forms.Timer = AnsweringYes()
        frm.cmdComputeConfidence.PerformClick()
        Yes.Dispose()
        Assert.True(Fit.ConfidenceIntervalsComputed)
        Assert.Equal(20, Fit.ParameterSets.GetLength(1))
        Assert.True(frm.cmdGraphBootstrap.Enabled)
        ' The iteration display is left as the fit had it.
        Assert.Equal(ShowIterations, Fit.ShowIterations)
    End Sub

End Class
