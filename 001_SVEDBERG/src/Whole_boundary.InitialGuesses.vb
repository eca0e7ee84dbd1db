' Plots one data set against its fitted curve, works out starting parameter guesses for a fit, and
' provides peak and match-window helpers, all working on the shared gfitCurrentFit and
' gscnCurrentScans objects. CalcInitialGuesses calls EstimatedS (which uses MiddleScan to pick a
' reference scan) and EstimatedC (which calls EstimatedS again), then writes the results into
' fixed slots of Parms. FindPeakBoundaries, IntegratePeaks and ComputePeakFractions form a chain:
' the boundary indices feed the integration, and its areas feed the fractions. RestoreParmsFixup3
' grows and shifts the parameter arrays, then rebuilds the mapping between parameter slots and
' fitted indices.
Option Strict Off
Option Explicit On
Imports Gigasoft.ProEssentials
Imports Gigasoft.ProEssentials.Enums
Imports MyControls
Partial Module Whole_boundary
    ''' <summary>
    ''' Packs every subset into flat tx/ty arrays, with subset k at indices k*npnts to
    ''' k*npnts+npnts-1. Subset 0 is the shifted data, subset 1 is the fit from CalcSignal at the
    ''' same x values, and an optional subset 2 holds extra data. Any runtime error jumps to the
    ''' message box at the end.
    ''' </summary>
    Friend Sub GraphExtendedOverlaySet(ByRef iset As Int32, ByRef DirFlag As Short, ByRef Pesgo1 As MyPesgo)
        On Error GoTo GraphYSetErr
        Dim i, nsets, ipnt, npnts, indexsh As Int32
        Dim tx(), ty() As Single
        Dim ff As WBFit = gfitCurrentFit
        ' Turning ShowExtraData off when there is no ExtraData array keeps the later UBound calls
        ' from failing; the change stays on the shared fit's options.
        If ff.GraphOptions.ShowExtraData And ff.GraphOptions.ExtraData Is Nothing Then ff.GraphOptions.ShowExtraData = False

        'set up some overall things
        Graphing.SetGraphDefaults(Pesgo1)

        'dresser up x axis
        Pesgo1.PeString.XAxisLabel = ff.TheXLabel

        'set single plotting method
        Pesgo1.PePlot.Method = Enums.SGraphPlottingMethod.Point

        'set number of subsets to 2 (or 3)
        npnts = ff.Data.Scans.DespikedPoints(iset)
        If ff.GraphOptions.ShowExtraData Then
            ' Every subset shares one point count, so npnts is widened to fit the extra data: 200
            ' despiked points and 300 extra rows give npnts = 300.
            If UBound(ff.GraphOptions.ExtraData) + 1 > npnts Then npnts = UBound(ff.GraphOptions.ExtraData) + 1
        End If
        nsets = 2
        If ff.GraphOptions.ShowExtraData Then nsets += 1
        ' One block of npnts per subset, e.g. npnts 300 and nsets 3 give 900 entries.
        ReDim tx(npnts * nsets - 1)
        ReDim ty(npnts * nsets - 1)
        Pesgo1.PeData.Subsets = nsets
        Pesgo1.PeData.Points = npnts

        'put in the subset labels
        Pesgo1.PeString.MainTitle = ff.TheFitLabel
        Pesgo1.PePlot.Methods(0) = Enums.SGraphPlottingMethods.Point
        Pesgo1.PePlot.Methods(1) = Enums.SGraphPlottingMethods.Line

        Pesgo1.PeString.SubsetLabels(0) = ff.SetLabels(iset)
        Pesgo1.PeString.SubsetLabels(1) = ff.SetLabels(iset) & " (fit)"
        Pesgo1.PePlot.SubsetLineTypes(1) = CType(9, Enums.LineType)

        If ff.GraphOptions.ColorsVaried Then
            Pesgo1.PePlot.SubsetColors(0) = Drawing.ColorTranslator.FromOle(Graphing.DefaultScrColors(1))
            Pesgo1.PePlot.SubsetColors(1) = Drawing.ColorTranslator.FromOle(Graphing.DefaultScrColors(4))
        Else
            Pesgo1.PePlot.SubsetColors(0) = Drawing.Color.Black
            Pesgo1.PePlot.SubsetColors(1) = Drawing.Color.Black
        End If
        ' indexsh keeps the real despiked count, because npnts may have been widened past it.
        indexsh = ff.Data.Scans.DespikedPoints(iset)

        ' The value subtracted from the data is this set's fringe shift, found through SetMap,
        ' plus its Offset when matching is on.
        Dim adjustedFS As Single = ff.Data.Scans.FringeShift(ff.Data.Scans.SetMap(iset))
        If ff.Data.Scans.DoMatch Then adjustedFS += ff.Data.Scans.Offset(ff.Data.Scans.SetMap(iset))

        Dim interpOffset As Single
        ' With DeltaC the reference set's shift and offset are removed, so the data are plotted
        ' relative to the reference; otherwise RIN is added only when both DoRIN and ShowExtraData
        ' hold.
        If ff.Data.DeltaC Then
            adjustedFS -= ff.Data.Scans.FringeShift(ff.Data.Scans.SetMap(ff.Data.ReferenceMap(iset)))
            If ff.Data.Scans.DoMatch Then adjustedFS -= ff.Data.Scans.Offset(ff.Data.Scans.SetMap(ff.Data.ReferenceMap(iset)))
        ElseIf ff.DoRIN And ff.GraphOptions.ShowExtraData Then
            adjustedFS += ff.RIN(iset)
        End If

        For i = 0 To indexsh - 1
            tx(i) = ff.Data.Scans.DespikedX(i, iset) * ff.XScaleFactor
            tx(i + npnts) = tx(i)
            ' The fit is evaluated at the unscaled x, and only its result is scaled by
            ' YScaleFactor.
            ty(i + npnts) = ff.CalcSignal(ff.Data.Scans.DespikedX(i, iset), iset) * ff.YScaleFactor
            ty(i) = (ff.Data.Scans.DespikedY(i, iset) - adjustedFS) * ff.YScaleFactor
            If ff.Data.DeltaC Then 'Deal with weird offsets
                ' InterpolateData fills interpOffset for the reference set at tx(i), and that
                ' value is then subtracted after scaling.
                ff.Data.Scans.InterpolateData(tx(i), ff.Data.ReferenceMap(iset), interpOffset)
                ty(i) -= interpOffset * ff.YScaleFactor
            End If
            ' The TIN term is added to the fit when extra data are shown and otherwise subtracted
            ' from the data, so the gap between data and fit is the same either way.
            If ff.DoTIN Then
                Dim interpolatedTIN As Single = InterpolateExtendedTIN(ff.Data.Scans.DespikedX(i, iset))
                If ff.GraphOptions.ShowExtraData Then
                    ty(i + npnts) += interpolatedTIN
                Else
                    ty(i) -= interpolatedTIN
                End If
            End If
        Next
        ' Slots past the real points in both subsets are filled with -3.4E+38, so each block still
        ' holds npnts entries.
        If indexsh < npnts Then
            For i = indexsh To npnts - 1
                tx(i + npnts) = -3.4E+38
                tx(i) = -3.4E+38
                ty(i + npnts) = -3.4E+38
                ty(i) = -3.4E+38
            Next
        End If

        'okay, legend and data options
        Pesgo1.PeLegend.SubsetsToLegend(1) = 1
        Pesgo1.PeLegend.SubsetsToLegend(0) = 0
        Pesgo1.PeLegend.Show = True
        ' Point type and size use different comparisons: 999 points get type 2 and size 1, 1000
        ' get type 0 and size 1, and 1001 get type 0 and size 0.
        If npnts < 1000 Then
            Pesgo1.PePlot.SubsetPointTypes(0) = CType(2, Enums.PointType)
        Else
            Pesgo1.PePlot.SubsetPointTypes(0) = CType(0, Enums.PointType)
        End If
        If npnts > 1000 Then
            Pesgo1.PePlot.PointSize = CType(0, Enums.PointSize)
        Else
            Pesgo1.PePlot.PointSize = CType(1, Enums.PointSize)
        End If
        Pesgo1.PePlot.SubsetLineTypes(0) = CType(9, Enums.LineType)

        'build the data, fill in values
        Pesgo1.PeString.YAxisLabel = ff.TheYLabel
        If DirFlag And (Len(ff.Data.Scans.DataFromDirectory)) Then Pesgo1.PeString.SubTitle = "Data from: " & ff.Data.Scans.DataFromDirectory

        If ff.GraphOptions.ShowExtraData Then
            Dim iofs As Int32
            ' nsets is reset to 2 here so it serves as the index of the third subset, and iofs =
            ' 2*npnts is where that subset's block starts.
            nsets = 2
            iofs = nsets * npnts
            Pesgo1.PeString.SubsetLabels(nsets) = ff.GraphOptions.ExtraLabel
            Pesgo1.PePlot.Methods(nsets) = Enums.SGraphPlottingMethods.Line
            Pesgo1.PePlot.SubsetLineTypes(nsets) = Enums.LineType.ThinSolid
            Pesgo1.PePlot.SubsetColors(nsets) = Drawing.Color.Black
            For ipnt = 0 To UBound(ff.GraphOptions.ExtraData)
                tx(iofs + ipnt) = ff.GraphOptions.ExtraData(ipnt, 0)
                ty(iofs + ipnt) = ff.GraphOptions.ExtraData(ipnt, 1)
            Next
            ' The extra subset is padded the same way when it has fewer rows than npnts.
            If UBound(ff.GraphOptions.ExtraData) < npnts - 1 Then
                For i = UBound(ff.GraphOptions.ExtraData) + 1 To npnts - 1
                    tx(iofs + i) = -3.4E+38
                    ty(iofs + i) = -3.4E+38
                Next
            End If
            Pesgo1.PeLegend.SubsetsToLegend(nsets) = nsets
        End If
        ' The whole x and y arrays are handed to the chart in one call each, with the element
        ' count taken from UBound + 1.
        Api.PEvset(Pesgo1.PeSpecial.HObject, 2135, tx, UBound(tx) + 1)
        Api.PEvset(Pesgo1.PeSpecial.HObject, 2140, ty, UBound(ty) + 1)

        'add range drawn to annotate axis
        Pesgo1.PeAnnotation.Line.XAxis(0) = ff.FitRMin
        Pesgo1.PeAnnotation.Line.XAxisColor(0) = Drawing.ColorTranslator.FromOle(QBColor(10))
        Pesgo1.PeAnnotation.Line.XAxis(1) = ff.FitRMax
        Pesgo1.PeAnnotation.Line.XAxisColor(1) = Drawing.ColorTranslator.FromOle(QBColor(10))
        Pesgo1.PeAnnotation.Show = True
        Pesgo1.PeUserInterface.Menu.AnnotationControl = True

        'for RINs, allow suppression of legend 
        If ff.GraphOptions.SuppressLegend Then
            Pesgo1.PeLegend.Show = False
        Else
            Pesgo1.PeLegend.Show = True
        End If

        ' The chart is reinitialized before autoscaling so the axes see the new data, then the
        ' image is reset and redrawn.
        Pesgo1.PeFunction.Reinitialize()
        Graphing.AutoscaleAxes(Pesgo1)
        Pesgo1.PeFunction.ReinitializeResetImage()
        Pesgo1.Refresh()
        ff = Nothing
        Exit Sub

