Option Explicit On
Imports System.IO

Public Class ScanClass

	Public Enum FringeShiftMethods
		Whole = 0
		InsideMeniscus = 1
		MiddleHalf = 2
		OuterEighth = 3
	End Enum
	Public Enum MatchMethods
		matcManual = 0
		matcMeniscus = 1
		matcAirAir = 2
	End Enum
	Public Enum MatchMembers
		matmNone = 0
	End Enum

    Public MeniscusSet, ScansIncluded() As Boolean, LoadEveryN, ScansLoaded, DoDespike, DidDespike, Interference, Fluorescence, PseudoAbsorbance As Boolean
    Public IsClaverie As Boolean 'True if scan came from Claverie program
    Public ScanList() As String, ScanDirectories() As String, DataFromRoot, DataFromDirectory As String
    Public CurrentIndex, HighestIndex As Short, Comment() As String, NumAverages() As Short, _
        SetPoints() As Short, SetEndsLeft() As Short, SetEndsRight() As Short, SetMap() As Short, _
        SetMapInverse() As Short

    Public DoMatch As Short
    Public MatchMethod As MatchMethods, FringeShiftMethod As FringeShiftMethods, IntensityChannel As Short
    Public FringeShiftOn As Boolean = True, WriteIntensity As Boolean = True
    Public LastLoadInterval, MaxScans, TrueMaxScans, FringeShift() As Short
    'ScansIncluded is True if the corresponding scan is currently included in the analysis.
    'ScanList() contains the filenames
    'Comment() contains the comment lines for the run, usually the concentration of the scan
    Public DespikedPoints() As Integer, ElapsedTime() As Integer, UsedScans, UsedPoints As Integer, _
        Temperature() As Single, Meniscus, SampleTemp, MatchLeft, MatchRight As Single, _
        RawX(,) As Single, RawY(,) As Single, DespikedX(,) As Single, DespikedY(,) As Single, _
        CellBase, MeniscusWidth, Offset() As Single, FringeShiftPosition, SpikeThreshold As Single
    'Temperature() is the uncorrected temperature stored for each scan from the run log
    'SampleTemp is the average temperature of the sample in the cell
    'Raw data points in each scan are stored in RawX(,) and RawY(,)
    'CellBase is the position of the bottom of the cell, mm
    Public ForceIntegral(), Wavelength(), RPM(), RMin, RMax As Single

	' Interpolation cache: the position at which the data were last found for a given
	' interpolation value (Xval), so that InterpolateData can start its search there.
	Dim CachedXPosition As Integer
	Dim CachedLastScan As Integer
	Dim CachedLastX As Single

    Public Sub ReDimSetArrays(ByRef newmax As Short, ByRef flag As Boolean)
        'This sub resets the arrays containing the scan data according to the new
        'value for the maximum number of scans entered by the user.
        Dim i As Short

        ' Arrays are rebuilt empty when shrinking, when MaxScans is still below 10, or when flag
        ' is set. Otherwise ReDim Preserve keeps the data. Preserve can only change the last
        ' dimension, which is why scans are the second index of RawX and RawY.
        If newmax < MaxScans Or MaxScans < 10 Or flag Then
            'First NOT preserving old values
            ReDim RawX(MaxPtsPerSet - 1, newmax - 1), RawY(MaxPtsPerSet - 1, newmax - 1), _
                RPM(newmax - 1), ElapsedTime(newmax - 1), Wavelength(newmax - 1), _
                Temperature(newmax - 1), ForceIntegral(newmax - 1), Comment(newmax - 1), _
                SetPoints(newmax - 1), NumAverages(newmax - 1), ScanList(newmax - 1), _
                ScansIncluded(newmax - 1), ScanDirectories(newmax - 1), SetMap(newmax - 1)
            ' SetMap starts as the identity, so despiked scan i maps to raw slot i.
            For i = 0 To newmax - 1
                SetMap(i) = i
            Next i
            ReDim SetEndsLeft(newmax - 1), SetEndsRight(newmax - 1)
            For i = 0 To newmax - 1
                SetEndsLeft(i) = 0
                SetEndsRight(i) = 0
            Next i
            ReDim Offset(newmax - 1)
        ElseIf newmax <> MaxScans Then
            'Preserving old values
            ReDim Preserve RawX(MaxPtsPerSet - 1, newmax - 1), RawY(MaxPtsPerSet - 1, newmax - 1), _
                RPM(newmax - 1), ElapsedTime(newmax - 1), Wavelength(newmax - 1), _
                Temperature(newmax - 1), ForceIntegral(newmax - 1), Comment(newmax - 1), _
                SetPoints(newmax - 1), NumAverages(newmax - 1), ScanList(newmax - 1), _
                ScansIncluded(newmax - 1), ScanDirectories(newmax - 1), SetMap(newmax - 1), _
                SetEndsLeft(newmax - 1), SetEndsRight(newmax - 1)
            ReDim Preserve Offset(newmax - 1)
        End If
        ' MaxScans is updated last because the tests above compare against the old value.
        MaxScans = newmax
    End Sub
    Public Sub DeleteScan(ByRef i As Integer)
		'This sub deletes the scan and shifts the rest of the scans over in the arrays.
		Dim j, k As Integer

		' Each scan from index i onward moves down one slot, so the slot at i-1 is the one
		' overwritten.
		If i < HighestIndex Then
			For k = i To HighestIndex - 1
				j = k - 1
				For j = 0 To MaxPtsPerSet - 1
					RawX(j, k - 1) = RawX(j, k)
					RawY(j, k - 1) = RawY(j, k)
				Next j
				SetPoints(k - 1) = SetPoints(k)
				RPM(k - 1) = RPM(k)
				ElapsedTime(k - 1) = ElapsedTime(k)
				Temperature(k - 1) = Temperature(k)
				Wavelength(k - 1) = Wavelength(k)
				ForceIntegral(k - 1) = ForceIntegral(k)
				Comment(k - 1) = Comment(k)
				NumAverages(k - 1) = NumAverages(k)
				Offset(k - 1) = Offset(k)
				SetEndsLeft(k - 1) = SetEndsLeft(k)
				SetEndsRight(k - 1) = SetEndsRight(k)
				ScanList(k - 1) = ScanList(k)
				ScanDirectories(k - 1) = ScanDirectories(k)
				ScansIncluded(k - 1) = ScansIncluded(k)
			Next k
		End If
		ScansIncluded(HighestIndex - 1) = False
		ScanList(HighestIndex - 1) = ""
		ScanDirectories(HighestIndex - 1) = ""
		SetPoints(HighestIndex - 1) = 0
		HighestIndex -= 1
		' CurrentIndex is kept no higher than the new HighestIndex.
		If CurrentIndex > HighestIndex Then CurrentIndex = HighestIndex
	End Sub
	Public Sub SortScans()
		' This routine sorts the scans in terms of increasing force integral.
		Dim j, i, m As Integer
		Dim tSing As Long
		Dim transfer(HighestIndex - 1), temper(HighestIndex - 1) As Single
		Dim switch As Boolean
		Dim tInt(HighestIndex - 1) As Integer
		Dim tRawX(,), tRawY(,) As Single
		Dim tBoolean() As Boolean
		Dim tShort() As Short
		Dim tString() As String
		Dim tintegers() As Integer

		For i = 1 To UBound(tInt)
			tInt(i) = i
		Next i

		'Get ForceIntegrals
		Array.Copy(ForceIntegral, transfer, HighestIndex)
		' Array.Sort reorders tInt along with the keys, leaving the old indexes in order of
		' increasing force integral. Slot 0 already holds 0 from the array default.
		Array.Sort(transfer, tInt)

		'tInt now contains the old indexes in order of increasing force integral. Check if
		'the scans are in order by seeing if they are all the same. This avoids
		'copying a lot of junk if the scans are in order.
		switch = False
		For i = 0 To HighestIndex - 1
			If tInt(i) <> i Then
				switch = True
				Exit For
			End If
		Next i

		If switch = True Then
			'First copy the elements to temporary arrays
			ReDim tRawX(MaxPtsPerSet - 1, MaxScans - 1)
			ReDim tRawY(MaxPtsPerSet - 1, MaxScans - 1)
			' Array.Copy counts all elements of a two-dimensional array, so the full
			' points-by-scans size is passed. The Long product keeps large sizes from overflowing
			' an Integer.
			tSing = CType(MaxPtsPerSet, Long) * CType(MaxScans, Long)
			Array.Copy(RawX, tRawX, tSing)
			Array.Copy(RawY, tRawY, tSing)

			'Do the sort

			For i = 0 To HighestIndex - 1
				m = tInt(i)
				For j = 0 To MaxPtsPerSet - 1
					RawX(j, i) = tRawX(j, m)
					RawY(j, i) = tRawY(j, m)
				Next j
			Next i

			'Get ForceIntegrals
			Array.Copy(ForceIntegral, transfer, HighestIndex)
			Array.Copy(Temperature, temper, HighestIndex)
			Array.Sort(transfer, temper)
			Array.Copy(temper, Temperature, HighestIndex)

			Array.Copy(ForceIntegral, transfer, HighestIndex)
			Array.Copy(Wavelength, temper, HighestIndex)
			Array.Sort(transfer, temper)
			Array.Copy(temper, Wavelength, HighestIndex)

			Array.Copy(ForceIntegral, transfer, HighestIndex)
			Array.Copy(RPM, temper, HighestIndex)
			Array.Sort(transfer, temper)
			Array.Copy(temper, RPM, HighestIndex)

			'ScansIncluded is Boolean
			ReDim tBoolean(HighestIndex - 1)
			Array.Copy(ForceIntegral, transfer, HighestIndex)
			Array.Copy(ScansIncluded, tBoolean, HighestIndex)
			Array.Sort(transfer, tBoolean)
			Array.Copy(tBoolean, ScansIncluded, HighestIndex)

			'NumAverages is short
			ReDim tShort(HighestIndex - 1)
			Array.Copy(ForceIntegral, transfer, HighestIndex)
			Array.Copy(NumAverages, tShort, HighestIndex)
			Array.Sort(transfer, tShort)
			Array.Copy(tShort, NumAverages, HighestIndex)

			'SetPoints is short
			Array.Copy(ForceIntegral, transfer, HighestIndex)
			Array.Copy(SetPoints, tShort, HighestIndex)
			Array.Sort(transfer, tShort)
			Array.Copy(tShort, SetPoints, HighestIndex)

			'Scanlist is string
			ReDim tString(HighestIndex - 1)
			Array.Copy(ForceIntegral, transfer, HighestIndex)
			Array.Copy(ScanList, tString, HighestIndex)
			Array.Sort(transfer, tString)
			Array.Copy(tString, ScanList, HighestIndex)

			Array.Copy(ForceIntegral, transfer, HighestIndex)
			Array.Copy(ScanDirectories, tString, HighestIndex)
			Array.Sort(transfer, tString)
			Array.Copy(tString, ScanDirectories, HighestIndex)

			Array.Copy(ForceIntegral, transfer, HighestIndex)
			Array.Copy(Comment, tString, HighestIndex)
			Array.Sort(transfer, tString)
			Array.Copy(tString, Comment, HighestIndex)

			'ElapsedTime is integer
			ReDim tintegers(HighestIndex - 1)
			Array.Copy(ElapsedTime, tintegers, HighestIndex)
			Array.Sort(tintegers)
			Array.Copy(tintegers, ElapsedTime, HighestIndex)

			' ForceIntegral is sorted last because every earlier sort uses it as the key.
			Array.Copy(ForceIntegral, transfer, HighestIndex)
			Array.Sort(transfer)
			Array.Copy(transfer, ForceIntegral, HighestIndex)
		End If
	End Sub
	Public Sub ReadRawData(ByRef FullFileName As String, ByRef iset As Integer, ByRef comnt As String, _
		ByRef runtime As Integer, ByRef w2t As Single, ByRef revs As Integer, ByRef temper As Single, _
		ByRef ReturnCode As Integer, ByVal IsIntensity As Boolean, ByVal IntensityCode As Short, _
		ByVal WriteIntensity As Boolean, ByVal OverridePointCheck As Boolean)
		'This reads the scan data stored in file FULLFILENAME into set ISET of RawX() and RawY(),
		'along with the run log parameters Temperature(), ElapsedTime(), RPM(), ForceIntegral(),
		'Wavelength() and NumAverages() stored in the file header.
		'When OverridePointCheck = True, there will be no message box asking
		'whether to load a scan with too few points
		'Returncode:
		'0 = scan successfully loaded
		'1 = Error during load
		'2 = Scan has too few points and was not loaded
		'3 = Scan loaded with too few points
		'4 = Scan does not exist

		Dim votemp, vointens As Single
		Dim LastIntensity As Single
		Dim dlog, xval As Single
        Dim iarg As Single, mysearch, isearch As String
        Dim intarg As Short
		Dim i, LastPoint As Integer
		Dim filename, classification As String
        Dim infile As Short

        'Initialize counters, etc.
        ReturnCode = 0
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        ' Any error while reading leads to NoFile and ReturnCode 1.
        On Error GoTo NoFile
        If Dir(FullFileName) = "" Then
            MsgBox("File " & FullFileName & " does not exist", 48, TheProgram)
            ReturnCode = 4
            Exit Sub
        End If

        infile = CShort(FreeFile())     'File number of the scan
        FileOpen(infile, FullFileName, OpenMode.Input)
		'Read the comment line and then the header line
		comnt = LineInput(infile)
		Comment(iset) = comnt
		Input(infile, mysearch)

        'Keep the header line for a converted intensity scan
        classification = mysearch
        If Interference Then
            ' For interference data a comment starting "CM/PIXEL:" keeps only the text after the
            ' comma and the character that follows it. "CM/PIXEL: 0.001, cell 1" becomes "cell 1".
            If UCase(Left(comnt, 9)) = "CM/PIXEL:" Then
                intarg = InStr(comnt, ",") 'Position of the comma in the string
                Comment(iset) = Right(comnt, Len(comnt) - intarg - 1)
                comnt = Comment(iset)
            End If
        End If

        'Read the runlog parameters stored in Mysearch
        mysearch = Right(mysearch, Len(mysearch) - 3) 'Cut away first 3 characters
        mysearch = LTrim(mysearch)
        intarg = InStr(mysearch, " ") 'First space in the string
        ' Val reads only the leading number of each field, so trailing text is ignored.
        Temperature(iset) = CSng(Val(Left(mysearch, intarg)))
        temper = Temperature(iset)
        mysearch = LTrim(Right(mysearch, Len(mysearch) - intarg))
        intarg = InStr(mysearch, " ") 'second space in the string
        revs = CInt(Val(Left(mysearch, intarg)))
        ' Speed is rounded to a multiple of 100 by CInt, which rounds halves to even: 39960
        ' becomes 40000, and 40050 becomes 40000.
        revs = 100 * CInt(revs / 100)
        RPM(iset) = revs
        mysearch = LTrim(Right(mysearch, Len(mysearch) - intarg))
        intarg = InStr(mysearch, " ") 'third space in the string
        ElapsedTime(iset) = CInt(Val(Left(mysearch, intarg)))
        runtime = ElapsedTime(iset)
        mysearch = LTrim(Right(mysearch, Len(mysearch) - intarg))
        intarg = InStr(mysearch, " ") '4th space in the string
        ForceIntegral(iset) = CSng(Val(Left(mysearch, intarg)))
        w2t = ForceIntegral(iset)
        mysearch = LTrim(Right(mysearch, Len(mysearch) - intarg))
        intarg = InStr(mysearch, " ") '5th space in the string
        Wavelength(iset) = CSng(Val(Left(mysearch, intarg)))
        mysearch = LTrim(Right(mysearch, Len(mysearch) - intarg))
        NumAverages(iset) = CShort(Val(Left(mysearch, intarg)))
        ' A zero count of averages is stored as 1.
        If NumAverages(iset) = 0 Then NumAverages(iset) = 1

        'Read stream of numbers representing the digitized scan
        i = 0
