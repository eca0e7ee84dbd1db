' Builds the parameter-guess grid and the fitting-monitor grid on the main form, and turns the
' grid's check boxes back into the fit object's parameter mapping. ShowGuesses first saves the
' current Fit settings. It then creates or disposes guess rows through LoadGuessRow and
' UnloadGuessRow until they match ShownParms, laying them out in up to two columns per page and
' using a second page when they overflow. ShowFitMon does the same for the current and previous
' value rows on the monitor tab, with one extra row after the parameters for the sum of squares.
' SetFitControl reads the check boxes in the row order ShowGuesses laid out and rewrites
' Fit.ParmsFitted, Fit.ParmsMap and Fit.NParms. Static locals in both display methods remember the
' previous row count between calls.
Partial Friend Class frmWBMain

    Inherits System.Windows.Forms.Form
    '-------------------------------------------------------------


    ''' <summary>Removes guess row I: its label, guess box and check box.</summary>
    Private Sub UnloadGuessRow(ByVal I As Integer)
        ' Handlers are detached before each Dispose so the disposed controls keep no delegate back
        ' to the form; the array slots still hold the disposed controls until LoadGuessRow fills
        ' them again.
        Me.lblParameterName(I).Hide()
        lblParameterName(I).Dispose()
        Me.txtParmGuess(I).Hide()
        RemoveHandler txtParmGuess(I).Leave, AddressOf Me.txtParmGuess_Leave
        txtParmGuess(I).Dispose()
        Me.chkFitParm(I).Hide()
        RemoveHandler chkFitParm(I).CheckStateChanged, AddressOf Me.chkFitParm_CheckStateChanged
        chkFitParm(I).Dispose()
    End Sub

    '---------------------------------------------------------------------------------------
    'purpose: show the parameter guesses after file was read in
    'result: page1 parms
    '---------------------------------------------------------------------------------------
    Public Sub ShowGuesses()
        ' Both statics persist across calls. PrevShownParms is the row count left on screen by the
        ' last call and decides which rows are loaded or unloaded. GuessPage2 records whether the
        ' right-column heading labels are showing.
        Static PrevShownParms As Integer
        Static GuessPage2 As Boolean
        Dim strFormat As String

        Dim First As Boolean
        Dim mintStep As Short

        Dim I As Integer
        Dim Col1 As Short, StepSY As Short, StartRow2ForCol1 As Short

        Dim ColOffset As Integer
        Dim MaxRow1ForCol1, MaxRow1ForCol2 As Integer
        Dim MaxRow2ForCol1 As Integer

        ' Half the panel's usable width is the horizontal shift between the left and right
        ' columns.
        ColOffset = (Me.Panel3.DisplayRectangle.Width) \ 2

        'save current values to detect changes
        ReDim Fit.OldParms(Fit.MaxParms - 1)
        For I = 0 To Fit.MaxParms - 1
            Fit.OldParms(I) = Fit.Parms(I)
        Next
        ReDim mintOldControl(Fit.MaxParms - 1)
        For I = 0 To Fit.MaxParms - 1
            mintOldControl(I) = Fit.ParmsFitted(I)
        Next
        msngOldConvergence = Fit.ConvergenceLimit
        msngOldPrecision = Fit.ParmsAccuracy
        'setup controls for maximum number to display
        SetupGuessDisplay()

        'unload parameters that are not used anymore
        If ShownParms < PrevShownParms Then
            ' Rows are removed from the highest index down to ShownParms, e.g. going from 9 to 6
            ' rows disposes rows 8, 7 and 6.
            For I = PrevShownParms - 1 To ShownParms Step -1
                UnloadGuessRow(I)
            Next I
            PrevShownParms = ShownParms
        End If

        'the bottom part will become the left for 2nd column
        StepSY = Me.Panel3.Height / 28 - 4
        ' StepSY is the number of rows one column holds: the panel height in 28-pixel rows minus
        ' 4, rounded on conversion to Short, e.g. a 420-pixel panel gives 15 - 4 = 11. Up to
        ' StepSY rows use one column and up to 2*StepSY use two; beyond that mintStep becomes -1,
        ' which turns on the second page.
        If ShownParms > StepSY Then
            If ShownParms > 2 * StepSY Then
                mintStep = -1
                MaxRow1ForCol1 = 2 * StepSY - 1
            Else
                mintStep = 0
                MaxRow1ForCol1 = ShownParms - 1
            End If

            First = True
            'locate 2nd column
            Col1 = Fix((ShownParms + 1) / 2) - 1
            ' Col1 is the last row of the left column. Without a second page the rows split
            ' evenly, e.g. 15 rows give Fix(16/2) - 1 = 7, so rows 0-7 go left and 8-14 go right.
            ' With a second page the left column is filled to StepSY rows.
            If mintStep <> 0 Then Col1 = StepSY - 1
            StartRow2ForCol1 = Col1 + 1

            ' The right-column heading labels are copies of the left ones shifted by ColOffset;
            ' GuessPage2 keeps them from being repositioned on every call.
            If Not GuessPage2 Then
                'initialize
                Me._lblGuess1_1.Left = Me._lblGuess1_0.Left + ColOffset
                Me._lblGuess2_1.Left = Me._lblGuess2_0.Left + ColOffset
                Me._lblGuess3_1.Left = Me._lblGuess3_0.Left + ColOffset

                'show labels and text boxes
                Me._lblGuess1_1.Visible = True
                Me._lblGuess2_1.Visible = True
                Me._lblGuess3_1.Visible = True
                GuessPage2 = True
            End If
        Else
            First = False
            ' All rows fit in one column, so the left column ends at the last row.
            Col1 = ShownParms - 1
            'hide labels and text boxes if needed
            If GuessPage2 Then
                'remove left top corner
                Me._lblGuess1_1.Visible = False
                Me._lblGuess2_1.Visible = False
                Me._lblGuess3_1.Visible = False
                GuessPage2 = False
            End If
        End If
        ' This defaults to the last row; in page mode it is lowered further down to the end of the
        ' first page's right column.
        MaxRow1ForCol2 = ShownParms - 1

        'load parameters that are new
        If ShownParms > PrevShownParms Then
            ' When every previously shown row lies in the left column, only the missing rows are
            ' created: first the rest of the left column, then the right column, passing ColOffset
            ' and its first index Col1 + 1 to LoadGuessRow.
            If PrevShownParms - 1 < Col1 Then
                For I = PrevShownParms To Col1
                    LoadGuessRow(I, 0, 0)
                    ' The Tag carries the underlying parameter index from ShownParmsMap as text,
                    ' so each box records which parameter it edits.
                    Me.txtParmGuess(I).Tag = Format(ShownParmsMap(I))
                    Me.lblParameterName(I).Visible = True
                    Me.txtParmGuess(I).Visible = True
                    Me.chkFitParm(I).Visible = True
                Next
                If First Then
                    If mintStep <> 0 Then MaxRow1ForCol2 = 2 * StepSY - 1
                    For I = Col1 + 1 To MaxRow1ForCol2
                        LoadGuessRow(I, ColOffset, Col1 + 1)
                        Me.txtParmGuess(I).Tag = Format(ShownParmsMap(I))
                        Me.lblParameterName(I).Visible = True
                        Me.lblParameterName(I).BringToFront()
                        Me.txtParmGuess(I).Visible = True
                        Me.chkFitParm(I).Visible = True
                    Next I
                End If
            Else ' in untested state
                ' The rows already shown were placed for the old count, so every row is loaded again.
                For I = 0 To PrevShownParms - 1
                    UnloadGuessRow(I)
                Next
                For I = 0 To Col1
                    LoadGuessRow(I, 0, 0)
                Next
                If mintStep <> 0 Then MaxRow1ForCol2 = 2 * StepSY - 1
                For I = Col1 + 1 To MaxRow1ForCol2
                    LoadGuessRow(I, ColOffset, Col1 + 1)
                    Me.txtParmGuess(I).Tag = Format(ShownParmsMap(I))
                    Me.lblParameterName(I).Visible = True
                    Me.txtParmGuess(I).Visible = True
                    Me.chkFitParm(I).Visible = True
                Next
            End If  'untested
            ' On the second page, rows 2*StepSY to 3*StepSY - 1 form its left column and any
            ' further rows its right column, each loaded with its own first index. E.g. with
            ' StepSY 11 and 40 rows, rows 0-10 and 11-21 are on page one and rows 22-32 and 33-39
            ' are on page two.
            If mintStep <> 0 Then
                If ShownParms > 3 * StepSY Then
                    MaxRow2ForCol1 = 3 * StepSY - 1
                Else
                    MaxRow2ForCol1 = ShownParms - 1
                End If
                For I = 2 * StepSY To MaxRow2ForCol1
                    LoadGuessRow(I, 0, 2 * StepSY)
                    Me.txtParmGuess(I).Tag = Format(ShownParmsMap(I))
                    Me.lblParameterName(I).Visible = True
                    Me.txtParmGuess(I).Visible = True
                    Me.chkFitParm(I).Visible = True
                Next
                If ShownParms > 3 * StepSY Then '3rd column
                    For I = 3 * StepSY To ShownParms - 1
                        LoadGuessRow(I, ColOffset, 3 * StepSY)
                        Me.txtParmGuess(I).Tag = Format(ShownParmsMap(I))
                        Me.lblParameterName(I).Visible = True
                        Me.txtParmGuess(I).Visible = True
                        Me.chkFitParm(I).Visible = True
                    Next
                End If
            End If
        End If

        ' This value is remembered for the next call and is what the load and unload comparisons
        ' above test against.
        PrevShownParms = ShownParms
        ' Both limits are stored as fractions and shown as percentages, e.g. 0.005 shows as 0.5.
        Me.txtConvergenceInput.Text = Format(Fit.ConvergenceLimit * 100, "#0.##") '.001 resolution = .1% CL
        Me.txtAccuracyInput.Text = Format(100 * Fit.ParmsAccuracy, "#0.###")   '.001 resolution = .1% PA
        Dim Size As New SizeF
        ' This Graphics object for the form is used only to measure label text in pixels and is
        ' disposed after the loops.
        Dim Graphic1 As Graphics = CreateGraphics()
        Graphic1.PageUnit = GraphicsUnit.Pixel
        With Fit
            ' Rows up to MaxRow1ForCol2 get their full setup: the value converted through IntToExt
            ' from the internal parameter, the label, and the status style. ShownParmsMap(I)
            ' converts the display row to the parameter index throughout.
            For I = 0 To MaxRow1ForCol2
                strFormat = StripForm(.ParmFormats(ShownParmsMap(I)))
                txtParmGuess(I).FormatString = strFormat
                txtParmGuess(I).FormatWithString = True
                txtParmGuess(I).Value = Fit.IntToExt(Fit.Parms(ShownParmsMap(I)), ShownParmsMap(I))
                Me.lblParameterName(I).Text = .ParmLabels(ShownParmsMap(I))
                Size = Graphic1.MeasureString(Me.lblParameterName(I).Text & "  " & "(" & .ParmUnits(ShownParmsMap(I)) & ")" & "  ", Me.lblParameterName(I).Font)

                ' Units are appended in parentheses only when there are units and the label plus
                ' units and padding is narrower than the gap between row 0's label and its text
                ' box. Len And-ed with the Boolean is nonzero only in that case.
                If Len(.ParmUnits(ShownParmsMap(I))) And (Size.Width < Me.txtParmGuess(0).Left - Me.lblParameterName(0).Left) Then Me.lblParameterName(I).Text = Me.lblParameterName(I).Text & "  " & "(" & .ParmUnits(ShownParmsMap(I)) & ")"
                Me.txtParmGuess(I).Tag = Format(ShownParmsMap(I))

                ' The status decides the editing state. A constrained or not-fittable parameter
                ' shows an indeterminate, disabled check box and a disabled guess box, and
                ' NotFitted shows an unchecked 'No'. Any other value is the parameter's position
                ' in the fitted list and shows a checked 'Yes'.
                Select Case .ParmsFitted(ShownParmsMap(I))
                    Case NLLSQClass.ParmStatusEnum.GeneralConstraint
                        Me.chkFitParm(I).CheckState = System.Windows.Forms.CheckState.Indeterminate
                        Me.chkFitParm(I).Text = "constrained"
                        Me.txtParmGuess(I).Enabled = False
                        Me.txtParmGuess(I).BackColor = System.Drawing.Color.LightGoldenrodYellow
                        Me.chkFitParm(I).Enabled = False
                    Case NLLSQClass.ParmStatusEnum.NotFittable
                        Me.chkFitParm(I).CheckState = System.Windows.Forms.CheckState.Indeterminate
                        Me.chkFitParm(I).Text = "not in use"
                        Me.txtParmGuess(I).Enabled = False
                        Me.chkFitParm(I).Enabled = False
                        Me.txtParmGuess(I).BackColor = System.Drawing.SystemColors.Control
                    Case NLLSQClass.ParmStatusEnum.NotFitted
                        Me.txtParmGuess(I).Enabled = True
                        Me.chkFitParm(I).Enabled = True
                        Me.chkFitParm(I).CheckState = System.Windows.Forms.CheckState.Unchecked
                        Me.chkFitParm(I).Text = "No"
                        Me.txtParmGuess(I).BackColor = System.Drawing.SystemColors.Window
                    Case Else
                        Me.txtParmGuess(I).Enabled = True
                        Me.chkFitParm(I).Enabled = True
                        Me.chkFitParm(I).CheckState = System.Windows.Forms.CheckState.Checked
                        Me.chkFitParm(I).Text = "Yes"
                        Me.txtParmGuess(I).BackColor = System.Drawing.SystemColors.Window
                End Select
            Next
            If Not mintStep = 0 Then
                For I = MaxRow1ForCol2 + 1 To ShownParms - 1
                    chkFitParm(I).TabIndex = 2 * I + 1
                    Me.lblParameterName(I).Text = Fit.ParmLabels(ShownParmsMap(I))
                    Size = Graphic1.MeasureString(Me.lblParameterName(I).Text & "  " & "(" & .ParmUnits(ShownParmsMap(I)) & ")" & "  ", Me.lblParameterName(I).Font)
                    If Len(.ParmUnits(ShownParmsMap(I))) And (Size.Width < Me.txtParmGuess(0).Left - Me.lblParameterName(0).Left) Then Me.lblParameterName(I).Text = Me.lblParameterName(I).Text & "  " & "(" & .ParmUnits(ShownParmsMap(I)) & ")"
                    Me.txtParmGuess(I).Tag = Format(ShownParmsMap(I))
                    Select Case Fit.ParmsFitted(ShownParmsMap(I))
                        Case NLLSQClass.ParmStatusEnum.GeneralConstraint
                            Me.chkFitParm(I).CheckState = System.Windows.Forms.CheckState.Indeterminate
                            Me.chkFitParm(I).Text = "constrained"
                            Me.chkFitParm(I).Enabled = False
                        Case NLLSQClass.ParmStatusEnum.NotFittable
                            Me.chkFitParm(I).CheckState = System.Windows.Forms.CheckState.Indeterminate
                            Me.chkFitParm(I).Text = "not in use"
                            Me.chkFitParm(I).Enabled = False
                        Case NLLSQClass.ParmStatusEnum.NotFitted
                            Me.chkFitParm(I).Enabled = True
                            Me.chkFitParm(I).CheckState = System.Windows.Forms.CheckState.Unchecked
                            Me.chkFitParm(I).Text = "No"
                        Case Else
                            Me.chkFitParm(I).Enabled = True
                            Me.chkFitParm(I).CheckState = System.Windows.Forms.CheckState.Checked
                            Me.chkFitParm(I).Text = "Yes"
                    End Select
                    'See if this is a simulation
                    If Fit.IsSimulation Then Me.chkFitParm(I).Enabled = False
                Next
            End If
            'pass new tab index
            Me.txtConvergenceInput.TabIndex = 2 * .MaxParms + 2
            ' The controls after the grid get tab indices from 2*MaxParms + 2 on, past the 2*I + 1
            ' values that rows up to MaxParms - 1 can take.
            Me.txtAccuracyInput.TabIndex = 2 * .MaxParms + 3
            cmdSetBounds.TabIndex = 2 * .MaxParms + 4
            cmdSetBounds.TabIndex = 2 * .MaxParms + 5
            cmdCancelGuesses.TabIndex = 2 * .MaxParms + 6
            cmdPage2.TabIndex = 2 * .MaxParms + 7
            'take care of page 2 button (visible or not)
            If mintStep Then
                ' mintStep is -1, which counts as True, only when the rows overflow two columns,
                ' so the page-2 button is shown only in that case.
                cmdPage2.Visible = True
                cmdPage2.Enabled = True
            End If
            ' The form is left showing page one.
            mblnGuessPage2 = False
        End With
        Graphic1.Dispose()
        ' Focus goes to the first guess only when that box can take it, since it is disabled for
        ' constrained or unused parameters.
        If Me.txtParmGuess(0).Enabled And Me.txtParmGuess(0).Visible Then Me.txtParmGuess(0).Focus()

    End Sub
    '------------------------------------------------------------------------------------------
    'purpose: show fitting monitor
    'result: can be called initially and only once; no return value
    '------------------------------------------------------------------------------------------
    Public Sub ShowFitMon()
        ' PrevFitMonNParms is the fitted-parameter count the monitor controls were built for.
        ' FitMonPage2 records whether the right-column heading labels were ever shown.
        Static PrevFitMonNParms As Integer
        Static FitMonPage2 As Boolean
        Dim StepY As Short
        Dim L As Integer, R As System.Drawing.Rectangle
        Dim RowA As Integer, XStep As Integer
        Dim TwoPagesFitMon As Boolean

        Dim I, RowZ As Integer
        Dim PageRow0 As Integer
        Dim RowZ3 As Integer
        ' The current tab is remembered, and tab 1, which holds the monitor rows, is selected
        ' while they are laid out; the saved selection is restored at the end.
        Dim FitMonPageNumber As Integer = tabFitMon.SelectedIndex
        tabFitMon.SelectedIndex = 1
        ' Each array holds NParms + 1 controls, indices 0 to NParms: one per fitted parameter plus
        ' the last one for the sum of squares. ReDim Preserve keeps the controls already created.
        If Fit.NParms > PrevFitMonNParms Then
            If lblParmName Is Nothing Then
                ReDim lblParmName(Fit.NParms)
                ReDim txtCurValue(Fit.NParms)
                ReDim txtPrevValue(Fit.NParms)
            Else
                ReDim Preserve lblParmName(Fit.NParms)
                ReDim Preserve txtCurValue(Fit.NParms)
                ReDim Preserve txtPrevValue(Fit.NParms)
            End If

            ' Only new indices get controls. Index PrevFitMonNParms already exists as the old
            ' sum-of-squares row and is reused as a parameter row, so creation starts one past it,
            ' e.g. growing from 3 to 5 creates indices 4 and 5. On the first call nothing exists
            ' yet, so creation starts at 0.
            If PrevFitMonNParms = 0 Then
                PageRow0 = 0
            Else
                PageRow0 = PrevFitMonNParms + 1
            End If
            For L = PageRow0 To Fit.NParms
                lblParmName(L) = New System.Windows.Forms.Label
                Me.tabFitMon.TabPages(1).Controls.Add(lblParmName(L))
                ' Every new control starts at a fixed fraction of the tab size. Only index 0's
                ' position is used as is, because the layout loops below place every other row
                ' relative to it.
                lblParmName(L).Top = Me.tabFitMon.Height / 10.5
                lblParmName(L).Left = 0
                lblParmName(L).Height = 20
                lblParmName(L).Width = Me.tabFitMon.Width / 5.18
                lblParmName(L).TextAlign = System.Drawing.ContentAlignment.TopRight
                txtCurValue(L) = New System.Windows.Forms.TextBox
                Me.tabFitMon.TabPages(1).Controls.Add(txtCurValue(L))
                txtCurValue(L).Top = Me.tabFitMon.Height / 11.3
                txtCurValue(L).Left = Me.tabFitMon.Width / 4.83
                txtCurValue(L).Height = 20
                txtCurValue(L).Width = Me.tabFitMon.Width / 6.55
                txtPrevValue(L) = New System.Windows.Forms.TextBox
                Me.tabFitMon.TabPages(1).Controls.Add(txtPrevValue(L))
                txtPrevValue(L).Top = Me.tabFitMon.Height / 11.3
                txtPrevValue(L).Left = Me.tabFitMon.Width / 2.69
                txtPrevValue(L).Height = 20
                txtPrevValue(L).Width = Me.tabFitMon.Width / 6.55
            Next L
        ElseIf Fit.NParms < PrevFitMonNParms Then
            ' When shrinking, the surplus controls are disposed before the arrays are cut down to
            ' NParms + 1 elements.
            For L = Fit.NParms + 1 To PrevFitMonNParms
                lblParmName(L).Dispose()
                txtCurValue(L).Dispose()
                txtPrevValue(L).Dispose()
            Next L
            ReDim Preserve lblParmName(Fit.NParms)
            ReDim Preserve txtCurValue(Fit.NParms)
            ReDim Preserve txtPrevValue(Fit.NParms)
        End If
        PrevFitMonNParms = Fit.NParms

        R = Me.tabFitMon.DisplayRectangle
        ' StepY is the number of rows per column: the tab height in 28-pixel rows minus 3.
        StepY = R.Height / 28 - 3
        ' More than StepY parameters need a right column, and more than 2*StepY also need a second
        ' page. RowZ is the last index in the left column: StepY - 1 when the rows are split,
        ' otherwise NParms, so that the sum-of-squares row follows the parameters.
        If Fit.NParms > StepY Then
            If Fit.NParms > 2 * StepY Then
                mblnFitMonPage2 = True
            Else
                mblnFitMonPage2 = False
            End If
            TwoPagesFitMon = True
            RowZ = StepY - 1
            'locate control arrays
            R = Me.tabFitMon.DisplayRectangle
            XStep = R.Width \ 2
            Me.lblFitMon1_1.Top = Me.lblFitMon1_0.Top
            Me.lblFitMon1_1.Left = Me.lblFitMon1_0.Left + XStep
            Me.lblFitMon1_1.Visible = True

            Me.lblFitMon2_1.Top = Me.lblFitMon2_0.Top
            Me.lblFitMon2_1.Left = Me.lblFitMon2_0.Left + XStep
            Me.lblFitMon2_1.Visible = True

            Me.lblFitMon3_1.Top = Me.lblFitMon3_0.Top
            Me.lblFitMon3_1.Left = Me.lblFitMon3_0.Left + XStep
            Me.lblFitMon3_1.Visible = True

            FitMonPage2 = True
        Else
            TwoPagesFitMon = False
            RowZ = Fit.NParms
            mblnFitMonPage2 = False
            If FitMonPage2 Then
                Me.lblFitMon1_1.Visible = False
                Me.lblFitMon2_1.Visible = False
                Me.lblFitMon3_1.Visible = False
            End If
        End If

        ' In the left column each row sits 28 pixels below the previous one, anchored to row 0.
        For I = 1 To RowZ
            lblParmName(I).Top = lblParmName(0).Top + 28 * I
            txtCurValue(I).Top = txtCurValue(0).Top + 28 * I
            txtPrevValue(I).Top = txtPrevValue(0).Top + 28 * I
            lblParmName(I).Left = lblParmName(0).Left
            txtCurValue(I).Left = txtCurValue(0).Left
            txtPrevValue(I).Left = txtPrevValue(0).Left
            lblParmName(I).Visible = True
            txtCurValue(I).Visible = True
            txtPrevValue(I).Visible = True
        Next
        ' Right-column rows restart level with row 0 and are shifted by half the tab width. In
        ' page mode the column ends at 2*(StepY - 1), leaving its last slot free. E.g. with StepY
        ' 12 and 15 parameters, indices 0-11 go left and 12-15 go right, with 15 being the
        ' sum-of-squares row.
        If TwoPagesFitMon Then
            If mblnFitMonPage2 Then
                RowZ3 = 2 * (StepY - 1) 'last name displayed for page 1
            Else
                RowZ3 = Fit.NParms
            End If
            For I = RowZ + 1 To RowZ3
                lblParmName(I).Top = lblParmName(0).Top + 28 * (I - RowZ - 1)
                txtCurValue(I).Top = txtCurValue(0).Top + 28 * (I - RowZ - 1)
                txtPrevValue(I).Top = txtCurValue(I).Top
                lblParmName(I).Left = lblParmName(0).Left + XStep
                txtCurValue(I).Left = txtCurValue(0).Left + XStep
                txtPrevValue(I).Left = txtPrevValue(0).Left + XStep
                lblParmName(I).Visible = True
                txtCurValue(I).Visible = True
                txtPrevValue(I).Visible = True
            Next
        End If
        ' Second-page rows are positioned the same way but left hidden, starting at index 2*StepY
        ' - 1; rows past 3*StepY - 2 go to its right column.
        If mblnFitMonPage2 Then 'initialize 3-rd column
            If Fit.NParms + 1 > 3 * StepY Then
                RowZ3 = 3 * StepY - 2
            Else
                RowZ3 = Fit.NParms
            End If
            For I = 2 * StepY - 1 To RowZ3
                lblParmName(I).Top = lblParmName(0).Top + 28 * (I - 2 * StepY + 1)
                txtCurValue(I).Top = txtCurValue(0).Top + 28 * (I - 2 * StepY + 1)
                txtPrevValue(I).Top = txtPrevValue(0).Top + 28 * (I - 2 * StepY + 1)
                lblParmName(I).Left = lblParmName(0).Left
                txtCurValue(I).Left = txtCurValue(0).Left
                txtPrevValue(I).Left = txtPrevValue(0).Left
                lblParmName(I).Visible = False
                txtCurValue(I).Visible = False
                txtPrevValue(I).Visible = False
            Next I
            If Fit.NParms + 1 > 3 * StepY Then
                For I = 3 * StepY - 1 To Fit.NParms
                    lblParmName(I).Top = lblParmName(0).Top + 28 * (I - 3 * StepY + 1)
                    txtCurValue(I).Top = txtCurValue(0).Top + 28 * (I - 3 * StepY + 1)
                    txtPrevValue(I).Top = txtPrevValue(0).Top + 28 * (I - 3 * StepY + 1)
                    lblParmName(I).Left = lblParmName(0).Left + XStep
                    txtCurValue(I).Left = txtCurValue(0).Left + XStep
                    txtPrevValue(I).Left = txtPrevValue(0).Left + XStep
                    lblParmName(I).Visible = False
                    txtCurValue(I).Visible = False
                    txtPrevValue(I).Visible = False
                Next
            End If
        End If
        txtCurValue(Fit.NParms).BackColor = System.Drawing.SystemColors.HighlightText

        'show names and display results if any(for Yes/No only)
        If Fit.FitCompleted = False Then
            ' Before a fit has completed, the iteration, alpha and status labels are reset to
            ' their starting text.
            lblIterNum.Text = "0"
            lblAlpha.Text = "1.0000"
            lblFitStatus.Text = "waiting for command"
        End If
        For I = 0 To Fit.NParms - 1
            ' ParmsMap turns the monitor row into the parameter index, so only fitted parameters
            ' are listed, in fitted order, with values shown in external units via IntToExt.
            RowA = Fit.ParmsMap(I)
            lblParmName(I).Text = Fit.ParmLabels(RowA)
            txtCurValue(I).Text = Format(Fit.IntToExt(Fit.Parms(RowA), RowA), Fit.ParmFormats(RowA))
            txtPrevValue(I).Text = "" 'PrevParms always saved in internal coordinates
            txtCurValue(I).BackColor = System.Drawing.SystemColors.HighlightText
        Next I

        '*****   chi squared line  *****
        'alocate column
        If mblnFitMonPage2 Then
            ' In page mode the sum-of-squares row moves to slot StepY - 1 of the first page's
            ' right column, the slot the right-column loop above leaves empty.
            txtCurValue(Fit.NParms).Left = txtCurValue(0).Left + XStep
            txtPrevValue(Fit.NParms).Left = txtPrevValue(0).Left + XStep
            lblParmName(Fit.NParms).Left = lblParmName(0).Left + XStep
            lblParmName(Fit.NParms).Top = lblParmName(0).Top + 28 * (StepY - 1)
            txtCurValue(Fit.NParms).Top = txtCurValue(0).Top + 28 * (StepY - 1)
            txtPrevValue(Fit.NParms).Top = txtPrevValue(0).Top + 28 * (StepY - 1)
        End If
        lblParmName(Fit.NParms).Visible = True
        txtCurValue(Fit.NParms).Visible = True
        txtPrevValue(Fit.NParms).Visible = True
        txtPrevValue(Fit.NParms).Text = "" 'PrevSSQvalue always saved UNWEIGHTED
        'show results if any
        If Fit.FunctionComputed = False Then
            txtCurValue(Fit.NParms).Text = ""
        Else
            ' SSQ is rescaled by the square of YScaleFactor, since a sum of squares scales with
            ' the square of the Y units.
            txtCurValue(Fit.NParms).Text = Format(Fit.SSQ * Fit.YScaleFactor * Fit.YScaleFactor, "#.######E-0")  'This if Chi Squared  
        End If

        ' IsWeighted equal to -1, the value of True, selects the chi-squared label; any other
        ' value gives the plain sum of squared errors.
        If Fit.IsWeighted = -1 Then
            lblParmName(Fit.NParms).Text = "Chi Squared"
        Else
            lblParmName(Fit.NParms).Text = "Sum (Errors)^2"
        End If

        'take care of tab order
        cmdFit.TabIndex = 0
        cmdNextIter.TabIndex = 1
        cmdCancelFit.TabIndex = 2
        'take care of page 2 button (visible or not)
        If mblnFitMonPage2 Then
            cmdFitMonPage2.Visible = True
            cmdFitMonPage2.Enabled = True
        End If
        tabFitMon.SelectedIndex = FitMonPageNumber
        cmdFit.Enabled = True
        cmdNextIter.Enabled = True
        cmdSimulate.Enabled = True
    End Sub
    '--------------------------------------------------------------------------------------
    'purpose: decode what we have in the GUI grid and set the fit control accordingly
    'results: true if success, false otherwise
    '          
    '--------------------------------------------------------------------------------------
    Public Function SetFitControl() As Boolean
        ' With On Error Resume Next, a failing statement such as an out-of-range index is skipped
        ' and execution continues with the next one instead of raising.
        On Error Resume Next
        Dim I As Integer 'The index in the GUI grid
        Dim Row As Integer 'The index in  the Fit Array
        Dim I2 As Integer
        Dim FitArray(Fit.MaxParms - 1) As Integer 'Names of parameters

        I2 = 0
        For I = 0 To Fit.MaxParms - 1
            If Fit.ParmsFitted(I) <> NLLSQClass.ParmStatusEnum.NotFittable Then
                FitArray(I2) = I
                I2 = I2 + 1
            End If
        Next I

        ' NParms is rebuilt from zero. A checked row gets the next fitted position, recorded both
        ' ways: ParmsFitted(Row) holds the position and ParmsMap(position) holds Row. An
        ' indeterminate box leaves its parameter unchanged. E.g. parameters 0-4, with 1 not
        ' fittable and rows checked, unchecked, checked, checked, give ParmsMap 0, 3, 4, NParms 3,
        ' and parameter 2 NotFitted.
        Fit.NParms = 0
        For I = 0 To I2 - 1
            Row = FitArray(I)
            Select Case Me.chkFitParm(I).CheckState
                Case System.Windows.Forms.CheckState.Checked
                    ' The parameter is to be fitted
                    Fit.ParmsFitted(Row) = Fit.NParms
                    Fit.ParmsMap(Fit.NParms) = Row
                    Fit.NParms += 1S
                Case System.Windows.Forms.CheckState.Unchecked
                    ' The parameter is to be held
                    Fit.ParmsFitted(Row) = NLLSQClass.ParmStatusEnum.NotFitted
                    Fit.ParmsMap(Row) = NLLSQClass.ParmStatusEnum.NotFitted
            End Select
        Next I

        ' When nothing is checked, the user is warned and False tells the caller not to go on.
        If Fit.NParms = 0 Then
            Beep()
            MsgBox("There is nothing to do!  You must fit at least one parameter", vbExclamation, TheProgram)
            Return False
        End If
        ' These arrays are re-created empty, with bounds taken from Row, the parameter index of
        ' the last grid row examined.
        ReDim Fit.PPt(Row, Row)
        ReDim Fit.PY(Row)
        ReDim Fit.EP(Row)
        Return True
    End Function


    ''' <summary>
    ''' Returns True as soon as any of the MaxParms fit check boxes is checked, and False when none
    ''' is. It only reads the controls and changes nothing in Fit.
    ''' </summary>
    Private Function SomeParametersAreFitted() As Boolean
        Dim I As Integer
        Dim FoundOne As Boolean

        For I = 0 To Fit.MaxParms - 1
            If Me.chkFitParm(I).CheckState = System.Windows.Forms.CheckState.Checked Then
                FoundOne = True
                Exit For
            End If
        Next I
        If FoundOne = True Then Return True
        Return False
    End Function

End Class
