' Partial form code that saves the fit's time-invariant noise as a scan file, flips the sign of
' the first species' concentration bounds, forces the graph to show every Nth set, and handles
' some graph and log controls. It also builds the rows of parameter guess controls at runtime.
' Handlers share the Fit object and the mblnSettingButtons flag, which SetForcedEveryNDisplay
' raises while it changes controls from code so that handlers such as optTPlot_Click ignore those
' changes. LoadGuessRow grows the three parallel control arrays, and the shared handlers find each
' control's row through its Tag.
Partial Friend Class frmWBMain
    Inherits System.Windows.Forms.Form

    Private be As FormWindowState

    ''' <summary>
    ''' Builds a default file name and a header from the last fitted set, as mapped by SetMap(NSets
    ''' - 1), then writes one text line per TIN point.
    ''' </summary>
    Friend Sub WriteTIN()
        Dim myFit As WBFit = Fit
        Dim FileNum As Integer
        Dim intX As Integer
        Dim saveFileBox As New SaveFileDialog

        saveFileBox.Title = TheProgram & " - Write Time-Invariant Noise as Scan"

        saveFileBox.Filter = "absorbance scans (*.ra*)|*.ra*|" _
                           & "interference scans (*.ip*)|*.ip*|" _
                           & "fluorescence scans (*.fi*)|*.fi*|" _
                           & "all files (*.*)|*.*"
        ' The cell letter is the last character of the last set's scan name. For example,
        ' absorbance data whose name ends in "2" gives the default name "cell2_TIN.ra2".
        Dim CellLetter As String = Strings.Right(myFit.Data.Scans.ScanList(myFit.Data.Scans.SetMap(myFit.NSets - 1)), 1)
        Dim TIN_Scan As String = "cell" & CellLetter & "_TIN."
        If myFit.Data.Scans.Interference Then
            TIN_Scan = TIN_Scan & "ip"
            ' FilterIndex is 1-based, so 1, 2 and 3 select the absorbance, interference and
            ' fluorescence entries of the filter string.
            saveFileBox.FilterIndex = 2
        ElseIf myFit.Data.Scans.Fluorescence Then
            TIN_Scan = TIN_Scan & "fi"
            saveFileBox.FilterIndex = 3
        Else
            TIN_Scan = TIN_Scan & "ra"
            saveFileBox.FilterIndex = 1
        End If
        TIN_Scan = TIN_Scan & CellLetter
        saveFileBox.FileName = TIN_Scan

        If myFit.DataFromDirectory <> "" Then saveFileBox.InitialDirectory = myFit.DataFromDirectory

        ' Errors are ignored while the dialog is shown. Once the user picks a file, errors jump to
        ' LocalErr, which closes files and resets the cursor.
        On Error Resume Next
        If saveFileBox.ShowDialog() = DialogResult.OK Then
            On Error GoTo LocalErr
            gfrmMainForm.UseWaitCursor = True
            TIN_Scan = saveFileBox.FileName
            ' Any existing file with the chosen name is deleted before it is opened for output.
            If Dir(TIN_Scan) <> "" Then Kill(TIN_Scan)
            FileNum = FreeFile()
            FileOpen(FileNum, TIN_Scan, OpenMode.Output)
            PrintLine(FileNum, "time independent noise from a " & Fit.TheFitLabel)
            Dim OutStr As String
            If myFit.Data.Scans.Interference Then
                OutStr = "P "
            ElseIf myFit.Data.Scans.Fluorescence Then
                OutStr = "F "
            Else : OutStr = "R "
            End If
            OutStr = OutStr & CellLetter
            ' Temperature uses "00.0", so 20 is written as "20.0". Str gives a positive number a
            ' leading space, so RPM needs no separator: 50000 becomes " 50000".
            OutStr = OutStr & " " & Format(myFit.Data.Scans.Temperature(myFit.Data.Scans.SetMap(myFit.NSets - 1)), "00.0")
            OutStr = OutStr & Str(myFit.Data.Scans.RPM(myFit.Data.Scans.SetMap(myFit.NSets - 1)))
            OutStr = OutStr & " " & Format(myFit.Data.Scans.ElapsedTime(myFit.Data.Scans.SetMap(myFit.NSets - 1)), "000000#")
            OutStr = OutStr & " " & Format(myFit.Data.Scans.ForceIntegral(myFit.Data.Scans.SetMap(myFit.NSets - 1)), "0.0000E-00")
            OutStr = OutStr & " " & Format(myFit.Data.Scans.Wavelength(myFit.Data.Scans.SetMap(myFit.NSets - 1)), "000")
            If myFit.Data.Scans.Interference Then
                ' The last header field is RPM/1000 for interference data, so 50000 becomes "50".
                ' Other scan types always write 1.
                OutStr = OutStr & " " & Format(myFit.Data.Scans.RPM(myFit.Data.Scans.SetMap(myFit.NSets - 1)) / 1000, "##")
            Else : OutStr = OutStr & " 1"
            End If
            PrintLine(FileNum, OutStr)
            For intX = 0 To myFit.TinPts - 1
                ' Each row holds the two TIN columns and a constant zero third column. The first
                ' format section adds a space before positive values so they line up with negative
                ' ones.
                PrintLine(FileNum, "   " & Format(myFit.TIN(intX, 0), "0.0000 ") _
                    & Format(myFit.TIN(intX, 1), " 0.00000E+0000;-0.00000E+0000") & "   0.00000E+0000")
            Next
            FileClose(FileNum)
        End If
        myFit = Nothing
        gfrmMainForm.UseWaitCursor = False
        Exit Sub
LocalErr:
        MsgBox("Error '" & ErrorToString() & "' occurred while writing TIN " _
             & "--- terminating", MsgBoxStyle.Exclamation, TheProgram)
        ' FileClose with no arguments closes every file opened with FileOpen.
        FileClose()
        gfrmMainForm.UseWaitCursor = False
    End Sub

    ''' <summary>
    ''' Both branches apply the same swap: the new bounds are (-old upper, -old lower). For example,
    ''' (0.1, 5) becomes (-5, -0.1), and unchecking turns it back into (0.1, 5). The lower bound
    ''' therefore stays below the upper bound.
    ''' </summary>
    Private Sub chkFirstNegative_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFirstNegative.CheckedChanged
        Dim sngTemp As Single
        If chkFirstNegative.Checked Then
            Fit.Species1Negative = True
            sngTemp = Fit.ParmBounds(0, 1)
            Fit.ParmBounds(0, 1) = -Fit.ParmBounds(0, 0)
            Fit.ParmBounds(0, 0) = -sngTemp
            AddtoLog("Set concentration for species 1 as negative.")
        Else
            Fit.Species1Negative = False
            sngTemp = Fit.ParmBounds(0, 1)
            Fit.ParmBounds(0, 1) = -Fit.ParmBounds(0, 0)
            Fit.ParmBounds(0, 0) = -sngTemp
            AddtoLog("Set concentration for species 1 back to positive.")
        End If
        ' Changing the bounds makes the current fit results stale.
        Fit.InvalidateFitResults()
        IsDirty = True
    End Sub

    ''' <summary>
    ''' Saves the user's every-N settings in mblnSaveEveryN and mintSaveN, then forces a display of
    ''' every Nth set with N at least NSets\80 + 1.
    ''' </summary>
    Friend Sub SetForcedEveryNDisplay()

        mblnSaveEveryN = Fit.GraphOptions.DisplayEveryN
        mblnForcedEveryN = True
        ' While this flag is raised, handlers that check it ignore control changes made from code.
        mblnSettingButtons = True
        chkEveryNth.Enabled = False
        chkEveryNth.Checked = True
        mintSaveN = Fit.GraphOptions.N
        ' The empty Then keeps the user's N when it is already above the floor. For example, with
        ' 200 sets the floor is 200\80 + 1 = 3, so a saved N of 2 is raised to 3.
        If mintSaveN > (Fit.NSets \ 80) + 1 Then 'N IS LARGE ENOUGH FOR MEMORY
        Else
            spnGraphEveryN.Value = Fit.NSets \ 80 + 1
        End If
        spnGraphEveryN.Minimum = Fit.NSets \ 80 + 1
        ' N is read back from the spinner so the fit uses whatever value the spinner settled on.
        Fit.GraphOptions.N = spnGraphEveryN.Value
        Fit.GraphOptions.DisplayEveryN = True
        mblnSettingButtons = False

    End Sub

    Private Sub optTPlot_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles optTPlot.Click
        If IsInitializing Then Exit Sub
        If optTPlot.Checked Then
            ' Ignores a check caused by code that is setting the buttons, so the temperature graph
            ' is only drawn when the user clicks.
            If mblnSettingButtons Then Exit Sub
            graScans3D.Visible = False
            graSetMeniscus.Visible = True
            graSetMeniscus.Enabled = True
            chkIDScans.Enabled = False
            chkZoomMeniscus.Enabled = False
            txtMeniscus.Enabled = False
            txtMeniscusClearance.Enabled = False
            txtBaseCutoff.Enabled = False
            If Fit.Data.Scans.Interference Then
                fraJitter.Enabled = False
                fraFringe.Enabled = False
            End If
            ' The meniscus graph is reused to show temperature, so the meniscus and cutoff editing
            ' controls are disabled above.
            Call GraphTemperature(graSetMeniscus)
            optMen3d.Enabled = False
        End If
    End Sub

    Private Sub spnLogZoom_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles spnLogZoom.ValueChanged
        ' The spinner holds a percentage, so 150 gives a zoom factor of 1.5.
        rtbLog.ZoomFactor = CSng(spnLogZoom.Value) / 100
    End Sub

    Private Sub graVarious_PeDataHotSpot(ByVal sender As Object, ByVal e As Gigasoft.ProEssentials.EventArg.DataHotSpotEventArgs) Handles graVarious.PeDataHotSpot
        ' Only list entry 4 responds to a hot-spot click, by asking for a new histogram bin count.
        If cmbGraphList.SelectedIndex = 4 Then
            Dim BinCount As Integer
            BinCount = Val(InputBox("Input the desired total number of bins in the histogram (this should be an even number, minimum 10).",
                               "Histogram options",
                               Format(graVarious.PeData.Points, "")))
            ' Val returns 0 for a cancelled or non-numeric entry, which beeps. Only the minimum of
            ' 10 is enforced; an odd count is passed on as entered.
            If BinCount > 9 Then
                Fit.ResidualPlotHistogram(BinCount, graVarious)
            Else : Beep()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Creates the label, guess box and fit checkbox for row i inside Panel3. Sizes are fractions
    ''' of the panel, so the layout scales with it.
    ''' </summary>
    Private Sub LoadGuessRow(ByVal i As Integer, ByVal xoffset As Integer, ByVal yshift As Integer)

        On Error GoTo LocalErr

        ' The Double result is rounded to Integer; for example, a panel height of 440 gives 40.
        Dim intMaxLabelHeight As Integer = Panel3.Height / 11

        'ADD THE FLOATBOX CONTROL FOR ENTERING THE INPUT PARAMETER GUESSES
        If lblParameterName Is Nothing Then
            ReDim lblParameterName(0)
            ReDim txtParmGuess(0)
            ReDim chkFitParm(0)
        End If
        ' The three arrays are kept the same length so that index i addresses one row in each.
        If i > UBound(lblParameterName) Then
            ReDim Preserve lblParameterName(i)
            ReDim Preserve txtParmGuess(i)
            ReDim Preserve chkFitParm(i)
        Else
        End If
        lblParameterName(i) = New Label()
        Panel3.Controls.Add(lblParameterName(i))
        lblParameterName(i).Height = 20
        lblParameterName(i).Width = Panel3.Width / 4.77
        ' Rows are 28 pixels apart. yshift restarts a column at the top and xoffset moves it
        ' sideways; for example, i = 5 with yshift = 0 and a base of 40 gives Top = 180.
        lblParameterName(i).Top = intMaxLabelHeight + (i - yshift) * 28
        lblParameterName(i).Left = ((-1 * Panel3.Width / 286) + xoffset)
        lblParameterName(i).TextAlign = ContentAlignment.TopRight

        txtParmGuess(i) = New MyControls.FloatBox()
        Panel3.Controls.Add(txtParmGuess(i))
        txtParmGuess(i).Height = 23
        txtParmGuess(i).Width = Panel3.Width / 6.29
        txtParmGuess(i).Top = intMaxLabelHeight - 3 + (i - yshift) * 28
        txtParmGuess(i).Left = Panel3.Width / 4.69 + xoffset
        AddHandler txtParmGuess(i).Enter, AddressOf txtParmGuess_Enter
        AddHandler txtParmGuess(i).KeyPress, AddressOf txtParmGuess_KeyPress
        AddHandler txtParmGuess(i).Leave, AddressOf txtParmGuess_Leave

        chkFitParm(i) = New System.Windows.Forms.CheckBox()
        Panel3.Controls.Add(chkFitParm(i))
        chkFitParm(i).Height = 18
        chkFitParm(i).Width = Panel3.Width / 5.5
        chkFitParm(i).Top = intMaxLabelHeight - 1 + (i - yshift) * 28
        chkFitParm(i).Left = Panel3.Width / 2.62 + xoffset
        chkFitParm(i).TextAlign = ContentAlignment.MiddleLeft
        chkFitParm(i).CheckAlign = ContentAlignment.MiddleLeft
        AddHandler chkFitParm(i).CheckStateChanged, AddressOf chkFitParm_CheckStateChanged

        ' Tab order alternates within a row: guess box 2i, then checkbox 2i + 1.
        txtParmGuess(i).TabIndex = 2 * i
        chkFitParm(i).TabIndex = 2 * i + 1

        ' The Tag stores the row index as text so the shared handlers can find parameter i.
        txtParmGuess(i).Tag = Format(i, "")
        chkFitParm(i).Tag = Format(i, "")

        Exit Sub

LocalErr:
        ' After an error the routine shows the message and returns without further work, so the
        ' row can be left partly built.
        MsgBox("Error:" & Err.Description & "during parameter guess controls addition routine, trying to continue...")

    End Sub

End Class
