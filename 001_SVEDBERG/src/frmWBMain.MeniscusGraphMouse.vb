' Lets the user drag the annotation lines on the meniscus graph, and handles zoom events on the
' fit overlay graph. MouseDown hit-tests the last mouse position against the chart's hot spots and
' records which line was grabbed in the shared gintMarkerDragged. Vertical lines are stored as
' their annotation index plus one (1 to 6) and the horizontal meniscus line as -1. MouseDown then
' places form-level picture boxes over the chart as drag proxies, and MouseMove moves them while
' keeping them inside limits set by the plot edges, the neighbouring markers and the scan data. A
' pending automatic jitter run is started on clicks that do not start a jitter-range drag.
Option Explicit On

Imports Gigasoft.ProEssentials
Imports Gigasoft.ProEssentials.Enums
Imports Gigasoft.ProEssentials.Structs

Partial Friend Class frmWBMain
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' The hot spot is tested at the chart's LastMouseMove position rather than at e.X/e.Y, so the
    ''' proxy marker starts where the chart itself located the grabbed line.
    ''' </summary>
    Private Sub graSetMeniscus_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles graSetMeniscus.MouseDown
    'clicked in the graph--maybe drag a marker line

        Dim strMsg As String
        Dim sngScreenX, sngScreenY As Integer
        Dim intSubset, lr, rr, tr, br As Integer
        Dim sngX, sngY As Double
        Dim hsdMarker As HotSpotData

        With graSetMeniscus.PeUserInterface.Cursor.LastMouseMove
            sngScreenX = .X : sngScreenY = .Y
            With graSetMeniscus.PeFunction
                If .GetHotSpot(sngScreenX, sngScreenY) Then
                    hsdMarker = .GetHotSpotData
                Else
                    ' A click that hits no hot spot still triggers any pending auto jitter, then
                    ' leaves gintMarkerDragged untouched.
                    If mblnAutoJitterPending Then DoPendingAutoJitter()
                    Exit Sub
                End If
            End With
        End With

        If hsdMarker.Type = HotSpotType.VertLineAnnotation And e.Button = Windows.Forms.MouseButtons.Left Then
            With hsdMarker
                ' Data1 is the annotation index, so indices 4 and 5 (drag codes 5 and 6) are the
                ' two jitter match markers. Grabbing either one turns auto jitter off, but only on
                ' the first grab, while mbSettingJitterRange is still False.
                If (.Data1 = 4 Or .Data1 = 5) And mbSettingJitterRange = False Then
                    'marker is jitter optimize range--then disable auto jitter 
                    mblnGraphInteractionIsPending = True
                    mbSettingJitterRange = True
                    ' mblnSettingButtons is raised only around the Checked change, which marks
                    ' that change as coming from code rather than from the user.
                    mblnSettingButtons = True
                    chkJitterAuto.Checked = False
                    mblnSettingButtons = False
                    If lblUserPrompt.Text = "" Then
                        lblUserPrompt.Text = "Drag gray bars to alignment position; with SHIFT key to move separately"
                    End If
                End If
                ' Maps annotation index to drag code; for example, Data1 = 2 gives 3 and Data1 = 5
                ' gives 6. Code 0 is left free, so MouseMove can treat zero as "nothing dragged".
                gintMarkerDragged = CShort(.Data1 + 1)
            End With
            graSetMeniscus.Cursor = Cursors.SizeWE

            ' Only codes 1 to 4 get a progress message; code 3 gets the plural "markers...".
            If gintMarkerDragged < 5 Then
                strMsg = "dragging position marker"
                If gintMarkerDragged = 3 Then
                    strMsg = strMsg & "s..."
                Else
                    strMsg = strMsg & "..."
                End If
                lblUserPrompt.Text = strMsg
            End If

            pbMeniscusMarker(0).BackColor = graSetMeniscus.PeAnnotation.Line.XAxisColor(hsdMarker.Data1)

            With graSetMeniscus
                ' With the trailing True, ConvPixelToGraph maps the graph values in sngX/sngY to
                ' pixels. The manual minimum corner gives the left and bottom edges (lr, br), and
                ' the maximum corner gives the right and top edges (rr, tr), because pixel Y grows
                ' downward.
                sngX = .PeGrid.Configure.ManualMinX : sngY = .PeGrid.Configure.ManualMinY
                .PeFunction.ConvPixelToGraph(intSubset, lr, br, sngX, sngY, , , True)
                sngX = .PeGrid.Configure.ManualMaxX : sngY = .PeGrid.Configure.ManualMaxY
                .PeFunction.ConvPixelToGraph(intSubset, rr, tr, sngX, sngY, , , True)
            End With
            ' Chart pixels are offset by the graph's Top/Left because the picture boxes are placed
            ' in the form's coordinates; the proxy spans the full plot height.
            pbMeniscusMarker(0).Top = tr + graSetMeniscus.Top
            pbMeniscusMarker(0).Height = br - tr
            pbMeniscusMarker(0).Left = sngScreenX + graSetMeniscus.Left
            pbMeniscusMarker(0).Visible = True
            pbMeniscusMarker(0).BringToFront()
            'Do match window markers
            If (gintMarkerDragged = 5 Or gintMarkerDragged = 6) And sender.ModifierKeys = Keys.None Then
                pbMeniscusMarker(1).Top = pbMeniscusMarker(0).Top
                pbMeniscusMarker(1).Height = pbMeniscusMarker(0).Height
                pbMeniscusMarker(1).BackColor = pbMeniscusMarker(0).BackColor
                If gintMarkerDragged = 5 Then
                    sngX = Fit.Data.Scans.MatchRight
                Else
                    sngX = Fit.Data.Scans.MatchLeft
                End If
                ' sngY still holds ManualMaxY here; only the X pixel (lr) is used for the partner.
                graSetMeniscus.PeFunction.ConvPixelToGraph(intSubset, lr, br, sngX, sngY, , , True)
                pbMeniscusMarker(1).Left = lr + graSetMeniscus.Left
                pbMeniscusMarker(1).Visible = True
                pbMeniscusMarker(1).BringToFront()
            End If
            ' Dragging code 3 is the one vertical drag that keeps a pending auto jitter waiting;
            ' every other vertical grab runs it now.
            If Not gintMarkerDragged = 3 And mblnAutoJitterPending Then DoPendingAutoJitter()

            Exit Sub

        ElseIf hsdMarker.Type = HotSpotType.HorzLineAnnotation And e.Button = Windows.Forms.MouseButtons.Left Then
            ' A negative drag code selects the meniscus branch in MouseMove, which tests
            ' gintMarkerDragged < 0.
            gintMarkerDragged = -1 'meniscus marker
            graSetMeniscus.Cursor = Cursors.SizeNS

            'Setting meniscus; one scan is dragged
            pbCutoff.BackColor = graSetMeniscus.PeAnnotation.Line.YAxisColor(0)

            With graSetMeniscus
                sngX = .PeGrid.Configure.ManualMinX : sngY = .PeGrid.Configure.ManualMinY
                .PeFunction.ConvPixelToGraph(intSubset, lr, br, sngX, sngY, , , True)
                sngX = .PeGrid.Configure.ManualMaxX : sngY = .PeGrid.Configure.ManualMaxY
                .PeFunction.ConvPixelToGraph(intSubset, rr, tr, sngX, sngY, , , True)
            End With
            ' The cutoff proxy spans the plot width from lr to rr and sits at the clicked pixel
            ' row.
            pbCutoff.Top = sngScreenY + graSetMeniscus.Top
            pbCutoff.Left = lr + graSetMeniscus.Left
            pbCutoff.Width = rr - lr
            pbCutoff.Visible = True
            pbCutoff.BringToFront()
            Exit Sub
        End If

        'Will only get here if you click on something other than a marker
        If mblnAutoJitterPending Then DoPendingAutoJitter()


	End Sub

    ''' <summary>
    ''' On zoom-in the zoomed axes are rescaled and the user is told how to undo it.
    ''' </summary>
    Private Sub graFitOverlay_PeZoomIn(sender As Object, e As EventArgs) Handles graFitOverlay.PeZoomIn
        AutoscaleZoomedAxes(graFitOverlay)
        lblUserPrompt.Text = "Hit Z to unzoom"
    End Sub

    ''' <summary>
    ''' Zoom-out hands the chart back to RestoreAfterZoom to undo the zoom-in scaling.
    ''' </summary>
    Private Sub graFitOverlay_PeZoomOut(sender As Object, e As EventArgs) Handles graFitOverlay.PeZoomOut
        RestoreAfterZoom(graFitOverlay)
    End Sub


	''' <summary>
	''' Runs only while a marker grabbed in MouseDown is held with the left button. It recomputes
	''' the allowed pixel range on every move, because the limits depend on other markers and on the
	''' zoom state.
	''' </summary>
	Private Sub graSetMeniscus_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles graSetMeniscus.MouseMove

		Dim strMsg As String
		Dim sngX, sngY As Double
		Dim sngScreenX, sngScreenY As Integer
		Dim intSubset, lr, rr, tr, br As Integer

		' Comparison binds tighter than And, so this is gintMarkerDragged And (Boolean). True
		' converts to -1, so for example -1 And -1 = -1 and 3 And -1 = 3, both nonzero. A code of
		' 0 or a non-left button yields 0 and skips the drag.
		If gintMarkerDragged And e.Button = Windows.Forms.MouseButtons.Left Then
            Dim intMaxX, intMinX, intMinY, intMaxY As Integer
            Dim sngDif, sngX2 As Single
            With graSetMeniscus.PeUserInterface.Cursor.LastMouseMove
                sngScreenX = .X : sngScreenY = .Y
            End With
			'Compute required coordinate
            graSetMeniscus.PeFunction.ConvPixelToGraph(intSubset, sngScreenX, sngScreenY, sngX, sngY)
            sngX2 = CSng(sngX)
            ' The prompt shows Y for the meniscus line (code -1) and X for position markers 1 to
            ' 4; match markers 5 and 6 get no readout.
            If gintMarkerDragged < 5 Then
                strMsg = "dragging position marker"
                If gintMarkerDragged = 3 Then strMsg = strMsg & "s"
                If gintMarkerDragged < 0 Then
                    lblUserPrompt.Text = strMsg & "; Y = " & Format(sngY, "#0.00")
                Else
                    lblUserPrompt.Text = strMsg & "; X = " & Format(sngX, "0.0000")
                End If
            End If
			'Compute entire range of graph values
            With graSetMeniscus
                ' When zoomed, the visible limits come from the zoom window instead of the manual
                ' axis range, so the proxies stay over the area actually drawn.
                If .PeGrid.Zoom.Mode Then
                    sngX = .PeGrid.Zoom.MinX : sngY = .PeGrid.Zoom.MinY
                Else
                    sngX = .PeGrid.Configure.ManualMinX : sngY = .PeGrid.Configure.ManualMinY
                End If

                .PeFunction.ConvPixelToGraph(intSubset, lr, br, sngX, sngY, , , True)
                If .PeGrid.Zoom.Mode Then
                    sngX = .PeGrid.Zoom.MaxX : sngY = .PeGrid.Zoom.MaxY
                Else
                    sngX = .PeGrid.Configure.ManualMaxX : sngY = .PeGrid.Configure.ManualMaxY
                End If
                .PeFunction.ConvPixelToGraph(intSubset, rr, tr, sngX, sngY, , , True)
            End With

			If gintMarkerDragged < 0 Then
				'Meniscus line to be watched
				pbCutoff.Left = lr + graSetMeniscus.Left
				pbCutoff.Width = rr - lr
                ' Clamping one pixel inside the plot keeps the line off the frame; each clamp
                ' beeps.
                intMaxY = br - 1
                intMinY = tr + 1
				sngScreenY = e.Y
                If sngScreenY > intMaxY Then
                    Beep()
                    sngScreenY = intMaxY
                End If
                If sngScreenY < intMinY Then
                    Beep()
                    sngScreenY = intMinY
                End If
                pbCutoff.Top = sngScreenY + graSetMeniscus.Top
				' The clamped pixel row is converted back to a graph Y for the meniscus value.
				graSetMeniscus.PeFunction.ConvPixelToGraph(intSubset, sngScreenX, sngScreenY, sngX, sngY)
			Else
				'Position marker line to be watched; set range of motion
				'Range of ROI
				pbMeniscusMarker(0).Top = tr + graSetMeniscus.Top
                pbMeniscusMarker(0).Height = br - tr
                ' Default limits are one pixel inside the plot; the cases below tighten them for
                ' specific markers.
                intMinX = lr + 1
                intMaxX = rr - 1
                ' Marker 1 cannot pass the line at annotation 1 on its left. On its right it is
                ' limited either by the last X of subset 0 (custom range) or by one pixel before
                ' annotation 3.
                If gintMarkerDragged = 1 Then
                    'start of scan marker
                    sngX = graSetMeniscus.PeAnnotation.Line.XAxis(1)
                    graSetMeniscus.PeFunction.ConvPixelToGraph(intSubset, lr, br, sngX, sngY, , , True)
                    intMinX = lr + 1 'min X pixel is 1 past the left end of scan
                    'max X is 1 before the "end of scan" marker, but if custom range is selected,
                    'make the end of scan marker (in position marker annotation) the right limit.
                    If mblnDoingCustomRange Then
                        sngX = graSetMeniscus.PeData.X(0, graSetMeniscus.PeData.Points - 1)
                        graSetMeniscus.PeFunction.ConvPixelToGraph(intSubset, rr, tr, sngX, sngY, , , True)
                        intMaxX = rr
                    Else
                        sngX = graSetMeniscus.PeAnnotation.Line.XAxis(3)
                        graSetMeniscus.PeFunction.ConvPixelToGraph(intSubset, rr, tr, sngX, sngY, , , True)
                        intMaxX = rr - 1
                    End If
                End If
                ' Marker 2 is confined between annotation 2 (plus one pixel) and annotation 0
                ' (minus one pixel).
                If gintMarkerDragged = 2 Then
                    'End of scan marker
                    sngX = graSetMeniscus.PeAnnotation.Line.XAxis(0)
                    graSetMeniscus.PeFunction.ConvPixelToGraph(intSubset, rr, tr, sngX, sngY, , , True)
                    intMaxX = rr - 1 'It's rightmost limit is one before the "start of scan" marker
                    sngX = graSetMeniscus.PeAnnotation.Line.XAxis(2)
                    graSetMeniscus.PeFunction.ConvPixelToGraph(intSubset, lr, br, sngX, sngY, , , True)
                    intMinX = lr + 1
                End If
                ' Marker 4 only gains a left limit at FitRMax; its right limit stays at the plot
                ' edge.
                If gintMarkerDragged = 4 Then
                    'Left end of jitter range
                    sngX = Fit.FitRMax
                    graSetMeniscus.PeFunction.ConvPixelToGraph(intSubset, lr, br, sngX, sngY, , , True)
                    intMinX = lr + 1
                End If
                ' For example, if the despiked X runs 6.0 to 7.2 with MatchLeft 6.5 and MatchRight
                ' 6.8 (width 0.3), the left match marker may go up to 6.9, so its partner never
                ' passes 7.2. With a modifier key it may only go up to MatchRight.
                If gintMarkerDragged = 5 Then
                    'Left end of jitter match range, right end of jitter move range
                    sngX = Fit.Data.Scans.DespikedX(0,0)
                    graSetMeniscus.PeFunction.ConvPixelToGraph(intSubset, lr, br, sngX, sngY, , , True)
                    intMinX = lr + 1
                    If sender.ModifierKeys = Keys.None Then
                        sngX = Fit.Data.Scans.DespikedX(Fit.Data.Scans.DespikedPoints(0) - 1,0) - (Fit.Data.Scans.MatchRight - Fit.Data.Scans.MatchLeft)
                    Else
                        sngX = Fit.Data.Scans.MatchRight
                    End If
                    graSetMeniscus.PeFunction.ConvPixelToGraph(intSubset, rr, tr, sngX, sngY, , , True)
                    intMaxX = rr - 1
                End If
                ' Mirror of code 5: the right match marker must stay at least one match width past
                ' the first despiked X, or past MatchLeft when a modifier key is held, and before
                ' the last despiked X.
                If gintMarkerDragged = 6 Then
                    'Right end of jitter match range, left end of jitter move range
                    If sender.ModifierKeys = Keys.None Then
                        sngX = Fit.Data.Scans.DespikedX(0,0) + (Fit.Data.Scans.MatchRight - Fit.Data.Scans.MatchLeft)
                    Else
                        sngX = Fit.Data.Scans.MatchLeft
                    End If
                    graSetMeniscus.PeFunction.ConvPixelToGraph(intSubset, lr, br, sngX, sngY, , , True)
                    intMinX = lr + 1
                    sngX = Fit.Data.Scans.DespikedX(Fit.Data.Scans.DespikedPoints(0) - 1,0)
                    graSetMeniscus.PeFunction.ConvPixelToGraph(intSubset, rr, tr, sngX, sngY, , , True)
                    intMaxX = rr - 1
                End If
				' Clamping uses e.X, the current event position, not the LastMouseMove value read
				' above.
				sngScreenX = e.X
				'limit marker for position to within the domain of ROI
                If sngScreenX < intMinX Then
                    Beep()
                    sngScreenX = intMinX
                End If
                If sngScreenX > intMaxX Then
                    Beep()
                    sngScreenX = intMaxX
                End If
                pbMeniscusMarker(0).Left = sngScreenX + graSetMeniscus.Left
                'Get the data point for the marker
                graSetMeniscus.PeFunction.ConvPixelToGraph(intSubset, sngScreenX, sngScreenY, sngX, sngY)
                'unless a modifier key is pressed when moving a match marker, bring the other one
                If (gintMarkerDragged = 5 Or gintMarkerDragged = 6) And sender.ModifierKeys = Keys.None Then
                    ' The partner keeps the current match width: code 5 places it sngDif to the
                    ' right, code 6 sngDif to the left.
                    sngDif = Fit.Data.Scans.MatchRight - Fit.Data.Scans.MatchLeft
                    If gintMarkerDragged = 5 Then
                        sngX2 = CSng(sngX + sngDif)
                    Else
                        sngX2 = CSng(sngX - sngDif)
                    End If
                    ' sngScreenX is reused as the output pixel for the partner; the grabbed proxy
                    ' was already positioned from the clamped value.
                    graSetMeniscus.PeFunction.ConvPixelToGraph(intSubset, sngScreenX, sngScreenY, sngX2, sngY, , , True)
                    pbMeniscusMarker(1).Left = sngScreenX + graSetMeniscus.Left
                    pbMeniscusMarker(1).BringToFront()
                End If
			End If
		End If

	End Sub
End Class
