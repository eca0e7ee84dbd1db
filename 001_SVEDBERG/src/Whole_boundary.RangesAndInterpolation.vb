' Sets radial fitting ranges for each scan, either from fixed radius bounds or from
' sedimentation-coefficient bounds. It also linearly interpolates tables held on gfitCurrentFit,
' subtracts an interpolated baseline from chart data in place, and draws one despiked scan with
' its range, meniscus and cell-base markers. The three interpolators keep static search positions,
' so calls with non-decreasing x walk forward through the table instead of rescanning it. A call
' with a smaller x, or for residuals a different set, restarts at index 0. AdjustGraphY and
' AdjustGraphYSet rely on InterpolateTIN, and on RIN having been sized by SetupRIN when DoRIN is
' on. The s-based range setters turn s into a radius as meniscus * exp(1e-13 * s * ForceIntegral)
' and roll back every saved end if any per-scan update is canceled.
Option Strict Off
Option Explicit On
Imports MyControls
Imports Gigasoft.ProEssentials

Partial Module Whole_boundary


    ''' <summary>
    ''' Applies the single window FitRMin..FitRMax to every despiked scan and stores the first and
    ''' last point indices in SetEndsLeft and SetEndsRight of the set that SetMap gives for that
    ''' scan. Scans mapped to the same set overwrite each other, so the last such scan decides that
    ''' set's ends.
    ''' </summary>
    Friend Sub SetRangeUniformly()
        Dim i, j, iset As Integer

        With gfitCurrentFit
            ' DespikedPoints has one entry per scan. Here i is the scan column in DespikedX and
            ' iset is the set slot whose ends are written.
            For i = 0 To UBound(.Data.Scans.DespikedPoints)
                iset = .Data.Scans.SetMap(i)
                For j = 0 To .Data.Scans.DespikedPoints(i) - 1
                    ' The left end is the first point at or beyond FitRMin. If no point reaches
                    ' FitRMin, SetEndsLeft keeps the value it held before.
                    If .Data.Scans.DespikedX(j, i) >= .FitRMin Then
                        .Data.Scans.SetEndsLeft(iset) = CShort(j)
                        Exit For
                    End If
                Next j
                ' The right end is searched backward, stopping at the left end, for the last point
                ' at or inside FitRMax. If none qualifies, the previous right end is kept until
                ' the checks below.
                For j = .Data.Scans.DespikedPoints(i) - 1 To .Data.Scans.SetEndsLeft(iset) Step -1
                    If .Data.Scans.DespikedX(j, i) <= .FitRMax Then
                        .Data.Scans.SetEndsRight(iset) = CShort(j)
                        Exit For
                    End If
                Next j
                ' Forces at least two points into the range. For example, left 40 with right 40 or
                ' less becomes right 41.
                If Not (.Data.Scans.SetEndsRight(iset) > .Data.Scans.SetEndsLeft(iset)) Then .Data.Scans.SetEndsRight(iset) = CShort(.Data.Scans.SetEndsLeft(iset) + 1)
                ' The bump above can run past the scan's last point when the left end already sits
                ' on the last index, so the right end is clamped to DespikedPoints - 1. In that
                ' case right ends up equal to left.
                If .Data.Scans.SetEndsRight(iset) > .Data.Scans.DespikedPoints(i) - 1 Then .Data.Scans.SetEndsRight(iset) = CShort(.Data.Scans.DespikedPoints(i) - 1)
            Next i
            ' Marks that one common radius window is in force, which makes GraphRawOneScan draw
            ' FitRMin/FitRMax rather than per-set ends.
            .Data.OneRange = True
        End With
    End Sub
