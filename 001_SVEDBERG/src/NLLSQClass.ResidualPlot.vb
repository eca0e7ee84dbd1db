' Draws residual plots for a nonlinear least-squares fit on a ProEssentials scientific graph
' (MyPesgo). ResidualPlot shows all sets, or every Nth set, in one of three forms: a scatter plot,
' a scatter plot spread into stacked bands, or a contour-colour bitmap with one row per set.
' ResidualPlot1Set shows one set and puts its r.m.s. deviation in the title. Both methods call
' CalcResiduals(False), then SetGraphDefaults, then build X/Y (and Z) arrays and pass them to the
' graph through Api.PEvset before reinitializing, autoscaling and refreshing. They share the
' Resid, RMS, SetCounts, MaxCount, NSets, scale-factor and gfitCurrentFit fields, and they treat
' an X of -3.4E+38 as a missing point.
Imports System.Data.OleDb
Imports Microsoft.Win32
Imports Gigasoft.ProEssentials.Enums
Imports System.Math
Imports System.IO.Directory
Imports VB = Microsoft.VisualBasic
Imports Gigasoft.ProEssentials

Imports System.IO
Imports System.Threading.Thread

Imports System.Runtime.InteropServices

Imports MyControls
Imports SVEDBERG.LogBase10
Imports SVEDBERG.UtilityModule
Imports SVEDBERG.Global_Support
Imports SVEDBERG.ToolboxTesting
Imports SVEDBERG.NLLSQClass.MyStructures
Imports SVEDBERG.NLLSQClass