metlabel:
        isearch = LineInput(infile)
        isearch = LTrim(isearch)
        Dim IsearchArray() As String = isearch.Split(New Char() {" "c, ","c, ControlChars.Tab})
        votemp = CSng(Val(IsearchArray(0)))
        intarg = 1
        Do
            If Len(IsearchArray(intarg)) > 0 Then
                vointens = CSng(Val(IsearchArray(intarg)))
                intarg += 1
                Exit Do
            End If
            intarg += 1
        Loop While intarg <= UBound(IsearchArray)
        iarg = 0
        If intarg <= UBound(IsearchArray) Then
            Do
                If Len(IsearchArray(intarg)) > 0 Then
                    iarg = CSng(Val(IsearchArray(intarg)))
                    Exit Do
                End If
                intarg += 1
            Loop While intarg <= UBound(IsearchArray)
        End If
        ' Only points whose third column is not negative are stored. The first field is the
        ' radius, and the next two non-empty fields are read as vointens and iarg.
        If iarg >= 0 Then
            RawX(i, iset) = votemp
            If IsIntensity Then
                If IntensityCode = 0 Then
                    ' Absorbance is log10 of the second column over the third, so 1000 and 100
                    ' give 1. A value of 4 is stored wherever the logarithm cannot be taken.
                    If iarg > 0 And vointens > 0 Then
                        RawY(i, iset) = CSng(Math.Log10(vointens / iarg))
                    Else
                        RawY(i, iset) = 4
                    End If
                ElseIf IntensityCode = 1 Then
                    If iarg > 0 Then
                        ' The third column is read against 1000, so a value of 100 gives an
                        ' absorbance of 1.
                        RawY(i, iset) = CSng(-Math.Log10(iarg / 1000))
                    Else
                        RawY(i, iset) = 4
                    End If
                Else
                    If vointens > 0 Then
                        RawY(i, iset) = CSng(-Math.Log10(vointens / 1000))
                    Else
                        RawY(i, iset) = 4
                    End If
                End If
            Else
                RawY(i, iset) = vointens
            End If
            i += 1
            If i > MaxPtsPerSet Then
                MsgBox("The number of data points per scan exceeds the present limit.  This is probably the result of restoring a fit from an older program version where the maximum was smaller (current default is 2048 to handle interference scans).  Try exiting and restarting the program.  If this does not work, increase the MaxPtsPerSet value in the " & TheProgramExeName & ".ini file, and then try again.", 48, TheProgram)
                GoTo laschance
            End If
        Else
            vointens = vointens
        End If
        If Not (EOF(infile) Or votemp = 0) Then GoTo metlabel
        FileClose(infile)
        If votemp = 0 Then
            ' A closing line with radius 0 was stored and counted, so two are taken off. Either
            ' way i now holds the index of the last stored point, not the count.
            i -= 2
        Else
            i -= 1
        End If

        'If interpreting this as intensity scans, save as raw if not already done so and switch filenames
        If IsIntensity And WriteIntensity Then
            filename = FullFileName
            ' The second-to-last character of the name becomes "A", so "ab.RI1" is written as
            ' "ab.RA1". Codes 1 and 2 also put "S" or "R" in front of the file name.
            Mid(filename, Len(filename) - 1, 1) = "A"

            Select Case IntensityCode
                Case 0  '260, Varian, Spinco, Beckman, ORNL, etc, Sedfit type 1
                Case 1  'DA, very large negative numbers, convert to ABS400, Sedfit type 2.
                    Dim DirectoryName As String = Path.GetDirectoryName(filename)
                    Dim FilenameOnly As String = System.IO.Path.GetFileName(filename)
                    filename = DirectoryName & System.IO.Path.DirectorySeparatorChar & "S" & FilenameOnly
                Case 2  'Berkeley small numbers, convert to ABS1000, Sedfit type 3.
                    Dim DirectoryName As String = Path.GetDirectoryName(filename)
                    Dim FilenameOnly As String = System.IO.Path.GetFileName(filename)
                    filename = DirectoryName & System.IO.Path.DirectorySeparatorChar & "R" & FilenameOnly
            End Select

            infile = CShort(FreeFile())
            On Error GoTo SaveConvertError
            FileOpen(infile, filename, OpenMode.Output)
            PrintLine(infile, comnt)
            Mid(classification, 1, 1) = "R"
            PrintLine(infile, classification)
            For LastPoint = 0 To i
                Print(infile, "   " & Format(RawX(LastPoint, iset), "0.0000 "))
                LastIntensity = RawY(LastPoint, iset)
                ' Magnitudes below 1E-37 are written as 0.
                If Math.Abs(LastIntensity) < 1.0E-37 Then LastIntensity = 0
                PrintLine(infile, "  " & Format(LastIntensity, " 0.00000E+0000;-0.00000E+0000") & "   0.00000E+0000")
            Next LastPoint
            FileClose(infile)
            GoTo NoSaveConvertError
