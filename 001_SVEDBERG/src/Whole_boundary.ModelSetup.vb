' Prepares the sedimentation model and its display for the shared current fit (gfitCurrentFit) and
' current scan set (gscnCurrentScans). The parameter array holds three slots per species
' (amplitude, sedimentation coefficient, then diffusion or molecular-weight term), followed by
' four global slots: meniscus, cell base, offset and slope factor. DoConstraint rewrites linked
' species slots in place, EstablishLabels names and gives units to every slot in that same layout,
' and GetModelDefaults seeds both globals from My.Settings. FindNewestDirectory resolves a
' date-stamped scan folder, and GraphAllRawData plots the despiked scans, optionally corrected,
' with meniscus and fit-range markers.
Imports System.Math
Imports Gigasoft.ProEssentials.Enums
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports System.IO
Imports MyControls

Partial Module Whole_boundary
    ' 7.0.0.6 Broke out from Boundary to create Whole_Boundary.vb
    ' 7.0.8.10 Broke out from Whole_Boundary 
    ' 7.1.6.11 temporarily remove obsolete method GetNewestLogName
    Private cm As Integer
    ''' <summary>
    ''' Forces linked parameters to follow their targets; Linked and LinkedTo are 1-based species
    ''' numbers, so 3*(n-1)+1 is species n's sedimentation slot and +2 its third slot.
    ''' </summary>
    Public Sub DoConstraint()
        Dim conn As Short
        ' Sedimentation constraints run first, so the power-law branch below sees
        ' already-constrained s values.
        For conn = 0 To gfitCurrentFit.NumSConstraints - 1
            gfitCurrentFit.Parms(3 * (gfitCurrentFit.SConstraints(conn).Linked - 1) + 1) = gfitCurrentFit.SConstraints(conn).Ratio * gfitCurrentFit.Parms(3 * (gfitCurrentFit.SConstraints(conn).LinkedTo - 1) + 1)
        Next conn
        For conn = 0 To gfitCurrentFit.NumMConstraints - 1
            ' A positive Ratio makes a plain proportional link; zero or a negative Ratio selects
            ' the s-scaling rule instead.
            If gfitCurrentFit.MConstraints(conn).Ratio > 0 Then     ' ratio based
                gfitCurrentFit.Parms(3 * (gfitCurrentFit.MConstraints(conn).Linked - 1) + 2) = gfitCurrentFit.MConstraints(conn).Ratio * gfitCurrentFit.Parms(3 * (gfitCurrentFit.MConstraints(conn).LinkedTo - 1) + 2)
            Else
                ' Scales the target's third parameter by the s ratio to the 1.5 power; for
                ' example, s(Linked)=4 and s(LinkedTo)=1 give a factor of 8, so a target value of
                ' 10 becomes 80.
                gfitCurrentFit.Parms(3 * (gfitCurrentFit.MConstraints(conn).Linked - 1) + 2) = gfitCurrentFit.Parms(3 * (gfitCurrentFit.MConstraints(conn).LinkedTo - 1) + 2) * (gfitCurrentFit.Parms(3 * (gfitCurrentFit.MConstraints(conn).Linked - 1) + 1) / gfitCurrentFit.Parms(3 * (gfitCurrentFit.MConstraints(conn).LinkedTo - 1) + 1)) ^ 1.5
            End If
        Next conn
    End Sub
    ''' <summary>
    ''' Fills ParmLabels and ParmUnits so that index 3*s+k matches the Parms layout; TrueMaxParms
    ''' must be at least 3*MaxSpecies+4 for the four trailing entries to fit.
    ''' </summary>
    Public Sub EstablishLabels()
        Dim s As Short, spcn As WBFit
        spcn = gfitCurrentFit
        ReDim spcn.ParmLabels(TrueMaxParms - 1)
        For s = 0 To gfitCurrentFit.MaxSpecies - 1
            If spcn.FitFractions Then
                ' In fraction mode the first species' amplitude slot holds the loading
                ' concentration and the later ones hold percentages of it.
                If s = 0 Then
                    spcn.ParmLabels(3 * s) = "C(load)"
                Else
                    spcn.ParmLabels(3 * s) = "% species(" + Format(s + 1, "0") + ")"
                End If
            Else
                spcn.ParmLabels(3 * s) = "Co(" + Format(s + 1, "0") + ")"
            End If
            If gfitCurrentFit.Data.IsS20w Then
                spcn.ParmLabels(3 * s + 1) = "s20,w(" + Format(s + 1, "0") + ")"
            Else
                spcn.ParmLabels(3 * s + 1) = "s(" + Format(s + 1, "0") + ")"
            End If
            ' The third slot's label depends on DoMW and the unit choice; only the prefix is set
            ' here, and the species number is appended once after the branches.
            If gfitCurrentFit.DoMW Then
                If spcn.kDaUnits = WBFit.MWUnitsEnum.TrueM Then
                    spcn.ParmLabels(3 * s + 2) = "M("
                ElseIf spcn.kDaUnits = WBFit.MWUnitsEnum.Buoyant Then
                    spcn.ParmLabels(3 * s + 2) = "Mb("
                Else
                    spcn.ParmLabels(3 * s + 2) = "s/D("
                End If
            Else
                If gfitCurrentFit.Data.IsS20w Then
                    spcn.ParmLabels(3 * s + 2) = "D20,w("
                Else
                    spcn.ParmLabels(3 * s + 2) = "D("
                End If
            End If
            ' Completes the prefix, so species index 1 gets, for example, "s(2)" or "M(2)".
            spcn.ParmLabels(3 * s + 2) += Format(s + 1, "0") + ")"
        Next s
        ' The four global parameters sit directly after the last species triple.
        spcn.ParmLabels(3 * spcn.MaxSpecies) = "meniscus"
        spcn.ParmLabels(3 * spcn.MaxSpecies + 1) = "cell base"
        spcn.ParmLabels(3 * spcn.MaxSpecies + 2) = "offset"
        spcn.ParmLabels(3 * spcn.MaxSpecies + 3) = "slope factor"
        ReDim spcn.ParmUnits(TrueMaxParms - 1)
        For s = 0 To gfitCurrentFit.MaxSpecies - 1
            ' The amplitude unit follows the detection mode, with interference taking precedence
            ' over fluorescence and absorbance as the fallback.
            If gscnCurrentScans.Interference Then
                spcn.ParmUnits(3 * s) = "fringes"
            ElseIf gscnCurrentScans.Fluorescence Then
                spcn.ParmUnits(3 * s) = "FI"
            Else
                spcn.ParmUnits(3 * s) = "OD"
            End If
            ' Overrides the unit just set, because percentage amplitudes carry no optical unit.
            If spcn.FitFractions And s > 0 Then spcn.ParmUnits(3 * s) = ""  ' suppress OD for % species
            spcn.ParmUnits(3 * s + 1) = "S"
            If gfitCurrentFit.DoMW Then
                ' kDaUnits value 0 is shown in S per F, and every other value in kDa, which
                ' matches the "s/D(" label chosen for the non-TrueM, non-Buoyant case above.
                Select Case spcn.kDaUnits
                    Case 0
                        spcn.ParmUnits(3 * s + 2) = "S per F"
                    Case Else
                        spcn.ParmUnits(3 * s + 2) = "kDa"
                End Select
            Else
                spcn.ParmUnits(3 * s + 2) = "F"
            End If
        Next s
        spcn.ParmUnits(3 * spcn.MaxSpecies) = "cm"
        spcn.ParmUnits(3 * spcn.MaxSpecies + 1) = "cm"
        ' The baseline offset is expressed in the same unit as the first amplitude.
        spcn.ParmUnits(3 * spcn.MaxSpecies + 2) = spcn.ParmUnits(0)
        spcn.ParmUnits(3 * spcn.MaxSpecies + 3) = "%/cm"
        spcn = Nothing
    End Sub
    ''' <summary>
    ''' Returns in NewestDir the subfolder whose name ends in the largest six-digit number under
    ''' today's date folder; if no such subfolder exists, NewestDir keeps the value the caller
    ''' passed in.
    ''' </summary>
    Public Sub FindNewestDirectory(ByRef Start As String, ByRef NewestDir As String)
        Dim Form1 As String
        Dim TempStr As Single
        Dim ABSTRACTION As String
        Dim NewYear As Single
        Dim NewestDirTime As Object, begin As String, focus As String, NewPath As String, fil As String
        On Error GoTo errlabel
        NewestDirTime = ""
        'find Largest date <-> start, or set newest to start fileName if no date directory found
        NewYear = 0
        begin = Start
        If Microsoft.VisualBasic.Right(begin, 1) = "\" Then
            begin = Microsoft.VisualBasic.Left(begin, Len(begin) - 1)
        End If
        ' Builds today's stamp as zero-padded month, day and two-digit year, always six
        ' characters.
        focus = Format(Format(DateAndTime.Month(Now), "00") & Format(DateAndTime.Day(Now), "00") & Format(DateAndTime.Year(Now) Mod 100, "00"), "00")
        ' A path not ending in the stamp is cut just after the stamp's last character (InStr+5) if
        ' the stamp occurs anywhere in it; otherwise Start is returned unchanged.
        If Right(begin, 6) <> focus Then
            ' not standard scan directory, look to see if date is in path somewhere
            If InStr(begin, focus) > 0 Then
                begin = Left(begin, InStr(begin, focus) + 5)
            Else
                NewestDir = Start
                Exit Sub
            End If
        End If
        If Microsoft.VisualBasic.Right(begin, 1) = "\" Then
            begin = Microsoft.VisualBasic.Left(begin, Len(begin) - 1)    ' remove trailing back slash
        End If
        ' Dir with the Directory attribute lists both folders and files, so any entry whose last
        ' six characters are numeric can win.
        fil = Dir(begin & "\" + "*", FileAttribute.Directory)
        While fil <> ""
            Form1 = fil
            ABSTRACTION = Microsoft.VisualBasic.Right(Form1, 6)
            ' The "." and ".." entries are shorter than six characters, so Right returns them
            ' whole and these tests drop them.
            If ABSTRACTION <> "." Then
                If ABSTRACTION <> ".." Then
                    ' Don't want other pathname.
                    If IsNumeric(ABSTRACTION) Then
                        TempStr = Microsoft.VisualBasic.Val(ABSTRACTION)
                        ' Keeps the numerically largest six-character suffix; on a tie, the first
                        ' entry Dir returns is kept.
                        If TempStr > NewYear Then
                            ' Find a greater value.
                            NewYear = Microsoft.VisualBasic.Val(ABSTRACTION)
                            NewestDirTime = Form1
                        End If
                    End If
                End If
            End If
            fil = Dir()
        End While
        ' NewestDirTime stays empty when nothing numeric was found, which leaves NewestDir
        ' untouched.
        If Len(NewestDirTime) <> 0 Then
            NewPath = begin & "\" & NewestDirTime
            NewestDir = NewPath
        End If
        Exit Sub
' Any file-system error falls back to the starting path.
errlabel:
        NewestDir = Start
    End Sub
    ''' <summary>
    ''' Copies persisted user settings into the current fit, the current scans and module globals;
    ''' an error stops at the failing setting, so later settings keep their previous values.
    ''' </summary>
    Public Sub GetModelDefaults()
        Dim s As Integer
        On Error GoTo errlabel
        With gfitCurrentFit
            .Data.SolventDensity = My.Settings.SolventDensity
            ' Every species gets the same default partial specific volume, sized to the current
            ' species count.
            ReDim .Data.Vbar(.MaxSpecies - 1)
            For s = 0 To .MaxSpecies - 1   ' 7.0.8.5 change from 3 to max species count
                .Data.Vbar(s) = My.Settings.SoluteVBar
            Next
            MaxPtsPerSet = My.Settings.MaxPtsPerSet
            gsngReportFontSize = My.Settings.ReportFontSize
            gstrReportPrinter = My.Settings.ReportPrinter
            .FuncType = My.Settings.FuncType
            gscnCurrentScans.FringeShiftMethod = CType(My.Settings.FringeShiftMethod, ScanClass.FringeShiftMethods)
            gscnCurrentScans.MeniscusWidth = My.Settings.MeniscusWidth
            .DoMW = My.Settings.FitMW
            .kDaUnits = CType(My.Settings.kDaUnits, WBFit.MWUnitsEnum)
            .FitRMax = My.Settings.FitRMax
            gscnCurrentScans.CellBase = My.Settings.CellBase
            .Data.BuildupFactor = My.Settings.BuildUpFactor
            .Data.ODLimit = My.Settings.ODLimit
            .GraphOptions.UseRainbowColors = My.Settings.UseRainbow
            gblnLimitRawScans = My.Settings.LimitRawScans
            ' BaselineMethod only switches DeltaC or DoTIN on; any other value leaves both flags
            ' as they already were.
            If My.Settings.BaselineMethod = 1 Then  ' delta C
                .Data.DeltaC = True
            End If
            If My.Settings.BaselineMethod = 2 Then  ' tin treation
                .DoTIN = True
            End If
            .DoRIN = My.Settings.DoRIN
            .Data.SolventViscosity = My.Settings.SolventViscosity
            .Data.CalcVbar = My.Settings.CalcVBar20
            StartPreselect = My.Settings.StartPreSelect
            RememberScanLocation = My.Settings.RememberScanFolder
            ' Starts in the last used data folder when remembering is enabled, otherwise in the
            ' configured data folder.
            If RememberScanLocation Then
                gstrDefaultScanFolder = My.Settings.LastDataDirectory
            Else
                gstrDefaultScanFolder = My.Settings.DataDirectory
            End If
            StoreFitWithScans = My.Settings.StoreFitWithScans
            SaveToDir = My.Settings.SaveToDirectory
            gintWindowSize = My.Settings.WindowSize
            ' make sure default input on first dialogs are set to conservative standarda
            gscnCurrentScans.SampleTemp = 20
            .Data.Vbar20 = 0.73
            .Data.IsS20w = False
            .Data.SRatio = 1
            gscnCurrentScans.DoDespike = True
        End With
        Exit Sub
errlabel:
        MsgBox("Error: " & Err.Description & " occurred while reading defaults from My.Settings", MsgBoxStyle.Exclamation, TheProgram)
    End Sub
    ''' <summary>
    ''' Plots each used scan, or every Nth scan, as one chart subset, optionally with fringe-shift
    ''' and offset corrections subtracted and with meniscus-region markers.
    ''' </summary>
    Public Sub GraphAllRawData(ByVal ShowCorrected As Boolean, ByVal ZoomMeniscus As Boolean, ByRef Pesgo1 As MyPesgo)
        Dim i As Integer, ub As Integer, j As Integer, k As Integer, m As Integer, mref As Integer, km As Integer
        Dim correct As Single
        Dim xData() As Single, yData() As Single
        On Error GoTo errlabel
        ' Corrections are prepared only when a meniscus exists, but the subtraction further down
        ' runs whenever ShowCorrected is set.
        If ShowCorrected And gscnCurrentScans.MeniscusSet Then
            If gfitCurrentFit.Data.DeltaC Then
                gfitCurrentFit.Data.MakeSetMap(False)  ' fourth scan is baseline
            End If
            MakeSetInverse()
            If gfitCurrentFit.Data.Scans.DoMatch Then
                MatchY()
            End If
            If gfitCurrentFit.Data.Scans.FringeShiftOn Then
                CheckFringeShift()
            End If
        End If
        SetGraphDefaults(Pesgo1)
        If gscnCurrentScans.Interference Then
            Pesgo1.PeString.YAxisLabel = "Fringes"
        Else
            If gscnCurrentScans.Fluorescence Then
                Pesgo1.PeString.YAxisLabel = "Fluorescence Intensity"
            Else
                Pesgo1.PeString.YAxisLabel = "Absorbance"
            End If
        End If
        Pesgo1.PeString.XAxisLabel = "Radius (cm)"
        ' Despiking runs only once per scan set, and the despiked arrays are the only source
        ' plotted.
        If Not gscnCurrentScans.DidDespike Then
            gscnCurrentScans.Despike()
        End If
        gscnCurrentScans.CountUsedScans()
        ' The set map is rebuilt here, so SetMap indices below reflect the current included scans.
        gfitCurrentFit.Data.MakeSetMap(False)
        ' ub is the point capacity per scan (the first dimension of DespikedX); every subset
        ' occupies ub consecutive array slots.
        ub = UBound(gscnCurrentScans.DespikedX) + 1
        If gfrmCurrentfrmMain.chkMenShowEvery.Checked Then
            mref = CType(gfrmCurrentfrmMain.spnMenN.Value, Int32)
            ' Ceiling division: 10 used scans shown every 3rd give km = 1 + 9\3 = 4, plotting set
            ' positions 0, 3, 6 and 9.
            km = 1 + (gscnCurrentScans.UsedScans - 1) \ mref
        Else
            mref = 1
            km = gscnCurrentScans.UsedScans
        End If
        Pesgo1.PeData.Subsets = km
        Pesgo1.PeData.Points = ub
        Pesgo1.PeSpecial.DataHotSpotLimit = Pesgo1.PeData.Subsets * Pesgo1.PeData.Points + 1
        ' Flat arrays are laid out subset-major, with subset m occupying indices m*ub to
        ' m*ub+ub-1.
        ReDim xData(ub * Pesgo1.PeData.Subsets - 1)
        ReDim yData(ub * Pesgo1.PeData.Subsets - 1)
        m = 0 ' domain of arrays
        For k = 0 To km - 1
            j = k * mref            ' index into set map
            ' Scans that are excluded or have blank names are skipped; m advances only for plotted
            ' scans, so m can end below km.
            If gscnCurrentScans.ScansIncluded(gscnCurrentScans.SetMap(j)) And Len(Trim(gscnCurrentScans.ScanList(gscnCurrentScans.SetMap(j)))) > 0 Then
                i = m * ub          ' index to arrays
                ' Despiked columns are addressed by set position k*mref, while names, inclusion
                ' and corrections go through SetMap.
                For j = 0 To gscnCurrentScans.DespikedPoints(k * mref) - 1
                    xData(j + i) = gscnCurrentScans.DespikedX(j, k * mref)
                    yData(j + i) = gscnCurrentScans.DespikedY(j, k * mref)
                Next
                Pesgo1.PeString.SubsetLabels(m) = gscnCurrentScans.ScanList(gscnCurrentScans.SetMap(k * mref))
                If gfitCurrentFit.GraphOptions.UseRainbowColors And km > 7 Then
                    ' Hue runs from 280 for the first subset down to 0 for the last; with km = 8,
                    ' k = 0 gets 280 and k = 7 gets 0. The km > 7 test also keeps km-1 from being
                    ' zero.
                    Pesgo1.PePlot.SubsetColors(m) = ConvertColors.ColorFromAhsb(255, (km - 1 - k) * 280 / (km - 1), 1, 0.5)
                    Pesgo1.PePlot.SubsetLineTypes(m) = LineType.ThinSolid
                Else
                    ' Colors cycle every 14 subsets; with line cycling on, the line type steps
                    ' once per 14 subsets through 5 types.
                    Pesgo1.PePlot.SubsetColors(m) = System.Drawing.ColorTranslator.FromOle(DefaultScrColors(m Mod 14))
                    If gfitCurrentFit.GraphOptions.CycleLineTypes Then
                        Pesgo1.PePlot.SubsetLineTypes(m) = CType(((m \ 14) Mod 5), LineType)
                    Else
                        Pesgo1.PePlot.SubsetLineTypes(m) = LineType.ThinSolid
                    End If
                End If
                Pesgo1.PePlot.SubsetPointTypes(m) = CType(DefaultPointTypes(m Mod 12), PointType)
                ' A short scan's unused tail gets a large negative sentinel instead of being left
                ' at zero.
                If gscnCurrentScans.DespikedPoints(k * mref) < ub Then
                    For j = gscnCurrentScans.DespikedPoints(k * mref) To ub - 1
                        xData(j + i) = -3.4E+38F
                        yData(j + i) = -3.4E+38F
                    Next
                End If
                If ShowCorrected Then
                    ' The correction is indexed by the scan that SetMap gives for k*mref, not by
                    ' the plotted position m.
                    correct = gscnCurrentScans.FringeShift(gscnCurrentScans.SetMap(k * mref)) + gscnCurrentScans.Offset(gscnCurrentScans.SetMap(k * mref))
                    For j = 0 To gscnCurrentScans.DespikedPoints(k * mref) - 1
                        yData(j + i) -= correct
                    Next
                End If
                m = m + 1
            End If
        Next
        ' Crowded legends are shrunk at 20 subsets and hidden above 40.
        If km >= 20 Then
            Pesgo1.PeFont.SizeLegendCntl = 0.7 ' suppress font
        End If
        If km > 40 Then
            Pesgo1.PeLegend.Show = False
        End If
        Pesgo1.PeUserInterface.Menu.ShowLegend = MenuControl.Show
        If ZoomMeniscus Then
            Dim xMax As Single = 0, ScanEnd As Integer
            ScanEnd = UBound(gscnCurrentScans.DespikedX, 2)
            ' Finds the largest final radius over every mref-th despiked column, using each
            ' column's own point count.
            For k = 0 To ScanEnd Step mref
                If gscnCurrentScans.DespikedX(gscnCurrentScans.DespikedPoints(k) - 1, k) > xMax Then
                    ' new end of scan point
                    xMax = gscnCurrentScans.DespikedX(gscnCurrentScans.DespikedPoints(k) - 1, k)
                End If
            Next k
            ' pick global maximum
            If gfitCurrentFit.FitRMax < xMax Then
                ' The right-hand marker never goes past the fit's maximum radius.
                xMax = gfitCurrentFit.FitRMax
            End If
            ' Annotation slots are fixed: 0 is the fit end, 1 is the meniscus plus width, 2 is the
            ' meniscus, 3 is the cell base and 4–5 are the match window.
            Pesgo1.PeAnnotation.Line.XAxis(0) = xMax
            Pesgo1.PeAnnotation.Line.XAxisColor(0) = ColorTranslator.FromOle(QBColor(10))
            Pesgo1.PeAnnotation.Line.XAxis(1) = gscnCurrentScans.Meniscus + gscnCurrentScans.MeniscusWidth
            Pesgo1.PeAnnotation.Line.XAxisColor(1) = ColorTranslator.FromOle(QBColor(10))
            ' The line style of the range markers depends on whether the data use a single fit
            ' range.
            If gfitCurrentFit.Data.OneRange Then
                Pesgo1.PeAnnotation.Line.XAxisType(0) = CType(0, LineAnnotationType)
                Pesgo1.PeAnnotation.Line.XAxisType(1) = CType(9, LineAnnotationType)
            Else
                Pesgo1.PeAnnotation.Line.XAxisType(0) = CType(1, LineAnnotationType)
                Pesgo1.PeAnnotation.Line.XAxisType(1) = CType(1, LineAnnotationType)
            End If
            Pesgo1.PeAnnotation.Line.XAxis(2) = gscnCurrentScans.Meniscus
            Pesgo1.PeAnnotation.Line.XAxisColor(2) = ColorTranslator.FromOle(QBColor(12))
            Pesgo1.PeAnnotation.Line.XAxisType(2) = CType(10, LineAnnotationType)
            Pesgo1.PeAnnotation.Line.XAxis(3) = gscnCurrentScans.CellBase
            Pesgo1.PeAnnotation.Line.XAxisColor(3) = Drawing.Color.Blue()
            Pesgo1.PeAnnotation.Line.XAxisType(3) = CType(10, LineAnnotationType)
            If gscnCurrentScans.DoMatch Then
                Pesgo1.PeAnnotation.Line.XAxis(4) = gscnCurrentScans.MatchLeft
                Pesgo1.PeAnnotation.Line.XAxisColor(4) = ColorTranslator.FromOle(QBColor(7))
                Pesgo1.PeAnnotation.Line.XAxisType(4) = CType(0, LineAnnotationType)
                Pesgo1.PeAnnotation.Line.XAxis(5) = gscnCurrentScans.MatchRight
                Pesgo1.PeAnnotation.Line.XAxisColor(5) = ColorTranslator.FromOle(QBColor(7))
                Pesgo1.PeAnnotation.Line.XAxisType(5) = CType(0, LineAnnotationType)
            End If
            ' The horizontal line marks the absorbance limit applied to buildup data.
            If gfitCurrentFit.Data.LimitBuildup Then
                ' Add Buildup Line (annotation line)
                Pesgo1.PeAnnotation.Line.YAxis(0) = gfitCurrentFit.Data.BuildupLimit
                Pesgo1.PeAnnotation.Line.YAxisColor(0) = Drawing.Color.Yellow
                Pesgo1.PeAnnotation.Line.YAxisType(0) = CType(1, LineAnnotationType)
            End If
            Pesgo1.PeAnnotation.Show = True
            Pesgo1.PeUserInterface.HotSpot.XAxisLineAnnotation = True
            Pesgo1.PeUserInterface.HotSpot.YAxisLineAnnotation = True
        End If
        ' Passes the x array, then the y array, by handle with a count of m*ub, so only filled
        ' subsets are sent.
        Gigasoft.ProEssentials.Api.PEvset(Pesgo1.PeSpecial.HObject, 2135, xData, m * ub)
        Gigasoft.ProEssentials.Api.PEvset(Pesgo1.PeSpecial.HObject, 2140, yData, m * ub)
        Pesgo1.PeFunction.Reinitialize()
        ' Claverie data get a fixed Y zoom from 0 to 105% of the total loading concentration and
        ' an X zoom equal to the manual axis range.
        If gscnCurrentScans.IsClaverie Then
            Pesgo1.PeGrid.Zoom.MaxY = 1.05 * gfrmCurrentfrmMain.TotalClaverieConcentration
            Pesgo1.PeGrid.Zoom.MinY = 0.0#
            Pesgo1.PeGrid.Zoom.MaxX = Pesgo1.PeGrid.Configure.ManualMaxX
            Pesgo1.PeGrid.Zoom.MinX = Pesgo1.PeGrid.Configure.ManualMinX
            Pesgo1.PeGrid.Zoom.MaxTX = Pesgo1.PeGrid.Configure.ManualMaxX
            Pesgo1.PeGrid.Zoom.MinTX = Pesgo1.PeGrid.Configure.ManualMinX
            Pesgo1.PeGrid.Zoom.Mode = True
            AutoscaleZoomedYAxis((Pesgo1))
        Else
            AutoscaleAxes(Pesgo1)
        End If
        Pesgo1.PeUserInterface.Menu.AnnotationControl = True
        Pesgo1.PeFunction.ReinitializeResetImage()
        Pesgo1.Refresh()
        ReDim xData(0)
        ReDim yData(0)
        Exit Sub
' Any failure while building the graph is reported and leaves the chart as it was at that point.
errlabel:
        MsgBox("Error during graph all raw data: " & Err.Description, MsgBoxStyle.Exclamation, TheProgram)
    End Sub
End Module
