Imports System.IO
Imports SVEDBERG

''' <summary>Slips in the pages' own code that gave wrong results, each tried as a user would.</summary>
Public Class PageSlipTests

    <Fact>
    Public Sub DeletingTheSecondToLastScanShiftsTheLastScanDown()
        Dim frm As frmWBMain = NewAnalysis()
        With gfitCurrentFit.Data.Scans
            .Temperature(1) = 20.5! : .Temperature(2) = 20.6!      ' as scans whose temperature lines differ
            .SetEndsRight(2) = 123S      ' as a limit by s leaves it
            Dim LastName As String = .ScanList(2), LastTime As Single = .ElapsedTime(2), LastY As Single = .RawY(50, 2)
            frm.cmdRemoveScans.Enabled = True      ' as the load button leaves it
            frm.lstFileList.SetSelected(1, True)
            frm.cmdRemoveScans.PerformClick()
            Assert.Equal(2S, .HighestIndex)
            Assert.Equal(LastName, .ScanList(1))
            Assert.Equal(LastTime, .ElapsedTime(1))
            Assert.Equal(LastY, .RawY(50, 1))
            Assert.Equal(20.6!, .Temperature(1))
            Assert.Equal(123S, .SetEndsRight(1))
        End With
    End Sub

    <Fact>
    Public Sub LimitingTheBuildupKeepsEveryScansPoints()
        Dim frm As frmWBMain = NewAnalysis(1)
        ' With the 2nd scan unticked, a scan's used position and its number differ.
        frm.cmdBack.PerformClick()
        frm.lstFileList.SetItemChecked(1, False)
        frm.cmdNext.PerformClick()
        Dim Answer = AnsweringYes()
        frm.chkLimitBuildup.Checked = True
        frm.cmdNext.PerformClick()
        Answer.Dispose()
        With gfitCurrentFit
            For j As Integer = 1 To .NSets - 1
                Assert.Equal(.SetCounts(0), .SetCounts(j))
            Next
            Assert.Equal(2, .NSets)
            Assert.True(.SetCounts(0) > 2)
        End With
    End Sub

    ''' <summary>Back on the meniscus page, ticking Limit cuts the fit data already built at the new limit.</summary>
    <Fact>
    Public Sub ALimitTickedOnBuiltDataCutsTheBuildup()
        Dim frm As frmWBMain = NewAnalysis(2)
        Dim Counts As Short() = CType(gfitCurrentFit.SetCounts.Clone(), Short())
        frm.cmdBack.PerformClick()
        Dim Answer = AnsweringYes()
        gfitCurrentFit.Data.BuildupFactor = 0.5!      ' as set in Preferences, so the plateau exceeds the limit
        frm.chkLimitBuildup.Checked = True
        frm.cmdNext.PerformClick()
        Answer.Dispose()
        Assert.True(gfitCurrentFit.Data.BuildupExceeded)
        Assert.True(gfitCurrentFit.SetCounts(2) < Counts(2))
    End Sub

    ''' <summary>With the 2nd scan unticked, Limit S(min) starts each scan's range at its own radius for that s.</summary>
    <Fact>
    Public Sub LimitingSMinWithAScanUntickedStartsEachScanAtThatS()
        Dim frm As frmWBMain = NewAnalysis(1)
        frm.cmdBack.PerformClick()
        frm.lstFileList.SetItemChecked(1, False)
        frm.cmdNext.PerformClick()
        Dim Answer = AnsweringYes()
        frm.cmdNext.PerformClick()
        frm.txtSMin.Text = "3"
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm.chkLimitSMin, {EventArgs.Empty})
        Answer.Dispose()
        With gscnCurrentScans
            For i As Integer = 0 To .UsedScans - 1
                Dim Left As Integer = .SetEndsLeft(.SetMap(i))
                Dim S = Function(k As Integer) Math.Log(.DespikedX(k, i) / .Meniscus) * 1.0E+13 / .ForceIntegral(.SetMap(i))
                Assert.True(S(Left) >= 3 AndAlso S(Left - 1) < 3)
            Next
        End With
    End Sub

    ''' <summary>
    ''' From the model page, goes back to the load page, picks FileName in the baseline dialog (Nothing
    ''' cancels it, which removes the baseline) and returns; gives a point of the fit data then built.
    ''' </summary>
    Private Function FitDataWithBaseline(ByVal frm As frmWBMain, ByVal FileName As String) As Single
        frm.cmdBack.PerformClick() : frm.cmdBack.PerformClick()
        frm.grpBaseline.Enabled = True      ' as the load button leaves it
        Dim Pick = AnsweringFileDialog(FileName, If(FileName Is Nothing, "Cancel", "Open"))
        frm.cmdBaselineSelect.PerformClick()
        frm.cmdNext.PerformClick() : frm.cmdNext.PerformClick()
        Pick.Dispose()
        Return gfitCurrentFit.Y(5, 0)
    End Function

    <Fact>
    Public Sub AChangedOrRemovedBaselineIsUsedInTheNextFitData()
        Dim frm As frmWBMain = NewAnalysis(2)
        Dim Plain As Single = gfitCurrentFit.Y(5, 0)
        Dim WithFirst As Single = FitDataWithBaseline(frm, Path.Combine(DataDir(), "scan1.RA1"))
        Dim WithSecond As Single = FitDataWithBaseline(frm, Path.Combine(DataDir(), "scan3.RA1"))
        Dim Removed As Single = FitDataWithBaseline(frm, Nothing)
        Assert.NotEqual(Plain, WithFirst)
        Assert.NotEqual(WithFirst, WithSecond)
        Assert.Equal(Plain, Removed)
    End Sub

    ''' <summary>An intensity baseline (.RI1) in a folder whose name holds a dot is read by channel.</summary>
    <Fact>
    Public Sub AnIntensityBaselineInAFolderWithADotAsksForItsChannel()
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "svedberg.test-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Folder)
        File.Copy(Path.Combine(DataDir(), "scan1.RA1"), Path.Combine(Folder, "base.RI1"))
        Dim Asked As Boolean
        WhenShown(Of frmIntensity)(Sub(d) Asked = True)
        FitDataWithBaseline(NewAnalysis(2), Path.Combine(Folder, "base.RI1"))
        Directory.Delete(Folder, True)
        Assert.True(Asked)
    End Sub

    ''' <summary>
    ''' Normal residuals (3000, in 3 sets): the bin-count search and a chosen count of bins each
    ''' give an even count whose expected counts follow the normal curve in every bin.
    ''' </summary>
    <Fact>
    Public Sub ResidualHistogramExpectsNormalCountsInEveryBin()
        Dim Fit As WBFit = NewAnalysis(0, False).Fit
        Dim Rnd As New System.Random(1), SumSq As Double
        Fit.NSets = 3 : Fit.NPts = 3000 : Fit.SetCounts = {1000S, 1000S, 1000S}
        ReDim Fit.Resid(999, 2)
        For i As Integer = 0 To 2999
            Fit.Resid(i Mod 1000, i \ 1000) = CSng(0.004 * Math.Sqrt(-2 * Math.Log(1 - Rnd.NextDouble())) * Math.Cos(2 * Math.PI * Rnd.NextDouble()))
            SumSq += Fit.Resid(i Mod 1000, i \ 1000) ^ 2
        Next
        Fit.RMS = CSng(Math.Sqrt(SumSq / 3000))
        For Each Bars As Integer In {0, 11}
            Fit.CalcH(Bars)
            Assert.Equal(0, Bars Mod 2)
            Assert.All(Fit.ExpectedResidualFrequencies, Sub(e) Assert.True(e > 0))
            Assert.InRange(Fit.HScore, 0!, 0.05!)
        Next
    End Sub

    ''' <summary>A fit of under 800 residuals (the test scans) is drawn in the least count of bins, 10.</summary>
    <Fact>
    Public Sub ResidualHistogramOfASmallFitIsDrawn()
        Dim frm As frmWBMain = FittedAnalysis()
        Dim Answer = AnsweringYes()
        frm.cmbGraphList.SelectedIndex = 4
        Answer.Dispose()
        Assert.Equal(10, frm.Fit.ExpectedResidualFrequencies.Length)
    End Sub

    ''' <summary>
    ''' Residual signs + + + - and - - + + are two runs in each set: 4 runs of 5 positive and 3
    ''' negative residuals, where 2 · 5 · 3 / 8 + 1 = 4.75 runs are expected.
    ''' </summary>
    <Fact>
    Public Sub RunsTestCountsEveryRunOfEachSet()
        Dim Fit As WBFit = NewAnalysis(0, False).Fit
        Fit.NSets = 2 : Fit.SetCounts = {4S, 4S}
        Fit.Resid = New Single(,) {{0.1!, -0.1!}, {0.1!, -0.1!}, {0.1!, 0.1!}, {-0.1!, 0.1!}}
        Fit.CalcZ()
        Assert.Equal(Math.Abs(4 - 4.75) / Math.Sqrt(2 * 5 * 3 * (2 * 5 * 3 - 8) / (8 ^ 2 * 7)), Fit.ZScore, 4)
    End Sub

    <Fact>
    Public Sub ATypedMeniscusGuessIsUsed()
        Dim frm As frmWBMain = NewAnalysis(3)
        Dim Box As MyControls.FloatBox = frm.txtParmGuess.First(Function(b) CStr(b.Tag) = "18")
        ' The box is entered, the value typed, Enter pressed and the box left.
        For Each Handler As String In {"OnEnter", "OnKeyPress", "OnLeave"}
            If Handler = "OnKeyPress" Then Box.Text = "6.01"
            Dim e As EventArgs = If(Handler = "OnKeyPress", New KeyPressEventArgs(ChrW(13)), EventArgs.Empty)
            GetType(Control).GetMethod(Handler, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Box, {e})
        Next
        Assert.False(frm.IsDisposed)
        Assert.Equal(6.01!, gfitCurrentFit.Parms(18))
        ' A box left holding no number keeps the guess.
        Dim Answer = AnsweringYes()
        Box.Text = "-"
        GetType(Control).GetMethod("OnLeave", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Box, {EventArgs.Empty})
        Answer.Dispose()
        Assert.Equal(6.01!, gfitCurrentFit.Parms(18))
    End Sub

    ''' <summary>The data type chosen on the load page is the only type flag left set.</summary>
    <Fact>
    Public Sub ChoosingADataTypeClearsTheOtherTypes()
        Dim frm As frmWBMain = NewAnalysis(0, False)
        With frm.Fit.Data.Scans
            frm.optFluorescence.Checked = True
            Assert.True(.Fluorescence)
            frm.optInterference.Checked = True
            Assert.True(.Interference)
            Assert.False(.Fluorescence)
            frm.optFluorescence.Checked = True
            frm.optAbsorbance.Checked = True
            Assert.False(.Fluorescence Or .Interference)
        End With
    End Sub

    ''' <summary>The model signal that the TIN and residual graphs take is the fitted curve less the baseline offset.</summary>
    <Fact>
    Public Sub TheModelSignalIsTheFitLessTheOffset()
        Dim frm As frmWBMain = FittedAnalysis()
        With frm.Fit
            .Parms(20) = 0.1!
            Dim Curve As Double = .fcn(50, 0)
            Assert.Equal(Curve - 0.1, .CalcSignal(.X(50, 0), 0), 4)
        End With
    End Sub

    <Fact>
    Public Sub AFitWithRadiallyInvariantNoiseCompletes()
        Dim frm As frmWBMain = NewAnalysis(2)
        Dim Answer = AnsweringYes()
        frm.chkRIN.Checked = True
        frm.cmdNext.PerformClick()
        frm.cmdNext.PerformClick()
        frm.cmdFit.PerformClick()
        Answer.Dispose()
        With gfitCurrentFit
            Assert.True(.DoRIN)
            Assert.True(.FitCompleted)
            ' The fitted curves lie on the data: a plain fit of these scans leaves an RMS of 0.0016, and their offset is 0.
            Assert.InRange(.RMS, 0!, 0.003!)
            Assert.All(.RIN, Sub(r) Assert.InRange(r, -0.003!, 0.003!))
        End With
    End Sub

    <Fact>
    Public Sub AFittedAnalysisCanBeFittedAgain()
        Dim frm As frmWBMain = FittedAnalysis()
        Dim Fitted As Single() = CType(gfitCurrentFit.Parms.Clone(), Single())
        Dim Answer = AnsweringYes()
        frm.cmdBack.PerformClick()
        frm.cmdFit.PerformClick()
        Answer.Dispose()
        Assert.Equal(2, Split(frm.rtbLog.Text, "Fit Completed").Length - 1)
        Assert.Equal(Fitted(1), gfitCurrentFit.Parms(1), 3)
        ' Saved, reopened from the recent list and fitted again.
        Answer = AnsweringYes()
        Dim Reopened As frmWBMain = ReopenedFromRecentList(frm)
        Reopened.cmdBack.PerformClick()
        Reopened.cmdFit.PerformClick()
        Answer.Dispose()
        Assert.Equal(1, Split(Reopened.rtbLog.Text, "Fit Completed").Length - Split(frm.rtbLog.Text, "Fit Completed").Length)
        Assert.Equal(Fitted(1), Reopened.Fit.Parms(1), 3)
    End Sub

    ''' <summary>Back on the meniscus page, a new data end rebuilds the fit data over the new range.</summary>
    <Fact>
    Public Sub ANewDataEndRebuildsTheFitData()
        Dim frm As frmWBMain = NewAnalysis(2)
        frm.cmdBack.PerformClick()
        frm.txtBaseCutoff.Text = "6.8"
        GetType(Control).GetMethod("OnLeave", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm.txtBaseCutoff, {EventArgs.Empty})
        frm.cmdNext.PerformClick()
        With gfitCurrentFit
            Assert.Equal(6.8!, .FitRMax)
            Assert.InRange(.X(.SetCounts(0) - 1, 0), 6.78!, 6.8!)
        End With
    End Sub

End Class
