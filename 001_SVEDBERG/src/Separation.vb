Module FDISTRIB

    Public Function BetaCF(ByRef a As Single, ByRef b As Single, ByRef x As Single) _
               As Single

        ' Used in BetaI, the function which computes the incomplete beta
        ' function Bx(a,b), by evaluating its continued fraction.

        Dim m As Single
        Dim em As Single
        Dim tem As Single
        Dim d As Single
        Dim ap As Single
        Dim bp As Single
        Dim app As Single
        Dim bpp As Single
        Dim aold As Single
        Dim am As Single
        Dim bm As Single
        Dim az As Single
        Dim bz As Single
        Dim qab As Single
        Dim qap As Single
        Dim qam As Single
        Dim eps As Single = 0.0000003

        am = 1
        bm = 1
        az = 1
        qab = a + b
        qap = a + 1
        qam = a - 1
        bz = 1 - qab * x / qap
        m = 1
        Do
            em = m
            tem = 2 * em
            d = em * (b - m) * x / ((qam + tem) * (a + tem))
            ap = az + d * am
            bp = bz + d * bm
            d = -(a + em) * (qab + em) * x / ((a + tem) * (qap + tem))
            app = ap + d * az
            bpp = bp + d * bz
            aold = az
            ' Every term is divided by bpp so the numerators and denominators stay near 1 and
            ' cannot overflow a Single. That is also why bz is reset to 1.
            am = ap / bpp
            bm = bp / bpp
            az = app / bpp
            bz = 1
            m = m + 1
        Loop Until (Math.Abs(az - aold) < eps * Math.Abs(az)) Or (m > 1000)

        BetaCF = az
    End Function

    Public Function BetaI(ByRef a As Single, ByRef b As Single, ByRef xx As Single) _
               As Single

        ' Returns the incomplete beta function Bx(a,b).

        ' From NR in VB, 2nd Ed, page 226.

        Dim bt As Single

        ' At x = 0 or 1 the prefactor is zero, which also keeps Log(0) from being taken. The
        ' result is then 0 at x = 0 and 1 at x = 1.
        If ((xx = 0) Or (xx = 1)) Then
            bt = 0
        Else
            Dim ab As Single
            ab = a + b
            bt = Math.Exp(LnGamma(ab) - LnGamma(a) - LnGamma(b) + _
                          a * Math.Log(xx) + (b * Math.Log(1 - xx)))
        End If
        ' The continued fraction converges fast only below (a + 1) / (a + b + 2), e.g. 3 / 7 =
        ' 0.4286 for a = 2, b = 3. Above it the symmetry I_x(a, b) = 1 - I_(1-x)(b, a) is used
        ' with the arguments swapped.
        If (xx < (a + 1) / (a + b + 2)) Then
            BetaI = (bt * BetaCF(a, b, xx)) / a
            Exit Function
        Else
            BetaI = 1 - ((bt * BetaCF(b, a, 1 - xx)) / b)
            Exit Function
        End If
    End Function

    Public Function CriticalF(ByRef p As Single, ByRef v1 As Integer, ByRef v2 As Integer) _
                    As Single

        ' Finds critical value.
        ' From Higgins, page 119.

        Const itmax As Integer = 30
        Const eps As Single = 0.00000003!
        Const tol As Single = 0.00001!
        Dim fcheck As Single
        Dim itr As Integer
        Dim done As Integer
        Dim pdiff As Single
        Dim xmin As Single
        Dim xmax As Single
        Dim xmid As Single
        Dim pmin As Single
        Dim pmax As Single
        Dim pmid As Single
        Dim rtb As Single
        Dim dx As Single
        Dim dxold As Single
        Dim s As Single
        Dim r As Single
        Dim tol1 As Single
        Dim xm As Single
        Dim p2 As Single
        Dim p3 As Single
        Dim bl1 As Single
        Dim bl2 As Single

        pdiff = 0.0#
        xmin = 1.0#
        xmax = 1.0#

        '  Construct large interval to enclose critical value.
        Do
            xmin = xmin / 2.0#
            xmax = 2.0# * xmax
            pmin = p - P_of_F(xmin, v1, v2)      'F-dist. left tail area.
            pmax = p - P_of_F(xmax, v1, v2)      'F-dist. left tail area.
        Loop Until RootBracketed(pmin, pmax)

        '      find critical F-value by Brent's Method.
        pmid = pmax
        Do
            ' xmax holds the best estimate and rtb the opposite end of the bracket. When pmid and
            ' pmax share a sign, the bracket is rebuilt from xmin so the root stays between xmax
            ' and rtb.
            If Not RootBracketed(pmid, pmax) Then
                rtb = xmin
                pmid = pmin
                dx = xmax - xmin
                dxold = dx
            End If

            ' Swaps the ends so that xmax always holds the point with the smaller residual.
            If (Math.Abs(pmid) < Math.Abs(pmax)) Then
                xmin = xmax
                xmax = rtb
                rtb = xmin
                pmin = pmax
                pmax = pmid
                pmid = pmin
            End If

            ' Mixed absolute and relative tolerance. Example: at x = 3 it is 1.8E-7 + 5E-6, about
            ' 5.18E-6.
            tol1 = 2 * eps * Math.Abs(xmax) + 0.5 * tol

            xm = 0.5 * (rtb - xmax)

            If ((Math.Abs(xm) <= tol1) Or (Math.Abs(pmin) < 1.0E-20!)) Then
                xmid = xmax
                done = 1         'Done.
                fcheck = p - P_of_F(xmid, v1, v2)
            Else
                ' Interpolation is tried only if the step before last was not tiny and the
                ' residual is shrinking. Otherwise the code bisects.
                If ((Math.Abs(dxold) >= tol1) And (Math.Abs(pmin) > Math.Abs(pmax))) Then
                    '         Attempt quadratic or inverse quadratic interplation.
                    s = pmax / pmin

                    ' With only two distinct points it takes a secant step, and with three an
                    ' inverse quadratic step.
                    If (Math.Abs(xmin - rtb) < 1.0E-20!) Then
                        p2 = 2 * xm * s
                        p3 = 1 - s
                    Else
                        p3 = pmin / pmid
                        r = pmax / pmid
                        p2 = s * ((2 * xm * p3 * (p3 - r)) - ((xmax - xmin) * (r - 1)))
                        p3 = (p3 - 1) * (r - 1) * (s - 1)
                    End If

                    If (p2 > 1.0E-20!) Then
                        p3 = -p3
                    End If

                    p2 = Math.Abs(p2)
                    bl1 = 3 * xm * p3 - Math.Abs(tol1 * p3)
                    bl2 = Math.Abs(dxold * p3)

                    If (bl2 < bl1) Then bl1 = bl2

                    ' The interpolated step is kept only if it stays inside the bracket and is
                    ' under half the step before last. Otherwise it bisects, which guarantees the
                    ' interval keeps shrinking.
                    If (2 * p2 < bl1) Then
                        dxold = dx
                        dx = p2 / p3
                    Else
                        dx = xm
                        dxold = dx
                    End If
                Else
                    dx = xm
                    dxold = dx
                End If
                xmin = xmax
                pmin = pmax

                ' Never steps by less than tol1, toward rtb, so that successive points stay
                ' distinguishable.
                If (Math.Abs(dx) > tol1) Then
                    xmax = xmax + dx
                Else
                    If (xm > 0) Then
                        xmax = xmax + Math.Abs(tol1)
                    Else
                        xmax = xmax - Math.Abs(tol1)
                    End If
                End If

                pmax = p - P_of_F(xmax, v1, v2)
                itr = itr + 1
            End If
        Loop Until (done Or (itr = itmax))

        ' After 30 iterations the latest estimate is returned even if the tolerance was not met.
        If (itr = itmax) Then xmid = xmax
        CriticalF = xmid
    End Function

    Public Function LnGamma(ByRef xx As Single) As Double

        ' Uses Lanczos approximation method to compute value of LN(Gamma(xx)).

        ' From Numerical Recipes in C, 1st Ed, p. 207

        Static cof(6) As Single
        Static stp As Single
        Static g As Double
        Static cofinit As Short
        Dim i As Short
        Dim x As Single
        Dim tmp As Single
        Dim halfpg As Single
        Dim ser As Double
        Dim k As Short

        ' The static coefficients are filled once, on the first call, and reused afterwards.
        If (cofinit = 0) Then
            cof(1) = 76.18009
            cof(2) = -86.50532
            cof(3) = 24.0141
            cof(4) = -1.2317395
            cof(5) = 0.00120858
            cof(6) = -0.00000536382
            stp = 2.5066283
            g = 5.5
            cofinit = 1
        End If

        ' For xx of 1 or less the function is evaluated at xx + 1 and Log(xx) is then subtracted,
        ' using Gamma(x + 1) = x * Gamma(x). Example: xx = 0.5 is evaluated at 1.5.
        If (xx > 1) Then
            x = xx
        Else
            x = xx + 1
            k = 1
        End If

        tmp = x - 1
        halfpg = tmp + g
        halfpg = (tmp + 0.5) * Math.Log(halfpg) - halfpg
        ser = 1.0#
        For i = 1 To 6
            tmp = tmp + 1
            ser = ser + cof(i) / tmp
        Next i

        tmp = halfpg + Math.Log(stp * ser)
        If (k <> 0) Then
            LnGamma = tmp - Math.Log(xx)
            Exit Function
        Else
            LnGamma = tmp
            Exit Function
        End If
    End Function

    Public Function P_of_F(ByRef F As Single, ByRef v1 As Integer, ByRef v2 As Integer) _
               As Single

        ' Returns the left tail area of the F-distribution with
        ' degrees of freedom v1 and v2, and statistic F.

        ' From NR in VB, 2nd Ed, page 241.

        Dim d1 As Single
        Dim d2 As Single
        Dim argum As Single

        ' The / operator divides in floating point, so an odd v2 such as 5 gives 2.5, not 2.
        d1 = (v2 / 2)
        d2 = (v1 / 2)
        ' argum runs from 1 at F = 0 down toward 0 as F grows, so the result is 1 at F = 0 and
        ' falls toward 0 for large F. Example: v1 = 2, v2 = 4, F = 1 gives argum = 4 / 6 = 0.667.
        argum = v2 / (v2 + (v1 * F))

        P_of_F = BetaI(d1, d2, argum)
    End Function

    Public Function RootBracketed(ByRef x1 As Single, ByRef x2 As Single) _
              As Short
        ' Returns -1, which is VB True, when the two values differ in sign or either is zero, and
        ' 0 otherwise. Callers apply Not and Loop Until to this Short, which works only because it
        ' is exactly 0 or -1.
        If (x1 * x2) > 0 Then
            RootBracketed = 0
        Else
            RootBracketed = -1
        End If
    End Function
    '------------------------------------------------------------------------
    ' Returns the complementary error function erfc(x) with fractional error
    ' everywhere less than 1.2E-7.
    '------------------------------------------------------------------------
    Public Function ErrFcc2(ByRef X As Double) As Double
        Dim T As Double
        Dim Z As Double

        Z = Math.Abs(X)

        ' Below 3E-8, erfc differs from 1 by less than double precision can hold.
        If (Z < 0.00000003) Then
            ErrFcc2 = 1
        ElseIf (Z > 20) Then
            ' Asymptotic form exp(-z^2) / (z * Sqrt(Pi)) for large z.
            ErrFcc2 = Math.Exp(-Z * Z) / (Z * 1.7724538509084)
        Else
            ' T = 1 / (1 + z / 2) maps z in [0, 20] into (0, 1] for the polynomial in T.
            T = 2.0# / (2.0# + Z)
            ErrFcc2 = -1.13520398 + T * (1.48851587 + T * (-0.82215223 + T * 0.17087277))
            ErrFcc2 = 0.09678418 + T * (-0.18628806 + T * (0.27886807 + T * ErrFcc2))
            ErrFcc2 = -1.26551223 + T * (1.00002368 + T * (0.37409196 + T * ErrFcc2))
            ErrFcc2 = T * Math.Exp(-Z * Z + ErrFcc2)
        End If

        ' Uses erfc(-x) = 2 - erfc(x).
        If (X < 0) Then
            ErrFcc2 = 2 - ErrFcc2
        End If
    End Function
    '------------------------------------------------------------------------
    ' Returns the error function erf(x), which is the integral of e^(-1*t*t) 
    ' from 0 to x.
    '------------------------------------------------------------------------
    Public Function ErrF(ByRef X As Double) As Double
        ErrF = 1 - ErrFcc2(X)
    End Function
    '------------------------------------------------------------------------
    ' Returns the cumulative standard normal distribution Phi(X), i.e., 
    ' integral of Exp(-t*t/2) / Sqrt(2*Pi) form -Infinity to X.  
    '------------------------------------------------------------------------
    Public Function CDF(ByRef X As Double) As Double
        ' 0.707106781 is 1 / Sqrt(2). Example: X = 0 gives 0.5.
        CDF = 0.5 * (1.0# + ErrF(X * 0.707106781))
    End Function
    '------------------------------------------------------------------------
    ' Returns the deviate SvedSigma as a function of probability P of the
    ' cumulative standard normal distribution, using ErrF and Brent's 
    ' method for finding roots.
    '------------------------------------------------------------------------
    Public Function SigmaFromP(ByRef P As Double) As Single
        Const itmax As Integer = 30
        Const eps As Single = 0.00000003!
        Const tol As Single = 0.00001!
        Dim fcheck As Single
        Dim itr As Integer
        Dim done As Integer
        Dim pdiff As Single
        Dim xmin As Single
        Dim xmax As Single
        Dim xmid As Single
        Dim pmin As Single
        Dim pmax As Single
        Dim pmid As Single
        Dim rtb As Single
        Dim dx As Single
        Dim dxold As Single
        Dim s As Single
        Dim r As Single
        Dim tol1 As Single
        Dim xm As Single
        Dim p2 As Single
        Dim p3 As Single
        Dim bl1 As Single
        Dim bl2 As Single

        pdiff = 0.0#
        xmin = 1.0#
        xmax = 1.0#

        '  Construct large interval to enclose critical value.
        Do
            xmin = xmin / 2.0#
            xmax = 2.0# * xmax
            ' erf(x / Sqrt(2)) is the probability of falling within plus or minus x. The root is
            ' therefore the two-sided deviate, e.g. P = 0.9545 gives about 2.
            pmin = P - ErrF(xmin * 0.7071067)       'ErrF left tail area.
            pmax = P - ErrF(xmax * 0.7071067)      'ErrF left tail area.
        Loop Until RootBracketed(pmin, pmax)

        '      find critical F-value by Brent's Method.
        pmid = pmax
        Do
            If Not RootBracketed(pmid, pmax) Then
                rtb = xmin
                pmid = pmin
                dx = xmax - xmin
                dxold = dx
            End If

            If (Math.Abs(pmid) < Math.Abs(pmax)) Then
                xmin = xmax
                xmax = rtb
                rtb = xmin
                pmin = pmax
                pmax = pmid
                pmid = pmin
            End If

            tol1 = 2 * eps * Math.Abs(xmax) + 0.5 * tol

            xm = 0.5 * (rtb - xmax)

            If ((Math.Abs(xm) <= tol1) Or (Math.Abs(pmin) < 1.0E-20!)) Then
                xmid = xmax
                done = 1         'Done.
                fcheck = P - ErrF(xmid * 0.7071067)
            Else
                If ((Math.Abs(dxold) >= tol1) And (Math.Abs(pmin) > Math.Abs(pmax))) Then
                    '         Attempt quadratic or inverse quadratic interplation.
                    s = pmax / pmin

                    If (Math.Abs(xmin - rtb) < 1.0E-20!) Then
                        p2 = 2 * xm * s
                        p3 = 1 - s
                    Else
                        p3 = pmin / pmid
                        r = pmax / pmid
                        p2 = s * ((2 * xm * p3 * (p3 - r)) - ((xmax - xmin) * (r - 1)))
                        p3 = (p3 - 1) * (r - 1) * (s - 1)
                    End If

                    If (p2 > 1.0E-20!) Then
                        p3 = -p3
                    End If

                    p2 = Math.Abs(p2)
                    bl1 = 3 * xm * p3 - Math.Abs(tol1 * p3)
                    bl2 = Math.Abs(dxold * p3)

                    If (bl2 < bl1) Then bl1 = bl2

                    If (2 * p2 < bl1) Then
                        dxold = dx
                        dx = p2 / p3
                    Else
                        dx = xm
                        dxold = dx
                    End If
                Else
                    dx = xm
                    dxold = dx
                End If
                xmin = xmax
                pmin = pmax

                If (Math.Abs(dx) > tol1) Then
                    xmax = xmax + dx
                Else
                    If (xm > 0) Then
                        xmax = xmax + Math.Abs(tol1)
                    Else
                        xmax = xmax - Math.Abs(tol1)
                    End If
                End If

                pmax = P - ErrF(xmax * 0.7071067)
                itr = itr + 1
            End If
        Loop Until (done Or (itr = itmax))

        If (itr = itmax) Then xmid = xmax
        SigmaFromP = xmid
    End Function

End Module


Module FILELIST

    Private Const ListSize As Short = 6
    Private RecentFilesStartIndex As Int32
    Public Sub ClearFromRecentList(ByRef index As Short)
        ' Entries below the removed one move up by one, stopping at the first blank. For index 5
        ' there is nothing to shift.
        If index < ListSize - 1 Then
            Dim i As Short
            For i = (index + 1) To ListSize - 1
                If Trim(gfrmMainForm.mnuRecentFile(i).Text) <> "" Then
                    gfrmMainForm.mnuRecentFile(i - 1).Text = gfrmMainForm.mnuRecentFile(i).Text
                Else
                    gfrmMainForm.mnuRecentFile(i - 1).Text = ""
                    gfrmMainForm.mnuRecentFile(i - 1).Visible = False
                    Exit For
                End If
            Next i
        End If

        ' The last slot is always emptied, since one entry has been removed.
        gfrmMainForm.mnuRecentFile(5).Text = ""
        gfrmMainForm.mnuRecentFile(5).Visible = False
        WriteRecentFiles2() 'writes the values in the menu to the file
    End Sub
    Public Sub GetRecentFiles()

        Dim i As Integer       'loop counter

        Dim strTemp As String
        ' Starts with one element so that index 0 exists even when no entries are read. Trim of
        ' Nothing returns "".
        Dim strOpenFileList() As String = New String(0) {}

        'get strOpenFileList.Count of recently opened files and
        'bldFilePath the recent files menu

        'bldFilePath intial list from either registry or other file
        'such as xml.  Array size should start with known number
        'then increase if there are more values than expected.
        'This is for efficiency and to prevent errors.

        For i = 0 To My.Settings.RecentFiles.Count - 1  'the settings file was initialized with values for default
            ' Reading stops at the first blank entry, so entries after a gap are never loaded.
            strTemp = My.Settings.RecentFiles.Item(i).ToString	'entries

            If Trim(strTemp) <> "" Then
                'reset array size to hold more than one value
                If i > 0 Then ReDim Preserve strOpenFileList(i)
                strOpenFileList(i) = strTemp
            Else
                Exit For
            End If

        Next i

        'add each filename in strOpenFileList to File menu
        '+1 to avoid mnuRecentFileList index conflict with top of menu
        RecentFilesStartIndex = gfrmMainForm.mnuFileMenu.DropDownItems.Count - 2
        If (Trim(strOpenFileList(0)) <> "") Then
            gfrmMainForm.mnuFileMenu.DropDownItems(RecentFilesStartIndex).Visible = True         'show top level of menu
            gfrmMainForm.mnuRecentFile(0).Text = strOpenFileList(0)         'load most recent file
            gfrmMainForm.mnuRecentFile(0).Visible = True
        Else
            gfrmMainForm.mnuFileMenu.DropDownItems(RecentFilesStartIndex).Visible = False         'show top level of menu
            gfrmMainForm.mnuRecentFile(0).Visible = False
        End If

        If (UBound(strOpenFileList) > 0) Then
            For i = 1 To UBound(strOpenFileList)
                gfrmMainForm.mnuRecentFile(i).Text = strOpenFileList(i)

                'ignore blank lines
                If Trim(strOpenFileList(i)) <> "" Then
                    gfrmMainForm.mnuRecentFile(i).Visible = True
                Else
                    gfrmMainForm.mnuRecentFile(i).Visible = False
                End If
            Next i
        End If

        'make sure that old file names are not drawn from persistent record
        If (UBound(strOpenFileList) < ListSize) Then
            For i = UBound(strOpenFileList) + 1 To ListSize - 1
                gfrmMainForm.mnuRecentFile(i).Visible = False
            Next i
        End If

    End Sub

    Public Function OnRecentFilesList(ByRef strFilename As String) As Short

        Dim i As Short
        For i = 0 To ListSize - 1 'ListSize is the size of the control array
            ' Exact string match against the menu text. Returns -1 when no slot matches.
            If gfrmMainForm.mnuRecentFile(i).Text = strFilename Then
                'strFilename is in list
                OnRecentFilesList = i
                Exit Function
            End If
        Next i

        'strFilename not in list when loop returns again
        OnRecentFilesList = -1
    End Function
    '
    Public Sub UpDateFileMenu(ByRef strFile As String)

        'takes care of the recent file menu and saved persistent file

        Dim intFileitem As Short    'index into recently saved files

        'update recently saved files list;
        'first compare strFilename to recently opened files list
        intFileitem = OnRecentFilesList(strFile)

        If intFileitem = -1 Then 'Not in list
            'write new file to list and update list
            WriteRecentFiles(strFile)
            GetRecentFiles()        'and update the File menu

        ElseIf intFileitem = 0 Then
            'do nothing if file is at top of list

        Else
            Dim i As Short
            ' Example: a file found at slot 3 copies slot 2 to 3, 1 to 2 and 0 to 1, and then goes
            ' into slot 0. The found slot is overwritten, so no duplicate remains.
            For i = intFileitem - 1 To 0 Step -1
                gfrmMainForm.mnuRecentFile(i + 1).Text = _
                  gfrmMainForm.mnuRecentFile(i).Text
            Next i

            'bldFilePath str at top because that was the most recent file
            gfrmMainForm.mnuRecentFile(0).Text = strFile

            WriteRecentFiles2()
        End If

    End Sub

    Public Sub WriteRecentFiles(ByRef OpenFileName As String)

        'writes a Recently Opened File
        Dim i As Integer
        Dim strTemp As String

        'increase Recent Files Array to list size, write to indexes, then
        'resize to get new record
        For i = (5) To 1 Step -1           'compare to i-1 and write in i
            strTemp = My.Settings.RecentFiles.Item(i - 1).ToString
            If Trim(strTemp) <> "" Then
                My.Settings.RecentFiles.Item(i) = strTemp 'if blank exists, then just write blank
            Else
                ' Blank entries are stored as a single space. GetRecentFiles trims them and treats
                ' them as the end of the list.
                My.Settings.RecentFiles.Item(i) = " "
            End If

        Next i

        My.Settings.RecentFiles.Item(0) = OpenFileName
        My.Settings.RecentFiles = My.Settings.RecentFiles

    End Sub

    Public Sub WriteRecentFiles2()
        'writes a list of the Recently Opened Files exactly as they are showing in the list
        Dim i As Integer
        Dim strTemp2 As String = " "
        ' Saves all six slots from the menu, blank ones as a single space.
        For i = (5) To 0 Step -1
            If Trim(gfrmMainForm.mnuRecentFile(i).Text) <> "" Then
                My.Settings.RecentFiles.Item(i) = gfrmMainForm.mnuRecentFile(i).Text
            Else
                My.Settings.RecentFiles.Item(i) = strTemp2
            End If

        Next i
        My.Settings.RecentFiles = My.Settings.RecentFiles

    End Sub

    ''' <summary>
    ''' Must run before any other routine here, since they all index mnuRecentFile(0 to 5). It
    ''' appends six hidden items to the File menu, each tagged with its index as text, with one
    ''' shared click handler.
    ''' </summary>
    Public Sub InitRecentFiles()
        'creates menu at run time
        ReDim gfrmMainForm.mnuRecentFile(5)      '6 elements in total in recent files list

        Dim i As Integer
        For i = 0 To 5     'intialize array elements in control array
            Dim temp As New System.Windows.Forms.ToolStripMenuItem
            temp.Visible = False
            gfrmMainForm.mnuRecentFile(i) = temp
            gfrmMainForm.mnuRecentFile(i).Tag = Format(i, "")
            gfrmMainForm.mnuFileMenu.DropDownItems.Add(gfrmMainForm.mnuRecentFile(i))
            AddHandler gfrmMainForm.mnuRecentFile(i).Click, AddressOf gfrmMainForm.mnuRecentFile_Click
        Next i
    End Sub
End Module