' After an error the message box is shown and the chart is left as far as it was built.
GraphYSetErr:
        MsgBox("Error during GraphYSet routine: " & Err.Description, MsgBoxStyle.Exclamation, TheProgram)
    End Sub
    ''' <summary>
    ''' Makes room for one more parameter at slot 19 by moving slots 19 and 20 up one, then
    ''' renumbers the fitted parameters.
    ''' </summary>
    Friend Sub RestoreParmsFixup3()
        'Upgraded for delta c                                            9/24/04
        Dim i, nfitted As Int32
        With gfitCurrentFit
            ' ReDim Preserve grows the three arrays to TrueMaxParms and keeps their existing
            ' values.
            If UBound(.Parms) < TrueMaxParms - 1 Then
                ReDim Preserve .Parms(TrueMaxParms - 1)
                ReDim Preserve .ParmsFitted(TrueMaxParms - 1)
                ReDim Preserve .ParmsMap(TrueMaxParms - 1)
            End If
            .MaxParms = TrueMaxParms
            '        Add the RIN after mNb into the first value after mNb stays same
            .Parms(21) = .Parms(20)
            .Parms(20) = .Parms(19)
            .Parms(19) = .Data.Scans.CellBase

            .ParmsFitted(21) = .ParmsFitted(20)
            .ParmsFitted(20) = .ParmsFitted(19)
            .ParmsFitted(19) = NLLSQClass.ParmStatusEnum.NotFittable

            .ParmBounds(21, 0) = .ParmBounds(20, 0)
            .ParmBounds(21, 1) = .ParmBounds(20, 1)
            .ParmBounds(20, 0) = .ParmBounds(19, 0)
            .ParmBounds(20, 1) = .ParmBounds(19, 1)
            ' The new slot gets bounds of ±0.1 around CellBase, e.g. 5.9 gives 5.8 to 6.0.
            .ParmBounds(19, 0) = .Parms(19) - 0.1
            .ParmBounds(19, 1) = .Parms(19) + 0.1

            'Rebuild Fitted parms etc.
            nfitted = -1
            ' Each slot whose ParmsFitted is above -1 gets the next fitted index, and ParmsMap
            ' maps back: fittable slots 0, 1 and 3 give ParmsFitted 0, 1, 2 and ParmsMap(0..2) =
            ' 0, 1, 3.
            For i = 0 To TrueMaxParms - 1
                If .ParmsFitted(i) > -1 Then
                    nfitted += 1
                    .ParmsFitted(i) = nfitted
                    .ParmsMap(nfitted) = i
                Else : .ParmsMap(i) = -1
                End If
            Next i
        End With
        ' Labels and formats are rebuilt after the slot layout changes.
        EstablishLabels()
        SetParmFormats()
    End Sub
    ''' <summary>
    ''' Returns the first scan, from index 1, whose difference from the last scan per unit radius
    ''' (up to its own right end) is at most half that of scan 0. If no scan meets this, the loop
    ''' finishes with ieps equal to the last index.
    ''' </summary>
    Friend Function MiddleScan() As Int32
        On Error GoTo MiddleScanErr
        Dim ieps As Int32
        Dim epsvalue, targetrmax, crit, fakey As Single
        ' The left edge of the comparison is the meniscus plus its width, or just past MatchRight
        ' when matching is on and MatchRight lies farther out.
        targetrmax = gscnCurrentScans.Meniscus + gscnCurrentScans.MeniscusWidth
        If gscnCurrentScans.DoMatch And (gscnCurrentScans.MatchRight > targetrmax) Then targetrmax = gscnCurrentScans.MatchRight + 0.0001
        epsvalue = 0.5 * gscnCurrentScans.ScanDifference(0, UBound(gscnCurrentScans.DespikedX, 2), targetrmax, _
            gscnCurrentScans.DespikedX(gscnCurrentScans.SetEndsRight(gscnCurrentScans.SetMap(UBound(gscnCurrentScans.DespikedX, 2))), UBound(gscnCurrentScans.DespikedX, 2)))
        epsvalue /= (gscnCurrentScans.DespikedX(gscnCurrentScans.SetEndsRight(gscnCurrentScans.SetMap(UBound(gscnCurrentScans.DespikedX, 2))), UBound(gscnCurrentScans.DespikedX, 2)) - targetrmax)
        For ieps = 1 To UBound(gscnCurrentScans.DespikedX, 2) - 1
            fakey = gscnCurrentScans.ScanDifference(ieps, UBound(gscnCurrentScans.DespikedX, 2), targetrmax, _
                gscnCurrentScans.DespikedX(gscnCurrentScans.SetEndsRight(gscnCurrentScans.SetMap(ieps)), ieps))
            crit = fakey / (gscnCurrentScans.DespikedX(gscnCurrentScans.SetEndsRight(gscnCurrentScans.SetMap(ieps)), ieps) - targetrmax)
            If crit <= epsvalue Then Exit For
        Next ieps
        MiddleScan = ieps
        Exit Function
MiddleScanErr:
        MsgBox("Error during MiddleScan function: " & Err.Description, MsgBoxStyle.Exclamation, TheProgram)
        ' On error the middle index is used, e.g. a last index of 10 gives 10 \ 2 = 5.
        MiddleScan = UBound(gscnCurrentScans.DespikedX, 2) \ 2
    End Function
    ''' <summary>
    ''' With more than five sets, subtracts an interpolated later scan from an earlier scan around
    ''' MiddleScan and finds the radius of the largest difference. s is taken from the log of that
    ''' radius over the meniscus, divided by the middle scan's ForceIntegral. Smaller runs and
    ''' errors return 4.
    ''' </summary>
    Friend Function EstimatedS() As Single
        On Error GoTo EstimatedSErr
        Dim thismaxpos, thissh, j, i, maxipnt1, maxipnt2 As Int32
        Dim thisbay() As Single
        Dim thissedcoef, maxval As Single
        With gscnCurrentScans
            If gfitCurrentFit.NSets > 5 Then
                ' NSets / 10 is a Double, and the sums are rounded into Int32 with banker's
                ' rounding: NSets 25 and MiddleScan 7 give 7 - 2.5 = 4.5, which rounds to 4, and 4
                ' + 2.5 = 6.5, which rounds to 6.
                maxipnt1 = MiddleScan - (gfitCurrentFit.NSets / 10)
                maxipnt2 = maxipnt1 + gfitCurrentFit.NSets / 10
                If maxipnt1 < 0 Then maxipnt1 = 0
                If maxipnt2 > gfitCurrentFit.NSets - 1 Then maxipnt2 = gfitCurrentFit.NSets - 1
                thissh = .SetEndsLeft(.SetMap(maxipnt1))
                thismaxpos = .SetEndsRight(.SetMap(maxipnt1))
                ' One slot per point from the left end to the right end of scan maxipnt1.
                ReDim thisbay(thismaxpos - thissh)
                For j = thissh To thismaxpos
                    ' InterpolateData returns scan maxipnt2's value at the same x through
                    ' thissedcoef.
                    .InterpolateData(.DespikedX(j, maxipnt1), maxipnt2, thissedcoef)
                    thisbay(j - thissh) = .DespikedY(j, maxipnt1) - thissedcoef
                Next j
                ' Strict > keeps the first of equal maxima; i is the offset from thissh, and
                ' thissh is added back when reading the x value.
                maxval = -1.0E+38
                For j = 0 To UBound(thisbay)
                    If thisbay(j) > maxval Then
                        maxval = thisbay(j)
                        i = j
                    End If
                Next j

                '2.0 new version 
                EstimatedS = CSng(1.0E+13 * System.Math.Log(.DespikedX(i + thissh, maxipnt1) / .Meniscus) / .ForceIntegral(.SetMap(MiddleScan)))
            Else : EstimatedS = 4
            End If
        End With
        Exit Function
EstimatedSErr:
        MsgBox("Error during EstimatedS function: " & Err.Description, MsgBoxStyle.Exclamation, TheProgram)
        EstimatedS = 4
    End Function
    ''' <summary>
    ''' Fills the parameter slots with starting values. For species k, slot 3k+1 gets an s value,
    ''' slot 3k+2 a value derived from it, and slot 3k the log of a concentration share; slot 18
    ''' gets the meniscus.
    ''' </summary>
    Friend Sub CalcInitialGuesses()
        On Error GoTo CalcInitialGuessesErr
        Dim tempf, estimc, temps As Single
        Dim i As Int32
        With gfitCurrentFit
            temps = EstimatedS()
            ' With several species the first s is lowered to 0.9 of the estimate, and each later
            ' species uses a fixed multiple of it. Past species 5 the last multiple, 3.46, carries
            ' over.
            If .NumSpecies > 1 Then temps *= 0.9
            .Parms(1) = temps
            If .NumSpecies > 1 Then
                For i = 1 To .NumSpecies - 1
                    Select Case i
                        Case 1 : temps = 1.45
                        Case 2 : temps = 1.86
                        Case 3 : temps = 2.26
                        Case 4 : temps = 2.97
                        Case 5 : temps = 3.46
                    End Select
                    tempf = temps * .Parms(1)
                    ' A value above its slot's upper bound is replaced by the midpoint of the
                    ' previous species' s and that bound: Parms(1) = 4 with multiple 1.45 gives
                    ' 5.8, and a bound of 5 turns it into (4 + 5) / 2 = 4.5.
                    If tempf > .ParmBounds(3 * i + 1, 1) Then
                        'Make sure subsequent s values are within range
                        tempf = (.Parms(3 * (i - 1) + 1) + .ParmBounds(3 * i + 1, 1)) / 2
                    End If
                    .Parms(3 * i + 1) = tempf
                Next
            End If
            For i = 0 To .NumSpecies - 1
                temps = DfromS(.Parms(3 * i + 1))
                ' The value in slot 3k+2 depends on DoMW: it is either a scaled ratio of s to
                ' DfromS(s), or DfromS(s) divided by a constant.
                If .DoMW Then
                    gfitCurrentFit.Parms(3 * i + 2) = CSng(Math.Pow(1.4, 1.5) * gfitCurrentFit.Parms(3 * i + 1) / temps)
                Else : .Parms(3 * i + 2) = CSng(temps / 1.6565023392678924)
                End If
            Next i
            .Parms(18) = gfitCurrentFit.Data.Scans.Meniscus
            .Parms(3 * gfitCurrentFit.MaxSpecies + 1) = 0.0
            estimc = EstimatedC()
            ' The main species gets 1 - 0.1*(n-1) of estimc, each other species 0.1, and unused
            ' slots log(0.01); 3 species and estimc 2 give ln 1.6, ln 0.2, ln 0.2. A NumSpecies
            ' outside 1 to 6 matches no case.
            If estimc > 0 Then
                Select Case gfitCurrentFit.NumSpecies
                    Case 1 : .Parms(0) = Math.Log(estimc) : .Parms(3) = Math.Log(0.01) : .Parms(6) = Math.Log(0.01)
                        .Parms(9) = Math.Log(0.01) : .Parms(12) = Math.Log(0.01) : .Parms(15) = Math.Log(0.01)
                    Case 2 : .Parms(0) = Math.Log(0.9 * estimc) : .Parms(3) = Math.Log(0.1 * estimc) : .Parms(6) = Math.Log(0.01)
                        .Parms(9) = Math.Log(0.01) : .Parms(12) = Math.Log(0.01) : .Parms(15) = Math.Log(0.01)
                    Case 3 : .Parms(0) = Math.Log(0.8 * estimc) : .Parms(3) = Math.Log(0.1 * estimc) : .Parms(6) = Math.Log(0.1 * estimc)
                        .Parms(9) = Math.Log(0.01) : .Parms(12) = Math.Log(0.01) : .Parms(15) = Math.Log(0.01)
                    Case 4 : .Parms(0) = Math.Log(0.7 * estimc) : .Parms(3) = Math.Log(0.1 * estimc) : .Parms(6) = Math.Log(0.1 * estimc)
                        .Parms(9) = Math.Log(0.1 * estimc) : .Parms(12) = Math.Log(0.01) : .Parms(15) = Math.Log(0.01)
                    Case 5 : .Parms(0) = Math.Log(0.6 * estimc) : .Parms(3) = Math.Log(0.1 * estimc) : .Parms(6) = Math.Log(0.1 * estimc)
                        .Parms(9) = Math.Log(0.1 * estimc) : .Parms(12) = Math.Log(0.1 * estimc) : .Parms(15) = Math.Log(0.01)
                    Case 6 : .Parms(0) = Math.Log(0.5 * estimc) : .Parms(3) = Math.Log(0.1 * estimc) : .Parms(6) = Math.Log(0.1 * estimc)
                        .Parms(9) = Math.Log(0.1 * estimc) : .Parms(12) = Math.Log(0.1 * estimc) : .Parms(15) = Math.Log(0.1 * estimc)
                End Select
            End If
        End With
        Exit Sub
