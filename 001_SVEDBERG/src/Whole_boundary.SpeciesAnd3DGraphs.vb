Option Explicit On

Imports Gigasoft.ProEssentials
Imports LarcomAndYoung.Windows.Forms.ReSize
Imports System.Drawing.Printing
Imports System.Math
Imports Gigasoft.ProEssentials.Enums
Imports System.Drawing


Partial Module Whole_boundary

#Region " Graphing module "

    '******************************************************************************************
    Public Sub GraphRawData3D(ByVal UseCorrected As Boolean, ByRef pe3do1 As Pe3do)

        ' has the ability to graph a particular subset or all of the data
        ' arguments:
        '   pe3do1 = 3D Pro Essentials graph control to plot data in (pe3do1 or pe3do2)
        ' the following calls are made to other subroutines:
        '   SetGraphDefaults
        '   ColorFromAhsb

        Dim YOffset As Single
        Dim i, j, k As Int32
        Dim Rmin, SetIndex, XSet As Int32
        Dim IStart() As Int32
        Dim IStop() As Int32
        Dim SubsetStep, NSsPts As Int32
        Dim SubsetCount As Int32

        ' error handling
        On Error GoTo GraphError

        ' set graph default values
        SetGraphDefaults(pe3do1)

        ' use scatter mode
        pe3do1.pePlot.PolyMode = PolyMode.Scatter
        ' plotting method four

        pe3do1.pePlot.Method = ThreeDGraphPlottingMethod.Four

        ' allow surface shading and gourard shading
        pe3do1.pePlot.Allow.SurfaceShading = True
        pe3do1.pePlot.Allow.surface = True
        ' allow wireframe and surface shading
        pe3do1.pePlot.Allow.WireFrame = True
        pe3do1.pePlot.Allow.SurfacePixel = True
        pe3do1.peUserInterface.Menu.Contour = MenuControl.Show


        ' default view in PE object, i.e. rotate to 260, height 20
        pe3do1.pePlot.DegreeOfRotation = 260
        pe3do1.pePlot.ViewingHeight = 20

        ' dont show legend (if name of legend boxes are set, instead of default labels, they will show up)
        pe3do1.peLegend.Show = False

        ' set toolbar and y-axis titles based on options
        If gscnCurrentScans.Interference Then
            pe3do1.peString.YAxisLabel = "Fringes"
        ElseIf gscnCurrentScans.Fluorescence Then
            pe3do1.peString.YAxisLabel = "Fluorescence"
        Else
            pe3do1.peString.YAxisLabel = "Absorbance"
        End If
        pe3do1.peString.ZAxisLabel = "radius (cm)"

        pe3do1.peString.XAxisLabel = "scan number"
        pe3do1.Visible = True
        pe3do1.Enabled = True

        ' first subset color is always set to black
        pe3do1.PePlot.SubsetColors(0) = ColorTranslator.FromOle(QBColor(0))

        If gfrmCurrentfrmMain.chkMenShowEvery.Checked Then
            SubsetStep = CInt(gfrmCurrentfrmMain.spnMenN.Value)
            ' Counts the scans picked when stepping by N. For example, 10 used scans with N = 3
            ' gives 1 + 9 \ 3 = 4 subsets (scans 0, 3, 6 and 9).
            NSsPts = 1 + (gscnCurrentScans.UsedScans - 1) \ SubsetStep
        Else
            SubsetStep = 1
            NSsPts = gscnCurrentScans.UsedScans
        End If

        ReDim IStart(0 To NSsPts - 1)
        ReDim IStop(0 To NSsPts - 1)

        ' find range of radii to plot
        Rmin = 10000
        SubsetCount = 0

        ' Each pass fills one IStart/IStop slot by SubsetCount, so the columns visited here must
        ' number NSsPts.
        For k = 0 To UBound(gscnCurrentScans.DespikedX, 2) Step SubsetStep

            Dim matchRightCm As Single
            matchRightCm = gscnCurrentScans.Meniscus + gscnCurrentScans.MeniscusWidth

            ' Plotting starts past the meniscus band, or past the match region when matching is
            ' on. The extra 0.0001 keeps a point lying exactly on MatchRight out of the plot.
            If gscnCurrentScans.DoMatch And gscnCurrentScans.MatchRight > matchRightCm Then
                matchRightCm = CSng(gscnCurrentScans.MatchRight + 0.0001)
            End If

            For i = 0 To gscnCurrentScans.DespikedPoints(k)

                If (gscnCurrentScans.DespikedX(i, k) >= matchRightCm) Then
                    Exit For
                End If
            Next

            IStart(SubsetCount) = i
            ' Searches backwards for the last radius within FitRMax. The loop stops at IStart + 1,
            ' so when nothing qualifies IStop equals IStart and the range still holds one point.
            For i = gscnCurrentScans.DespikedPoints(k) - 1 To IStart(SubsetCount) + 1 Step -1

                If gscnCurrentScans.DespikedX(i, k) <= gfitCurrentFit.FitRMax Then
                    Exit For
                End If
            Next

            IStop(SubsetCount) = i
            ' Every subset is cut to the shortest start-to-stop range, because the control takes
            ' one point count for all subsets. The 10000 start value is only a sentinel that the
            ' first pass replaces.
            If IStop(SubsetCount) - IStart(SubsetCount) + 1 < Rmin Then
                Rmin = IStop(SubsetCount) - IStart(SubsetCount) + 1
            End If

            ' only draw one subset per N that we want to plot
            SubsetCount += 1

        Next

        ' instruct the Pe graph control as to the number of subsets and points
        pe3do1.PeData.Subsets = NSsPts
        pe3do1.peData.Points = Rmin

        ' resize the data arrays to the correct number of subsets and points
        Dim RSet(0 To Rmin - 1) As Single, YSet(0 To Rmin - 1) As Single, SetNo(0 To Rmin - 1) As Single

        ' add the X and Y values to the data arrays we are going to pass to the control
        SubsetCount = 0
        ' Subsets are loaded in reverse scan order, so subset 0 holds the last plotted scan.
        ' SetIndex maps back to the slot filled above. With NSsPts = 4 and SubsetStep = 3, j runs
        ' 9, 6, 3, 0 and SetIndex runs 3, 2, 1, 0.
        For j = (NSsPts - 1) * SubsetStep To 0 Step -SubsetStep
            SetIndex = NSsPts - SubsetCount - 1
            For k = 0 To Rmin - 1
                ' Each subset starts at its own IStart but takes the same Rmin points, so the
                ' upper radius can differ between scans.
                XSet = k + IStart(SetIndex)
                RSet(k) = gscnCurrentScans.DespikedX(XSet, j)
                YSet(k) = gscnCurrentScans.DespikedY(XSet, j)
                ' The subset index is stored as the third coordinate of every point, which places
                ' each scan along its own axis position.
                SetNo(k) = SetIndex
            Next
            pe3do1.PeString.SubsetLabels(SubsetCount) = gscnCurrentScans.ScanList(gscnCurrentScans.SetMap(j))
            ' Hues are spread from 280 down to 0 degrees. For NSsPts = 5, subsets 0, 1 and 4 get
            ' 280, 210 and 0. The index is offset by one from SubsetCount.
            pe3do1.PePlot.SubsetColors(SubsetCount + 1) = ColorFromAhsb(255, (NSsPts - 1 - SubsetCount) * 280.0 / Math.Max(NSsPts - 1, 1), 1, 0.5)
            If UseCorrected Then
                ' Corrected data subtracts both the fringe shift and the matching offset. Both are
                ' indexed by the mapped scan, not by the column j.
                YOffset = gscnCurrentScans.FringeShift(gscnCurrentScans.SetMap(j)) + gscnCurrentScans.Offset(gscnCurrentScans.SetMap(j))
                For k = 0 To Rmin - 1
                    YSet(k) = YSet(k) - YOffset
                Next
            End If
            ' set the actual data
            Api.PEvsetEx(pe3do1.PeSpecial.HObject, 2900, SubsetCount * Rmin, Rmin, RSet, 0)
            Api.PEvsetEx(pe3do1.PeSpecial.HObject, 2140, SubsetCount * Rmin, Rmin, YSet, 0)
            Api.PEvsetEx(pe3do1.PeSpecial.HObject, 2135, SubsetCount * Rmin, Rmin, SetNo, 0)
            SubsetCount += 1
        Next

        ' no padding around data
        pe3do1.peGrid.Configure.AutoMinMaxPadding = 0
        pe3do1.peFunction.Reinitialize()

        ' put legend to the left and set the color style
        pe3do1.peLegend.Location = Gigasoft.ProEssentials.Enums.LegendLocation.Left
        pe3do1.peColor.BitmapGradientMode = True
        pe3do1.peColor.QuickStyle = QuickStyle.MediumInset
        ' tell the control to save the defaults (now modified) so we don't
        '   over write them with defaults when we come back to this form
        '   (these modifications apply only to the first subset)
        pe3do1.peFunction.ReinitializeResetImage()

        ' redraw graph with new properties
        ' we don't call GraphYAxis, because we don't need to set the value of this now!  If we change it, the YAxisHigh, Low and increment will be different than the combo box.
        pe3do1.Refresh()

        ' and exit
        Exit Sub

