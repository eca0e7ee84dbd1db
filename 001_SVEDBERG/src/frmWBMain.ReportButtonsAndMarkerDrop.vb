Option Strict Off
Option Explicit On

Imports System.ComponentModel

Imports Gigasoft.ProEssentials.Enums

Imports SVEDBERG.Reports_Templates
Imports System.Configuration
Imports Gigasoft.ProEssentials.EventArg
Imports System.Drawing
Imports System.Drawing.Printing
Imports MyControls
Imports System.Windows.Forms
Imports Gigasoft.ProEssentials
Partial Friend Class frmWBMain
    Inherits System.Windows.Forms.Form

    '------------------------------------------------------------------------------------
    ' This set of globals (declarations) determine
    ' whether to allow interactive changes to the
    ' menisci and boundary positions by dragging or
    ' clicking on the graphs. They're needed because
    ' while EvalInteract is resizing the graph to
    ' form the overlay plot, nothing should interfere!
    '------------------------------------------------------------------------------------

    '------------------------------------------------------------------------------------
    ' No-recursion flag in case Jitter correction setting causes jitter range to be set

    '------------------------------------------------------------------------------------
    ' Do this after receipt of the GraphY_Completed event
    ' (used to auto-jitter correct after repositioning the
    ' points for the scan(s) to correct for jitter is being
    ' repositioned (auto-repositioned interactively)

    '------------------------------------------------------------------------------------
    ' Set this variable to indicate that the archived or active fit has been changed
    ' and that the session has diverged from the file...

    '--------------------------------------------------
    ' A WBFit object that defines the current session...
    Private Sub cmdPrintReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrintReport.Click
        Dim intReportWidth As Integer

        PrintDialog1.Document = docPrintDoc
        ' The dialog and the document share one PrinterSettings object, so choices made in the
        ' dialog land in docPrintDoc's settings.
        PrintDialog1.PrinterSettings = docPrintDoc.PrinterSettings

        PrintDialog1.AllowSelection = False
        PrintDialog1.PrinterSettings.PrintRange = PrintRange.AllPages
        Dim Ans As System.Windows.Forms.DialogResult = PrintDialog1.ShowDialog()

        If Ans = System.Windows.Forms.DialogResult.OK Then
            ' The chosen printer name is kept in gstrReportPrinter.
            gstrReportPrinter = PrintDialog1.PrinterSettings.PrinterName
            UseWaitCursor = True
            lblUserPrompt.Text = "Generating report..."
            rtbReport.Clear()
            Fit.PrintReport(True, True, rtbReport)

            docPrintDoc.PrinterSettings = PrintDialog1.PrinterSettings
            If chkGraphinReport.Checked Then
                rtbReport.AppendTextLine("")
                ' The width computed next is in hundredths of a millimetre. Paper 850 wide with
                ' 100 margins each side gives (850 - 200) × 25.4 = 16510, and the height is 0.7 of
                ' that.
                Fit.GraphY(1, False, False, 0, 0, 0, 0, 0, 0, 0, graFitOverlay) 'refresh the report graph
                'convert hundredths of an inch to hundredths of a millimetre
                intReportWidth = 25.4 * (docPrintDoc.PrinterSettings.DefaultPageSettings.PaperSize.Width - _
                         docPrintDoc.PrinterSettings.DefaultPageSettings.Margins.Left - _
                         docPrintDoc.PrinterSettings.DefaultPageSettings.Margins.Right)
                'ensure a reasonable screen aspect ratio
                rtbReport.AppendGraph(intReportWidth, 0.7 * intReportWidth, graFitOverlay)
            End If
            ' Covers the whole report from its first character before printing starts.
            mCharFrom = 0
            mCharTo = rtbReport.TextLength
            lblUserPrompt.Text = ""
            UseWaitCursor = False
            docPrintDoc.Print()
        End If

    End Sub
    Private Sub cmdSendReportToClipboard_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSendReportToClipboard.Click
        Dim intReportWidth As Integer
        Dim Ans As System.Windows.Forms.DialogResult
        Dim intTries As Integer
        UseWaitCursor = True
        lblUserPrompt.Text = "Generating report..."
        rtbReport.Clear()
        Fit.PrintReport(True, True, rtbReport)
        If chkGraphinReport.Checked Then
            rtbReport.AppendTextLine("")
            Fit.GraphY(1, False, False, 0, 0, 0, 0, 0, 0, 0, graFitOverlay) 'refresh the report graph
            ' Even for the clipboard, the graph size is derived from the printer's paper width and
            ' margins, so a valid printer is required.
            If Not docPrintDoc.PrinterSettings.IsValid Then
                If MsgBox("In order to include a graph with the report a valid printer must be available (for image scaling purposes). If you are not currently connected to a physical printer this could be a virtual printer such as a PDF printer. To select a new, valid printer push 'OK', or push 'Cancel' to abort the report", vbExclamation + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton1, TheProgram) = MsgBoxResult.Cancel Then
                    UseWaitCursor = False
                    Exit Sub
                End If
                Dim dlgPrint As New System.Windows.Forms.PrintDialog
                Dim ps As New System.Drawing.Printing.PrinterSettings
                dlgPrint.PrinterSettings = ps
                dlgPrint.ShowNetwork = True
                dlgPrint.AllowPrintToFile = False
                dlgPrint.AllowSelection = False
                dlgPrint.AllowSomePages = False
                ' A cancelled dialog leaves the loop with the current printer. An exception
                ' re-shows the dialog, and the fifth failure aborts the report.
                Do
                    Try 'because it's possible to bomb out here
                        ' if the printer is not really valid
                        Ans = dlgPrint.ShowDialog()
                        If Ans = vbOK Then
                            ' Only the printer name is carried over; the dialog's other settings
                            ' are not copied to docPrintDoc.
                            docPrintDoc.PrinterSettings.PrinterName = dlgPrint.PrinterSettings.PrinterName
                            gstrReportPrinter = dlgPrint.PrinterSettings.PrinterName
                        End If
                    Catch
                        MsgBox("You must select a printer that is currently valid", MsgBoxStyle.Information, TheProgram)
                        intTries += 1
                        If intTries > 4 Then
                            MsgBox("Aborting report after 5 failed attempts...", MsgBoxStyle.Exclamation, TheProgram)
                            UseWaitCursor = False
                            Exit Sub
                        End If
                        'Try Again...
                        Continue Do
                    End Try
                    Exit Do
                Loop
            End If
            ' The width below is computed as in printing, but the graph height is 0.65 of it.
            PrintDialog1.Dispose()

            'convert hundredths of an inch to hundredths of a millimetre
            intReportWidth = 25.4 * (docPrintDoc.PrinterSettings.DefaultPageSettings.PaperSize.Width - _
                     docPrintDoc.PrinterSettings.DefaultPageSettings.Margins.Left - _
                     docPrintDoc.PrinterSettings.DefaultPageSettings.Margins.Right)
            'ensure a reasonable screen aspect ratio
            rtbReport.AppendGraph(intReportWidth, 0.65 * intReportWidth, graFitOverlay)
        End If
        'this was being done anyway
        PrintDialog1.Dispose()
        Try
            Dim dato As New System.Windows.Forms.DataObject
            'Store the text and images in a data object and paste them into the Clipboard.
            dato.SetData(DataFormats.Rtf, rtbReport.Rtf)
            ' Placed without the copy flag, so the report stays on the Clipboard only while this
            ' program runs.
            Clipboard.SetDataObject(dato)
        Catch o As Exception
            ' Inside the Catch, Err.Description carries the caught exception's message.
            MsgBox("Error - '" & Err.Description & "' during report copy to Clipboard.", MsgBoxStyle.Exclamation, TheProgram)
        End Try
        lblUserPrompt.Text = ""
        UseWaitCursor = False
    End Sub
    ''' <summary>
    ''' The test above, ANDed with the VB Boolean (-1 or 0), passes only for a left-button release
    ''' while a marker is dragged. A negative gintMarkerDragged means the horizontal buildup line. A
    ''' positive value k means vertical annotation line k-1: 1 fit cutoff, 2 meniscus clearance, 3
    ''' meniscus, 4 cell base, and 5 and 6 the two jitter-range lines.
    ''' </summary>
    Private Sub graSetMeniscus_MouseUp(sender As Object, e As MouseEventArgs) Handles graSetMeniscus.MouseUp

        'Allows modification of menisci, cutoff points, etc. by dragging the markers on the lines

        Dim x, y As Integer
        Dim dblX, dblY As Double
        Dim intKeys As Keys

        'declare integers you pass to ConvPixelToGraph as integers, not as long, a change from earlier versions.
        'Here, we need to know if CTRL, SHIFT or ALT button is down to process correctly...
        Dim dblNewMeniscus As Double
        ' Holds the pre-drag clearance in case 2 and the pre-drag meniscus radius in case 3. The
        ' new value minus this one is how far the jitter match range is shifted.
        Dim dblOldMeniscusWidth As Single
        Dim dblRange As Single
        Dim blnShift As Boolean

        'NOTE!
        'While the computations in this routine could be more economically done by simply recomputing
        'radial boundaries within the Graph_y event,
        'this poses the issue that we don't know just why that event is occurring...
        'Thus, we can consider "tells" here as to why...

        If (gintMarkerDragged And e.Button = MouseButtons.Left) <> 0 Then
            'Try to prevent the line/circle from reseting to the position it
            'had before drag began...

            '-------------------------------------------------------------------------------------------
            'hide the circle that's following the mouse while dragging the line
            If gintMarkerDragged < 0 Then
                pbCutoff.Visible = False
            Else ' >0 
                pbMeniscusMarker(0).Visible = False
            End If

            '-------------------------------------------------------------------------------------------
            'restore the cursor and "grab" the X and Y values...
            graSetMeniscus.Cursor = System.Windows.Forms.Cursors.Default
            ' The drop point comes from the chart's last recorded mouse move, not from the MouseUp
            ' arguments.
            With graSetMeniscus.PeUserInterface.Cursor.LastMouseMove
                x = .X
                y = .Y
            End With


            'Rem temporary code while this stuff is tested/clarified
            graSetMeniscus.PeFunction.ConvPixelToGraph(intKeys, x, y, dblX, dblY, False, False, False)
            ' “Consider using graphing library API" addressed by calling the kept old version of this now-deprecated 
            'routine, that allows coercion of values back within overall boundaries set by the Grid Configure menu item

            'Not yet, though!  There's a YMin and YMax property for each grid/zoom, and reconciliation with graSetMeniscus's Zoom grid
            'is still needed...
            '------------------------------------------------------------------------------------------
            'Limit new position to visible limits of parent graph:
            If graSetMeniscus.PeGrid.Zoom.Mode Then
                ' Modfix  11-13-01
                If dblX > graSetMeniscus.PeGrid.Zoom.MaxX Then dblX = graSetMeniscus.PeGrid.Zoom.MaxX - 7.0E-03
                ' A drop past a limit lands 0.007 cm inside it. Only X is coerced; Y for the
                ' buildup line passes through unchanged.
                If dblX < graSetMeniscus.PeGrid.Zoom.MinX Then dblX = graSetMeniscus.PeGrid.Zoom.MinX + 7.0E-03
            Else    'Non-zoomed grid...
                ' Unzoomed, the manual grid X limits bound the drop instead of the zoom window.
                If dblX > graSetMeniscus.PeGrid.Configure.ManualMaxX Then dblX = graSetMeniscus.PeGrid.Configure.ManualMaxX - 7.0E-03
                If dblX < graSetMeniscus.PeGrid.Configure.ManualMinX Then dblX = graSetMeniscus.PeGrid.Configure.ManualMinX + 7.0E-03
            End If
            '------------------------------------------------------------------------------------------
            'move the moved to its new place
            'The coercion above, limiting dblX to sort-of valid values, still gives ambiguous results
            'when called from graSetMeniscus, even in its zoomed state.
            If gintMarkerDragged < 0 Then 'cutoff; has specified units...
                graSetMeniscus.PeAnnotation.Line.YAxis(0) = dblY
                Me.txtMaxBuildup.Value = CSng(dblY)
                Fit.Data.BuildupLimit = txtMaxBuildup.Value
                Fit.Data.BuildupSet = True
                AddtoLog("Maximum buildup at base set to " & txtMaxBuildup.Text & " " & lblSig.Text & ".")
                lblUserPrompt.Text = ""
                'raise IsDirty flag for session, cutoff...
            Else ' positive values use radial units, cm
                ' Marker k owns XAxis(k-1), so the line is left where it was dropped before the
                ' per-marker work below adjusts it.
                graSetMeniscus.PeAnnotation.Line.XAxis(gintMarkerDragged - 1) = dblX
                Select Case gintMarkerDragged
                    Case 1 'cutoff
                        ' Rounded through the text box, so the stored radius equals the
                        ' three-decimal value shown: 7.12345 is kept as 7.123.
                        Me.txtBaseCutoff.Text = Format(dblX, "0.000")
                        Me.Fit.FitRMax = Val(txtBaseCutoff.Text)
                        AddtoLog("Maximum radius being fitted set to " & txtBaseCutoff.Text & " cm.")
                        Me.Fit.Data.RMaxFromS = False
                        ' The first drag of either fit edge retypes the first two vertical lines
                        ' and latches OneRange, so this runs only once per session.
                        If Not Me.Fit.Data.OneRange Then
                            graSetMeniscus.PeAnnotation.Line.XAxisType(0) = CType(0, LineAnnotationType)
                            graSetMeniscus.PeAnnotation.Line.XAxisType(1) = CType(9, LineAnnotationType)
                            Me.Fit.Data.OneRange = True
                        End If
                        lblUserPrompt.Text = ""
                    Case 2 'meniscus width
                        ' start with computing the new width here, which
                        'depends on whether it's already been set or not
                        dblOldMeniscusWidth = Me.Fit.Data.Scans.MeniscusWidth
                        ' Clearance is the drop radius minus the meniscus: meniscus 6.000 dropped
                        ' at 6.035 gives 0.035. A drop left of the meniscus gives a negative
                        ' value, and nothing here rejects it.
                        Me.txtMeniscusClearance.Text = Format(dblX - Me.Fit.Data.Scans.Meniscus, "0.000")
                        Me.Fit.Data.Scans.MeniscusWidth = Val(Me.txtMeniscusClearance.Text)
                        Me.Fit.Data.RMinFromS = False
                        AddtoLog("Meniscus clearance set to " & txtMeniscusClearance.Text & " cm.")
                        If Not Me.Fit.Data.OneRange Then
                            graSetMeniscus.PeAnnotation.Line.XAxisType(0) = CType(0, LineAnnotationType)
                            graSetMeniscus.PeAnnotation.Line.XAxisType(1) = CType(9, LineAnnotationType)
                            Me.Fit.Data.OneRange = True
                        End If
                        'ensure that the scan(s) have been jitter corrected
                        'just to keep things simple, just insure that it's positive
                        'in the case of FringeShift, keep this up to date with the
                        ' meniscus width as the user moves the line...
                        If chkFringeAuto.Checked And (Me.Fit.Data.Scans.FringeShiftMethod = ScanClass.FringeShiftMethods.InsideMeniscus) Then
                            Call CheckFringeShift()
                            blnShift = True 'to rationalize the graph...
                        End If
                        'Attempt to fix a creep in the baseline:
                        '  Keep the low point a constant width from the meniscus
                        If (Me.Fit.Data.Scans.DoMatch <> 0) Then
                            'Can we just change the match range when we are in matching and have
                            'moved the meniscus? Should this be done if modifying an already set
                            'meniscus rather than a new meniscus?  Not sure...
                            'It should only matter if dropping the meniscus makes the meniscus to low range < MinX.  Perhaps there
                            'a MinX value should be set?
                            If Me.Fit.Data.Scans.MeniscusWidth > dblOldMeniscusWidth Then
                                If chkJitterAuto.CheckState Then
                                    If Me.Fit.Data.Scans.MatchMethod = ScanClass.MatchMethods.matcMeniscus Then
                                        Me.Fit.Data.Scans.MatchLeft = Me.Fit.Data.Scans.MatchLeft + Me.Fit.Data.Scans.MeniscusWidth - dblOldMeniscusWidth
                                        Me.Fit.Data.Scans.MatchRight = Me.Fit.Data.Scans.MatchRight + Me.Fit.Data.Scans.MeniscusWidth - dblOldMeniscusWidth
                                        Call MatchY()
                                        blnShift = True
                                    Else
                                        'only put in the minimum if the meniscus range gets shifted.
                                    End If '.Checked
                                End If 'Auto
                            Else
                                'Auto will redo the limits when selected, so...
                                If (chkJitterAuto.CheckState And (Me.Fit.Data.Scans.MatchMethod = ScanClass.MatchMethods.matcMeniscus)) Then
                                    'move them parallely
                                    Me.Fit.Data.Scans.MatchLeft = Me.Fit.Data.Scans.MatchLeft + Me.Fit.Data.Scans.MeniscusWidth - dblOldMeniscusWidth
                                    Me.Fit.Data.Scans.MatchRight = Me.Fit.Data.Scans.MatchRight + Me.Fit.Data.Scans.MeniscusWidth - dblOldMeniscusWidth
                                    Call MatchY()
                                    blnShift = True
                                End If
                            End If 'matching
                        End If  'if doing any matching at all
                        lblUserPrompt.Text = ""
                    Case 3
                        'meniscus
                        dblOldMeniscusWidth = Me.Fit.Data.Scans.Meniscus 'borrow this variable for this
                        'what about bottom and top fillet radii???
                        ''
                        If Not gscnCurrentScans.Interference And Not gscnCurrentScans.Fluorescence Then
                            If MsgBox("Do you want me to set the meniscus at the radius of the top of the spike, averaged over all the scans?", _
                            MsgBoxStyle.YesNo Or MsgBoxStyle.Information, _
                            "Meniscus Wizard") = MsgBoxResult.Yes Then
                                ' The drop radius seeds AverageMeniscus, and its result replaces
                                ' dblX so the formatting below stores the averaged radius.
                                Me.Fit.Data.Scans.Meniscus = CSng(dblX)
                                Call AverageMeniscus()
                                dblX = Me.Fit.Data.Scans.Meniscus
                                graSetMeniscus.PeAnnotation.Line.XAxis(gintMarkerDragged - 1) = dblX
                                AddtoLog("Meniscus position set as " & Format(dblX, "0.0000") & " cm, as suggested by the Meniscus Wizard.")
                            End If
                        Else
                            If Me.Fit.Data.Scans.MeniscusSet Then
                                AddtoLog("Meniscus position changed to " & Format(dblX, "0.0000") & " cm.")
                            Else
                                AddtoLog("Meniscus position set as " & Format(dblX, "0.0000") & " cm.")
                            End If
                        End If
                        Me.txtMeniscus.Text = Format(dblX, "0.0000")
                        Me.Fit.Data.Scans.Meniscus = Val(Me.txtMeniscus.Text)
                        ' Next, the clearance line is re-placed at meniscus plus width, so the
                        ' clearance stays constant as the meniscus moves. A meniscus of 6.020 with
                        ' width 0.030 puts it at 6.050.
                        AddtoLog("Meniscus position set to " & txtMeniscus.Text & " cm.")
                        'Set the meniscus and filled channel lines otherwise
                        'they'll get forgotten after a quick shift of the points for the '
                        'moved scan(s)
                        graSetMeniscus.PeAnnotation.Line.XAxis(1) = Me.Fit.Data.Scans.Meniscus + _
                        Me.Fit.Data.Scans.MeniscusWidth
                        '
                        If Not Me.Fit.Data.Scans.MeniscusSet Then
                            'ensures match range is within the data range after shift...
                            Call CheckYMatchStatus()
                            ' CheckYMatchStatus runs while MeniscusSet is still False. The buildup
                            ' group is enabled only once a meniscus exists.
                            Me.Fit.Data.Scans.MeniscusSet = True
                            Me.grpMaxBuildup.Enabled = True
                            Call CheckSequenceStatus()
                        Else
                            'ensure that the scan(s) have been jitter corrected
                            'just to keep things simple, just insure that it's positive
                            'in the case of FringeShift, keep this up to date with the
                            ' meniscus width as the user moves the line...
                            If chkFringeAuto.Checked And (Me.Fit.Data.Scans.FringeShiftMethod = ScanClass.FringeShiftMethods.InsideMeniscus) Then
                                Call CheckFringeShift()
                                blnShift = True 'to rationalize the graph...
                            End If
                            'Move the matching range if meniscus choice is moved past it
                            'Wonder if this should be boosted outside of "Range set", if one range
                            'You could even put these out of XMin - XMax range, leaving a pbClip
                            '
                            If Me.Fit.Data.Scans.DoMatch And Me.Fit.Data.Scans.MatchLeft <> 0 Then
                                'distance don't pass bound...
                                'two cases, from lower or from higher
                                If Me.Fit.Data.Scans.Meniscus > dblOldMeniscusWidth Then
                                    ' Shifts the match range by the meniscus move, only with auto
                                    ' jitter on and meniscus-relative matching. For example, 6.00
                                    ' to 6.02 takes 6.10 to 6.15 over to 6.12 to 6.17.
                                    If chkJitterAuto.CheckState = System.Windows.Forms.CheckState.Checked Then
                                        If Me.Fit.Data.Scans.MatchMethod = ScanClass.MatchMethods.matcMeniscus Then
                                            Me.Fit.Data.Scans.MatchLeft = Me.Fit.Data.Scans.MatchLeft + Me.Fit.Data.Scans.Meniscus - dblOldMeniscusWidth
                                            Me.Fit.Data.Scans.MatchRight = Me.Fit.Data.Scans.MatchRight + Me.Fit.Data.Scans.Meniscus - dblOldMeniscusWidth
                                            Call MatchY()
                                            blnShift = True
                                        End If '.Checked
                                    End If 'Auto
                                Else

                                    If chkJitterAuto.CheckState = System.Windows.Forms.CheckState.Checked And _
                                    Me.Fit.Data.Scans.MatchMethod = ScanClass.MatchMethods.matcMeniscus Then
                                        Me.Fit.Data.Scans.MatchLeft = Me.Fit.Data.Scans.MatchLeft + Me.Fit.Data.Scans.Meniscus - dblOldMeniscusWidth
                                        Me.Fit.Data.Scans.MatchRight = Me.Fit.Data.Scans.MatchRight + Me.Fit.Data.Scans.Meniscus - dblOldMeniscusWidth
                                        Call MatchY()
                                        blnShift = True
                                    End If
                                End If 'width > old
                            End If  'if doing any matching at all
                        End If  'while interactively setting the meniscus
                        lblUserPrompt.Text = ""
                    Case 4 ' Cell Base
                        Me.txtCellBase.Text = Format(dblX, "0.000")
                        Me.Fit.Data.Scans.CellBase = Val(Me.txtCellBase.Text)
                        AddtoLog("Cell base position set to " & txtCellBase.Text & " cm.")
                        lblUserPrompt.Text = ""
                    Case 5, 6 'jitter range
                        dblRange = Fit.Data.Scans.MatchRight - Fit.Data.Scans.MatchLeft
                        'to adjust the range, grab the line by the CTRL key
                        'value is ModifierKeys
                        If sender.ModifierKeys = Keys.None Then    'moving left edge or right edge --adjust both
                            ' With no modifier key the whole range moves and keeps its width.
                            ' Marker 5 is XAxis(4), the MatchLeft line, so for a 6.10 to 6.15
                            ' range dropped at 6.20 the other line goes to 6.25. That holds unless
                            ' it would pass the last despiked radius of scan 0.
                            If gintMarkerDragged = 5 Then  'Right edge drawn too large...
                                dblNewMeniscus = dblX + dblRange
                                'move range down
                                'could use dblNewMeniscus properly handled for assignment
                                If dblNewMeniscus > Fit.Data.Scans.DespikedX(Fit.Data.Scans.DespikedPoints(0) - 1, 0) Then
                                    'move it down to left edge
                                    graSetMeniscus.PeAnnotation.Line.XAxis(5) = Fit.Data.Scans.DespikedX(Fit.Data.Scans.DespikedPoints(0) - 1, 0)
                                    ' The far line is pinned to the last despiked radius of scan
                                    ' 0, and the dropped line sits the range width below it.
                                    graSetMeniscus.PeAnnotation.Line.XAxis(4) = graSetMeniscus.PeAnnotation.Line.XAxis(5) - dblRange
                                Else
                                    graSetMeniscus.PeAnnotation.Line.XAxis(5) = dblX + dblRange
                                End If
                            Else  'gintMarkerDragged = 6 , left edge drawn too large
                                ' Marker 6 is XAxis(5), the MatchRight line. The other line trails
                                ' it by the range width unless that would fall below the first
                                ' despiked radius of scan 0.
                                dblNewMeniscus = dblX - dblRange
                                'move range up 
                                If dblNewMeniscus < Fit.Data.Scans.DespikedX(0, 0) Then
                                    'move range up to meniscus edge...
                                    graSetMeniscus.PeAnnotation.Line.XAxis(4) = Fit.Data.Scans.DespikedX(0, 0)
                                    graSetMeniscus.PeAnnotation.Line.XAxis(5) = graSetMeniscus.PeAnnotation.Line.XAxis(4) + dblRange
                                Else
                                    graSetMeniscus.PeAnnotation.Line.XAxis(4) = dblX - dblRange
                                End If
                            End If
                            ' The match range is read back from the two annotation lines, so
                            ' whatever the branches above placed there becomes MatchLeft and
                            ' MatchRight.
                            Fit.Data.Scans.MatchLeft = graSetMeniscus.PeAnnotation.Line.XAxis(4)
                            Fit.Data.Scans.MatchRight = graSetMeniscus.PeAnnotation.Line.XAxis(5)
                            AddtoLog("Jitter correction positions set to " & Format(Fit.Data.Scans.MatchLeft, "") & " and " & Format(Fit.Data.Scans.MatchRight, "") & " cm.")
                        Else 'adjust one edge of the range...
                            ' With a modifier key only the dragged edge moves. Dropping marker 5
                            ' past the right edge swaps the ends: for 6.10 to 6.15 dropped at
                            ' 6.20, the range becomes 6.15 to 6.20.
                            If gintMarkerDragged = 5 Then ' Right edge
                                If dblX > Fit.Data.Scans.MatchRight Then ' left edge goes lower, gets new value
                                    Fit.Data.Scans.MatchLeft = Fit.Data.Scans.MatchRight
                                    Fit.Data.Scans.MatchRight = CSng(dblX) 'Adjust this up to new matchmax
                                    graSetMeniscus.PeAnnotation.Line.XAxis(5) = Fit.Data.Scans.MatchRight
                                    AddtoLog("Jitter correction positions set to " & Format(Fit.Data.Scans.MatchLeft, "") & " and " & Format(Fit.Data.Scans.MatchRight, "") & " cm.")
                                ElseIf dblX = Fit.Data.Scans.MatchRight Then
                                    ' A drop exactly on the other edge is set 0.007 cm off it, so
                                    ' the range never has zero width.
                                    Fit.Data.Scans.MatchLeft = CSng(dblX - 0.007)
                                    AddtoLog("Left jitter correction position set to " & Format(Fit.Data.Scans.MatchLeft, "") & " cm.")
                                Else
                                    Fit.Data.Scans.MatchLeft = CSng(dblX)
                                    AddtoLog("Left jitter correction position set to " & Format(Fit.Data.Scans.MatchLeft, "") & " cm.")
                                End If
                                graSetMeniscus.PeAnnotation.Line.XAxis(4) = Fit.Data.Scans.MatchLeft
                            Else 'gintMarkerDragged = 6, left edge
                                ' Marker 6 mirrors marker 5: dropped below the left edge, the old
                                ' left becomes the right end and the drop becomes the new left.
                                If dblX < Fit.Data.Scans.MatchLeft Then
                                    Fit.Data.Scans.MatchRight = Fit.Data.Scans.MatchLeft
                                    Fit.Data.Scans.MatchLeft = CSng(dblX)
                                    AddtoLog("Jitter correction positions set to " & Format(Fit.Data.Scans.MatchLeft, "") & " and " & Format(Fit.Data.Scans.MatchRight, "") & " cm.")
                                ElseIf dblX = Fit.Data.Scans.MatchLeft Then
                                    Fit.Data.Scans.MatchRight = CSng(dblX + 0.007)
                                    AddtoLog("Right jitter correction position set to " & Format(Fit.Data.Scans.MatchRight, "") & " cm.")
                                Else
                                    Fit.Data.Scans.MatchRight = CSng(dblX)
                                    AddtoLog("Right jitter correction position set to " & Format(Fit.Data.Scans.MatchRight, "") & " cm.")
                                End If
                            End If
                            'some things were occuring in the above, restore the correct values
                            graSetMeniscus.PeAnnotation.Line.XAxis(4) = Fit.Data.Scans.MatchLeft
                            graSetMeniscus.PeAnnotation.Line.XAxis(5) = Fit.Data.Scans.MatchRight
                        End If
                        pbMeniscusMarker(1).Visible = False
                        lblUserPrompt.Text = ""
                        'set jitter correction to manual and redraw...
                        mblnSettingButtons = True
                        chkJitterAuto.Checked = False
                        chkJitterManual.Checked = True
                        mblnSettingButtons = False
                        ' DoMatch is set before MatchY runs. The method becomes manual after it,
                        ' so a later auto pass does not redo the limits the user dragged.
                        Me.Fit.Data.Scans.DoMatch = -1
                        Call MatchY()
                        Me.Fit.Data.Scans.MatchMethod = ScanClass.MatchMethods.matcManual
                        blnShift = True
                        mbSettingJitterRange = False
                End Select
                ' Runs any auto jitter deferred until the drag finished.
                If mblnAutoJitterPending Then Call DoPendingAutoJitter()
            End If  'in case stupid enabled event occurs after moving the mouse...

            '----------------------------------------------------------------------------
            'IF THE BASE LINE CHANGED REQEUST A FIT DATA REDO
            Fit.InvalidateFitData()
            '----------------------------------------------------------------------------
            gintMarkerDragged = 0
            'failing to properly redraw won't give a loose end - be sure we redo it all...
            If blnShift Then
                ' MatchY or the fringe shift may have moved data points, so everything is
                ' replotted. Otherwise only the annotation lines changed and a refresh is enough.
                GraphAllRawData(chkShifted.Checked, True, graSetMeniscus)
            Else
                graSetMeniscus.Refresh()

            End If
            CheckSequenceStatus()
            ' mblnGraphInteractionIsPending is cleared last, after dirty marking, which releases
            ' the Validating block.
            IsDirty = True
            'Then say it's OK to stop ignoring events...
            mblnGraphInteractionIsPending = False
        End If
    End Sub

    Private Sub graSetMeniscus_Validating1(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles graSetMeniscus.Validating
        'Handles "Cancel" and other event-eating cases...
        If mblnGraphInteractionIsPending Then
            ' Cancelling Validation keeps focus on the graph until the drop has been fully
            ' processed.
            e.Cancel = True
        End If
    End Sub

    Private Sub graSetMeniscus_PeZoomIn(ByVal sender As Object, ByVal e As System.EventArgs) Handles graSetMeniscus.PeZoomIn
        Graphing.AutoscaleZoomedAxes(graSetMeniscus)
        lblUserPrompt.Text = "Hit Z to unzoom"
    End Sub

    Private Sub graSetMeniscus_PeZoomOut(ByVal sender As Object, ByVal e As System.EventArgs) Handles graSetMeniscus.PeZoomOut
        ' Unchecked with mblnSettingButtons raised, so the change reads as programmatic rather
        ' than a user click.
        If Me.chkZoomMeniscus.Checked Then
            mblnSettingButtons = True
            Me.chkZoomMeniscus.Checked = False
            mblnSettingButtons = False
        End If
        Call RestoreAfterZoom(graSetMeniscus)
        lblUserPrompt.Text = ""
    End Sub

    Private Sub graVarious_PeTableAnnotation(sender As Object, e As TableAnnotationEventArgs) Handles graVarious.PeTableAnnotation
        'Get a value for Z-scale of bitmap residuals...
        Dim strNewBitmapScale As String
AskScale:
        ' An empty answer, from Cancel or a blank OK, changes nothing. Zero asks for the default
        ' scale, and the current maximum Z is offered rounded to 5 places.
        strNewBitmapScale = InputBox("Input a new full scale value (residual magnitude producing " & _
                            "maximum color/shading range), or zero to use the default scale.", _
                            "Residual bitmap scaling", Math.Round(graVarious.PeGrid.Configure.ManualMaxZ, 5))
        If strNewBitmapScale = "" Then
            'Do nothing, user canceled...
        ElseIf IsNumeric(strNewBitmapScale) Then
            Me.Fit.BitMapResidualScale = Val(strNewBitmapScale)
            GraphFromList(cmbGraphList.SelectedIndex)
        Else
            Beep()
            MsgBox("Input was not a valid number", MsgBoxStyle.Exclamation, "Bitmap scale")
            ' Re-asks until the input is numeric or empty.
            GoTo AskScale
        End If

    End Sub
    Private Sub graVarious_PeZoomIn(ByVal sender As Object, ByVal e As System.EventArgs) Handles graVarious.PeZoomIn
        AutoscaleZoomedAxes(graVarious)
        lblUserPrompt.Text = "Hit Z to unzoom"
    End Sub

    Private Sub graVarious_PeZoomOut(ByVal sender As Object, ByVal e As System.EventArgs) Handles graVarious.PeZoomOut
        RestoreAfterZoom(graVarious)
    End Sub
End Class
