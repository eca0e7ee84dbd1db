' Holds the state of one nonlinear least-squares fit, with its settings, data arrays, fitted
' parameters and results, and the routines that save it, reset it and show it. SaveFit1 writes
' that state to a binary file in a fixed order, and some blocks are written only when their flags
' are set. InitFitVariables and InvalidateFitResults reset the iteration state and the completion
' flags between fits. ResidualPlotHistogram calls CalcH first and then plots the residual
' frequencies it reads against the frequencies expected for random residuals.
Imports MyControls
Imports LarcomAndYoung.Windows.Forms
Imports System.IO
Imports NumericalMethods
Imports SVEDBERG.GF
Partial Public Class NLLSQClass
    ''' <summary>
    ''' ParmsFitted holds a fitted slot number (0 and up) or one of these markers.
    ''' </summary>
    Public Enum ParmStatusEnum As Short
        ''' <summary>
        ''' The markers are negative so that they can never be mistaken for a fitted slot number,
        ''' which starts at 0.
        ''' </summary>
        NotFitted = -1
        NotFittable = -2
        GeneralConstraint = -3
    End Enum
    ''' <summary>
    ''' The bits of DoConstraints: s constraints and M constraints.
    ''' </summary>
    Public Enum ConstraintEnum As Short
        ''' <summary>
        ''' These are bit values, so both kinds of constraint are on when DoConstraints is 3.
        ''' </summary>
        SConstraint = 1
        MConstraint = 2
    End Enum
    ''' <summary>
    ''' Set by CalcSumOfWeights as the total of Weights over NPts points and NSets sets.
    ''' </summary>
    Dim SumOfWeights As Single
    Public GraphOptions As GraphOptionsStructure
    Public XLogFlag As Boolean
    Public FunctionComputed As Boolean
    Public FitCompleted As Boolean
    Public ConfidenceIntervalsComputed As Boolean
    Public DoBound As Boolean
    Public WasAborted As Boolean
    Public DoingFit As Boolean
    Public WasSaved As Boolean
    Public UsesWeighting As Boolean
    Public DataFromDirectory As String
    Public SetLabels() As String
    Public ParmLabels() As String
    Public ParmUnits() As String
    Public ParmFormats() As String
    Public SavedFileName As String
    Public TheXLabel As String
    Public TheYLabel As String
    Public TheFitLabel As String
    Public MaxParms As Short
    Public NParms As Short
    Public NSets As Short
    Public SetCounts() As Short
    Public MaxCount As Short
    Public ParmsMap() As Short
    Public ParmsFitted() As Short
    Public DoConstraints As Short
    Public BoundFlags() As Short
    Public ShowIterations As Short
    Public IsWeighted As Short
    Public MaxIterations As Short
    Public Iterations As Integer
    Public NPts As Integer
    Public ResidualFrequencies() As Integer
    Public ExpectedResidualFrequencies() As Integer
    ''' <summary>
    ''' The first index is the point and the second is the set, as the YFit shape check in SaveFit1
    ''' assumes (MaxCount by NSets).
    ''' </summary>
    Public X(,) As Single
    Public Y(,) As Single
    Public YFit(,) As Single
    Public Weights(,) As Single
    Public RMS As Single
    Public Parms() As Single
    Public ConfidenceIntervals(,) As Single
    Public ConvergenceLimit As Single
    Public ConfidenceLevel As Single
    Public ParmBounds(,) As Single
    Public ParmsAccuracy As Single
    Public HScore As Single
    Public ResidualHistogramScale As Single
    ''' <summary>
    ''' SaveFit1 expects this to be NParms by NParms.
    ''' </summary>
    Public PPt(,) As Double
    Public SSQ As Double
    ''' <summary>
    ''' InitFitVariables starts this at 1.0E+308, so any SSQ from a first iteration is smaller.
    ''' </summary>
    Friend SSQPrevious As Double
    Public SSQStart As Double
    Public SSQUnWeighted As Double
    Public Alpha As Double

    Public Sub SaveFit1(ByVal fname As String)
        'saves in binary format
        On Error GoTo errhandler
        Cursor.Current = Cursors.WaitCursor
        ' Dir returns an empty string when the file is absent. An existing file is deleted because
        ' binary mode writes over it in place without shortening it, which would leave old bytes
        ' past the new end.
        If FileSystem.Dir(CStr(fname)) <> "" Then Kill(fname)
        Dim intFile As Integer
        intFile = FreeFile()

        ' A reader must take the values back in exactly this order and with the same types, since
        ' the binary records carry no field names.
        FileOpen(intFile, fname, OpenMode.Binary)
        WriteString(TheProgramExeName, intFile)
        WriteString(TheProgramVersion, intFile)
        FilePut(intFile, TrueMaxParms)
        FilePut(intFile, MaxParms)
        FilePut(intFile, NParms)
        FilePut(intFile, gfitCurrentFit.Data.Scans.MaxScans)
        FilePut(intFile, NSets)
        FilePut(intFile, MaxPtsPerSet)
        ' A Short of -1 is written in this slot of the layout.
        Dim iii As Short = -1
        FilePut(intFile, iii)
        FilePut(intFile, NPts)
        FilePut(intFile, MaxCount)
        FilePut(intFile, MaxIterations)
        FilePut(intFile, DoBound)
        FilePut(intFile, DoConstraints)
        FilePut(intFile, ShowIterations)
        FilePut(intFile, ConvergenceLimit)
        FilePut(intFile, ConfidenceLevel)
        FilePut(intFile, HighCorrelation)
        FilePut(intFile, VeryHighCorrelation)
        FilePut(intFile, FitCompleted)
        FilePut(intFile, FunctionComputed)
        FilePut(intFile, SSQ)
        FilePut(intFile, RMS)
        FilePut(intFile, ConfidenceIntervalsComputed)
        FilePut(intFile, gfitCurrentFit.XLogFlag)
        FilePut(intFile, ShowDirFlag)
        FilePut(intFile, Parms)
        FilePut(intFile, ParmBounds)
        ' Each string array is written over a fixed index range, TrueMaxParms entries for
        ' parameters and MaxScans entries for set labels, whatever NParms or NSets is at the
        ' moment.
        WriteStringArray(ParmLabels, intFile, 0, TrueMaxParms - 1)
        WriteStringArray(ParmUnits, intFile, 0, TrueMaxParms - 1)
        WriteStringArray(ParmFormats, intFile, 0, TrueMaxParms - 1)
        WriteStringArray(SetLabels, intFile, 0, gfitCurrentFit.Data.Scans.MaxScans - 1)
        FilePut(intFile, SetCounts)
        FilePut(intFile, X)
        FilePut(intFile, Y)
        ' The layout depends on UsesWeighting here, on ConfidenceIntervalsComputed at the
        ' confidence intervals and on IsWeighted at SSQUnWeighted. A reader has to follow the same
        ' conditions.
        If UsesWeighting Then
            FilePut(intFile, Weights)

        End If
        ' YFit takes the shape of X and Y; one of another shape (not yet computed for this data
        ' set, or simulated over NPts points) is written as zeros of that shape.
        FilePut(intFile, If(UBound(YFit, 1) = MaxCount - 1 AndAlso UBound(YFit, 2) = NSets - 1, YFit, New Single(MaxCount - 1, NSets - 1) {}))
        ' UBound gives the first dimension's upper bound. When it is not NParms - 1, PPt is remade
        ' NParms by NParms and its contents are lost, e.g. upper bound 9 with NParms 4 gives a
        ' 4x4 array.
        If UBound(PPt) <> NParms - 1 Then ReDim PPt(NParms - 1, NParms - 1)
        FilePut(intFile, PPt)
        FilePut(intFile, ParmsMap)
        FilePut(intFile, ParmsFitted)
        WriteString(TheFitLabel, intFile)
        WriteString(TheXLabel, intFile)
        WriteString(TheYLabel, intFile)
        WriteString(DataFromDirectory, intFile)
        If ConfidenceIntervalsComputed Then
            FilePut(intFile, ConfidenceIntervals)

        End If
        If IsWeighted Then
            FilePut(intFile, SSQUnWeighted)

        End If
        ' SaveFitSpecial is handed the file while it is still open, so its output follows
        ' SSQUnWeighted.
        SaveFitSpecial(intFile)
        FileClose(intFile)
        UpDateFileMenu(fname)
        SavedFileName = fname
        gfrmCurrentfrmMain.AnalysisName = System.IO.Path.GetFileNameWithoutExtension(fname)

        ' Only a save that succeeds marks the fit as saved and clears the main form's dirty flag.
        WasSaved = True
        gfrmCurrentfrmMain.IsDirty = False
        Cursor.Current = Cursors.Default
        Return