#Region "Interpolation"
    ''' <summary>
    ''' Linearly interpolates TINSave for set iset at xval, using .X(k, iset) for k &lt;
    ''' SetCounts(iset) as abscissas, which must be ascending. Values left of the first point return
    ''' the first TINSave, and values at or beyond the last point return the last one, so nothing is
    ''' extrapolated.
    ''' </summary>
    Public Function InterpolateResidual(ByVal xval As Single, ByVal iset As Int16) As Single
        ' This search cache is shared by every caller and holds the index found last time, its
        ' set, and the x it was found for. It assumes a set's X table does not change between
        ' calls with non-decreasing x.
        Static LastIndex As Integer
        Static LastSet As Integer
        Static LastXval As Single

        Dim i9 As Integer
        Dim iindex As Integer
        Dim r0, r1 As Single

        ' Restart when the set changes or x moves left. Otherwise every index before LastIndex has
        ' X below the old xval, and so below the new one, and can be skipped.
        If (iset <> LastSet) Or (xval < LastXval) Then
            LastIndex = 0
            LastSet = iset
        End If

        With gfitCurrentFit
            ' Finds the first point with X >= xval. If there is none, i9 ends at SetCounts(iset),
            ' which the beyond-last branch handles.
            For i9 = LastIndex To .SetCounts(iset) - 1
                If .X(i9, iset) >= xval Then Exit For
            Next i9

            ' i9 = 0 means xval is at or left of the first abscissa. If X(0) equals xval exactly,
            ' the exact table value is returned.
            If i9 = 0 Then
                InterpolateResidual = .TINSave(0, iset)
            ElseIf xval >= .X(.SetCounts(iset) - 1, iset) Then
                InterpolateResidual = .TINSave(.SetCounts(iset) - 1, iset)
            Else
                iindex = i9 - 1
                r0 = .X(iindex, iset)
                r1 = .X(i9, iset)
                ' Each neighbour is weighted by xval's distance to the other one. For example, X
                ' 1.0 and 1.2 with TINSave 10 and 20 at xval 1.05 gives (20*0.05 + 10*0.15)/0.2 =
                ' 12.5. Here X(i9-1) < xval <= X(i9), whether i9-1 was tested in this call or
                ' skipped via the cache, so r1 - r0 is positive.
                InterpolateResidual = (.TINSave(i9, iset) * (xval - r0) + .TINSave(iindex, iset) * (r1 - xval)) / (r1 - r0)
            End If
        End With

        ' Saving i9, possibly equal to SetCounts, lets the next call with equal or larger x resume
        ' from here.
        LastIndex = i9
        LastXval = xval
    End Function
    ''' <summary>
    ''' Applies the same clamped linear interpolation to the table TIN, whose column 0 holds
    ''' ascending x and column 1 the value, over its first TinPts rows. Only a decrease in xval
    ''' resets the cache, so a caller starting a new series at a lower x gets a fresh search
    ''' automatically.
    ''' </summary>
    Public Function InterpolateTIN(ByVal xval As Single) As Double
        Static LastIndex As Integer
        Static LastXval As Double

        Dim i9 As Integer
        Dim iindex As Integer
        Dim r0, r1 As Double

        If (xval < LastXval) Then LastIndex = 0

        With gfitCurrentFit
            For i9 = LastIndex To .TinPts - 1
                If .TIN(i9, 0) >= xval Then Exit For
            Next i9

            If i9 = 0 Then
                InterpolateTIN = .TIN(0, 1)
            ElseIf xval >= .TIN(.TinPts - 1, 0) Then
                InterpolateTIN = .TIN(.TinPts - 1, 1)
            Else
                iindex = i9 - 1
                r0 = .TIN(iindex, 0)
                r1 = .TIN(i9, 0)
                ' As in InterpolateResidual, r0 < xval <= r1 holds here, so the denominator is
                ' positive.
                InterpolateTIN = (.TIN(i9, 1) * (xval - r0) + .TIN(iindex, 1) * (r1 - xval)) / (r1 - r0)
            End If
        End With

        LastIndex = i9
        LastXval = xval
    End Function
    ''' <summary>
    ''' Interpolates ExtendedTIN exactly as InterpolateTIN does TIN, but takes the row count from
    ''' the first-dimension upper bound of the array, so every row takes part.
    ''' </summary>
    Public Function InterpolateExtendedTIN(ByVal xval As Single) As Double
        Static LastIndex As Integer
        Static LastXval As Double
        Static LastTinPts As Integer
        Dim i9 As Integer
        Dim iindex As Integer
        Dim r0, r1 As Double

        If (xval < LastXval) Then LastIndex = 0

        With gfitCurrentFit
            ' This is recomputed on each call, so a resized ExtendedTIN is picked up and the
            ' Static keeps nothing between calls. The forward-search cache still assumes the rows
            ' do not change while xval keeps rising.
            LastTinPts = UBound(.ExtendedTIN) + 1
            For i9 = LastIndex To LastTinPts - 1
                If .ExtendedTIN(i9, 0) >= xval Then Exit For
            Next i9

            If i9 = 0 Then
                InterpolateExtendedTIN = .ExtendedTIN(0, 1)
            ElseIf xval >= .ExtendedTIN(LastTinPts - 1, 0) Then
                InterpolateExtendedTIN = .ExtendedTIN(LastTinPts - 1, 1)
            Else
                iindex = i9 - 1
                r0 = .ExtendedTIN(iindex, 0)
                r1 = .ExtendedTIN(i9, 0)
                InterpolateExtendedTIN = (.ExtendedTIN(i9, 1) * (xval - r0) + .ExtendedTIN(iindex, 1) * (r1 - xval)) / (r1 - r0)
            End If
        End With

        LastIndex = i9
        LastXval = xval
    End Function
