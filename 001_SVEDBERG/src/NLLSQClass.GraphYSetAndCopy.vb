Option Strict Off
Option Explicit On

Partial Public Class NLLSQClass

    Public DataLoaded As Boolean
    Public ModelEstablished As Boolean
    Public YLogFlag As Boolean
    Public IsSimulation As Boolean
    Public MatrixIsSingular As Boolean
    Public IsNewData As Boolean
    Public ModelNumber As Short
    Public MaxFitSets As Short
    Public ConfidenceSearchType As ConfidenceSearchEnum
    Public StartParms() As Single
    Public ScaleTable() As Single
    Public DesiredF As Single
    Public ParameterSets(,) As Single
    Public SigmaPlus() As Single
    Public SigmaMinus() As Single
    Public ZScore As Single
    Public MonteNoise As Single
    Public PY() As Double
    Public EP() As Double


    ''' <summary>
    ''' Plots one data set, iset, on a Pesgo chart. iset must be a valid column of X, Y and YFit and
    ''' a valid index of SetCounts and SetLabels. The ByRef arguments are only read here.
    ''' </summary>
    Public Sub GraphYSet(ByRef iset As Integer, ByRef graphtype As Short, ByRef xlog As Short, ByRef ylog As Short,
                         ByRef xmin As Single, ByRef xmax As Single, ByRef ymin As Single, ByRef ymax As Single,
                         ByRef xdecimals As Short, ByRef ydecimals As Short, ByRef DirFlag As Short, ByRef Pesgo1 As MyControls.MyPesgo)
        ' does same as GraphYSetGasoft, except that this one is specifically for Pesgo graphing


        'graphtypes: 0=plot fit function with points
        '            1=plot fit function with points, also plot data with lines
        '            2=plot data with points


        ' Xdecimals, ydecimals = number of decimal points desired, negative for automatic calculation
        'iset specifies which data set to graph. Values of 0 and 1 are reserved for X and Y
        'the fit is stored in parameter matrix fc, row 0, columns 0..2*nsets-1.
        'the data is stored in X and Y, 3d matrices.
        ' the 'Set' parameter is an integer and defines the parameter set to be graphed


        On Error GoTo ErrorHandler

        ' if ShowExtraData is true but no extra data, don't plot it
        If GraphOptions.ShowExtraData = True And GraphOptions.ExtraData Is Nothing Then GraphOptions.ShowExtraData = False

        ' Defaults are applied first so that every setting below overrides them.
        SetGraphDefaults(Pesgo1)

        ' Zero for both limits means automatic scaling. Otherwise the range is fixed and a grid
        ' line is drawn every tenth of the span, e.g. xmin 0 and xmax 50 give a line every 5.
        If (xmin = 0 And xmax = 0) Then
            Pesgo1.PeGrid.Configure.XAxisScaleControl = Gigasoft.ProEssentials.Enums.ScaleControl.Normal
            Pesgo1.PeGrid.Configure.XAxisScaleControl = Gigasoft.ProEssentials.Enums.ScaleControl.Normal
        Else
            Pesgo1.PeGrid.Configure.ManualMinX = xmin
            Pesgo1.PeGrid.Configure.ManualMaxX = xmax
            Pesgo1.PeGrid.Configure.ManualXAxisLine = (xmax - xmin) / 10
            Pesgo1.PeGrid.Configure.ManualXAxisTicknLine = True

        End If

        'if we want to log the x values
        If xlog Then
            ' This comes after the range settings, so a log request replaces the Normal scale
            ' control set above. Any nonzero xlog turns it on.
            Pesgo1.PeGrid.Configure.XAxisScaleControl = Gigasoft.ProEssentials.Enums.ScaleControl.Log
            Pesgo1.PeGrid.Option.LogScaleExpLabels = True

        End If  'logging x

        Pesgo1.PeString.XAxisLabel = Me.TheXLabel

        'if we are manually setting the y values
        If ymin = 0 And ymax = 0 Then
            Pesgo1.PeGrid.Configure.YAxisScaleControl = Gigasoft.ProEssentials.Enums.ScaleControl.Normal
        Else
            Pesgo1.PeGrid.Configure.ManualMinY = ymin
            Pesgo1.PeGrid.Configure.ManualMaxY = ymax
            Pesgo1.PeGrid.Configure.ManualYAxisLine = (ymax - ymin) / 10
            Pesgo1.PeGrid.Configure.ManualYAxisTicknLine = True

        End If

        'if we want to log the y values
        If (ylog <> 0) Then
            Pesgo1.PeGrid.Configure.YAxisScaleControl = Gigasoft.ProEssentials.Enums.ScaleControl.Log
            Pesgo1.PeGrid.Option.LogScaleExpLabels = True

        End If 'logging the Y data

        Pesgo1.PePlot.Method = Gigasoft.ProEssentials.Enums.SGraphPlottingMethod.Point

        Dim j As Integer ' row counter
        Dim i As Integer ' column counter
        Dim itmp As Integer
        Dim nPoints As Integer
        Dim nSubsets As Integer
        Dim SubsetsUsed As Integer    ' point of start for new data set (calculated fit, or y vs fc)
        Dim SubsetsUsed1 As Integer   ' extra data to graph, if any

        ' Every subset gets the same number of slots, so nPoints is the larger of this set's count
        ' and the extra data's row count. Shorter subsets are padded below.
        nPoints = SetCounts(iset)

        If GraphOptions.ShowExtraData Then
            ' if there is more extra data, then use it for the number of points in the plot
            If UBound(GraphOptions.ExtraData, 1) + 1 > nPoints Then nPoints = UBound(GraphOptions.ExtraData, 1) + 1
        End If

        ' graphtype 1 needs two subsets, data and fit. The other types plot one, either the fit
        ' (0) or the data (2).
        If graphtype = 1 Then
            ' make room for both fc and y
            nSubsets = 2
            ' 1*nPoints numbers for x1 and y1
        Else
            nSubsets = 1
        End If
        If GraphOptions.ShowExtraData Then
            ' make room for the extra data as well as the simulation
            nSubsets = nSubsets + 1
        End If

        ' The two arrays hold every subset back to back, each taking nPoints slots, so subset k
        ' sits at k*nPoints up to (k+1)*nPoints-1. For example, 50 points with graphtype 1 and
        ' extra data gives 3 subsets and 150 entries: data at 0..49, fit at 50..99, extra data at
        ' 100..149.
        Dim x1(0 To nPoints * nSubsets - 1) As Single 'array holds x1 for pesgo X values
        Dim y1(0 To nPoints * nSubsets - 1) As Single 'array holds y1 for pesgo Y values


        Pesgo1.PeData.Subsets = nSubsets
        Pesgo1.PeData.Points = nPoints


        If graphtype = 1 Then
            'graphtypes: 0=plot fit function with points
            '            1=plot fit function with points, also plot data with lines
            '            2=plot data with points
            Pesgo1.PeString.MainTitle = Me.TheFitLabel

            Pesgo1.PePlot.Methods(0) = Gigasoft.ProEssentials.Enums.SGraphPlottingMethods.Point
            Pesgo1.PePlot.Methods(1) = Gigasoft.ProEssentials.Enums.SGraphPlottingMethods.Line

            Pesgo1.PeString.SubsetLabels(0) = Me.SetLabels(iset)
            Pesgo1.PeString.SubsetLabels(1) = Me.SetLabels(iset) + " (fit)"

            Pesgo1.PePlot.SubsetLineTypes(1) = Gigasoft.ProEssentials.Enums.LineType.ExtraThickSolid


            If GraphOptions.ColorsVaried Then
                ' use windows pallete
                Pesgo1.PePlot.SubsetColors(0) = ColorTranslator.FromOle(DefaultScrColors(1))
                Pesgo1.PePlot.SubsetColors(1) = ColorTranslator.FromOle(DefaultScrColors(4))
            Else
                Pesgo1.PePlot.SubsetColors(0) = Color.Black
                Pesgo1.PePlot.SubsetColors(1) = Color.Black
            End If



            itmp = SetCounts(iset)
            For j = 0 To itmp - 1
                ' if X is at some dummy value, then the data set is done
                If X(j, iset) = -3.4E+38 Then
                    y1(j) = -3.4E+38
                    y1(j + nPoints) = -3.4E+38
                Else
                    x1(j) = X(j, iset) * Me.XScaleFactor
                    x1(j + nPoints) = X(j, iset) * Me.XScaleFactor
                    y1(j + nPoints) = YFit(j, iset) * Me.YScaleFactor
                    y1(j) = Y(j, iset) * Me.YScaleFactor
                End If
            Next j
            ' if the number of data points is less than the number of extra data, convention
            ' is to fill the rest of the plot array with dummy values
            If itmp < nPoints Then
                For j = itmp To nPoints - 1
                    x1(j + nPoints) = -3.4E+38
                    x1(j) = -3.4E+38
                    y1(j + nPoints) = -3.4E+38
                    y1(j) = -3.4E+38
                Next
            End If

            ' if SubsetsToLegend(1)=0, then the first set is not plotted to the legend
            Pesgo1.PeLegend.SubsetsToLegend(1) = 1
        ElseIf graphtype = 2 Then
            Pesgo1.PePlot.Methods(0) = Gigasoft.ProEssentials.Enums.SGraphPlottingMethods.Point
            Pesgo1.PeString.SubsetLabels(0) = Me.SetLabels(iset)
            If GraphOptions.ColorsVaried Then
                Pesgo1.PePlot.SubsetColors(0) = ColorTranslator.FromOle(DefaultScrColors(1))
            Else
                Pesgo1.PePlot.SubsetColors(0) = Color.Black
            End If
            For j = 0 To SetCounts(iset) - 1
                ' if X is at some dummy value, then the data set is done
                If X(j, iset) = -3.4E+38 Then
                    y1(j) = -3.4E+38
                Else
                    x1(j) = X(j, iset) * Me.XScaleFactor
                    y1(j) = Y(j, iset) * Me.YScaleFactor
                End If

            Next j
            'now find rest of values in x1 and y1 arrays
            If SetCounts(iset) < nPoints Then
                For j = SetCounts(iset) To nPoints - 1
                    x1(j) = -3.4E+38
                    y1(j) = -3.4E+38
                Next
            End If

        Else
            Pesgo1.PePlot.Methods(0) = Gigasoft.ProEssentials.Enums.SGraphPlottingMethods.Line
            Pesgo1.PeString.SubsetLabels(0) = Me.SetLabels(iset) + " fit"
            ' use windows pallete
            If GraphOptions.ColorsVaried Then
                Pesgo1.PePlot.SubsetColors(0) = ColorTranslator.FromOle(DefaultScrColors(1))
            Else
                Pesgo1.PePlot.SubsetColors(0) = Color.Black
            End If
            For j = 0 To SetCounts(iset) - 1
                ' if X is at some dummy value, then the data set is done
                If X(j, iset) = -3.4E+38 Then
                    y1(j) = -3.4E+38
                Else
                    x1(j) = X(j, iset) * XScaleFactor
                    If graphtype = 0 Then
                        y1(j) = YFit(j, iset) * YScaleFactor
                    Else
                        y1(j) = Y(j, iset) * YScaleFactor
                    End If
                End If
            Next j

            If SetCounts(iset) < nPoints Then
                For j = SetCounts(iset) To nPoints - 1
                    x1(j) = -3.4E+38
                    y1(j) = -3.4E+38
                Next
            End If

        End If   'plot types (fit and data or data alone)


        Pesgo1.PeLegend.SubsetsToLegend(0) = 0
        ' sometimes the graph is messed up by someone coming in (function graphing)
        ' make sure the legend is shown
        Pesgo1.PeLegend.Show = True

        ' The thresholds differ at exactly 1000. Below 1000 the mark is Dot at Medium size, at
        ' 1000 it is Plus at Medium, and above 1000 it is Plus at Large.
        If nPoints < 1000 Then
            Pesgo1.PePlot.SubsetPointTypes(0) = Gigasoft.ProEssentials.Enums.PointType.Dot
        Else
            'large number of points, draw small mark
            Pesgo1.PePlot.SubsetPointTypes(0) = Gigasoft.ProEssentials.Enums.PointType.Plus
        End If

        If nPoints > 1000 Then
            Pesgo1.PePlot.PointSize = Gigasoft.ProEssentials.Enums.PointSize.Large
        Else
            Pesgo1.PePlot.PointSize = Gigasoft.ProEssentials.Enums.PointSize.Medium
        End If

        'all graphs will have a line  thru the points
        Pesgo1.PePlot.SubsetLineTypes(0) = Gigasoft.ProEssentials.Enums.LineType.ExtraThickSolid
        Pesgo1.PeString.YAxisLabel = Me.TheYLabel

        ' This is a bitwise And. With DirFlag = -1 (True), the subtitle appears whenever the
        ' directory string is non-empty.
        If ((DirFlag And Len(Me.DataFromDirectory)) <> 0) Then
            Pesgo1.PeString.SubTitle = "Data from: " + Me.DataFromDirectory
        End If


        'add the extra data to the graph, if desired
        If GraphOptions.ShowExtraData Then
            'the last set is the extra data
            If graphtype = 1 Then
                SubsetsUsed = 2
            Else
                SubsetsUsed = 1
            End If
            ' SubsetsUsed1 is the first slot of the extra data subset. For example, graphtype 1
            ' with nPoints 80 starts it at 2*80 = 160.
            SubsetsUsed1 = SubsetsUsed * nPoints
            Pesgo1.PeString.SubsetLabels(SubsetsUsed) = GraphOptions.ExtraLabel
            Pesgo1.PePlot.Methods(SubsetsUsed) = Gigasoft.ProEssentials.Enums.SGraphPlottingMethods.Line
            Pesgo1.PePlot.SubsetLineTypes(SubsetsUsed) = Gigasoft.ProEssentials.Enums.LineType.ThinSolid
            Pesgo1.PePlot.SubsetColors(SubsetsUsed) = Color.Black


            'add the extra data
            For j = 0 To UBound(GraphOptions.ExtraData, 1)
                ' Column 0 of ExtraData is x and column 1 is y. Unlike the measured data and fit,
                ' these values are not multiplied by XScaleFactor or YScaleFactor.
                x1(SubsetsUsed1 + j) = GraphOptions.ExtraData(j, 0)
                y1(SubsetsUsed1 + j) = GraphOptions.ExtraData(j, 1)
            Next

            'if the number of data points is less than the number of extra data, convention
            'is to fill the rest of the plot array with dummy values
            If UBound(GraphOptions.ExtraData, 1) < nPoints - 1 Then
                For j = UBound(GraphOptions.ExtraData, 1) + 1 To nPoints - 1
                    x1(SubsetsUsed1 + j) = -3.4E+38
                    y1(SubsetsUsed1 + j) = -3.4E+38
                Next
            End If

            ' go ahead and let me plot the extra data to the legend
            Pesgo1.PeLegend.SubsetsToLegend(SubsetsUsed) = SubsetsUsed

        End If


        ' fill up the points at the fc set and the y set     
        ' assign to the datastructure:   float x1(j) and float y1(j+imax)
        ' j is incremented when writing to x1 and y1
        ' but when reading from x, j starts at j=0 each time
        Gigasoft.ProEssentials.Api.PEvset(Pesgo1.PeSpecial.HObject, 2135, x1, UBound(x1, 1) + 1)
        Gigasoft.ProEssentials.Api.PEvset(Pesgo1.PeSpecial.HObject, 2140, y1, UBound(y1, 1) + 1)

        'auto set the axis limits
        If GraphOptions.AdjustData = True Then
            Call AdjustGraphYSet(graphtype, iset, Pesgo1)
        End If


        ' This decides the final legend state and replaces the Show = True set earlier in this
        ' routine.
        If GraphOptions.SuppressLegend = True Then
            Pesgo1.PeLegend.Show = False
        Else
            Pesgo1.PeLegend.Show = True
        End If

        ' The chart is reinitialized with the new data before the axes are autoscaled, and its
        ' image is reset afterwards so the redraw reflects both.
        Pesgo1.PeFunction.Reinitialize()
        AutoscaleAxes(Pesgo1)
        Pesgo1.PeFunction.ReinitializeResetImage()

        Pesgo1.Refresh()

        Exit Sub

