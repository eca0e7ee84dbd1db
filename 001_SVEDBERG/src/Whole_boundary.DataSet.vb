Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.ControlChars
Imports System.IO
Imports System.Math
Imports SVEDBERG.gCode

Partial Module Whole_boundary

    ' Globals used by this module

    ' Creation of weighted and merged set for global fit
    Public Sub CreateDataSet(ByVal CheckRanges As Boolean, ByVal ResetTIN As Boolean)
        On Error GoTo ErrFinished
        Static GivenBaselineWarningDeltaC As Boolean
        Static GivenBaselineWarningTIN As Boolean
        Dim i As Integer, j As Integer, k As Integer
        Dim Pmult As Single, Lastbase As Single
        Dim InAnalysisOptions As Boolean

        With gfitCurrentFit

            .Data.MakeSetMap(True) ' warning: the creation of setmap resets # of used scans, so that when scans had previously been invalidated, they are no longer invalidated
            ' Everything below reads the Despiked arrays, so despiking has to come before matching
            ' and range checks.
            If Not .Data.Scans.DidDespike Then .Data.Scans.Despike()
            ' Match in Y
            MatchY()
            ' check for fringe shifts
            If .Data.Scans.FringeShiftOn Then
                CheckFringeShift()
            Else
                ' Zeroed shifts make the fringe-shift subtraction below a no-op when shifts are
                ' off.
                ReDim .Data.Scans.FringeShift(.Data.Scans.MaxScans - 1)
            End If
            ' The user MAY want to go on to use the ScanClass function CountValidPoints, but in this current (Whole_Boundary.vb) revision, the SetCounts values are
            ' computed based on the most narrow of the data ranges, so that the edges of LSQ and PL cells perfectly coincide.  In the future, we may change this decision
            ' and leave the other ends of those sets dangling, beyond the cell lids.  In practice, the end points of those sets should be higher than the peak of the time derivative, 
            ' and therefore the top lid would be enough (in a teflon cell). However, to do this, we'd have to deal with the problem of having two different SetCounts values, one
            ' for multiply weighted data positions and one for weights.  We want to make sure and delay the use of such a change until we thoroughly remove weights from the code.
            ' That, of course, will also reduce our storage needs and make fitting faster.

            ' The user MAY also NOT want to impose the limitation of using only one ScanNumberArray, and instead go on to support a ScanNumberArray for
            ' .ScansUsed and a different ScanNumberArray for .SetMap
            ' This is an appealing idea to be able to use different scan ranges for the varying concentrations.

            ' read in setmap and assign scan labels
            .NPts = 0 ' number of data points
            .NSets = CShort(.Data.Scans.UsedScans)
            ReDim .SetLabels(.Data.Scans.MaxScans - 1)
            If .Data.DeltaC Then
                For i = 0 To .NSets - 1
                    If i < .Data.NPairs Then
                        .SetLabels(i) = .Data.ScanLabels(i)
                    End If
                    ' SampleTemp is overwritten on every pass, so it ends as the temperature of
                    ' the last set, and DfromS uses that value.
                    .Data.Scans.SampleTemp = .Data.Scans.Temperature(.Data.Scans.SetMap(i))
                Next i
            Else
                ' sets come from directly from setmap and labels from scanlabels
                For i = 0 To .NSets - 1
                    .SetLabels(i) = .Data.ScanLabels(i)
                    .Data.Scans.SampleTemp = .Data.Scans.Temperature(.Data.Scans.SetMap(i))
                Next i
            End If
            ' modify the baseline correction is necessary
            If .Data.UseBaseline Then
                If .Data.DeltaC And Not GivenBaselineWarningDeltaC And InAnalysisOptions Then
                    MsgBox("Baseline files will not be used during deltaC fitting.", MsgBoxStyle.Information, TheProgram)
                    GivenBaselineWarningDeltaC = True
                End If
                If .DoTIN And Not GivenBaselineWarningTIN And InAnalysisOptions Then
                    MsgBox("Fitting time-independent noise is not recommended when you have already subtracted a baseline file. You should probably use only one of these approaches.", _
                        MsgBoxStyle.Information, TheProgram)
                    GivenBaselineWarningTIN = True
                End If
                Pmult = 1
                If Not .Data.DeltaC Then
                    ' sets with baseline files
                    For i = 0 To .NSets - 1
                        .SetLabels(i) = .SetLabels(i) & " -BL"
                    Next i
                End If
            End If

            SetYLabel() ' sets .TheYLabel
            .Data.Scans.FindDirectoryRoot()

            ' Check that the ranges krr gR are the same between sets of a pair when we have DeltaC
            ' i.e. do ranges start with the same r?
            ' this can really piss off the other algorithms, so if there's a disparity, truncate to the wider range or abort
            Dim m As Integer, LookingForValue As Single
            Dim StartSet As Integer, StopSet As Integer
            If .Data.DeltaC Then
                ' For DeltaC, sample scans are read from SetMap(i) and their references from
                ' SetMap(i + NPairs). Only the pairs become fit sets, so NSets drops to NPairs
                ' here, after the label loop above ran over all used scans.
                .NSets = .Data.NPairs
                If CheckRanges Then
                    For i = 0 To .NSets - 1
                        ' check that top and bottom of LSQ and PL ranges match
                        m = .Data.Scans.SetMap(i + .Data.NPairs)

                        ' Top of PL Set should not exceed top of LSQ Set
                        If .Data.Scans.DespikedX(.Data.Scans.SetEndsLeft(m), .Data.ReferenceMap(i)) > .Data.Scans.DespikedX(.Data.Scans.SetEndsLeft(.Data.Scans.SetMap(i)), .Data.DespikedMap(i)) Then
                            ' The sample's left end moves up to the first sample point at or
                            ' beyond the reference's first radius. If none is found before the
                            ' right end, the pair has no usable overlap and the fit is aborted.
                            LookingForValue = .Data.Scans.DespikedX(.Data.Scans.SetEndsLeft(m), .Data.ReferenceMap(i))
                            StartSet = .Data.Scans.SetEndsLeft(.Data.Scans.SetMap(i))
                            StopSet = .Data.Scans.DespikedPoints(.Data.DespikedMap(i)) - 1
                            For j = StartSet To StopSet
                                If .Data.Scans.DespikedX(j, .Data.DespikedMap(i)) >= LookingForValue Then Exit For
                            Next j
                            If j >= .Data.Scans.SetEndsRight(.Data.Scans.SetMap(i)) Then
                                MsgBox("There are no overlapping regions between scan " & Format(i + 1, "") & _
                                    " and its reference scan, and therefore there would be no data points to subtract to make DeltaC data. Aborting...", _
                                    MsgBoxStyle.Exclamation, TheProgram)
                                .WasAborted = True
                                Exit Sub
                            Else
                                .Data.Scans.SetEndsLeft(.Data.Scans.SetMap(i)) = CShort(j)
                            End If
                        End If
                        ' Top of LSQ Set should not exceed top of PL Set
                        If (.Data.Scans.DespikedX(.Data.Scans.SetEndsLeft(m), .Data.ReferenceMap(i)) < .Data.Scans.DespikedX(.Data.Scans.SetEndsLeft(.Data.Scans.SetMap(i)), .Data.DespikedMap(i))) Then
                            LookingForValue = .Data.Scans.DespikedX(.Data.Scans.SetEndsLeft(.Data.Scans.SetMap(i)), .Data.DespikedMap(i))
                            StartSet = .Data.Scans.SetEndsLeft(m)
                            StopSet = .Data.Scans.DespikedPoints(.Data.ReferenceMap(i)) - 1
                            For j = StartSet To StopSet
                                If .Data.Scans.DespikedX(j, .Data.ReferenceMap(i)) >= LookingForValue Then Exit For
                            Next j
                            If j >= .Data.Scans.SetEndsRight(m) Then
                                MsgBox("There are no overlapping regions between scan " & Format(i + 1, "") & _
                                    " and its reference scan, and therefore there would be no data points to subtract to make DeltaC data. Aborting...", _
                                    MsgBoxStyle.Exclamation, TheProgram)
                                .WasAborted = True
                                Exit Sub
                            Else
                                .Data.Scans.SetEndsLeft(m) = CShort(j)
                            End If
                        End If

                        'check bottom: the end of PL scan cannot be higher than end of LSQ scan, or vice versa
                        If (.Data.Scans.DespikedX(.Data.Scans.SetEndsRight(m), .Data.ReferenceMap(i)) < .Data.Scans.DespikedX(.Data.Scans.SetEndsRight(.Data.Scans.SetMap(i)), .Data.DespikedMap(i))) Then
                            ' The bottom is trimmed the same way, scanning down from the right
                            ' end; reaching the left end aborts.
                            LookingForValue = .Data.Scans.DespikedX(.Data.Scans.SetEndsRight(m), .Data.ReferenceMap(i))
                            StartSet = .Data.Scans.SetEndsRight(.Data.Scans.SetMap(i))
                            StopSet = .Data.Scans.SetEndsLeft(.Data.Scans.SetMap(i)) - 1
                            For j = StartSet To StopSet Step -1
                                If .Data.Scans.DespikedX(j, .Data.DespikedMap(i)) <= LookingForValue Then Exit For
                            Next j
                            If j <= .Data.Scans.SetEndsLeft(.Data.Scans.SetMap(i)) Then
                                MsgBox("There are no overlapping regions between scan " & Format(i + 1, "") & _
                                    " and its reference scan, and therefore there would be no data points to subtract to make DeltaC data. Aborting...", _
                                    MsgBoxStyle.Exclamation, TheProgram)
                                .WasAborted = True
                                Exit Sub
                            Else
                                .Data.Scans.SetEndsRight(.Data.Scans.SetMap(i)) = CShort(j)
                            End If
                        End If
                        If (.Data.Scans.DespikedX(.Data.Scans.SetEndsRight(m), .Data.ReferenceMap(i)) > .Data.Scans.DespikedX(.Data.Scans.SetEndsRight(.Data.Scans.SetMap(i)), .Data.DespikedMap(i))) Then
                            LookingForValue = .Data.Scans.DespikedX(.Data.Scans.SetEndsRight(.Data.Scans.SetMap(i)), .Data.DespikedMap(i))
                            StartSet = .Data.Scans.SetEndsRight(m)
                            StopSet = .Data.Scans.SetEndsLeft(m) - 1
                            For j = StartSet To StopSet Step -1
                                If .Data.Scans.DespikedX(j, .Data.ReferenceMap(i)) <= LookingForValue Then Exit For
                            Next j
                            If j <= .Data.Scans.SetEndsLeft(m) Then
                                MsgBox("There are no overlapping regions between scan " & Format(i + 1, "") & _
                                    " and its reference scan, and therefore there would be no data points to subtract to make DeltaC data. Aborting...", _
                                    MsgBoxStyle.Exclamation, TheProgram)
                                .WasAborted = True
                                Exit Sub
                            Else
                                .Data.Scans.SetEndsRight(m) = CShort(j)
                            End If
                        End If

                        ' the y locational matching comes later.
                    Next i
                End If
            End If

            ' allocate a number of SetCounts equal to the number of global data sets
            .MaxFitSets = .Data.Scans.MaxScans 'For convenience down the line, we will avoid using the setmap and simply incorporate current array lengths
            ' SetCounts is sized by MaxScans, not NSets, so it has room for every scan slot.
            ReDim .SetCounts(.MaxFitSets - 1)

            ' merge together uneven length sets into arrays of form 
            ' Array (0 to maxpoints, 0 to fitsets)
            ' where the second index is the set index, and the first is on the inner nested loop
            ' This builds an array of maximum length
            j = 0
            Dim ntemp As Integer ' number of points in each set
            For i = 0 To .NSets - 1
                ' allow scan range to limit post-meniscus data to between endpts (for DeltaC data this limito here is from shorter meniscus of pairs)
                ntemp = .Data.Scans.SetEndsRight(.Data.Scans.SetMap(i)) - .Data.Scans.SetEndsLeft(.Data.Scans.SetMap(i)) + 1
                ' CShort raises an overflow above 32767, which ends in ErrFinished.
                .SetCounts(i) = CShort(ntemp)
                .NPts += ntemp
                ' j is reused as the running maximum, so MaxCount is the longest set and sizes
                ' every column.
                If ntemp > j Then j = ntemp
            Next i
            .MaxCount = CShort(j)
            ' The point index comes first and the set index second; shorter sets are padded at the
            ' end below.
            ReDim .X(.MaxCount - 1, .NSets - 1)
            ReDim .Y(.MaxCount - 1, .NSets - 1)
            ' Weights has a single column shared by all sets.
            ReDim .Weights(.MaxCount - 1, 0)
            For i = 0 To .NSets - 1

                ' Non-DeltaC sets take off their fringe shift and, with matching on, their offset
                ' as one constant per set.
                Lastbase = .Data.Scans.FringeShift(.Data.Scans.SetMap(i))
                ' take into account offset position of corresponding band on global fit 
                'take into account offsetposition of reference scan for deltaC fit
                k = 0
                If .Data.DeltaC Then
                    ' if going back and forth then don't have to subtract the offset back and forth
                    ' The fringeshift operates as shift that is also removed for the reference scan
                    Pmult = .Data.Scans.FringeShift(.Data.Scans.SetMap(i)) - .Data.Scans.FringeShift(.Data.Scans.SetMap(i + .Data.NPairs))
                    If .Data.Scans.DoMatch Then
                        Pmult += .Data.Scans.Offset(.Data.Scans.SetMap(i)) - .Data.Scans.Offset(.Data.Scans.SetMap(i + .Data.NPairs))
                    End If
                    ' We watch out here for limits that may exit between pre- and post-meniscus scans of a deltaC pair
                    ' Such limits are cause by molecular jumps and potentially could come from crashes too.
                    For j = .Data.Scans.SetEndsLeft(.Data.Scans.SetMap(i)) To .Data.Scans.SetEndsRight(.Data.Scans.SetMap(i))
                        .X(k, i) = .Data.Scans.DespikedX(j, .Data.DespikedMap(i))
                        ' Negative zero compares equal to 0, so this turns -0 into +0 and leaves
                        ' every other value unchanged.
                        If .X(k, i) = 0.0F Then .X(k, i) = 0.0F
                        .Y(k, i) = .Data.Scans.DespikedY(j, .Data.DespikedMap(i)) - Pmult

                        ' LookingForValue is reused to receive the interpolated reference at this
                        ' radius, which is then subtracted from Y.
                        .Data.Scans.InterpolateData(.X(k, i), .Data.ReferenceMap(i), LookingForValue)
                        .Y(k, i) -= LookingForValue
                        k += 1
                    Next j
                Else
                    ' take into account offset position of corresponding band on global fit 
                    If .Data.Scans.DoMatch Then
                        Lastbase += .Data.Scans.Offset(.Data.Scans.SetMap(i))
                    End If
                    For j = .Data.Scans.SetEndsLeft(.Data.Scans.SetMap(i)) To .Data.Scans.SetEndsRight(.Data.Scans.SetMap(i))
                        .X(k, i) = .Data.Scans.DespikedX(j, i)
                        .Y(k, i) = .Data.Scans.DespikedY(j, i) - Lastbase
                        If .Data.UseBaseline Then
                            .Data.InterpolateBase(.X(k, i), LookingForValue)
                            .Y(k, i) -= LookingForValue
                        End If
                        k += 1
                    Next j
                End If
                ' insert true end
                .SetCounts(i) = CShort(k)
                If k < .MaxCount Then
                    For j = k To .MaxCount - 1
                        ' Slots past the set's true end are filled with -3.4E+38, close to the
                        ' most negative Single. Code reading X and Y must stop at SetCounts(i) and
                        ' never take these slots as data.
                        .X(j, i) = -3.4E+38
                        .Y(j, i) = -3.4E+38
                    Next j
                End If
            Next i

            .Data.FindDirectoryRoot(.SetLabels, gscnCurrentScans.DataFromRoot)
            ' If DoTIN for first data set (or reset), need to make and initialize TIN.fit
            If gfitCurrentFit.DoTIN And ResetTIN Then SetupTIN()

            .DataLoaded = True
        End With

        ' Parameter bounds are set only on the first load, so this check must run before
        ' DataLoaded is set below.
        If Not gfrmCurrentfrmMain.Fit.DataLoaded Then SetParmBounds()

        ' During the development of variable measures we came across an instance when we wanted two fit objects in the same window.  In this case, they both had to share the same data.
        ' If we removed fitclass.data from the collection, the sharing we need to do on the weight variable measures is automatic.
        gfrmCurrentfrmMain.Fit.DataLoaded = True
        gfrmCurrentfrmMain.IsDirty = True

        Exit Sub