Partial Public Class NLLSQClass


    ''' <summary>
    ''' Residuals indexed as Resid(point, set), the same way as gfitCurrentFit.X and Y; both plot
    ''' methods call CalcResiduals(False) before reading it.
    ''' </summary>
    Public Resid As Single(,)

    ''' <summary>
    ''' XLogFlag nonzero gives a log x axis; xvarflag 0 plots against scaled X, any other value
    ''' against scaled Y; LocFlag 2 makes the directory note the whole subtitle instead of an
    ''' appended part.
    ''' </summary>
    Sub ResidualPlot(ByVal XLogFlag As Short, ByVal LocFlag As Short, ByVal xvarflag As Short, ByVal XLabel As String, ByVal Title As String, ByVal DirFlag As Short, ByRef Pesgo1 As MyPesgo)
        Dim i, j As Integer

        Dim nsets1 As Integer               ' # of subsets used in residual plots
        Dim Ncurrentset As Integer, offset As Integer
        Dim MinX As Single, MaxX As Single
        Dim Value As Single

        Dim X1(), Y1(), Z1() As Single

        ' Stride between plotted sets: plot subset i shows data set i*numsub.
        Dim numsub As Short                                                                ' for appropriate stepping 

        Dim ErrorAsSingle As Single
        Dim ZScale As Single

        Dim scale As Single
        Dim Scale1 As Single

        ' Residuals are recomputed first so the RMS and every plotted value come from the current
        ' fit.
        CalcResiduals(False)                                                                 ' fdis=0 for all options but BootStrap  

        ' calculate RMS for overall residuals
        If 0 = RMS Then
            ' RMS is only computed when it is still 0, so a value already held is reused; points
            ' whose X is the -3.4E+38 marker are left out of both the sum and the count, and the
            ' result is not yet multiplied by YScaleFactor.
            Dim NMean As Integer
            NMean = 0
            For j = 0 To NSets - 1                       ' outer loop is for each set
                For i = 0 To SetCounts(j) - 1                   ' inner loop goes through all X values for current set

                    If gfitCurrentFit.X(i, j) <> -3.4E+38F Then
                        RMS = RMS + (Resid(i, j) ^ 2)
                        NMean = NMean + 1 ' Increment item count   
                    End If

                Next
            Next
            RMS = RMS / NMean
            RMS = Sqrt(RMS)
        End If

        SetGraphDefaults(Pesgo1)


        '  find min and max of the scaled x values over all sets

        Dim MinimX As Single, MaximX As Single
        Dim minimum As Integer, maximum As Short
        MinimX = 1.0E+38F

        ' The axis range comes from X scaled by XScaleFactor when xvarflag is 0, otherwise from Y
        ' scaled by YScaleFactor, to match what the plot loops put on the x axis.
        If xvarflag = 0 Then
            For j = 0 To NSets - 1
                MinX = 1.0E+38F
                MaxX = -1.0E+38F
                For i = 0 To SetCounts(j) - 1
                    Value = gfitCurrentFit.X(i, j)
                    If Value < MinX Then MinX = Value
                    If Value > MaxX Then MaxX = Value
                Next
                MinX = MinX * XScaleFactor
                If MinX < MinimX Then MinimX = MinX
                MaxX = XScaleFactor * MaxX
                If MaxX > MaximX Then MaximX = MaxX
            Next
        Else                                                      ' y on x axis
            For j = 0 To NSets - 1
                MinX = 1.0E+38F
                MaxX = -1.0E+38F
                For i = 0 To SetCounts(j) - 1
                    Value = Y(i, j)
                    If Value < MinX Then MinX = Value
                    If Value > MaxX Then MaxX = Value
                Next
                MinX = MinX * YScaleFactor
                If MinX < MinimX Then MinimX = MinX
                MaxX = YScaleFactor * MaxX
                If MaxX > MaximX Then MaximX = MaxX
            Next
        End If

        ' log scale for the x-axis
        If XLogFlag <> 0 Then
            '  check that min > 0
            If MinimX > 0 Then minimum = Int(LOG10(MinimX)) Else minimum = -5
            ' The lower x bound is 10 raised to the integer part of LOG10 of the overall minimum,
            ' or 10^-5 when that minimum is not positive.
            Pesgo1.PeGrid.Configure.ManualScaleControlX = ManualScaleControl.MinMax
            Pesgo1.PeGrid.Configure.ManualMinX = 10 ^ minimum
            ' Adding 0.4999999 before the Short conversion rounds it to nearest, so the upper
            ' exponent goes up for any fractional part of at least 1e-7; a non-positive maximum
            ' gives 10^5.
            If MaximX > 0 Then maximum = LOG10(MaximX) + 0.4999999 Else maximum = 5
            Pesgo1.PeGrid.Configure.ManualMaxX = 10 ^ maximum
            Pesgo1.PeGrid.Configure.XAxisScaleControl = ScaleControl.Log
            Pesgo1.PeGrid.Option.LogScaleExpLabels = True
        End If

        ' calculate scale factor to report residual units
        Pesgo1.PeString.XAxisLabel = XLabel
        Pesgo1.PeString.MainTitle = Title
        Pesgo1.PeString.SubTitle = ""

        ' Residual band height is the RMS in plotted y units; 1 is used when the RMS is 0 so the
        ' band spacing below cannot collapse.
        If RMS = 0 Then scale = 1 Else scale = Abs(RMS * YScaleFactor)

        ' Every-Nth display only applies to the scatter forms; with integer division, 25 sets and
        ' N = 4 give 6 plotted subsets from sets 0, 4, 8, 12, 16, 20.
        If (GraphOptions.DisplayEveryN = True) And (GraphOptions.ResidualsBitmapped = False) Then
            nsets1 = NSets \ GraphOptions.N
            numsub = GraphOptions.N
        Else
            nsets1 = NSets
            numsub = 1
        End If

        '  bar graph case , all opts other than bootstrap
        If Not GraphOptions.ResidualsBitmapped And GraphOptions.SpreadResiduals And nsets1 > 1 Then
            ' Band spacing is 4×scale rounded to one leading digit; e.g. scale 0.0123 gives
            ' 4×scale 0.0492, minimum Int(-1.308) = -2, maximum CInt(4.92) = 5, scale1 = 0.05. VB
            ' names are case-insensitive, so scale1 and Scale1 are one variable.
            minimum = Int(Log(4.0 * scale) / Log(10))
            maximum = CInt(4.0 * scale / 10 ^ minimum)
            scale1 = maximum * 10 ^ minimum
            ' set # of zeros in Resids to be the same as in scale1
            scale1 = LogBase10.Rounded(scale1, 2)
            Pesgo1.PeGrid.LineControl = GridLineControl.YAxis
            Pesgo1.PeGrid.Style = GridStyle.Dot

            Pesgo1.PeGrid.Configure.ManualScaleControlY = ManualScaleControl.MinMax
            '  fiddle to avoid exact overlap
            Pesgo1.PeGrid.Configure.ManualMaxY = nsets1 * scale1 * 1.00001
            Pesgo1.PeGrid.Configure.ManualMinY = -scale1 * 1.00001
            ' and 5 tick marks
            Pesgo1.PeGrid.Configure.ManualYAxisLine = scale1
            Pesgo1.PeGrid.Configure.ManualYAxisTick = scale1
            Pesgo1.PeGrid.Configure.ManualYAxisTicknLine = True
        Else  '  plot everything else best fit


        End If

        ' All plot arrays are flat and set-major: subset i uses elements i*MaxCount through
        ' i*MaxCount+MaxCount-1, so every subset has MaxCount slots whatever its own count.
        Pesgo1.PeData.Points = MaxCount
        Pesgo1.PeData.Subsets = nsets1
        ReDim X1(MaxCount * nsets1 - 1), Y1(MaxCount * nsets1 - 1), Z1(MaxCount * nsets1 - 1)


        ' Bitmap form: X is the point position, Y is the set row and Z is the residual, shown as
        ' contour colours.
        If GraphOptions.ResidualsBitmapped Then
            Pesgo1.PePlot.Method = SGraphPlottingMethod.ContourColors

            Pesgo1.PeLegend.ContourStyle = True
            Pesgo1.PeLegend.Location = LegendLocation.Left

            Pesgo1.PeGrid.WorkingAxis = 0
            Pesgo1.PeFunction.PartialReinitializeResetImage()
            ' compress bitmap if needed  to have 40 points each set 
            Dim rectaxis = Pesgo1.PeFunction.GetRectAxis()
            Dim ResidualHeight = rectaxis.Height

            ' AxisSizeY is set so that each set row gets a whole number of pixels; e.g. 8 sets in
            ' a 400-pixel axis give a multiple of Fix(5)+1 = 6 and AxisSizeY = 100*6*8/400 = 12,
            ' i.e. 6 pixels per row. With 40 or more sets each row gets 1 pixel, and nothing
            ' changes when there are fewer pixels than sets.
            If ResidualHeight < NSets Then
            ElseIf NSets < 40 Then
                Dim NsetsMultiple As Integer = Fix(40 / NSets) + 1
                If NsetsMultiple > 1 Then Pesgo1.PeGrid.Option.AxisSizeY = 100 * NsetsMultiple * NSets / ResidualHeight
            Else
                Pesgo1.PeGrid.Option.AxisSizeY = 100 * NSets / ResidualHeight
            End If

            Pesgo1.PeFunction.PartialReinitializeResetImage()
            rectaxis = Pesgo1.PeFunction.GetRectAxis()
            ' The shrunken axis is centred vertically by splitting the leftover percentage equally
            ' above and below.
            Pesgo1.PeGrid.Option.AxisLocationY = (100 - Pesgo1.PeGrid.Option.AxisSizeY) / 2
            Pesgo1.PeLegend.Show = True

            '  bitmap invokes gradient 
            Pesgo1.PeGrid.Configure.AutoMinMaxPadding = 0
            Pesgo1.PeColor.BitmapGradientMode = True
            Pesgo1.PePlot.Allow.ContourColors = True
            Pesgo1.PePlot.Allow.ContourLines = False
            Pesgo1.PePlot.Allow.Line = False
            Pesgo1.PePlot.Allow.Point = False
            Pesgo1.PePlot.Allow.Bar = False
            Pesgo1.PePlot.Allow.Area = False
            Pesgo1.PePlot.Allow.Spline = False
            Pesgo1.PePlot.Allow.PointsPlusLine = False
            Pesgo1.PePlot.Allow.PointsPlusSpline = False
            Pesgo1.PePlot.Allow.BestFitCurve = False
            Pesgo1.PePlot.Allow.BestFitLine = False
            Pesgo1.PePlot.Allow.Stick = False

            SetContoursForResiduals(nsets1, Pesgo1)
            ZScale = 0.047999
            Pesgo1.PeGrid.Configure.ManualScaleControlZ = ManualScaleControl.MinMax
            ' The colour scale is fixed at ±0.048 rather than following the data, so colours mean
            ' the same residual on every plot.
            Pesgo1.PeGrid.Configure.ManualMaxZ = 0.048
            Pesgo1.PeGrid.Configure.ManualMinZ = -0.048
            Pesgo1.PeGrid.Configure.ManualZAxisLine = 0.006 ' this does not work 
            Pesgo1.PeGrid.Configure.GridLineMultiples = False


            Pesgo1.PeGrid.Option.InvertedYAxis = True
            Pesgo1.PeGrid.Configure.YAxisWholeNumbers = True

            Pesgo1.PeGrid.Option.ShowRYAxis = 5 ' no y scale, labels or ticks 

            ' Each set is a row at Y = -(set index + 1), so rows run from -1 to -nsets1, matching
            ' this manual range.
            Pesgo1.PeGrid.Configure.ManualMaxY = -1  '  minor grid  lines at residuals of 1.0, const 1 but for this exam nsets but if use average nsets
            Pesgo1.PeGrid.Configure.ManualMinY = -nsets1
            ' Major y lines every tenth of the set count, e.g. 25 sets give CInt(2.5) = 2.
            Pesgo1.PeGrid.Configure.ManualYAxisLine = CInt(nsets1 / 10)
            Pesgo1.PeGrid.Configure.ManualYAxisTick = 1
            Pesgo1.PeColor.YAxis = Pesgo1.PeColor.GraphBackground
            Pesgo1.PeGrid.Option.ShowYAxis = 5


            Pesgo1.PeString.YAxisLabel = ""

            For i = 0 To nsets1 - 1
                Pesgo1.PeLegend.Location = LegendLocation.Right
                If GraphOptions.ColorsVaried Then Pesgo1.PeColor.ViewingStyle = ViewingStyle.Color Else Pesgo1.PeColor.ViewingStyle = ViewingStyle.Monochrome
                Ncurrentset = i
                ' This loop does not apply numsub, because every-Nth display is off when the
                ' residuals are bitmapped, so nsets1 equals NSets here.
                offset = i * MaxCount
                For j = 0 To SetCounts(Ncurrentset) - 1
                    X1(j + offset) = XScaleFactor * gfitCurrentFit.X(j, Ncurrentset)
                    Y1(j + offset) = -(i + 1)
                    ' keep residual inside the contour range
                    ErrorAsSingle = Resid(j, Ncurrentset)
                    ' Residuals are clamped to 0.0001 inside the Z limits so out-of-range values
                    ' take the end colours; e.g. 0.07 becomes 0.0479.
                    If ErrorAsSingle > Pesgo1.PeGrid.Configure.ManualMaxZ - 0.0001 Then ErrorAsSingle = Pesgo1.PeGrid.Configure.ManualMaxZ - 0.0001
                    If ErrorAsSingle < Pesgo1.PeGrid.Configure.ManualMinZ + 0.0001 Then ErrorAsSingle = Pesgo1.PeGrid.Configure.ManualMinZ + 0.0001
                    Z1(j + offset) = ErrorAsSingle
                Next j

                ' Short sets are padded to MaxCount by repeating their last X with zero residual,
                ' keeping the contour grid rectangular.
                If SetCounts(Ncurrentset) < MaxCount Then

                    For j = SetCounts(Ncurrentset) To MaxCount - 1

                        X1(j + offset) = X1(SetCounts(Ncurrentset) - 1 + offset)
                        Y1(j + offset) = -(i + 1)
                        Z1(j + offset) = 0

                    Next j

                End If
            Next i
        Else
            ' Scatter form: residuals in y units against the chosen x variable, one subset per
            ' plotted set.
            Pesgo1.PeString.YAxisLabel = "Y(exp) - Y(fit)"

            For i = 0 To nsets1 - 1
                Ncurrentset = i * numsub
                Pesgo1.PeString.SubsetLabels(i) = SetLabels(Ncurrentset)
                ' Point types cycle through 12 values starting at 2, so subsets 10 and 22 share a
                ' symbol.
                If GraphOptions.PointStylesVaried Then Pesgo1.PePlot.SubsetPointTypes(i) = ((i + 2) Mod 12) Else Pesgo1.PePlot.SubsetPointTypes(i) = 0
                If GraphOptions.ColorsVaried Then
                    ' Rainbow hues run from 280 for the first subset down to 0 for the last; with
                    ' 5 subsets i = 2 gets 2×280/4 = 140. Max(...,1) prevents division by zero
                    ' when there is one subset.
                    If gfitCurrentFit.GraphOptions.UseRainbowColors Then Pesgo1.PePlot.SubsetColors(i) = ConvertColors.ColorFromAhsb(255, ((nsets1 - 1) - i) * 280 / Max(nsets1 - 1, 1), 1, 0.5) Else Pesgo1.PePlot.SubsetColors(i) = System.Drawing.ColorTranslator.FromOle(DefaultScrColors((i + 1) Mod 14))
                Else
                    Pesgo1.PePlot.SubsetColors(i) = System.Drawing.Color.Black
                End If
                offset = i * MaxCount
                For j = 0 To SetCounts(Ncurrentset) - 1
                    ' A missing point keeps the -3.4E+38 marker in both X and Y so the graph
                    ' treats it as empty instead of plotting it at a real position.
                    If gfitCurrentFit.X(j, Ncurrentset) <> -3.4E+38F Then

                        If 0 = xvarflag Then X1(j + offset) = XScaleFactor * gfitCurrentFit.X(j, Ncurrentset) Else X1(j + offset) = YScaleFactor * Y(j, Ncurrentset)

                        ' With spreading, each subset's residuals sit on their own zero line at
                        ' scale1×i, matching the y range set for the band layout.
                        If GraphOptions.SpreadResiduals Then Y1(j + offset) = YScaleFactor * Resid(j, Ncurrentset) + (scale1 * i) Else Y1(j + offset) = YScaleFactor * Resid(j, Ncurrentset)
                    Else                                                                      ' bad value make residual off scale

                        X1(j + offset) = -3.4E+38F
                        Y1(j + offset) = -3.4E+38F
                    End If
                Next j

                ' Unused slots beyond the set's count are also marked missing, because the graph
                ' is told every subset has MaxCount points.
                If SetCounts(Ncurrentset) < MaxCount Then

                    For j = SetCounts(Ncurrentset) To MaxCount - 1

                        X1(j + offset) = -3.4E+38F
                        Y1(j + offset) = -3.4E+38F

                    Next j

                End If
            Next i
            ' Crowded legends are shrunk above 10 subsets and hidden above 20 subsets or under
            ' every-Nth display.
            If nsets1 > 10 Then
                Pesgo1.PeFont.SizeLegendCntl = 0.7
            End If
            If nsets1 > 20 Then
                Pesgo1.PeLegend.Show = False    ' Turn legend off if the points hide it
            End If
            If GraphOptions.DisplayEveryN Then Pesgo1.PeLegend.Show = False
        End If

        ' The directory note is added only when this test is nonzero, and only after the title and
        ' subtitle are set.
        If ((DirFlag And Len(DataFromDirectory)) <> 0) Then   ' dir specified, write message
            If (LocFlag <> 2) Then
                ' add to current title
                Pesgo1.PeString.SubTitle = Trim(Pesgo1.PeString.SubTitle) & "; data from " & DataFromDirectory
            Else                                                                         ' use to create a title
                Pesgo1.PeString.SubTitle = "Data from " & DataFromDirectory
            End If
        End If

        If GraphOptions.ResidualsBitmapped Then
            ' The flat arrays are passed from their first element with the full MaxCount*nsets1
            ' count, so padded slots are included.
            Api.PEvset(Pesgo1.PeSpecial.HObject, 2900, Z1(0), MaxCount * nsets1) ' bitmap (contour) plot
        End If
        Api.PEvset(Pesgo1.PeSpecial.HObject, 2135, X1(0), MaxCount * nsets1)
        Api.PEvset(Pesgo1.PeSpecial.HObject, 2140, Y1(0), MaxCount * nsets1)
        ' Legend visibility is decided here from SuppressLegend alone, after the earlier
        ' per-branch settings.
        If GraphOptions.SuppressLegend Then Pesgo1.PeLegend.Show = False Else Pesgo1.PeLegend.Show = True

        Pesgo1.PeFunction.Reinitialize()

        ' X is always autoscaled after the data is loaded; Y is autoscaled only in the plain
        ' scatter form, because the band and bitmap forms use the manual Y ranges set above.
        AutoscaleXAxis(Pesgo1)

        If GraphOptions.SpreadResiduals = False And GraphOptions.ResidualsBitmapped = False Then
            AutoscaleYAxis(Pesgo1)
        ElseIf GraphOptions.SpreadResiduals = True And GraphOptions.ResidualsBitmapped = False Then
            ' Above 30 bands the grid spacing is widened to a multiple of the band, e.g. 45 sets
            ' give 45\30+1 = 2 and a line every second band.
            If nsets1 > 30 Then
                Scale1 = (Scale1 * (nsets1 \ 30 + 1))
                Pesgo1.PeGrid.Configure.ManualYAxisLine = Scale1
                Pesgo1.PeGrid.Configure.ManualYAxisTick = Scale1
            End If
        End If

        Pesgo1.PeFunction.ReinitializeResetImage()
        Pesgo1.Refresh()

        ' The local arrays are zeroed once the graph has been refreshed; they are rebuilt on the
        ' next call.
        System.Array.Clear(X1, 0, X1.Length)
        System.Array.Clear(Y1, 0, Y1.Length)

    End Sub        'ResidualPlot()

    ''' <summary>
    ''' Plots the residuals of set iset alone, titled with the overall and per-scan r.m.s. values,
    ''' using the same axis choice, log-axis rule and missing-point marker as ResidualPlot.
    ''' </summary>
    Sub ResidualPlot1Set(ByVal iset As Integer, ByVal XLogFlag As Short, ByVal xvarflag As Short, ByVal XLabel As String, ByVal DirFlag As Short, ByRef Pesgo1 As MyPesgo)
        Dim ResidualSum As Single, ScanRMS As Single
        Dim X1(), Y1() As Single
        Dim n As Integer                  ' N = # of points in current scan
        Dim j As Integer       '  temp loop index
        Dim MinX, MaxX As Single
        Dim Value As Single

        Dim minimum As Integer, maximum As Short

        CalcResiduals(False)                                                                ' recalculate residuals for all plotting sets

        ' calculate RMS for residuals
        n = 0
        ' The scan RMS counts points only up to the first missing X; points after that are left
        ' out even when they are valid.
        ResidualSum = 0
        For j = 0 To SetCounts(iset) - 1

            If gfitCurrentFit.X(j, iset) <> -3.4E+38F Then
                n = n + 1

                ResidualSum = ResidualSum + Resid(j, iset) ^ 2
            Else                                                                    ' phantom values
                Exit For
            End If
        Next

        ' Unlike the overall RMS, the scan RMS is multiplied by YScaleFactor here, so it is
        ' already in plotted y units.
        ScanRMS = YScaleFactor * Sqrt(ResidualSum / n)

        SetGraphDefaults(Pesgo1)

        '   if x varied instead of y find min and max on it
        If xvarflag = 0 Then
            ' The range is taken from the same variable that the loop below puts on the x axis,
            ' and it is used only for the log-axis bounds.
            MinX = 1.0E+38F
            MaxX = -1.0E+38F
            For j = 0 To SetCounts(iset) - 1
                Value = gfitCurrentFit.X(j, iset)
                If Value < MinX Then MinX = Value
                If Value > MaxX Then MaxX = Value
            Next
            MinX = MinX * XScaleFactor
            MaxX = XScaleFactor * MaxX
        Else
            MinX = 1.0E+38F
            MaxX = -1.0E+38F
            For j = 0 To SetCounts(iset) - 1
                Value = Y(j, iset)
                If Value < MinX Then MinX = Value
                If Value > MaxX Then MaxX = Value
            Next
            MinX = MinX * YScaleFactor
            MaxX = YScaleFactor * MaxX
        End If

        ' log scale for the x-axis
        If XLogFlag <> 0 Then
            '  check that min > 0
            If MinX > 0 Then minimum = Int(LOG10(MinX)) Else minimum = -5
            Pesgo1.PeGrid.Configure.ManualScaleControlX = ManualScaleControl.MinMax
            Pesgo1.PeGrid.Configure.ManualMinX = 10 ^ minimum
            If MaxX > 0 Then maximum = LOG10(MaxX) + 0.4999999 Else maximum = 5
            Pesgo1.PeGrid.Configure.ManualMaxX = 10 ^ maximum
            Pesgo1.PeGrid.Configure.XAxisScaleControl = ScaleControl.Log
            Pesgo1.PeGrid.Option.LogScaleExpLabels = True
        End If

        Pesgo1.PeString.XAxisLabel = XLabel
        Pesgo1.PeString.YAxisLabel = "Y(exp) - Y(fit)"

        Pesgo1.PeConfigure.ImageAdjustTop = 30

        Pesgo1.PeFont.SizeTitleCntl = 0.8


        ' The overall value is the shared RMS field as it stands; this method never computes it,
        ' and ResidualPlot fills it when it is 0.
        Pesgo1.PeString.MainTitle = "overall r.m.s. deviation = " & VB.Format(LogBase10.Rounded(RMS, 3)) & _
            "; r.m.s. for scan" & Str(iset + 1) & " (" & SetLabels(iset) & ") = " & VB.Format(LogBase10.Rounded(ScanRMS, 3))

        ' One subset sized exactly to the set's count, so no padding slots are needed here, unlike
        ' in ResidualPlot.
        Pesgo1.PeData.Points = SetCounts(iset) ' # of points in each scan
        Pesgo1.PeData.Subsets = 1 '  one subset
        ReDim X1(SetCounts(iset) - 1)
        ReDim Y1(SetCounts(iset) - 1)
        Pesgo1.PeString.SubsetLabels(0) = SetLabels(iset)

        For j = 0 To SetCounts(iset) - 1                   ' inner loop goes through all X values for current set

            ' Missing points keep the marker in both arrays so the graph leaves them out.
            If gfitCurrentFit.X(j, iset) = -3.4E+38F Then             ' X(m,n) = -3.4E+38 for undefined values
                X1(j) = -3.4E+38F : Y1(j) = -3.4E+38F
            Else
                If 0 = xvarflag Then X1(j) = XScaleFactor * gfitCurrentFit.X(j, iset) Else X1(j) = YScaleFactor * Y(j, iset)
                Y1(j) = YScaleFactor * Resid(j, iset)
            End If
        Next

        ' if directory is specified append it to the subtitle
        If ((DirFlag And Len(DataFromDirectory)) <> 0) Then
            ' The directory is always appended to the trimmed existing subtitle here; there is no
            ' LocFlag choice.
            Pesgo1.PeString.SubTitle = RTrim(Pesgo1.PeString.SubTitle) & "; data from " & DataFromDirectory
        End If

        ' The whole arrays are passed with the set's count, which equals their length.
        Api.PEvset(Pesgo1.PeSpecial.HObject, 2135, X1, SetCounts(iset))
        Api.PEvset(Pesgo1.PeSpecial.HObject, 2140, Y1, SetCounts(iset))

        If GraphOptions.SuppressLegend Then Pesgo1.PeLegend.Show = False Else Pesgo1.PeLegend.Show = True

        Pesgo1.PeFunction.Reinitialize()

        ' Both axes are autoscaled, since the single-set plot has no band or bitmap layout needing
        ' manual Y limits.
        AutoscaleAxes(Pesgo1)

        Pesgo1.PeFunction.ReinitializeResetImage()
        Pesgo1.Refresh()
        System.Array.Clear(X1, 0, X1.Length)
        System.Array.Clear(Y1, 0, Y1.Length)


    End Sub                                                             'residualplot1set()

End Class
