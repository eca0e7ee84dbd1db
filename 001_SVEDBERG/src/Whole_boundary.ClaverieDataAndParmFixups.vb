' Moves Claverie simulation results into the shared scan store, writes them out as numbered scan
' files, redraws fit and residual curves, and resets fit-parameter values, statuses and bounds.
' TransferClavData fills gscnCurrentScans from a radius-by-scan array. WriteClavData later reads
' those same arrays (RawX, RawY, RPM, ElapsedTime, ForceIntegral) to write one text file per scan,
' so the transfer has to run first. UpdateFitGraph copies the fit, optional TIN and residual
' arrays of gfitCurrentFit into graph subsets in a fixed order. The two fixup routines and
' SetParmBounds all work on gfitCurrentFit, whose parameters come as triplets per species followed
' by cell-wide entries; the fixups rebuild the map from fittable parameters to fit indices after
' changing statuses.
Imports System.Drawing.Color
Imports System.Math
Imports Microsoft.VisualBasic.ControlChars
Imports Microsoft.VisualBasic.FileIO
Imports System.IO
Imports System.Runtime.InteropServices
Imports Utility_DP_SE
Imports MyControls
Imports System.Drawing
Imports Gigasoft.ProEssentials.Api
Partial Module Whole_boundary

    ''' <summary>
    ''' Zero until WriteClavData first runs, then -1, so Not cj is true only on the first call and
    ''' the explanation of the file naming is shown once while the program runs.
    ''' </summary>
    Private cj As Integer

    ''' <summary>
    ''' CData holds radii in column 0 and one simulated scan in each later column (rows are radial
    ''' points), so scan k is read from column k+1. When Check1 is enabled and ticked, the
    ''' simulation is added onto the scans already loaded instead of replacing them.
    ''' </summary>
    Public Sub TransferClavData(ByRef CData(,) As Single, ByRef revs As Integer,
                          ByRef etime() As Single, ByRef S As Single, ByRef D As Single, ByVal cform As ClavForm)
        Dim DoNoise, DidNoise As Boolean, SigmaBit As Single, OKBit As Integer, VarSeed As Single,
            TextBit As String, Set0Resid As Short, Total As Integer,
            OldPoints As Short, SPoints As Short, RPoints As Short, Point As Integer, Scan As Integer
        ' A positive Noise setting turns on Gaussian noise with that standard deviation, and Ran0
        ' is called with -1 before any GaussNoise draw.
        If gclvCurrentClavParms.Noise > 0 Then
            DoNoise = True
            SigmaBit = gclvCurrentClavParms.Noise
            OKBit = -1
            VarSeed = RANDOM.Ran0(OKBit)
        End If
        ' The summing path keeps the noise flag set if either the old data or this simulation
        ' carried noise, and it prefixes the new comment with the comment of the existing scan 0.
        If cform.Check1.Enabled = True And cform.Check1.Checked = True Then
            DidNoise = True
            If DoNoise = True Or gfrmCurrentfrmMain.ClaverieHasNoise = True Then
                gfrmCurrentfrmMain.ClaverieHasNoise = True
            Else
                gfrmCurrentfrmMain.ClaverieHasNoise = False
            End If

            gfrmCurrentfrmMain.ClaverieSummed = True
            TextBit = gscnCurrentScans.Comment(0) & " + c=" & Format(gclvCurrentClavParms.LoadC) & " s=" &
                      Format(gclvCurrentClavParms.S) & " D=" & Format(gclvCurrentClavParms.D)
        Else
            gfrmCurrentfrmMain.ClaverieHasNoise = DoNoise
            gfrmCurrentfrmMain.ClaverieSummed = False
            TextBit = "sim c=" & Format(gclvCurrentClavParms.LoadC) & " s=" & Format(gclvCurrentClavParms.S) & " D=" &
                      Format(gclvCurrentClavParms.D)
        End If
        If DoNoise Then
            TextBit = TextBit & " n=" & Format(SigmaBit) & " rms"
        End If

        ' Caps the comment at 127 characters before it is copied into every scan.
        If Len(TextBit) > 127 Then TextBit = Left(TextBit, 127)

        ' UBound of the second dimension equals the number of scans because column 0 holds radii.
        ' The array size is rounded up to a multiple of ten: 23 scans give 30 slots, and 20 stay
        ' 20.
        OldPoints = UBound(CData, 2)
        If OldPoints Mod 10 <> 0 Then
            SPoints = 10 * (OldPoints \ 10) + 10
        Else
            SPoints = OldPoints
        End If
        ' The second argument to ReDimSetArrays differs between summing onto existing RawY values
        ' and replacing them.
        If DidNoise Then
            gscnCurrentScans.ReDimSetArrays(SPoints, False)
        Else
            gscnCurrentScans.ReDimSetArrays(SPoints, True)
        End If

        ' Interference must be set before the loop because each scan's file-name suffix (.ip0 or
        ' .ra0) depends on it.
        If cform.optInt.Checked Then
            gscnCurrentScans.Interference = True
        Else
            gscnCurrentScans.Interference = False
        End If
        If cform.optFluor.Checked Then
            gscnCurrentScans.Fluorescence = True
        Else
            gscnCurrentScans.Fluorescence = False
        End If

        For Total = 0 To OldPoints - 1
            ' RPoints is the number of radial rows, and every scan gets the same count.
            RPoints = UBound(CData, 1) + 1
            Scan = Total + 1
            For Point = 0 To RPoints - 1
                gscnCurrentScans.RawX(Point, Total) = CData(Point, 0)
                ' In summing mode the new values are added to RawY already in the store; otherwise
                ' they overwrite it. Noise, if on, is added after either case.
                If DidNoise Then
                    gscnCurrentScans.RawY(Point, Total) += CData(Point, Scan)
                Else
                    gscnCurrentScans.RawY(Point, Total) = CData(Point, Scan)
                End If

                If DoNoise Then _
                    gscnCurrentScans.RawY(Point, Total) += SigmaBit * RANDOM.GaussNoise(1)
            Next Point
            gscnCurrentScans.SetPoints(Total) = RPoints
            gscnCurrentScans.RPM(Total) = revs
            gscnCurrentScans.Temperature(Total) = 20.0F
            gscnCurrentScans.ElapsedTime(Total) = etime(Total)
            gscnCurrentScans.Comment(Total) = TextBit

            If cform.optAbs.Checked Then
                gscnCurrentScans.Wavelength(Total) = 280
            Else
                gscnCurrentScans.Wavelength(Total) = 675
            End If
            gscnCurrentScans.NumAverages(Total) = 1
            ' Stores omega squared times t, with omega = pi*rpm/30 in rad/s. At 60000 rpm omega is
            ' about 6283 rad/s, so 3600 s gives about 1.42E+11.
            gscnCurrentScans.ForceIntegral(Total) = (PI * revs / 30) ^ 2 * gscnCurrentScans.ElapsedTime(Total)
            gscnCurrentScans.ScanList(Total) = Format(Total, "00000")

            If gscnCurrentScans.Interference Then gscnCurrentScans.ScanList(Total) &= ".ip0" Else gscnCurrentScans.ScanList(Total) &= ".ra0"
            gscnCurrentScans.ScanDirectories(Total) = ""
            gscnCurrentScans.ScansIncluded(Total) = True
        Next Total
        ' Set to the scan count; with 23 scans the highest filled index is 22 and this holds 23.
        gscnCurrentScans.HighestIndex = OldPoints
        gfitCurrentFit.IsNewData = True
        gscnCurrentScans.Meniscus = gclvCurrentClavParms.Meniscus
        Set0Resid = -1
        gscnCurrentScans.DidDespike = False
        gfitCurrentFit.DataLoaded = False
        gscnCurrentScans.ScansLoaded = True

        ' Automatic fringe and jitter handling are switched off and fringe matching is reset for
        ' the newly loaded simulated data.
        gfrmCurrentfrmMain.chkFringeAuto.Checked = False
        gfrmCurrentfrmMain.chkJitterAuto.Checked = False

        gscnCurrentScans.DoMatch = 0
        gscnCurrentScans.FringeShiftOn = False
    End Sub

    ''' <summary>
    ''' Asks for a folder and a comment, then writes each scan of gscnCurrentScans as a text file
    ''' named with a five-digit sequence number and an .IP1 (interference) or .RA1 (absorbance)
    ''' extension. ScanList and ScanDirectories are updated to the written names.
    ''' </summary>
    Public Sub WriteClavData()
        Dim xxx As Single, StartPoint, Point, WorkingSet, Zimm, ScanSeq As Integer, OKBit, UseMeniscus As Boolean
        Dim xs, OutString, Line1, Prefix, CommentLine As String
        Dim WorkingScan As Integer
        On Error Resume Next
        ' When the simulation starts at the meniscus, every file gets zero-valued points padded in
        ' front of the data.
        If gclvCurrentClavParms.Inner = gclvCurrentClavParms.Meniscus Then UseMeniscus = True
        If gscnCurrentScans.Interference Then OutString = "00001.IP1" Else OutString = "00001.ra1"

        If Not cj Then MsgBox("Filenames will be sequential, normally starting with " & OutString & ".  " &
                              "You may use the following dialog box to specify the folder in which to place these files (or to create a new folder if needed). If files already exist within the sequence that will be written, you will later be asked whether you wish to overwrite them or to append these new simulated data to the existing file sequence.",
                              MsgBoxStyle.Information, TheProgram)
        cj = -1

        Dim fbdChooser As New FolderBrowserDialog
        Dim outPath As String
        fbdChooser.Description = "Select Folder for Claverie Scans"
        fbdChooser.ShowNewFolderButton = True
        If gfitCurrentFit.DataFromDirectory <> "" Then fbdChooser.SelectedPath = gfitCurrentFit.DataFromDirectory
        If fbdChooser.ShowDialog() = DialogResult.OK Then
            ' Changing the working directory lets Dir, Kill and FileOpen below use bare file names
            ' inside the chosen folder.
            ChDir(fbdChooser.SelectedPath)
            outPath = fbdChooser.SelectedPath
            gfitCurrentFit.DataFromDirectory = outPath
            StartPoint = 1
            ScanSeq = gclvCurrentClavParms.NumSets
            ' Only names 1..NumSets are checked, and the first existing file is enough to ask the
            ' overwrite question.
            For WorkingScan = 1 To ScanSeq
                If gscnCurrentScans.Interference Then
                    OutString = Format(WorkingScan, "00000") & ".IP1"
                Else
                    OutString = Format(WorkingScan, "00000") & ".RA1"
                End If
                If Len(Dir(OutString)) Then OKBit = True : Exit For
            Next WorkingScan

            If OKBit Then
                If MsgBox(
                           "Files exist that will be overwritten.  Overwrite them (Yes) or append these new data as higher numbers in the same sequence (No)?",
                           MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, TheProgram) =
                       vbYes Then
                    StartPoint = 1
                Else
                    ' Appending starts looking at NumSets+1 and stops at the first free name. With
                    ' 10 sets and files 00001 to 00015 present, StartPoint becomes 16 and files
                    ' 00016 to 00025 are written.
                    StartPoint = ScanSeq
                    Do
                        StartPoint += 1
                        If gscnCurrentScans.Interference Then
                            OutString = Format(StartPoint, "00000") & ".IP1"
                        Else
                            OutString = Format(StartPoint, "00000") & ".RA1"
                        End If
                    Loop Until Len(Dir(OutString)) = 0
                End If
            End If
            On Error GoTo ErrorHandler
            Do
                CommentLine = gscnCurrentScans.Comment(0)
                ' Repeats with a beep until the entered comment is shorter than 256 characters;
                ' the box starts with the comment of scan 0.
                Do
                    CommentLine = InputBox("Input comment line or hit Enter or 'OK' to accept the one shown.", TheProgram, CommentLine)
                    If Len(CommentLine) > 255 Then Beep()
                Loop Until Len(CommentLine) < 256
                If CommentLine = "" Then
                    ' OkCancel Or AbortRetryIgnore combines to the Yes/No/Cancel button set the
                    ' prompt text describes. No restarts the comment entry with the original
                    ' default, Cancel writes nothing, and Yes keeps the blank comment.
                    Point = MsgBox(
                                       "Do you want a blank comment string (Yes) or do you want an opportunity to re-enter a non-blank comment line (No), or to cancel writing the files to disk (Cancel)?",
                                       MsgBoxStyle.OkCancel Or MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.Question,
                                       "Write Claverie Data")
                    If Point = vbNo Then Continue Do
                    If Point = vbCancel Then Exit Sub
                End If
                Exit Do
            Loop

            Cursor.Current = Cursors.WaitCursor

            For WorkingSet = 0 To ScanSeq - 1
                If gscnCurrentScans.Interference Then
                    OutString = Format(WorkingSet + StartPoint, "00000") & ".IP1"
                Else
                    OutString = Format(WorkingSet + StartPoint, "00000") & ".RA1"
                End If
                gscnCurrentScans.ScanList(WorkingSet) = OutString
                gscnCurrentScans.ScanDirectories(WorkingSet) = outPath

                ' Deleting first matters because Binary mode writes from the start without cutting
                ' off a longer old file, which would leave its tail behind.
                If Len(Dir(OutString)) Then Kill(OutString)
                FileOpen(1, OutString, OpenMode.Binary)
                Line1 = CommentLine & vbCrLf
                If gscnCurrentScans.Interference Then
                    Prefix = "P"
                Else
                    Prefix = "R"
                End If
                ' Header line: optics letter, " 1 20.0", the speed (Str adds a leading space),
                ' whole seconds, the omega-squared-t value, then the wavelength fields.
                Prefix &= " 1 20.0" & Str(gscnCurrentScans.RPM(WorkingSet)) & " " &
                          Format(gscnCurrentScans.ElapsedTime(WorkingSet), "#######") & " "
                xs = Format(gscnCurrentScans.ForceIntegral(WorkingSet), "0.0000E-00")
                ' Keeps the seven characters of mantissa and E plus the last two exponent
                ' characters, so 1.4212E11 passes through unchanged.
                xs = Left(xs, 7) & Right(xs, 2)
                If gscnCurrentScans.Interference Then
                    Prefix &= xs & " 675 " & Format(gscnCurrentScans.RPM(WorkingSet) / 1000)
                Else
                    Prefix &= xs & " 280 1"
                End If

                Line1 &= Prefix & vbCrLf
                If UseMeniscus Then
                    ' The pad uses the spacing between the first two radii and covers 0.05 before
                    ' the first radius. A spacing of 0.001 gives 50 zero points, and 0.003 gives
                    ' 16.67, which rounds to 17 when stored in the Integer.
                    xxx = gscnCurrentScans.RawX(1, WorkingSet) - gscnCurrentScans.RawX(0, WorkingSet)
                    Zimm = 0.05 / xxx

                    If gscnCurrentScans.Interference Then
                        For Point = 0 To Zimm - 1
                            Line1 &=
                                "   " & Format(gscnCurrentScans.RawX(0, WorkingSet) - 0.05 + Point * xxx, "0.0000 ") &
                                "  " & Format(0, " 0.00000E+00;-0.00000E+00") & vbCrLf
                        Next Point
                    Else
                        For Point = 0 To Zimm - 1
                            Line1 &=
                                "   " & Format(gscnCurrentScans.RawX(0, WorkingSet) - 0.05 + Point * xxx, "0.0000 ") &
                                "  " & Format(0, " 0.00000E+0000;-0.00000E+0000") & "   0.00000E+0000" & vbCrLf
                        Next Point
                    End If

                    ' The first real point is set to the loading concentration, so the step from
                    ' the zero pad to LoadC appears at the meniscus.
                    gscnCurrentScans.RawY(0, WorkingSet) = gclvCurrentClavParms.LoadC
                End If
                For Point = 0 To gscnCurrentScans.SetPoints(WorkingSet) - 1
                    xs = "   " & Format(gscnCurrentScans.RawX(Point, WorkingSet), "0.0000 ")
                    xxx = gscnCurrentScans.RawY(Point, WorkingSet)
                    ' Values below 1E-37 in magnitude are written as exact zero.
                    If Abs(xxx) < 1.0E-37 Then xxx = 0
                    ' Interference lines have two columns with two-digit exponents; absorbance
                    ' lines use four-digit exponents and a third column that is always zero.
                    If gscnCurrentScans.Interference Then
                        xs &= "  " & Format(xxx, " 0.00000E+00;-0.00000E+00") & vbCrLf
                    Else
                        xs &= "  " & Format(xxx, " 0.00000E+0000;-0.00000E+0000") & "   0.00000E+0000" & vbCrLf
                    End If
                    Line1 &= xs
                Next Point
                FilePut(1, Line1)
                FileClose()
            Next WorkingSet
            gfitCurrentFit.DataFromDirectory = outPath
            Cursor.Current = Cursors.Default
        Else
            gfitCurrentFit.WasAborted = False
        End If
        Exit Sub
        On Error Resume Next
ErrorHandler:
        ' Any error after the comment step ends the whole write with a message naming the file in
        ' progress, and the cursor is restored and any open file closed.
        MsgBox(
                   "Error: " & ErrorToString() & " during writing of Claverie data set " & OutString & "  Aborting...",
                   MsgBoxStyle.Critical, TheProgram)
        Cursor.Current = Cursors.Default
        FileClose()
    End Sub

    ''' <summary>
    ''' Pushes the fitted curves, an optional TIN curve and the scaled residuals into the graph's
    ''' subsets through one reused buffer of gra.PeData.Points values.
    ''' </summary>
    Public Sub UpdateFitGraph(ByVal gra As MyControls.MyPesgo)
        Dim FitGraph As WBFit, GWC() As Single,
            Modulus, Num,
            Count, ID,
            RowNum,
            StartBit, EndBit As Integer,
            HorScale,
            ResHorScale As Integer

        FitGraph = gfitCurrentFit

        ReDim GWC(gra.PeData.Points - 1)
        ' With every-Nth display on, only sets 0, N, 2N... are drawn. Num counts them: 10 sets
        ' with N=3 gives 1+9\3 = 4 (sets 0, 3, 6 and 9).
        Modulus = If(FitGraph.GraphOptions.DisplayEveryN, FitGraph.GraphOptions.N, 1)
        Num = 1 + (FitGraph.NSets - 1) \ Modulus

        For ID = 0 To gfitCurrentFit.NSets - 1 Step Modulus
            For Count = 0 To FitGraph.SetCounts(ID) - 1
                GWC(Count) = FitGraph.YFit(Count, ID)
            Next Count
            ' Entries past a shorter set's length are filled with -3.4E+38 so they never keep
            ' values left from the previous set.
            If FitGraph.SetCounts(ID) < gra.PeData.Points Then
                StartBit = FitGraph.SetCounts(ID)
                EndBit = gra.PeData.Points - 1
                For Count = StartBit To EndBit
                    GWC(Count) = -3.4E+38F
                Next Count
            End If
            ' Fit curves go to odd subsets 2k+1, where k is the displayed position; set 6 with
            ' Modulus 3 is k=2 and starts at 5*Points. ID/Modulus is exact because ID steps by
            ' Modulus.
            PEvsetEx(gra.PeSpecial.HObject, 2140, CInt((2 * (ID / Modulus) + 1) * gra.PeData.Points), gra.PeData.Points,
                     GWC, 0)
        Next ID
        If FitGraph.DoTIN Then
            For RowNum = 0 To FitGraph.TinPts - 1
                GWC(RowNum) = FitGraph.TIN(RowNum, 1)
            Next RowNum
            ' The TIN curve takes subset 2*Num, which pushes the first residual subset up by one.
            PEvsetEx(gra.PeSpecial.HObject, 2140, CInt(2 * Num * gra.PeData.Points), gra.PeData.Points,
                     GWC, 0)

            HorScale = 2 * Num + 1
        Else
            HorScale = 2 * Num
        End If
        ' Residuals are recomputed before they are copied, so they match the YFit values just
        ' drawn.
        FitGraph.CalcResiduals(False)

        ' The residual Y scale is applied with axis 1 as the working axis, and axis 0 is restored
        ' afterwards.
        gra.PeGrid.WorkingAxis = 1
        SetResidualYScale(gra)
        gra.PeGrid.WorkingAxis = 0
        For ID = 0 To FitGraph.NSets - 1 Step Modulus
            For Count = 0 To FitGraph.SetCounts(ID) - 1
                GWC(Count) = FitGraph.Resid(Count, ID) * FitGraph.YScaleFactor
            Next Count
            If FitGraph.SetCounts(ID) < gra.PeData.Points Then
                StartBit = FitGraph.SetCounts(ID)
                EndBit = gra.PeData.Points - 1
                For Count = StartBit To EndBit
                    GWC(Count) = -3.4E+38F
                Next Count
            End If
            ' Residual subsets follow the fits and TIN in display order. With Num=4 and no TIN
            ' they are subsets 8 to 11.
            ResHorScale = CInt((HorScale + ID / Modulus) * gra.PeData.Points)
            PEvsetEx(gra.PeSpecial.HObject, 2140, ResHorScale, gra.PeData.Points, GWC, 0)
        Next ID
        gra.PeFunction.ReinitializeResetImage()
        gra.Refresh()
        FitGraph = Nothing
    End Sub
    ''' <summary>
    ''' Copies parameters 9 to 11 (values and statuses) into 18 to 20, resets the three triplets 9
    ''' to 17 to fixed defaults, and renumbers the fittable parameters.
    ''' </summary>
    Public Sub RestoreParmsFixup()
        Dim OldFixed, Count, FoundOne As Integer, FitSeq As WBFit
        FitSeq = gfitCurrentFit
        FitSeq.Parms(18) = FitSeq.Parms(9)
        FitSeq.Parms(19) = FitSeq.Parms(10)
        FitSeq.Parms(20) = FitSeq.Parms(11)
        '*** Set the error baseline to what it was BEFORE we began performing the Error Analysis
        FitSeq.ParmsFitted(18) = FitSeq.ParmsFitted(9)
        FitSeq.ParmsFitted(19) = FitSeq.ParmsFitted(10)
        FitSeq.ParmsFitted(20) = FitSeq.ParmsFitted(11)

        '*** Set the M, S, and D values to their default values
        For Count = 3 To 5
            ' Count 3, 4 and 5 address the triplets starting at 9, 12 and 15, each set to -87, 10
            ' and 3 and marked NotFittable.
            FitSeq.Parms(3 * Count) = -87
            FitSeq.Parms(3 * Count + 1) = 10
            FitSeq.Parms(3 * Count + 2) = 3
            FitSeq.ParmsFitted(3 * Count) = NLLSQClass.ParmStatusEnum.NotFittable
            FitSeq.ParmsFitted(3 * Count + 1) = NLLSQClass.ParmStatusEnum.NotFittable
            FitSeq.ParmsFitted(3 * Count + 2) = NLLSQClass.ParmStatusEnum.NotFittable
        Next Count

        ' Status values above -1 count as fittable and are replaced by consecutive fit indices,
        ' with ParmsMap going the other way. If parameters 0, 1, 2 and 18 are fittable, they
        ' become 0 to 3 and ParmsMap(3) = 18.
        FoundOne = -1
        For Count = 0 To FitSeq.MaxParms - 1
            OldFixed = FitSeq.ParmsFitted(Count)
            If OldFixed > -1 Then
                FoundOne += 1
                FitSeq.ParmsFitted(Count) = FoundOne
                FitSeq.ParmsMap(FoundOne) = Count
            Else
                FitSeq.ParmsMap(Count) = -1
            End If
        Next Count
        FitSeq = Nothing
    End Sub

    ''' <summary>
    ''' Moves the triplet at 12 to 14 (values, statuses and bounds) into 18 to 20, resets triplets
    ''' 12 and 15 to fixed defaults, renumbers the fittable parameters and then calls
    ''' EstablishLabels.
    ''' </summary>
    Public Sub RestoreParmsFixup2()
        Dim FoundOne, Count, OldFixed As Integer, FitSeq As WBFit

        FitSeq = gfitCurrentFit
        ' Grows the three parameter arrays to index 21 so slots 18 to 20 exist; Preserve keeps the
        ' values already there.
        If UBound(FitSeq.Parms) < 21 Then
            ReDim Preserve FitSeq.Parms(21)
            ReDim Preserve FitSeq.ParmsFitted(21)
            ReDim Preserve FitSeq.ParmsMap(21)
        End If
        FitSeq.Parms(18) = FitSeq.Parms(12)
        FitSeq.Parms(19) = FitSeq.Parms(13)
        FitSeq.Parms(20) = FitSeq.Parms(14)
        '*** Set the error baseline to what it was BEFORE we began performing the Error Analysis
        FitSeq.ParmsFitted(18) = FitSeq.ParmsFitted(12)
        FitSeq.ParmsFitted(19) = FitSeq.ParmsFitted(13)
        FitSeq.ParmsFitted(20) = FitSeq.ParmsFitted(14)

        '*** Set these values back to defaults
        FitSeq.Parms(12) = Log(0.01)
        FitSeq.Parms(13) = 10
        FitSeq.Parms(14) = 4
        FitSeq.ParmsFitted(12) = NLLSQClass.ParmStatusEnum.NotFittable
        FitSeq.ParmsFitted(13) = NLLSQClass.ParmStatusEnum.NotFittable
        FitSeq.ParmsFitted(14) = NLLSQClass.ParmStatusEnum.NotFittable

        FitSeq.Parms(15) = Log(0.01)
        FitSeq.Parms(16) = 12
        FitSeq.Parms(17) = 3
        FitSeq.ParmsFitted(15) = NLLSQClass.ParmStatusEnum.NotFittable
        FitSeq.ParmsFitted(16) = NLLSQClass.ParmStatusEnum.NotFittable
        FitSeq.ParmsFitted(17) = NLLSQClass.ParmStatusEnum.NotFittable
        ' Bounds are copied after the defaults are set, but the defaults change no bounds, so
        ' slots 18 to 20 get the original bounds of 12 to 14.
        FitSeq.ParmBounds(18, 0) = FitSeq.ParmBounds(12, 0)
        FitSeq.ParmBounds(18, 1) = FitSeq.ParmBounds(12, 1)
        FitSeq.ParmBounds(19, 0) = FitSeq.ParmBounds(13, 0)
        FitSeq.ParmBounds(19, 1) = FitSeq.ParmBounds(13, 1)
        FitSeq.ParmBounds(20, 0) = FitSeq.ParmBounds(14, 0)
        FitSeq.ParmBounds(20, 1) = FitSeq.ParmBounds(14, 1)

        FoundOne = -1
        For Count = 0 To FitSeq.MaxParms - 1
            OldFixed = FitSeq.ParmsFitted(Count)
            If OldFixed > -1 Then
                FoundOne += 1
                FitSeq.ParmsFitted(Count) = FoundOne
                FitSeq.ParmsMap(FoundOne) = Count
            Else
                FitSeq.ParmsMap(Count) = -1
            End If
        Next Count
        FitSeq = Nothing
        EstablishLabels()
    End Sub


    ''' <summary>
    ''' Rebuilds every parameter bound, with column 0 as the lower and column 1 as the upper limit.
    ''' Species triplets are amplitude, S and D at 3i, 3i+1 and 3i+2, followed by cell-wide entries
    ''' from 3*MaxSpecies up.
    ''' </summary>
    Public Sub SetParmBounds()
        Dim Index As Integer, OldInt, Fake As Single, FitSeq As WBFit

        FitSeq = gfitCurrentFit
        ' ReDim without Preserve clears all bounds to zero, and the slots not set here stay zero.
        ReDim FitSeq.ParmBounds(GNLLSQ_Pre_Post.TrueMaxParms - 1, 1)
        FitSeq.ParmBounds(0, 0) = 0.00001
        ' The amplitude ceiling and the range of slot 3*MaxSpecies+2 depend on the optics:
        ' interference, fluorescence or absorbance.
        If gscnCurrentScans.Interference Then
            FitSeq.ParmBounds(0, 1) = 50            'nominal fringe bound
            FitSeq.ParmBounds(3 * FitSeq.MaxSpecies + 2, 0) = -10
            FitSeq.ParmBounds(3 * FitSeq.MaxSpecies + 2, 1) = 40
        ElseIf gscnCurrentScans.Fluorescence Then
            FitSeq.ParmBounds(0, 1) = 4096
            FitSeq.ParmBounds(3 * FitSeq.MaxSpecies + 2, 0) = -100
            FitSeq.ParmBounds(3 * FitSeq.MaxSpecies + 2, 1) = 100
        Else
            FitSeq.ParmBounds(0, 1) = 5             'Absorbance bound
            FitSeq.ParmBounds(3 * FitSeq.MaxSpecies + 2, 0) = -0.5
            FitSeq.ParmBounds(3 * FitSeq.MaxSpecies + 2, 1) = 1
        End If
        ' SetMap has to be current because it turns set numbers into scan indices for the
        ' ForceIntegral lookups below.
        gfitCurrentFit.Data.MakeSetMap(False)
        ' X with fewer than six set columns cannot supply set 4, so fixed S limits of 0.2 to 20
        ' are used.
        If UBound(gfitCurrentFit.X, 2) < 5 Then     'assume some form of Claverie
            gfitCurrentFit.ParmBounds(1, 0) = 0.2
            gfitCurrentFit.ParmBounds(1, 1) = 20
        Else 'assume normal adjustment to valid range for S
            ' Upper S = 1E13*ln(r/m)/(omega squared t) in Svedbergs, using the last radius of set
            ' 4. For m=6.0, r=7.0 and 1.421E+11 this gives about 10.85. The lower limit uses a
            ' boundary that moved only 0.05 by the last set.
            gfitCurrentFit.ParmBounds(1, 1) =
                10000000000000.0 * Log(gfitCurrentFit.X(gfitCurrentFit.SetCounts(4) - 1, 4) / gscnCurrentScans.Meniscus) /
                gscnCurrentScans.ForceIntegral(gscnCurrentScans.SetMap(4))
            gfitCurrentFit.ParmBounds(1, 0) = 10000000000000.0 * Log(
                (gscnCurrentScans.Meniscus + 0.05) / gscnCurrentScans.Meniscus) /
                gscnCurrentScans.ForceIntegral(
                    gscnCurrentScans.SetMap(gfitCurrentFit.NSets - 1))
        End If

        If gfitCurrentFit.DoMW Then
            ' Index is still 0 here, so 3*Index+1 refers to the lower S bound at slot 1.
            Fake = DfromS(gfitCurrentFit.ParmBounds(1, 1))
            ' The molecular-weight limits come from S/D ratios at the S extremes: ten times S/D at
            ' the upper end and S/(3D) at the lower end. They are then converted to external units
            ' for the buoyant and true mass modes.
            gfitCurrentFit.ParmBounds(2, 1) = 10 * gfitCurrentFit.ParmBounds(1, 1) / Fake
            gfitCurrentFit.ParmBounds(2, 0) = gfitCurrentFit.ParmBounds(1, 0) / (3 * DfromS(gfitCurrentFit.ParmBounds(3 * Index + 1, 0)))
            Select Case gfitCurrentFit.kDaUnits
                Case WBFit.MWUnitsEnum.Buoyant, WBFit.MWUnitsEnum.TrueM
                    FitSeq.ParmBounds(2, 0) = gfitCurrentFit.IntToExt(gfitCurrentFit.ParmBounds(2, 0), 2)
                    FitSeq.ParmBounds(2, 1) = gfitCurrentFit.IntToExt(gfitCurrentFit.ParmBounds(2, 1), 2)
            End Select
        Else
            Fake = DfromS(gfitCurrentFit.ParmBounds(1, 1))
            ' Without molecular weight, slot 2 spans a third of D at the largest S up to twice D
            ' at the smallest S.
            gfitCurrentFit.ParmBounds(2, 0) = Fake / 3
            gfitCurrentFit.ParmBounds(2, 1) = 2 * DfromS(gfitCurrentFit.ParmBounds(3 * Index + 1, 0))
        End If
        ' Species 1 onward copy the S and D limits of species 0; their amplitudes either take the
        ' wide fraction range or repeat the amplitude limits.
        For Index = 1 To gfitCurrentFit.MaxSpecies - 1
            If FitSeq.FitFractions Then
                FitSeq.ParmBounds(3 * Index, 0) = 0.00001
                FitSeq.ParmBounds(3 * Index, 1) = 100      'this is a watch dog value to keep a reaction from running away NOT to 
                'to cause interaction of radially diluted slugs to be ignored.
            Else
                FitSeq.ParmBounds(3 * Index, 0) = FitSeq.ParmBounds(0, 0)
                FitSeq.ParmBounds(3 * Index, 1) = FitSeq.ParmBounds(0, 1)
            End If
            FitSeq.ParmBounds(3 * Index + 1, 0) = FitSeq.ParmBounds(1, 0)
            FitSeq.ParmBounds(3 * Index + 1, 1) = FitSeq.ParmBounds(1, 1)
            FitSeq.ParmBounds(3 * Index + 2, 0) = FitSeq.ParmBounds(2, 0)
            FitSeq.ParmBounds(3 * Index + 2, 1) = FitSeq.ParmBounds(2, 1)
        Next Index
        ' Only parameter 0 is mirrored, and only after it was copied to the other species:
        ' [0.00001, 5] becomes [-5, -0.00001].
        If FitSeq.Species1Negative Then
            OldInt = FitSeq.ParmBounds(0, 1)
            FitSeq.ParmBounds(0, 1) = -FitSeq.ParmBounds(0, 0)
            FitSeq.ParmBounds(0, 0) = -OldInt
        End If
        ' FuncType 2 uses a fixed 6.45 to 6.65 window; otherwise the window is the meniscus plus
        ' or minus 0.02.
        If FitSeq.FuncType = 2 Then
            FitSeq.ParmBounds(3 * FitSeq.MaxSpecies, 0) = 6.45
            FitSeq.ParmBounds(3 * FitSeq.MaxSpecies, 1) = 6.65
        Else
            FitSeq.ParmBounds(3 * FitSeq.MaxSpecies, 0) = FitSeq.Data.Scans.Meniscus - 0.02
            FitSeq.ParmBounds(3 * FitSeq.MaxSpecies, 1) = FitSeq.Data.Scans.Meniscus + 0.02
        End If
        FitSeq.ParmBounds(3 * FitSeq.MaxSpecies + 1, 0) = FitSeq.Data.Scans.CellBase - 0.2
        FitSeq.ParmBounds(3 * FitSeq.MaxSpecies + 1, 1) = FitSeq.Data.Scans.CellBase + 0.2
        FitSeq.ParmBounds(3 * FitSeq.MaxSpecies + 3, 0) = -10
        FitSeq.ParmBounds(3 * FitSeq.MaxSpecies + 3, 1) = 20
        'Leave the slugs set at default bound values...and to be certain, the Meniscus as well.
        FitSeq = Nothing
    End Sub
End Module
