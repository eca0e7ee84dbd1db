Imports MyControls
Imports Gigasoft.ProEssentials.Enums
Imports Gigasoft.ProEssentials.Api
Imports Gigasoft.ProEssentials
Partial Module Whole_boundary

    Friend Sub GraphExtendedOverlay(ByVal ShowResiduals As Boolean, ByVal DirFlag As Boolean, ByRef pesgo1 As MyControls.MyPesgo)
        ' For extended overlays of data sets.
        Dim N As Integer, NP As Integer
        Dim I As Integer, J As Integer, II As Integer, IP As Integer, Col As Integer
        Dim M As Integer, MR As Integer
        Dim x(), y(), r() As Single
        Dim YTR, xx, yy, refyy As Single
        Dim Current_Fit As WBFit = gfitCurrentFit

        On Error GoTo ErrorHandler 'The error handler is rarely invoked from this routine.

        If Not Current_Fit.FunctionComputed Then     ' force a new fit
            Current_Fit.WasAborted = False
            ' YFit is resized to MaxCount points by NSets before CalcSSQ fills it.
            ReDim Current_Fit.YFit(Current_Fit.MaxCount - 1, Current_Fit.NSets - 1)
            Current_Fit.CalcSSQ()
            ' An aborted fit leaves nothing to draw, so the flag is reset and the chart is left as
            ' it was.
            If Current_Fit.WasAborted Then
                Current_Fit.WasAborted = False
                Exit Sub
            End If
        End If
        ' Turning the option off when there is no extra data lets later code index ExtraData
        ' without a further check.
        If (Current_Fit.GraphOptions.ShowExtraData And Current_Fit.GraphOptions.ExtraData Is Nothing) Then Current_Fit.GraphOptions.ShowExtraData = False
        SetGraphDefaults(pesgo1)
        With pesgo1
            .PeString.MainTitle = Current_Fit.TheFitLabel
            .PeLegend.Style = LegendStyle.OneLine
            .PeGrid.Configure.XAxisScaleControl = ScaleControl.Normal
            .PeData.AutoScaleData = True
            .PeString.XAxisLabel = Current_Fit.TheXLabel
            .PeGrid.Configure.YAxisScaleControl = ScaleControl.Normal
            .PeData.AutoScaleData = True
            ' UBound with no rank argument returns the bound of the first dimension of DespikedX,
            ' which is the point index. NP is therefore the slot length for every subset.
            NP = UBound(Current_Fit.Data.Scans.DespikedX) + 1
            'NP is the total number of data points. For every data set, there are two
            '(either of those may be dummied out, however).
            If (Current_Fit.GraphOptions.ShowExtraData) Then
                ' NP grows so the extra curve fits in its own slot.
                If UBound(Current_Fit.GraphOptions.ExtraData) >= NP Then
                    NP = UBound(Current_Fit.GraphOptions.ExtraData) + 1
                End If
            End If
            If ShowResiduals Then
                'Change variable names to mean: M = NSTEP, N = NSETS, II = NATYS
                If Current_Fit.NSets > 80 And Not Current_Fit.GraphOptions.DisplayEveryN Then
                    Current_Fit.GraphOptions.DisplayEveryN = True
                    Current_Fit.GraphOptions.N = (Current_Fit.NSets \ 80) + 1
                End If
                If Current_Fit.GraphOptions.DisplayEveryN Then
                    M = Current_Fit.GraphOptions.N         'N to display
                    ' This is a rounded-up count. Example: 10 sets with step 3 gives 9\3+1 = 4,
                    ' which shows sets 0, 3, 6 and 9.
                    N = (Current_Fit.NSets - 1) \ M + 1   'N = number to display
                    ' Each shown set gets three subsets: data, fit and residual.
                    II = 3 * N
                Else
                    N = Current_Fit.NSets
                    II = 3 * N  'number of curves to display (all curves except the baseline)
                    M = 1
                End If
            Else
                If (Current_Fit.GraphOptions.DisplayEveryN) Then
                    M = Current_Fit.GraphOptions.N         'N to display
                    N = (Current_Fit.NSets - 1) \ M + 1   'N = number to display
                    ' Each shown set gets two subsets: data and fit.
                    II = 2 * N
                Else
                    N = Current_Fit.NSets
                    II = 2 * N 'number of curves to display (all curves except the baseline)
                    M = 1
                End If
            End If
            If (Current_Fit.GraphOptions.ShowExtraData) Then
                II = II + 1
            End If
            ' The x, y and r arrays are flat: subset s occupies slots s*NP to s*NP+NP-1, so every
            ' subset index below must stay under II. Example: NP = 500 and II = 6 gives 3000
            ' slots, with subset 3 starting at 1500.
            ReDim x(NP * II - 1), y(NP * II - 1), r(NP * II - 1)
            .PeData.Subsets = II 'N*2 plots plus any special plots
            .PeData.Points = NP
            .PePlot.Method = SGraphPlottingMethod.Point
            For I = 0 To N - 1
                IP = I * M 'set from which to fetch the data
                'While the residual sets are plotted farther above the rannge
                'of the lowest data set than the data, the structure is
                'that the data set comes first, followed by the fit, and
                'then followed by the (first the residual, if any). This
                'structure is designed to deal with situations when the
                'data sets can be dummied out (by an exclude factor) and
                'when disjoint ranges are specified. For example, the way the
                'value of Y is calculated is messy, because the residual plot
                'has to be extended to give an impression of a continous
                'curve even if the data set has not been, in fact, a contiguous
                'curve as mapped into this set. 
                J = 2 * I + 1 'the fit set
                ' Labels of 20 characters or more are replaced with a numbered generic name.
                If Len(Current_Fit.SetLabels(IP)) < 20 Then
                    .PeString.SubsetLabels(J) = Current_Fit.SetLabels(IP) & " (fit)"
                    .PeString.SubsetLabels(2 * I) = Current_Fit.SetLabels(IP)
                Else
                    .PeString.SubsetLabels(2 * I) = "data set" & Str(IP + 1)
                    .PeString.SubsetLabels(J) = .PeString.SubsetLabels(2 * I) + " (fit)"
                End If
                .PePlot.SubsetLineTypes(J) = LineType.ThinSolid
                If (Current_Fit.GraphOptions.PointStylesVaried And NP < 1000) Then
                    ' Point types cycle through 12 values, starting from 2.
                    .PePlot.SubsetPointTypes(2 * I) = CType(((I + 2) Mod 12), PointType) 'Points up to 1000
                Else
                    .PePlot.SubsetPointTypes(2 * I) = PointType.Plus
                End If
                If (Current_Fit.GraphOptions.ColorsVaried) Then
                    If (Current_Fit.GraphOptions.UseRainbowColors) Then
                        .PePlot.SubsetColors(2 * I) = ConvertColors.ColorFromAHSB(255, ((N - I) * 280 / N), 1, 0.5) 'Draw spectrum in decending order (Many colors)
                        .PePlot.SubsetColors(J) = .PePlot.SubsetColors(2 * I)
                    Else
                        ' (IP + 1) Mod 14 cycles through the first 14 entries of DefaultScrColors.
                        .PePlot.SubsetColors(2 * I) = ColorTranslator.FromOle(DefaultScrColors(((IP + 1) Mod 14)))
                        .PePlot.SubsetColors(J) = .PePlot.SubsetColors(2 * I)
                    End If
                Else
                    .PePlot.SubsetColors(2 * I) = Color.Black    'Black
                    .PePlot.SubsetColors(J) = Color.Black
                End If
                .PePlot.Methods(2 * I) = SGraphPlottingMethods.Point
                .PePlot.Methods(J) = SGraphPlottingMethods.Line
                ' A single set uses plain labels and fixed colours, overriding the choices above.
                If (Current_Fit.NSets = 1) Then
                    .PeString.SubsetLabels(J) = "fit"
                    .PeString.SubsetLabels(2 * I) = "data"
                    .PePlot.SubsetColors(2 * I) = ColorTranslator.FromOle(DefaultScrColors(1))
                    .PePlot.SubsetColors(J) = ColorTranslator.FromOle(DefaultScrColors(4))
                End If
                ' From here J is a slot offset, no longer a subset index.
                MR = 2 * I * NP 'start of the regular data set
                J = (2 * I + 1) * NP 'start of the fit set
                YTR = Current_Fit.Data.Scans.FringeShift(Current_Fit.Data.Scans.SetMap(IP))
                If Current_Fit.Data.DeltaC Then
                    ' In DeltaC mode each point becomes the data minus the reference set
                    ' interpolated at the same x, and the reference set's fringe shift is removed
                    ' as well.
                    YTR = YTR - Current_Fit.Data.Scans.FringeShift(Current_Fit.Data.Scans.SetMap(Current_Fit.Data.ReferenceMap(IP)))
                    If (Current_Fit.Data.Scans.DoMatch <> 0) Then
                        YTR = YTR + (Current_Fit.Data.Scans.Offset(Current_Fit.Data.Scans.SetMap(IP)) - Current_Fit.Data.Scans.Offset(Current_Fit.Data.Scans.SetMap(Current_Fit.Data.ReferenceMap(IP))))
                    End If
                    For Col = 0 To Current_Fit.Data.Scans.DespikedPoints(IP) - 1
                        x(Col + MR) = Current_Fit.Data.Scans.DespikedX(Col, IP) * Current_Fit.XScaleFactor
                        x(Col + J) = x(Col + MR)
                        y(Col + J) = Current_Fit.CalcSignal(Current_Fit.Data.Scans.DespikedX(Col, IP), IP) * Current_Fit.YScaleFactor 'x, y pairs. The fit
                        If Current_Fit.CorrectZero Then
                            ' This shifts the fit by its own value at the first despiked x of the
                            ' set.
                            y(Col + J) -= Current_Fit.CalcSignal(Current_Fit.Data.Scans.DespikedX(0, IP), IP) * Current_Fit.YScaleFactor
                        End If
                        Current_Fit.Data.Scans.InterpolateData(x(Col + MR), Current_Fit.Data.ReferenceMap(IP), refyy)
                        y(Col + MR) = (Current_Fit.Data.Scans.DespikedY(Col, IP) - refyy - YTR) * Current_Fit.YScaleFactor

                    Next Col
                Else
                    If (Current_Fit.Data.Scans.DoMatch <> 0) Then YTR = YTR + Current_Fit.Data.Scans.Offset(Current_Fit.Data.Scans.SetMap(IP))
                    ' RIN joins the offset only while the extra curve is shown.
                    If (Current_Fit.DoRIN And Current_Fit.GraphOptions.ShowExtraData) Then YTR = YTR + Current_Fit.RIN(IP)
                    For Col = 0 To Current_Fit.Data.Scans.DespikedPoints(IP) - 1
                        x(Col + MR) = Current_Fit.Data.Scans.DespikedX(Col, IP) * Current_Fit.XScaleFactor
                        x(Col + J) = x(Col + MR)
                        y(Col + J) = Current_Fit.CalcSignal(Current_Fit.Data.Scans.DespikedX(Col, IP), IP) * Current_Fit.YScaleFactor 'x, y pairs. The fit
                        If Current_Fit.CorrectZero Then
                            y(Col + J) -= Current_Fit.CalcSignal(Current_Fit.Data.Scans.DespikedX(0, IP), IP) * Current_Fit.YScaleFactor
                        End If
                        y(Col + MR) = (Current_Fit.Data.Scans.DespikedY(Col, IP) - YTR) * Current_Fit.YScaleFactor
                        ' The TIN term goes onto the fit when the extra curve is shown and comes
                        ' off the data otherwise, so data and fit stay comparable either way.
                        If (Current_Fit.DoTIN) Then
                            yy = InterpolateExtendedTIN(Current_Fit.Data.Scans.DespikedX(Col, IP))
                            If (Current_Fit.GraphOptions.ShowExtraData = True) Then
                                y(Col + J) += yy
                            Else
                                y(Col + MR) -= yy
                            End If
                        End If
                    Next Col
                End If
                ' Each subset always has NP slots. The unused tail of a shorter set gets -3.4E+38,
                ' close to the most negative Single, rather than the default zero, which would
                ' plot stray points at the origin.
                If (Current_Fit.Data.Scans.DespikedPoints(IP) < NP) Then 'in unevenly dimensioned datasets.
                    For Col = Current_Fit.Data.Scans.DespikedPoints(IP) To NP - 1
                        x(Col + MR) = -3.4E+38
                        x(Col + J) = -3.4E+38
                        y(Col + MR) = -3.4E+38
                        y(Col + J) = -3.4E+38
                    Next
                End If
            Next I
            .PeString.YAxisLabel = Current_Fit.TheYLabel
            If (DirFlag = True And Len(Current_Fit.DataFromDirectory)) Then
                .PeString.SubTitle = "Data from: " & Current_Fit.DataFromDirectory
            End If
            ' Small points above 10 subsets or 1000 points keep dense plots readable.
            If (II > 10 Or NP > 1000) Then
                .PePlot.PointSize = PointSize.Small
            Else
                .PePlot.PointSize = PointSize.Medium
            End If
            If (II > 20) Then
                .PeFont.SizeLegendCntl = 0.7
            End If
            If (II > 40) Then .PeLegend.Show = False
            If (Current_Fit.GraphOptions.ShowExtraData = True) Then
                If ShowResiduals Then
                    ' Residuals fill the last N subsets, so the extra curve takes the slot just
                    ' before them. Without residuals it takes the last slot.
                    I = II - N - 1    ' extended data will be one before the first line
                Else
                    I = II - 1    ' extended data will be the last line
                End If
                MR = I * NP  'start of the extended data arrays
                .PeString.SubsetLabels(I) = Current_Fit.GraphOptions.ExtraLabel
                .PePlot.Methods(I) = SGraphPlottingMethods.Line
                .PePlot.SubsetLineTypes(I) = LineType.ThinSolid
                .PePlot.SubsetColors(I) = Color.Black
                For IP = 0 To UBound(Current_Fit.GraphOptions.ExtraData) 'x, y pairs.
                    x(MR + IP) = Current_Fit.GraphOptions.ExtraData(IP, 0)
                    y(MR + IP) = Current_Fit.GraphOptions.ExtraData(IP, 1)
                Next IP
                If (UBound(Current_Fit.GraphOptions.ExtraData) < NP - 1) Then
                    For IP = UBound(Current_Fit.GraphOptions.ExtraData) + 1 To NP - 1
                        x(MR + IP) = -3.4E+38
                        y(MR + IP) = -3.4E+38
                    Next IP
                End If
            End If

            If (ShowResiduals) Then
                ' Resid must be recomputed here before the residual subsets read it.
                Current_Fit.CalcResiduals(False)
                .PeLegend.Style = LegendStyle.OneLineTopOfAxis
                ' The first II-N subsets (data, fit and any extra curve) go on the upper axis and
                ' the last N residual subsets go on the lower axis. Moving the residual subsets
                ' away from the end breaks this split.
                .PeGrid.MultiAxesSubsets(0) = II - N
                .PeGrid.MultiAxesSubsets(1) = N
                .PeGrid.MultiAxesProportions(0) = 0.8
                .PeGrid.MultiAxesProportions(1) = 1 - .PeGrid.MultiAxesProportions(0)
                .PeGrid.Option.MultiAxisStyle = MultiAxisStyle.GroupAllAxes
                .PeGrid.Option.MultiAxisSeparatorSize = 100
                .PeUserInterface.Allow.MultiAxesSizing = True
                If (Current_Fit.GraphOptions.ResidualsBitmapped) Then
                    .PeGrid.WorkingAxis = 1 'define for rj
                    .PeLegend.ContourStyle = True 'Legend for rj
                    .PeGrid.Configure.AutoMinMaxPadding = 0
                    .PeColor.BitmapGradientMode = True 'Legend for rj
                    Call SetContoursForResiduals(II - N, pesgo1)
                    .PeGrid.Configure.ManualScaleControlZ = ManualScaleControl.MinMax 'Z axis
                    .PeGrid.Configure.ManualMaxZ = 0.048 'Z axis
                    .PeGrid.Configure.ManualMinZ = -0.048 'Z axis
                    .PeGrid.Configure.ManualZAxisLine = 0.006
                    .PeGrid.Configure.GridLineMultiples = False
                    .PeGrid.Option.InvertedYAxis = True 'Returns or sets a value indicating whether Graph has inverted Y axes
                    .PeGrid.Configure.YAxisWholeNumbers = True 'Y Axis increments of whole numbers
                    .PeGrid.Option.ShowRYAxis = ShowAxis.Empty
                    .PeGrid.Configure.ManualMaxY = -1
                    .PeGrid.Configure.ManualMinY = -II
                    .PeGrid.Configure.ManualYAxisLine = CInt(II / 10)
                    .PeGrid.Configure.ManualYAxisTick = 1
                    .PeColor.YAxis = .PeColor.GraphBackground 'This makes the Y axis invisible
                    .PeGrid.Option.ShowYAxis = ShowAxis.Empty
                    .PeString.YAxisLabel = ""
                    If (Current_Fit.GraphOptions.ColorsVaried) Then
                        .PeColor.ViewingStyle = ViewingStyle.Color
                    Else
                        .PeColor.ViewingStyle = ViewingStyle.Monochrome
                    End If
                    .PeLegend.Location = LegendLocation.Right
                    For I = 0 To Current_Fit.NSets - 1 Step M
                        J = (II - N) + (I \ M)  'set # for each residual
                        IP = J * NP
                        .PePlot.Methods(J) = SGraphPlottingMethods.Bitmap
                        For Col = 0 To Current_Fit.SetCounts(I) - 1
                            x(Col + IP) = Current_Fit.XScaleFactor * gfitCurrentFit.X(Col, I)
                            ' Rows sit at -(I \ M + 1) on an inverted axis running from -II to -1,
                            ' so set 0 is drawn at the top.
                            y(Col + IP) = -(I \ M + 1) 'I + 1 is used here so that the axes extents include 1 when NSets = 1. The axes and data are inverted.
                            xx = Current_Fit.Resid(Col, I)
                            ' Residuals are clamped to 0.0001 inside the fixed Z range of
                            ' +/-0.048, so every value falls within the colour scale.
                            If xx > .PeGrid.Configure.ManualMaxZ - 0.0001 Then
                                xx = .PeGrid.Configure.ManualMaxZ - 0.0001
                            End If
                            If xx < .PeGrid.Configure.ManualMinZ + 0.0001 Then
                                xx = .PeGrid.Configure.ManualMinZ + 0.0001
                            End If
                            r(Col + IP) = xx
                        Next Col
                        ' The colour map row is padded by repeating the last x with a zero
                        ' residual, not with the far-off filler used for line plots.
                        If (Current_Fit.SetCounts(I) < NP) Then 'in unevenly dimensioned datasets.
                            For Col = Current_Fit.SetCounts(I) To NP - 1
                                x(Col + IP) = x(Current_Fit.SetCounts(I) - 1 + IP)
                                y(Col + IP) = -(I \ M + 1)
                                r(Col + IP) = 0
                            Next
                        End If
                    Next I
                Else
                    .PeGrid.WorkingAxis = 1
                    .PeString.YAxisLabel = "Y(exp) - Y(fit)"
                    .PeGrid.Configure.ManualScaleControlY = ManualScaleControl.MinMax
                    .PeGrid.Option.ForceRightYAxis = True
                    .PeGrid.Option.ShowRYAxis = ShowAxis.Empty
                    .PeGrid.Configure.ManualRYAxisTicknLine = True
                    .PePlot.SubsetLineTypes(I - 1) = LineType.MediumSolid 'I was incremented once too many times in the above loop
                    SetResidualYScale(pesgo1)
                    .PeGrid.Configure.ManualMaxRY = .PeGrid.Configure.ManualMaxY
                    .PeGrid.Configure.ManualMinRY = .PeGrid.Configure.ManualMinY
                    .PeGrid.Configure.ManualRYAxisTick = .PeGrid.Configure.ManualYAxisTick
                    .PeGrid.Configure.ManualRYAxisLine = .PeGrid.Configure.ManualYAxisLine
                    .PeGrid.Configure.GridLineMultiples = True
                    .PeGrid.Option.ShowXAxis = ShowAxis.All
                    .PeAnnotation.Line.YAxis(0) = 0
                    .PeAnnotation.Line.YAxisAxis(0) = 1
                    .PeAnnotation.Line.YAxisType(0) = LineAnnotationType.Dot
                    .PeAnnotation.Line.YAxisShow = True
                    .PeGrid.WorkingAxis = 0
                    .PeGrid.LineControl = GridLineControl.None
                    For I = 0 To Current_Fit.NSets - 1 Step M
                        ' I \ M maps each set to the residual subset of its display group.
                        J = (II - N) + (I \ M) 'set # for each residual
                        .PePlot.SubsetLineTypes(J) = LineType.ThinSolid
                        If gfitCurrentFit.GraphOptions.ColorsVaried Then
                            If gfitCurrentFit.GraphOptions.UseRainbowColors Then
                                .PePlot.SubsetColors(J) = ConvertColors.ColorFromAHSB(255, ((N - (I \ M)) * 280 / N), 1, 0.5) 'Draw spectrum in decending order (Many colors)
                            Else
                                .PePlot.SubsetColors(J) = ColorTranslator.FromOle(DefaultScrColors(((I + 1) Mod 14)))
                            End If
                        Else
                            .PePlot.SubsetColors(J) = Color.Black    'Black
                        End If
                        .PeString.SubsetLabels(J) = "residual" & Str(I + 1)
                        IP = J * NP
                        For Col = 0 To Current_Fit.SetCounts(I) - 1
                            x(Col + IP) = Current_Fit.X(Col, I) * Current_Fit.XScaleFactor
                            y(Col + IP) = Current_Fit.Resid(Col, I) * Current_Fit.YScaleFactor
                        Next Col
                        If (Current_Fit.SetCounts(I) < NP) Then 'in unevenly dimensioned datasets.
                            For Col = Current_Fit.SetCounts(I) To NP - 1
                                x(Col + IP) = -3.4E+38
                                y(Col + IP) = -3.4E+38
                            Next
                        End If
                    Next I
                End If
            End If
            If (ShowResiduals And Current_Fit.GraphOptions.ResidualsBitmapped) Then
                ' Z values are only handed over for the colour map. Each call passes NP*II values
                ' from the start of the flat array.
                PEvset(.PeSpecial.HObject, 2900, r(0), NP * II)
            End If
            PEvset(.PeSpecial.HObject, 2135, x, NP * II)
            PEvset(.PeSpecial.HObject, 2140, y, NP * II)
            If Current_Fit.GraphOptions.SuppressLegend Then .PeLegend.Show = False
            ' Two vertical lines mark the fitted range from FitRMin to FitRMax.
            .PeAnnotation.Line.XAxis(0) = Current_Fit.FitRMin
            .PeAnnotation.Line.XAxisColor(0) = ColorTranslator.FromOle(QBColor(10))
            .PeAnnotation.Line.XAxis(1) = Current_Fit.FitRMax
            .PeAnnotation.Line.XAxisColor(1) = ColorTranslator.FromOle(QBColor(10))
            .PeAnnotation.Show = True
            .PeUserInterface.Menu.AnnotationControl = True
            If (Current_Fit.GraphOptions.SuppressLegend) Then
                .PeLegend.Show = False
            Else
                .PeLegend.Show = True
            End If
            ' The chart is reinitialised before autoscaling, and the image is reset afterwards so
            ' that the new scales are drawn.
            .PeFunction.Reinitialize()
            AutoscaleAxes(pesgo1)
            .PeFunction.ReinitializeResetImage()
            .Refresh()
        End With
        ' This clears only the local reference; gfitCurrentFit still holds the fit.
        Current_Fit = Nothing
        Exit Sub
ErrorHandler:
        ' An error leaves the chart partly configured, and the user only sees a message box.
        MsgBox("Error during GraphExtendedOverlay routine: " & Err.Description, MsgBoxStyle.Exclamation, GNLLSQ_Pre_Post.TheProgram)
    End Sub
End Module