SaveConvertError:
            FileClose(infile)
            MsgBox("Error " & ErrorToString() & " while writing converted intensity scan " & FullFileName, 48, TheProgram)
' Execution also reaches here after a write error. FullFileName is returned as the converted name
' in both cases.
NoSaveConvertError:
            FullFileName = filename
        End If

        ' i is the last index here, so the prompt is shown for scans with 50 points or fewer.
        If i < 50 And Not OverridePointCheck Then
            If MsgBox("Scan " & FullFileName & " has only " & Format(i + 1, "") & " data points and thus is likely a bad scan. Should I load it?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, TheProgram) = MsgBoxResult.No Then
                ReturnCode = 2
                GoTo laschance
            Else
                ReturnCode = 3
            End If
        End If

        SetPoints(iset) = CShort(i + 1)
        xval = RawX(0, iset)
        dlog = RawX(i, iset)
        System.Windows.Forms.Cursor.Current = Cursors.Default
        Exit Sub

NoFile:
		MsgBox("Invalid data in file " & FullFileName, 48, TheProgram)
		ReturnCode = 1
laschance:
		FileClose()
		System.Windows.Forms.Cursor.Current = Cursors.Default
	End Sub
	Public Sub Despike()
		' This procedure removes spikes from the included scans. A point is a spike when it differs
		' from both neighboring points by more than SpikeThreshold, in the same direction. Points at
		' the meniscus are always kept. The result is stored in DespikedX(,), DespikedY(,) and
		' DespikedPoints().

		Dim nextval, A2, A1 As Single
		Dim TempNum As Integer
		Dim j, count, i As Integer

		CountUsedScans()
		' The despiked arrays are indexed by position among included scans, not by raw scan slot.
		' SetMap links the two.
		ReDim DespikedX(UsedPoints - 1, UsedScans - 1), DespikedY(UsedPoints - 1, UsedScans - 1)
		ReDim DespikedPoints(UsedScans - 1)

		' When despiking is off, or for interference and fluorescence data, all points of the
		' included scans are copied without despiking.
		If (DoDespike = False) Or Interference Or Fluorescence Then
			' First non-spiked data
			For i = 0 To MaxScans - 1
				' A scan counts only if it is included and has a non-blank file name, matching
				' CountUsedScans.
				If (ScansIncluded(i) And Len(Trim(ScanList(i))) > 0) Then
					DespikedPoints(count) = SetPoints(i)
					For j = 0 To DespikedPoints(count) - 1
						DespikedX(j, count) = RawX(j, i)
						DespikedY(j, count) = RawY(j, i)
					Next j
					count += 1
				End If
			Next i
		Else
			On Error GoTo ErrorHandler
			' A zero threshold is replaced by 0.2, and the new value stays in SpikeThreshold.
			If SpikeThreshold = 0 Then
				SpikeThreshold = 0.2
			End If
			count = 0

			For i = 0 To MaxScans - 1
				If (ScansIncluded(i) And Len(Trim(ScanList(i))) > 0) Then
					' Slot 0 is reserved for the first raw point, which is written after the loop.
					' The last raw point goes into slot TempNum, so each scan needs at least two
					' points.
					TempNum = 1
					A1 = RawY(0, i)
					A2 = RawY(1, i)

					For j = 1 To SetPoints(i) - 2
						nextval = RawY(j + 1, i)

						'Check if at meniscus and put in
						If Math.Abs(Meniscus - RawX(j, i)) < 0.01 Then
							DespikedY(TempNum, count) = A2
							DespikedX(TempNum, count) = RawX(j, i)
							TempNum += 1
							A1 = A2
							A2 = nextval
						Else
                            'Not at meniscus, so drop spikes
                            If Math.Abs(A2 - A1) > SpikeThreshold And Math.Abs(nextval - A2) > _
                                SpikeThreshold And _
                                Math.Sign(A2 - A1) = Math.Sign(A2 - nextval) Then
                                A2 = nextval
                            Else
                                'Not a spike, keep the point
                                DespikedY(TempNum, count) = A2
                                DespikedX(TempNum, count) = RawX(j, i)
                                TempNum += 1
                                A1 = A2
                                A2 = nextval
                            End If
                        End If
                    Next j

                    'Store the first and last points
                    DespikedX(0, count) = RawX(0, i)
                    DespikedY(0, count) = RawY(0, i)

                    DespikedX(TempNum, count) = RawX(SetPoints(i) - 1, i)
                    DespikedY(TempNum, count) = RawY(SetPoints(i) - 1, i)
                    DespikedPoints(count) = TempNum + 1
                    count += 1
                End If
            Next i
        End If

        'Find the highest and lowest x values
        RMin = 10
        RMax = 1

        For i = 0 To UsedScans - 1
            If DespikedX(0, i) < RMin Then RMin = DespikedX(0, i)
            If DespikedX(DespikedPoints(i) - 1, i) > RMax Then RMax = DespikedX(DespikedPoints(i) - 1, i)
        Next i

        DidDespike = True
        Exit Sub
ErrorHandler:
        MsgBox("Error " & ErrorToString() & " during despiking routine", 48, TheProgram)
        count = 0
        For i = 0 To MaxScans - 1
            If (ScansIncluded(i) And Len(Trim(ScanList(i))) > 0) Then
                DespikedPoints(count) = SetPoints(i)
                For j = 0 To DespikedPoints(count) - 1
                    DespikedX(j, count) = RawX(j, i)
                    DespikedY(j, count) = RawY(j, i)
                Next j
                count += 1
            End If
        Next i
        DidDespike = True
    End Sub
    Public Sub GetRawSet(ByRef index As Integer, ByRef tx() As Single, ByRef ty() As Single)
        'This routine returns the raw data based on input index
        Dim i, nset As Integer

        nset = SetPoints(index)
        ReDim tx(nset - 1), ty(nset - 1)
        For i = 0 To nset - 1
            tx(i) = RawX(i, index)
            ty(i) = RawY(i, index)
        Next
    End Sub
    Public Sub InterpolateData(ByRef Xval As Single, ByRef iset As Integer, ByRef Yval As Single)
        ' The cached start position is valid only while calls stay on one scan with Xval not
        ' decreasing. A different iset or a smaller Xval restarts the search at point 0.
        If iset <> CachedLastScan Or Xval < CachedLastX Then
            CachedXPosition = 0
            CachedLastScan = iset
        End If

        Dim x2, x1 As Single
        Dim j, k As Short

        For k = CachedXPosition To DespikedPoints(iset) - 1
            If DespikedX(k, iset) >= Xval Then Exit For
        Next k

        ' Outside the scan's range the end value is returned unchanged. Inside, y is linear
        ' between the bracketing points: y 0.2 at 6.0 and 0.4 at 6.1 give 0.3 at 6.05.
        If k = 0 Then
            Yval = DespikedY(0, iset)
        ElseIf k > DespikedPoints(iset) - 1 Then
            k = DespikedPoints(iset) - 1
            Yval = DespikedY(k, iset)
        Else
            j = k - 1
            x1 = DespikedX(j, iset)
            x2 = DespikedX(k, iset)
            Yval = (DespikedY(k, iset) * (Xval - x1) + DespikedY(j, iset) * (x2 - Xval)) / _
                    (x2 - x1)
        End If
        ' The next call resumes at k, which is right only if its Xval is not smaller than this
        ' one.
        CachedXPosition = k
        CachedLastX = Xval
    End Sub
	Public Sub Copy(ByRef nscan As ScanClass)
        'This subroutine copies the scan data and variables to another instance of the scan class
        nscan.MeniscusSet = MeniscusSet
        ArrayClone(ScansIncluded, nscan.ScansIncluded)
        nscan.LoadEveryN = LoadEveryN
        nscan.DoMatch = DoMatch
        nscan.ScansLoaded = ScansLoaded
        nscan.DoDespike = DoDespike
        nscan.DidDespike = DidDespike
        nscan.Interference = Interference
        nscan.Fluorescence = Fluorescence
        nscan.IsClaverie = IsClaverie
        ArrayClone(ScanList, nscan.ScanList)
        ArrayClone(ScanDirectories, nscan.ScanDirectories)
        nscan.DataFromRoot = DataFromRoot
        ' Comment is assigned rather than passed to ArrayClone, so both instances refer to one
        ' array.
        nscan.Comment = Comment
        nscan.CurrentIndex = CurrentIndex
        nscan.HighestIndex = HighestIndex
        nscan.LastLoadInterval = LastLoadInterval
        nscan.TrueMaxScans = TrueMaxScans
        ArrayClone(NumAverages, nscan.NumAverages)
        ArrayClone(FringeShift, nscan.FringeShift)
        ArrayClone(SetPoints, nscan.SetPoints)
        ArrayClone(SetEndsLeft, nscan.SetEndsLeft)
        ArrayClone(SetEndsRight, nscan.SetEndsRight)
        ArrayClone(SetMap, nscan.SetMap)
        ArrayClone(SetMapInverse, nscan.SetMapInverse)
        nscan.MaxScans = MaxScans
        nscan.MatchMethod = MatchMethod
        nscan.FringeShiftMethod = FringeShiftMethod
        ArrayClone(DespikedPoints, nscan.DespikedPoints)
        ArrayClone(ElapsedTime, nscan.ElapsedTime)
        nscan.UsedScans = UsedScans
        nscan.UsedPoints = UsedPoints
        ArrayClone(Temperature, nscan.Temperature)
        nscan.Meniscus = Meniscus
        nscan.SampleTemp = SampleTemp
        nscan.MatchLeft = MatchLeft
        nscan.MatchRight = MatchRight
        ArrayClone(RawX, nscan.RawX)
        ArrayClone(RawY, nscan.RawY)
        ArrayClone(DespikedX, nscan.DespikedX)
        ArrayClone(DespikedY, nscan.DespikedY)
        nscan.CellBase = CellBase
        nscan.MeniscusWidth = MeniscusWidth
        ArrayClone(Offset, nscan.Offset)
        nscan.FringeShiftPosition = FringeShiftPosition
        nscan.SpikeThreshold = SpikeThreshold
        ArrayClone(ForceIntegral, nscan.ForceIntegral)
        ArrayClone(Wavelength, nscan.Wavelength)
        ArrayClone(RPM, nscan.RPM)
    End Sub
    Friend Function ScanDifference(ByVal i As Integer, ByVal j As Integer, ByVal rstart As Single, ByVal rend As Single) As Single
        Dim ileft, iright, k As Integer
        Dim yfront As Single
        Dim rightedge, leftedge, yintegral, fringshift As Single

        'Find closest points bordering the range in scan i
        'No interference or fluorescence here, so can take y array just as easily as FitY or TempY
        For k = 0 To DespikedPoints(i) - 1
            If DespikedX(k, i) >= rstart Then Exit For
        Next k
        ileft = k
        For k = DespikedPoints(i) - 1 To ileft Step -1
            If DespikedX(k, i) <= rend Then Exit For
        Next k
        iright = k

        'Integrate x(y diff)dx using trapezoid rule (the qtrapz function fails for interference data)
        leftedge = DespikedX(ileft, i)
        rightedge = DespikedX(ileft + 1, i)
        InterpolateData(leftedge, j, yfront)
        ' The first and last intervals are weighted by one half, and interior points by their full
        ' following interval. Each step takes y of scan i minus y of scan j interpolated at the
        ' same radius.
        yintegral = (DespikedY(ileft, i) - yfront) * (rightedge - leftedge) / 2
        For k = ileft + 1 To iright - 1
            leftedge = rightedge
            rightedge = DespikedX(k + 1, i)
            InterpolateData(leftedge, j, yfront)
            yintegral += (DespikedY(k, i) - yfront) * (rightedge - leftedge)
        Next k
        leftedge = rightedge
        rightedge = DespikedX(iright, i)
        InterpolateData(rightedge, j, yfront)
        yintegral += (DespikedY(iright, i) - yfront) * (rightedge - leftedge) / 2

        'Find the effect of possible fringe shift
        fringshift = gscnCurrentScans.FringeShift(i) + gscnCurrentScans.Offset(i) - _
                     gscnCurrentScans.FringeShift(j) - gscnCurrentScans.Offset(j)

        'Subtract the original baseline effect, added when integrated
        ScanDifference = yintegral - fringshift * (rend - rstart)
	End Function
    ''' <summary>
    ''' Name and directory must both match exactly, with case.
    ''' </summary>
    Public Function ScanAlreadyLoaded(ByVal filename As String, ByVal directory As String) As Boolean
        Dim i As Integer

        For i = 0 To HighestIndex - 1
            If (ScanList(i) = filename) And (ScanDirectories(i) = directory) Then
                ScanAlreadyLoaded = True
                Exit For
            End If
        Next i
    End Function
    Public Sub RemoveDuplicatesfromList(ByRef filelist() As String, ByRef NumFiles As Short, ByVal directory As String)
        Dim i, j, k As Integer
        Dim newfilelist(NumFiles - 1) As String
        Dim NumNewFiles As Short

        Array.Copy(filelist, newfilelist, NumFiles)
        NumNewFiles = NumFiles
		For i = 0 To UBound(filelist)
			If ScanAlreadyLoaded(filelist(i), directory) Then
				If Not (i >= UBound(filelist)) Then
                    For j = k + 1 To UBound(filelist)
                        newfilelist(j - 1) = newfilelist(j)
                    Next j
                End If
                NumNewFiles -= 1
            Else
                k += 1
            End If
        Next i
		' filelist and NumFiles are replaced only when at least one file was already loaded.
		If NumNewFiles < NumFiles Then
            ReDim filelist(NumNewFiles - 1)
            Array.Copy(newfilelist, filelist, NumNewFiles)
            NumFiles = NumNewFiles
        End If
    End Sub
    Public Sub CountUsedScans()
        'This sub finds the number of scans being used, and the largest number of
        'data points for the used scans (UsedPoints)
        Dim i As Integer

        UsedScans = 0
        UsedPoints = 0
		For i = 0 To MaxScans - 1
			If (ScansIncluded(i) And Len(Trim(ScanList(i))) > 0) Then
				UsedScans += 1
				If SetPoints(i) > UsedPoints Then UsedPoints = SetPoints(i)
			End If
		Next i
	End Sub

    Public Sub FindDespikedEnds(ByVal rmin As Single, ByVal rmax As Single)
        Dim tscan, k As Integer

        ' The end arrays are rebuilt here, so limits set earlier are discarded.
        ReDim SetEndsLeft(MaxScans - 1), SetEndsRight(MaxScans - 1)
        For tscan = 0 To UsedScans - 1
            For k = 0 To DespikedPoints(tscan) - 1
                If DespikedX(k, tscan) >= rmin Then Exit For
            Next k
            ' The loop runs over despiked scans, but the ends are stored in raw slot order through
            ' SetMap.
            SetEndsLeft(SetMap(tscan)) = k
            SetEndsRight(SetMap(tscan)) = SetEndsLeft(SetMap(tscan)) + 1
            ' The right end is the last point not beyond rmax, but never before left + 1.
            For k = DespikedPoints(tscan) - 1 To SetEndsLeft(SetMap(tscan)) + 1 Step -1
                If DespikedX(k, tscan) <= rmax Then Exit For
            Next k
            SetEndsRight(SetMap(tscan)) = k
        Next tscan
    End Sub
    Public Sub SetDataRight(ByVal RMax As Single, ByVal index As Short, ByRef Cancel As Boolean)
        Dim k As Integer

        For k = DespikedPoints(index) - 1 To 0 Step -1
            If DespikedX(k, index) <= RMax Then Exit For
        Next k
        ' The right end is held between left + 1 and the last point. The scan keeps k - left + 1
        ' points, so left 10 and k 13 leave 4 and bring up the prompt.
        If k <= SetEndsLeft(SetMap(index)) Then k = SetEndsLeft(SetMap(index)) + 1
        If k > DespikedPoints(index) - 1 Then k = DespikedPoints(index) - 1
        If k - SetEndsLeft(SetMap(index)) < 4 Then
            If MsgBox("Warning --- Applying this fit region limit to scan " & ScanList(SetMap(index)) & "will leave less than 5 data points in the fit region. Do you want to do this (Yes) or abort and leave the fit limit(s) unchanged (No)?", 48 Or vbCritical Or vbYesNo Or vbDefaultButton2, TheProgram) = vbYes Then
                SetEndsRight(SetMap(index)) = k
            Else
                ' Cancel is only ever set to True here; the caller must start it as False.
                Cancel = True
            End If
        Else
            SetEndsRight(SetMap(index)) = k
        End If
    End Sub

    Public Sub SetDataLeft(ByVal RMin As Single, ByVal index As Short, ByRef Cancel As Boolean)
        Dim k As Integer

        For k = 0 To DespikedPoints(index) - 1
            If DespikedX(k, index) >= RMin Then Exit For
        Next k
        ' The left end is held below the right end. The prompt appears when fewer than five points
        ' would remain.
        If k >= SetEndsRight(SetMap(index)) Then k = SetEndsRight(SetMap(index)) - 1
        If SetEndsRight(SetMap(index)) - k < 4 Then
            If MsgBox("Warning --- Applying this fit region limit to scan " & ScanList(SetMap(index)) & "will leave less than 5 data points in the fit region. Do you want to do this (Yes) or abort and leave the fit limit(s) unchanged (No)?", 48 Or vbCritical Or vbYesNo Or vbDefaultButton2, TheProgram) = vbYes Then
                SetEndsLeft(SetMap(index)) = k
            Else
                Cancel = True
            End If
        Else
            SetEndsLeft(SetMap(index)) = k
        End If
	End Sub
	Public Sub FindDirectoryRoot()
		Dim i, j, myformL As Integer
		Dim justdone As Boolean
		Dim Firstletter As Char, myform() As String

		CountUsedScans()
		ReDim myform(UsedScans - 1)
		' Full paths are built for included scans. The common leading text is then found ignoring
		' case.
		For i = 0 To HighestIndex - 1
			If ScansIncluded(i) Then
				If Len(ScanDirectories(i)) <> 0 Then
					myform(j) = ScanDirectories(i) & System.IO.Path.DirectorySeparatorChar & ScanList(i)
                Else
                    myform(j) = ScanList(i)
                End If
                j += 1
            End If
        Next i

		myformL = 1
		For i = 1 To Len(myform(0))
			Firstletter = CChar(UCase(Mid(myform(0), myformL, 1)))
			justdone = False
            For j = 1 To UsedScans - 1
                If UCase(Mid(myform(j), myformL, 1)) <> Firstletter Then
                    justdone = True
                    Exit For
                End If
            Next j
            myformL += 1
            If justdone Then Exit For
        Next i

        ' myformL is now the position of the first differing character. If that character is not a
        ' separator, the root is cut back to the last separator before it.
        myformL -= 1
        If myformL > 0 Then
            If Mid(myform(0), myformL, 1) <> System.IO.Path.DirectorySeparatorChar And Mid(myform(0), myformL, 1) <> System.IO.Path.VolumeSeparatorChar Then
                For i = myformL - 1 To 1 Step -1
                    Firstletter = CChar(Mid(myform(0), i, 1))
                    If Firstletter = System.IO.Path.DirectorySeparatorChar Or Firstletter = System.IO.Path.VolumeSeparatorChar Then
                        Exit For
                    End If
                Next i
                ' When no separator is found i ends at 0, the root is empty, and DataFromDirectory
                ' is used.
                myformL = i
            End If
            ' The root keeps its trailing separator: "C:\run1\a.RA1" and "C:\run1\b.RA1" give
            ' "C:\run1\".
            DataFromRoot = Mid(myform(0), 1, myformL)
        Else
            DataFromRoot = ""    'Root not applicable due to dissimilar filenames
        End If

        If DataFromRoot = "" And DataFromDirectory <> "" Then DataFromRoot = DataFromDirectory
	End Sub
	Public Sub ClearArrays()
		Erase ScansIncluded, ScanList, ScanDirectories, _
			NumAverages, FringeShift, SetPoints, SetEndsLeft, SetEndsRight, _
			SetMap, SetMapInverse, DespikedPoints, ElapsedTime, _
			Temperature, RawX, RawY, DespikedX, DespikedY, Offset, ForceIntegral, Wavelength, RPM
	End Sub
	''' <summary>
	''' Default meniscus and cell base positions are in mm, with the sample temperature set to 20.
	''' </summary>
	Public Sub New()
		Meniscus = 6
		SampleTemp = 20
		CellBase = 7.2
	End Sub
End Class