#End Region
    ''' <summary>
    ''' Allocates one RIN entry per set, zeroed by ReDim, only when DoRIN is on. AdjustGraphY and
    ''' AdjustGraphYSet read RIN only under the same flag.
    ''' </summary>
    Friend Sub SetupRIN()
        With gfitCurrentFit
            If .DoRIN Then ReDim .RIN(.NSets - 1)
        End With
    End Sub
    ''' <summary>
    ''' Subtracts, in place, InterpolateTIN at each plotted x plus the set's RIN offset (zero
    ''' without DoRIN) from the chart's Y data for all sets. Calling it twice subtracts twice. Graph
    ''' types outside 0-3 are left unchanged.
    ''' </summary>
    Friend Sub AdjustGraphY(ByVal graphtype As Int16, ByVal pesgo As MyPesgo)
        Dim i, j, jsave, jp1save As Integer
        Dim rinval, ttval As Single

        With gfitCurrentFit
            Select Case graphtype
                ' Types 1 and 3 hold two subsets per set, 2i and 2i+1. Both are shifted point by
                ' point by the value computed at the x of subset 2i.
                Case 1, 3
                    For i = 0 To .NSets - 1
                        j = (2 * i)
                        jp1save = j + 1
                        If .DoRIN Then
                            rinval = .RIN(i)
                        Else
                            rinval = 0
                        End If
                        For jsave = 0 To .SetCounts(i) - 1
                            ' Within one subset x rises, so InterpolateTIN walks forward. Moving
                            ' on to the next subset usually lowers x, which resets its cache. The
                            ' Double result is narrowed to Single.
                            ttval = InterpolateTIN(CType(pesgo.PeData, Gigasoft.ProEssentials.DataItems).X(j, jsave)) + rinval
                            CType(pesgo.PeData, Gigasoft.ProEssentials.DataItems).Y.Item(j, jsave) -= ttval
                            CType(pesgo.PeData, Gigasoft.ProEssentials.DataItems).Y.Item(jp1save, jsave) -= ttval
                        Next jsave
                    Next i
                ' Types 0 and 2 hold one subset per set, subset i.
                Case 0, 2

                    For i = 0 To .NSets - 1
                        If .DoRIN Then
                            rinval = .RIN(i)
                        Else
                            rinval = 0
                        End If
                        For jsave = 0 To .SetCounts(i) - 1
                            ttval = InterpolateTIN(CType(pesgo.PeData, Gigasoft.ProEssentials.DataItems).X(i, jsave)) + rinval
                            CType(pesgo.PeData, Gigasoft.ProEssentials.DataItems).Y.Item(i, jsave) -= ttval
                        Next jsave
                    Next i
 

            End Select
        End With
    End Sub

    ''' <summary>
    ''' Single-set version of AdjustGraphY for a chart holding only set iset. Subset 0 is always
    ''' shifted, subset 1 too for types 1 and 3, and subset NumSpecies + 1 for type 8. Each is
    ''' shifted by InterpolateTIN at subset 0's x plus RIN(iset).
    ''' </summary>
    Friend Sub AdjustGraphYSet(ByVal graphtype As Int16, ByVal iset As Int16, ByVal pesgo As MyPesgo)
        Dim i As Integer
        Dim rinval, ttval As Single

        With gfitCurrentFit
            Select Case graphtype
                Case 1, 3
                    If .DoRIN Then
                        rinval = .RIN(iset)
                    Else
                        rinval = 0
                    End If
                    For i = 0 To .SetCounts(iset) - 1
                        ttval = InterpolateTIN(CType(pesgo.PeData, Gigasoft.ProEssentials.DataItems).X(0, i)) + rinval
                        CType(pesgo.PeData, Gigasoft.ProEssentials.DataItems).Y.Item(0, i) -= ttval
                        CType(pesgo.PeData, Gigasoft.ProEssentials.DataItems).Y.Item(1, i) -= ttval
                    Next i
                Case 0, 2

                    If .DoRIN Then
                        rinval = .RIN(iset)
                    Else
                        rinval = 0
                    End If
                    For i = 0 To .SetCounts(iset) - 1
                        ttval = InterpolateTIN(CType(pesgo.PeData, Gigasoft.ProEssentials.DataItems).X(0, i)) + rinval
                        CType(pesgo.PeData, Gigasoft.ProEssentials.DataItems).Y.Item(0, i) -= ttval
                    Next i
                ' Type 8 shifts subset NumSpecies + 1 together with subset 0, using the same
                ' per-point value.
                Case 8
                    If .DoRIN Then
                        rinval = .RIN(iset)
                    Else
                        rinval = 0
                    End If
                    For i = 0 To .SetCounts(iset) - 1
                        ttval = InterpolateTIN(CType(pesgo.PeData, Gigasoft.ProEssentials.DataItems).X(0, i)) + rinval
                        CType(pesgo.PeData, Gigasoft.ProEssentials.DataItems).Y.Item(0, i) -= ttval
                        CType(pesgo.PeData, Gigasoft.ProEssentials.DataItems).Y.Item(gfitCurrentFit.NumSpecies + 1, i) -= ttval
                    Next i
 

            End Select
        End With
    End Sub

    'Used to graph a single scan from the raw data
    Friend Sub GraphRawOneScan(ByVal Index As Short, ByVal Corrected As Boolean, ByVal ConvertToS As Boolean, ByRef Pesgo1 As MyPesgo)
        Dim i, j As Integer
        Dim fs, low, high As Single
        Dim Npoints, FirstPoint, LastPoint As Integer
        Dim xvalues(), yvalues() As Single
     
        ' Any failure below jumps to Err_SingleGraph, which only reports it, leaving the chart as
        ' far as it had been set up.
        On Error GoTo Err_SingleGraph
        ' A corrected display needs a set meniscus. In that case the set map is rebuilt only for
        ' DeltaC data, then the inverse map is rebuilt, and Y matching and the fringe-shift check
        ' run when enabled. Otherwise only the set map is rebuilt.
        If Corrected And gscnCurrentScans.MeniscusSet Then
            If gfitCurrentFit.Data.DeltaC Then gfitCurrentFit.Data.MakeSetMap(False)
            MakeSetInverse()
            If gfitCurrentFit.Data.Scans.DoMatch <> 0 Then MatchY()
            If gfitCurrentFit.Data.Scans.FringeShiftOn Then CheckFringeShift()
        Else : gfitCurrentFit.Data.MakeSetMap(False)
                              
        End If
        
      
        'form the display,default settings 
       
        Graphing.SetGraphDefaults(Pesgo1)

        'Set labels 
        With Pesgo1
            If gscnCurrentScans.Interference Then
                CType(.PeString, Gigasoft.ProEssentials.BaseGraphTextItems).YAxisLabel = "Fringes"
            ElseIf gscnCurrentScans.Fluorescence Then
                CType(.PeString, Gigasoft.ProEssentials.BaseGraphTextItems).YAxisLabel = "Fluorescence Intensity"
            Else
                CType(.PeString, Gigasoft.ProEssentials.BaseGraphTextItems).YAxisLabel = "Absorbance"
            End If

        End With
        If ConvertToS Then
            If gfitCurrentFit.Data.IsS20w Then
                CType(Pesgo1.PeString, Gigasoft.ProEssentials.BaseGraphTextItems).XAxisLabel = "s*(20,w) [Svedbergs]"
            Else
                CType(Pesgo1.PeString, Gigasoft.ProEssentials.BaseGraphTextItems).XAxisLabel = "s* [Svedbergs]"
            End If
           
        Else
            CType(Pesgo1.PeString, Gigasoft.ProEssentials.BaseGraphTextItems).XAxisLabel = "Radius (cm)"
        End If

        ' Despiking must have run before DespikedPoints, DespikedX and DespikedY are read below.
        If gscnCurrentScans.DidDespike = False Then gscnCurrentScans.Despike()
        

        With Pesgo1
            CType(.PeData, Gigasoft.ProEssentials.DataItems).Subsets = 1
            Npoints = gscnCurrentScans.DespikedPoints(Index)
            LastPoint = Npoints - 1
            ' For an s axis, points up to meniscus + 0.001 are skipped so that ln(r / meniscus) is
            ' positive. The search stops at the next-to-last point. If none qualifies, the loop
            ' variable ends at the last index and only that point is drawn.
            If (ConvertToS) Then
                low = gscnCurrentScans.Meniscus + 0.001
                Dim tempspoint As Int32
                For tempspoint = 0 To gscnCurrentScans.DespikedPoints(Index) - 2
                    If gscnCurrentScans.DespikedX(tempspoint, Index) >= low Then Exit For
                Next tempspoint
                FirstPoint = tempspoint
                Npoints = LastPoint - FirstPoint + 1

            Else
                FirstPoint = 0
                LastPoint = Npoints - 1
            End If
            CType(.PeData, Gigasoft.ProEssentials.DataItems).Points = Npoints
            ReDim xvalues(Npoints - 1), yvalues(Npoints - 1)

            j = 0
            For i = FirstPoint To LastPoint
                If (ConvertToS) Then
                    ' s = ln(r / meniscus) * SRatio * 9.999999827968E+12 / ForceIntegral of the
                    ' scan's set. The same expression converts the annotation lines below, so
                    ' markers and data share the axis.
                    xvalues(j) = CSng(Math.Log(gscnCurrentScans.DespikedX(i, Index) / gscnCurrentScans.Meniscus) * gfitCurrentFit.Data.SRatio * 9.999999827968E+12 / gscnCurrentScans.ForceIntegral(gscnCurrentScans.SetMap(Index)))
                Else
                    xvalues(j) = gscnCurrentScans.DespikedX(i, Index)
                End If

                yvalues(j) = gscnCurrentScans.DespikedY(i, Index)
                j = j + 1
            Next i
            CType(Pesgo1.PeString, Gigasoft.ProEssentials.TextItems).SubsetLabels(0) = gscnCurrentScans.ScanList(gscnCurrentScans.SetMap(Index))

            CType(Pesgo1.PeString, Gigasoft.ProEssentials.TextItems).MainTitle = CType(Pesgo1.PeString, Gigasoft.ProEssentials.TextItems).SubsetLabels(0)

            CType(Pesgo1.PePlot, Gigasoft.ProEssentials.PlotItems).SubsetColors(0) = ColorTranslator.FromOle(Graphing.DefaultScrColors(0))
            CType(Pesgo1.PePlot, Gigasoft.ProEssentials.PlotItems).SubsetLineTypes(0) = Gigasoft.ProEssentials.Enums.LineType.ThinSolid
            CType(Pesgo1.PePlot, Gigasoft.ProEssentials.PlotItems).SubsetPointTypes.Item(0) = CType(Graphing.DefaultPointTypes(0), Gigasoft.ProEssentials.Enums.PointType)
            If Corrected Then
                ' For corrected data, the set's fringe shift plus offset is subtracted from every
                ' drawn point.
                fs = gscnCurrentScans.FringeShift(gscnCurrentScans.SetMap(Index)) + gscnCurrentScans.Offset(gscnCurrentScans.SetMap(Index))


                For i = 0 To Npoints - 1
                    yvalues(i) -= fs
                Next i

            End If
            CType(Pesgo1.PeUserInterface.Menu, Gigasoft.ProEssentials.MenuUIItems).ShowLegend = Gigasoft.ProEssentials.Enums.MenuControl.Show
            ' The range markers use the common window when OneRange is set, and otherwise the
            ' radii at this scan's set ends.
            If gfitCurrentFit.Data.OneRange Then
                low = gfitCurrentFit.FitRMin
                high = gfitCurrentFit.FitRMax
            Else
                low = gscnCurrentScans.DespikedX(gscnCurrentScans.SetEndsLeft(gscnCurrentScans.SetMap(Index)), Index)
                high = gscnCurrentScans.DespikedX(gscnCurrentScans.SetEndsRight(gscnCurrentScans.SetMap(Index)), Index)
            End If
            ' Annotations 0 and 1 are the right and left range limits, 2 is the meniscus and 3 is
            ' the cell base. Only 0 and 1 are enabled as hot spots.
            Pesgo1.PeAnnotation.Line.XAxis(0) = high
            Pesgo1.PeAnnotation.Line.XAxisColor(0) = ColorTranslator.FromOle(QBColor(10))
            Pesgo1.PeAnnotation.Line.XAxisType(0) = Gigasoft.ProEssentials.Enums.LineAnnotationType.ThinSolid
            Pesgo1.PeAnnotation.Line.XAxis(1) = low
            Pesgo1.PeAnnotation.Line.XAxisColor(1) = ColorTranslator.FromOle(QBColor(10))
            Pesgo1.PeAnnotation.Line.XAxisType(1) = CType(9, Gigasoft.ProEssentials.Enums.LineAnnotationType)

            Pesgo1.PeAnnotation.Line.XAxis(2) = gscnCurrentScans.Meniscus
            Pesgo1.PeAnnotation.Line.XAxisColor(2) = ColorTranslator.FromOle(QBColor(12))
            Pesgo1.PeAnnotation.Line.XAxisType(2) = CType(10, Gigasoft.ProEssentials.Enums.LineAnnotationType)
            Pesgo1.PeAnnotation.Line.XAxis(3) = gscnCurrentScans.CellBase
            Pesgo1.PeAnnotation.Line.XAxisColor(3) = System.Drawing.Color.Blue
            Pesgo1.PeAnnotation.Line.XAxisType(3) = CType(10, Gigasoft.ProEssentials.Enums.LineAnnotationType)
            CType(Pesgo1.PeAnnotation, Gigasoft.ProEssentials.AnnotationItems).Show = True
            CType(Pesgo1.PeUserInterface.HotSpot, Gigasoft.ProEssentials.BaseGraphHotSpotUIItems).XAxisLineAnnotation = True
            CType(Pesgo1.PeUserInterface.HotSpot, Gigasoft.ProEssentials.BaseGraphHotSpotUIItems).XAxisLineAnnotations(0) = True
            CType(Pesgo1.PeUserInterface.HotSpot, Gigasoft.ProEssentials.BaseGraphHotSpotUIItems).XAxisLineAnnotations(1) = True
            CType(Pesgo1.PeUserInterface.HotSpot, Gigasoft.ProEssentials.BaseGraphHotSpotUIItems).XAxisLineAnnotations(2) = False
            CType(Pesgo1.PeUserInterface.HotSpot, Gigasoft.ProEssentials.BaseGraphHotSpotUIItems).XAxisLineAnnotations(3) = False
            ' The markers were set as radii. All four are converted to s with the data's formula
            ' so they line up with the plotted points.
            If ConvertToS Then
                Pesgo1.PeAnnotation.Line.XAxis(0) = Math.Log(Pesgo1.PeAnnotation.Line.XAxis(0) / gscnCurrentScans.Meniscus) * gfitCurrentFit.Data.SRatio * 9.999999827968E+12 / gscnCurrentScans.ForceIntegral(gscnCurrentScans.SetMap(Index))
                Pesgo1.PeAnnotation.Line.XAxis(1) = Math.Log(Pesgo1.PeAnnotation.Line.XAxis(1) / gscnCurrentScans.Meniscus) * gfitCurrentFit.Data.SRatio * 9.999999827968E+12 / gscnCurrentScans.ForceIntegral(gscnCurrentScans.SetMap(Index))
                Pesgo1.PeAnnotation.Line.XAxis(2) = Math.Log(Pesgo1.PeAnnotation.Line.XAxis(2) / gscnCurrentScans.Meniscus) * gfitCurrentFit.Data.SRatio * 9.999999827968E+12 / gscnCurrentScans.ForceIntegral(gscnCurrentScans.SetMap(Index))
                Pesgo1.PeAnnotation.Line.XAxis(3) = Math.Log(Pesgo1.PeAnnotation.Line.XAxis(3) / gscnCurrentScans.Meniscus) * gfitCurrentFit.Data.SRatio * 9.999999827968E+12 / gscnCurrentScans.ForceIntegral(gscnCurrentScans.SetMap(Index))

            End If
            ' Match markers 4 and 5 take MatchLeft and MatchRight in radius mode. In s mode, the
            ' radius values already in those slots are converted, but only when slot 4 lies beyond
            ' the meniscus so the log is positive.
            If gscnCurrentScans.DoMatch <> 0 Then
                If ConvertToS Then
                    If Pesgo1.PeAnnotation.Line.XAxis(4) > gscnCurrentScans.Meniscus And Pesgo1.PeAnnotation.Line.XAxis(4) > gscnCurrentScans.Meniscus Then
                        Pesgo1.PeAnnotation.Line.XAxis(4) = Math.Log(Pesgo1.PeAnnotation.Line.XAxis(4) / gscnCurrentScans.Meniscus) * gfitCurrentFit.Data.SRatio * 9.999999827968E+12 / gscnCurrentScans.ForceIntegral(gscnCurrentScans.SetMap(Index))
                        Pesgo1.PeAnnotation.Line.XAxis(5) = Math.Log(Pesgo1.PeAnnotation.Line.XAxis(5) / gscnCurrentScans.Meniscus) * gfitCurrentFit.Data.SRatio * 9.999999827968E+12 / gscnCurrentScans.ForceIntegral(gscnCurrentScans.SetMap(Index))
                        Pesgo1.PeAnnotation.Line.XAxisColor(4) = ColorTranslator.FromOle(QBColor(7))
                        Pesgo1.PeAnnotation.Line.XAxisType(4) = Gigasoft.ProEssentials.Enums.LineAnnotationType.ThinSolid
                        Pesgo1.PeAnnotation.Line.XAxisColor(5) = ColorTranslator.FromOle(QBColor(7))
                        Pesgo1.PeAnnotation.Line.XAxisType(5) = Gigasoft.ProEssentials.Enums.LineAnnotationType.ThinSolid
                        CType(Pesgo1.PeUserInterface.HotSpot, Gigasoft.ProEssentials.BaseGraphHotSpotUIItems).XAxisLineAnnotations(4) = False
                        CType(Pesgo1.PeUserInterface.HotSpot, Gigasoft.ProEssentials.BaseGraphHotSpotUIItems).XAxisLineAnnotations(5) = False
                    End If
                Else
                    Pesgo1.PeAnnotation.Line.XAxis(4) = gscnCurrentScans.MatchLeft
                    Pesgo1.PeAnnotation.Line.XAxisColor(4) = ColorTranslator.FromOle(QBColor(7))
                    Pesgo1.PeAnnotation.Line.XAxisType(4) = Gigasoft.ProEssentials.Enums.LineAnnotationType.ThinSolid
                    Pesgo1.PeAnnotation.Line.XAxis(5) = gscnCurrentScans.MatchRight
                    Pesgo1.PeAnnotation.Line.XAxisColor(5) = ColorTranslator.FromOle(QBColor(7))
                    Pesgo1.PeAnnotation.Line.XAxisType(5) = Gigasoft.ProEssentials.Enums.LineAnnotationType.ThinSolid
                    CType(Pesgo1.PeUserInterface.HotSpot, Gigasoft.ProEssentials.BaseGraphHotSpotUIItems).XAxisLineAnnotations(4) = False
                    CType(Pesgo1.PeUserInterface.HotSpot, Gigasoft.ProEssentials.BaseGraphHotSpotUIItems).XAxisLineAnnotations(5) = False
                End If
            End If
            ' The x and y arrays, Npoints values each, reach the chart through Api.PEvset on its
            ' handle. Reinitialize then rebuilds from them before the axes are autoscaled.
            Api.PEvset(CType(Pesgo1.PeSpecial, Gigasoft.ProEssentials.SpecialItems).HObject, 2135, xvalues, Npoints)
            Api.PEvset(CType(Pesgo1.PeSpecial, Gigasoft.ProEssentials.SpecialItems).HObject, 2140, yvalues, Npoints)
            CType(Pesgo1.PeFunction, Gigasoft.ProEssentials.FunctionItems).Reinitialize()
            Graphing.AutoscaleAxes(Pesgo1)
            CType(.PeUserInterface.Menu, Gigasoft.ProEssentials.BaseGraphMenuUIItems).AnnotationControl = True
            CType(.PeFunction, Gigasoft.ProEssentials.FunctionItems).ReinitializeResetImage()
            .Refresh()
        End With


        ReDim xvalues(0), yvalues(0)
        Exit Sub

