Option Strict On
Option Explicit On
#Region " Imports "
Imports Gigasoft.ProEssentials
Imports Gigasoft.ProEssentials.Enums
Imports Gigasoft.ProEssentials.EventArg

Imports System.IO
#End Region

Public Class BootStrapGraphDialog

#Region "  Form Vars "

    ''' <summary>
    ''' The option and combobox change handlers fire while Load fills and selects items. This flag
    ''' stops them drawing before setup is complete.
    ''' </summary>
    Dim IsInitialized As Boolean 'Set true when all initialization complete
    Dim CurrentBars As Integer 'Variable: How many bars histogram is using
    Dim crlf As String = ControlChars.CrLf
    Public NeedConfidenceRecalc As Boolean 'set when a round is marked or un-marked as an outlier
    Public RoundsType As String = "Bootstrap" 'changes to Monte Carlo in Dialog1_Load if appropriate

#End Region

#Region "  Form Events "

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub cmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint.Click
        Pesgo1.PeFunction.Dialog.Print(True, 0, 0)
    End Sub

    Private Sub cmdCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCopy.Click
        ' The height keeps the control's aspect ratio. A 320 x 309 graph gives CInt(20000*309/320)
        ' = 19312.
        Pesgo1.PeFunction.Image.MetafileToClipboard(20000, CInt((20000 * Pesgo1.Height) / Pesgo1.Width))
    End Sub

    ''' <summary>
    ''' Comboboxes must be filled and selected before IsInitialized is set. Checking optHistogram
    ''' afterwards raises its CheckedChanged event, which draws the first graph.
    ''' </summary>
    Private Sub Dialog1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Graphing.SetGraphDefaults(Pesgo1) '	Call the subroutine to reset all the defaults parameters on the graph
        Graphing.ClearGraph(Pesgo1)
        Dim gfit As WBFit = Whole_boundary.gfitCurrentFit
        'initialize the comboboxes so that the parameters comboboxes can be readout even if the Input file's max message level is 0
        Dim i As Integer
        For i = 0 To gfit.NParms - 1 '	Loop once for each parameter
            cmbParm1.Items.Add(gfit.ParmLabels(gfit.ParmsMap(i))) 'Initialize parm-1 combobox from parameter list
            cmbParm2.Items.Add(gfit.ParmLabels(gfit.ParmsMap(i))) ' Initialize parm-2 combobox from parameter list
        Next

        For i = 0 To gfit.NParms - 1 'Find first non-wavelength parameter
            If gfit.ParmsMap(i) Mod 3 = 2 Then Exit For
        Next

        If gfit.ParmsMap(i) Mod 3 = 2 Then 'Set parameter 1 to 1st non-wavelength parameter
            cmbParm1.SelectedIndex = i 'Set parameter1 selection = 1st non-wavelength parameter
        Else
            cmbParm1.SelectedIndex = 0 'Else set parameter 1 selection = 1st parameter
        End If

        ' The two selections differ whenever there is more than one parameter. With a single
        ' parameter both point at index 0.
        If gfit.NParms > 1 And cmbParm1.SelectedIndex <> 0 Then 'If more than 1 parameter
            cmbParm2.SelectedIndex = 0 'Set parameter 2 selection to 1st parameter
        ElseIf gfit.NParms > 1 Then
            cmbParm2.SelectedIndex = 1 'Else set parameter 2 selection to 2nd parameter
        Else
            cmbParm2.SelectedIndex = 0 'Only one parameter
        End If

        'set rmsd option based on gfit
        If gfit.IsRMSArrayData Then
            optRMSD.Enabled = True
        Else
            optRMSD.Enabled = False
        End If
        gfit = Nothing

        Me.HelpProvider1.HelpNamespace = System.Windows.Forms.Application.StartupPath & _
            Path.DirectorySeparatorChar & "svedberg.chm"

        NUMINPUT.SetFormSize(Me, ReSize1) 'Dynamically resize the form
        ' Only the two Monte Carlo search types switch the title and log wording; every other type
        ' is reported as Bootstrap.
        If (Whole_boundary.gfitCurrentFit.ConfidenceSearchType = NLLSQClass.ConfidenceSearchEnum.MonteCarloSearch Or _
        Whole_boundary.gfitCurrentFit.ConfidenceSearchType = NLLSQClass.ConfidenceSearchEnum.MonteCarloSigma) Then
            Me.Text = "Graph Monte Carlo Results"
            RoundsType = "Monte Carlo"
        Else
            Me.Text = "Graph Bootstrap Results"
            RoundsType = "Bootstrap"
        End If

        IsInitialized = True
        optHistogram.Checked = True
    End Sub

    ''' <summary>
    ''' Round i is plotted at X = i + 1, matching the 1-based round numbers written to the log.
    ''' Outlier rounds are red and left out of TotalSum. If every round is an outlier, nValues is 0
    ''' and the Double division gives NaN.
    ''' </summary>
    Private Sub DoRmsdGraph()

        Graphing.SetGraphDefaults(Pesgo1) '	Call the subroutine to reset all the defaults parameters on the graph
        Pesgo1.PePlot.Method = SGraphPlottingMethod.Point
        Pesgo1.PeLegend.Show = False
        Pesgo1.PeUserInterface.Menu.ShowLegend = MenuControl.Hide
        Pesgo1.PeConfigure.ImageAdjustRight = 140
        Pesgo1.PeUserInterface.Cursor.PromptTracking = False
        Pesgo1.PeUserInterface.Cursor.PromptStyle = CursorPromptStyle.None
        Pesgo1.PeUserInterface.Menu.CustomMenuState(2, 0) = CustomMenuState.UnChecked
        Pesgo1.PeUserInterface.Menu.CustomMenu(2, 0) = CType(1, CustomMenu)
        Pesgo1.PeString.YAxisLabel = "rms residual"

        Dim gfit As WBFit = Whole_boundary.gfitCurrentFit

        Dim i, nRounds, nValues As Integer
        Dim TotalSum As Double

        If (gfit.ConfidenceSearchType = NLLSQClass.ConfidenceSearchEnum.BootstrapSearch Or _
            gfit.ConfidenceSearchType = NLLSQClass.ConfidenceSearchEnum.BootstrapSigma) Then
            nRounds = gfit.BootstrapRounds
            Pesgo1.PeString.XAxisLabel = "bootstrap round #"
        Else
            nRounds = gfit.MonteCarloRounds
            Pesgo1.PeString.XAxisLabel = "Monte Carlo round #"
        End If
        ' Points and Subsets must be set before PointColors, X and Y are indexed up to nRounds -
        ' 1.
        Pesgo1.PeData.Points = nRounds 'Set the number of data points to plot
        Pesgo1.PeData.Subsets = 1 ' Set the # of subsets to plot
        Pesgo1.PePlot.SubsetColors(0) = Color.Blue
        Pesgo1.PePlot.SubsetForPointColors(0) = 0 ' make data points the same color as the 1st subset
        Pesgo1.PePlot.PointSize = PointSize.Large ' Set the data point marker to a large box
        Pesgo1.PeFont.FontSize = FontSize.Large
        For i = 0 To nRounds - 1
            If (gfit.IsOutlier(i) <> 0) Then
                Pesgo1.PePlot.PointColors(0, i) = Color.Red
            Else
                Pesgo1.PePlot.PointColors(0, i) = Color.Blue
                TotalSum += gfit.RMSArray(i)
                nValues += 1
            End If

            Pesgo1.PeData.X(0, i) = CSng(i + 1)
            Pesgo1.PeData.Y(0, i) = CSng(gfit.RMSArray(i))
        Next i
        If (gfit.ConfidenceSearchType = NLLSQClass.ConfidenceSearchEnum.BootstrapSearch Or _
            gfit.ConfidenceSearchType = NLLSQClass.ConfidenceSearchEnum.BootstrapSigma) Then
            Pesgo1.PeAnnotation.Line.YAxis(0) = TotalSum / nValues
        Else
            Pesgo1.PeAnnotation.Line.YAxis(0) = gfit.MonteNoise
        End If

        Pesgo1.PeAnnotation.Line.YAxisColor(0) = Color.Red
        Pesgo1.PeAnnotation.Line.YAxisType(0) = LineAnnotationType.ThinSolid
        Pesgo1.PeAnnotation.Show = True
        gfit = Nothing

        Pesgo1.PeUserInterface.HotSpot.Data = True ' Enable data point HotSpot
        ' Reinitialize runs before AutoscaleAxes so the scaling sees the new data.
        Pesgo1.PeFunction.Reinitialize()
        Graphing.AutoscaleAxes(Pesgo1)
        Pesgo1.PeFunction.ReinitializeResetImage() 'dont rescale during zooms and other UI events
        Pesgo1.Refresh()

    End Sub

    ''' <summary>
    ''' Xindex and Xparm come from cmbParm1 and are plotted on the Y axis; Yindex and Yparm come
    ''' from cmbParm2 and go on the X axis. Both comboboxes were filled in ParmsMap order, so a
    ''' SelectedIndex is also the row of ParameterSets.
    ''' </summary>
    Private Sub DoCorrelationGraph()

        Graphing.SetGraphDefaults(Pesgo1)

        Pesgo1.PePlot.Method = SGraphPlottingMethod.Point
        Pesgo1.PeLegend.Show = False
        Pesgo1.PeUserInterface.Menu.ShowLegend = MenuControl.Hide
        Pesgo1.PeConfigure.ImageAdjustRight = 140
        Pesgo1.PeUserInterface.Cursor.PromptTracking = False
        Pesgo1.PeUserInterface.Cursor.PromptStyle = CursorPromptStyle.None
        Pesgo1.PeUserInterface.Menu.CustomMenuState(2, 0) = CustomMenuState.UnChecked
        Pesgo1.PeUserInterface.Menu.CustomMenu(2, 0) = CType(1, CustomMenu)
        Dim gfit As WBFit = Whole_boundary.gfitCurrentFit
        'Make local copies of currently selected parms, subset #, & parm #
        Dim Xindex As Integer = cmbParm1.SelectedIndex 'Get parameter 1's index in cmbParm1
        Dim Xparm As Integer = gfit.ParmsMap(Xindex) 'Find corresponding parameter #
        Dim Yindex As Integer = cmbParm2.SelectedIndex 'Get parameter 2's index in cmbParm2
        Dim Yparm As Integer = gfit.ParmsMap(Yindex) 'Find corresponding parameter #
        Dim nRounds As Integer
        If (gfit.ConfidenceSearchType = NLLSQClass.ConfidenceSearchEnum.BootstrapSearch Or _
            gfit.ConfidenceSearchType = NLLSQClass.ConfidenceSearchEnum.BootstrapSigma) Then
            nRounds = gfit.BootstrapRounds
        Else
            nRounds = gfit.MonteCarloRounds
        End If

        Pesgo1.PeData.Points = nRounds 'Set the number of data points to plot
        Pesgo1.PeData.Subsets = 1 ' Set the # of subsets to plot
        Pesgo1.PePlot.SubsetColors(0) = Color.Blue
        Pesgo1.PePlot.SubsetForPointColors(0) = 0 ' make data points the same color as the 1st subset
        Pesgo1.PePlot.PointSize = PointSize.Large ' Set the data point marker to a large box
        Pesgo1.PeFont.FontSize = FontSize.Large

        Pesgo1.PeString.YAxisLabel = CStr(cmbParm1.SelectedItem)
        Pesgo1.PeString.XAxisLabel = CStr(cmbParm2.SelectedItem)

        Dim i As Integer
        Dim ParameterOneAvg, ParameterTwoAvg As Double
        For i = 0 To nRounds - 1
            If gfit.IsOutlier(i) <> 0 Then
                Pesgo1.PePlot.PointColors(0, i) = Color.Red
            Else
                Pesgo1.PePlot.PointColors(0, i) = Color.Blue
            End If

            ' Outlier rounds are coloured red but still count in the means and the correlation
            ' coefficient.
            Pesgo1.PeData.X(0, i) = CSng(gfit.IntToExt(gfit.ParameterSets(Yindex, i), Yparm))
            ParameterTwoAvg += Pesgo1.PeData.X(0, i)

            Pesgo1.PeData.Y(0, i) = CSng(gfit.IntToExt(gfit.ParameterSets(Xindex, i), Xparm))
            ParameterOneAvg += Pesgo1.PeData.Y(0, i)
        Next i

        Pesgo1.PeAnnotation.Line.XAxis(0) = gfit.IntToExt(gfit.Parms(Yparm), Yparm)
        Pesgo1.PeAnnotation.Line.XAxisColor(0) = Color.Red
        Pesgo1.PeAnnotation.Line.XAxisType(0) = LineAnnotationType.ThinSolid
        Pesgo1.PeAnnotation.Line.YAxis(0) = gfit.IntToExt(gfit.Parms(Xparm), Xparm)
        Pesgo1.PeAnnotation.Line.YAxisColor(0) = Color.Red
        Pesgo1.PeAnnotation.Line.YAxisType(0) = LineAnnotationType.ThinSolid
        Pesgo1.PeAnnotation.Show = True
        gfit = Nothing

        'calculate correlation coefficient
        Dim parameterOneMean As Double = ParameterOneAvg / nRounds
        Dim parameterTwoMean As Double = ParameterTwoAvg / nRounds

        Dim SumAtoB, SumAsq, SumBsq As Double
        For i = 0 To nRounds - 1
            SumAtoB += (Pesgo1.PeData.X(0, i) - parameterTwoMean) * (Pesgo1.PeData.Y(0, i) - parameterOneMean)
            SumAsq += (Pesgo1.PeData.X(0, i) - parameterTwoMean) ^ 2
            SumBsq += (Pesgo1.PeData.Y(0, i) - parameterOneMean) ^ 2
        Next

        Dim CorrelationCoefficient As Double = SumAtoB / Math.Sqrt(SumAsq * SumBsq)

        Pesgo1.PeString.MainTitle = "Correlation coefficient = " & Format(CorrelationCoefficient, "0.####")

        Pesgo1.PeUserInterface.HotSpot.Data = True ' Enable data point HotSpot
        Pesgo1.PeFunction.Reinitialize()
        Graphing.AutoscaleAxes(Pesgo1)
        Pesgo1.PeFunction.ReinitializeResetImage() 'dont rescale during zooms and other UI events
        Pesgo1.Refresh()
    End Sub

    Private Sub cmbParm2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbParm2.SelectedIndexChanged
        If (optCorrelation.Checked And IsInitialized) Then

            ' The readout is turned off because the cursor subset and point may not exist in the
            ' graph that replaces this one.
            chkReadout.Checked = False
            DoCorrelationGraph()
        End If
    End Sub

    Private Sub cmbParm1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbParm1.SelectedIndexChanged

        If (optCorrelation.Checked And IsInitialized) Then

            chkReadout.Checked = False
            DoCorrelationGraph()
        ElseIf (optHistogram.Checked And IsInitialized) Then

            chkReadout.Checked = False
            DoHistogram(CalcBars())
        End If
    End Sub

    Private Sub optCorrelation_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optCorrelation.CheckedChanged

        If IsInitialized Then
            cmbParm1.Enabled = True
            cmbParm2.Enabled = True
            chkReadout.Checked = False
            DoCorrelationGraph()
        End If
    End Sub

    Private Sub optHistogram_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optHistogram.CheckedChanged
        If IsInitialized Then
            cmbParm1.Enabled = True
            cmbParm2.Enabled = False
            chkReadout.Checked = False
            DoHistogram(CalcBars())
        End If
    End Sub

    ''' <summary>
    ''' An extra "#" is appended to each parameter format. Histogram Y is a percentage, shown to one
    ''' decimal.
    ''' </summary>
    Private Sub Pesgo1_PeCursorMoved(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Pesgo1.PeCursorMoved
        If Not IsInitialized Then Return
        Dim xFormat As String = ""
        Dim yFormat As String = ""
        If optHistogram.Checked Then
            xFormat = Whole_boundary.gfitCurrentFit.ParmFormats(Whole_boundary.gfitCurrentFit.ParmsMap(cmbParm1.SelectedIndex)) & "#" ' get format from Parm Format
            yFormat = "#0.0"
        Else
            xFormat = Whole_boundary.gfitCurrentFit.ParmFormats(Whole_boundary.gfitCurrentFit.ParmsMap(cmbParm2.SelectedIndex)) & "#" ' get format from Parm Format
            yFormat = Whole_boundary.gfitCurrentFit.ParmFormats(Whole_boundary.gfitCurrentFit.ParmsMap(cmbParm1.SelectedIndex)) & "#" ' get format from Parm Format

        End If
        txtX.Text = Format(Pesgo1.PeData.X(Pesgo1.PeUserInterface.Cursor.Subset, Pesgo1.PeUserInterface.Cursor.Point), xFormat)
        txtY.Text = Format(Pesgo1.PeData.Y(Pesgo1.PeUserInterface.Cursor.Subset, Pesgo1.PeUserInterface.Cursor.Point), yFormat)
    End Sub

    Private Sub Pesgo1_PeCustomMenu(ByVal sender As System.Object, ByVal e As Gigasoft.ProEssentials.EventArg.CustomMenuEventArgs) Handles Pesgo1.PeCustomMenu
        Graphing.ProcessCustomMenu(e, Pesgo1)
    End Sub

    Private Sub Pesgo1_PeDataHotSpot(ByVal sender As System.Object, ByVal e As Gigasoft.ProEssentials.EventArg.DataHotSpotEventArgs) Handles Pesgo1.PeDataHotSpot
        Dim tmp As Integer

        If Me.optHistogram.Checked Then
            ' Val of non-numeric text gives 0, so blank or cancelled input beeps. Only counts from
            ' 11 up to the number of rounds are used; an even count is accepted as typed.
            tmp = CInt(Val(InputBox("Input the desired total number of bins in the histogram (this should be an odd number, minimum 11).", "Histogram options", Format(CurrentBars, "")))) ' Get new # of bars
            If (tmp > 10 And tmp <= Pesgo1.PeData.Points - 2) Then
                Me.DoHistogram(tmp)
            Else
                Beep()
            End If
        Else
            ' Point index equals round index in both the correlation and RMSD graphs, so
            ' e.PointIndex names the round. NumOutliers is changed together with the IsOutlier
            ' flag so the two stay in step.
            If (MsgBox("Do you want to change whether this data point as an outlier (Yes) or to change the size of all the data points on this graph (No)", MsgBoxStyle.YesNo, GNLLSQ_Pre_Post.TheProgram) = MsgBoxResult.Yes) Then
                'make data point an outlier
                With Whole_boundary.gfitCurrentFit
                    If (.IsOutlier(e.PointIndex) <> 0) Then
                        .IsOutlier(e.PointIndex) = 0
                        .NumOutliers -= CShort(1)
                        Pesgo1.PePlot.PointColors(0, e.PointIndex) = Color.Blue
                        Whole_boundary.gfrmCurrentfrmMain.AddtoLog(RoundsType & " round # " & _
                        Format(e.PointIndex + 1, "") & " was un-marked an outlier.")
                    Else
                        .IsOutlier(e.PointIndex) = 1
                        .NumOutliers += CShort(1)
                        Pesgo1.PePlot.PointColors(0, e.PointIndex) = Color.Red
                        Whole_boundary.gfrmCurrentfrmMain.AddtoLog(RoundsType & " round # " & _
                        Format(e.PointIndex + 1, "") & " was marked as an outlier.")
                    End If
                    'set flag so confidence data is recalculated
                    NeedConfidenceRecalc = True
                    Whole_boundary.gfrmCurrentfrmMain.IsDirty = True
                    'if rmsd graph is current recalculate and refresh graph
                    If Me.optRMSD.Checked Then DoRmsdGraph()
                End With
            Else
                'change point size of all points on graph
                Dim PtSiz As Integer = CInt(Pesgo1.PePlot.PointSize) + 2 'Get current pt size= (enum value+2)
                If PtSiz = 5 Then PtSiz = 1
                tmp = CInt(Val(InputBox("Input the desired data point size. 1 = micro, 2 = small, 3 = medium, 4 = large. The current setting is the default.", "Correlation graph options", Format(PtSiz, ""))))

                Select Case tmp
                    Case 1
                        Pesgo1.PePlot.PointSize = PointSize.Micro
                    Case 2
                        Pesgo1.PePlot.PointSize = PointSize.Small
                    Case 3
                        Pesgo1.PePlot.PointSize = PointSize.Medium
                    Case 4
                        Pesgo1.PePlot.PointSize = PointSize.Large
                    Case Else
                        Beep()
                End Select
            End If
            Pesgo1.Refresh()
        End If
    End Sub

    Private Sub Pesgo1_PeZoomIn(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Pesgo1.PeZoomIn
        'auto adjust scale when zoomed
        Graphing.AutoscaleZoomedAxes(Pesgo1)
    End Sub

    Private Sub Pesgo1_PeZoomOut(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Pesgo1.PeZoomOut
        'auto adjust scale when un-zoomed
        Graphing.RestoreAfterZoom(Pesgo1)
    End Sub

    '	Subroutine: Histogram
    ' Purpose: Creates Histogram of data

    Private Sub DoHistogram(ByVal Bars As Integer)
        'set to default
        If Bars < 11 Then Bars = CalcBars()
        CurrentBars = Bars

        Dim i, ParmNum, ParmIndex, nRounds As Integer
        Dim MinValue, MaxValue, Range, BinSize As Single

        Graphing.SetGraphDefaults(Pesgo1) '	Call the subroutine to reset all the defaults parameters on the graph
        Pesgo1.PePlot.Method = CType(10, SGraphPlottingMethod)
        Pesgo1.PePlot.MethodII = CType(12, SGraphPlottingMethodII)
        Pesgo1.PeLegend.Show = False
        Pesgo1.PeUserInterface.Menu.ShowLegend = MenuControl.Hide
        Pesgo1.PeConfigure.ImageAdjustRight = 140

        'Change Custom Menu defaults so Graph Size item does not show Checkmark
        Pesgo1.PeUserInterface.Menu.CustomMenuState(0, 0) = CustomMenuState.UnChecked
        Pesgo1.PeUserInterface.Menu.CustomMenu(0, 0) = CType(1, CustomMenu)

        ' Make local copies of currently selected parms and subset #
        Dim gfit As WBFit = Whole_boundary.gfitCurrentFit 'Get current fit info
        ParmIndex = cmbParm1.SelectedIndex 'Get parameter's index in cmbParm1
        ParmNum = gfit.ParmsMap(ParmIndex) 'Find corresponding parameter #
        If (gfit.ConfidenceSearchType = NLLSQClass.ConfidenceSearchEnum.BootstrapSearch Or _
            gfit.ConfidenceSearchType = NLLSQClass.ConfidenceSearchEnum.BootstrapSigma) Then
            nRounds = gfit.BootstrapRounds
        Else
            nRounds = gfit.MonteCarloRounds
        End If
        ' Find min & max data values & set size of x-axis to show them
        'initialize maxvalue and min value to extremes
        MinValue = 1.0E+38F
        MaxValue = -1.0E+38F
        For i = 0 To nRounds - 1
            If gfit.IntToExt(gfit.ParameterSets(ParmIndex, i), ParmNum) < MinValue Then
                MinValue = gfit.IntToExt(gfit.ParameterSets(ParmIndex, i), ParmNum)
            End If
            If gfit.IntToExt(gfit.ParameterSets(ParmIndex, i), ParmNum) > MaxValue Then
                MaxValue = gfit.IntToExt(gfit.ParameterSets(ParmIndex, i), ParmNum)
            End If
        Next i
        Range = MaxValue - MinValue
        ' With MinValue 1.0, MaxValue 2.0 and 11 bars, BinSize is about 0.0909 and the 10 inner
        ' boundaries run from about 1.0909 to 1.9091.
        BinSize = Range / Bars 'Calc bin size

        Pesgo1.PePlot.Option.BarWidth = BinSize ' Set the width of the bar
        Pesgo1.PePlot.Option.GradientBars = 8 ' Set the bars to use gradient shading

        'divide parameter into equal size bins, store bin boundaries
        Dim Sums(Bars - 1) As Integer 'Array to hold # of values in each bin
        Dim BinBoundaries(Bars - 2) As Single
        For i = 0 To Bars - 2
            BinBoundaries(i) = MinValue + (i + 1) * BinSize
        Next

        'sort values into bins
        For i = 0 To nRounds - 1
            ' Values at or above the last boundary go into the last bin, so MaxValue always lands
            ' there. If every round has the same value, Range and BinSize are 0, all boundaries
            ' equal MinValue, and every value counts in the last bin.
            If gfit.IntToExt(gfit.ParameterSets(ParmIndex, i), ParmNum) >= BinBoundaries(Bars - 2) Then
                'store the last bin
                Sums(Bars - 1) += 1
                Continue For
            Else
                For j As Integer = 0 To UBound(BinBoundaries)
                    If gfit.IntToExt(gfit.ParameterSets(ParmIndex, i), ParmNum) < BinBoundaries(j) Then
                        Sums(j) += 1
                        Exit For
                    End If
                Next
            End If
        Next

        ' Subset 1 needs nRounds sorted values plus a start and an end point, so Points is nRounds
        ' + 2. Subset 0 uses only Bars + 2 of them, so nRounds must be at least Bars or the bar
        ' loop below writes past the end. CalcBars keeps this for more than 50 rounds (100 rounds
        ' gives 21 bars).
        Pesgo1.PeData.Points = nRounds + 2 ' Set the # of points in each subset
        Pesgo1.PeData.Subsets = 2 ' Set the # of subsets to plot
        Pesgo1.PePlot.RYAxisComparisonSubsets = 1 'Use cumulative data to scale right Y-axis
        Pesgo1.PePlot.SubsetColors(0) = Color.Blue
        Pesgo1.PePlot.SubsetColors(1) = Color.Magenta
        Pesgo1.PeFont.FontSize = FontSize.Large
        Pesgo1.PeString.XAxisLabel = CStr(cmbParm1.SelectedItem)
        Pesgo1.PeString.YAxisLabel = "Frequency (%)"
        Pesgo1.PeString.RYAxisLabel = "Cumulative Frequency (%)"
        Pesgo1.PeGrid.Option.ShowRYAxis = Enums.ShowAxis.All
        Pesgo1.PePlot.SubsetLineTypes(1) = CType(9, LineType)

        ' Load the data values
        For i = 0 To Bars - 1 ' Loop once for each bar
            ' Point 0 holds the left zero end point, so bar i is stored at i + 1, centred half a
            ' bin in. With MinValue 1.0 and BinSize 0.1, bar 0 sits at 1.05.
            Pesgo1.PeData.X(0, i + 1) = CSng(MinValue + (i + 0.5) * BinSize)
            ' Heights are percent of all rounds. For example, 7 values in a bin out of 200 rounds
            ' give 3.5.
            Pesgo1.PeData.Y(0, i + 1) = CSng((100 * Sums(i)) / nRounds)
        Next i

        For i = Bars + 1 To nRounds + 1
            Pesgo1.PeData.X(0, i) = -3.4E+38F
            Pesgo1.PeData.Y(0, i) = -3.4E+38F
        Next i

        'put sorted parameter data into sets for cumulative plot
        Dim cumulative(nRounds - 1) As Single
        For i = 0 To nRounds - 1
            cumulative(i) = gfit.IntToExt(gfit.ParameterSets(ParmIndex, i), ParmNum)
        Next
        ' Sorting makes subset 1 the empirical cumulative curve: the k-th smallest value is
        ' plotted at 100*k/nRounds percent. With 200 rounds, the 50th smallest sits at 25%.
        Array.Sort(cumulative)

        For i = 0 To nRounds - 1 ' Loop once for each round
            Pesgo1.PeData.X(1, i + 1) = cumulative(i)
            Pesgo1.PeData.Y(1, i + 1) = CSng(100 * ((i + 1) / nRounds))
        Next i

        ' Zero-height end points half a bin outside the data close the histogram outline down to
        ' the axis.
        Pesgo1.PeData.X(0, 0) = CSng(MinValue - 0.5 * BinSize) ' Set End Point X
        Pesgo1.PeData.Y(0, 0) = 0.0 ' Set Y End Point to zero
        Pesgo1.PeData.X(0, Bars + 1) = CSng(MinValue + (Bars + 0.5) * BinSize) 'Set End Point X
        Pesgo1.PeData.Y(0, Bars + 1) = 0.0 ' Set Y End Point to zero

        'make left x-axis line up with origin
        Pesgo1.PeData.X(1, 0) = Pesgo1.PeData.X(1, 1)
        Pesgo1.PeData.Y(1, 0) = 0.0
        Pesgo1.PeData.X(1, Pesgo1.PeData.Points - 1) = Pesgo1.PeData.X(1, Pesgo1.PeData.Points - 2)
        Pesgo1.PeData.Y(1, Pesgo1.PeData.Points - 1) = 100.0

        ' Put annotation at mean value 

        Pesgo1.PeAnnotation.Line.XAxis(0) = gfit.IntToExt(gfit.Parms(ParmNum), ParmNum)
        Pesgo1.PeAnnotation.Line.XAxisColor(0) = ColorTranslator.FromOle(QBColor(12)) 'Color.Red
        Pesgo1.PeAnnotation.Line.XAxisType(0) = LineAnnotationType.ThinSolid
        'show 1 and 2 sigma limits of the confidence interval
        Pesgo1.PeAnnotation.Line.XAxis(1) = gfit.IntToExt(gfit.Parms(ParmNum), ParmNum) - gfit.SigmaMinus(ParmIndex)
        Pesgo1.PeAnnotation.Line.XAxisColor(1) = ColorTranslator.FromOle(QBColor(10))
        Pesgo1.PeAnnotation.Line.XAxisType(1) = LineAnnotationType.ThinSolid

        Pesgo1.PeAnnotation.Line.XAxis(2) = gfit.IntToExt(gfit.Parms(ParmNum), ParmNum) - 2 * gfit.SigmaMinus(ParmIndex)
        Pesgo1.PeAnnotation.Line.XAxisColor(2) = ColorTranslator.FromOle(QBColor(10))
        Pesgo1.PeAnnotation.Line.XAxisType(2) = LineAnnotationType.ThinSolid

        Pesgo1.PeAnnotation.Line.XAxis(3) = gfit.IntToExt(gfit.Parms(ParmNum), ParmNum) + gfit.SigmaPlus(ParmIndex)
        Pesgo1.PeAnnotation.Line.XAxisColor(3) = ColorTranslator.FromOle(QBColor(10))
        Pesgo1.PeAnnotation.Line.XAxisType(3) = LineAnnotationType.ThinSolid

        Pesgo1.PeAnnotation.Line.XAxis(4) = gfit.IntToExt(gfit.Parms(ParmNum), ParmNum) + 2 * gfit.SigmaPlus(ParmIndex)
        Pesgo1.PeAnnotation.Line.XAxisColor(4) = ColorTranslator.FromOle(QBColor(10))
        Pesgo1.PeAnnotation.Line.XAxisType(4) = LineAnnotationType.ThinSolid

        Pesgo1.PeAnnotation.Show = True
        gfit = Nothing

        'Turn off Mark Data Points
        Pesgo1.PePlot.MarkDataPoints = False

        ' No cursor prompt
        Pesgo1.PeUserInterface.Cursor.PromptTracking = False
        Pesgo1.PeUserInterface.Cursor.PromptStyle = Enums.CursorPromptStyle.None

        ' Enable data point HotSpot
        Pesgo1.PeUserInterface.HotSpot.Data = True

        Pesgo1.PeFunction.Reinitialize()
        Graphing.AutoscaleAxes(Pesgo1)

        'Setup Grids for up to 100 % on right side & show every % tic mark
        Pesgo1.PeGrid.Configure.ManualMinRY = 0
        Pesgo1.PeGrid.Configure.ManualMaxRY = 100
        Pesgo1.PeGrid.Configure.ManualRYAxisTicknLine = True
        Pesgo1.PeGrid.Configure.ManualRYAxisLine = 10
        Pesgo1.PeGrid.Configure.ManualRYAxisTick = 2
        Pesgo1.PeGrid.Option.ShowTickMarkRY = CType(0, ShowTickMarks) 'on the right
        ' These lines must stay after AutoscaleAxes, because ManualMinX and ManualMaxX are read
        ' only once it has run.
        Pesgo1.PeData.X(1, 0) = CSng(Pesgo1.PeGrid.Configure.ManualMinX) ' Set X Value on first data point
        Pesgo1.PeData.X(1, Pesgo1.PeData.Points - 1) = _
            CSng(Pesgo1.PeGrid.Configure.ManualMaxX) ' Set X Value on last data point
        Pesgo1.PeGrid.Configure.ManualMinY = 0
        Pesgo1.PeFunction.ReinitializeResetImage() 'dont rescale during zooms and other UI events
        Pesgo1.Refresh()

    End Sub

    Private Sub chkReadout_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkReadout.CheckedChanged
        'enable readout of data values
        If chkReadout.Checked Then
            Pesgo1.PeUserInterface.Cursor.MouseCursorControl = True ' let the graph class control cursor with mouse clicks
            Pesgo1.PeUserInterface.HotSpot.Data = True ' Enable data point HotSpot
            Pesgo1.PeUserInterface.Cursor.Mode = CType(2, CursorMode) ' Turn on cursor
            If optHistogram.Checked Then
                ' In the histogram the cursor follows the cumulative subset, so the readout gives
                ' a value and its cumulative percent.
                Pesgo1.PeUserInterface.Cursor.Subset = 1 'highlight cumulative data subset
                Pesgo1.PeUserInterface.Cursor.Point = CInt((Pesgo1.PeData.Points - 2) / 2)
            Else
                Pesgo1.PeUserInterface.Cursor.Subset = 0 'highlight first data subset 
                Pesgo1.PeUserInterface.Cursor.Point = CInt(Pesgo1.PeData.Points / 2)
            End If
            Pesgo1.Focus() 'allow graph control to get key inputs
        Else 'turn off data readout
            Pesgo1.PeUserInterface.Cursor.MouseCursorControl = False ' Only ProEssentials will control the cursor
            Pesgo1.PeUserInterface.HotSpot.Data = False ' Disable data point HotSpot
            Pesgo1.PeUserInterface.Cursor.Mode = CType(0, CursorMode) ' Turn off tracking and cursor
            ' Set current Parameter Values to an empty string (instead of last cursor position values) 
            Me.txtX.Text = ""
            Me.txtY.Text = ""
        End If
        Pesgo1.Refresh()
    End Sub

    Private Sub cmdLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLog.Click
        Dim str As String = "Pasted "
        If optHistogram.Checked Then
            str &= cmbParm1.SelectedItem.ToString
            If Whole_boundary.gfrmCurrentfrmMain.Fit.ConfidenceSearchType = NLLSQClass.ConfidenceSearchEnum.BootstrapSearch Or Whole_boundary.gfrmCurrentfrmMain.Fit.ConfidenceSearchType = NLLSQClass.ConfidenceSearchEnum.BootstrapSigma Then
                str &= " bootstrap"
            Else : str &= " Monte Carlo"
            End If
            str &= " parameter distribution histogram into log." & crlf
        Else
            str &= cmbParm2.SelectedItem.ToString & " versus " & cmbParm1.SelectedItem.ToString
            If Whole_boundary.gfrmCurrentfrmMain.Fit.ConfidenceSearchType = NLLSQClass.ConfidenceSearchEnum.BootstrapSearch Or Whole_boundary.gfrmCurrentfrmMain.Fit.ConfidenceSearchType = NLLSQClass.ConfidenceSearchEnum.BootstrapSigma Then
                str &= " bootstrap"
            Else : str &= " Monte Carlo"
            End If
            str &= " parameter cross-correlation graph into log." & crlf
        End If
        Whole_boundary.gfrmCurrentfrmMain.AddtoLog(str)
        ' The log width in pixels is converted to inches and then to hundredths of a millimetre. A
        ' 600 px log at 96 dpi gives 15875, and the height of two-thirds gives 10583.
        Dim itmp As Integer = CInt(2.54 * 1000 * (Whole_boundary.gfrmCurrentfrmMain.rtbLog.ClientRectangle.Width / Whole_boundary.gfrmCurrentfrmMain.rtbLog.DpiX))
        Whole_boundary.gfrmCurrentfrmMain.rtbLog.AppendGraph(itmp, CInt(2.0F * itmp / 3), Pesgo1)
        Whole_boundary.gfrmCurrentfrmMain.rtbLog.AppendTextLine("")
        Whole_boundary.gfrmCurrentfrmMain.IsDirty = True
    End Sub

    ''' <summary>
    ''' Rounds above 250 give 51 bins. From 51 to 250 rounds, 2*n/10 + 1 is used, so 100 gives 21
    ''' and 75 gives 16. Fifty rounds or fewer give 11 bins, the minimum DoHistogram accepts.
    ''' </summary>
    Private Function CalcBars() As Integer
        Dim NBars, nRounds As Integer

        With Whole_boundary.gfitCurrentFit
            If (.ConfidenceSearchType = NLLSQClass.ConfidenceSearchEnum.BootstrapSearch Or _
            .ConfidenceSearchType = NLLSQClass.ConfidenceSearchEnum.BootstrapSigma) Then
                nRounds = .BootstrapRounds
            Else
                nRounds = .MonteCarloRounds
            End If

            If nRounds > 250 Then
                NBars = 51
            ElseIf nRounds > 50 Then
                NBars = CInt(2 * nRounds / 10 + 1)
            Else
                NBars = 11
            End If
        End With

        Return NBars
    End Function

    Private Sub optRMSD_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optRMSD.CheckedChanged
        If IsInitialized Then
            ' The RMSD graph does not depend on any parameter, so both selectors are disabled.
            cmbParm1.Enabled = False
            cmbParm2.Enabled = False
            chkReadout.Checked = False
            DoRmsdGraph()
        End If
    End Sub
#End Region
End Class