GraphError:

        ' provide a message
        MsgBox("Error during graph all raw data: " & Err.Description, MsgBoxStyle.Exclamation, TheProgram)

    End Sub

    '******************************************************************************************
    Public Sub GraphSpecies(ByVal index As Int32, ByRef Pesgo1 As MyControls.MyPesgo)

        ' This function takes a fit and creates all of the control points and data points required to
        ' graph the fit (data and function(s)), and graphs that fit in the PeSg graph
        '
        ' arguments:
        '       index = index to data set to plot
        '       gfit = current fit object with fitting parameters, active data sets, etc.
        '       Pesgo =  PE Object to draw graph on
        ' the following calls are made to other subroutines:
        '       SetGraphDefaults, AutoscaleAxes

        ' declare variables
        Dim OffsetPlotted As Boolean
        Dim j As Integer, i As Integer, k As Int32
        Dim p As WBFit
        Dim numpts As Int32
        Dim NumSubsets As Int32
        Dim YSet() As Single, XSet() As Single
        Dim XSingle As Single
        Dim ShowZero As Boolean
        Dim FFactor() As Double
        ' *********************************************************************************************************
        ' Set default, singular properties for graph object
        ' *********************************************************************************************************
        SetGraphDefaults(Pesgo1)
        ' turn on error handling
        On Error GoTo GraphError

        ' With several species, the subsets are the data, each species and their sum. With one
        ' species the sum would repeat the species curve, so it is left out and ShowZero records
        ' that.
        If gfitCurrentFit.NumSpecies > 1 Then
            NumSubsets = gfitCurrentFit.NumSpecies + 2
        Else
            NumSubsets = gfitCurrentFit.NumSpecies + 1
            ShowZero = True
        End If

        ' rename for convenience
        p = gfitCurrentFit

        ' *********************************************************************************************************
        ' Calculate current fitting parameters and analysis information if needed
        ' *********************************************************************************************************

        ' plot axis labels in current units
        Pesgo1.PeString.YAxisLabel = p.TheYLabel
        Pesgo1.peString.XAxisLabel = p.TheXLabel

        ' set an offset to be graphed
        If Not p.Parms(20) = 0 Then
            OffsetPlotted = True
        End If

        numpts = gfitCurrentFit.SetCounts(index)

        Pesgo1.PeData.Subsets = NumSubsets
        Pesgo1.PeData.Points = numpts

        'select the data_real array
        ReDim YSet(0 To (numpts * (NumSubsets) - 1))
        ReDim XSet(0 To (numpts * (NumSubsets) - 1))

        ' if we have not calculated a fit, calculate one now
        If Not p.FunctionComputed Or p.Species Is Nothing Then

            ' An aborted calculation clears the flag and leaves without loading the graph.
            p.WasAborted = False
            ReDim p.YFit(0 To p.MaxCount - 1, 0 To p.NSets - 1)
            p.CalcSSQ()
            If p.WasAborted = True Then
                p.WasAborted = False
                Exit Sub
            End If
        End If

        ' *********************************************************************************************************
        ' assign property values
        ' *********************************************************************************************************
        ReDim FFactor(5)
        ' With fractions fitted, Parms(0) is the log total amplitude and each Parms(3j) is a log
        ' fraction of it. Species 0 gets the remainder. For example, Parms(0) = 0 and Parms(3) =
        ' ln 0.2 give FFactor(1) = 0.2 and FFactor(0) = 0.8.
        If p.FitFractions Then
            FFactor(0) = Exp(p.Parms(0))
            For j = 1 To p.NumSpecies - 1
                FFactor(j) = Exp(p.Parms((3 * j)) + p.Parms(0))
                FFactor(0) -= FFactor(j)
            Next
        Else
            For j = 0 To p.NumSpecies - 1
                FFactor(j) = Exp(p.Parms(3 * j))
            Next
            If p.Species1Negative Then FFactor(0) = -FFactor(0)
        End If

        For i = 0 To numpts - 1

            ' get the X values for each subset at this data index
            ' get the Y value for this (first) subset
            YSet(i + 0 * numpts) = CSng(p.Y(i, index) * p.YScaleFactor)

            XSingle = CSng(p.X(i, index) * p.XScaleFactor)
            For k = 0 To NumSubsets - 1
                XSet(i + (k * numpts)) = XSingle
            Next

            ' if we are fitting multiple species, plot each species component and the fit
            For j = 1 To p.NumSpecies
                YSet(i + ((j * numpts))) = CSng(FFactor(j - 1) * p.Species(i, index, j - 1) * p.YScaleFactor)
            Next
            ' DeltaC
            If p.Data.DeltaC Then
                For k = 1 To p.NumSpecies
                    YSet(i + (k * numpts)) -= FFactor(k - 1) * p.ReferenceSpecies(i, index, k - 1)
                Next
            End If
            If Not p.Parms(21) = 0 Then
                For j = 1 To p.NumSpecies
                    ' Applies a linear radial factor centred at 6.5 to the unscaled X. Parms(21) =
                    ' 0.1 at x = 7.0 multiplies the curve by 1.05.
                    YSet(i + (j * numpts)) = CSng(YSet(i + (j * numpts)) * (1 + (p.Parms(21) * (p.X(i, index) - 6.5))))
                Next
            End If

            If p.NumSpecies > 1 Then
                ' The sum subset exists only when there is more than one species, matching
                ' NumSubsets above.
                YSet(i + ((p.NumSpecies + 1) * numpts)) = CSng(p.YFit(i, index) * p.YScaleFactor)
            End If

        Next

        ' graph each of the subsets
        Pesgo1.PeString.SubsetLabels(0) = "data"
        If Not ShowZero Then
            Pesgo1.PeString.SubsetLabels(NumSubsets - 1) = "sum"
        End If
        For j = 1 To gfitCurrentFit.NumSpecies

            Pesgo1.PeString.SubsetLabels(j) = "species" & Str(j)
        Next
        Pesgo1.PePlot.Methods(0) = SGraphPlottingMethods.Point
        Pesgo1.pePlot.SubsetPointTypes(0) = PointType.Dot
        For j = 1 To gfitCurrentFit.NumSpecies
            Pesgo1.PePlot.Methods(j) = SGraphPlottingMethods.Line
        Next
        If Not ShowZero Then
            Pesgo1.PePlot.Methods(gfitCurrentFit.NumSpecies + 1) = SGraphPlottingMethods.Line
            Pesgo1.pePlot.SubsetLineTypes(gfitCurrentFit.NumSpecies + 1) = LineType.ExtraThickSolid
        Else
            Pesgo1.pePlot.SubsetLineTypes(gfitCurrentFit.NumSpecies) = LineType.ExtraThickSolid
        End If
        ' *********************************************************************************************************
        ' mark offset and zero lines
        ' *********************************************************************************************************
        If OffsetPlotted Then
            Pesgo1.peAnnotation.Line.YAxis(0) = CDbl(p.Parms(20))
            Pesgo1.peAnnotation.Line.YAxisText(0) = "offset"
            Pesgo1.peAnnotation.Line.YAxisColor(0) = ColorTranslator.FromOle(DefaultScrColors(NumSubsets))
            Pesgo1.peAnnotation.Line.YAxisType(0) = LineAnnotationType.ThinSolid
            Pesgo1.peAnnotation.Line.YAxisShow = True
        End If
        ' The zero line takes annotation slot 1 when the offset line holds slot 0, otherwise slot
        ' 0.
        If OffsetPlotted Then
            j = 1
        Else
            j = 0
        End If
        Pesgo1.peAnnotation.Line.YAxis(j) = 0
        Pesgo1.peAnnotation.Line.YAxisColor(j) = ColorTranslator.FromOle(0)
        Pesgo1.peAnnotation.Line.YAxisType(j) = LineAnnotationType.ThinSolid
        Pesgo1.peAnnotation.Line.YAxisShow = True

        ' *********************************************************************************************************
        ' add data set label to graph subtitle
        ' *********************************************************************************************************
        Pesgo1.peString.SubTitle = p.SetLabels(index)

        ' *********************************************************************************************************
        ' if user requested, suppress legend
        ' *********************************************************************************************************
        If p.GraphOptions.SuppressLegend Then
            Pesgo1.peLegend.Show = False
        Else
            Pesgo1.peLegend.Show = True
        End If
        ' *********************************************************************************************************
        ' load data into graph
        ' *********************************************************************************************************
        ' first set independent variable
        Api.PEvset(Pesgo1.peSpecial.HObject, 2135, XSet, UBound(XSet) + 1)
        Api.PEvset(Pesgo1.peSpecial.HObject, 2140, YSet, UBound(YSet) + 1)

        ' *********************************************************************************************************
        ' main graph of all subsets against independent variable(s) - changes C_PSEUDO to something else
        ' *********************************************************************************************************
        If p.GraphOptions.AdjustData Then
            ' Adjusts the subsets already loaded into the control, so it must follow the two
            ' PEvset calls.
            AdjustGraphYSet(8, CType(index, Int16), Pesgo1)
        End If

        ' This clears only the local reference; gfitCurrentFit keeps the fit.
        p = Nothing
        Pesgo1.peFunction.Reinitialize()
        AutoscaleAxes(Pesgo1)
        Pesgo1.PeFunction.ReinitializeResetImage()
        Pesgo1.Refresh()

        ' and exit
        Exit Sub

