' Rebuilds the global fit state in gfitCurrentFit and gscnCurrentScans from a fit file open on
' handle hdl, reading fields one after another with FileGet in a fixed order whose layout depends
' on the format number vnum. The reads must keep the exact order and sizes the writer used, so the
' vnum branches decide both which fields exist and how large each array read is, and absent fields
' get defaults instead. Per-scan arrays are read at the file's scan count and then padded to
' MaxScans. The set ends are copied aside and written back after the model and data set rebuilding
' calls. After reading, SetModel, CreateDataSet, MakeSetInverse and the RMS and SSQ routines are
' rerun to derive the working data, with the main form's IsInitializing flag set around this
' rebuilding.
Imports System
Imports System.Threading.Thread
Imports System.Math
Imports System.IO
Imports Gigasoft.ProEssentials
Imports Gigasoft.ProEssentials.Enums
Imports MyControls

Partial Module Whole_boundary
    ''' <summary>
    ''' hdl is a file number; no record numbers are passed, so each FileGet continues from where the
    ''' previous read stopped. vnum is only compared and is never changed here.
    ''' </summary>
    Public Sub RestoreFitSpecial(ByRef hdl As Integer, ByRef vnum As Single)
        Dim Index As Integer
        Dim numscans As Short
        Dim i As Integer
        Dim j, m As Short
        Dim junk, Counter As Short
        Dim Temp1 As Short
        Dim TempDoseElim As Boolean
        Dim ThisOne As Integer
        Dim line As String = ""
        Dim Temp(), Left(), Right(), TempLoaded() As Short
        Dim TempX() As Single
        Dim TempY() As Single
        Dim Task As s20wForm
        Dim Fractions As String
        With gfitCurrentFit
            ' numscans keeps the scan count at entry. Every per-scan read below uses it, even
            ' after MaxScans is rounded up, so the read sizes match what was written.
            numscans = .Data.Scans.MaxScans
            ' Rounds capacity up to the next multiple of ten: 23 scans give 10 * (23 \ 10 + 1) =
            ' 30 slots, while 30 is left as is. The test reads .Data.Scans.MaxScans and the resize
            ' goes through gscnCurrentScans.
            If .Data.Scans.MaxScans Mod 10 <> 0 Then
                gscnCurrentScans.ReDimSetArrays(10 * (gscnCurrentScans.MaxScans \ 10 + 1), True)
            End If
            ' Start parameters and their SSQ exist only when vnum is above 6.99; below that the
            ' fit is flagged as having none and nothing is read.
            If vnum > 6.99 Then
                FileGet(hdl, .NoStartParms)
                If Not .NoStartParms Then
                    FileGet(hdl, .SSQStart)
                    ' FileGet fills an array with as many elements as it already has, so each
                    ' array must be sized before it is read; the same size-then-read pattern
                    ' recurs throughout.
                    ReDim .StartParms(TrueMaxParms - 1)
                    FileGet(hdl, .StartParms)
                End If
            Else
                .NoStartParms = True
            End If
            ' SetMap is read at the file's scan count, then grown with Preserve to MaxScans so
            ' indexes past numscans exist. MakeSetInverse rebuilds the reverse lookup from the
            ' restored map.
            ReDim gscnCurrentScans.SetMap(0 To numscans - 1)
            FileGet(hdl, gscnCurrentScans.SetMap)
            ReDim Preserve gscnCurrentScans.SetMap(0 To gscnCurrentScans.MaxScans - 1)
            MakeSetInverse()
            ReDim .ScaleTable(0 To TrueMaxParms - 1)
            FileGet(hdl, .ScaleTable)
            ' m is the length of the directory string array that follows, so it must be read
            ' before Dir can be sized.
            FileGet(hdl, m)
            FileGet(hdl, .ModelNumber)
            FileGet(hdl, .ModelEstablished)
            FileGet(hdl, .DataLoaded)
            FileGet(hdl, gfitCurrentFit.NumSpecies)
            FileGet(hdl, gscnCurrentScans.Meniscus)
            FileGet(hdl, .FitRMin)
            FileGet(hdl, .FitRMax)
            FileGet(hdl, gfitCurrentFit.Data.SolventDensity)
            FileGet(hdl, gfitCurrentFit.Data.Vbar(0))
            ' Dir is sized from m so that exactly m strings are consumed before the RPM block.
            Dim Dir(0 To m - 1) As String
            FileGet(hdl, Dir)
            ' Each per-scan block below takes the same three steps: size to numscans, read, then
            ' Preserve-grow to MaxScans so the added slots start at default values.
            ReDim gscnCurrentScans.RPM(0 To numscans - 1)
            FileGet(hdl, gscnCurrentScans.RPM)
            ReDim Preserve gscnCurrentScans.RPM(0 To gscnCurrentScans.MaxScans - 1)
            ReDim gscnCurrentScans.Temperature(0 To numscans - 1)
            FileGet(hdl, gscnCurrentScans.Temperature)
            ReDim Preserve gscnCurrentScans.Temperature(0 To gscnCurrentScans.MaxScans - 1)
            ReDim gscnCurrentScans.Wavelength(0 To numscans - 1)
            FileGet(hdl, gscnCurrentScans.Wavelength)
            ReDim Preserve gscnCurrentScans.Wavelength(0 To gscnCurrentScans.MaxScans - 1)
            ReDim gscnCurrentScans.ForceIntegral(0 To numscans - 1)
            FileGet(hdl, gscnCurrentScans.ForceIntegral)
            ReDim Preserve gscnCurrentScans.ForceIntegral(0 To gscnCurrentScans.MaxScans - 1)
            ReDim gscnCurrentScans.NumAverages(0 To numscans - 1)
            FileGet(hdl, gscnCurrentScans.NumAverages)
            ReDim Preserve gscnCurrentScans.NumAverages(0 To gscnCurrentScans.MaxScans - 1)
            ReDim gscnCurrentScans.ElapsedTime(0 To numscans - 1)
            FileGet(hdl, gscnCurrentScans.ElapsedTime)
            ReDim Preserve gscnCurrentScans.ElapsedTime(0 To gscnCurrentScans.MaxScans - 1)
            ' ReadStringArray fills indexes 0 to numscans - 1 of Comment, which is then padded
            ' like the numeric arrays.
            ReadStringArray(gscnCurrentScans.Comment, hdl, 0, numscans - 1)
            ReDim Preserve gscnCurrentScans.Comment(0 To gscnCurrentScans.MaxScans - 1)
            ReDim gscnCurrentScans.SetPoints(0 To numscans - 1)
            FileGet(hdl, gscnCurrentScans.SetPoints)
            ReDim Preserve gscnCurrentScans.SetPoints(0 To gscnCurrentScans.MaxScans - 1)
            ' Temp is sized to MaxScans, not numscans, because files with vnum under 6.99 hold one
            ' base-point count per slot of capacity. Those counts are reused in the baseline loop
            ' below; later files store a single BasePoints value.
            ReDim Temp(0 To gscnCurrentScans.MaxScans - 1)
            If vnum < 6.99 Then
                FileGet(hdl, Temp)
                .Data.BasePoints = Temp(0)
            Else
                FileGet(hdl, .Data.BasePoints)
            End If
            ReDim gscnCurrentScans.SetEndsLeft(0 To numscans - 1)
            ReDim gscnCurrentScans.SetEndsRight(0 To numscans - 1)
            FileGet(hdl, gscnCurrentScans.SetEndsLeft)
            FileGet(hdl, gscnCurrentScans.SetEndsRight)
            ' Files with vnum under 7 hold set ends counted from one. Values above 1 are lowered
            ' by one, so 5 becomes 4, while 0 and 1 are left unchanged.
            If vnum < 7 Then 'this takes care of the zero-based nonsense
                For i = 0 To numscans - 1
                    If gscnCurrentScans.SetEndsLeft(i) > 1 Then
                        gscnCurrentScans.SetEndsLeft(i) -= 1
                    End If
                    If gscnCurrentScans.SetEndsRight(i) > 1 Then
                        gscnCurrentScans.SetEndsRight(i) -= 1
                    End If
                Next i
            End If
            ' Set ends are indexed by fit set, so they grow to MaxFitSets rather than MaxScans.
            ReDim Preserve gscnCurrentScans.SetEndsLeft(.MaxFitSets - 1)
            ReDim Preserve gscnCurrentScans.SetEndsRight(.MaxFitSets - 1)
            ' Left and Right keep copies of the set ends as read. The model and data set calls
            ' further down may rewrite SetEndsLeft and SetEndsRight, and the copies are put back
            ' just before Despike near the end.
            ReDim Left(0 To .MaxFitSets - 1)
            ReDim Right(0 To .MaxFitSets - 1)
            ArrayClone(gscnCurrentScans.SetEndsLeft, Left)
            ArrayClone(gscnCurrentScans.SetEndsRight, Right)
            ' ScanList gets one name per scan, each read as a separate string; slots above
            ' numscans stay empty.
            ReDim gscnCurrentScans.ScanList(0 To gscnCurrentScans.MaxScans - 1)
            For i = 0 To numscans - 1
                ReadString(line, hdl)
                gscnCurrentScans.ScanList(i) = line
            Next i
            ' TempLoaded holds one flag per scan telling whether that scan's raw points follow in
            ' the file.
            ReDim TempLoaded(0 To numscans - 1)
            FileGet(hdl, TempLoaded)
            ' RawX and RawY are MaxPtsPerSet points by MaxScans scans.
            ReDim gscnCurrentScans.RawX(0 To MaxPtsPerSet - 1, 0 To gscnCurrentScans.MaxScans - 1)
            ReDim gscnCurrentScans.RawY(0 To MaxPtsPerSet - 1, 0 To gscnCurrentScans.MaxScans - 1)
            ReDim gscnCurrentScans.ScansIncluded(0 To gscnCurrentScans.MaxScans - 1)
            ReDim gscnCurrentScans.ScanDirectories(0 To gscnCurrentScans.MaxScans - 1)
            ' Counter ends one past the index of the last loaded scan: loaded flags on scans 0, 2
            ' and 5 leave Counter at 6, which becomes HighestIndex.
            For i = 0 To numscans - 1
                If TempLoaded(i) Then
                    Counter = i + 1
                    ' A loaded scan with zero SetPoints has no point block in the file, so nothing
                    ' is read for it.
                    If gscnCurrentScans.SetPoints(i) > 0 Then
                        ' With vnum above 3.14 only SetPoints(i) values were written per scan.
                        ' Earlier files hold a full MaxPtsPerSet block, which must be read whole
                        ' to keep the position, though only the first SetPoints(i) values are
                        ' copied.
                        If vnum > 3.14 Then
                            ReDim TempX(0 To gscnCurrentScans.SetPoints(i) - 1)
                            ReDim TempY(0 To gscnCurrentScans.SetPoints(i) - 1)
                        Else
                            ReDim TempX(0 To MaxPtsPerSet - 1)
                            ReDim TempY(0 To MaxPtsPerSet - 1)
                        End If
                        FileGet(hdl, TempX)
                        FileGet(hdl, TempY)
                        For j = 0 To gscnCurrentScans.SetPoints(i) - 1
                            gscnCurrentScans.RawX(j, i) = TempX(j)
                            gscnCurrentScans.RawY(j, i) = TempY(j)
                        Next
                        ' This flag does not last: ScansIncluded is reallocated and reread from
                        ' the file further down.
                        .Data.Scans.ScansIncluded(i) = True
                        ' For vnum below 5 the scan name is replaced by DataFromDirectory.
                        If vnum < 5 Then
                            gscnCurrentScans.ScanList(i) = gscnCurrentScans.DataFromDirectory
                        End If
                    End If
                End If
            Next i
            ' If no scan was loaded, Counter is still zero here.
            gscnCurrentScans.HighestIndex = Counter
            .Data.Scans.ScansLoaded = True
            'this was a mistake, always stored samplelist()
            'Next line stuff pertains to monte carlo rounds
            'previously stored samplelist at this point
            'so we still have to read the list into a fake array even
            'though we don't need it.
            If vnum < 6.99 Then
                ' Files with vnum under 6.99 carry a per-scan sample list and include flags that
                ' must be consumed here; only the entry for the chosen baseline scan is kept.
                Dim SampleList(0 To numscans - 1) As String
                For i = 0 To numscans - 1
                    ReadString(line, hdl)
                    SampleList(i) = line
                Next i
                Dim DumInclude(0 To .Data.Scans.MaxScans - 1) As Short
                FileGet(hdl, DumInclude)
                Dim DumX(0 To MaxPtsPerSet - 1) As Single
                Dim DumY(0 To MaxPtsPerSet - 1) As Single
                'store base
                .Data.UseBaseline = False
                ' A baseline block is present for each scan whose DumInclude flag is nonzero and
                ' whose Temp count is positive. The first such scan becomes the baseline
                ' (ThisOne); later blocks are read only to move past them.
                For i = 0 To numscans - 1
                    If DumInclude(i) And Temp(i) > 0 Then 'the only difference here and in the case below
                        'is that this baseline is being read raw and the if has Temp(i) multiplied in the one below
                        'whereas, here I use 'If' for Temp() and if has to stay.
                        If Not TempDoseElim Then
                            TempDoseElim = True
                            ThisOne = i
                            .Data.UseBaseline = True
                        End If
                        ' Same size rule as the raw scans: above 3.14 each block has Temp(i)
                        ' points, otherwise MaxPtsPerSet.
                        If vnum > 3.14 Then
                            ReDim DumX(0 To Temp(i) - 1)
                            ReDim DumY(0 To Temp(i) - 1)
                            FileGet(hdl, DumX)
                            FileGet(hdl, DumY)
                        Else
                            FileGet(hdl, DumX)
                            FileGet(hdl, DumY)
                        End If
                        If TempDoseElim And i = ThisOne Then
                            ' BaseX and BaseY take the arrays just read, so their length is
                            ' Temp(i) above 3.14 but MaxPtsPerSet otherwise. BasePoints is Temp(i)
                            ' in both cases.
                            .Data.BasePoints = Temp(i) 'removed from data record
                            .Data.BaseX = DumX
                            .Data.BaseY = DumY
                            .Data.BaseName = SampleList(i)
                            If vnum < 5.01 Then .Data.BasePath = .DataFromDirectory
                            ' Only the file name part of the stored sample entry is kept as
                            ' BaseName.
                            .Data.BaseName = Path.GetFileName(.Data.BaseName)
                        End If
                    End If
                Next i
            Else
                'read the base one - it's stored just once
                FileGet(hdl, .Data.UseBaseline)
                ' The single stored baseline uses BasePoints, read earlier, as its length. Without
                ' a baseline the arrays are left at one element and the name is empty.
                If .Data.UseBaseline Then
                    ReadString(.Data.BaseName, hdl)
                    ReDim .Data.BaseX(0 To .Data.BasePoints - 1)
                    ReDim .Data.BaseY(0 To .Data.BasePoints - 1)
                    FileGet(hdl, .Data.BaseX)
                    FileGet(hdl, .Data.BaseY)
                Else
                    .Data.BaseName = ""
                    ReDim .Data.BaseX(0)
                    ReDim .Data.BaseY(0)
                End If
            End If
            'store scans included
            ReDim .Data.Scans.ScansIncluded(0 To .Data.Scans.MaxScans - 1)
            For i = 0 To numscans - 1
                FileGet(hdl, junk)
                .Data.Scans.ScansIncluded(i) = (junk <> 0)
            Next i
            FileGet(hdl, .OldSpecies)
            ' When MaxModels is 3, the file's species count becomes the model number and no extra
            ' short is read; otherwise the next short goes into Temp1. The file layout read here
            ' therefore depends on this global as well as on vnum. Parameter arrays are resized to
            ' 3 * (MaxSpecies + 1) after bounds, formats, scale table and labels are set up for
            ' that size.
            If MaxModels = 3 Then 'prevents original boundary fits from RestoreFit from being instantl
                .ModelNumber = .NumSpecies
                Temp1 = .NumSpecies
                .NumSpecies = 0
                .MaxParms = 3 * (.MaxSpecies + 1)
                TrueMaxParms = .MaxParms
                SetParmBounds()
                SetParmFormats()
                SetScaleTable()
                EstablishLabels()
                ReDim Preserve .Parms(0 To TrueMaxParms - 1)
                ReDim Preserve .ParmsFitted(0 To TrueMaxParms - 1)
                ReDim Preserve .ParmsMap(0 To TrueMaxParms - 1)
            Else
                FileGet(hdl, Temp1)
            End If
            ' Files below 2.13 use 3 * MaxSpecies + 2 parameters; parameter 14 is then marked not
            ' fitted and unmapped (-1).
            If vnum < 2.13 Then
                .MaxParms = 3 * .MaxSpecies + 2
                TrueMaxParms = .MaxParms
                SetParmBounds()
                SetParmFormats()
                SetScaleTable()
                EstablishLabels()
                ReDim Preserve .Parms(0 To TrueMaxParms - 1)
                ReDim Preserve .ParmsFitted(0 To TrueMaxParms - 1)
                ReDim Preserve .ParmsMap(0 To TrueMaxParms - 1)
                .ParmsFitted(14) = NLLSQClass.ParmStatusEnum.NotFitted 'ymenisc
                .ParmsMap(14) = -1 'ymenisc
            End If
            ' A stored value of 2 is turned into True so later Boolean tests treat it uniformly.
            If .ConfidenceIntervalsComputed = 2 Then
                'previous to 4.1 conf interval calculations were stored as flags:
                '-1 = false, 2 = true. This may have been done for some other
                'reason that I can't figure out now. Anyway conf int calcs can
                'be stored in more than one manner, so it seems more appropriate
                'merely to use a true/false boolean .
                .ConfidenceIntervalsComputed = True
            End If
            ' A nonzero stored meniscus counts as set; zero means none was given.
            If .Data.Scans.Meniscus <> 0 Then
                .Data.Scans.MeniscusSet = True
            Else
                .Data.Scans.MeniscusSet = False
            End If
            .Data.OneRange = False
            ' Before 2.13 no range flag is stored, and a single range is assumed whenever data was
            ' loaded. Later files store a short where nonzero means one range.
            If vnum < 2.13 Then
                If .DataLoaded Then
                    .Data.OneRange = True
                End If
            Else
                FileGet(hdl, j)
                If j <> 0 Then .Data.OneRange = True
            End If
            ' For vnum from 2.13 up to 4.2 the parameter layout is rebuilt to 3 * (MaxSpecies + 1)
            ' and model numbers are remapped. Below 4, any model above 3 shifts by 7, so 5 becomes
            ' 12; from 4 to 4.2, model 4 becomes 7.
            If vnum >= 2.13 And vnum < 4.2 Then
                'old boundary fit
                .MaxParms = 3 * (.MaxSpecies + 1)
                TrueMaxParms = .MaxParms
                SetParmBounds()
                SetParmFormats()
                SetScaleTable()
                EstablishLabels()
                .NumSpecies = 0 'reset for SetModel call
                ReDim Preserve .Parms(0 To TrueMaxParms - 1)
                ReDim Preserve .ParmsFitted(0 To TrueMaxParms - 1)
                ReDim Preserve .ParmsMap(0 To TrueMaxParms - 1)
                If .ModelNumber > 3 And vnum < 4 Then .ModelNumber += 7
                If vnum >= 4 And vnum < 4.2 And .ModelNumber = 4 Then .ModelNumber = 7
                RestoreParmsFixup()
                ' SetModel may alter ModelNumber, so it is saved in i and restored after the call.
                ' NumSpecies was zeroed beforehand so SetModel treats the model as new.
                i = .ModelNumber
                SetModel(False)
                .ModelNumber = i
            ElseIf vnum < 2.13 Then
                .NumSpecies = 0 'SetModel has been informed it's a "new" model.
                'that sets NumSpecies correctly.
                RestoreParmsFixup()
                i = .ModelNumber
                SetModel(False)
                .ModelNumber = i
            End If
            ' From here on the parameter capacity is fixed at 22, whatever sizes the fixups above
            ' used.
            TrueMaxParms = 22
            .MaxParms = 22
            ' IsInitializing stays True through the rebuilding calls until it is cleared near the
            ' end of this method.
            gfrmCurrentfrmMain.IsInitializing = True
            'everything that has been restored far is boilerplate
            'that all samples need, so it's unnecessary to store that information
            'in the fit file
            'restore Data.Dir categories
            If vnum < 7 Then .Data.Scans.DoDespike = False : .Data.Scans.DidDespike = False
            ' The data set is built only when the file says data was loaded.
            If .DataLoaded Then
                CreateDataSet(False, False) 'sets IncludeInSSQ for boilerplate section
            End If
            SetModel(False) 'sets FitEstablished and initializes some things. Does not change parameters.
            'restore these vars manually here
            If vnum >= 4 And vnum < 4.1 And .ModelNumber = 4 Then
                .Parms(2) = -87
                .Parms(3) = 4
                .Parms(4) = 6
            End If
            ' Files below 5 hold none of the fields read in the Else branch. Every species takes
            ' the first vbar, and the constraint arrays get MaxSpecies - 1 slots with zero counts.
            If vnum < 5 Then
                For i = 1 To .MaxSpecies - 1
                    .Data.Vbar(i) = .Data.Vbar(0)
                Next
                .kDaUnits = WBFit.MWUnitsEnum.SoverD
                ' Sample temperature defaults to the temperature of the scan that SetMap gives for
                ' index NSets.
                .Data.Scans.SampleTemp = .Data.Scans.Temperature(.Data.Scans.SetMap(.NSets))
                .DoConstraints = 0
                .NumSConstraints = 0
                ReDim .SConstraints(0 To .MaxSpecies - 2)
                .NumMConstraints = 0
                ReDim .MConstraints(0 To .MaxSpecies - 2)
                .Data.Scans.Interference = False
            Else 'vnum >= 5
                FileGet(hdl, .DoMW)
                FileGet(hdl, junk) : .kDaUnits = junk
                FileGet(hdl, .Data.Scans.SampleTemp)
                FileGet(hdl, junk) : .FuncType = junk
                ' Below 6.41 only four vbars and three of each constraint kind were written; vbar
                ' slots 4 and 5 copy slot 3.
                If vnum < 6.41 Then
                    For i = 0 To 3
                        FileGet(hdl, .Data.Vbar(i))
                    Next i
                    .Data.Vbar(4) = .Data.Vbar(3)
                    .Data.Vbar(5) = .Data.Vbar(3)
                Else
                    FileGet(hdl, .Data.Vbar)
                End If
                FileGet(hdl, .NumSConstraints)
                If vnum < 6.41 Then
                    For i = 0 To 2
                        FileGet(hdl, .SConstraints(i))
                    Next
                Else
                    FileGet(hdl, .SConstraints)
                End If
                FileGet(hdl, .NumMConstraints)
                If vnum < 6.41 Then
                    For i = 0 To 2
                        FileGet(hdl, .MConstraints(i))
                    Next
                Else
                    FileGet(hdl, .MConstraints)
                End If
                ReadStringArray(.Data.Scans.ScanDirectories, hdl, 0, numscans - 1)
                ReDim Preserve .Data.Scans.ScanDirectories(0 To .Data.Scans.MaxScans - 1)
                FileGet(hdl, .Data.Scans.Interference)
                FileGet(hdl, NameConvention)
                SetModel(False) 'takes care of ModelEstablished
            End If
            ' For vnum between 5 and 6.99 the scan directories come again and replace those just
            ' read. A per-scan base path list follows; the entry for the baseline scan chosen
            ' earlier (ThisOne) is used, or DataFromDirectory when no baseline was found.
            If vnum > 5 Then
                If vnum < 6.99 Then
                    ReadStringArray(.Data.Scans.ScanDirectories, hdl, 0, numscans - 1)
                    ReDim Preserve .Data.Scans.ScanDirectories(0 To .Data.Scans.MaxScans - 1)
                    Dim tmpBasepath(0) As String
                    ReadStringArray(tmpBasepath, hdl, 0, numscans - 1)
                    If TempDoseElim Then .Data.BasePath = tmpBasepath(ThisOne) Else .Data.BasePath = .DataFromDirectory
                Else
                    ' From 6.99 a base path string is present only when a baseline is in use.
                    If .Data.UseBaseline Then ReadString(.Data.BasePath, hdl)
                End If
                ReadString(.Data.Scans.DataFromRoot, hdl)
                FileGet(hdl, .Data.Scans.HighestIndex)
                FileGet(hdl, .CorrectZero)
            Else
                ' Without stored root information, the root defaults to the data directory and the
                ' naming convention to 0.
                NameConvention = 0
                .Data.Scans.DataFromRoot = .Data.Scans.DataFromDirectory
                .CorrectZero = False
            End If
            If vnum >= 6 Then
                FileGet(hdl, .Data.DeltaC)
                FileGet(hdl, .Data.Scans.DoMatch)
                FileGet(hdl, .Data.Scans.MatchLeft)
                FileGet(hdl, .Data.Scans.MatchRight)
                ' With DeltaC set, the set map and data set are rebuilt straight away.
                If .Data.DeltaC Then
                    .Data.MakeSetMap(False)
                    CreateDataSet(False, True) '<<<These two calls not made in initial version, probably an error.
                End If
            Else
                .Data.DeltaC = False
                .Data.Scans.DoMatch = ScanClass.MatchMembers.matmNone
            End If
            ' FringeShift always gets one slot per scan of capacity. It is read only for vnum
            ' above 6 and otherwise stays zeroed.
            ReDim .Data.Scans.FringeShift(0 To .Data.Scans.MaxScans - 1)
            If vnum > 6 Then
                FileGet(hdl, junk) : gscnCurrentScans.FringeShiftMethod = junk
                ReDim .Data.Scans.FringeShift(0 To .Data.Scans.MaxScans - 1)
                FileGet(hdl, .Data.Scans.FringeShift)
            End If
            ' For files below 7, MatchY and CheckFringeShift are run here.
            If vnum < 7 Then
                MatchY()
                CheckFringeShift()
            End If
            ' From 6.3 the s20w flag, the vbar calculation flag and one further short are stored;
            ' that short lands in junk.
            If vnum >= 6.3 Then
                FileGet(hdl, .Data.IsS20w)
                FileGet(hdl, .Data.CalcVbar)
                FileGet(hdl, junk)
                If Not .Data.IsS20w Then .Data.SRatio = 1
            Else
                .Data.IsS20w = False ' anything not stored with a .s20w_Fit() program version is raw s
                .Data.SRatio = 1
            End If
            If vnum > 6.3 Then
                FileGet(hdl, .Data.SRatio)
                FileGet(hdl, .Data.Vbar20)
                FileGet(hdl, .Data.SolventViscosity)
            End If
            ' With results in s20w units the conversion ratios must be re-derived. Below 6.31 the
            ' user supplies the missing values through s20wForm, and cancelling falls back to raw
            ' units with both ratios set to 1.
            If .Data.IsS20w Then
                If vnum < 6.31F Then
                    MsgBox("This fit was saved using a program version that did not store the solvent viscosity and " & _
                            "vbar at 20 degrees values needed for conversion from raw sedimentation coefficients to " & _
                            "s(20,w) units. (Sorry about that!). Therefore please confirm that information in the following dialog box.", MsgBoxStyle.Information, TheProgram)
                    .WasAborted = False
                    gfrmCurrentfrmMain.Cursor = System.Windows.Forms.Cursors.Default
                    Task = New s20wForm
                    Task.ShowDialog()
                    If .WasAborted Then
                        .WasAborted = False
                        .Data.SRatio = 1
                        .Data.DRatio = 1
                        .Data.IsS20w = False
                    Else
                        ConvertToS20w()
                    End If
                Else
                    ' 6.31F is a Single literal, so it compares exactly with the Single vnum.
                    ' SRatio is then recomputed from vbar20, vbar and solvent density.
                    If vnum = 6.31F Then
                        Dim vOneMinusVStar As Single = 1 - .Data.Vbar20 * 0.998234 : Dim vOneMinusRhov As Single = 1 - .Data.Vbar(0) * .Data.SolventDensity
                        .Data.SRatio = vOneMinusVStar * .Data.SolventDensity / (vOneMinusRhov * 1.002)
                    Else
                        If .Data.CalcVbar And vnum < 6.37 Then
                            ' vbar20 drops by 0.000425 per degree above 20: a vbar of 0.73 at 25
                            ' degrees gives 0.73 - 0.002125 = 0.727875.
                            .Data.Vbar20 = .Data.Vbar(0) - 0.000425 * (.Data.Scans.SampleTemp - 20)
                            Dim vOneMinusVStar As Single = 1 - .Data.Vbar20 * 0.998234 : Dim vOneMinusRhov As Single = 1 - .Data.Vbar(0) * .Data.SolventDensity
                            .Data.SRatio = vOneMinusVStar * .Data.SolventDensity / (vOneMinusRhov * 1.002)
                        End If
                    End If
                End If
                ' DRatio scales by viscosity and temperature: with viscosity 1.002 and a sample at
                ' 20 degrees, numerator and denominator both equal 1.002 * 293.15, so DRatio is 1.
                .Data.DRatio = .Data.SolventViscosity * (20 + 273.15) / (1.002 * (.Data.Scans.SampleTemp + 273.15))
                'without something like the following, the review of the saved.pdz file for a fit in which
                'vbar20 parms are allowed to float (as when MWonS is chosen, you get ssq parms computed
                'with dxc(1)/dl that do not match the global rmsd displayed in the fit textbox. This was
                'because the newly created vbar20 and s20wmodel were computed only after the comparison
                'model/parms were restored and no new cdata, &c. was created, so the Parms were not
                'transformed into vbar20. My change here, I think, fixes the problem.
                SetScaleTable()
            Else
                .Data.SRatio = 1
                .Data.DRatio = 1
            End If
            ' The TIN and RIN flags and the TIN point count are stored only above 6.39; otherwise
            ' TinPts is zero.
            If vnum > 6.39 Then
                FileGet(hdl, .DoTIN)
                FileGet(hdl, .DoRIN)
                FileGet(hdl, .TinPts)
            Else
                .DoTIN = False
                .DoRIN = False
                .TinPts = 0 'array not stored, so reset this number to reflect that
            End If
            If .DoTIN Then
                ' TIN is TinPts rows by 2 columns, and TINIndex is MaxCount by NSets, using the
                ' values these fields hold at this point.
                ReDim .TIN(0 To .TinPts - 1, 1)
                FileGet(hdl, .TIN)
                ReDim .TINIndex(0 To .MaxCount - 1, 0 To .NSets - 1)
                FileGet(hdl, .TINIndex)
            End If
            ' ZSave is reallocated in every case, so any prior contents are discarded.
            ReDim .ZSave(0 To .MaxCount - 1, 0 To .NSets - 1)
            If .DoRIN Then
                ReDim .RIN(0 To .NSets - 1)
                FileGet(hdl, .RIN)
            End If
            ' RestoreParmsFixup2 applies only to files strictly between 4.2 and 6.41.
            If vnum > 4.2 And vnum < 6.41 Then RestoreParmsFixup2()
            ' Files above 6.99 carry the settings below followed by an RTF log. Stored zero S
            ' limits become 20 and 1, the same defaults used when these fields are absent.
            If vnum > 6.99 Then
                FileGet(hdl, gclvCurrentClavParms)
                FileGet(hdl, .Data.Scans.CellBase)
                FileGet(hdl, .Data.LimitBuildup)
                FileGet(hdl, .Data.BuildupSet)
                FileGet(hdl, .Data.BuildupExceeded)
                FileGet(hdl, .Data.BuildupLimit)
                FileGet(hdl, .Data.RMaxFromS)
                FileGet(hdl, .Data.RMinFromS)
                FileGet(hdl, .Data.FitSMax)
                FileGet(hdl, .Data.FitSMin)
                If .Data.FitSMax = 0 Then .Data.FitSMax = 20
                If .Data.FitSMin = 0 Then .Data.FitSMin = 1
                FileGet(hdl, junk) : .ConfidenceSearchType = junk
                FileGet(hdl, .FitFractions)
                FileGet(hdl, .UseAltFStat)
                ' UseAltFStat is read to keep the file position but is then always set False.
                .UseAltFStat = False
                ' Index is the stored log length. The string is filled with that many spaces so
                ' FileGet reads that many characters, which are inserted into the log box as RTF.
                FileGet(hdl, Index)
                'end of parameters to be stored; start of log
                If Index Then
                    Fractions = New String(" ", Index)
                    FileGet(hdl, Fractions, , False)
                    gfrmCurrentfrmMain.rtbLog.SelectedRtf = Fractions
                    Fractions = ""
                End If
                ' The trailing sections are optional and tested in order with EOF, so a file that
                ' ends early leaves the rest at their defaults. This second ConfidenceSearchType
                ' read replaces the first.
                If Not EOF(hdl) Then
                    FileGet(hdl, junk) : .ConfidenceSearchType = junk
                    FileGet(hdl, .BootstrapRounds)
                    ' Bootstrap parameter sets are NParms by BootstrapRounds and are read only
                    ' when intervals were computed with a bootstrap search type.
                    If .ConfidenceIntervalsComputed And (.ConfidenceSearchType = NLLSQClass.ConfidenceSearchEnum.BootstrapSearch Or .ConfidenceSearchType = NLLSQClass.ConfidenceSearchEnum.BootstrapSigma) Then
                        ReDim .ParameterSets(0 To .NParms - 1, 0 To .BootstrapRounds - 1)
                        FileGet(hdl, .ParameterSets)
                        ReDim .SigmaMinus(0 To .NParms - 1)
                        FileGet(hdl, .SigmaMinus)
                        ReDim .SigmaPlus(0 To .NParms - 1)
                        FileGet(hdl, .SigmaPlus)
                        .NumOutliers = 0
                        ReDim .IsOutlier(0 To .BootstrapRounds - 1)
                    End If
                End If
                ' Without stored Z scores, CalcZ recomputes them, but only for a completed fit.
                If Not EOF(hdl) Then
                    FileGet(hdl, .ZScore)
                Else
                    If .FitCompleted Then .CalcZ()
                End If
                If Not EOF(hdl) Then
                    FileGet(hdl, .Data.DeltaCSections)
                    If .Data.DeltaCSections > 1 Then
                        .Data.MakeSetMap(False)
                    End If
                End If
                If Not EOF(hdl) Then
                    FileGet(hdl, .MonteCarloRounds)
                    ' The Monte Carlo blocks mirror the bootstrap ones, sized by MonteCarloRounds;
                    ' MonteNoise follows whenever this section is present.
                    If .ConfidenceIntervalsComputed And (.ConfidenceSearchType = NLLSQClass.ConfidenceSearchEnum.MonteCarloSearch Or .ConfidenceSearchType = NLLSQClass.ConfidenceSearchEnum.MonteCarloSigma) Then
                        ReDim .ParameterSets(0 To .NParms - 1, 0 To .MonteCarloRounds - 1)
                        FileGet(hdl, .ParameterSets)
                        ReDim .SigmaMinus(0 To .NParms - 1)
                        FileGet(hdl, .SigmaMinus)
                        ReDim .SigmaPlus(0 To .NParms - 1)
                        FileGet(hdl, .SigmaPlus)
                        .NumOutliers = 0
                        ReDim .IsOutlier(0 To .MonteCarloRounds - 1)
                    End If
                    FileGet(hdl, .MonteNoise)
                End If
                If Not EOF(hdl) Then
                    FileGet(hdl, .Species1Negative)
                Else
                    .Species1Negative = False
                End If
                If Not EOF(hdl) Then
                    FileGet(hdl, .Data.Scans.Fluorescence)
                Else
                    .Data.Scans.Fluorescence = False
                End If
            Else
                ' Defaults for files at or below 6.99, which hold none of these fields.
                .Data.Scans.CellBase = 7.2
                .Data.LimitBuildup = False
                .Data.BuildupSet = False
                .Data.BuildupExceeded = False
                .Data.BuildupLimit = 1.4
                .Data.RMaxFromS = False
                .Data.RMinFromS = False
                .Data.FitSMin = 1
                .Data.FitSMax = 20 'S-Z of Mclayer et al, Science v.248,pp.1517-15,22 June '90.
                .ConfidenceSearchType = NLLSQClass.ConfidenceSearchEnum.VectorAndAxes 'one-parameter max ssq value is 1 gssq unit
                .FitFractions = False
                .UseAltFStat = False
                .Species1Negative = False
                .Data.Scans.Fluorescence = False
                If .FitCompleted Then .CalcZ()
            End If
            ' Outlier flags and the RMS array are sized by the round count of the active search
            ' type. This replaces any IsOutlier allocated above, so the flags read next are the
            ' ones kept.
            If .ConfidenceSearchType = NLLSQClass.ConfidenceSearchEnum.BootstrapSearch Or .ConfidenceSearchType = NLLSQClass.ConfidenceSearchEnum.BootstrapSigma Then
                ReDim .IsOutlier(0 To .BootstrapRounds - 1)
                ReDim .RMSArray(0 To .BootstrapRounds - 1)

            Else
                ReDim .IsOutlier(0 To .MonteCarloRounds - 1)
                ReDim .RMSArray(0 To .MonteCarloRounds - 1)
            End If
            ' The outlier count and flags are stored only above 7.15; the RMS array is read only
            ' when its flag says it was stored.
            If vnum > 7.15 And Not EOF(hdl) Then
                FileGet(hdl, .NumOutliers)
                If .ConfidenceIntervalsComputed And (.ConfidenceSearchType = NLLSQClass.ConfidenceSearchEnum.BootstrapSearch Or .ConfidenceSearchType = NLLSQClass.ConfidenceSearchEnum.BootstrapSigma _
                    Or .ConfidenceSearchType = NLLSQClass.ConfidenceSearchEnum.MonteCarloSearch Or .ConfidenceSearchType = NLLSQClass.ConfidenceSearchEnum.MonteCarloSigma) Then
                    FileGet(hdl, .IsOutlier)
                    FileGet(hdl, .IsRMSArrayData)
                    If .IsRMSArrayData Then FileGet(hdl, .RMSArray)
                End If
            Else
                .IsRMSArrayData = False
            End If
            ' The set ends saved after reading are put back, undoing any changes made by the
            ' rebuilding calls in between.
            ArrayClone(Left, gscnCurrentScans.SetEndsLeft)
            ArrayClone(Right, gscnCurrentScans.SetEndsRight)
            ' Despike and CreateDataSet(True, False) build the working data from the restored raw
            ' points and set ends; MakeSetInverse then refreshes the reverse map.
            .Data.Scans.Despike()
            CreateDataSet(True, False)
            MakeSetInverse()
            ' Files below 7 carry no log, so one is produced from a report of the restored
            ' analysis.
            If vnum < 7 Then
                RestoreParmsFixup3()
                gfrmCurrentfrmMain.rtbLog.AppendTextLine("Log is not present in this analysis stored by program version " _
                    & .VersionToString(vnum) & ". A report of the prior analysis will now be added to the log:")
                gfrmCurrentfrmMain.rtbLog.AppendTextLine("")
                gfrmCurrentfrmMain.AddReporttoLog(True)
            End If
            ' For vnum from 6.1 up to 6.34 with DeltaC set, the data set is rebuilt and RMS
            ' recalculated. Stored confidence limits are dropped and the user is told to recompute
            ' them.
            If vnum >= 6.1 And vnum < 6.34 And .Data.DeltaC Then 'the first fitdivs was 6.1 beta 6, so
                'if .DeltaC is set by normal means, we know we have to update some structures
                'the reason .deltaC was more generally restored before 6.34 is that MatchY(except .deltac set true)
                'would be called from createdata or reconstructdata, but this presents the problem of 
                'matching graphic popups and cdata. Since v6.34 matchy is not called in createdataset or
                'reconstructdataset but rather restoredataset, so .deltac restoration has been moved to its place
                'with other such restoration, above.
                CreateDataSet(True, True)
                .CalcRMS()
                If .ConfidenceIntervalsComputed Then
                    .ConfidenceIntervalsComputed = False
                    MsgBox("You will need to recompute the confidence limits for this fit. Simple " _
                         & "standard errors will be shown instead.", MsgBoxStyle.Information, TheProgram)
                End If
            End If ' end of last stuff to be done for fits saved with earlier versions than 6.34
            ' Final recalculation: RMS, model setup, the Y label, and residuals through CalcSSQ
            ' when a function was computed.
            .CalcRMS()
            .IsNewData = False
            SetModel(False)
            SetYLabel()
            If .FunctionComputed Then .CalcSSQ() 'to set residuals, otherwise blank
            ' An empty root directory is worked out again by FindDirectoryRoot.
            If .Data.Scans.DataFromRoot = "" Then .Data.Scans.FindDirectoryRoot()
            gfrmCurrentfrmMain.IsInitializing = False
            ' The current file name is the ScanList entry at HighestIndex - 1, the last loaded
            ' scan. It is joined to the data directory, and SaveLastSample then records it.
            gstrTheFileName = gscnCurrentScans.ScanList(gscnCurrentScans.HighestIndex - 1)
            gstrFullFileName = gfitCurrentFit.DataFromDirectory & "\" & gstrTheFileName
            SaveLastSample()
        End With
    End Sub
End Module