' Any runtime error in the routine lands here, with the fit marked unloaded and aborted; arrays
' already resized are left as they are.
ErrFinished:
        MsgBox("Error: " & Err.Description & " during data set creation.", MsgBoxStyle.Exclamation, TheProgram)
        gfitCurrentFit.DataLoaded = False
        gfitCurrentFit.WasAborted = True

    End Sub

    Sub CheckFringeShift()
        With gscnCurrentScans
            ' Shifts are cleared before the early exit, so non-interference data always ends with
            ' every shift at 0.
            ReDim .FringeShift(.MaxScans - 1)

            ' LSQ  we hope to determine here the rough location of the center of the top 7 fringes at the lowest time point after autotofit
            If Not .Interference Then Exit Sub

            Dim FringeShift As Short
            Dim StartPos As Double, Diff As Double, PrevStartPos As Double
            Dim Stop1 As Integer, AfterMeniscusFlag As Boolean
            Dim I, Start, Index, j As Integer

            FringeShift = 0
            AfterMeniscusFlag = False

            If .FringeShiftPosition > 0 Then
                AfterMeniscusFlag = True
            End If

            ' we should put in a seperate buffer and despiked the data.  This was commented out, but unless we do this on a separate buffer for the specific purpuse of fringeshiftmatching
            ' the despiking should stay
            
            For j = 0 To gscnCurrentScans.MaxScans - 1
                If gscnCurrentScans.ScansIncluded(j) And Len(Trim(gscnCurrentScans.ScanList(j))) > 0 Then
                    'Obtain the spatial domain for low concentration nearest meniscus
                    CheckFringeShifts1(I, Start, Stop1, AfterMeniscusFlag)
                    StartPos = 0.0F
                    For Index = Start To Stop1
                        StartPos += .DespikedY(Index, I)
                    Next Index
                    StartPos /= (Stop1 - Start + 1)
                    'Obtain fringe shift
                    ' on the second and higher scans the fringe shift may sometimes be the wrong place for the sample with a high loading concentration or above the CMC
                    If .DoMatch Then
                        ' With matching on, each window average is moved by its own offset back to
                        ' the level of the first used set, so only jumps beyond the matching count
                        ' as fringe shifts.
                        StartPos = StartPos - .Offset(j) + .Offset(.SetMap(0))
                    End If
                    ' The first included scan keeps a shift of 0.
                    If I > 0 Then
                        Diff = Abs(StartPos - PrevStartPos)
                        ' A jump of more than half a fringe between consecutive scans is counted
                        ' in whole fringes and added to the running shift. CShort rounds half to
                        ' even, so averages of 2.1 then 4.05 differ by 1.95 and add 2.
                        ' PrevStartPos keeps the uncorrected average, so each scan is compared
                        ' with the one before it, not with the first.
                        If Diff > 0.5 Then
                            .FringeShift(j) = FringeShift + CShort(StartPos - PrevStartPos)
                            FringeShift = .FringeShift(j)
                        Else
                            .FringeShift(j) = FringeShift
                        End If
                    End If
                    PrevStartPos = StartPos
                    I += 1
                End If
            Next j
            .FringeShiftOn = True
        End With
    End Sub

    ''' <summary>
    ''' Returns in istart and iend the despiked index window of set j used to measure the fringe
    ''' level. The window is chosen by flag, then by FringeShiftMethod, from the span between the
    ''' first point at or past the meniscus and the last point at or below CellBase.
    ''' </summary>
    Sub CheckFringeShifts1(ByRef j As Integer, ByRef istart As Integer, ByRef iend As Integer, ByRef flag As Boolean)
        Dim at, i As Integer
        Dim menisc As Single
        ' the index [i] starts at 0.
        With gscnCurrentScans
            If Not .DidDespike Then .Despike()
            menisc = .Meniscus
            For i = 0 To .DespikedPoints(j) - 1
                If .DespikedX(i, j) >= menisc Then Exit For
            Next i
            at = i
            ' If no point is at or below CellBase, i ends equal to at.
            For i = CInt(.DespikedPoints(j) - 1) To at + 1 Step -1
                If .DespikedX(i, j) <= .CellBase Then Exit For
            Next i
            If flag Then
                ' Modification:  we are just looking for fringes at the last time point the 7 fringes that were where the fringes were when the AutoToFIt was done

                For i = 0 To .DespikedPoints(j) - 1
                    If .DespikedX(i, j) >= .FringeShiftPosition Then Exit For
                Next i
                at = i
                ' Clamping the centre to 5 .. n-6 keeps the 11-point window at-5 .. at+5 inside
                ' the data. With 100 points, a centre of 3 gives 0 .. 10.
                If at < 5 Then at = 5 'more stable to look 2 fringes before and 4 fringes later
                If at > (.DespikedPoints(j) - 6) Then at = gscnCurrentScans.DespikedPoints(j) - 6 'changed upperbound right fringe
                'more stable to look 2 fringes before and 4 fringes later
                istart = at - 5
                iend = at + 5

                'select between different ways to set of window for fringeshift measure
            ElseIf .FringeShiftMethod = ScanClass.FringeShiftMethods.InsideMeniscus Then
                ' adjust position of window, go further away from meniscus because less chance that high loading gets inside cell
                ' However the problem is if the scan range is limited by truncate QC 
                istart = at + 60
                iend = istart + 120
            ElseIf .FringeShiftMethod = ScanClass.FringeShiftMethods.OuterEighth Then
                'or go the eights method where you start to look outside of the meniscus (which used to work last century)
                istart = CInt(at + 0.875 * (i - at + 1))
                iend = i
            ElseIf .FringeShiftMethod = ScanClass.FringeShiftMethods.MiddleHalf Then
                ' This takes the middle half: at 100 and i 899 give 300 .. 700.
                istart = CInt(at + (i - at + 1) / 4)
                iend = CInt(istart + (i - at + 1) / 2)
            Else
                istart = at
                iend = i
            End If
        End With
    End Sub

    ' Function to delete a data point from scan file
    Friend Sub DeletePointFromFile(ByVal fname As String, ByVal radius As Single, ByVal UConnFlag As Boolean)
        Dim i As Integer, j As Integer, linea As String
        Dim var() As String
        Dim temp, temp1, temp2 As Single

        'Open copy of current scan file.
        Try
            ' File numbers 1 and 2 are fixed, so neither may already be open. The first two lines
            ' are headers and are copied unchanged.
            FileOpen(1, fname, OpenMode.Input)
        Catch Exc As Exception
            MsgBox("Unable to open original scan file " & fname & ". Data point will be deleted internally in this analysis window only.", MsgBoxStyle.Information, TheProgram)
            Exit Sub
        End Try
        Try
            FileOpen(2, "scan.tmp", OpenMode.Output)
        Catch Exc As Exception
            MsgBox("Unable to write altered output. Possibly scan is located on read-only drive. Data point will be deleted internally in this analysis window only.", MsgBoxStyle.Information, TheProgram)
            FileClose()
            Exit Sub
        End Try
        Try
            linea = LineInput(1)
            PrintLine(2, linea)
            linea = LineInput(1)
            PrintLine(2, linea)
            i = 0
            Do
                linea = LineInput(1)
                linea = LTrim(linea)
                var = linea.Split(" "c, ","c, Tab)
                temp = CSng(Val(var(0)))
                ' print out error values as well
                If temp = radius Then
                    ' With UConnFlag the line is kept and rewritten. The first non-empty field
                    ' after the radius is kept as read, and the next is written negated, with
                    ' zero, negative or missing values becoming -1; 0.012 is written as -0.012.
                    If UConnFlag Then
                        j = 1
                        Do
                            If Len(var(j)) > 0 Then
                                temp1 = CSng(Val(var(j))) '[fringes]
                                j += 1
                                Exit Do
                            End If
                            j += 1
                        Loop Until j > UBound(var)
                        temp2 = 0.0                 '[Concentration] 
                        If j <= UBound(var) Then
                            Do
                                If Len(var(j)) > 0 Then
                                    temp2 = CSng(Val(var(j))) '[OD]
                                    Exit Do
                                End If
                                j += 1
                            Loop Until j > UBound(var)
                        End If

                        ' what is the point of the negative???
                        If temp2 > 0 Then
                            temp2 = -temp2
                        Else
                            temp2 = -1
                        End If

                        ' a real kludge but this should be the right format
                        If gscnCurrentScans.Interference Then
                            PrintLine(2, Format(temp, "   0.0000 ") & Format(temp1, " 0.00000E+00;-0.00000E+00") & "    " & Format(temp2, "0.00000E+0000;-0.00000E+0000"))
                        Else
                            PrintLine(2, Format(temp, "   0.0000 ") & Format(temp1, " 0.00000E+0000;-0.00000E+0000") & "  " & Format(temp2, "0.00000E+0000;-0.00000E+0000"))
                        End If
                    Else
                        'nothing
                    End If
                Else
                    ' Other lines are written with their leading blanks replaced by three spaces.
                    PrintLine(2, "   " & linea)
                End If
            Loop Until EOF(1)
            FileClose(1, 2)
        Catch Exc As Exception
            MsgBox("Unable to copy and alter original scan file, aborting. Data point will be deleted internally in this analysis window only.", _
                MsgBoxStyle.Information, TheProgram)
            FileClose()
            Kill("scan.tmp")
            Exit Sub
        End Try
        ' If a backup already exists, the original is deleted instead of renamed, so the .bak
        ' keeps the oldest copy across repeated deletions.
        If Dir(fname & ".bak") <> "" Then
            Try
                Kill(fname)
            Catch Exc As Exception
                MsgBox("Unable to delete original scan file, which appears to previously had a data point removed. Possibly this scan is marked as read-only. " & _
                    "Data point will be deleted internally in this analysis window only.", _
                    MsgBoxStyle.Information, TheProgram)
                Kill("scan.tmp")
                Exit Sub
            End Try
        Else
            Try
                Rename(fname, fname & ".bak")
            Catch Exc As Exception
                MsgBox("Unable to rename original scan file as backup. Possibly scan is located on read-only drive. Data point will be deleted internally in this analysis window only.", _
                    MsgBoxStyle.Information, TheProgram)
                Kill("scan.tmp")
                Exit Sub
            End Try
        End If
        ' scan.tmp is relative to the current directory, not to the scan's folder.
        Rename("scan.tmp", fname)
    End Sub

    ''' <summary>
    ''' index is the position among included, non-blank scans, which is the despiked index, and pt
    ''' is the point within that set. The same point is then removed from the raw arrays of the
    ''' matching scan slot.
    ''' </summary>
    Public Sub DeletePointFromRawArrays(ByVal index As Integer, ByVal pt As Integer, ByVal DoFile As Boolean, ByVal UConnFlag As Boolean)
        ' deletes x and y arrays for a global fit, writes to opened scan file, and 
        Dim i, k, s, t As Integer
        Dim ttemp As Single

        With gscnCurrentScans
            'datapoint to be deleted
            ttemp = .DespikedX(pt, index)
            'rewrite despike arrays without datapoint to be deleted
            For i = pt To .DespikedPoints(index) - 2
                k = i + 1
                .DespikedX(i, index) = .DespikedX(k, index)
                .DespikedY(i, index) = .DespikedY(k, index)
            Next i
            .DespikedPoints(index) -= 1

            ' identify raw data set
            k = 0
            For i = 0 To .MaxScans - 1
                If (.ScansIncluded(i)) And (Len(Trim(.ScanList(i))) > 0) Then
                    If k = index Then
                        s = i
                        Exit For
                    End If
                    k += 1
                End If
            Next i
            For i = 0 To .SetPoints(s) - 1
                ' The raw point is found by exact X equality with the deleted despiked point.
                If .RawX(i, s) = ttemp Then
                    t = i
                    Exit For
                End If
            Next i
            ' remove point from raw data set
            For i = t To .SetPoints(s) - 2
                k = i + 1
                .RawX(i, s) = .RawX(k, s)
                .RawY(i, s) = .RawY(k, s)
            Next i
            .SetPoints(s) -= 1

            ' rewrite data file without deleted point
            If DoFile Then DeletePointFromFile(.ScanDirectories(s) & System.IO.Path.DirectorySeparatorChar & .ScanList(s), ttemp, UConnFlag)

        End With
    End Sub

    Sub MatchYWithDeviation(ByRef rms As Single)
        On Error GoTo ErrFinished

        Dim i, j, k, nfits, ipt, OurStart, OurStop, tw As Integer
        Dim Intensity1 As Single, Intensity2 As Single, Midpoint1 As Single
        Dim w, rmsmatchy As Single
        Dim dPtsWin As Single

        nfits = gfitCurrentFit.Data.NPairs
        With gscnCurrentScans
            ' Offsets are cleared before any early exit, so with matching off, or for data that is
            ' neither interference nor pseudo-absorbance, every offset is 0.
            ReDim .Offset(.MaxScans - 1)
            If (Not .Interference) And (Not .PseudoAbsorbance) Then Exit Sub
            If .DoMatch = 0 Then Exit Sub
            If Not .DidDespike Then Call gscnCurrentScans.Despike()
            For i = 0 To .UsedScans - 1
                k = .SetMap(i)
                If (i = 0) And (.Interference) Then
                    'in case of interference the y may have shifted upward too far
                    dPtsWin = (.DespikedX(.DespikedPoints(0) - 1, 0) - .DespikedX(0, 0)) / (.DespikedPoints(0) - 1)
                    'window around meniscus
                    OurStart = CInt((.MatchLeft - .DespikedX(0, 0)) / dPtsWin)
                    OurStop = CInt(OurStart + (.MatchRight - .MatchLeft) / dPtsWin)
                Else
                    FindMatchIndices(OurStart, OurStop, i)
                End If
                Intensity1 = 0.0F
                For j = OurStart To OurStop
                    Intensity1 += .DespikedY(j, i)
                Next j
                ' Offset is the mean Y in the match window, stored by scan slot k rather than by
                ' set index i.
                .Offset(k) = Intensity1 / (OurStop - OurStart + 1)
            Next i

            If gfitCurrentFit.Data.DeltaC Then
                ' DeltaC covers both sample and reference scans, 2 * NPairs sets.
                ipt = 2 * nfits
            Else : ipt = .UsedScans
            End If

            For i = 0 To ipt - 1
                ' For interference data every set reuses the window left from the last pass of the
                ' loop above.
                If Not .Interference Then
                    FindMatchIndices(OurStart, OurStop, i)
                End If
                Midpoint1 = 0.0F : Intensity1 = 0.0F : Intensity2 = 0.0F
                For j = OurStart To OurStop
                    k = .SetMap(i)
                    w = .DespikedY(j, i) - .Offset(k)
                    Midpoint1 += w : Intensity2 += w ^ 2
                Next j
                rmsmatchy += Intensity2 - ((Midpoint1 ^ 2) / (OurStop - OurStart + 1))
                tw += OurStop - OurStart + 1
            Next i
            rms = CSng(Sqrt(rmsmatchy / tw))
        End With
        Exit Sub