' On any error, a message is shown and the routine returns. The chart may be left with only part
' of the new settings.
ErrorHandler:

        MsgBox("Error during GraphYSet routine: " + Err.Description, MsgBoxStyle.Exclamation, TheProgram)
        Exit Sub

    End Sub

    ''' <summary>
    ''' Copies every field of this fit, including the Friend fields OldParms and SSQPrevious, into
    ''' NewFit. NewFit must already exist.
    ''' </summary>
    Public Sub Copy(ByRef NewFit As NLLSQClass)
        NewFit.GraphOptions = Me.GraphOptions
        NewFit.DataLoaded = Me.DataLoaded
        NewFit.ModelEstablished = Me.ModelEstablished
        NewFit.XLogFlag = Me.XLogFlag
        NewFit.YLogFlag = Me.YLogFlag
        NewFit.IsSimulation = Me.IsSimulation
        NewFit.FunctionComputed = Me.FunctionComputed
        NewFit.FitCompleted = Me.FitCompleted
        NewFit.ConfidenceIntervalsComputed = Me.ConfidenceIntervalsComputed
        NewFit.DoBound = Me.DoBound
        NewFit.MatrixIsSingular = Me.MatrixIsSingular
        NewFit.ParameterUnbounded = Me.ParameterUnbounded
        NewFit.IsNewData = Me.IsNewData
        NewFit.WasAborted = Me.WasAborted
        NewFit.DoingFit = Me.DoingFit
        NewFit.NoStartParms = Me.NoStartParms
        NewFit.DoPreCalc = Me.DoPreCalc
        NewFit.DoPostCalc = Me.DoPostCalc
        NewFit.UsesWeighting = Me.UsesWeighting
        NewFit.DataFromDirectory = Me.DataFromDirectory

        ' Arrays go through ArrayClone, while scalars and strings are assigned directly.
        ArrayClone(Me.SetLabels, NewFit.SetLabels)
        ArrayClone(Me.ParmLabels, NewFit.ParmLabels)
        ArrayClone(Me.ParmUnits, NewFit.ParmUnits)
        ArrayClone(Me.ParmFormats, NewFit.ParmFormats)
        NewFit.TheXLabel = Me.TheXLabel
        NewFit.TheYLabel = Me.TheYLabel
        NewFit.TheFitLabel = Me.TheFitLabel
        NewFit.MaxParms = Me.MaxParms
        NewFit.ModelNumber = Me.ModelNumber
        NewFit.NParms = Me.NParms
        NewFit.NSets = Me.NSets
        NewFit.MaxFitSets = Me.MaxFitSets
        ArrayClone(Me.SetCounts, NewFit.SetCounts)
        NewFit.MaxCount = Me.MaxCount
        ArrayClone(Me.ParmsMap, NewFit.ParmsMap)
        ArrayClone(Me.ParmsFitted, NewFit.ParmsFitted)
        NewFit.DoConstraints = Me.DoConstraints
        NewFit.BoundFlags = Me.BoundFlags
        NewFit.ShowIterations = Me.ShowIterations
        NewFit.IsWeighted = Me.IsWeighted
        NewFit.MaxIterations = Me.MaxIterations
        NewFit.Iterations = Me.Iterations
        NewFit.NPts = Me.NPts
        NewFit.BootstrapRounds = Me.BootstrapRounds
        NewFit.MonteCarloRounds = Me.MonteCarloRounds
        NewFit.ConfidenceSearchType = Me.ConfidenceSearchType
        ArrayClone(Me.X, NewFit.X)
        ArrayClone(Me.Y, NewFit.Y)
        ArrayClone(Me.YFit, NewFit.YFit)
        ArrayClone(Me.Resid, NewFit.Resid)
        ArrayClone(Me.Weights, NewFit.Weights)
        NewFit.RMS = Me.RMS
        ArrayClone(Me.Parms, NewFit.Parms)
        ArrayClone(Me.OldParms, NewFit.OldParms)
        ArrayClone(Me.StartParms, NewFit.StartParms)
        ArrayClone(Me.ScaleTable, NewFit.ScaleTable)
        ArrayClone(Me.ConfidenceIntervals, NewFit.ConfidenceIntervals)
        NewFit.ConvergenceLimit = Me.ConvergenceLimit
        NewFit.ConfidenceLevel = Me.ConfidenceLevel
        NewFit.DesiredF = Me.DesiredF
        ArrayClone(Me.ParmBounds, NewFit.ParmBounds)
        NewFit.XScaleFactor = Me.XScaleFactor
        NewFit.YScaleFactor = Me.YScaleFactor
        NewFit.ParmsAccuracy = Me.ParmsAccuracy
        NewFit.HighCorrelation = Me.HighCorrelation
        NewFit.VeryHighCorrelation = Me.VeryHighCorrelation
        ArrayClone(Me.ParameterSets, NewFit.ParameterSets)
        ArrayClone(Me.SigmaPlus, NewFit.SigmaPlus)
        ArrayClone(Me.SigmaMinus, NewFit.SigmaMinus)
        NewFit.ZScore = Me.ZScore
        NewFit.HScore = Me.HScore
        NewFit.MonteNoise = Me.MonteNoise
        NewFit.BitMapResidualScale = Me.BitMapResidualScale
        ArrayClone(Me.PPt, NewFit.PPt)
        ArrayClone(Me.PY, NewFit.PY)
        ArrayClone(Me.CC, NewFit.CC)
        ArrayClone(Me.EP, NewFit.EP)
        NewFit.SSQ = Me.SSQ
        NewFit.SSQPrevious = Me.SSQPrevious
        NewFit.SSQStart = Me.SSQStart
        NewFit.SSQUnWeighted = Me.SSQUnWeighted
        NewFit.Alpha = Me.Alpha

    End Sub


    ''' <summary>
    ''' Fills a square NParms by NParms grid from CC. ParmsMap turns a fitted position into the
    ''' index of its label in ParmLabels.
    ''' </summary>
    Friend Sub FillCorrelationGrid(ByVal Correlation As Correlation)
        Dim GridMatrix As System.Windows.Forms.DataGridView
        Dim i As Integer
        Dim j As Integer
        GridMatrix = Correlation.Grid1
        GridMatrix.TopLeftHeaderCell.Value = "Parameter"
        GridMatrix.DefaultCellStyle.Font = Correlation.Font
        GridMatrix.RowHeadersDefaultCellStyle.Font = Correlation.Font
        GridMatrix.ColumnHeadersDefaultCellStyle.Font = Correlation.Font
        GridMatrix.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Dim newcellstyle As New DataGridViewCellStyle
        ' This clone is one style object shared by all column headers, separate from
        ' ColumnHeadersDefaultCellStyle.
        newcellstyle = GridMatrix.ColumnHeadersDefaultCellStyle.Clone
        newcellstyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        GridMatrix.ColumnCount = NParms
        GridMatrix.RowCount = NParms
        For j = 0 To NParms - 1
            GridMatrix.Columns(j).Name = Me.ParmLabels(ParmsMap(j))
            GridMatrix.Columns(j).HeaderCell.Style = newcellstyle

        Next
        For i = 0 To NParms - 1
            For j = 0 To NParms - 1
                ' Row i, column j shows CC(j, i). The format always shows a sign and four
                ' decimals, e.g. 0.93214 shows as "+0.9321" and -0.5 as "-0.5000".
                GridMatrix.Rows(i).Cells(j).Value = Format(CC(j, i), "+0.0000;-0.0000")

            Next j
            GridMatrix.Rows(i).HeaderCell.Value = ("correlation with " & Me.ParmLabels(ParmsMap(i)))

        Next

        '********************************************
        Dim gentleyellow As New DataGridViewCellStyle
        ' These styles are clones, so colouring a cell does not recolour every cell that uses
        ' DefaultCellStyle. One instance is shared by all yellow cells, and one by all red cells.
        gentleyellow = GridMatrix.DefaultCellStyle.Clone
        gentleyellow.BackColor = Color.Yellow
        Dim gentlered As New DataGridViewCellStyle
        gentlered = GridMatrix.DefaultCellStyle.Clone
        gentlered.BackColor = Color.Salmon

        For i = 0 To NParms - 1
            For j = 0 To NParms - 1
                ' The diagonal is never coloured, whatever CC holds there.
                If j = i Then '     correlation of a number with itself is exactly 1, leave it unmarked

                Else

                    ' Red is tested before yellow, so a value above both limits is red only. Both
                    ' tests are strict. With HighCorrelation 0.9 and VeryHighCorrelation 0.99,
                    ' -0.95 is yellow, 0.995 is red, and exactly 0.9 is left unmarked.
                    If Math.Abs(CC(j, i)) > Me.VeryHighCorrelation Then
                        GridMatrix.Rows(i).Cells(j).Style = gentlered

                    ElseIf Math.Abs(CC(j, i)) > Me.HighCorrelation Then
                        GridMatrix.Rows(i).Cells(j).Style = gentleyellow
                    End If

                End If

            Next j
        Next

        '********************************************

        GridMatrix.ScrollBars = System.Windows.Forms.ScrollBars.Both

        ' Only the local reference is cleared. The grid stays on the Correlation form with its new
        ' contents.
        GridMatrix = Nothing

    End Sub


    ' derive an outer class and make this nothing but a wrapper for calling the users own program
    ' when needed
    Public Overridable Function fcn(ByVal pt As Integer, ByVal iset As Integer) As Double
        ' Both arguments are ignored here. The result is a value from Rnd in [0, 1) until a
        ' derived class overrides fcn.
        Return Rnd()
    End Function


    ''' <summary>
    ''' Sets only the options listed. Others, such as ShowExtraData, AdjustData and SuppressLegend,
    ''' keep their current values.
    ''' </summary>
    Sub SetGraphOptionDefaults()
        With GraphOptions
            'SpreadResiduals is used if D or E have multiple sets and spread is set to true.
            'this courses the residuals to be shifted from one another so they are easily distinguishable
            .SpreadResiduals = True
            .ColorsVaried = True
            .PointStylesVaried = True
            .DisplayEveryN = False
            .ShowSingleScan = False
            .N = 2
            .ScanChoice = 1  ' the default
            .ResidualsBitmapped = False
            .UseRainbowColors = True
            .CycleLineTypes = False
            .LegendMax = 20
        End With
    End Sub

End Class