Err_SingleGraph:
        MsgBox("Error during graph raw data 1 scan: " & Err.Description, MsgBoxStyle.Exclamation, TheProgram)

    End Sub

    ''' <summary>
    ''' Sets each scan's right data limit to the radius reached at sedimentation coefficient SMax, r
    ''' = meniscus * exp(1e-13 * SMax * ForceIntegral), capped at FitRMax. For example, meniscus 6.0
    ''' cm with 1e-13 * SMax * ForceIntegral = 0.1 gives r = 6.0 * e^0.1 ≈ 6.63 cm. If SetDataRight
    ''' reports a cancel, every right end is restored and the remaining scans are skipped.
    ''' </summary>
    Friend Sub SetUpperDataRangeByS(ByVal SMax As Single, ByRef WasCanceled As Boolean)
        Dim i, j As Integer
        Dim oldlim() As Short
        Dim rlimit As Single

        ' The MaxScans right ends are copied before any change, so a cancel also undoes updates
        ' already made for earlier scans.
        ReDim oldlim(gscnCurrentScans.MaxScans - 1)
        System.Array.Copy(gscnCurrentScans.SetEndsRight, oldlim, gscnCurrentScans.MaxScans)
        ' Scans are the second dimension of DespikedX. ForceIntegral is indexed by the scan's set
        ' through SetMap.
        For i = 0 To UBound(gscnCurrentScans.DespikedX, 2)
            rlimit = gscnCurrentScans.Meniscus * Math.Exp(1.0E-13 * SMax * gscnCurrentScans.ForceIntegral(gscnCurrentScans.SetMap(i)))

            If rlimit > gfitCurrentFit.FitRMax Then rlimit = gfitCurrentFit.FitRMax

            ' With buildup limiting on and exceeded, the s-derived limit is replaced outright by
            ' the radius of the outermost point inside FitRMax whose Y does not exceed
            ' BuildupLimit. Point 0 is never checked, and if no point qualifies the s-derived
            ' limit stands.
            If gfitCurrentFit.Data.LimitBuildup And gfitCurrentFit.Data.BuildupExceeded Then
                For j = gfitCurrentFit.Data.Scans.DespikedPoints(i) - 1 To 1 Step -1
                    If gfitCurrentFit.Data.Scans.DespikedX(j, i) <= gfitCurrentFit.FitRMax Then
                        If gfitCurrentFit.Data.Scans.DespikedY(j, i) <= gfitCurrentFit.Data.BuildupLimit Then
                            rlimit = gfitCurrentFit.Data.Scans.DespikedX(j, i)
                            Exit For
                        End If
                    End If
                Next j
            End If

            ' WasCanceled is ByRef, so SetDataRight's answer reaches both this check and the
            ' caller.
            gscnCurrentScans.SetDataRight(rlimit, CShort(i), WasCanceled)
            If WasCanceled Then
                System.Array.Copy(oldlim, gscnCurrentScans.SetEndsRight, gscnCurrentScans.MaxScans)
                Exit Sub
            End If
        Next i

    End Sub

    ''' <summary>
    ''' Mirrors SetUpperDataRangeByS for the left limit using SMin. The radius is raised to at least
    ''' meniscus + MeniscusWidth, and a cancel restores all saved left ends.
    ''' </summary>
    Friend Sub SetLowerDataRangeByS(ByVal SMin As Single, ByRef WasCanceled As Boolean)
        Dim i As Integer
        Dim oldlim() As Short
        Dim rlimit As Single

        ReDim oldlim(gscnCurrentScans.MaxScans - 1)
        System.Array.Copy(gscnCurrentScans.SetEndsLeft, oldlim, gscnCurrentScans.MaxScans)
        For i = 0 To UBound(gscnCurrentScans.DespikedX, 2)
            rlimit = gscnCurrentScans.Meniscus * Math.Exp(1.0E-13 * SMin * gscnCurrentScans.ForceIntegral(gscnCurrentScans.SetMap(i)))
            ' For example, SMin 0 gives rlimit = meniscus, which is then raised to meniscus +
            ' MeniscusWidth, so the range never starts inside that band.
            If rlimit < gscnCurrentScans.Meniscus + gscnCurrentScans.MeniscusWidth Then rlimit = gscnCurrentScans.Meniscus + gscnCurrentScans.MeniscusWidth
            gscnCurrentScans.SetDataLeft(rlimit, CShort(i), WasCanceled)
            If WasCanceled Then
                System.Array.Copy(oldlim, gscnCurrentScans.SetEndsLeft, gscnCurrentScans.MaxScans)
                Exit Sub
            End If

        Next i

    End Sub
End Module