GraphError:

        ' provide a message
        MsgBox("Error during graph all raw data: " & Err.Description, MsgBoxStyle.Exclamation, TheProgram)

    End Sub

#End Region

    '**************************************************************
    '
    Public Sub InitVariables()

        ' sets the default values for common situations
        ' arguments:
        ' 	none
        ' calls gscnCurrentScans.ReDimSetArrays.

        ' set max scans
        gscnCurrentScans.TrueMaxScans = 1000

        ' set max parms
        TrueMaxParms = CShort(3 * gfitCurrentFit.MaxSpecies + 4)

        ' set default to true M's as kD units
        gfitCurrentFit.kDaUnits = WBFit.MWUnitsEnum.TrueM

        ' set scan number limits
        gscnCurrentScans.ReDimSetArrays(10, True)

        ' redimension constraint to handle as many as maxspecies constraints.
        ReDim gfitCurrentFit.SConstraints(0 To gfitCurrentFit.MaxSpecies - 2)
        ReDim gfitCurrentFit.MConstraints(0 To gfitCurrentFit.MaxSpecies - 2)

        ' select first scan as the only included one
        gscnCurrentScans.ScansIncluded(0) = True
        gscnCurrentScans.HighestIndex = 1

        With gfitCurrentFit

            ' **********************************************
            ' initialize default initial parameter estimates
            ' and variance values
            ' **********************************************

            If .Parms(1) = 0 Then .Parms(1) = CSng(2.5)

            If .Parms(2) = 0 Then .Parms(2) = CSng(10)

            If gfitCurrentFit.MaxSpecies >= 2 Then
                ' Amplitudes are stored as logarithms; Log(0.01) sets a 1% starting amplitude.
                If .Parms(3) = 0 Then .Parms(3) = CSng(Log(0.01))
                If .Parms(4) = 0 Then .Parms(4) = 4
                If .Parms(5) = 0 Then .Parms(5) = 8
            End If

            If gfitCurrentFit.MaxSpecies >= 3 Then
                If .Parms(6) = 0 Then .Parms(6) = CSng(Log(0.01))
                If .Parms(7) = 0 Then .Parms(7) = 6
                If .Parms(8) = 0 Then .Parms(8) = 6
            End If

            If gfitCurrentFit.MaxSpecies >= 4 Then
                If .Parms(9) = 0 Then .Parms(9) = CSng(Log(0.01))
                If .Parms(10) = 0 Then .Parms(10) = 8
                If .Parms(11) = 0 Then .Parms(11) = 5
            End If

            If gfitCurrentFit.MaxSpecies >= 5 Then
                If .Parms(12) = 0 Then .Parms(12) = CSng(Log(0.01))
                If .Parms(13) = 0 Then .Parms(13) = 10
                If .Parms(14) = 0 Then .Parms(14) = 4
            End If

            If gfitCurrentFit.MaxSpecies = 6 Then
                If .Parms(15) = 0 Then .Parms(15) = CSng(Log(0.01))
                If .Parms(16) = 0 Then .Parms(16) = 12
                If .Parms(17) = 0 Then .Parms(17) = 3
            End If

            .Parms(19) = 7.2

            ' One-element arrays and counts of 1 leave the fit in a valid empty state until data
            ' is loaded.
            ReDim .X(0 To 0, 0 To 0)
            ReDim .Y(0 To 0, 0 To 0)
            ReDim .YFit(0 To 0, 0 To 0)
            ReDim .Weights(0 To 0, 0 To 0)
            .NPts = 1
            gfitCurrentFit.Data.NPairs = 1
            .MaxCount = 1
            .NSets = 1
            .NParms = 1
            ReDim .PPt(0 To .NParms - 1, 0 To .NParms - 1)
        End With

        ' set claverie parameters used to simulate sedimentation
        With gclvCurrentClavParms
            .S = 3.54
            .D = 7.89
            .Inner = 6
            .Outer = 7.2
            .Meniscus = 6
            .LoadC = 1
            .Start = 180
            .Interval = 180
            .NumSets = 50
            .numpts = 601
            .CalcInterval = 2
            .RPM = 60000
            .cdep = 0
            .Noise = 0.005
        End With
        gfrmCurrentfrmMain.ClaverieParms = gclvCurrentClavParms

        gfitCurrentFit.Data.SRatio = 1
        gfitCurrentFit.Data.DRatio = 1

    End Sub


    '*******************************************************************************************************
    Public Sub MakeSetInverse()
        ' creates an array that matches scan numbers to sets, given the directionality of the scanmap
        ' arguments:
        '   uses module code ScanSet() and gfit.nsets
        Dim i As Short, j As Short

        ' ReDim clears the array, so scans missing from SetMap keep the default 0.
        ReDim gscnCurrentScans.SetMapInverse(0 To gscnCurrentScans.MaxScans - 1)
        For j = 0 To gscnCurrentScans.MaxScans - 1
            ' Searches all 2 * NPairs map entries, and the first matching set index wins.
            For i = 0 To 2 * gfitCurrentFit.Data.NPairs - 1
                If gscnCurrentScans.SetMap(i) = j Then
                    gscnCurrentScans.SetMapInverse(j) = i
                    Exit For
                End If
            Next
        Next
    End Sub
    '**************************************************************************************************************
    Public Sub MatchY()

        ' Y-matches the runs (or set of runs) in gscn. 1 The mean absorbance in a cutoff region beyond the meniscus is
        ' zeroed.
        ' arguments:
        ' uses module code ScanSet(), gscn.LeftMatch(), gscn.RightMatch() and gscn.Offset()
        '

        ' declare variables
        Dim NumRuns As Int32
        Dim i, j As Int32
        Dim RunNo As Int32
        Dim PStart, PStop As Int32
        Dim OffsetSum, XIncrement As Single

        ' error handling
        On Error GoTo MatchError

        ' see if we have interference region or whether we are doing xlns type calculations, if so
        ' we need to do matching, otherwise we can skip the work.
        With gscnCurrentScans
            ReDim .Offset(0 To .MaxScans - 1)
            ' Precedence reads as (Not Interference And Not PseudoAbsorbance) Or DoMatch = 0. The
            ' ReDim above still runs first, so offsets stay zero when matching is skipped.
            If Not .Interference And Not .PseudoAbsorbance Or .DoMatch = 0 Then
                Exit Sub
            End If
            'if scan data isnt despiked/despiked
            If Not .DidDespike Then
                ' The offsets are taken from the despiked arrays, so despiking has to happen
                ' first.
                gscnCurrentScans.Despike()
            End If
            ' this function no longer moves the data as well as calculates the offsets.  The
            ' actual shifting of data takes place when the data is selected or unselected with
            ' indsetch().

            For NumRuns = 0 To .MaxScans - 1
                ' Only included scans with a non-blank name count as runs. RunNo indexes the
                ' despiked columns, while NumRuns indexes Offset.
                If (.ScansIncluded(NumRuns) And Len(Trim(.ScanList(NumRuns))) > 0) Then

                    ' we have another run.
                    If RunNo = 0 And .Interference Then

                        ' for interference data, default match bins are applied
                        XIncrement = (.DespikedX(.DespikedPoints(0) - 1, 0) - .DespikedX(0, 0)) / (.DespikedPoints(0) - 1)

                        ' fix the match limits if they are the default 10%; this is set to 0 and 1
                        ' Check to see if custom limits have been entered
                        If .MatchLeft < .DespikedX(0, 0) Then
                            PStart = 0
                            .MatchLeft = .DespikedX(0, 0)
                        Else
                            PStart = CInt((.MatchLeft - .DespikedX(0, 0)) / XIncrement)
                        End If

                        ' A right limit below the left one falls back to a 12-point window, PStart
                        ' to PStart + 11.
                        If .MatchRight < .MatchLeft Then
                            PStop = PStart + 11
                            .MatchRight = .DespikedX(PStop, 0)
                        Else
                            PStop = CInt(PStart + (.MatchRight - .MatchLeft) / XIncrement)
                        End If
                    Else

                        ' find which region we want to match the data on
                        FindMatchIndices(PStart, PStop, RunNo)

                    End If

                    ' calculate the mean of the region to be matched.
                    OffsetSum = 0
                    For j = PStart To PStop
                        OffsetSum += .DespikedY(j, RunNo)
                    Next

                    ' store that mean as the difference between the first scan, which no Offset.
                    .Offset(NumRuns) = OffsetSum / (PStop - PStart + 1)
                    ' since this scan is actually a run, increment the run counter.
                    RunNo += 1
                End If
            Next
        End With

        Exit Sub

