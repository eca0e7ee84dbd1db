' Lets the user tie a species to another species by a fixed ratio, in two independent sets, and
' writes the result back into gfitCurrentFit. The S set uses OptLinkTo, RatioInput and LinkMatrix;
' the M set uses MoptLinkTo, MWRatioInput and MLinkMatrix. Load snapshots the fit's constraints,
' builds the control arrays and shows the existing links, and the radio-button handlers then keep
' LinkMatrix and MLinkMatrix in step with the grids while enabling or disabling the choices that
' would form chains. On close the matrices become constraint lists again, unless Cancel has
' already restored the snapshot. ReturnIndex and DecodeIndex convert between a species pair and a
' position in the 36-button grids, where array row i-1 holds the buttons of species i.
Option Strict Off
Option Explicit On

Partial Friend Class ConstraintForm
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Flips on each cmdSwitchOligomers click and only selects that button's caption; it starts
    ''' False, so it is True after an odd number of clicks, when the labels show the captions that
    ''' were first in their Tag.
    ''' </summary>
    Private aq As Boolean

    ''' <summary>
    ''' Lazily creates one shared form and replaces it whenever the previous one has been disposed,
    ''' so callers get a usable instance; m_InitializingDefInstance is True only while the
    ''' constructor runs.
    ''' </summary>
    Public Shared Property DefInstance() As ConstraintForm
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New ConstraintForm()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As ConstraintForm)
            m_vb6FormDefInstance = Value
        End Set
    End Property

    ' True once Cancel has restored the saved constraints, so Closed leaves them as they are.
    Private m_CancelPressed As Boolean

	''' <summary>
	''' Copies the snapshot taken in Load back into the fit, counts included, and sets
	''' m_CancelPressed before closing so the Closed handler does not rebuild the constraints from
	''' the grid.
	''' </summary>
	Private Sub  CancelButton_Renamed_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CancelButton_Renamed.Click
		Dim i As Short
		
        ' The whole allocated range 0..MaxSpecies-2 is restored, not just the first
        ' NumSConstraints entries, so entries beyond the count come back as they were too.
        For i = 0 To gfitCurrentFit.MaxSpecies - 2
            gfitCurrentFit.SConstraints(i) = OldSConstraints(i)
            gfitCurrentFit.MConstraints(i) = OldMConstraints(i)
        Next i
		gfitCurrentFit.NumSConstraints = OldNumSConstraints
		gfitCurrentFit.NumMConstraints = OldNumMConstraints
		m_CancelPressed = True
		Me.Close()
		
	End Sub
	
	''' <summary>
	''' Runs both clear handlers in turn; each checks the column-0 button of every active species
	''' row, and the CheckedChanged handlers then break whatever link that row held.
	''' </summary>
	Private Sub ClearAllButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ClearAllButton.Click
        ClearSButton_Click(ClearSButton, New System.EventArgs())
        ClearMButton_Click(ClearMButton, New System.EventArgs())
	End Sub

	Private Sub  ClearMButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ClearMButton.Click
		Dim i As Short
		
		For i = 0 To gfitCurrentFit.NumSpecies - 1
            ' Index 6*i is the first button in the row of species i+1, the "no link" choice; its
            ' index Mod 6 is 0, so MoptLinkTo_CheckedChanged only undoes the old link and sets no
            ' new one.
            MoptLinkTo(6 * i).Checked = True
		Next i
		
	End Sub

	Private Sub  ClearSButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ClearSButton.Click
		Dim i As Short
		
		For i = 0 To gfitCurrentFit.NumSpecies - 1
            ' Same as the M clear, for the S grid; optLinkTo_CheckedChanged does the unlinking.
            OptLinkTo(6 * i).Checked = True
		Next i
		
	End Sub
	
	''' <summary>
	''' Inverse of ReturnIndex: row i = index\6+1 is the species whose button was clicked, and the
	''' column picks target j among the other five species in ascending order, skipping i. Example:
	''' index 14 gives i = 3 and 14 Mod 6 = 2, the second non-self species, so j = 2. When index Mod
	''' 6 is 0 no Case matches and j keeps the value passed in; callers only rely on j for a nonzero
	''' column.
	''' </summary>
	Private Sub  DecodeIndex(ByRef index As Short, ByRef i As Short, ByRef j As Short)
		i = index \ 6 + 1
		Select Case i
			Case 1
				Select Case index Mod 6
					Case 1
						j = 2
					Case 2
						j = 3
					Case 3
						j = 4
					Case 4
						j = 5
					Case 5
						j = 6
				End Select
			Case 2
				Select Case index Mod 6
					Case 1
						j = 1
					Case 2
						j = 3
					Case 3
						j = 4
					Case 4
						j = 5
					Case 5
						j = 6
				End Select
			Case 3
				Select Case index Mod 6
					Case 1
						j = 1
					Case 2
						j = 2
					Case 3
						j = 4
					Case 4
						j = 5
					Case 5
						j = 6
				End Select
			Case 4
				Select Case index Mod 6
					Case 1
						j = 1
					Case 2
						j = 2
					Case 3
						j = 3
					Case 4
						j = 5
					Case 5
						j = 6
				End Select
			Case 5
				Select Case index Mod 6
					Case 1
						j = 1
					Case 2
						j = 2
					Case 3
						j = 3
					Case 4
						j = 4
					Case 5
						j = 6
				End Select
			Case 6
				Select Case index Mod 6
					Case 1
						j = 1
					Case 2
						j = 2
					Case 3
						j = 3
					Case 4
						j = 4
					Case 5
						j = 5
				End Select
		End Select
	End Sub
	
	''' <summary>
	''' Builds the control arrays, snapshots the constraints for Cancel, disables everything
	''' belonging to species beyond NumSpecies, and shows the stored constraints by filling the
	''' ratio boxes and checking their buttons.
	''' </summary>
	Private Sub  ConstraintForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim i, j As Short

        Me.Icon = gfrmMainForm.Icon

        ' The designer controls are gathered into arrays so handlers can address them by index:
        ' per set, six frames and six ratio boxes, one per species, and 36 buttons, six per
        ' species row.
        LinkToFrame = New System.Windows.Forms.GroupBox() {_LinkToFrame_0, _LinkToFrame_1, _LinkToFrame_2, _LinkToFrame_3, _LinkToFrame_4, _LinkToFrame_5}
        MLinkToFrame = New System.Windows.Forms.GroupBox() {_MLinkToFrame_0, _MLinkToFrame_1, _MLinkToFrame_2, _MLinkToFrame_3, _MLinkToFrame_4, _MLinkToFrame_5}
        RatioInput = New System.Windows.Forms.TextBox() {_RatioInput_0, _RatioInput_1, _RatioInput_2, _RatioInput_3, _RatioInput_4, _RatioInput_5}
        MWRatioInput = New System.Windows.Forms.TextBox() {_MWRatioInput_0, _MWRatioInput_1, _MWRatioInput_2, _MWRatioInput_3, _MWRatioInput_4, _MWRatioInput_5}
        OptLinkTo = New System.Windows.Forms.RadioButton() {_optLinkTo_0, _optLinkTo_1, _optLinkTo_2, _optLinkTo_3, _optLinkTo_4, _optLinkTo_5, _optLinkTo_6, _optLinkTo_7, _optLinkTo_8, _optLinkTo_9, _optLinkTo_10, _optLinkTo_11, _optLinkTo_12, _optLinkTo_13, _optLinkTo_14, _optLinkTo_15, _optLinkTo_16, _optLinkTo_17, _optLinkTo_18, _optLinkTo_19, _optLinkTo_20, _optLinkTo_21, _optLinkTo_22, _optLinkTo_23, _optLinkTo_24, _optLinkTo_25, _optLinkTo_26, _optLinkTo_27, _optLinkTo_28, _optLinkTo_29, _optLinkTo_30, _optLinkTo_31, _optLinkTo_32, _optLinkTo_33, _optLinkTo_34, _optLinkTo_35}
        MoptLinkTo = New System.Windows.Forms.RadioButton() {_MoptLinkTo_0, _MoptLinkTo_1, _MoptLinkTo_2, _MoptLinkTo_3, _MoptLinkTo_4, _MOptLinkTo_5, _MoptLinkTo_6, _MoptLinkTo_7, _MoptLinkTo_8, _MoptLinkTo_9, _MoptLinkTo_10, _MOptLinkTo_11, _MoptLinkTo_12, _MoptLinkTo_13, _MoptLinkTo_14, _MoptLinkTo_15, _MoptLinkTo_16, _MOptLinkTo_17, _MoptLinkTo_18, _MoptLinkTo_19, _MoptLinkTo_20, _MoptLinkTo_21, _MoptLinkTo_22, _MOptLinkTo_23, _MoptLinkTo_24, _MoptLinkTo_25, _MoptLinkTo_26, _MoptLinkTo_27, _MoptLinkTo_28, _MOptLinkTo_29, _MOptLinkTo_30, _MOptLinkTo_31, _MOptLinkTo_32, _MOptLinkTo_33, _MOptLinkTo_34, _MOptLinkTo_35}
        Label2 = New System.Windows.Forms.Label() {_Label2_0, _Label2_1, _Label2_2, _Label2_3, _Label2_4, _Label2_5, _Label2_6, _Label2_7, _Label2_8, _Label2_9, _Label2_10, _Label2_11}


        ' Sized MaxSpecies+1 so a species number 1..MaxSpecies indexes directly and entry 0 goes
        ' unused; an entry holds the target species number, or 0 when that species is not linked.
        ReDim LinkMatrix(gfitCurrentFit.MaxSpecies)
        ReDim MLinkMatrix(gfitCurrentFit.MaxSpecies)

        ' Snapshot for CancelButton_Renamed_Click and for the change check in the Closed handler;
        ' indices 0..MaxSpecies-2 give room for one constraint per species but one.
        ReDim OldSConstraints(gfitCurrentFit.MaxSpecies - 2)
        ReDim OldMConstraints(gfitCurrentFit.MaxSpecies - 2)
        For i = 0 To gfitCurrentFit.MaxSpecies - 2
            OldSConstraints(i) = gfitCurrentFit.SConstraints(i)
            OldMConstraints(i) = gfitCurrentFit.MConstraints(i)
        Next i
        OldNumSConstraints = gfitCurrentFit.NumSConstraints
        OldNumMConstraints = gfitCurrentFit.NumMConstraints
        ' Example with NumSpecies = 4 and MaxSpecies = 6: the frames and rows of species 5 and 6
        ' (array rows 4 and 5) are disabled, then the buttons in every row that would link to
        ' species 5 or 6 are disabled too.
        If gfitCurrentFit.NumSpecies < gfitCurrentFit.MaxSpecies Then
            For i = gfitCurrentFit.NumSpecies To gfitCurrentFit.MaxSpecies - 1
                LinkToFrame(i).Enabled = False
                MLinkToFrame(i).Enabled = False
                For j = 0 To gfitCurrentFit.MaxSpecies - 1
                    ' Row i starts at index 6*i; with MaxSpecies = 6 the inner loop covers the
                    ' whole row.
                    OptLinkTo(6 * i + j).Enabled = False
                    MoptLinkTo(6 * i + j).Enabled = False
                Next j
            Next i
            For i = gfitCurrentFit.NumSpecies + 1 To gfitCurrentFit.MaxSpecies
                For j = 1 To gfitCurrentFit.MaxSpecies
                    ' The pair (i, i) is skipped because ReturnIndex returns 0 for it, which is
                    ' species 1's "no link" button.
                    If (j = i) = False Then
                        OptLinkTo(ReturnIndex(j, i)).Enabled = False
                        MoptLinkTo(ReturnIndex(j, i)).Enabled = False
                    End If
                Next j
            Next i
        End If

        '     Show contents of constraints
        If gfitCurrentFit.NumSConstraints <> 0 Then
            ' Linked and LinkedTo are 1-based species numbers, hence Linked-1 for the ratio box
            ' and Linked for LinkMatrix. Checking a button here raises CheckedChanged, whose
            ' handlers only act when SettingButtons is not True; Load sets it False only at its
            ' end.
            For i = 0 To gfitCurrentFit.NumSConstraints - 1
                RatioInput(gfitCurrentFit.SConstraints(i).Linked - 1).Text = Format(gfitCurrentFit.SConstraints(i).Ratio, A)
                OptLinkTo(ReturnIndex(gfitCurrentFit.SConstraints(i).Linked, gfitCurrentFit.SConstraints(i).LinkedTo)).Checked = True
                LinkMatrix(gfitCurrentFit.SConstraints(i).Linked) = gfitCurrentFit.SConstraints(i).LinkedTo
            Next i
        End If

        If gfitCurrentFit.NumMConstraints <> 0 Then
            For i = 0 To gfitCurrentFit.NumMConstraints - 1
                MWRatioInput(gfitCurrentFit.MConstraints(i).Linked - 1).Text = Format(gfitCurrentFit.MConstraints(i).Ratio, A)
                MoptLinkTo(ReturnIndex(gfitCurrentFit.MConstraints(i).Linked, gfitCurrentFit.MConstraints(i).LinkedTo)).Checked = True
                MLinkMatrix(gfitCurrentFit.MConstraints(i).Linked) = gfitCurrentFit.MConstraints(i).LinkedTo
            Next i
        End If

        ' The help file is looked up in the folder the executable was started from.
        HelpProvider1.HelpNamespace = System.Windows.Forms.Application.StartupPath & System.IO.Path.DirectorySeparatorChar & "svedberg.chm"


        NUMINPUT.SetFormSize(Me, ReSize1)

        ' From here on, the Enter, Leave, KeyPress and CheckedChanged handlers stop returning
        ' early.
        SettingButtons = False
        ' Cleared so that closing by any route other than Cancel stores the grid into the fit.
        m_CancelPressed = False
	End Sub
	
	''' <summary>
	''' Commits the grid to the fit unless Cancel was pressed: the S and M lists are rebuilt from
	''' LinkMatrix and MLinkMatrix, mass constraints may switch the model to fitting s/D, and fit
	''' results are invalidated only when a constraint differs from the snapshot.
	''' </summary>
	Private Sub  ConstraintForm_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Closed

        Dim i As Short
		
        ' Cancel has already put the snapshot back; rebuilding here would overwrite it with the
        ' edited grid.
        If m_CancelPressed Then Exit Sub

        ' Store contents of constraints
        gfitCurrentFit.DoConstraints = gfitCurrentFit.DoConstraints And Not 1 'remove the bit
        ' Bit 1 of DoConstraints marks that S constraints exist; it is cleared first and set again
        ' only if some species is linked, so an emptied grid turns the feature off.
        gfitCurrentFit.NumSConstraints = 0 'reset
        ' ReDim without Preserve gives a fresh array of MaxSpecies-1 default entries, so nothing
        ' from the previous list survives past the new count.
        ReDim gfitCurrentFit.SConstraints(gfitCurrentFit.MaxSpecies - 2) 'erase any old constraint info
        ' Constraints are appended in species order; for example LinkMatrix(2) = 1 and
        ' LinkMatrix(4) = 3 give (Linked 2, LinkedTo 1) then (Linked 4, LinkedTo 3), and
        ' NumSConstraints = 2.
        For i = 1 To gfitCurrentFit.MaxSpecies
            If LinkMatrix(i) > 0 Then
                gfitCurrentFit.DoConstraints = gfitCurrentFit.DoConstraints Or 1 'add the right bit
                gfitCurrentFit.NumSConstraints = gfitCurrentFit.NumSConstraints + 1
                gfitCurrentFit.SConstraints(gfitCurrentFit.NumSConstraints - 1).Linked = i
                gfitCurrentFit.SConstraints(gfitCurrentFit.NumSConstraints - 1).LinkedTo = LinkMatrix(i)
                ' The ratio is taken from that species' box text, as reformatted by
                ' RatioInput_Leave.
                gfitCurrentFit.SConstraints(gfitCurrentFit.NumSConstraints - 1).Ratio = CSng(RatioInput(i - 1).Text)
            End If
        Next i

        ' First m/D then sD

        gfitCurrentFit.DoConstraints = gfitCurrentFit.DoConstraints And Not 2 'remove the bit
        ' Same rebuild for the M set, using bit 2 of DoConstraints, MLinkMatrix and the
        ' MWRatioInput boxes.
        gfitCurrentFit.NumMConstraints = 0 'reset
        ReDim gfitCurrentFit.MConstraints(gfitCurrentFit.MaxSpecies - 2) 'erase any old constraint info
        For i = 1 To gfitCurrentFit.MaxSpecies
            If MLinkMatrix(i) > 0 Then
                gfitCurrentFit.DoConstraints = gfitCurrentFit.DoConstraints Or 2 'add the right bit
                gfitCurrentFit.NumMConstraints = gfitCurrentFit.NumMConstraints + 1
                gfitCurrentFit.MConstraints(gfitCurrentFit.NumMConstraints - 1).Linked = i
                gfitCurrentFit.MConstraints(gfitCurrentFit.NumMConstraints - 1).LinkedTo = MLinkMatrix(i)
                gfitCurrentFit.MConstraints(gfitCurrentFit.NumMConstraints - 1).Ratio = CSng(MWRatioInput(i - 1).Text)
            End If
        Next i

        '  Now we will need to change any number that was M/D to sD because linkage
        ' is always done with s/D -> s/D_2. Also, we will then change s/M_2 to s/D_2,
        ' to account for the fact that we are restimating D instead of M.

        If gfitCurrentFit.NumMConstraints Then
            ' With Option Strict Off the nonzero count above counts as True. When mass constraints
            ' exist and DoMW is off, each species' third parameter is replaced by its second
            ' divided by its third, e.g. Parms(3*i+1) = 5 and Parms(3*i+2) = 2 give 2.5, and
            ' SetModel(True) switches the model; setting DoMW makes this conversion happen once.
            If gfitCurrentFit.DoMW = False Then
                MsgBox("To implement molecular mass constraints you are now fitting M (s/D) instead of D.", MsgBoxStyle.Information, TheProgram)
                For i = 0 To gfitCurrentFit.MaxSpecies - 1
                    gfitCurrentFit.Parms(3 * i + 2) = gfitCurrentFit.Parms(3 * i + 1) / gfitCurrentFit.Parms(3 * i + 2)
                Next i
                gfitCurrentFit.DoMW = True
                SetModel(True)
            End If
        End If

        'now compare to see if we need to invalidate the FITs
        If gfitCurrentFit.NumSConstraints <> OldNumSConstraints Then
            ' A different count alone makes the old fit results stale; they are invalidated and
            ' the main window is marked as having unsaved changes.
            gfitCurrentFit.InvalidateFitResults()
            gfrmCurrentfrmMain.IsDirty = True
        Else
            ' With equal counts the lists are compared position by position, and the first
            ' difference in Linked, LinkedTo or Ratio invalidates the results and ends the loop,
            ' since one invalidation is enough.
            For i = 1 To gfitCurrentFit.NumSConstraints
                If gfitCurrentFit.SConstraints(i - 1).Linked <> OldSConstraints(i - 1).Linked Then
                    gfitCurrentFit.InvalidateFitResults()
                    gfrmCurrentfrmMain.IsDirty = True
                    Exit For
                End If
                If gfitCurrentFit.SConstraints(i - 1).LinkedTo <> OldSConstraints(i - 1).LinkedTo Then
                    gfitCurrentFit.InvalidateFitResults()
                    gfrmCurrentfrmMain.IsDirty = True
                    Exit For
                End If
                If gfitCurrentFit.SConstraints(i - 1).Ratio <> OldSConstraints(i - 1).Ratio Then
                    gfitCurrentFit.InvalidateFitResults()
                    gfrmCurrentfrmMain.IsDirty = True
                    Exit For
                End If
            Next i
        End If
        ' Same count and element comparison for the M list against its snapshot.
        If gfitCurrentFit.NumMConstraints <> OldNumMConstraints Then
            gfitCurrentFit.InvalidateFitResults()
            gfrmCurrentfrmMain.IsDirty = True
        Else
            For i = 1 To gfitCurrentFit.NumMConstraints
                If gfitCurrentFit.MConstraints(i - 1).Linked <> OldMConstraints(i - 1).Linked Then
                    gfitCurrentFit.InvalidateFitResults()
                    gfrmCurrentfrmMain.IsDirty = True
                    Exit For
                End If
                If gfitCurrentFit.MConstraints(i - 1).LinkedTo <> OldMConstraints(i - 1).LinkedTo Then
                    gfitCurrentFit.InvalidateFitResults()
                    gfrmCurrentfrmMain.IsDirty = True
                    Exit For
                End If
                If gfitCurrentFit.MConstraints(i - 1).Ratio <> OldMConstraints(i - 1).Ratio Then
                    gfitCurrentFit.InvalidateFitResults()
                    gfrmCurrentfrmMain.IsDirty = True
                    Exit For
                End If
            Next i
        End If
    End Sub

	''' <summary>
	''' Keeps MLinkMatrix and the M grid consistent when a button becomes checked. The button's
	''' number is its name suffix, e.g. "_MOptLinkTo_14" gives 14, which is species 3 choosing
	''' species 2; the prefix length is the same whatever the case of the "O". Any earlier link of
	''' that species is undone first; then, unless the "no link" column was chosen, the new link is
	''' recorded and choices that would form chains are blocked.
	''' </summary>
	Private Sub  MoptLinkTo_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _MoptLinkTo_3.CheckedChanged, _MoptLinkTo_2.CheckedChanged, _MoptLinkTo_1.CheckedChanged, _MoptLinkTo_0.CheckedChanged, _MoptLinkTo_4.CheckedChanged, _MoptLinkTo_6.CheckedChanged, _MoptLinkTo_7.CheckedChanged, _MoptLinkTo_8.CheckedChanged, _MoptLinkTo_9.CheckedChanged, _MoptLinkTo_10.CheckedChanged, _MoptLinkTo_12.CheckedChanged, _MoptLinkTo_13.CheckedChanged, _MoptLinkTo_14.CheckedChanged, _MoptLinkTo_15.CheckedChanged, _MoptLinkTo_16.CheckedChanged, _MoptLinkTo_18.CheckedChanged, _MoptLinkTo_19.CheckedChanged, _MoptLinkTo_20.CheckedChanged, _MoptLinkTo_21.CheckedChanged, _MoptLinkTo_22.CheckedChanged, _MoptLinkTo_28.CheckedChanged, _MoptLinkTo_27.CheckedChanged, _MoptLinkTo_26.CheckedChanged, _MoptLinkTo_25.CheckedChanged, _MoptLinkTo_24.CheckedChanged, _MOptLinkTo_34.CheckedChanged, _MOptLinkTo_33.CheckedChanged, _MOptLinkTo_32.CheckedChanged, _MOptLinkTo_31.CheckedChanged, _MOptLinkTo_30.CheckedChanged, _MOptLinkTo_5.CheckedChanged, _MOptLinkTo_11.CheckedChanged, _MOptLinkTo_17.CheckedChanged, _MOptLinkTo_23.CheckedChanged, _MOptLinkTo_29.CheckedChanged, _MOptLinkTo_35.CheckedChanged
		Dim i, j, k As Short
		
        If SettingButtons = True Then
            Exit Sub
        End If

        ' Radio buttons also raise CheckedChanged when they become unchecked, so only the newly
        ' checked one is acted on; eventSender is Object, so reading Checked is late bound, which
        ' Option Strict Off permits.
        If eventSender.Checked Then
            Dim name As String = CType(eventSender, System.Windows.Forms.Control).Name
            Dim index As Integer = Integer.Parse(name.Substring("_MoptLinkTo_".Length))
            ' From here a runtime error does not stop the handler; execution continues with the
            ' next statement.
            On Error Resume Next
            ' Undo step, taken only if the clicked species was already linked; j becomes its old
            ' target.
            If MLinkMatrix(index \ 6 + 1) Then
                'zero link counter if new molecule
                j = MLinkMatrix(index \ 6 + 1)
                'works like LINK COUNTER in BASIC
                i = -1
                ' i stays -1 (True) only if no other species still links to the old target j.
                For k = 1 To 6
                    If k <> index \ 6 + 1 Then
                        If MLinkMatrix(k) = j Then
                            i = 0
                            Exit For
                        End If
                    End If
                Next k
                ' The old target's frame and row are re-enabled only when no other species links
                ' to it, so a target still in use keeps its frame disabled.
                If i Then 'reset if link was now forfeit
                    MLinkToFrame(j - 1).Enabled = True
                    For k = 0 To gfitCurrentFit.NumSpecies - 1
                        MoptLinkTo(6 * (j - 1) + k).Enabled = True
                    Next k
                End If
                ' Buttons in other enabled rows that point to this species become available again,
                ' since it is no longer linked and may serve as a target.
                j = index \ 6 + 1
                For k = 1 To 6 'enable all species
                    If MLinkToFrame(k - 1).Enabled Then MoptLinkTo(ReturnIndex(k, j)).Enabled = True
                Next k

                ' Only this species' entry is cleared; links from other species to the same old
                ' target remain.
                MLinkMatrix(index \ 6 + 1) = 0 'break constraints for this species only 
                MWRatioInput(index \ 6).Enabled = False
            End If
            ' Columns 1 to 5 pick a target; column 0 is the "no link" choice and stops after the
            ' undo step.
            If index Mod 6 <> 0 Then
                MWRatioInput(index \ 6).Enabled = True
                'disable choices for any other check box
                j = index \ 6 + 1
                ' A linked species cannot itself be a target, so every other row's button pointing
                ' to species j is disabled.
                For k = 1 To 6
                    If k <> j Then MoptLinkTo(ReturnIndex(k, j)).Enabled = False
                Next k

                ' DecodeIndex sets j to the same species number and k to the target; index 14
                ' gives j = 3 and k = 2.
                DecodeIndex(index, j, k)
                ' The target cannot link onward while it is a target, so its frame and its first
                ' five buttons are disabled.
                MLinkToFrame(k - 1).Enabled = False
                'disable rest of choices for other species
                For i = 0 To 4
                    MoptLinkTo(6 * (k - 1) + i).Enabled = False
                Next i
                ' Entry j now holds target k, and the ratio box takes focus so the ratio can be
                ' typed straight away.
                MLinkMatrix(j) = k
                MWRatioInput(index \ 6).Focus()
            End If
        End If

	End Sub
	
	''' <summary>
	''' Highlighting is skipped while SettingButtons is True.
	''' </summary>
	Private Sub  MWRatioInput_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _MWRatioInput_0.Enter, _MWRatioInput_1.Enter, _MWRatioInput_2.Enter, _MWRatioInput_3.Enter, _MWRatioInput_4.Enter, _MWRatioInput_5.Enter
        If SettingButtons = True Then Exit Sub
        Call HighLightBox(eventSender)
	End Sub
	
	''' <summary>
	''' Passes each key through Floatin with this box, then makes Tab, Enter and Escape move focus
	''' instead of being typed: to the next ratio box if enabled, else to the next species' "no
	''' link" button if its frame is enabled, else to OkButton; the last box, index 5, always goes
	''' to OkButton.
	''' </summary>
	Private Sub  MWRatioInput_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _MWRatioInput_0.KeyPress, _MWRatioInput_1.KeyPress, _MWRatioInput_2.KeyPress, _MWRatioInput_3.KeyPress, _MWRatioInput_4.KeyPress, _MWRatioInput_5.KeyPress
		Dim Index As Integer
		
        If SettingButtons = True Then Exit Sub

		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Dim name As String = CType(eventSender, System.Windows.Forms.Control).Name
        Index = Integer.Parse(name.Substring("_MWRatioInput_".Length))
        Call Floatin(KeyAscii, MWRatioInput(Index))
        Select Case KeyAscii
            Case 9, 13, 27
                KeyAscii = 0
                If Index < 5 Then
                    If MWRatioInput(Index + 1).Enabled = True Then
                        MWRatioInput(Index + 1).Focus()
                    ElseIf MLinkToFrame(Index + 1).Enabled = True Then
                        MoptLinkTo(6 * (Index + 1)).Focus()
                    Else
                        OkButton.Focus()
                    End If
                Else
                    OkButton.Focus()
                End If
        End Select

        ' Handled = True keeps the TextBox from processing the navigation key.
        If KeyAscii = 0 Then eventArgs.Handled = True
	End Sub
	
	''' <summary>
	''' Validates an M ratio when focus leaves: values at or below 0 are rejected except exactly -1,
	''' which the message describes as constant f/f0 ratio scaling; 0 or -2 are rejected, -1 or 0.5
	''' are kept. A rejected value gets a beep, a message and focus back and stays unformatted; an
	''' accepted one is rewritten with Format(temp1, A).
	''' </summary>
	Private Sub  MWRatioInput_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _MWRatioInput_0.Leave, _MWRatioInput_1.Leave, _MWRatioInput_2.Leave, _MWRatioInput_3.Leave, _MWRatioInput_4.Leave, _MWRatioInput_5.Leave
		Dim Index As Integer
		Dim temp1 As Single
		
        If SettingButtons Then Exit Sub

        Dim name As String = CType(eventSender, System.Windows.Forms.Control).Name
        Index = Integer.Parse(name.Substring("_MWRatioInput_".Length))
        Call Unhighlight(MWRatioInput(Index))
        temp1 = CSng(MWRatioInput(Index).Text)
        'f/f0 ratios ==> "0 < f/f0s < 1, s/D > s/D0".  D3 < D2/2, M3 > 3/2 * M2
        'therefore must have ratios > 0
        If temp1 <= 0 And temp1 <> -1 Then
            Beep()
            MsgBox("Value must be greater than zero or equal to -1 for constant f/f0 ratio scaling.", MsgBoxStyle.Exclamation, TheProgram)
            MWRatioInput(Index).Focus()
            Exit Sub
        End If
        MWRatioInput(Index).Text = Format(temp1, A)
	End Sub
	
	''' <summary>
	''' Closing through OK leaves m_CancelPressed False, so the Closed handler stores the grid into
	''' the fit.
	''' </summary>
	Private Sub  OkButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OkButton.Click
		Me.Close()
	End Sub
	
	''' <summary>
	''' Mirrors MoptLinkTo_CheckedChanged for the S set, using LinkMatrix, LinkToFrame, OptLinkTo
	''' and RatioInput, with the same undo step and the same chain-blocking rules.
	''' </summary>
	Private Sub  optLinkTo_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _optLinkTo_4.CheckedChanged, _optLinkTo_3.CheckedChanged, _optLinkTo_2.CheckedChanged, _optLinkTo_1.CheckedChanged, _optLinkTo_0.CheckedChanged, _optLinkTo_33.CheckedChanged, _optLinkTo_34.CheckedChanged, _optLinkTo_35.CheckedChanged, _optLinkTo_27.CheckedChanged, _optLinkTo_26.CheckedChanged, _optLinkTo_25.CheckedChanged, _optLinkTo_24.CheckedChanged, _optLinkTo_28.CheckedChanged, _optLinkTo_22.CheckedChanged, _optLinkTo_18.CheckedChanged, _optLinkTo_19.CheckedChanged, _optLinkTo_20.CheckedChanged, _optLinkTo_21.CheckedChanged, _optLinkTo_16.CheckedChanged, _optLinkTo_12.CheckedChanged, _optLinkTo_13.CheckedChanged, _optLinkTo_14.CheckedChanged, _optLinkTo_15.CheckedChanged, _optLinkTo_10.CheckedChanged, _optLinkTo_6.CheckedChanged, _optLinkTo_7.CheckedChanged, _optLinkTo_8.CheckedChanged, _optLinkTo_9.CheckedChanged, _optLinkTo_32.CheckedChanged, _optLinkTo_31.CheckedChanged, _optLinkTo_30.CheckedChanged, _optLinkTo_5.CheckedChanged, _optLinkTo_11.CheckedChanged, _optLinkTo_17.CheckedChanged, _optLinkTo_23.CheckedChanged, _optLinkTo_29.CheckedChanged
		Dim i, j, k As Short
		
		If SettingButtons = True Then
			Exit Sub
		End If
		
		If eventSender.Checked Then
            Dim name As String = CType(eventSender, System.Windows.Forms.Control).Name
            Dim index As Integer = Integer.Parse(name.Substring("_optLinkTo_".Length))
            On Error Resume Next

            ' Undoes any earlier link of the clicked species; if no other species still links to
            ' the old target, that target's frame and buttons are enabled again.
            If LinkMatrix(index \ 6 + 1) Then
                'zero link counter if new molecule
                j = LinkMatrix(index \ 6 + 1)
                'works like LINK COUNTER in BASIC
                i = -1
                For k = 1 To 6
                    If k <> index \ 6 + 1 Then
                        If LinkMatrix(k) = j Then
                            i = 0
                            Exit For
                        End If
                    End If
                Next k
                If i Then 'reset if link was now forfeit
                    LinkToFrame(j - 1).Enabled = True
                    For k = 0 To gfitCurrentFit.NumSpecies - 1
                        OptLinkTo(6 * (j - 1) + k).Enabled = True
                    Next k
                End If
                j = index \ 6 + 1
                For k = 1 To 6 'enable all species
                    If LinkToFrame(k - 1).Enabled Then OptLinkTo(ReturnIndex(k, j)).Enabled = True
                Next k

                LinkMatrix(index \ 6 + 1) = 0 'break constraints for this species only 
                RatioInput(index \ 6).Enabled = False
            End If
            ' A nonzero column sets a new link: other rows can no longer pick this species, the
            ' target's frame is disabled, and LinkMatrix records the target.
            If index Mod 6 <> 0 Then
                RatioInput(index \ 6).Enabled = True
                'disable choices for other check boxes
                j = index \ 6 + 1
                For k = 1 To 6
                    If k <> j Then OptLinkTo(ReturnIndex(k, j)).Enabled = False
                Next k

                DecodeIndex(index, j, k)
                LinkToFrame(k - 1).Enabled = False
                'disable rest of choices for other species
                For i = 0 To 4
                    OptLinkTo(6 * (k - 1) + i).Enabled = False
                Next i
                LinkMatrix(j) = k
                RatioInput(index \ 6).Focus()
            End If
		End If
	End Sub
	
	Private Sub  RatioInput_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _RatioInput_4.Enter, _RatioInput_3.Enter, _RatioInput_2.Enter, _RatioInput_1.Enter, _RatioInput_0.Enter, _RatioInput_5.Enter
        If SettingButtons Then Exit Sub
        Call HighLightBox(eventSender)
	End Sub
	
	''' <summary>
	''' On Tab, Enter or Escape, focus goes to the next species' "no link" button if its frame is
	''' enabled, otherwise to OkButton; unlike the M version it never moves straight to the next
	''' ratio box.
	''' </summary>
	Private Sub  RatioInput_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _RatioInput_4.KeyPress, _RatioInput_3.KeyPress, _RatioInput_2.KeyPress, _RatioInput_1.KeyPress, _RatioInput_0.KeyPress, _RatioInput_5.KeyPress
		Dim Index As Integer
		
        If SettingButtons Then Exit Sub

		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Dim name As String = CType(eventSender, System.Windows.Forms.Control).Name
        Index = Integer.Parse(name.Substring("_RatioInput_".Length))
        Call Floatin(KeyAscii, RatioInput(Index))
        Select Case KeyAscii
            Case 9, 13, 27
                KeyAscii = 0
                If Index < 5 Then
                    If LinkToFrame(Index + 1).Enabled = True Then
                        OptLinkTo(6 * (Index + 1)).Focus()
                    Else
                        OkButton.Focus()
                    End If
                Else
                    OkButton.Focus()
                End If
        End Select

        If KeyAscii = 0 Then eventArgs.Handled = True
	End Sub
	
	''' <summary>
	''' Same as MWRatioInput_Leave, except every value at or below 0 is rejected, -1 included.
	''' </summary>
	Private Sub  RatioInput_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _RatioInput_4.Leave, _RatioInput_3.Leave, _RatioInput_2.Leave, _RatioInput_1.Leave, _RatioInput_0.Leave, _RatioInput_5.Leave
		Dim Index As Integer
		Dim temp1 As Single
		
        If SettingButtons Then Exit Sub

        Dim name As String = CType(eventSender, System.Windows.Forms.Control).Name
        Index = Integer.Parse(name.Substring("_RatioInput_".Length))
        Call Unhighlight(RatioInput(Index))
        temp1 = CSng(RatioInput(Index).Text)
        If temp1 <= 0 Then
            Beep()
            MsgBox("Value must be greater than zero!", MsgBoxStyle.Exclamation, TheProgram)
            RatioInput(Index).Focus()
            Exit Sub
        End If

        RatioInput(Index).Text = Format(temp1, A)
	End Sub
	
	''' <summary>
	''' Maps species i linking to species j onto grid index 6*(i-1) + c, where c counts j among the
	''' other species in ascending order, skipping i: for i = 3, j = 1, 2, 4, 5, 6 give 13 to 17,
	''' and index 12 is species 3's "no link" button. Pairs with i = j, or numbers outside 1..6,
	''' fall through to 0.
	''' </summary>
	Private Function ReturnIndex(ByRef i As Short, ByRef j As Short) As Short
		Dim ri As Short
		
		ri = 0
		Select Case i
			Case 1
				Select Case j
					Case 2
						ri = 1
					Case 3
						ri = 2
					Case 4
						ri = 3
					Case 5
						ri = 4
					Case 6
						ri = 5
				End Select
			Case 2
				Select Case j
					Case 1
						ri = 7
					Case 3
						ri = 8
					Case 4
						ri = 9
					Case 5
						ri = 10
					Case 6
						ri = 11
				End Select
			Case 3
				Select Case j
					Case 1
						ri = 13
					Case 2
						ri = 14
					Case 4
						ri = 15
					Case 5
						ri = 16
					Case 6
						ri = 17
				End Select
			Case 4
				Select Case j
					Case 1
						ri = 19
					Case 2
						ri = 20
					Case 3
						ri = 21
					Case 5
						ri = 22
					Case 6
						ri = 23
				End Select
			Case 5
				Select Case j
					Case 1
						ri = 25
					Case 2
						ri = 26
					Case 3
						ri = 27
					Case 4
						ri = 28
					Case 6
						ri = 29
				End Select
			Case 6
				Select Case j
					Case 1
						ri = 31
					Case 2
						ri = 32
					Case 3
						ri = 33
					Case 4
						ri = 34
					Case 5
						ri = 35
				End Select
		End Select
		
        Return ri
	End Function
	
	''' <summary>
	''' Each click flips aq, sets the matching caption, and swaps Text and Tag on the twelve labels
	''' in Label2, so two clicks bring every label back to its first caption.
	''' </summary>
	Private Sub  cmdSwitchOligomers_Click(ByVal sender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSwitchOligomers.Click
		Dim i As Integer
		Dim temp As String
		
        If aq Then
            cmdSwitchOligomers.Text = "Show larger oligomers"
            aq = False
        Else
            cmdSwitchOligomers.Text = "Show smaller oligomers"
            aq = True
        End If

        ' The fixed count of twelve matches the Label2 array built in Load.
        For i = 0 To 12 - 1
            temp = Label2(i).Text
            Label2(i).Text = CStr(Label2(i).Tag)
            Label2(i).Tag = temp
        Next i
	End Sub
	
#Enable Warning BC42105, BC42106, BC42107, BC42353, BC42505, BC42349, BC42030, BC42358, BC42322, BC42321, BC42370, BC2001
End Class