CalcInitialGuessesErr:
        MsgBox("Error during CalcInitialGuesses routine: " & Err.Description, MsgBoxStyle.Exclamation, TheProgram)
    End Sub
    ''' <summary>
    ''' Finds the last scan whose ForceIntegral is at or below a target built from ln(6.5 /
    ''' meniscus) and the estimated s. It then turns the difference between scan 0 and that scan,
    ''' over FitRMin to trmax, into a concentration. Non-positive results and errors give 1.4.
    ''' </summary>
    Friend Function EstimatedC() As Single
        On Error GoTo EstimatedCErr
        Dim midscan, iforce As Int32
        Dim temps, trmax, targetforce As Single
        temps = EstimatedS()
        With gscnCurrentScans
            targetforce = 1.0E+13 * System.Math.Log(6.5 / .Meniscus) / temps

            'New, generates much better estimate of equilbrium scan, at least using kappa = 6.5
            For iforce = UBound(.DespikedPoints) To 0 Step -1
                If .ForceIntegral(.SetMap(iforce)) <= targetforce Then Exit For
            Next iforce
            midscan = iforce

            ' The outer radius is capped at 6.9.
            If gfitCurrentFit.FitRMax < 6.9 Then
                trmax = gfitCurrentFit.FitRMax
            Else
                trmax = 6.9
            End If

            '2.0 new formulation
            EstimatedC = CSng((1.0E+13 * .ScanDifference(0, midscan, gfitCurrentFit.FitRMin, trmax)) / (trmax * temps * gfitCurrentFit.Data.Scans.ForceIntegral(.SetMap(midscan))))
        End With
        If EstimatedC <= 0 Then EstimatedC = 1.4
        Exit Function
EstimatedCErr:
        MsgBox("Error during EstimatedS function: " & Err.Description, MsgBoxStyle.Exclamation, TheProgram)
        EstimatedC = 1.4
    End Function
    ''' <summary>
    ''' Places a boundary at each local minimum (a value no higher than the one before, with a
    ''' higher next value) or zero, but only when the peak since the last boundary exceeded 1E-8.
    ''' Example: {0,2,1,3,0} gives Boundaries {0,2,4} and NPeaks 2. Boundaries is replaced by an
    ''' array with NPeaks + 1 entries, and Temps holds up to 99 boundaries.
    ''' </summary>
    Friend Sub FindPeakBoundaries(ByVal YVals() As Single, ByRef Boundaries() As Int32, ByRef NPeaks As Int32)
        Dim PeakMax As Single
        Dim i As Int32
        Dim Temps(99) As Int32
        Boundaries(0) = 0
        NPeaks = 0
        PeakMax = YVals(0)
        For i = 1 To UBound(YVals) - 1
            If YVals(i) > PeakMax Then PeakMax = YVals(i)
            If (YVals(i) <= YVals(i - 1) And YVals(i + 1) > YVals(i)) Or YVals(i) = 0 Then
                If PeakMax > 1.0E-8 Then
                    NPeaks += 1
                    Temps(NPeaks) = i
                    PeakMax = 0
                End If
            End If
        Next i
        ' The last point becomes a boundary when the data are still rising there, or when a peak
        ' remains open and no boundary sits on the last point yet.
        If (YVals(UBound(YVals)) > YVals(UBound(YVals) - 1) And YVals(UBound(YVals)) > 1.0E-8) Then
            NPeaks += 1
            Temps(NPeaks) = UBound(YVals)
        Else
            If PeakMax > 1.0E-8 And Temps(NPeaks) < UBound(YVals) Then
                NPeaks += 1
                Temps(NPeaks) = UBound(YVals)
            End If
        End If
        ReDim Boundaries(NPeaks)
        For i = 0 To NPeaks
            Boundaries(i) = Temps(i)
        Next i
    End Sub
    ''' <summary>
    ''' Trapezoid sums between consecutive boundaries: tempint collects twice each area, and the
    ''' factor cancels in the weighted average. Example: x {0,1,2}, y {0,2,0}, Boundaries {0,2} give
    ''' tempint 4, area 2 and average 4 / 4 = 1.
    ''' </summary>
    Friend Sub IntegratePeaks(ByVal XVals() As Single, ByVal YVals() As Single, ByVal Boundaries() As Int32, ByVal NPeaks As Int32, ByRef Areas() As Single, ByRef WeightAverages() As Single)
        Dim iOffset As Int32
        Dim iCoord, i As Int32
        Dim deltax, tempint, tempxint As Single
        ReDim Areas(NPeaks - 1)
        ReDim WeightAverages(NPeaks - 1)
        For i = 0 To NPeaks - 1
            deltax = 0
            tempint = 0
            tempxint = 0
            If i = 0 Then
                iOffset = 1
            Else
                iOffset = Boundaries(i) + 1
            End If
            ' Starting one past the left boundary means each step pairs a point with the one
            ' before it, so the boundary point itself is still included.
            For iCoord = iOffset To Boundaries(i + 1)
                deltax = XVals(iCoord) - XVals(iCoord - 1)
                tempint += (YVals(iCoord) + YVals(iCoord - 1)) * deltax
                tempxint += (XVals(iCoord) * YVals(iCoord) + XVals(iCoord - 1) * YVals(iCoord - 1)) * deltax
            Next iCoord
            WeightAverages(i) = tempxint / tempint
            Areas(i) = tempint / 2
        Next i
    End Sub
    ''' <summary>
    ''' Divides each area by the sum of all areas: areas 2 and 6 give 0.25 and 0.75.
    ''' </summary>
    Friend Sub ComputePeakFractions(ByVal Areas() As Single, ByRef Fractions() As Single)
        Dim NPeaks, i As Int32
        Dim totalarea As Single
        NPeaks = UBound(Areas) + 1
        ReDim Fractions(NPeaks - 1)
        System.Array.Copy(Areas, Fractions, NPeaks)
        For i = 0 To NPeaks - 1
            totalarea += Areas(i)
        Next i
        For i = 0 To NPeaks - 1
            Fractions(i) /= totalarea
        Next i
    End Sub
    ''' <summary>
    ''' N is the column in DespikedX, and SetMap(N) supplies the point count. The matching edges on
    ''' the shared scans are updated when they fall outside the data.
    ''' </summary>
    Friend Sub FindMatchIndices(ByRef ileft As Int32, ByRef iright As Int32, ByVal N As Int32)
        Dim i, iset As Int32
        With gscnCurrentScans
            iset = .SetMap(N)
            ' A MatchLeft left of the first point is clamped to that point; otherwise ileft is the
            ' first index with x >= MatchLeft.
            If .MatchLeft < .DespikedX(0, N) Then
                ileft = 0
                .MatchLeft = .DespikedX(0, N)
            Else
                For i = 0 To .SetPoints(iset) - 1
                    If .DespikedX(i, N) >= .MatchLeft Then
                        ileft = i
                        Exit For
                    End If
                Next i
            End If
            ' When MatchRight lies left of MatchLeft, the window is set 11 points past ileft and
            ' MatchRight is moved to that x. Otherwise iright is the last point not beyond
            ' MatchRight, and is at least ileft + 1.
            If .MatchRight < .MatchLeft Then
                iright = ileft + 11
                .MatchRight = .DespikedX(iright, N)
            Else
                For i = ileft + 1 To .SetPoints(iset) - 1
                    If .DespikedX(i, N) > .MatchRight Then
                        iright = i - 1
                        If iright = ileft Then iright += 1
                        Exit For
                    End If
                Next i
            End If
        End With
    End Sub
    Public Function RawDataUnits() As String
        ' Interference is checked first, so it wins when both flags are set; with neither flag
        ' set, the unit is OD.
        If gscnCurrentScans.Interference Then Return "fringes"
        If gscnCurrentScans.Fluorescence Then Return "FI"
        Return "OD"
    End Function
End Module
