' Handles edits to the main form's text boxes for meniscus position and clearance, spike
' threshold, parameter guesses, temperature and vbar inputs, and also sets up the file-open
' dialog, parses the chosen scan names and gates the wizard steps. Each Leave handler checks the
' typed number against a range, writes it into Fit.Data.Scans, logs the change, clears
' Fit.DataLoaded, marks the form dirty and redraws the meniscus graph. Each KeyPress handler
' passes the key through Floatin, turns Enter, Tab and Esc into a focus move, and marks the key
' handled. Most edits end in CheckSequenceStatus, which caps HighestStep to what the current flags
' allow and then enables cmdBack and cmdNext for CurrentStep. InitFileOpen prepares dlgFileOpen,
' whose selection ParseFileNames later reads.
Imports Gigasoft.ProEssentials.Enums
Imports Gigasoft.ProEssentials

Partial Friend Class frmWBMain

    Inherits System.Windows.Forms.Form

    Private Sub txtMeniscus_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtMeniscus.Leave
        Dim value As Single
        With Fit.Data.Scans
            ' The old position is kept so that the match boundaries can be shifted by the same
            ' amount the meniscus moved.
            Dim formerMeniscus As Single = .Meniscus
            Unhighlight(txtMeniscus)
            value = CvSng(txtMeniscus.Text)
            ' If a meniscus is already set and the typed value equals it within 1e-6, nothing
            ' changes. If no meniscus is set yet, an equal value still goes on and counts as
            ' confirming it.
            If (.MeniscusSet = True) And (Math.Abs(value - .Meniscus) < 0.000001) Then  'careful comparing two floats
                'do nothing
            ElseIf (value > 5.7) And (value < 7.3) Then
                Dim wizardLine As Boolean
                ' The value equals the stored Meniscus, but MeniscusSet is still false, so the
                ' position was filled in beforehand rather than typed. This only picks the wording
                ' of the log line below.
                If Math.Abs(value - .Meniscus) < 0.000001 Then
                    wizardLine = True 'this is to track if I have the origin of the setting comemnt right.
                End If
                Dim changeMatchLimits As Boolean
                ' Accepted range is strictly between 5.7 and 7.3 cm. Anything else beeps and
                ' returns focus to the box.
                .Meniscus = value
                txtMeniscus.Text = Format(.Meniscus, "0.000##")
                Fit.DataLoaded = False
                IsDirty = True
                ' Annotation item 2 marks the meniscus and item 1 marks the end of the clearance.
                ' For example, meniscus 6.0 and width 0.02 put the lines at 6.0 and 6.02.
                Me.graSetMeniscus.PeAnnotation.Line.XAxis.Item(2) = .Meniscus
                Me.graSetMeniscus.PeAnnotation.Line.XAxis.Item(1) = .Meniscus + .MeniscusWidth
                If .MeniscusSet = True Then 'user changes the meniscus - move matching boundary, also
                    AddtoLog("Meniscus position changed to " & txtMeniscus.Text & " cm.")
                    If chkFringeAuto.Checked And Fit.Data.Scans.FringeShiftMethod = _
                        ScanClass.FringeShiftMethods.InsideMeniscus Then
                        CheckFringeShift()
                    End If
                    If .DoMatch <> ScanClass.MatchMembers.matmNone Then
                        ' Both branches shift the match window by the same signed delta. For
                        ' example, meniscus 6.00→6.05 moves MatchLeft 6.10→6.15 and MatchRight
                        ' 6.30→6.35. The shift happens only when auto-jitter is checked and the
                        ' match method is relative to the meniscus.
                        If (.Meniscus > formerMeniscus) Then
                            If (chkJitterAuto.CheckState) Then
                                If (Fit.Data.Scans.MatchMethod = ScanClass.MatchMethods.matcMeniscus) Then
                                    .MatchLeft = .MatchLeft + .Meniscus - formerMeniscus
                                    .MatchRight = .MatchRight + .Meniscus - formerMeniscus
                                    MatchY()
                                    changeMatchLimits = True
                                Else
                                    ' should really adju5t the matchpoint also in this case with identical meniscus, width, 
                                    ' but don't immediately see how to program this elegantly; hence, ignore this case for now
                                End If
                            End If
                        Else
                            If (chkJitterAuto.CheckState) And (Fit.Data.Scans.MatchMethod = ScanClass.MatchMethods.matcMeniscus) Then
                                .MatchLeft = .MatchLeft + .Meniscus - formerMeniscus
                                .MatchRight = .MatchRight + .Meniscus - formerMeniscus
                                MatchY()
                                changeMatchLimits = True
                            End If
                        End If
                    End If
                Else  'first time meniscus is set
                    ' This is the first confirmation of the meniscus. The log line says whether
                    ' the value was already stored or typed by hand.
                    If wizardLine = True Then
                        AddtoLog("Meniscus position set as " & txtMeniscus.Text & " cm, as suggested by the Meniscus Wizard.")
                    Else
                        AddtoLog("Meniscus position manually set as " & txtMeniscus.Text & " cm.")
                    End If
                    If Fit.Data.Scans.Interference Or Fit.Data.Scans.PseudoAbsorbance Then
                        ' The auto-jitter runs now only if the user left the box by going to Next.
                        ' Otherwise a pending flag is set so that DoPendingAutoJitter can run
                        ' later.
                        If cmdNext.Focused Then ' otherwise, there must be some user kangaroo jumping around with the mouse  
                            DoPendingAutoJitter()
                        Else
                            mblnAutoJitterPending = True
                        End If
                    End If
                    Me.grpMaxBuildup.Enabled = True
                    CheckYMatchStatus()
                    ' MeniscusSet must be true before CheckSequenceStatus runs, or that routine
                    ' caps HighestStep back to 1.
                    .MeniscusSet = True
                    CheckSequenceStatus()
                End If
                Me.lblUserPrompt.Text = ""
                ' A shifted match window needs the raw data drawn again. A plain position change
                ' only needs the graph refreshed.
                If changeMatchLimits = True Then
                    GraphAllRawData(Me.chkShifted.Checked, True, Me.graSetMeniscus)
                Else
                    Me.graSetMeniscus.Refresh()
                End If
                Fit.DataLoaded = False
                UpdateTreeStatus()
                CheckSequenceStatus()
            Else
                Beep()
                Me.txtMeniscus.Focus()
            End If
        End With
    End Sub
    Private Sub txtMeniscusClearance_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtMeniscusClearance.Leave
        Dim value As Single
        Unhighlight(txtMeniscusClearance)
        value = CvSng(txtMeniscusClearance.Text)
        With Fit.Data.Scans
            ' Unlike the meniscus, any value equal to the current width within 1e-6 is ignored,
            ' whether or not the meniscus has been set.
            If Math.Abs(value - .MeniscusWidth) < 0.000001 Then
                'do nothing
            ElseIf (value > 0) And (value < 0.5#) Then
                Dim changeMatchLimits As Boolean
                Dim PreviousMeniscusWidth As Single = .MeniscusWidth
                ' The stored width is read back from the three-decimal text, so it is rounded. For
                ' example, 0.0234 is shown and stored as 0.023.
                txtMeniscusClearance.Text = Format(value, "0.000")
                .MeniscusWidth = CvSng(txtMeniscusClearance.Text)
                Fit.DataLoaded = False
                ' The clearance changes the usable radial range, so RMinFromS is cleared to mark
                ' that the minimum radius has to be derived again.
                Fit.Data.RMinFromS = False
                UpdateTreeStatus()
                IsDirty = True
                AddtoLog("Meniscus clearance set to " & txtMeniscusClearance.Text & " cm.")
                If chkFringeAuto.Checked And Fit.Data.Scans.FringeShiftMethod = _
                    ScanClass.FringeShiftMethods.InsideMeniscus Then
                    CheckFringeShift()
                    ' Redrawing is forced because an automatic fringe shift inside the meniscus
                    ' may have moved the original match point.
                    changeMatchLimits = True ' because this may have had an impact on the original matchpoint
                    ' shift options for Match Method:
                End If
                If (Fit.Data.Scans.DoMatch <> ScanClass.MatchMembers.matmNone) Then
                    ' The width grew. With auto-jitter on and a meniscus-relative match method,
                    ' both match limits move out by the growth in width.
                    If (Fit.Data.Scans.MeniscusWidth > PreviousMeniscusWidth) Then
                        If chkJitterAuto.CheckState Then
                            If Fit.Data.Scans.MatchMethod = ScanClass.MatchMethods.matcMeniscus Then
                                Fit.Data.Scans.MatchLeft = Fit.Data.Scans.MatchLeft + Fit.Data.Scans.MeniscusWidth - PreviousMeniscusWidth
                                Fit.Data.Scans.MatchRight = Fit.Data.Scans.MatchRight + Fit.Data.Scans.MeniscusWidth - PreviousMeniscusWidth
                                MatchY()
                                changeMatchLimits = True
                            Else
                                ' should really adju5t the matchpoint also in this case. If user has chosen to 
                                ' jitter relative to meniscus, with a small meniscus clearance buffer in order to 
                                ' make sure that matchpoint.Ypos is not inadvertently calculated to be on the meniscus, 
                                ' clearance may have changed and need to be larger than the buffer. This is treated in the
                                ' cases below. If matchpoint doesn't jitter relative to meniscus, it should be unaffected
                                ' by changes to the meniscuts clearance, except in the cases below. In case of other people's
                                ' data, this might still entail some obscure bug, and may not be ideal; but it's a hassle
                                ' to cover any matchpoint meniscus interactions.
                            End If
                        Else
                            ' Auto-jitter is off, so the window is moved only where the new
                            ' clearance reaches into it. A window entirely left of the meniscus is
                            ' left alone.
                            If Fit.Data.Scans.MatchRight < Fit.Data.Scans.Meniscus Then
                                'do nothing
                            ElseIf Fit.Data.Scans.Meniscus + Fit.Data.Scans.MeniscusWidth > Fit.Data.Scans.MatchRight Then
                                ' The clearance now passes MatchRight, so the whole window moves
                                ' by the growth in width.
                                Fit.Data.Scans.MatchLeft = Fit.Data.Scans.MatchLeft + Fit.Data.Scans.MeniscusWidth - PreviousMeniscusWidth
                                Fit.Data.Scans.MatchRight = Fit.Data.Scans.MatchRight + Fit.Data.Scans.MeniscusWidth - PreviousMeniscusWidth
                                MatchY()
                                changeMatchLimits = True
                            ElseIf Fit.Data.Scans.Meniscus + Fit.Data.Scans.MeniscusWidth > Fit.Data.Scans.MatchLeft Then
                                Fit.Data.Scans.MatchLeft = Fit.Data.Scans.MatchLeft + Fit.Data.Scans.MeniscusWidth - PreviousMeniscusWidth
                                MatchY()
                                changeMatchLimits = True
                            End If
                        End If
                    ElseIf chkJitterAuto.CheckState And Fit.Data.Scans.MatchMethod = ScanClass.MatchMethods.matcMeniscus Then
                        ' The width shrank. The window follows it inward only when auto-jitter is
                        ' on and the match method is relative to the meniscus.
                        Fit.Data.Scans.MatchLeft = Fit.Data.Scans.MatchLeft + Fit.Data.Scans.MeniscusWidth - PreviousMeniscusWidth
                        Fit.Data.Scans.MatchRight = Fit.Data.Scans.MatchRight + Fit.Data.Scans.MeniscusWidth - PreviousMeniscusWidth
                        MatchY()
                        changeMatchLimits = True
                    End If
                End If
                CheckSequenceStatus()
                ' Only the clearance line (item 1) moves here. The meniscus line, item 2, stays
                ' where it is.
                Me.graSetMeniscus.PeAnnotation.Line.XAxis.Item(1) = .Meniscus + .MeniscusWidth
                If changeMatchLimits = True Then
                    GraphAllRawData(Me.chkShifted.Checked, True, Me.graSetMeniscus)
                Else
                    Me.graSetMeniscus.Refresh()
                End If
            Else
                Beep()
                Me.txtMeniscusClearance.Focus()
            End If
        End With
    End Sub

    Private Sub txtParmGuess_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        HighLightBox(eventSender)
    End Sub

    Private Sub txtParmGuess_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
        ' The key code goes to Floatin and to the Select below. When it ends at 0, the keystroke
        ' is marked handled.
        Dim keyAscii As Short = CShort(Asc(eventArgs.KeyChar))
        ' The box index is its place in txtParmGuess (its Tag holds the parameter index).
        Dim Index As Integer = Array.IndexOf(txtParmGuess, eventSender)
        ' Index is -1 if the sender is not in txtParmGuess, and any indexed access below would
        ' then fail.
        Floatin(keyAscii, txtParmGuess(Index))
        Select Case keyAscii
            ' Esc sets Fit.WasAborted but moves focus exactly as Enter does.
            Case 27 ' Esc - Escape: cancel edits
                Fit.WasAborted = True
                keyAscii = 0
                ' Focus goes to the matching fit checkbox if it can take focus. Otherwise it goes
                ' to the next guess box, then cmdNext if that box is disabled, or cmdCancelGuesses
                ' after the last parameter.
                If (chkFitParm(Index).Enabled = True) And (chkFitParm(Index).Visible = True) Then
                    chkFitParm(Index).Focus()
                Else
                    If Index < Fit.MaxParms - 1 Then
                        If txtParmGuess(Index + 1).Enabled Then
                            txtParmGuess(Index + 1).Focus()
                        Else
                            cmdNext.Focus()
                        End If
                    Else
                        cmdCancelGuesses.Focus()
                    End If
                End If
            Case 13, 9 ' Enter, Tab: edits were OK
                keyAscii = 0
                If (chkFitParm(Index).Enabled = True) And (chkFitParm(Index).Visible = True) Then
                    chkFitParm(Index).Focus()
                Else
                    If Index < Fit.MaxParms - 1 Then
                        If txtParmGuess(Index + 1).Enabled Then
                            txtParmGuess(Index + 1).Focus()
                        Else
                            cmdNext.Focus()
                        End If
                    Else
                        cmdCancelGuesses.Focus()
                    End If
                End If
        End Select
        ' Marking the key handled stops Enter, Tab and Esc from reaching the text box.
        If keyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub txtSpikeThreshold_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtSpikeThreshold.Enter
        HighLightBox(eventSender)
    End Sub

    Private Sub txtSpikeThreshold_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtSpikeThreshold.KeyPress
        Dim keyAscii As Short = CShort(Asc(eventArgs.KeyChar))
        Floatin(keyAscii, txtSpikeThreshold)
        ' Enter, Tab and Esc all just move focus to cmdLoad when it is enabled. The typed value is
        ' applied later by the Leave handler.
        Select Case keyAscii
            Case 13 ' Enter: edits were OK; ESC: Esc - Escape: cancel edits
                keyAscii = 0
                If cmdLoad.Enabled Then
                    cmdLoad.Focus()
                End If
            Case 9
                keyAscii = 0
                If cmdLoad.Enabled Then
                    cmdLoad.Focus()
                End If
            Case 27
                keyAscii = 0
                If cmdLoad.Enabled Then
                    cmdLoad.Focus()
                End If
        End Select
        If keyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub txtSpikeThreshold_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtSpikeThreshold.Leave
        Dim value As Single
        Dim OldSpikeThreshold As Single
        OldSpikeThreshold = Fit.Data.Scans.SpikeThreshold
        Unhighlight(txtSpikeThreshold)

        value = CvSng(txtSpikeThreshold.Text)
        ' A change below 1e-5 is ignored. Accepted values lie in (0, 3], matching the OD units in
        ' the log line.
        If Math.Abs(value - Fit.Data.Scans.SpikeThreshold) < 0.00001 Then
            'do nothing
        ElseIf (value > 0) And (value <= 3) Then
            Fit.Data.Scans.SpikeThreshold = value
            txtSpikeThreshold.Text = Format(Fit.Data.Scans.SpikeThreshold, "0.000")
            ' The relative change is measured against the new value. For example, 0.5→0.6 gives
            ' 0.1/0.6 ≈ 0.17, above 2e-6, so despiking is cleared and the data must be loaded
            ' again.
            If Math.Abs(Fit.Data.Scans.SpikeThreshold - OldSpikeThreshold) / Fit.Data.Scans.SpikeThreshold > 0.000002 Then
                Fit.Data.Scans.DidDespike = False
                Fit.DataLoaded = False
                ' Resetting HighestStep to 0 sends the wizard back to loading, because despiked
                ' data no longer matches the threshold.
                HighestStep = 0
                IsDirty = True
                AddtoLog("The de-spiking threshold was changed to " & Format(Fit.Data.Scans.SpikeThreshold, "0.00#") & " OD")
                CheckSequenceStatus()
            End If
        Else
            Beep()
            ' An out-of-range entry puts the stored threshold back in the box, at two decimals,
            ' and keeps focus there.
            Me.txtSpikeThreshold.Text = Format(Fit.Data.Scans.SpikeThreshold, "0.00")
            Me.txtSpikeThreshold.Focus()
        End If
    End Sub

    Private Sub txtTempInput_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtTempInput.Enter
        HighLightBox(eventSender)
    End Sub

    Private Sub txtTempInput_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtTempInput.KeyPress
        Dim keyAscii As Short = CShort(Asc(eventArgs.KeyChar))
        Floatin(keyAscii, txtTempInput)
        Select Case keyAscii
            Case 13, 27, 9 ' Enter: edits were OK; ESC: Esc - Escape: cancel edit mode
                keyAscii = 0
                ' Focus goes to the density box when the vbar frame is enabled, and to the species
                ' spinner otherwise.
                If Me.fraVBar.Enabled Then
                    txtDensityInput.Focus()
                Else
                    Me.spnSpecies.Focus()
                End If
        End Select
        If keyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub txtVBarInput_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _txtVBarInput_4.Enter, _txtVBarInput_3.Enter, _txtVBarInput_2.Enter, _txtVBarInput_0.Enter, _txtVBarInput_1.Enter, _txtVBarInput_5.Enter
        HighLightBox(eventSender)
    End Sub

    Private Sub txtVBarInput_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _txtVBarInput_4.KeyPress, _txtVBarInput_3.KeyPress, _txtVBarInput_2.KeyPress, _txtVBarInput_0.KeyPress, _txtVBarInput_1.KeyPress, _txtVBarInput_5.KeyPress
        Dim keyAscii As Short = CShort(Asc(eventArgs.KeyChar))
        ' The index comes from the control name suffix. For example, "_txtVBarInput_3" gives 3, so
        ' every box named here needs that exact prefix.
        Dim Index As Integer = Integer.Parse(CType(eventSender, System.Windows.Forms.Control).Name.Substring("_txtVBarInput_".Length))
        Floatin(keyAscii, txtVBarInput(Index))
        Select Case keyAscii
            Case 13, 27, 9  ' Enter, Esc: edits were OK
                keyAscii = 0
                ' Boxes 0 to 2 go on to the next box if it is enabled. Boxes 3 to 5, or a disabled
                ' next box, send focus to the species spinner.
                If Not Index > 2 AndAlso txtVBarInput(Index + 1).Enabled = True Then
                    txtVBarInput(Index + 1).Focus()
                Else
                    Me.spnSpecies.Focus()
                End If
        End Select
        If keyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ' -- general subs
    Private Sub InitFileOpen()

        ' Filter indices are 1-based. Entries 1 to 5 are general; abs cells 1 to 8 are indices 6
        ' to 13, interference cells 14 to 21, and fluorescence cells 22 to 29. The offsets below
        ' rely on this order.
        Me.dlgFileOpen.Filter = "all scan files (*.r??;*.ip?;*.fi?)|*.r??;*.ip?;*.fi?|SEDFIT list files (list.*)|list.*|absorbance/intensity scans (*.r??)|*.r??|interference scans (*.ip?)|*.ip?|fluorescence scans (*.fi?)|*.fi?|abs cell 1 (*.r?1)|*.r?1|abs cell 2 (*.r?2)|*.r?2|abs cell 3 (*.r?3)|*.r?3|abs cell 4 (*.r?4)|*.r?4|abs cell 5 (*.r?5)|*.r?5|abs cell 6 (*.r?6)|*.r?6|abs cell 7 (*.r?7)|*.r?7|abs cell 8 (*.r?8)|*.r?8|int cell 1 (*.ip1)|*.ip1|int cell 2 (*.ip2)|*.ip2|int cell 3 (*.ip3)|*.ip3|int cell 4 (*.ip4)|*.ip4|int cell 5 (*.ip5)|*.ip5|int cell 6 (*.ip6)|*.ip6|int cell 7 (*.ip7)|*.ip7|int cell 8 (*.ip8)|*.ip8|fluor cell 1 (*.fi1)|*.fi1|fluor cell 2 (*.fi2)|*.fi2|fluor cell 3 (*.fi3)|*.fi3|fluor cell 4 (*.fi4)|*.fi4|fluor cell 5 (*.fi5)|*.fi5|fluor cell 6 (*.fi6)|*.fi6|fluor cell 7 (*.fi7)|*.fi7|fluor cell 8 (*.fi8)|*.fi8"

        If RememberScanLocation Then
            ' A trailing backslash is removed from the remembered folder before it is used as the
            ' initial directory.
            If Strings.Right(Fit.DataFromDirectory, 1) = "\" Then Fit.DataFromDirectory = Strings.Left(Fit.DataFromDirectory, Len(Fit.DataFromDirectory) - 1)
            Me.dlgFileOpen.InitialDirectory = Fit.DataFromDirectory
        Else
            Me.dlgFileOpen.InitialDirectory = gstrDefaultScanFolder
        End If

        If Me.chkPreselect.Checked Then
            ' Cell 0 selects the first filter and a fixed set of file patterns in place of a
            ' per-cell filter.
            If Me.spnCell.Value = 0 Then ' this is for compatibility with fake rasmol files
                Me.dlgFileOpen.FilterIndex = 1
                Me.dlgFileOpen.FileName = "*.r00;*.ra0;*.RAS"
            Else
                If optAbsorbance.Checked Then
                    ' For example, cell 3 with absorbance gives 3+5 = 8, which is "abs cell 3
                    ' (*.r?3)".
                    Me.dlgFileOpen.FilterIndex = spnCell.Value + 5
                    Me.dlgFileOpen.FileName = "*.r?" & Format(spnCell.Value)
                ElseIf optInterference.Checked Then
                    Me.dlgFileOpen.FilterIndex = spnCell.Value + 13
                    Me.dlgFileOpen.FileName = "*.ip" & Format(spnCell.Value)
                ElseIf optFluorescence.Checked Then
                    Me.dlgFileOpen.FilterIndex = spnCell.Value + 21
                    Me.dlgFileOpen.FileName = "*.fi" & Format(spnCell.Value)
                End If
            End If
        Else
            Me.dlgFileOpen.FilterIndex = 1
            Me.dlgFileOpen.FileName = "*.ra*;*.ip*;*.fi*"
        End If
        Me.dlgFileOpen.Multiselect = True
        Me.dlgFileOpen.CheckFileExists = True
        Me.dlgFileOpen.CheckPathExists = True
    End Sub

    ''' <summary>
    ''' It is passed ByRef, so Outlist, count, Directory and WasFileList all return results. Outlist
    ''' holds file names without their folder, and WasFileList tells whether the names came from a
    ''' SEDFIT list file.
    ''' </summary>
    Sub ParseFileNames(ByRef Inlist() As String, ByRef Outlist() As String, ByRef count As Short, ByRef Directory As String, ByRef WasFileList As Boolean)
        Dim ListingFile As Integer
        Dim buffer As String = ""
        Dim k As Integer
        Dim i As Integer
        Dim scantype As Integer
        ' An empty Directory means the scans were picked in the dialog, so the folder is taken
        ' from the first selected path.
        If Directory = "" Then 'selecting scans
            Fit.DataFromDirectory = System.IO.Path.GetDirectoryName(Inlist(0))
            Fit.Data.Scans.DataFromDirectory = Fit.DataFromDirectory
        Else
            Fit.DataFromDirectory = Directory
            Fit.Data.Scans.DataFromDirectory = Directory
        End If
        ' The count comes from the dialog's current selection, not from Inlist, so Inlist must
        ' hold at least that many entries.
        count = UBound(Me.dlgFileOpen.FileNames) + 1
        ' A single selected file named "list" (any case) is read as a SEDFIT list, not as a scan.
        If (count = 1) And (UCase(System.IO.Path.GetFileNameWithoutExtension(Inlist(0))) = "LIST") Then
            'Demangle SEDFIT scan list file
            'so far, we ignore the possibility that through subscan rearrangement, the times might not be ordered
            ListingFile = FreeFile()
            Try
                FileOpen(ListingFile, Inlist(0), OpenMode.Input)
                ' The temporary list holds 2001 entries, so a list file with more lines than that
                ' cannot be read.
                Dim tempScanList(2000) As String
                Input(ListingFile, buffer)  'this should be the sedfit version info
                i = InStr(buffer, "n=")
                ' InStr is 1-based, so Len-i-1 keeps everything after "n=". For example, "abc n=2"
                ' gives i=5 and keeps the last 1 character, "2".
                buffer = Strings.Right(buffer, Len(buffer) - i - 1)
                scantype = Val(buffer)
                ' A missing or non-positive count falls back to 1, which also keeps the division
                ' below from being by zero.
                If scantype <= 0 Then scantype = 1
                Input(ListingFile, buffer)  'this should be number of scans/time
                Do 'ignore any settings line - in any case, the first colmumn is the time
                    Input(ListingFile, buffer)
                    buffer = LTrim(buffer)
                    tempScanList(k) = buffer
                    k = k + 1
                Loop Until EOF(ListingFile)
                FileClose(ListingFile)
                count = (k - 1) \ scantype + 1
                ReDim Outlist(count - 1)
                For i = 0 To count - 1
                    Outlist(i) = tempScanList(i * scantype)
                Next
                WasFileList = True
            Catch exc As Exception
                MsgBox("Error - '" & Err.Description & "' during reading of SEDFIT scan list file, aborting scan read operation", MsgBoxStyle.Exclamation, TheProgram)
                ' FileClose with no argument closes every file open through the VB file functions.
                ' The caller then sees count 0.
                FileClose()
                count = 0
                ReDim Outlist(0)
            End Try
        Else
            WasFileList = False
            Dim tempScanList(count - 1) As String
            Dim nfound As Integer
            Dim shortname, oddballs As String
            ' Directory is overwritten with the first file's folder and passed back through the
            ' ByRef parameter.
            Directory = System.IO.Path.GetDirectoryName(Inlist(0))
            Fit.DataFromDirectory = Directory
            Fit.Data.Scans.DataFromDirectory = Directory
            For i = 0 To count - 1
                shortname = System.IO.Path.GetFileName(Inlist(i))
                oddballs = UCase(System.IO.Path.GetFileNameWithoutExtension(shortname))
                ' Files named list, sdist or ~tmppars are skipped so that only scan files remain.
                If (oddballs <> "LIST") And (oddballs <> "SDIST") And (oddballs <> "~TMPPARS") Then
                    tempScanList(nfound) = System.IO.Path.GetFileName(Inlist(i))
                    nfound = nfound + 1
                End If
            Next
            ' If every name was skipped, count is 0 and ReDim with an upper bound of -1 leaves
            ' Outlist empty.
            count = nfound
            ReDim Outlist(count - 1)
            Array.Copy(tempScanList, Outlist, count)
            ' Sorting puts the names in order, so scans load in file-name order whatever the
            ' dialog's selection order was.
            Array.Sort(Outlist)
        End If
    End Sub

    Private Sub EnableVBarFrame()
        Dim x As Boolean = True
        EnableVbarFrame1(x)
    End Sub

    Public Sub CheckSequenceStatus()
        ' This is skipped while the form is initializing, when the flags and controls are not yet
        ' in a consistent state.
        If IsInitializing Then
            Exit Sub
        End If
        ' HighestStep is capped by the first unmet requirement. For example, HighestStep 5 with
        ' FitCompleted false becomes 4, and if ModelEstablished is also false it becomes 2.
        If (Fit.Data.Scans.MeniscusSet = False) And (HighestStep > 1) Then HighestStep = 1
        If Fit.DataLoaded = False And (HighestStep > 1) Then HighestStep = 1
        If Fit.ModelEstablished = False And (HighestStep > 2) Then HighestStep = 2
        If Fit.FitCompleted = False And (HighestStep > 4) Then HighestStep = 4

        UpdateTreeStatus()

        If CurrentStep > 0 Then
            cmdBack.Enabled = True
        Else
            cmdBack.Enabled = False
        End If

        ' Next is enabled only when the current step's requirement is met. Step 2 always allows it
        ' and step 6, the last, never does.
        Select Case CurrentStep
            Case 0 'loading data
                If Fit.Data.Scans.ScansLoaded = True Then
                    cmdNext.Enabled = True
                Else
                    cmdNext.Enabled = False
                End If
            Case 1 'setting the meniscus
                If Fit.Data.Scans.MeniscusSet = True Then
                    cmdNext.Enabled = True
                Else
                    cmdNext.Enabled = False
                End If
            Case 2 'setting the matchpoints
                cmdNext.Enabled = True
            Case 3 'establish model
                If (Fit.ModelEstablished = True) And (Fit.DataLoaded = True) Then
                    cmdNext.Enabled = True
                Else
                    cmdNext.Enabled = False
                End If
            Case 4 'fitting data
                ' A simulation can go on once the function is computed. A real fit needs
                ' FitCompleted.
                If ((Fit.FunctionComputed = True) And (Fit.IsSimulation = True)) Or (Fit.FitCompleted = True) Then
                    cmdNext.Enabled = True
                Else
                    cmdNext.Enabled = False
                End If
            Case 5 'estimating parameters
                If Fit.FunctionComputed = True Then
                    cmdNext.Enabled = True
                Else
                    cmdNext.Enabled = False
                End If
            Case 6 'final result
                cmdNext.Enabled = False
        End Select
        CheckMenuStatus()
    End Sub
End Class
