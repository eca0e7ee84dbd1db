Imports Gigasoft.ProEssentials
Imports Gigasoft.ProEssentials.Enums
Imports System.Math
Imports System.Drawing.Printing
Imports MyControls
Partial Public Class NLLSQClass
    Public Sub GraphY(ByRef graphtype As Short, ByRef xlog As Boolean, ByRef ylog As Boolean, _
      ByRef xmin As Single, ByRef xmax As Single, ByRef ymin As Single, ByRef ymax As Single, _
      ByRef xdecimals As Short, ByRef ydecimals As Short, ByRef DirFlag As Short, ByRef Pesgo1 As MyPesgo)

        'Calls CalcSSQ to compute YFit and Y and then displays the results graphically, according to
        'what was asked for in GraphOptions.
        '
        'Parameters:
        '   graphtype:  0 = overlay of X-Y data + fit curve
        '               1 = just X-Y data + fit curve
        '               2 = show raw function with parameters as derived
        '               3 = show X-Y data + fit curve in upper axis, residuals in lower axis
        '   xlog & ylog: whether axes should be in log scale.
        On Error GoTo GraphYError

        'First compute all we need to graph: simulate the experimental data and compute the x's 
        'and y's that use the parameters in the arrays A, B, C, D, E, F and G.
        If graphtype <> 2 And FunctionComputed = False Then
            ' The flag is cleared before CalcSSQ so that only an abort during this call stops the
            ' drawing. It is cleared again on exit so that the next call starts clean.
            WasAborted = False
            ' YFit is sized to MaxCount by NSets before CalcSSQ fills it.
            ReDim YFit(MaxCount - 1, NSets - 1)
            CalcSSQ()
            If WasAborted Then
                WasAborted = False
                Exit Sub
            End If
        End If

        'Before we start, let's make sure that "ShowExtraData" and "ExtraData" have been properly set
        If GraphOptions.ShowExtraData = True And GraphOptions.ExtraData Is Nothing Then GraphOptions.ShowExtraData = False

        ' Defaults come first so that everything set below overrides them.
        SetGraphDefaults(Pesgo1)

        ' Type 2 keeps the default title.
        If graphtype <> 2 Then Pesgo1.PeString.MainTitle = TheFitLabel
        'legend style
        Pesgo1.PeLegend.Style = LegendStyle.OneLine

        'Set grid; If no min and max were passed, default to autoscale
        If xmin = 0 And xmax = 0 Then
            Pesgo1.PeGrid.Configure.XAxisScaleControl = ScaleControl.Normal
            Pesgo1.PeData.AutoScaleData = True
        Else
            Pesgo1.PeGrid.Configure.ManualMinX = xmin
            Pesgo1.PeGrid.Configure.ManualMaxX = xmax
            Pesgo1.PeGrid.Configure.ManualXAxisLine = (xmax - xmin) / 10.0!
            Pesgo1.PeGrid.Configure.ManualXAxisTicknLine = True
        End If
        'Make the graph as specifed in GraphOptions
        If xlog Then
            Pesgo1.PeGrid.Configure.XAxisScaleControl = ScaleControl.Log
            Pesgo1.PeGrid.Option.LogScaleExpLabels = True
        End If

        Pesgo1.PeString.XAxisLabel = TheXLabel

        ' Same rule for Y: both zero means autoscale, otherwise a grid line every tenth of the
        ' range.
        If ymin = 0 And ymax = 0 Then
            Pesgo1.PeGrid.Configure.YAxisScaleControl = ScaleControl.Normal
            Pesgo1.PeData.AutoScaleData = True
        Else
            Pesgo1.PeGrid.Configure.ManualMinY = ymin
            Pesgo1.PeGrid.Configure.ManualMaxY = ymax
            Pesgo1.PeGrid.Configure.ManualYAxisLine = (ymax - ymin) / 10.0!
            Pesgo1.PeGrid.Configure.ManualYAxisTicknLine = True
        End If

        If ylog Then
            Pesgo1.PeGrid.Configure.YAxisScaleControl = ScaleControl.Log
            Pesgo1.PeGrid.Option.LogScaleExpLabels = True
        End If

        'Set the appropriate number of subsets and points
        '----------------------------------------------
        Dim i As Integer

        Dim j, NumJs, k, NewN, NewJs, WhichDataSet As Integer
        Dim MaxCountToGraph As Integer = MaxCount
        'make sure there are enough points to plot extra data
        If GraphOptions.ShowExtraData Then
            ' UBound+1 is the number of rows in ExtraData. Column 0 holds X and column 1 holds Y.
            ' These are not multiplied by the scale factors.
            If UBound(GraphOptions.ExtraData) + 1 > MaxCountToGraph Then
                MaxCountToGraph = UBound(GraphOptions.ExtraData) + 1
            End If

        End If

        'figure out NewJs: number of subsets, and NewN: show every NewN-th set
        If (graphtype = 1) Then
            'old style, experimental + fit
            If GraphOptions.DisplayEveryN Then
                NewN = GraphOptions.N
                ' This counts sets 0, N, 2N, ... up to NSets-1. Example: NSets 10 with N 3 shows
                ' sets 0, 3, 6 and 9, so NumJs is 4. N must be at least 1.
                NumJs = 1 + (NSets - 1) \ NewN
                NewJs = 2 * NumJs
            Else
                NumJs = NSets
                NewJs = 2 * NumJs
                NewN = 1
            End If
        ElseIf graphtype = 3 Then
            'weighted residuals: the upstairs graph is old style (data and fit), so graph at least
            'one copy of each set.
            If NSets > 80 And GraphOptions.DisplayEveryN = False Then
                GraphOptions.DisplayEveryN = True
                ' This writes back into GraphOptions, so the setting stays for later calls.
                ' Example: NSets 200 gives N 3, so 67 sets are shown. No more than 80 sets are
                ' ever shown.
                GraphOptions.N = NSets \ 80 + 1
            End If
            If GraphOptions.DisplayEveryN Then
                NewN = GraphOptions.N
                NumJs = 1 + (NSets - 1) \ NewN
                ' Three subsets for each shown set: data, fit and residual. The order is data/fit
                ' pairs first, then the extra data if any, then the residuals.
                NewJs = 3 * NumJs
            Else
                NumJs = NSets
                NewJs = 3 * NumJs
                NewN = 1
            End If
        Else
            If GraphOptions.DisplayEveryN Then
                NewN = GraphOptions.N
                NumJs = 1 + (NSets - 1) \ NewN
                NewJs = NumJs
            Else
                NumJs = NSets
                NewJs = NumJs
                NewN = 1
            End If
        End If
        'if we're showing extra data, we need one more subset. (Add it at the end.)
        If GraphOptions.ShowExtraData Then
            NewJs = NewJs + 1
        End If


        ' All three buffers are flat: subset s fills indices s*MaxCountToGraph to
        ' (s+1)*MaxCountToGraph-1. With 50 points per subset, subset 3 starts at index 150. Their
        ' length must equal Subsets*Points as set below.
        Dim NewX() As Single = New Single(MaxCountToGraph * NewJs - 1) {}
        Dim NewY() As Single = New Single(MaxCountToGraph * NewJs - 1) {}
        Dim residuals() As Single = New Single(MaxCountToGraph * NewJs - 1) {}

        Pesgo1.PeData.Subsets = NewJs
        Pesgo1.PeData.Points = MaxCountToGraph
        Dim PtNumbers, ExpptNumbers, rSubset As Integer
        Dim dummy As Single
        '---------------------------------------------------------------------------
        '                           Plot the experimental data and fit
        '----------------------------------------------------------------------------
        If graphtype = 1 Or graphtype = 3 Then
            Pesgo1.PePlot.Method = SGraphPlottingMethod.Point
            For j = 0 To NumJs - 1
                WhichDataSet = j * NewN
                ' Data and fit are interleaved: the data is in subset 2j and its fit in 2j+1.
                rSubset = 2 * j + 1
                'assign labels
                'set labels
                If Len(SetLabels(WhichDataSet)) < 20 Then
                    Pesgo1.PeString.SubsetLabels(rSubset) = SetLabels(WhichDataSet) & " (fit)"
                    Pesgo1.PeString.SubsetLabels(2 * j) = SetLabels(WhichDataSet)
                Else
                    Pesgo1.PeString.SubsetLabels(2 * j) = "data set" & Str(WhichDataSet + 1)
                    Pesgo1.PeString.SubsetLabels(rSubset) = Pesgo1.PeString.SubsetLabels(2 * j) & " (fit)"
                End If
                'line/point types and colors
                Pesgo1.PePlot.SubsetLineTypes(rSubset) = LineType.ThinSolid
                'varied point types?
                If GraphOptions.PointStylesVaried And MaxCountToGraph < 1000 Then
                    ' Point styles cycle through 0 to 11, starting from 2 for the first set.
                    Pesgo1.PePlot.SubsetPointTypes(2 * j) = (j + 2) Mod 12
                Else
                    Pesgo1.PePlot.SubsetPointTypes(2 * j) = PointType.Plus
                End If
                'varied colors is now settable
                If GraphOptions.ColorsVaried Then
                    'rainbow option?
                    If gfitCurrentFit.GraphOptions.UseRainbowColors And NewJs > 7 Then
                        ' Hue runs from 280 for the first shown set down towards 280/NumJs.
                        ' Example: NumJs 4 gives 280, 210, 140 and 70. Rainbow colours are used
                        ' here only when NewJs > 7.
                        Pesgo1.PePlot.SubsetColors(2 * j) = ConvertColors.ColorFromAhsb(255, ((NumJs - j) * 280) / NumJs, 1.0#, 0.5#)
                    Else
                        ' The colour table index cycles 1..13, then 0.
                        Pesgo1.PePlot.SubsetColors(2 * j) = ColorTranslator.FromOle(DefaultScrColors((WhichDataSet + 1) Mod 14))
                    End If
                    Pesgo1.PePlot.SubsetColors(rSubset) = Pesgo1.PePlot.SubsetColors(2 * j)
                Else
                    Pesgo1.PePlot.SubsetColors(2 * j) = Color.Black
                    Pesgo1.PePlot.SubsetColors(rSubset) = Color.Black
                End If
                ' Data is drawn as points plus line, the fit as a line only.
                Pesgo1.PePlot.Methods(2 * j) = SGraphPlottingMethods.PointsPlusLine
                Pesgo1.PePlot.Methods(rSubset) = SGraphPlottingMethods.Line
                ' A single set overrides the labels and colours chosen above.
                If NSets = 1 Then 'special labels
                    Pesgo1.PeString.SubsetLabels(rSubset) = "fit"
                    Pesgo1.PeString.SubsetLabels(2 * j) = "data"
                    Pesgo1.PePlot.SubsetColors(2 * j) = ColorTranslator.FromOle(DefaultScrColors(1))
                    Pesgo1.PePlot.SubsetColors(rSubset) = ColorTranslator.FromOle(DefaultScrColors(4))
                End If
                ' Offsets into the flat arrays, not subset numbers.
                ExpptNumbers = 2 * j * MaxCountToGraph  'the subset where X is going to be stored
                PtNumbers = (2 * j + 1) * MaxCountToGraph  'the subset where the fit curve is going to be stored
                'assign X's and Y's
                For i = 0 To SetCounts(WhichDataSet) - 1
                    ' A stored X of -3.4E+38F marks a missing point. Only Y gets the skip value,
                    ' which is enough to hide the point.
                    If (gfitCurrentFit.X(i, WhichDataSet) = -3.4E+38F) Then
                        NewY(i + PtNumbers) = -3.4E+38F
                        NewY(i + ExpptNumbers) = -3.4E+38F
                    Else
                        NewX(i + ExpptNumbers) = gfitCurrentFit.X(i, WhichDataSet) * XScaleFactor
                        NewX(i + PtNumbers) = gfitCurrentFit.X(i, WhichDataSet) * XScaleFactor
                        NewY(i + PtNumbers) = YFit(i, WhichDataSet) * YScaleFactor
                        NewY(i + ExpptNumbers) = Y(i, WhichDataSet) * YScaleFactor
                    End If
                Next i
                ' assign autoskip value to the rest of them
                If SetCounts(WhichDataSet) < MaxCountToGraph Then
                    For i = SetCounts(WhichDataSet) To MaxCountToGraph - 1
                        NewX(i + ExpptNumbers) = -3.4E+38F
                        NewX(i + PtNumbers) = -3.4E+38F
                        NewY(i + ExpptNumbers) = -3.4E+38F
                        NewY(i + PtNumbers) = -3.4E+38F
                    Next i
                End If
            Next j
            

            '-------------------------------
            '      Plot Only the Fit
            '-------------------------------
        Else

            If graphtype = 2 Then
                Pesgo1.PePlot.Method = SGraphPlottingMethod.Point
            Else
                Pesgo1.PePlot.Method = SGraphPlottingMethod.Line
            End If
            ' Runs NumJs times, over sets 0, NewN, 2NewN, ...
            For j = 0 To (NSets - 1) \ NewN
                WhichDataSet = j * NewN

                'assign labels
                If Len(SetLabels(WhichDataSet)) < 20 Then
                    Pesgo1.PeString.SubsetLabels(j) = SetLabels(WhichDataSet)
                Else
                    Pesgo1.PeString.SubsetLabels(j) = "data set" & Str(WhichDataSet + 1)
                End If
                ' Type 0 draws the fit, type 2 the raw function Y.
                If graphtype = 0 Then Pesgo1.PeString.SubsetLabels(j) = Pesgo1.PeString.SubsetLabels(j) & " (fit)"
                'point types and line colors
                If graphtype = 2 Then
                    Pesgo1.PePlot.Methods(j) = SGraphPlottingMethods.PointsPlusLine
                Else
                    Pesgo1.PePlot.Methods(j) = SGraphPlottingMethods.Line
                End If
                'varied point types?
                If GraphOptions.PointStylesVaried And MaxCountToGraph < 1000 Then
                    Pesgo1.PePlot.SubsetPointTypes(j) = (WhichDataSet + 2) Mod 12
                Else
                    Pesgo1.PePlot.SubsetPointTypes(j) = PointType.Plus
                End If
                'vary colors?
                If GraphOptions.ColorsVaried Then
                    If gfitCurrentFit.GraphOptions.UseRainbowColors Then
                        Pesgo1.PePlot.SubsetColors(j) = ConvertColors.ColorFromAhsb(255, (((NSets - 1) \ NewN - j) * 280) / Math.Max((NSets - 1) / NewN, 1), 1.0#, 0.5#)
                    Else
                        Pesgo1.PePlot.SubsetColors(j) = ColorTranslator.FromOle(DefaultScrColors((WhichDataSet + 1) Mod 14))
                    End If
                Else
                    Pesgo1.PePlot.SubsetColors(j) = Color.Black
                End If
                Pesgo1.PePlot.SubsetLineTypes(j) = LineType.ThinSolid
                ' Here rSubset holds the array offset, not a subset index.
                rSubset = j * MaxCountToGraph
                'assign X's and Y's
                For i = 0 To SetCounts(WhichDataSet) - 1
                    If (gfitCurrentFit.X(i, WhichDataSet) = -3.4E+38F) Then
                        NewY(i + rSubset) = -3.4E+38F
                    Else
                        NewX(i + rSubset) = gfitCurrentFit.X(i, WhichDataSet) * XScaleFactor
                        If graphtype = 0 Then
                            NewY(i + rSubset) = YFit(i, WhichDataSet) * YScaleFactor
                        Else
                            NewY(i + rSubset) = Y(i, WhichDataSet) * YScaleFactor
                        End If
                    End If
                Next i
                'assign autoskip value to the rest of them
                If SetCounts(WhichDataSet) < MaxCountToGraph Then
                    For i = SetCounts(WhichDataSet) To MaxCountToGraph - 1
                        NewX(i + rSubset) = -3.4E+38F
                        NewY(i + rSubset) = -3.4E+38F
                    Next i
                End If
            Next j
        End If
        Pesgo1.PeString.YAxisLabel = TheYLabel
        If (DirFlag And Len(DataFromDirectory)) Then
            Pesgo1.PeString.SubTitle = "Data from: " & DataFromDirectory
        End If

        'small points when there are many
        If NewJs > 10 Or MaxCountToGraph > 1000 Then
            Pesgo1.PePlot.PointSize = PointSize.Small
        Else
            Pesgo1.PePlot.PointSize = PointSize.Medium
        End If
        'make legend font smaller if there are a lot of items in it.
        If NewJs > 10 Then Pesgo1.PeFont.SizeLegendCntl = 0.7!

        'If ShowExtraData then add it to the graph as the last subset
        If GraphOptions.ShowExtraData Then
            If graphtype = 3 Then
                ' With residuals, the extra data goes just before the NumJs residual subsets.
                ' Example: NumJs 4 gives NewJs 13, so the extra data is subset 8 and the residuals
                ' are 9 to 12.
                j = NewJs - NumJs - 1
            Else
                j = NewJs - 1
            End If
            ExpptNumbers = j * MaxCountToGraph
            'labels
            Pesgo1.PeString.SubsetLabels(j) = GraphOptions.ExtraLabel
            'point types and colors
            Pesgo1.PePlot.Methods(j) = SGraphPlottingMethods.Line
            Pesgo1.PePlot.SubsetLineTypes(j) = LineType.ThinSolid
            Pesgo1.PePlot.SubsetColors(j) = Color.Black
            'put data in the arrays NewX and NewY
            For WhichDataSet = 0 To UBound(GraphOptions.ExtraData, 1)
                ' Extra data is copied unscaled, unlike the fit data.
                NewX(ExpptNumbers + WhichDataSet) = GraphOptions.ExtraData(WhichDataSet, 0)
                NewY(ExpptNumbers + WhichDataSet) = GraphOptions.ExtraData(WhichDataSet, 1)
            Next WhichDataSet
            'autoskip the rest of them
            If UBound(GraphOptions.ExtraData, 1) < MaxCountToGraph - 1 Then
                For WhichDataSet = UBound(GraphOptions.ExtraData, 1) + 1 To MaxCountToGraph - 1
                    NewX(ExpptNumbers + WhichDataSet) = -3.4E+38F
                    NewY(ExpptNumbers + WhichDataSet) = -3.4E+38F
                Next WhichDataSet
            End If

        End If

        '---------------Weighted residual graph-------------------------
        If graphtype = 3 Then
            CalcResiduals(False)
            'Set things up so there will be two axes.
            Pesgo1.PeGrid.MultiAxesSubsets(0) = NewJs - NumJs
            Pesgo1.PeGrid.MultiAxesSubsets(1) = NumJs

            Pesgo1.PeGrid.MultiAxesProportions(0) = 0.8!
            Pesgo1.PeGrid.MultiAxesProportions(1) = 1 - Pesgo1.PeGrid.MultiAxesProportions(0)

            Pesgo1.PeGrid.Option.MultiAxisStyle = MultiAxisStyle.GroupAllAxes
            Pesgo1.PeGrid.Option.MultiAxisSeparatorSize = 100
            'Need to make the axes sizable so that the top axis takes a lot of space at first
            Pesgo1.PeUserInterface.Allow.MultiAxesSizing = True
            'The upper axis width is a temporary value (it will be refreshed when graphing the actual fit.
            If GraphOptions.ResidualsBitmapped Then
                ' In bitmapped mode the lower axis is a colour map of the residuals, one row per
                ' set.
                Pesgo1.PeGrid.WorkingAxis = 1  'the lower axis is the active one
                Pesgo1.PeLegend.ContourStyle = True
                Pesgo1.PeGrid.Configure.AutoMinMaxPadding = 0
                Pesgo1.PeColor.BitmapGradientMode = True
                j = NewJs - NSets
                SetContoursForResiduals(NewJs - NumJs, Pesgo1)
                ' Fixed Z range of ±0.048 with a contour step of 0.006, so residuals beyond it are
                ' shown at the end colours.
                Pesgo1.PeGrid.Configure.ManualScaleControlZ = ManualScaleControl.MinMax
                Pesgo1.PeGrid.Configure.ManualMaxZ = 0.048
                Pesgo1.PeGrid.Configure.ManualMinZ = -0.048
                Pesgo1.PeGrid.Configure.ManualZAxisLine = 0.006
                Pesgo1.PeGrid.Configure.GridLineMultiples = False
                Pesgo1.PeGrid.Option.InvertedYAxis = True
                Pesgo1.PeGrid.Configure.YAxisWholeNumbers = True
                Pesgo1.PeGrid.Option.ShowRYAxis = ShowAxis.Empty
                Pesgo1.PeGrid.Configure.ManualMaxY = -1
                Pesgo1.PeGrid.Configure.ManualMinY = -NumJs
                Pesgo1.PeGrid.Configure.ManualYAxisLine = CInt(NumJs / 10)
                Pesgo1.PeGrid.Configure.ManualYAxisTick = 1
                Pesgo1.PeColor.YAxis = Pesgo1.PeColor.GraphBackground
                Pesgo1.PeGrid.Option.ShowYAxis = ShowAxis.Empty
                Pesgo1.PeString.YAxisLabel = ""
                If GraphOptions.ColorsVaried = True Then
                    Pesgo1.PeColor.ViewingStyle = ViewingStyle.Color
                Else
                    Pesgo1.PeColor.ViewingStyle = ViewingStyle.Monochrome
                End If
                Pesgo1.PeLegend.Location = LegendLocation.Right

                For j = 0 To NSets - 1 Step NewN
                    i = NewJs - NumJs + j \ NewN
                    rSubset = i * MaxCountToGraph
                    Pesgo1.PePlot.Methods(i) = SGraphPlottingMethods.ContourColors
                    For k = 0 To SetCounts(j) - 1
                        NewX(k + rSubset) = XScaleFactor * gfitCurrentFit.X(k, j)
                        ' Each shown set is one row of the colour map at Y = -(row+1). The Y range
                        ' -NumJs..-1 and the inverted axis put the first set at the top.
                        NewY(k + rSubset) = -(j \ NewN + 1)
                        dummy = Resid(k, j)
                        ' Residuals are clamped to just inside the fixed ±0.048 Z range so that
                        ' they fall on the end colours. Example: 0.1 becomes 0.0479.
                        If dummy > Pesgo1.PeGrid.Configure.ManualMaxZ - 0.0001 Then dummy = Pesgo1.PeGrid.Configure.ManualMaxZ - 0.0001
                        If dummy < Pesgo1.PeGrid.Configure.ManualMinZ + 0.0001 Then dummy = Pesgo1.PeGrid.Configure.ManualMinZ + 0.0001

                        residuals(k + rSubset) = dummy
                    Next k
                    If SetCounts(j) < MaxCountToGraph Then
                        For k = SetCounts(j) To MaxCountToGraph - 1
                            ' Padding points repeat the last real X with a zero residual instead
                            ' of the skip value. This needs at least one point in the set.
                            NewX(k + rSubset) = NewX(SetCounts(j) - 1 + rSubset)
                            NewY(k + rSubset) = -(j \ NewN + 1)
                            residuals(k + rSubset) = 0
                        Next k
                    End If
                Next j
                'Graph the residuals from Current fit
            Else ' the curves are not bitmapped
                ' Line mode draws the residual curves on the lower axis with their own Y scale on
                ' the right.
                Pesgo1.PeGrid.WorkingAxis = 1   'make the bottom axis the working axis
                Pesgo1.PeString.YAxisLabel = "Y(exp) - Y(fit)"

                Pesgo1.PeGrid.Configure.ManualScaleControlY = ManualScaleControl.MinMax


                Pesgo1.PeGrid.Option.ForceRightYAxis = True
                Pesgo1.PeGrid.Option.ShowRYAxis = ShowAxis.Empty
                Pesgo1.PeGrid.Configure.ManualRYAxisTicknLine = True

                Pesgo1.PePlot.SubsetLineTypes(j - 1) = LineType.MediumSolid
                'Graph params of Y axis of lower axis = params of Y axis of upper axis
                '(set this way in configuringgridcoordinates, but the defaults for the bottom axis are to autoscale)
                SetResidualYScale(Pesgo1)
                ' These copy the manual Y scale left on the working axis, so they must stay after
                ' SetResidualYScale.
                Pesgo1.PeGrid.Configure.ManualMaxRY = Pesgo1.PeGrid.Configure.ManualMaxY
                Pesgo1.PeGrid.Configure.ManualMinRY = Pesgo1.PeGrid.Configure.ManualMinY
                Pesgo1.PeGrid.Configure.ManualRYAxisTick = Pesgo1.PeGrid.Configure.ManualYAxisTick
                Pesgo1.PeGrid.Configure.ManualRYAxisLine = Pesgo1.PeGrid.Configure.ManualYAxisLine


                Pesgo1.PeGrid.Configure.GridLineMultiples = True
                Pesgo1.PeGrid.Option.ShowXAxis = ShowAxis.All
                ' Dotted zero line drawn on axis 1, the residual axis.
                Pesgo1.PeAnnotation.Line.YAxis(0) = 0
                Pesgo1.PeAnnotation.Line.YAxisAxis(0) = 1
                Pesgo1.PeAnnotation.Line.YAxisType(0) = LineAnnotationType.Dot
                Pesgo1.PeAnnotation.Line.YAxisShow = True
                ' Axis 0 becomes the working axis again for the settings that follow.
                Pesgo1.PeGrid.WorkingAxis = 0
                Pesgo1.PeGrid.LineControl = GridLineControl.None
                For i = 0 To NSets - 1 Step NewN
                    ' Residual subset for set i. Example: NewJs 12, NumJs 4, NewN 2, i 4 gives
                    ' subset 10.
                    j = NewJs - NumJs + i \ NewN
                    Pesgo1.PePlot.SubsetLineTypes(j) = LineType.ThinSolid
                    If GraphOptions.ColorsVaried And (NewJs > 7) Then
                        If gfitCurrentFit.GraphOptions.UseRainbowColors Then
                            Pesgo1.PePlot.SubsetColors(j) = ConvertColors.ColorFromAhsb(255, ((NSets - 1 - i) * 280) / (NSets - 1), 1.0#, 0.5#)
                        Else
                            Pesgo1.PePlot.SubsetColors(j) = ColorTranslator.FromOle(DefaultScrColors((i + 1) Mod 14))
                        End If
                    Else
                        Pesgo1.PePlot.SubsetColors(j) = Color.Black
                    End If

                    Pesgo1.PeString.SubsetLabels(j) = "residual" & Str(i + 1)
                    rSubset = j * MaxCountToGraph
                    For k = 0 To SetCounts(i) - 1

                        NewX(k + rSubset) = X(k, i) * XScaleFactor
                        NewY(k + rSubset) = Resid(k, i) * YScaleFactor

                    Next k
                    If SetCounts(i) < MaxCountToGraph Then
                        For k = SetCounts(i) To MaxCountToGraph - 1
                            NewX(k + rSubset) = -3.4E+38F
                            NewY(k + rSubset) = -3.4E+38F
                        Next k
                    End If

                Next i

            End If
        End If

        If graphtype = 3 And GraphOptions.ResidualsBitmapped Then
            ' The residuals are handed over by their first element together with the full count.
            ' This has to match Subsets*Points set earlier.
            Api.PEvset(Pesgo1.PeSpecial.HObject, 2900, residuals(0), MaxCountToGraph * NewJs)
        End If
        Api.PEvset(Pesgo1.PeSpecial.HObject, 2135, NewX, MaxCountToGraph * NewJs)
        Api.PEvset(Pesgo1.PeSpecial.HObject, 2140, NewY, MaxCountToGraph * NewJs)

        If GraphOptions.SuppressLegend Then
            Pesgo1.PeLegend.Show = False
        Else
            Pesgo1.PeLegend.Show = True
        End If


        'adjust data a little bit so that lines can be drawn that are not covered up by points
        'See AdjustGraphY for more details
        If GraphOptions.AdjustData Then AdjustGraphY(graphtype, Pesgo1)

        ' The data is reinitialized before the axes are autoscaled, and the image is rebuilt
        ' afterwards so that the new scales are drawn.
        Pesgo1.PeFunction.Reinitialize()
        AutoscaleAxes(Pesgo1)
        Pesgo1.PeFunction.ReinitializeResetImage()
        'Now, finally, actually do the plotting!

        Pesgo1.Refresh()
        Exit Sub
        'Do the error handling

GraphYError:
        ' Any runtime error ends here. The message is shown and the graph is not refreshed.
        MsgBox("Error during GraphY routine: " & Err.Description, MsgBoxStyle.Exclamation, TheProgram)

    End Sub

End Class
