Option Strict Off

Imports System.Math
Imports System.Runtime.InteropServices
Imports LarcomAndYoung.Windows.Forms
Imports MyControls
Imports Microsoft.Win32
Imports System.Security.Permissions


Module NUMINPUT

    Public HighLightColor As Integer

    ' CvSng - assures that a string entry, if present, is numeric, not alphabetic
    '         if tb2's entry is alphabetic, CvSng returns 0

    Function CvSng(ByRef T As String) As Single
        ' Empty or non-numeric text gives 0 rather than raising a conversion error.
        If IsNumeric(T) Then CvSng = CSng(T) Else CvSng = 0
    End Function

    ' DelSubString - extracts a substring from a string and passes
    '                a new string
    ' In1 - The input string
    ' del - The substring to be deleted from In1
    Sub DelSubString(ByRef in1 As String, ByRef del As String)
        Dim b As Integer
        Dim a As Integer
        ' Removes every occurrence in place through ByRef: "1,234 %" with "," becomes "1234 %".
        b = InStr(in1, del)
        a = Len(del)
        Do Until b = 0
            in1 = Left(in1, b - 1) & Right(in1, Len(in1) - b - a + 1)
            b = InStr(in1, del)
        Loop
    End Sub

    '==================================================================
    '==================================================================
    'Finds exponent character in the string
    Function FindE(ByVal t As String) As Integer
        Dim U As String
        Dim a As Integer
        U = UCase(t)
        ' Returns the 1-based position of the exponent letter; E is preferred over D, and 0 means
        ' neither is present.
        a = InStr(U, "E")
        If a = 0 Then
            a = InStr(U, "D")
        End If
        FindE = a
    End Function

    ' Floatin - Event procedure which processes KeyPress event of a NumInput textbox
    '
    ' key - code of key pressed
    ' contr - NumInput textbox containing key press


    ' DecimalMarker is a global variable
    '   defined to be either a period (46) or comma (44)
    '   DecimalMarker is initialized in Module level code

    Public DecimalMarker As Short

    '' 2/9/07 The following flag keeps track if the first character has been typed yet

    Private PastFirst As Boolean

    ''' <summary>
    ''' Setting key to 0 makes the caller discard the character; any other value passes through,
    ''' possibly uppercased.
    ''' </summary>
    Public Sub Floatin(ByRef key As Short, ByVal contr As FloatBox)

        ' Must run before the Select Case, since Case DecimalMarker would otherwise match key 0.
        If DecimalMarker = 0 Then TestDecimalMarker()

        Dim mt As String

        Dim Elocation As Integer

        Dim CursorLength As Integer

        mt = contr.Text

        ' If text is selected set cursor length
        If contr.SelectionLength > 0 Then
            ' CursorLength means the selection length when text is selected, otherwise the caret
            ' position, so the sign and exponent tests below read it both ways.
            CursorLength = contr.SelectionLength
        Else
            CursorLength = contr.SelectionStart
        End If

        Elocation = FindE(contr.Text)

        '' Force first characters to be all selected if first key typed deletes whole field

        If PastFirst = False And contr.SelectionLength > 0 And contr.SelectionStart = 0 Then  ' all selected
            ' The first typed key after HighLightBox empties a selection starting at position 0;
            ' Ctrl+C, Ctrl+V, Ctrl+X, Tab, Enter and Escape leave it intact.
            If Not (key = 3 Or key = 13 Or key = 9 Or key = 22 Or key = 24 Or key = 27) Then
                contr.Text = ""  ' delete first character typed
                mt = ""
                CursorLength = 0
            End If
        End If

        ' PastFirst is shared by every box in the module, so one box's keystroke clears the flag
        ' for all.
        PastFirst = True


        ' CursorLength = length of selected subsring, or if no selection,
        '                greater than cursorlength=0 means there is a string selected
        '                  =0 character typed (replacing selection) is to be 1st char 
        ' if contr.selectionstart=0 (String selected starts at first char of TextBox contents)
        ' then no POINTS are allowed within 1 char of the beginning.

        ' If cursorlength = 0, characters is being added to the textbox
        ' text, so it may be zero, or point in differing places

        Select Case key

            Case 48 To 57         ' 0-9
                ' Rejects a digit typed at position 0 in front of an existing sign.
                If CursorLength = 0 And (Mid(mt, 1, 1) = "+" Or Mid(mt, 1, 1) = "-") Then
                    Beep()
                    key = 0
                End If

            ' Control keys pass unchanged.
            Case 3, 8, 9, 13, 22, 24, 27   'CTRL keys

            Case 45     ' minus

                If CursorLength > 0 Then   'character replaces selected string

                    If Elocation = 0 Then ' no "E" in string - Minus not allowed at first char
                        key = 0
                    Else
                        ' With an exponent, a sign is kept only when CursorLength equals the
                        ' exponent position, as with caret 4 in "1.5E", and no sign follows the E
                        ' yet.
                        If CursorLength <> Elocation Or _
                               (Mid(mt, Elocation + 1, 1) = "+" Or Mid(mt, Elocation + 1, 1) = "-") Then key = 0
                    End If

                Else                       ' if "-" will replace a +- at the beginning of a exponent
                    ' A leading sign is allowed only when none is present.
                    If Mid(mt, 1, 1) = "+" Or Mid(mt, 1, 1) = "-" Then key = 0   'or at the beginning

                End If

            Case 43     'plus

                If CursorLength > 0 Then   'character replaces selected string

                    If Elocation = 0 Then ' no "E" in string - plus not allowed at first char
                        key = 0
                    Else
                        If CursorLength <> Elocation Or _
                               (Mid(mt, Elocation + 1, 1) = "-" Or Mid(mt, Elocation + 1, 1) = "+") Then key = 0
                    End If

                Else                       ' if "+" will replace a +- at the beginning of a exponent
                    If Mid(mt, 1, 1) = "-" Or Mid(mt, 1, 1) = "+" Then key = 0   'or at the beginning

                End If

            Case 69, 68, 101, 100     'E, D, e, d

                If Elocation <> 0 Then   ' E already in string
                    key = 0
                Else
                    ' An exponent letter is accepted only at the end of the text.
                    If CursorLength = Len(mt) Then  ' is CursorLength longer than whole prior string?
                        key = Asc(UCase(Chr(key)))   'then new char added to end
                        If mt = "" Then   'no prior entry
                            ' An empty box becomes "1.0" with the caret at 3, so the letter lands
                            ' after it as "1.0E".
                            contr.Text = "1.0"     ' add 1.0
                            contr.SelectionStart = 3
                        End If
                    Else ' E is within prior bounds - insert only if "E" is preceded by +1
                        key = 0  ' KeyPress event disables forbidden key
                    End If
                End If

            Case DecimalMarker        ' decimal marker (comma or period)

                '   KeyPress event disables this keypress 
                '   if comma or period already in same number

                If InStr(mt, Chr(DecimalMarker)) <> 0 Then
                    key = 0
                Else
                    ' KeyPress event disables forbidden key if E precedes cursorlength
                    If (CursorLength >= Elocation) And (Elocation) Then
                        ' Bitwise And of True (-1) with Elocation yields Elocation, so this holds
                        ' only when an exponent exists and CursorLength is at or past it.
                        key = 0
                        Exit Sub
                    ElseIf mt = "" Then
                        ' Exits with key unchanged, so the marker is still inserted after the new
                        ' "0".
                        contr.Text = "0"
                        contr.SelectionStart = 1
                        Exit Sub
                    ElseIf (Mid(mt, 1, 1) = "-" Or Mid(mt, 1, 1) = "+") And CursorLength = 1 Then
                        ' Inserts a 0 between a leading sign and the marker, as in "-0.".
                        contr.Text = Mid(mt, 1, 1) & "0"
                        contr.SelectionStart = 2
                        Exit Sub
                    End If
                End If

            Case Else
                ' Letters, spaces and the other of comma or period are rejected.
                key = 0
        End Select

    End Sub

    ''' <summary>
    ''' Same rules for a plain TextBox; any change must be made in both overloads.
    ''' </summary>
    Public Sub Floatin(ByRef key As Short, ByVal contr As System.Windows.Forms.TextBox)

        If DecimalMarker = 0 Then TestDecimalMarker()

        Dim mt As String

        Dim Elocation As Integer

        Dim CursorLength As Integer

        mt = contr.Text

        ' If text is selected set cursor length
        If contr.SelectionLength > 0 Then
            CursorLength = contr.SelectionLength
        Else
            CursorLength = contr.SelectionStart
        End If

        Elocation = FindE(contr.Text)

        '' Force first characters to be all selected if first key typed deletes whole field

        If PastFirst = False And contr.SelectionLength > 0 And contr.SelectionStart = 0 Then  ' all selected
            If Not (key = 3 Or key = 13 Or key = 9 Or key = 22 Or key = 24 Or key = 27) Then
                contr.Text = ""  ' delete first character typed
                mt = ""
                CursorLength = 0
            End If
        End If

        PastFirst = True


        ' CursorLength = length of selected subsring, or if no selection,
        '                greater than cursorlength=0 means there is a string selected
        '                  =0 character typed (replacing selection) is to be 1st char 
        ' if contr.selectionstart=0 (String selected starts at first char of TextBox contents)
        ' then no POINTS are allowed within 1 char of the beginning.

        ' If cursorlength = 0, characters is being added to the textbox
        ' text, so it may be zero, or point in differing places

        Select Case key

            Case 48 To 57         ' 0-9
                If CursorLength = 0 And (Mid(mt, 1, 1) = "+" Or Mid(mt, 1, 1) = "-") Then
                    Beep()
                    key = 0
                End If

            Case 3, 8, 9, 13, 22, 24, 27   'CTRL keys

            Case 45     ' minus

                If CursorLength > 0 Then   'character replaces selected string

                    If Elocation = 0 Then ' no "E" in string - Minus not allowed at first char
                        key = 0
                    Else
                        If CursorLength <> Elocation Or _
                               (Mid(mt, Elocation + 1, 1) = "+" Or Mid(mt, Elocation + 1, 1) = "-") Then key = 0
                    End If

                Else                       ' if "-" will replace a +- at the beginning of a exponent
                    If Mid(mt, 1, 1) = "+" Or Mid(mt, 1, 1) = "-" Then key = 0   'or at the beginning

                End If

            Case 43     'plus

                If CursorLength > 0 Then   'character replaces selected string

                    If Elocation = 0 Then ' no "E" in string - plus not allowed at first char
                        key = 0
                    Else
                        If CursorLength <> Elocation Or _
                               (Mid(mt, Elocation + 1, 1) = "-" Or Mid(mt, Elocation + 1, 1) = "+") Then key = 0
                    End If

                Else                       ' if "+" will replace a +- at the beginning of a exponent
                    If Mid(mt, 1, 1) = "-" Or Mid(mt, 1, 1) = "+" Then key = 0   'or at the beginning

                End If

            Case 69, 68, 101, 100     'E, D, e, d

                If Elocation <> 0 Then   ' E already in string
                    key = 0
                Else
                    If CursorLength = Len(mt) Then  ' is CursorLength longer than whole prior string?
                        key = Asc(UCase(Chr(key)))   'then new char added to end
                        If mt = "" Then   'no prior entry
                            contr.Text = "1.0"     ' add 1.0
                            contr.SelectionStart = 3
                        End If
                    Else ' E is within prior bounds - insert only if "E" is preceded by +1
                        key = 0  ' KeyPress event disables forbidden key
                    End If
                End If

            Case DecimalMarker        ' decimal marker (comma or period)

                '   KeyPress event disables this keypress 
                '   if comma or period already in same number

                If InStr(mt, Chr(DecimalMarker)) <> 0 Then
                    key = 0
                Else
                    ' KeyPress event disables forbidden key if E precedes cursorlength
                    If (CursorLength >= Elocation) And (Elocation) Then
                        key = 0
                        Exit Sub
                    ElseIf mt = "" Then
                        contr.Text = "0"
                        contr.SelectionStart = 1
                        Exit Sub
                    ElseIf (Mid(mt, 1, 1) = "-" Or Mid(mt, 1, 1) = "+") And CursorLength = 1 Then
                        contr.Text = Mid(mt, 1, 1) & "0"
                        contr.SelectionStart = 2
                        Exit Sub
                    End If
                End If

            Case Else
                key = 0
        End Select
    End Sub

    Sub HighLightBox(ByVal tb As System.Object)  ' select all contents of textbox
        'tb as textbox object, who's contents will be selected
        '   HighLight sets PastFirst = False
        '          1st character and deletion control is reinitialized

        Dim ln As Integer

        ' Late-bound on an Object, so errors are ignored and anything but a TextBox returns
        ' unchanged.
        On Error Resume Next
        If TypeOf tb Is System.Windows.Forms.TextBox Then
        Else : Exit Sub
        End If

        ln = Len(tb.Text)

        tb.SelectionStart = 0
        tb.SelectionLength = ln
        ' Rearms the first-key clearing in the key handlers.
        PastFirst = False

    End Sub

    Sub IntegerIn(ByRef key As Short, ByVal tb As System.Windows.Forms.TextBox)
        Dim ln As Integer
        Dim mt As String

        mt = tb.Text


        ' 2/9/07 Deletes of first character when winning Windows replace mode is on
        '  deletes whole field. 

        If PastFirst = False And tb.SelectionLength > 0 And tb.SelectionStart = 0 Then        ' all selected
            ' Unlike Floatin, Backspace here keeps the selection, and clipboard keys are not
            ' exempt.
            If Not (key = 8 Or key = 13 Or key = 9 Or key = 27) Then
                tb.Text = ""   'delete first character typed
                mt = ""
            End If
        End If

        PastFirst = True

        If tb.SelectionLength > 0 Then ln = tb.SelectionLength Else ln = tb.SelectionStart

        Select Case key

            Case 48 To 57              ' 0-9

                If ln = 0 And (Mid(mt, 1, 1) = "+" Or Mid(mt, 1, 1) = "-") Then
                    Beep()
                    key = 0
                End If

            Case 8, 9, 13, 27   'CTRL keys

            Case 45, 43                 'minus/plus sign
                ' A sign is rejected when the caret sits past position 0 with nothing selected, or
                ' when a sign already leads.
                If tb.SelectionLength = 0 And tb.SelectionStart > 0 Then
                    key = 0
                Else
                    If Mid(tb.Text, 1, 1) = "-" Or Mid(tb.Text, 1, 1) = "+" Then key = 0
                End If

            Case Else
                key = 0

        End Select

    End Sub
    ' StripForm - Removes units, etc. from entry in form entry textbox
    ' f - form entry
    ' Returns sform - Numeric string
    Function StripForm(ByRef f As String) As String
        ' f is ByRef, so the caller's string loses its commas, spaces and percent signs too:
        ' "1,234 %" returns "1234".
        DelSubString(f, ",")
        DelSubString(f, " ")
        DelSubString(f, "%")
        StripForm = f
    End Function

    Public Sub TestDecimalMarker()
        ' The string is converted with the current culture, so the equality holds only where comma
        ' is the decimal separator; every other outcome selects period.
        If "123,45" = 123.45 Then
            DecimalMarker = 44
        Else
            DecimalMarker = 46
        End If

    End Sub

    Public Sub TextLimit(ByRef key As Short, ByRef maxchars As Short, ByVal tb As TextBox)
        ' key = ASCII value of key
        ' maxchars as short = maximum number of characters in textbox (does not handle cut/paste!)
        ' tb as textbox, who's contents will be selected
        On Error GoTo hell
        ' Any runtime error jumps to the end and leaves key unchanged.
        Dim mt As String
        Dim intchar As Short

        mt = tb.Text

        ' Once maxchars is reached, every key except Backspace, Tab, Escape and Enter is refused,
        ' even one that would replace a selection.
        If ((Len(mt) >= maxchars) And Not (key = 8 Or key = 9 Or key = 27 Or key = 13)) Then
            Beep()
            intchar = MsgBox("Text area is full", MsgBoxStyle.Exclamation, TheProgram)
            key = 0
        End If

        Exit Sub

hell:
    End Sub
    ' Unhighlight - is an entrance parameter of the GotFocus event procedure
    '               of a NumInput textbox to reset PastFirst
    Public Sub Unhighlight(ByRef cntrl As TextBox)
        ' With no selection left, the first-key clearing stays off until something selects from
        ' position 0 again.
        cntrl.SelectionLength = 0   ' deselect text
        PastFirst = False  ' reset flag to allow deletion of first character
    End Sub
#Region "All text boxes accept only whole numbers FORCE signs with F"
    'Here all SIGNS are FORCED.  that is all numbers done here will have a sign next to them (-1 or +6)


    Public Sub WholeNumIn(ByRef key As Short, ByVal contr As System.Windows.Forms.TextBox)
        'Is passed part of the CONROL valaue contr.Text

        Dim mt As String

        mt = contr.Text

        ' 2/9/07 Deletes of first character when winning Windows replace mode is on
        '  deletes whole field. 

        If PastFirst = False And contr.SelectionLength > 0 And contr.SelectionStart = 0 Then        ' all selected
            If Not (key = 8 Or key = 13 Or key = 9 Or key = 27) Then
                contr.Text = ""   ' delete first character typed
                mt = ""
            End If
        End If

        PastFirst = True


        ' Only digits and the four control keys pass; sign keys fall to Case Else and are
        ' rejected.
        Select Case key

            Case 48 To 57              ' 0-9
                Exit Sub
            Case 8, 9, 13, 27   'CTRL keys
                Exit Sub
            Case Else
                key = 0
        End Select
    End Sub
#End Region
    Friend Sub ScaleFonts(ByVal frm As Form)
        ' 120 DPI gives a scale factor of 1.
        If Font_DPI = 120 Then Exit Sub

        On Error Resume Next

        Dim C, C2, C3 As Control
        Dim C4 As Control
        Dim C5 As Control
        Dim C6 As Control
        Dim f As Font

        ' Scale fonts accounting for DPI
        For Each C In frm.Controls
            If C.Controls.Count Then
                For Each C2 In C.Controls
                    If C2.Controls.Count Then
                        For Each C3 In C2.Controls
                            If C3.Controls.Count Then
                                For Each C4 In C3.Controls
                                    If C4.Controls.Count Then
                                        For Each C5 In C4.Controls
                                            If C5.Controls.Count Then
                                                ' Children are walked six levels deep; controls
                                                ' nested below that are not reached.
                                                For Each C6 In C5.Controls
                                                    f = C6.Font
                                                    ' The new size is the deepest control's font size
                                                    ' times 120 / Font_DPI: at 96 DPI, 8 pt becomes 10
                                                    ' pt.
                                                    C6.Font = New System.Drawing.Font(f.FontFamily, f.Size * 120 / Font_DPI, f.Style)
                                                Next
                                            Else
                                                f = C5.Font
                                                C5.Font = New System.Drawing.Font(f.FontFamily, f.Size * 120 / Font_DPI, f.Style)
                                            End If
                                        Next
                                    Else
                                        f = C4.Font
                                        C4.Font = New System.Drawing.Font(f.FontFamily, f.Size * 120 / Font_DPI, f.Style)
                                    End If
                                Next
                            Else
                                f = C3.Font
                                C3.Font = New System.Drawing.Font(f.FontFamily, f.Size * 120 / Font_DPI, f.Style)
                            End If
                        Next
                    Else
                        f = C2.Font
                        C2.Font = New System.Drawing.Font(f.FontFamily, f.Size * 120 / Font_DPI, f.Style)
                    End If
                Next
            Else
                f = C.Font
                C.Font = New System.Drawing.Font(f.FontFamily, f.Size * 120 / Font_DPI, f.Style)
            End If
        Next

    End Sub
    Friend Sub SetFormSize(ByVal frm As Form, ByVal resize As ReSize)
        On Error Resume Next

        resize.Enabled = True

        If frm.WindowState = FormWindowState.Maximized Then
            ' A maximized form keeps its size; only the ReSize component is switched off and on.
            resize.Enabled = False
            resize.Enabled = True
        Else
            ' Scales by the window-size percentage and the DPI factor: 600 high, gintWindowSize
            ' 100 and 96 DPI give 750.
            frm.Height = frm.Height * (gintWindowSize / 100.0F) * (120.0F / Font_DPI)
            frm.Width = frm.Width * (gintWindowSize / 100.0F) * (120.0F / Font_DPI)

            If frm.StartPosition = FormStartPosition.CenterScreen Then
                ' Centering comes after resizing so it uses the new dimensions.
                resize.CenterForm()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Applies only the DPI factor, with no window-size percentage, maximized check or centering.
    ''' </summary>
    Friend Sub SetFormSize2(ByVal frm As Form, ByVal resize As ReSize)

        resize.Enabled = True
        frm.Height = frm.Height * (120.0F / Font_DPI)
        frm.Width = frm.Width * (120.0F / Font_DPI)
    End Sub

    Friend Sub GetScreenInfo()

        ' Only the primary screen's width is recorded.
        Horiz_Pixels = Screen.PrimaryScreen.Bounds.Width

        Dim rp As New RegistryPermission(RegistryPermissionAccess.AllAccess, "HKEY_CURRENT_CONFIG")

        Dim rk As RegistryKey = Microsoft.Win32.Registry.CurrentConfig
        Dim pk As RegistryKey = rk.OpenSubKey("Display")
        rk = pk

        If Not rk Is Nothing Then
            rk = rk.OpenSubKey("Settings")
            pk.Close()
        End If

        ' When Display\Settings is absent, DPI comes from Software\Fonts LogPixels instead.
        If rk Is Nothing Then
            rk = Microsoft.Win32.Registry.CurrentConfig

            pk = rk.OpenSubKey("Software")
            rk = pk.OpenSubKey("Fonts")
            pk.Close()

            ' A missing value defaults to 96, which gives a scale factor of 1.25.
            Font_DPI = rk.GetValue("LogPixels", 96)
        Else
            Font_DPI = rk.GetValue("DPILogicalX", 96)
        End If
        rk.Close()

    End Sub

End Module