' On an error the file is closed and the name is still recorded, but WasSaved and IsDirty are left
' as they were.
errhandler:
        MsgBox("Error '" & ErrorToString() & " 'occurred while saving fit data and parameters --- terminating",
 MsgBoxStyle.Exclamation,
 TheProgram)

        FileClose(intFile)
        SavedFileName = fname
        gfrmCurrentfrmMain.AnalysisName = System.IO.Path.GetFileNameWithoutExtension(fname)

        Cursor.Current = Cursors.Default
    End Sub


    Public Sub SaveFitDefaults()
        On Error GoTo ErrHand

        ' These values go to My.Settings and become the defaults for later fits.
        My.Settings.SpreadResiduals = Me.GraphOptions.SpreadResiduals
        My.Settings.ConfidenceLevel = Me.ConfidenceLevel
        My.Settings.ParmsAccuracy = Me.ParmsAccuracy
        My.Settings.ConvergenceLimit = Me.ConvergenceLimit
        My.Settings.HighCorrelation = Me.HighCorrelation
        My.Settings.VeryHighCorrelation = Me.VeryHighCorrelation
        My.Settings.MaxIterations = Me.MaxIterations
        My.Settings.YieldInterval = PauseInterval
        Return
ErrHand:
        MsgBox("Error: " & Err.Description & " occurred while writing defaults to My.Settings", MsgBoxStyle.Exclamation, TheProgram)
    End Sub

    Public Sub ShowCorrelations(ByVal ownerform As Form)
        ' DoEvents lets the wait cursor appear before FillCorrelationGrid runs. The cursor is
        ' cleared before the modal dialog opens.
        ownerform.UseWaitCursor = True
        Application.DoEvents()
        Dim frm As Correlation
        frm = New Correlation()
        FillCorrelationGrid(frm)
        ownerform.UseWaitCursor = False
        frm.ShowDialog()
        frm.OkButton.Focus()
    End Sub


    Public Sub Simulate()
        Dim ans As Integer
        ans = MsgBox("Do you want Simulated data to overwrite experimental?", MsgBoxStyle.YesNo + MsgBoxStyle.Information, TheProgram)
        ' SetModel(True) runs whichever answer is given. The answer only decides between
        ' Simulate2, which overwrites the experimental data, and Simulate1.
        SetModel(True)
        If ans = vbYes Then
            Simulate2()
            If WasAborted Then
                ' The abort flag is reset so that a later operation does not see an abort left
                ' over from this one.
                WasAborted = False

            Else

            End If
        Else
            Simulate1()
            If WasAborted Then
                WasAborted = False

            Else

            End If
        End If
    End Sub

    Public Sub InitFitVariables()
        'inintialize the variables for fitting
        If DoingFit Then Exit Sub
        SSQPrevious = 1.0E+308
        SSQ = 0.0#
        SSQStart = 0.0#
        Iterations = 0
        Alpha = 1.0#
        ' ReDim gives one cleared flag per parameter.
        ReDim BoundFlags(0 To NParms - 1)
    End Sub

    ''' <summary>
    ''' A change of parameters, model or options makes the computed function, the fit and its
    ''' confidence intervals stale.
    ''' </summary>
    Public Sub InvalidateFitResults()
        FunctionComputed = False
        FitCompleted = False
        ConfidenceIntervalsComputed = False
    End Sub

    Private Sub CalcSumOfWeights()

        ' calculates sumofweights for weighting
        SumOfWeights = 0
        Dim s As Single
        Dim i, j As Integer
        ' s is a local that starts at 0. Points run over NPts and sets over NSets.
        For i = 0 To NPts - 1
            For j = 0 To NSets - 1

                s = s + Weights(i, j)
            Next j
        Next i
        SumOfWeights = s

    End Sub


    Public Sub ResidualPlotHistogram(ByRef Bars As Integer, ByVal Pesgo1 As Gigasoft.ProEssentials.Pesgo)
        'this is the new procedure for residual analysis.
        CalcH(Bars)
        Dim Width As Single
        Dim i As Integer
        SetGraphDefaults(Pesgo1)

        Pesgo1.PeLegend.Show = True
        Pesgo1.PeLegend.Style = Gigasoft.ProEssentials.Enums.LegendStyle.OneLine
        Pesgo1.PeLegend.Location = Gigasoft.ProEssentials.Enums.LegendLocation.Bottom
        Pesgo1.PeUserInterface.Menu.ShowLegend = Gigasoft.ProEssentials.Enums.MenuControl.Default
        Pesgo1.PeConfigure.ImageAdjustRight = 140

        Pesgo1.PeUserInterface.Menu.CustomMenuState(0, 0) = Gigasoft.ProEssentials.Enums.CustomMenuState.Unchecked
        Pesgo1.PeUserInterface.Menu.CustomMenu(0, 0) = Gigasoft.ProEssentials.Enums.CustomMenu.Hide

        ' The bars split the range from -ResidualHistogramScale to +ResidualHistogramScale into
        ' equal widths. For example, a scale of 1 with 4 bars gives a width of 0.5.
        Width = 2.0! * ResidualHistogramScale / Bars
        Pesgo1.PePlot.Option.BarWidth = Width
        Pesgo1.PePlot.Option.GradientBars = 8
        Pesgo1.PePlot.RYAxisComparisonSubsets = 1
        Pesgo1.PeData.Points = Bars
        Pesgo1.PeData.Subsets = 2
        Pesgo1.PePlot.Method = Gigasoft.ProEssentials.Enums.SGraphPlottingMethod.Bar
        Pesgo1.PePlot.MethodII = 1
        Pesgo1.PeString.SubsetLabels(0) = "Actual Frequency"
        Pesgo1.PeString.SubsetLabels(1) = "Predicted Frequency (for random residuals)"
        Pesgo1.PePlot.SubsetColors(0) = Color.DarkGray
        Pesgo1.PePlot.SubsetColors(1) = Color.Red
        Pesgo1.PeString.XAxisLabel = "Residual (" & ParmUnits(0) & ")"
        Pesgo1.PeString.YAxisLabel = "Frequency"
        Pesgo1.PeString.RYAxisLabel = ""
        Pesgo1.PeGrid.Option.ShowRYAxis = Gigasoft.ProEssentials.Enums.ShowAxis.Empty
        Pesgo1.PePlot.SubsetLineTypes(1) = 9 'dashed

        'gather calculated data into graphic arrays and plot
        For i = 0 To Bars - 1
            Pesgo1.PeData.X(0, i) = YScaleFactor * ((i + 0.5) * Width - ResidualHistogramScale)
            Pesgo1.PeData.Y(0, i) = ResidualFrequencies(i)
            Pesgo1.PeData.X(1, i) = YScaleFactor * ((i + 0.5) * Width - ResidualHistogramScale)
            Pesgo1.PeData.Y(1, i) = ExpectedResidualFrequencies(i)
        Next i
        Pesgo1.PeFunction.Reinitialize()
        AutoscaleYAxis(Pesgo1)
        AutoscaleXAxis(Pesgo1)
        'AuotoScaleXAxis unreasonably thinks we have log data, so autscales.  Fix it.
        Pesgo1.PeGrid.Configure.ManualMaxRY = Pesgo1.PeGrid.Configure.ManualMaxY
        Pesgo1.PeGrid.Configure.ManualMinRY = Pesgo1.PeGrid.Configure.ManualMinY
        Pesgo1.PeGrid.Configure.ManualRYAxisTick = Pesgo1.PeGrid.Configure.ManualYAxisTick
        Pesgo1.PeGrid.Configure.ManualRYAxisLine = Pesgo1.PeGrid.Configure.ManualYAxisLine
        Pesgo1.PeGrid.Option.ShowTickMarkRY = Pesgo1.PeGrid.Option.ShowTickMarkY

        Pesgo1.PePlot.MarkDataPoints = False
        Pesgo1.PeUserInterface.Cursor.PromptTracking = False 'turns off the prompt
        Pesgo1.PeUserInterface.Cursor.PromptStyle = Gigasoft.ProEssentials.Enums.CursorPromptStyle.None
        Pesgo1.PeUserInterface.HotSpot.Data = True
        ' HScore is shown as a percentage. For example, 0.1234 is shown as "H score = 12.34%".
        Pesgo1.PeString.MainTitle = "H score = " & Format(100.0! * HScore, "0.00") & "%"

        ' This runs after autoscaling, so both frequency axes start at zero whatever the autoscale
        ' chose, and the image is then rebuilt.
        Pesgo1.PeGrid.Configure.ManualMinY = 0#
        Pesgo1.PeGrid.Configure.ManualMinRY = 0#
        Pesgo1.PeFunction.ReinitializeResetImage()
        Pesgo1.Refresh()

    End Sub

End Class
