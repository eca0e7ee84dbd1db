' Holds one fit's data settings: which scans are used and how they pair up, solvent and instrument
' constants, and an optional baseline curve. MakeSetMap reads Scans.ScansIncluded and
' Scans.ScanList to fill Scans.SetMap, ScanLabels, and in delta-c mode ReferenceMap and
' DespikedMap. FindDirectoryRoot then strips the leading directory that all labels share.
' ReadRawBaseline fills BaseX, BaseY and BasePoints, and InterpolateBase reads them back.
' DoLimitBuildup narrows each used scan's right end using Scans.DespikedY, so SetMap must be built
' first.
Imports System.IO
Imports System.Math
Imports Gigasoft.ProEssentials
Imports Gigasoft.ProEssentials.Enums
Imports Gigasoft.ProEssentials.EventArg
Imports LarcomAndYoung.Windows.Forms
Imports LarcomAndYoung.Windows.Forms.Grid
Imports Mycontrols

Public Class WB_Data_class
    Inherits Object

    Const Pi As Double = 3.14159265358979
    Const TwoOverSqrPi As Double = 1.12837916709551
    ''' <summary>
    ''' Pi, 2/sqrt(pi) and sqrt(2/pi) as double constants.
    ''' </summary>
    Const None As String = "(none)", SqrTwoOverPi As Double = 0.797884560802866
    Public Scans As ScanClass
    Public CalcVbar, IsS20w, OneRange, UseBaseline, DeltaC, LimitBuildup, BuildupExceeded, BuildupSet, _
        DefaultToTIN, RMinFromS, RMaxFromS As Boolean
    Private R, AU As Single()
    Public ReferenceMap() As Short, NPairs As Short, DespikedMap() As Short
    Public DeltaCSections As Short, BasePoints As Integer
    Public ScanLabels() As String, BaseName, BasePath As String

    'Instrument data for wet calculations
    Public BaseX() As Single, BaseY() As Single
    Public SolventViscosity, SolventDensity, Vbar() As Single, Vbar20, SRatio, DRatio, OmegaSquared, _
        BuildupLimit, ODLimit, BuildupFactor As Single
    Public FitSMin, FitSMax As Single

    ''' <summary>
    ''' Starting values for a new fit. Vbar gets indices 0 to 5 and one scan range is assumed.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Scans = New ScanClass
        OneRange = True
        DeltaCSections = 1
        SolventViscosity = 1.002
        SolventDensity = 0.998234
        ReDim Vbar(5)
        SRatio = 1.0
        DRatio = 1.0
        BuildupLimit = 1.4
        ODLimit = 1.4
        BuildupFactor = 2.0
        FitSMin = 1.0
        FitSMax = 20.0
    End Sub

    ''' <summary>
    ''' Scans that are both included and have a non-blank name are packed in order into SetMap, and
    ''' UsedScans gets their count. The delta-c branch follows gfitCurrentFit.Data.DeltaC, not this
    ''' instance's DeltaC. flag only controls whether the odd-count warning is shown.
    ''' </summary>
    Public Sub MakeSetMap(ByRef flag As Boolean)
        Dim ns, i As Short, ds2 As Short
        Dim ks, j As Short
        ReDim Scans.SetMap(Scans.MaxScans - 1)
        ReDim ScanLabels(Scans.MaxScans - 1)
        ns = 0
        For i = 0 To Scans.MaxScans - 1
            If Scans.ScansIncluded(i) And Len(Trim(Scans.ScanList(i))) > 0 Then
                Scans.SetMap(ns) = i
                ScanLabels(ns) = Scans.ScanDirectories(i) & Path.DirectorySeparatorChar & Scans.ScanList(i)
                ns = ns + 1
            End If
        Next
        Scans.UsedScans = ns
        If gfitCurrentFit.Data.DeltaC Then
            NPairs = ns
            ReDim DespikedMap(UBound(Scans.DespikedX, 2))
            If NPairs Mod 2 <> 0 Then
                If flag Then MsgBox("For delta-c mode the number of data sets must be even.  The last scan will be dropped.", MsgBoxStyle.Information, TheProgram)
                ' Dropping a scan clears the highest-index ScansIncluded entry. SetMap and
                ' UsedScans keep the counts computed above.
                For ns = Scans.MaxScans - 1 To 0 Step -1
                    If Scans.ScansIncluded(ns) Then
                        Scans.ScansIncluded(ns) = False
                        Exit For
                    End If
                Next
                NPairs = NPairs - 1
            End If
            ' From here NPairs counts sample/reference pairs, not scans.
            NPairs = NPairs \ 2
            ReDim ReferenceMap(NPairs - 1)
            Dim sm(UBound(Scans.SetMap)) As Short
            ArrayClone(Scans.SetMap, sm)
            ns = 0
            ' ks stays 0 when there is one section, so the loop below runs once. Otherwise it
            ' covers every section except the last, which the block further down handles.
            If DeltaCSections > 1 Then ks = CType(DeltaCSections - 2, Short)
            ' In each section of 2m consecutive sets, where m = NPairs \ DeltaCSections, the first
            ' m are samples and the next m are their references. Samples go to SetMap slots
            ' 0..NPairs-1 and references to NPairs.. onward. Example: NPairs=4, two sections of an
            ' 8-set list gives samples 0,1,4,5 paired with 2,3,6,7.
            For i = 0 To ks
                For j = 0 To NPairs \ DeltaCSections - 1
                    Scans.SetMap(ns) = sm(j + 2 * i * (NPairs \ DeltaCSections))
                    DespikedMap(ns) = CType(j + 2 * i * (NPairs \ DeltaCSections), Short)
                    ReferenceMap(ns) = CType(ns + (i + 1) * (NPairs \ DeltaCSections), Short)
                    Scans.SetMap(CType(ns + NPairs, Short)) = sm(ReferenceMap(ns))
                    ' Reading the labels here is safe because the source indices are never below
                    ' ns, so nothing read has been overwritten yet.
                    ScanLabels(ns) = ScanLabels(DespikedMap(ns)) & " - " & ScanLabels(ReferenceMap(ns))
                    ns = ns + 1
                Next
            Next
            ' The last section takes whatever pairs remain. Example: NPairs=5 with 2 sections
            ' gives m=2, so the first section pairs 0,1 with 2,3 and this block pairs 4,5,6 with
            ' 7,8,9.
            If DeltaCSections > 1 Then
                i = CType(NPairs - ns, Short)
                For ds2 = CType(2 * (DeltaCSections - 1) * (NPairs \ DeltaCSections), Short) To CType(i - 1 + 2 * (DeltaCSections - 1) * (NPairs \ DeltaCSections), Short)
                    Scans.SetMap(ns) = sm(ds2)
                    DespikedMap(ns) = ds2
                    ReferenceMap(ns) = CType(ds2 + i, Short)
                    Scans.SetMap(CType(ns + NPairs, Short)) = sm(ReferenceMap(ns))
                    ScanLabels(ns) = ScanLabels(ds2) & " - " & ScanLabels(ReferenceMap(ns))
                    ns = ns + 1
                Next
            End If
            ReDim Preserve ScanLabels(NPairs - 1)
            Call FindDirectoryRoot(ScanLabels, Scans.DataFromRoot)
        Else
            ' When no scan qualifies, ScanLabels keeps all MaxScans empty slots.
            If ns > 0 Then ReDim Preserve ScanLabels(ns - 1)
            Call FindDirectoryRoot(ScanLabels, Scans.DataFromRoot)
        End If
    End Sub

    ''' <summary>
    ''' Copies into ndc, not from it. Arrays go through ArrayClone and scalar fields are assigned
    ''' directly.
    ''' </summary>
    Public Sub Copy(ByRef ndc As WB_Data_class)
        Scans.Copy(ndc.Scans)
        ndc.CalcVbar = CalcVbar
        ndc.IsS20w = IsS20w
        ndc.OneRange = OneRange
        ndc.UseBaseline = UseBaseline
        ndc.DeltaC = DeltaC
        ndc.LimitBuildup = LimitBuildup
        ndc.BuildupExceeded = BuildupExceeded
        ndc.BuildupSet = BuildupSet
        ndc.DefaultToTIN = DefaultToTIN
        ndc.RMinFromS = RMinFromS
        ndc.RMaxFromS = RMaxFromS
        ArrayClone(ReferenceMap, ndc.ReferenceMap)
        ndc.NPairs = NPairs
        ArrayClone(DespikedMap, ndc.DespikedMap)
        ndc.DeltaCSections = DeltaCSections
        ndc.BasePoints = BasePoints
        ArrayClone(ScanLabels, ndc.ScanLabels)
        ndc.BaseName = BaseName
        ndc.BasePath = BasePath
        ArrayClone(BaseX, ndc.BaseX)
        ArrayClone(BaseY, ndc.BaseY)
        ndc.SolventViscosity = SolventViscosity
        ndc.SolventDensity = SolventDensity
        ArrayClone(Vbar, ndc.Vbar)
        ndc.Vbar20 = Vbar20
        ndc.SRatio = SRatio
        ndc.DRatio = DRatio
        ndc.OmegaSquared = OmegaSquared
        ndc.BuildupLimit = BuildupLimit
        ndc.ODLimit = ODLimit
        ndc.BuildupFactor = BuildupFactor
        ndc.FitSMin = FitSMin
        ndc.FitSMax = FitSMax
    End Sub

    ''' <summary>
    ''' Gives the baseline value at xval. Between points it interpolates linearly; outside the range
    ''' it clamps to the first or last BaseY. Example: BaseX={1,2,4}, BaseY={10,20,40}, xval=3 gives
    ''' (40*1+20*1)/2=30. BaseX must be ascending.
    ''' </summary>
    Public Sub InterpolateBase(ByVal xval As Single, ByRef yval As Single)
        ' bn and bo remember the last segment and x between calls, per instance, so increasing x
        ' values can resume the search instead of rescanning.
        Static bn As Integer, bo As Single
        Dim i, j As Integer
        Dim xleft, xright As Single

        ' The search restarts from 0 when x goes backwards, when bn is out of range, or when the
        ' point left of bn is not below xval. The last rule keeps BaseX(i-1) < xval <= BaseX(i),
        ' so the divisor below stays positive.
        If xval < bo OrElse bn >= BasePoints OrElse (bn > 0 AndAlso BaseX(bn - 1) >= xval) Then
            bn = 0
        End If
        For i = bn To BasePoints - 1
            If BaseX(i) >= xval Then Exit For
        Next i

        If i = 0 Then
            yval = BaseY(0)
        ElseIf i >= BasePoints Then
            i = BasePoints - 1
            yval = BaseY(i)
        Else
            j = i - 1
            xleft = BaseX(j)
            xright = BaseX(i)
            yval = (BaseY(i) * (xval - xleft) + BaseY(j) * (xright - xval)) / (xright - xleft)
        End If
        bn = i
        bo = xval

    End Sub

    ''' <summary>
    ''' Loads a baseline from a text file of x, y and optional reference columns into BaseX/BaseY.
    ''' success comes back False when the file is missing, on a parse error, when the point limit is
    ''' hit, or when the user rejects a short scan. BasePoints stays 0 on every failure path.
    ''' </summary>
    Public Sub ReadRawBaseline(ByRef FullFileName As String, ByRef success As Boolean, ByVal IsIntensity As Boolean, ByVal IntensityCode As Short)

        Dim gn, ng As Integer
        Dim flags As String = ""
        Dim xc, yc, yref As Single
        Dim ns As Short, WS As String

        success = True

        Cursor.Current = Cursors.WaitCursor
        On Error GoTo UnFmtInError

        If Dir(FullFileName) = "" Then
            MsgBox("File " & FullFileName & " does not exist", MsgBoxStyle.Exclamation, TheProgram)
            Cursor.Current = Cursors.Default
            success = False
            Exit Sub
        End If
        ng = FreeFile()
        FileOpen(ng, FullFileName, OpenMode.Input)
        ReDim BaseX(GNLLSQ_Pre_Post.MaxPtsPerSet - 1)
        ReDim BaseY(GNLLSQ_Pre_Post.MaxPtsPerSet - 1)
        BasePoints = 0
        ' The first line is skipped. The first comma-separated field of the second line loses its
        ' first three characters, then its space-separated tokens are stepped through with Val.
        WS = LineInput(ng)
        Input(ng, flags)
        flags = Right$(flags, Len(flags) - 3)
        flags = LTrim$(flags)
        ns = CType(InStr(flags, " "), Short)
        xc = CSng(Val(Left$(flags, ns)))
        flags = LTrim$(Right$(flags, Len(flags) - ns))
        ns = CType(InStr(flags, " "), Short)
        xc = CSng(Val(Left$(flags, ns)))
        flags = LTrim$(Right$(flags, Len(flags) - ns))
        ns = CType(InStr(flags, " "), Short)
        xc = CSng(Val(Left$(flags, ns)))
        flags = LTrim$(Right$(flags, Len(flags) - ns))
        ns = CType(InStr(flags, " "), Short)
        xc = CSng(Val(Left$(flags, ns)))
        flags = LTrim$(Right$(flags, Len(flags) - ns))
        ns = CType(InStr(flags, " "), Short)
        xc = CSng(Val(Left$(flags, ns)))
        flags = LTrim$(Right$(flags, Len(flags) - ns))
        ns = CType(InStr(flags, " "), Short)
        xc = CSng(Val(Left$(flags, ns)))
        flags = LTrim$(Right$(flags, Len(flags) - ns))
        xc = CSng(Val(Left$(flags, ns)))

        gn = 0
        Dim xp() As String
        Do
            flags = LineInput(ng)
            flags = LTrim$(flags)
            ' Fields may be separated by spaces, commas or tabs. The first field is x, the next
            ' non-empty one is y, and the one after that is the reference value, or 0 if absent.
            xp = flags.Split(New Char() {" "c, ","c, ControlChars.Tab})
            xc = CSng(Val(xp(0)))
            For ns = 1 To UBound(xp)
                If Len(xp(ns)) > 0 Then
                    yc = CSng(Val(xp(ns)))
                    ns = ns + 1
                    Exit For
                End If
            Next
            yref = 0.0
            If ns <= UBound(xp) Then
                For ns = ns To UBound(xp)
                    If Len(xp(ns)) > 0 Then
                        yref = CSng(Val(xp(ns)))
                        Exit For
                    End If
                Next
            End If

            ' A negative reference value marks a despiked point, which is skipped without using a
            ' slot.
            If yref >= 0 Then
                If gn >= GNLLSQ_Pre_Post.MaxPtsPerSet Then
                    MsgBox("The number of data points per scan exceeds the present limit.  This is probably the result of restoring a fit from an older program version where the maximum was smaller (current default is 2048 to handle interference scans).  Try exiting and restarting the program.  If this does not work, increase the MaxPtsPerSet value in the " & TheProgramExeName & ".ini file, and then try again.", MsgBoxStyle.Exclamation, TheProgram)
                    GoTo TidyUp
                End If
                BaseX(gn) = xc
                ' In intensity mode, code 0 stores log10(y/ref), code 1 stores -log10(ref/1000),
                ' and any other code stores -log10(y/1000). Example: y=10 under code 2 gives 2. A
                ' non-positive input stores 4 instead.
                If IsIntensity Then
                    If IntensityCode = 0 Then
                        If yref > 0 And yc > 0 Then
                            BaseY(gn) = CSng(Log10(yc / yref))
                        Else : BaseY(gn) = 4
                        End If
                    ElseIf IntensityCode = 1 Then
                        If yref > 0 Then
                            BaseY(gn) = CSng(-Log10(yref * 0.001))
                        Else : BaseY(gn) = 4
                        End If
                    Else
                        If yc > 0 Then
                            BaseY(gn) = CSng(-Log10(yc * 0.001))
                        Else : BaseY(gn) = 4
                        End If
                    End If
                Else
                    BaseY(gn) = yc
                End If

                gn = gn + 1
            Else
                ' This point has been despiked.
                yc = yc
            End If
        Loop Until EOF(ng) Or xc = 0

        FileClose(ng)
        ' gn becomes the last valid index. A stored x = 0 terminator occupies one extra slot, so
        ' two are subtracted in that case.
        If xc = 0 Then
            gn = gn - 2
        Else
            gn = gn - 1
        End If
        ' gn is an index here, so this fires when ten or fewer points were kept.
        If gn < 10 Then
            ns = CType(MsgBox("Scan " & FullFileName & " has fewer than 10 data points and thus is likely bad data. Should I load it?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, TheProgram), Short)
            If ns = MsgBoxResult.No Then
                GoTo TidyUp
            End If
        End If
        BasePoints = gn + 1
        ReDim Preserve BaseX(gn), BaseY(gn)

        Cursor.Current = Cursors.Default

        Exit Sub

UnFmtInError:

        MsgBox("Invalid data in file " & FullFileName, MsgBoxStyle.Exclamation, TheProgram)
' FileClose with no argument closes every file opened by these VB file functions, not just ng.
TidyUp:
        FileClose()
        Cursor.Current = Cursors.Default
        success = False

        Exit Sub

    End Sub

    ''' <summary>
    ''' Finds the directory prefix shared by entries istart..iend of List2, case-insensitively, and
    ''' strips it from each entry; the prefix is returned in rootname. A one-entry range gives an
    ''' empty root. Delta-c labels of the form "A - B" are split so both halves take part, then
    ''' rejoined.
    ''' </summary>
    Public Sub FindDirectoryRoot(ByRef List2() As String, ByRef rootname As String, ByRef istart As Short, ByRef iend As Short)
        Dim i, j, k As Integer, c As Char
        c = ControlChars.NullChar
        If istart = iend Then
            rootname = ""
        Else
            Dim unique As Boolean
            Dim List1() As String
            If DeltaC Then
                ReDim List1(istart + 2 * (iend - istart) + 1)
                k = istart
                For j = istart To iend
                    i = InStr(List2(j), "- ")
                    ' i is where "- " starts. Left(i-2) drops the space before the dash, and the
                    ' Right call drops the "- ".
                    List1(k) = Left(List2(j), i - 2)
                    List1(k + 1) = Right(List2(j), Len(List2(j)) - i - 1)
                    k = k + 2
                Next
            Else
                ReDim List1(iend)
                For j = istart To iend
                    List1(j) = List2(j)
                Next
            End If
            ' After this loop i is the first position where some entry differs from the first one,
            ' or its length if none differs.
            i = 1
            For k = 1 To Len(List1(istart))
                c = CType(UCase(Mid(List1(istart), i, 1)), Char)
                unique = False
                For j = istart + 1 To UBound(List1)
                    If UCase(Mid(List1(j), i, 1)) <> CStr(c) Then
                        unique = True
                        Exit For
                    End If
                Next
                i = i + 1
                If unique Then Exit For
            Next
            i = i - 1
            If i > 0 Then
                ' The cut is moved back to the last "\" or ":" so whole folder names are removed.
                ' Example: "C:\data\run1\a" and "C:\data\run2\b" differ at position 12, giving
                ' root "C:\data\". With no separator before the mismatch, j ends at 0 and the root
                ' is empty.
                If Mid(List1(istart), i, 1) <> "\" And Mid(List1(istart), i, 1) <> ":" Then
                    For j = i - 1 To 1 Step -1
                        c = CType(Mid(List1(istart), j, 1), Char)
                        If c = "\" Or c = ":" Then Exit For
                    Next
                    i = j
                End If

                rootname = Mid(List1(istart), 1, i)

                For j = istart To UBound(List1)
                    List1(j) = Mid(List1(j), i + 1)
                Next
            Else
                rootname = ""
            End If

            If DeltaC Then
                k = istart
                For j = istart To iend
                    List2(j) = List1(k) & " - " & List1(k + 1)
                    k = k + 2
                Next
            Else
                For j = istart To iend
                    List2(j) = List1(j)
                Next
            End If
        End If

    End Sub

    ''' <summary>
    ''' Trims each used scan from the right until a despiked value is at or below BuildupLimit, and
    ''' sets BuildupExceeded if any point was removed. Example: limit 1.4 with Y(100)=1.6,
    ''' Y(99)=1.5, Y(98)=1.2 moves the right end from 100 to 98. If every point is above the limit,
    ''' the right end ends up equal to the left end.
    ''' </summary>
    Public Sub DoLimitBuildup()
        Dim i, j As Integer

        BuildupExceeded = False
        With Scans
            For i = 0 To .UsedScans - 1
                For j = .SetEndsRight(.SetMap(i)) To .SetEndsLeft(.SetMap(i)) + 1 Step -1
                    If .DespikedY(j, i) <= BuildupLimit Then Exit For
                    BuildupExceeded = True
                Next j
                .SetEndsRight(.SetMap(i)) = CType(j, Short)
            Next i
        End With

    End Sub

    ''' <summary>
    ''' The same prefix stripping as the range overload, applied to the whole list. The delta-c
    ''' split uses gfitCurrentFit.Data.NPairs to count entries. A single entry still yields its own
    ''' directory as the root.
    ''' </summary>
    Public Sub FindDirectoryRoot(ByVal List2() As String, ByVal rootname As String)
        Dim i, j As Integer, k As Integer, c As Char, NameLen As Integer
        Dim List1() As String
        If DeltaC Then
            ReDim List1(2 * gfitCurrentFit.Data.NPairs - 1)
            k = 0
            For j = 0 To gfitCurrentFit.Data.NPairs - 1
                i = InStr(List2(j), "- ")
                List1(k) = Left(List2(j), i - 2)
                List1(k + 1) = Right(List2(j), Len(List2(j)) - i - 1)
                k = k + 2
            Next
        Else
            ReDim List1(UBound(List2))
            For j = 0 To UBound(List2)
                List1(j) = List2(j)
            Next
        End If
        i = 1
        For k = 1 To Len(List1(0))
            c = CType(UCase(Mid(List1(0), i, 1)), Char)
            NameLen = 0
            For j = 1 To UBound(List1)
                If UCase(Mid(List1(j), i, 1)) <> CStr(c) Then
                    NameLen = -1
                    Exit For
                End If
            Next
            i = i + 1
            If NameLen <> 0 Then
                Exit For
            End If
        Next
        i = i - 1
        If i > 0 Then
            If Mid(List1(0), i, 1) <> "\" And Mid(List1(0), i, 1) <> ":" Then
                For j = i - 1 To 1 Step -1
                    c = CType(Mid(List1(0), j, 1), Char)
                    If c = "\" Or c = ":" Then Exit For
                Next
                i = j
            End If

            rootname = Mid(List1(0), 1, i)

            For j = 0 To UBound(List1)
                List1(j) = Mid(List1(j), i + 1)
            Next
        Else
            rootname = ""
        End If

        If DeltaC Then
            k = 0
            For j = 0 To gfitCurrentFit.Data.NPairs - 1
                List2(j) = List1(k) & " - " & List1(k + 1)
                k = k + 2
            Next
        Else
            For j = 0 To UBound(List2)
                List2(j) = List1(j)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Releases the per-scan arrays here and in Scans. Vbar and the scalar settings are left
    ''' unchanged.
    ''' </summary>
    Public Sub ClearArrays()
        Scans.ClearArrays()
        ReferenceMap = Nothing
        DespikedMap = Nothing
        ScanLabels = Nothing
        BaseX = Nothing
        BaseY = Nothing

    End Sub

End Class