ErrFinished:
        MsgBox("Error during computation of Y matching and deviations: " & Err.Description, MsgBoxStyle.Exclamation, TheProgram)
    End Sub

    ' formerly "Sub TheYLab(...)"
    Friend Sub SetYLabel()
        If gscnCurrentScans.Interference Then
            gfitCurrentFit.TheYLabel = "c [fringes]"
        ElseIf gscnCurrentScans.Fluorescence Then
            gfitCurrentFit.TheYLabel = "c [fluorescence intensity]"
        Else
            gfitCurrentFit.TheYLabel = "c [OD]"
        End If
        If gfitCurrentFit.Data.DeltaC Then
            ' The delta- prefix is added after the unit label is picked, for any detector type.
            gfitCurrentFit.TheYLabel = "delta-" & gfitCurrentFit.TheYLabel
        End If
    End Sub

    ''' <summary>
    ''' S is in units of 1e-13 s and SampleTemp in degrees Celsius, and only Vbar(0) is used. When
    ''' Vbar(0) times SolventDensity is 1 or more there is no error; the result is 0 or NaN.
    ''' </summary>
    Friend Function DfromS(ByVal S As Single) As Single
        ' 1.3806e-16 erg/k, but in cm2g/s2 =1e7 therefore 1.3806e-09
        DfromS = CSng((1.380658E-09 * (gscnCurrentScans.SampleTemp + 273.15)) / _
            (0.5654866776461622 * gfitCurrentFit.Data.SolventViscosity * Sqrt(gfitCurrentFit.Data.Vbar(0) * 0.01 * gfitCurrentFit.Data.SolventViscosity * S * 1.0E-13 / _
            (2 * (1 - (gfitCurrentFit.Data.Vbar(0) * gfitCurrentFit.Data.SolventDensity))))))
    End Function

End Module