MatchError:

        ' provide a message
        MsgBox("Error during computation of Y matching: " & Err.Description, MsgBoxStyle.Exclamation, TheProgram)

    End Sub


    Public Sub PrintConstraints(ByRef rtb As MyControls.MyRichTextBox)
        ' prints the type of constraint depending on the choice the user has selected.
        With rtb
            .AppendRTFCodes("\b Parameter constraints:\b0\par\par")
            ' set the indentation for the report based on the user selected setting.
            rtb.SelectionIndent = gintReportIndent
        End With

        ' Bit 1 of DoConstraints enables the s constraints and bit 2 the M constraints; the two
        ' can be on together.
        If (gfitCurrentFit.DoConstraints And 1) Then
            For j As Short = 0 To gfitCurrentFit.NumSConstraints - 1
                rtb.AppendTextLine("s(" + Format(gfitCurrentFit.SConstraints(j).Linked, "0") _
                   + ") is constrained to be " + Format(gfitCurrentFit.SConstraints(j).Ratio, "") _
                   + " times s(" + Format(gfitCurrentFit.SConstraints(j).LinkedTo, "0") + ")")
            Next
        End If
        If (gfitCurrentFit.DoConstraints And 2) Then
            For j As Short = 0 To gfitCurrentFit.NumMConstraints - 1
                ' A positive ratio is a fixed multiplier. Otherwise M is scaled by the s ratio to
                ' the power 1.5.
                If gfitCurrentFit.MConstraints(j).Ratio > 0 Then
                    rtb.AppendTextLine("M(" + Format(gfitCurrentFit.MConstraints(j).Linked, "0") _
                                  + ") is constrained to be " + Format(gfitCurrentFit.MConstraints(j).Ratio, "") _
                                  + " times M(" + Format(gfitCurrentFit.MConstraints(j).LinkedTo, "0") + ")")
                Else
                    rtb.AppendTextLine("M(" + Format(gfitCurrentFit.MConstraints(j).Linked, "0") _
                                  + ") is constrained to equal M(" + Format(gfitCurrentFit.MConstraints(j).LinkedTo, "0") _
                                  + ") x [s(" + Format(gfitCurrentFit.MConstraints(j).Linked, "0") _
                                  + ")/s(" + Format(gfitCurrentFit.MConstraints(j).LinkedTo, "0") _
                                  + ")]^^3/2 = " + Format(((gfitCurrentFit.Parms(3 * gfitCurrentFit.MConstraints(j).Linked - 2) / gfitCurrentFit.Parms(3 * gfitCurrentFit.MConstraints(j).LinkedTo - 2)) ^ 1.5), "##0.000") _
                                   + " x M(" + Format(gfitCurrentFit.MConstraints(j).LinkedTo, "0") + ")")
                End If
            Next
        End If
        ' Resets the indent so text written after the report is not indented.
        rtb.SelectionIndent = 0
        rtb.AppendTextLine("")

    End Sub

End Module
