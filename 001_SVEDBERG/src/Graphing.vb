' Configures ProEssentials chart controls: it sets chart defaults and color palettes, computes
' rounded axis limits with major and minor tick spacing and label formats, and lets the user drag
' annotation marker lines. The scale routines read the current manual or zoom limits and round
' them to a 1-2-5 grid interval. They write the limits back, then call the matching Format routine
' to choose scientific labels, and copy the X and Y results to the top and right axes so those
' axes show the same scale. Module-level fields save the pre-zoom tick settings on the first zoom
' so RestoreAfterZoom can put them back. Marker dragging runs as a MouseDown, MouseMove, MouseUp
' sequence that shares gintMarkerDragged, with picture boxes standing in for the marker line while
' it moves.
Option Explicit On
Option Strict On
Imports Gigasoft.ProEssentials.Enums
Imports Gigasoft.ProEssentials.Structs

Module Graphing
    ''' <summary>
    ''' Set as the chart's null value for both Y and X data. It sits near the most negative value a
    ''' Single can hold, and with NullDataGaps on, points equal to it leave a gap in the line.
    ''' </summary>
    Public Const cMissingValue As Single = -3.4E+38F
    ''' <summary>
    ''' The graph type of NLLSQClass.GraphY that draws the X-Y data with the fit curve.
    ''' </summary>
    Public Const FITGRAPH As Short = 1
    ''' <summary>
    ''' Major (line) and minor (tick) intervals of each axis, saved on the first zoom together with
    ''' the scientific flag, decimal count and label format below, and written back by
    ''' RestoreAfterZoom.
    ''' </summary>
    Private mdblXMajorTick As Double, mdblYMajorTick As Double
    Private mdblXMinorTick As Double, mdblYMinorTick As Double
    Private mdblRYMajorTick As Double
    Private mdblRYMinorTick As Double
    Private mblnXWasScientific As Boolean, mblnYWasScientific As Boolean, mblnRYWasScientific As Boolean
    Private mintXDecimals As Integer, mintYDecimals As Integer, mintRYDecimals As Integer
    Private mstrXLabelFormat As String, mstrYLabelFormat As String, mstrRYLabelFormat As String
    ''' <summary>
    ''' True from the first AutoscaleZoomedAxes call until RestoreAfterZoom. While it is set,
    ''' further zooms leave the saved pre-zoom settings untouched.
    ''' </summary>
    Private mblnAlreadyZoomed As Boolean
    Public gintMarkerDragged As Short ' 0 = not dragged, 1 = vertical 1 (ie, for delta-x), 2 = vertical2, 3 = horizontal
    ''' <summary>
    ''' Handed to the chart as the grid line limit of every axis in SetGraphDefaults.
    ''' </summary>
    Const MaxTicks As Short = 12
    ''' <summary>
    ''' Twelve entries, indices 0 to 11, filled by InitPointTypes.
    ''' </summary>
    Public DefaultPointTypes(11) As Integer
    ''' <summary>
    ''' A fraction of the axis span. When rounding leaves less than 3 % of the span between a data
    ''' end and the axis end, and there are more than seven major intervals, the Autoscale routines
    ''' add one more interval on that side.
    ''' </summary>
    Const ExtraRange As Single = 0.03F
    Public gblnRoundOnZoom As Boolean
    ''' <summary>
    ''' OLE color values filled by InitColors and turned into Color with ColorTranslator.FromOle
    ''' when applied as subset colors.
    ''' </summary>
    Public DefaultScrColors() As Integer
    ''' <summary>
    ''' Fills the 14-entry default palette, indices 0 to 13, from the QBColor table, and turns on
    ''' gblnRoundOnZoom. SetGraphDefaults reads all 14 entries right after calling it.
    ''' </summary>
    Private Sub InitColors()
        gblnRoundOnZoom = True
        '16 standard colors
        ReDim DefaultScrColors(13)
        DefaultScrColors(0) = QBColor(0) 'black
        DefaultScrColors(1) = QBColor(9) 'blue
        DefaultScrColors(2) = QBColor(10) 'green
        DefaultScrColors(3) = QBColor(11) 'cyan
        DefaultScrColors(4) = QBColor(12) 'red
        DefaultScrColors(5) = QBColor(13) 'magenta
        DefaultScrColors(6) = QBColor(8) 'grey
        DefaultScrColors(7) = QBColor(1) 'dark blue
        DefaultScrColors(8) = QBColor(2) 'dark green
        DefaultScrColors(9) = QBColor(3) 'dark cyan
        DefaultScrColors(10) = QBColor(4) 'dark red
        DefaultScrColors(11) = QBColor(5) 'dark magenta
        DefaultScrColors(12) = QBColor(6) 'dark yellow
        DefaultScrColors(13) = QBColor(14) 'yellow
    End Sub
    ''' <summary>
    ''' Starts a marker drag when the last mouse position over the chart lies on an axis marker hot
    ''' spot. It records which marker is held in gintMarkerDragged, changes the cursor and prompt,
    ''' and shows a picture box colored like the marker and spanning the plot, so MarkerMouseMove
    ''' can slide it. On no hot spot, or on another kind of hot spot, nothing changes and
    ''' gintMarkerDragged keeps its value. X and Y are offset by the chart's Left and Top to place
    ''' the box in the chart's container.
    ''' </summary>
    Public Sub MarkerMouseDown(ByRef X As Single, ByRef Y As Single, ByRef pbVMarker As PictureBox, ByRef pbHMarker As PictureBox, ByRef Pesgo1 As MyControls.MyPesgo, ByRef lblPrompt As Label)
        'determines if user double-clicks on a marker: mouseX, mouseY == screen pixels (not form pixels), not chart pixels
        Dim mouseX As Integer, mouseY As Integer, xPixMin As Integer, xPixMax As Integer, yPixMin As Integer, yPixMax As Integer, intOffset As Integer
        Dim dblXMin As Double, dblXMax As Double, dblYMin As Double, dblYMax As Double
        Dim Hotspot As HotSpotData
        With Pesgo1
            With .PeUserInterface.Cursor.LastMouseMove
                mouseX = .X
                mouseY = .Y
            End With
            ' GetHotSpot returns nonzero when the chart pixel lies on a hot spot, and
            ' GetHotSpotData then describes that hot spot.
            If .PeFunction.GetHotSpot(mouseX, mouseY) <> 0 Then
                Hotspot = .PeFunction.GetHotSpotData
                ' A vertical annotation line. Data1 is its index in PeAnnotation.Line.XAxis, so
                ' index 0 becomes drag state 1 and index 1 becomes drag state 2.
                If Hotspot.Type = HotSpotType.AxisMarkerJ Then
                    gintMarkerDragged = CShort(Hotspot.Data1 + 1)
                    Pesgo1.Cursor = System.Windows.Forms.Cursors.SizeWE
                    lblPrompt.Text = "dragging position marker..."
                    pbVMarker.BackColor = .PeAnnotation.Line.XAxisColor(Hotspot.Data1)
                    'Get coordinates of graph in chart pixels; get graph max and min at 0 offset
                    dblXMin = .PeGrid.Configure.ManualMinX : dblYMin = .PeGrid.Configure.ManualMinY
                    ' intOffset stays 0. With the last argument True, the conversion runs from
                    ' graph values to pixels, so xPixMin and yPixMin receive the pixel position of
                    ' the lower-left corner of the manual scale, and the next call gives the
                    ' upper-right corner.
                    .PeFunction.ConvPixelToGraph(intOffset, xPixMin, yPixMin, dblXMin, dblYMin, False, False, True)
                    dblXMax = .PeGrid.Configure.ManualMaxX : dblYMax = .PeGrid.Configure.ManualMaxY
                    .PeFunction.ConvPixelToGraph(intOffset, xPixMax, yPixMax, dblXMax, dblYMax, False, False, True)
                    ' Pixel Y grows downward, so the maximum Y is the top edge of the plot and
                    ' yPixMin - yPixMax is its height. The box therefore spans the full plot
                    ' height.
                    pbVMarker.Top = yPixMax + .Top
                    pbVMarker.Height = yPixMin - yPixMax
                    ' The box starts at the click position.
                    pbVMarker.Left = CInt(X + .Left)
                    pbVMarker.Visible = True
                    pbVMarker.BringToFront()
                ElseIf Hotspot.Type = HotSpotType.AxisMarkerJ0 Then
                    gintMarkerDragged = 3
                    Pesgo1.Cursor = System.Windows.Forms.Cursors.SizeNS
                    lblPrompt.Text = "dragging zero level marker..."
                    pbHMarker.BackColor = .PeAnnotation.Line.YAxisColor(Hotspot.Data1)
                    dblXMin = .PeGrid.Configure.ManualMinX : dblYMin = .PeGrid.Configure.ManualMinY
                    .PeFunction.ConvPixelToGraph(intOffset, xPixMin, yPixMin, dblXMin, dblYMin, False, False, True)
                    dblXMax = .PeGrid.Configure.ManualMaxX : dblYMax = .PeGrid.Configure.ManualMaxY
                    .PeFunction.ConvPixelToGraph(intOffset, xPixMax, yPixMax, dblXMax, dblYMax, False, False, True)
                    ' The box spans the plot width and sits at the mouse Y, the reverse of the
                    ' vertical case.
                    pbHMarker.Left = xPixMin + .Left
                    pbHMarker.Width = xPixMax - xPixMin
                    pbHMarker.Top = CInt(Y + .Top)
                    pbHMarker.Visible = True
                    pbHMarker.BringToFront()
                End If
            End If
        End With
    End Sub
    ''' <summary>
    ''' Resets a 2D scientific graph control and applies the shared look: line plots, null value
    ''' handling, zoom by framed rectangle, and manual scaling left to the Autoscale routines. It
    ''' also puts numbers on the top and right axes only, places the legend at the bottom, and sets
    ''' up the palette and the custom popup menu. ProcessCustomMenu handles the custom menu items
    ''' added here by their index.
    ''' </summary>
    Public Sub SetGraphDefaults(ByRef Pesgo1 As MyControls.MyPesgo)
        ' Static flag kept across calls. InitColors and InitPointTypes run only while it is False.
        Static bpHaveSetDefaults As Boolean
        Dim lngI As Integer
        With Pesgo1
            .PeFunction.Reset()
            .PeData.NullDataValue = cMissingValue
            .PeData.NullDataValueX = cMissingValue
            .PePlot.Method = SGraphPlottingMethod.Line
            .PePlot.ComparisonSubsets = 0
            .PeConfigure.PrepareImages = True
            .PeConfigure.CacheBmp = True
            .PeGrid.LineControl = GridLineControl.None
            .PeUserInterface.Allow.Zooming = AllowZooming.HorzAndVert
            .PeUserInterface.Allow.ZoomStyle = ZoomStyle.FramedRect
            .PeData.AutoScaleData = False 'so RefreshGraph won't change scales; this is done in code for more control 
            .PeGrid.Configure.XAxisScaleControl = ScaleControl.Scientific
            .PeGrid.Configure.YAxisScaleControl = ScaleControl.Scientific
            .PeGrid.Configure.ManualScaleControlX = ManualScaleControl.None
            .PeGrid.Configure.ManualScaleControlY = ManualScaleControl.None
            .PeGrid.Configure.ManualXAxisTicknLine = False 'we will be setting manual axis tic and ticks in AutoScaleAxes
            .PeGrid.Configure.ManualYAxisTicknLine = False
            .PeGrid.Option.ShowTickMarkX = ShowTickMarks.TicksHide
            .PeGrid.Option.ShowTickMarkY = ShowTickMarks.TicksHide
            .PeGrid.Option.ShowTickMarkTX = ShowTickMarks.TicksHide
            .PeGrid.Option.ShowTickMarkRY = ShowTickMarks.TicksHide
            .PeGrid.Configure.XAxisLineLimit = MaxTicks 'avoid auto-scaling
            .PeGrid.Configure.YAxisLineLimit = MaxTicks
            .PeGrid.Configure.RYAxisLineLimit = MaxTicks 'avoid auto-scaling of RY axis
            .PeGrid.Configure.TXAxisLineLimit = MaxTicks 'avoid auto-scaling top axis
            .PePlot.DataShadows = DataShadows.None
            .PeFont.MainTitle.Font = "Arial"
            .PeFont.SubTitle.Font = "Arial"
            .PeLegend.Location = LegendLocation.Bottom 'ButtonControl proximity breaks if legend is on the side
            .PeLegend.Show = True
            .PeUserInterface.Menu.LegendLocation = MenuControl.Show
            .PeLegend.Style = LegendStyle.LeftAxisValues
            .PeLegend.SimplePoint = True
            .PeLegend.SimpleLine = True
            .PeConfigure.BorderTypes = TABorder.SingleLine 'border around legend
            ' The left and bottom axes show no numbers, while ForceRightYAxis and ForceTopXAxis
            ' add right and top axes that carry the numbers and ticks. The Autoscale routines copy
            ' X limits to TX and Y limits to RY so both pairs agree.
            .PeGrid.Option.ShowXAxis = ShowAxis.NoNumbers
            .PeGrid.Option.ShowYAxis = ShowAxis.NoNumbers
            .PeGrid.Option.ForceRightYAxis = True
            .PeGrid.Option.ForceTopXAxis = True
            .PeGrid.Option.ShowTXAxis = ShowAxis.NumbersWithTickMarks
            .PeGrid.Option.ShowRYAxis = ShowAxis.NumbersWithTickMarks
            .PeString.MainTitle = ""
            .PeString.SubTitle = ""
            ' Margins around the plot image. The right margin copies the left one, so the plot
            ' stays centered horizontally.
            .PeConfigure.ImageAdjustBottom = 60
            .PeConfigure.ImageAdjustTop = 120
            .PeConfigure.ImageAdjustLeft = 70
            .PeConfigure.ImageAdjustRight = .PeConfigure.ImageAdjustLeft
            .PeFont.SizeTitleCntl = 0.8F
            .PeGrid.Option.AxisNumberSpacing = 1.25
            .PePlot.Option.NullDataGaps = True
            .PeUserInterface.Dialog.MaxDataPrecision = 7
            .PePlot.PointSize = PointSize.Large
            .PeUserInterface.HotSpot.Size = HotSpotSize.Small
            .PeGrid.Configure.AutoMinMaxPadding = 0
            .PeUserInterface.Dialog.Color = True
            .PeUserInterface.Dialog.Font = True
            .PeAnnotation.InFront = True
            ' Must run before the loop below, which reads DefaultScrColors. That array is sized
            ' only inside InitColors.
            If Not bpHaveSetDefaults Then
                Call InitColors()
                InitPointTypes()
            End If
            ' Subsets 0 to 13 get the palette in order.
            For lngI = 0 To 13
                .PeColor.SubsetColors(lngI) = ColorTranslator.FromOle(DefaultScrColors(lngI))
            Next lngI
            .PeAnnotation.Line.XAxis(-1) = 0 : .PeAnnotation.Line.YAxis(-1) = 0 'must do first
            .PeAnnotation.Line.XAxisShow = False
            .PeAnnotation.Line.YAxisShow = False
            .PePlot.Methods(-1) = SGraphPlottingMethods.Line
            .PePlot.SubsetLineTypes(-1) = LineType.ThinSolid
            .PeUserInterface.HotSpot.AxisLabel = True
            .PeUserInterface.HotSpot.Title = True
            .PeUserInterface.HotSpot.Axis = True
            .PePlot.Option.AllowDataLabels = AllowDataLabels.None
            'RefreshGraph will round the scales. The setting of RoundOnZoom controls the rounding on axis change, ie changing X = Amp
            Pesgo1.RoundOnZoom = True
            .PeUserInterface.Cursor.PromptLocation = CursorPromptLocation.AtMouseTrackMXY
            .PeUserInterface.Cursor.PromptStyle = CursorPromptStyle.XYValues
            .PeUserInterface.Cursor.Mode = CursorMode.NoCursor
            ' Custom popup menu layout. Item 0 toggles the coordinate prompt and item 1 toggles
            ' RoundOnZoom. Item 2 has the text "|" and sits at the bottom ahead of item 3, which
            ' prints. ProcessCustomMenu dispatches on these same indices, so moving an item here
            ' means changing it there too.
            .PeUserInterface.Menu.CustomMenuText(0) = "Display Mouse Coordinates"
            .PeUserInterface.Menu.CustomMenuState(0, 0) = CustomMenuState.UnChecked
            .PeUserInterface.Menu.CustomMenuLocation(0) = CustomMenuLocation.AboveSeparator
            .PeUserInterface.Menu.CustomMenuText(1) = "Round Axis Scales After Zoom"
            ' Starts checked to match RoundOnZoom = True set above.
            .PeUserInterface.Menu.CustomMenuState(1, 0) = CustomMenuState.Checked
            .PeUserInterface.Menu.CustomMenuLocation(1) = CustomMenuLocation.AboveSeparator
            .PeUserInterface.Menu.CustomMenuText(2) = "|"
            .PeUserInterface.Menu.CustomMenuText(3) = "Print Graph to Default Printer"
            .PeUserInterface.Menu.CustomMenuLocation(2) = CustomMenuLocation.Bottom
            .PeUserInterface.Menu.CustomMenuLocation(3) = CustomMenuLocation.Bottom
        End With
    End Sub
    ''' <summary>
    ''' Overload for the 3D control. It applies the same reset, null value, plotting, legend and
    ''' margin settings as the 2D version, but with a drop-shadow border and equal top and bottom
    ''' margins. It has no zoom, axis-number, tick-hiding, palette or custom menu setup.
    ''' </summary>
    Public Sub SetGraphDefaults(ByRef Pe3do1 As Gigasoft.ProEssentials.Pe3do)
        With Pe3do1
            .PeFunction.Reset()
            .PeData.NullDataValue = cMissingValue
            ' The X null value copies the Y one just set, so both equal cMissingValue.
            .PeData.NullDataValueX = .PeData.NullDataValue
            .PePlot.Method = ThreeDGraphPlottingMethod.Line
            .PePlot.ComparisonSubsets = 0
            .PeConfigure.PrepareImages = True
            .PeConfigure.CacheBmp = True
            .PeGrid.LineControl = GridLineControl.None
            .PeData.AutoScaleData = False 'so RefreshGraph won't change scales; this is done in code for more control 
            .PeGrid.Configure.ManualScaleControlX = ManualScaleControl.None
            .PeGrid.Configure.ManualScaleControlY = ManualScaleControl.None
            .PeGrid.Configure.ManualXAxisTicknLine = False 'we will be setting manual axis tic and ticks in AutoScaleAxes
            .PeGrid.Configure.ManualYAxisTicknLine = False
            .PeFont.MainTitle.Font = "Arial"
            .PeFont.SubTitle.Font = "Arial"
            .PeLegend.Location = LegendLocation.Bottom 'ButtonControl proximity breaks if legend is on the side
            .PeLegend.Show = True
            .PeUserInterface.Menu.LegendLocation = MenuControl.Show
            .PeLegend.Style = SimpleLegendStyle.Regular
            .PeLegend.SimplePoint = True
            .PeConfigure.BorderTypes = TABorder.DropShadow 'border around legend
            .PeString.MainTitle = ""
            .PeString.SubTitle = ""
            .PeConfigure.ImageAdjustBottom = 50
            .PeConfigure.ImageAdjustTop = .PeConfigure.ImageAdjustBottom
            .PeConfigure.ImageAdjustLeft = 70
            .PeConfigure.ImageAdjustRight = .PeConfigure.ImageAdjustLeft
            .PeFont.SizeTitleCntl = 0.8F
            .PeUserInterface.Dialog.MaxDataPrecision = 7
            .PePlot.PointSize = PointSize.Large
            .PeUserInterface.HotSpot.Size = HotSpotSize.Small
            .PeGrid.Configure.AutoMinMaxPadding = 0
            .PeAnnotation.Line.XAxis(-1) = 0 : .PeAnnotation.Line.YAxis(-1) = 0 'must do first
            .PeAnnotation.Line.XAxisShow = False : .PeAnnotation.Line.YAxisShow = False
            .PePlot.Methods(-1) = ThreeDGraphPlottingMethods.Line
            .PePlot.SubsetLineTypes(-1) = LineType.ThinSolid
        End With
    End Sub
    ''' <summary>
    ''' Called while the mouse moves during a drag started by MarkerMouseDown. A vertical marker's
    ''' picture box follows the mouse inside the plot and the marker's X value updates live, with
    ''' marker 1 kept at least one pixel left of marker 2 and marker 2 one pixel right of marker 1.
    ''' The horizontal marker's Y value is updated and its box follows the mouse vertically. Plot
    ''' limits come from the zoom window when zoomed and from the manual scale otherwise.
    ''' </summary>
    Public Sub MarkerMouseMove(ByRef X As Single, ByRef Y As Single, ByRef pbVMarker As PictureBox, ByRef pbHMarker As PictureBox, ByRef Pesgo1 As MyControls.MyPesgo, ByRef lblPrompt As Label) 'X and Y are screen pixels relative to PictureBox1
        Dim mouseX As Integer, mouseY As Integer, xPixMin As Integer, xPixMax As Integer, yPixMin As Integer, yPixMax As Integer, intOffset As Integer
        Dim dblXMin As Double, dblXMax As Double, dblYMin As Double, dblYMax As Double
        ' Nothing is being dragged; only MarkerMouseDown sets a nonzero state.
        If gintMarkerDragged = 0 Then Exit Sub
        With Pesgo1
            'Get coordinates of mouse in chart pixels
            With .PeUserInterface.Cursor.LastMouseMove
                mouseX = .X : mouseY = .Y
            End With
            ' Converts pixel to graph, since the last argument is False. dblXMin and dblYMin now
            ' hold the mouse position in data units, used for the prompt and, for the horizontal
            ' marker, as the new Y value.
            .PeFunction.ConvPixelToGraph(intOffset, mouseX, mouseY, dblXMin, dblYMin, False, False, False)
            If gintMarkerDragged < 3 Then 'dragging vertical marker
                ' Shows the unclamped mouse X with four decimals.
                lblPrompt.Text = "dragging marker, X = " & Format$(dblXMin, "0.0000")
                'get coordinate limits of graph
                If .PeGrid.Zoom.Mode = True Then
                    dblXMin = .PeGrid.Zoom.MinX : dblYMin = .PeGrid.Zoom.MinY
                Else
                    dblXMin = .PeGrid.Configure.ManualMinX : dblYMin = .PeGrid.Configure.ManualMinY
                End If
                .PeFunction.ConvPixelToGraph(intOffset, xPixMin, yPixMin, dblXMin, dblYMin, False, False, True)
                If .PeGrid.Zoom.Mode = True Then
                    dblXMax = .PeGrid.Zoom.MaxX : dblYMax = .PeGrid.Zoom.MaxY
                Else
                    dblXMax = .PeGrid.Configure.ManualMaxX : dblYMax = .PeGrid.Configure.ManualMaxY
                End If
                .PeFunction.ConvPixelToGraph(intOffset, xPixMax, yPixMax, dblXMax, dblYMax, False, False, True)
                pbVMarker.Top = yPixMax + .Top
                ' Pulls the allowed range one pixel inside each plot edge.
                xPixMin = xPixMin + 1 : xPixMax = xPixMax - 1
                ' Marker 1 may not reach marker 2: its right limit becomes one pixel left of the
                ' pixel of XAxis(1).
                If gintMarkerDragged = 1 Then 'resetting current min X limit
                    dblXMin = .PeAnnotation.Line.XAxis(1)
                    .PeFunction.ConvPixelToGraph(intOffset, xPixMax, yPixMax, dblXMin, dblYMax, False, False, True)
                    xPixMax = xPixMax - 1
                End If
                ' Marker 2 may not reach marker 1: its left limit becomes one pixel right of the
                ' pixel of XAxis(0).
                If gintMarkerDragged = 2 Then 'resetting current max X limit
                    dblXMax = .PeAnnotation.Line.XAxis(0)
                    .PeFunction.ConvPixelToGraph(intOffset, xPixMin, yPixMin, dblXMax, dblYMax, False, False, True)
                    xPixMin = xPixMin + 1
                End If
                ' Clamps with a beep. For example, with plot edges at pixels 80 and 500 and marker
                ' 2 at pixel 300, marker 1 is held within 81 to 299.
                If mouseX < xPixMin Then Beep() : mouseX = xPixMin
                If mouseX > xPixMax Then Beep() : mouseX = xPixMax
                pbVMarker.Left = mouseX + .Left 'following mouse
                ' Converts the clamped pixel back to data units, so the stored value matches where
                ' the box is drawn.
                .PeFunction.ConvPixelToGraph(intOffset, mouseX, mouseY, dblXMin, dblYMin, False, False, False)
                ' Drag states 1 and 2 map to annotation indices 0 and 1.
                .PeAnnotation.Line.XAxis(gintMarkerDragged - 1) = dblXMin 'updating stored X var
            Else 'horizontal marker
                lblPrompt.Text = "dragging marker, Y = " & Format$(dblYMin)
                ' Stored from the unclamped mouse position converted above, before the edge
                ' conversions below reuse dblYMin.
                .PeAnnotation.Line.YAxis(0) = dblYMin 'updating stored Y var
                If .PeGrid.Zoom.Mode = True Then
                    dblXMin = .PeGrid.Zoom.MinX : dblYMin = .PeGrid.Zoom.MinY
                Else
                    dblXMin = .PeGrid.Configure.ManualMinX : dblYMin = .PeGrid.Configure.ManualMinY
                End If
                .PeFunction.ConvPixelToGraph(intOffset, xPixMin, yPixMin, dblXMin, dblYMin, False, False, True)
                If .PeGrid.Zoom.Mode = True Then
                    dblXMax = .PeGrid.Zoom.MaxX : dblYMax = .PeGrid.Zoom.MaxY
                Else
                    dblXMax = .PeGrid.Configure.ManualMaxX : dblYMax = .PeGrid.Configure.ManualMaxY
                End If
                .PeFunction.ConvPixelToGraph(intOffset, xPixMax, yPixMax, dblXMax, dblYMax, False, False, True)
                pbHMarker.Left = xPixMin + .Left
                ' Only the top follows the mouse; the box width set in MarkerMouseDown is kept.
                pbHMarker.Top = CInt(Y + .Top)
            End If
        End With
    End Sub


    ''' <summary>
    ''' Shared first half of the MouseUp handlers. It restores the default cursor, reads the last
    ''' mouse position into PX and PY, and clamps PX one pixel inside the plot's left and right
    ''' edges, using the zoom window or the manual scale. It returns the data coordinates of the
    ''' clamped point in fX and fY. Only the plot-edge limits apply here, not the inter-marker limit
    ''' used in MarkerMouseMove.
    ''' </summary>
    Private Sub MarkerMouseUpPart1(ByRef X As Single, ByRef Y As Single, ByRef fX As Double, ByRef fY As Double, ByRef PX As Integer, ByRef PY As Integer, ByRef Pesgo1 As MyControls.MyPesgo)
        Dim intOffset As Integer, xPixMin As Integer, xPixMax As Integer, yPixMin As Integer, yPixMax As Integer
        If gintMarkerDragged = 0 Then Exit Sub
        With Pesgo1
            .Cursor = System.Windows.Forms.Cursors.Default
            With .PeUserInterface.Cursor.LastMouseMove
                PX = .X : PY = .Y  'note MousePosition.X = pX, .Y = pY
            End With
            ' This first conversion is overwritten below, because fX and fY are reused to hold the
            ' plot limits.
            .PeFunction.ConvPixelToGraph(intOffset, PX, PY, fX, fY, False, False, False)
            ' Limits come from the zoom window when zoomed, or from the manual scale otherwise, as
            ' in MarkerMouseMove.
            If .PeGrid.Zoom.Mode = True Then
                fX = .PeGrid.Zoom.MinX : fY = .PeGrid.Zoom.MinY
            Else
                fX = .PeGrid.Configure.ManualMinX : fY = .PeGrid.Configure.ManualMinY
            End If
            .PeFunction.ConvPixelToGraph(intOffset, xPixMin, yPixMin, fX, fY, False, False, True)
            If .PeGrid.Zoom.Mode = True Then
                fX = .PeGrid.Zoom.MaxX : fY = .PeGrid.Zoom.MaxY
            Else
                fX = .PeGrid.Configure.ManualMaxX : fY = .PeGrid.Configure.ManualMaxY
            End If
            .PeFunction.ConvPixelToGraph(intOffset, xPixMax, yPixMax, fX, fY, False, False, True)
            ' Same one-pixel inset as in MarkerMouseMove.
            xPixMin = xPixMin + 1 : xPixMax = xPixMax - 1
            If PX < xPixMin Then Beep() : PX = xPixMin
            If PX > xPixMax Then Beep() : PX = xPixMax
            ' This final pixel-to-graph conversion produces the values the callers store.
            .PeFunction.ConvPixelToGraph(intOffset, PX, PY, fX, fY, False, False, False)
        End With
    End Sub
    ''' <summary>
    ''' Rounds the manual X scale to a grid. It picks a major interval from the 1, 2, 5, 10 sequence
    ''' that gives at most 16 intervals across the data range and sets the minor tick to a half or a
    ''' fifth of it. It then snaps the limits outward to whole intervals, adds margin where needed,
    ''' copies everything to the top X axis and picks the label format. Example: min 0 and max 37
    ''' give major 5, minor 1 and max 40, and because 0 lies within 3 % of the span with 8
    ''' intervals, the min drops to -5.
    ''' </summary>
    Public Sub AutoscaleXAxis(ByRef Pesgo1 As MyControls.MyPesgo)
        Dim dblMaxX As Double, dblMinX As Double, intI As Integer, intJ As Integer
        Dim lngBase As Double, lngXOrder As Double, dblAbs As Double, dblNum As Double
        ' A statement that fails, for instance on a zero range, is skipped, and the property it
        ' would set keeps its prior value.
        On Error Resume Next 'in case too few data points
        With Pesgo1
            ' Switches the X and top X axes to manual min/max with manual line and tick spacing,
            ' so the values written below are the ones drawn.
            .PeGrid.Configure.ManualScaleControlX = ManualScaleControl.MinMax 'Set the Manual Parameters to Smart Lines
            .PeGrid.Configure.ManualScaleControlTX = ManualScaleControl.MinMax
            .PeGrid.Configure.ManualXAxisTicknLine = True 'we will be setting manual axis tic and ticks
            .PeGrid.Configure.ManualTXAxisTicknLine = True
            ' Starts from whatever manual limits are set. The originals are kept in dblMaxX and
            ' dblMinX for the margin tests below.
            dblMaxX = .PeGrid.Configure.ManualMaxX : dblMinX = .PeGrid.Configure.ManualMinX
            dblNum = dblMaxX - dblMinX 'range in data
            dblAbs = System.Math.Abs(.PeGrid.Configure.ManualMaxX) : If System.Math.Abs(.PeGrid.Configure.ManualMinX) > dblAbs Then dblAbs = System.Math.Abs(.PeGrid.Configure.ManualMinX)
            ' Whole-number mode takes the manual minimum rounded to a whole number as the
            ' interval: 3 gives 3, since 3.499999 rounds down. intI stays 0, so the extra-interval
            ' steps below do not apply.
            If .PeGrid.Configure.XAxisScaleControl = ScaleControl.FixedWholeNumbers Then
                'set smallest tick as whole number
                lngBase = CShort(.PeGrid.Configure.ManualMinX + 0.499999)
            Else
                ' The order is one decade below the magnitude of the largest limit: |x| = 37 gives
                ' 10^(1-1) = 1, and |x| = 0.05 gives 10^(-2-1) = 0.001.
                lngXOrder = 10 ^ (Int(Math.Log(dblAbs) / Math.Log(10)) - 1)
                ' If that order still exceeds the data range, it steps down by tens until it fits,
                ' so a narrow range far from zero still gets several intervals.
                While lngXOrder > dblNum : lngXOrder = lngXOrder / 10 : End While 'handles small values of the range
                ' intJ counts minor ticks per major line, and dblAbs is reused as the next
                ' multiplier. Alternating x2 and x2.5 walks the order through 1, 2, 5, 10, 20, 50
                ' times a power of ten.
                intJ = 2
                dblAbs = 2
                Do
                    ' The interval count is the ceiling of range / order, written as -Int(-x). For
                    ' 37 with order 1 it gives 37, then 19 with order 2, then 8 with order 5,
                    ' which ends the loop.
                    intI = CInt(-Int(-dblNum / lngXOrder))
                    If intI <= 16 Then Exit Do Else lngXOrder = lngXOrder * dblAbs
                    ' After a x2 step the interval is a 2-type value split into 2 ticks, and after
                    ' a x2.5 step a 5-type value split into 5. From a 5-type value the next x2
                    ' step gives a 10-type value, split in 2.
                    If dblAbs = 2 Then intJ = 2 : dblAbs = 2.5 Else intJ = 5 : dblAbs = 2
                Loop While intI > 16
                lngBase = lngXOrder
            End If
            .PeGrid.Configure.ManualXAxisLine = lngBase
            ' With more than 8 major intervals, a 5-way split is reduced to 2 to thin out the
            ' ticks.
            If intI > 8 Then
                If intJ = 5 Then intJ = 2
            Else
            End If
            .PeGrid.Configure.ManualXAxisTick = .PeGrid.Configure.ManualXAxisLine / intJ
            ' Fix truncates and one interval is always added, so the top moves past the data even
            ' when it already sits on a multiple: 37 with interval 5 gives 40, and 40 gives 45.
            .PeGrid.Configure.ManualMaxX = (Fix(.PeGrid.Configure.ManualMaxX / lngBase) + 1) * lngBase
            ' Int floors, so the bottom moves down to a multiple of the interval: -3 with interval
            ' 5 gives -5.
            .PeGrid.Configure.ManualMinX = Int(.PeGrid.Configure.ManualMinX / lngBase) * lngBase
            ' Margin test on the original data max. For 37 under a top of 40 with a bottom of 0,
            ' (40 - 37) / 40 = 0.075 is not under ExtraRange, so the top stays 40.
            If (.PeGrid.Configure.ManualMaxX - dblMaxX) / (.PeGrid.Configure.ManualMaxX - .PeGrid.Configure.ManualMinX) < ExtraRange Then
                If intI > 7 Then .PeGrid.Configure.ManualMaxX += lngBase
            End If
            ' Same test at the bottom. With more than 7 intervals, a data end closer than 3 % of
            ' the span to the axis end gets one more interval.
            If (dblMinX - .PeGrid.Configure.ManualMinX) / (.PeGrid.Configure.ManualMaxX - .PeGrid.Configure.ManualMinX) < ExtraRange Then
                If intI > 7 Then .PeGrid.Configure.ManualMinX -= lngBase
            End If
            ' Every endpoint moves outward by one part in a million of its magnitude, so a value
            ' equal to an end lies just inside it, and zero stays zero. For example, -5 becomes
            ' -5.000005 and 40 becomes 40.00004.
            If .PeGrid.Configure.ManualMinX >= 0 Then .PeGrid.Configure.ManualMinX *= 0.999999 Else .PeGrid.Configure.ManualMinX *= 1.000001
            If .PeGrid.Configure.ManualMaxX >= 0 Then .PeGrid.Configure.ManualMaxX *= 1.000001 Else .PeGrid.Configure.ManualMaxX *= 0.999999
            ' The top axis mirrors the bottom one in limits, spacing and tick style.
            .PeGrid.Configure.ManualMaxTX = .PeGrid.Configure.ManualMaxX
            .PeGrid.Configure.ManualMinTX = .PeGrid.Configure.ManualMinX
            .PeGrid.Configure.ManualMaxTX = .PeGrid.Configure.ManualMaxX
            .PeGrid.Configure.ManualMinTX = .PeGrid.Configure.ManualMinX
            .PeGrid.Configure.ManualTXAxisTick = .PeGrid.Configure.ManualXAxisTick
            .PeGrid.Configure.ManualTXAxisLine = .PeGrid.Configure.ManualXAxisLine
            .PeGrid.Option.ShowTickMarkTX = .PeGrid.Option.ShowTickMarkX
            ' The label format is chosen from the final rounded limits.
            FormatXTics(Pesgo1)
        End With
    End Sub
    ''' <summary>
    ''' Full rescale for a freshly loaded graph: X, then Y, then the right Y axis only when some
    ''' subsets are plotted against it. Otherwise AutoscaleYAxis has already mirrored Y onto the
    ''' right axis.
    ''' </summary>
    Public Sub AutoscaleAxes(ByRef Pesgo1 As MyControls.MyPesgo)
        'applies for YT, YT2 graphs for regular plots, not fast plots
        AutoscaleXAxis(Pesgo1)
        AutoscaleYAxis(Pesgo1)
        If Pesgo1.PePlot.RYAxisComparisonSubsets > 0 Then AutoscaleRYAxis(Pesgo1)
    End Sub
    ''' <summary>
    ''' Rescales after the user zooms. Each axis routine saves the pre-zoom settings only while
    ''' mblnAlreadyZoomed is False, then the image is rebuilt with the new zoom limits.
    ''' RestoreAfterZoom undoes this.
    ''' </summary>
    Public Sub AutoscaleZoomedAxes(ByRef Pesgo1 As MyControls.MyPesgo)
        'in the case of history, applies for YT, YT2 graphs for regular plots, but not fast plots
        AutoscaleZoomedXAxis(Pesgo1)
        AutoscaleZoomedYAxis(Pesgo1)
        If Pesgo1.PePlot.RYAxisComparisonSubsets > 0 Then AutoscaleZoomedRYAxis(Pesgo1)
        Pesgo1.PeFunction.PartialReinitializeResetImage()
        ' Set after all three axes have saved their settings; setting it earlier would skip the
        ' saves for this first zoom.
        mblnAlreadyZoomed = True
    End Sub
    ''' <summary>
    ''' Y-axis counterpart of AutoscaleXAxis, with a limit of 12 intervals instead of 16. It also
    ''' swaps the limits when the Y axis is inverted, and copies the Y scale to the right axis when
    ''' no subsets use it.
    ''' </summary>
    Public Sub AutoscaleYAxis(ByRef Pesgo1 As MyControls.MyPesgo)
        Dim dblAbs As Double, shtI As Integer
        Dim lngBase As Double, lngYOrder As Double, dblTemp As Double
        On Error Resume Next 'in case too few data points
        With Pesgo1
            .PeGrid.Configure.ManualScaleControlY = ManualScaleControl.MinMax 'Set the Manual Parameters to Smart Lines
            .PeGrid.Configure.ManualScaleControlRY = ManualScaleControl.MinMax
            .PeGrid.Configure.ManualYAxisTicknLine = True 'we will be setting manual axis tic and ticks
            .PeGrid.Configure.ManualRYAxisTicknLine = True
            Dim dblMaxY As Double, dblMinY As Double, intI As Integer, intJ As Integer
            Dim dblNum As Double 'ranges
            dblMaxY = .PeGrid.Configure.ManualMaxY
            dblMinY = .PeGrid.Configure.ManualMinY
            dblNum = dblMaxY - dblMinY 'range in data
            dblAbs = System.Math.Abs(.PeGrid.Configure.ManualMaxY) : If System.Math.Abs(.PeGrid.Configure.ManualMinY) > dblAbs Then dblAbs = System.Math.Abs(.PeGrid.Configure.ManualMinY)
            ' Whole-number interval, as in AutoscaleXAxis.
            If .PeGrid.Configure.YAxisScaleControl = ScaleControl.FixedWholeNumbers Then
                lngBase = CShort(.PeGrid.Configure.ManualMinY + 0.499999) 'set smallest tick as whole number
            Else
                ' Example: limits -0.8 and 2.3 give order 0.1 and range 3.1. Counts of 31, 16 and
                ' 7 step the order to 0.2, then 0.5, giving major 0.5 with 5 minor ticks of 0.1.
                ' The limits round to -1 and 2.5 with no extra interval, since 7 is not above 7.
                lngYOrder = 10 ^ (Int(Math.Log(dblAbs) / Math.Log(10)) - 1)
                intJ = 2
                While lngYOrder > dblNum : lngYOrder = lngYOrder / 10 : End While 'handles small values of the range
                dblTemp = 2
                Do
                    intI = CInt(-Int(-dblNum / lngYOrder))
                    If intI <= 12 Then Exit Do Else lngYOrder = lngYOrder * dblTemp
                    If dblTemp = 2 Then intJ = 2 : dblTemp = 2.5 Else intJ = 5 : dblTemp = 2
                Loop While intI > 12
                lngBase = lngYOrder
            End If
            .PeGrid.Configure.ManualYAxisLine = lngBase
            If intI > 8 Then
                If intJ = 5 Then intJ = 2
            Else
            End If
            .PeGrid.Configure.ManualYAxisTick = .PeGrid.Configure.ManualYAxisLine / intJ
            .PeGrid.Configure.ManualMaxY = (Fix(.PeGrid.Configure.ManualMaxY / lngBase) + 1) * lngBase
            .PeGrid.Configure.ManualMinY = Int(.PeGrid.Configure.ManualMinY / lngBase) * lngBase
            ' The 3 % margin rule, applied only with more than 7 intervals.
            If (.PeGrid.Configure.ManualMaxY - dblMaxY) / (.PeGrid.Configure.ManualMaxY - .PeGrid.Configure.ManualMinY) < ExtraRange Then
                If intI > 7 Then .PeGrid.Configure.ManualMaxY += lngBase
            End If
            If (dblMinY - .PeGrid.Configure.ManualMinY) / (.PeGrid.Configure.ManualMaxY - .PeGrid.Configure.ManualMinY) < ExtraRange Then
                If intI > 7 Then .PeGrid.Configure.ManualMinY -= lngBase
            End If
            ' Outward nudge by one part in a million, as in AutoscaleXAxis.
            If .PeGrid.Configure.ManualMinY >= 0 Then .PeGrid.Configure.ManualMinY *= 0.999999 Else .PeGrid.Configure.ManualMinY *= 1.000001
            If .PeGrid.Configure.ManualMaxY >= 0 Then .PeGrid.Configure.ManualMaxY *= 1.000001 Else .PeGrid.Configure.ManualMaxY *= 0.999999
            ' For an inverted axis, the rounded min and max are exchanged after all rounding, so
            ' the tests above work on the normal order.
            If .PeGrid.Option.InvertedYAxis Then
                lngYOrder = .PeGrid.Configure.ManualMaxY : .PeGrid.Configure.ManualMaxY = .PeGrid.Configure.ManualMinY : .PeGrid.Configure.ManualMinY = lngYOrder
            End If
            ' With no subsets on the right axis, it repeats the left one; otherwise
            ' AutoscaleRYAxis sets it separately.
            If .PePlot.RYAxisComparisonSubsets = 0 Then
                .PeGrid.Configure.ManualMaxRY = .PeGrid.Configure.ManualMaxY
                .PeGrid.Configure.ManualMinRY = .PeGrid.Configure.ManualMinY
                .PeGrid.Configure.ManualRYAxisTick = .PeGrid.Configure.ManualYAxisTick
                .PeGrid.Configure.ManualRYAxisLine = .PeGrid.Configure.ManualYAxisLine
                .PeGrid.Option.ShowTickMarkRY = .PeGrid.Option.ShowTickMarkY
            End If
            FormatYTics(Pesgo1)
        End With
    End Sub
    ''' <summary>
    ''' Rescales Y after a zoom, saving the current Y spacing and label settings on the first zoom
    ''' for RestoreAfterZoom. With RoundOnZoom off, the zoom window is kept as drawn and split into
    ''' 5 major and 10 minor parts. With it on, the zoom limits themselves are rounded outward to a
    ''' 1-2-5 interval giving at most 12 parts, and labels are formatted from the zoom limits.
    ''' </summary>
    Public Sub AutoscaleZoomedYAxis(ByRef Pesgo1 As MyControls.MyPesgo)
        Dim dblAbs As Double, shtI As Integer
        Dim lngBase As Double, lngYOrder As Double, dblTemp As Double
        ' First zoom only: keeps the unzoomed Y settings for RestoreAfterZoom.
        If mblnAlreadyZoomed = False Then
            With Pesgo1
                mdblYMajorTick = .PeGrid.Configure.ManualYAxisLine
                mdblYMinorTick = .PeGrid.Configure.ManualYAxisTick
                mblnYWasScientific = .YAxisScientific
                mintYDecimals = .YTicDecimals
                mstrYLabelFormat = .YLabelFormat
            End With
        End If
        With Pesgo1
            Dim dblMaxY As Double, dblMinY As Double, intI As Integer, intJ As Integer
            Dim dblNum As Double, dblCurrentInterval As Double
            If .RoundOnZoom = False Then
                ' For example, a zoom window of 2 to 12 gets major lines every 2 and ticks every
                ' 1.
                .PeGrid.Configure.ManualYAxisLine = (.PeGrid.Zoom.MaxY - .PeGrid.Zoom.MinY) / 5
                .PeGrid.Configure.ManualYAxisTick = .PeGrid.Configure.ManualYAxisLine / 2
                .PeGrid.Option.ShowTickMarkY = ShowTickMarks.TicksInside
                If Pesgo1.PePlot.RYAxisComparisonSubsets = 0 Then 'applies for YT, YT2 graphs for regular plots, not fast plots
                    .PeGrid.Configure.ManualRYAxisTick = .PeGrid.Configure.ManualYAxisTick
                    .PeGrid.Configure.ManualRYAxisLine = .PeGrid.Configure.ManualYAxisLine
                    .PeGrid.Option.ShowTickMarkRY = .PeGrid.Option.ShowTickMarkY
                End If
            Else
                dblAbs = System.Math.Abs(.PeGrid.Zoom.MaxY)
                If System.Math.Abs(.PeGrid.Zoom.MinY) > dblAbs Then dblAbs = System.Math.Abs(.PeGrid.Zoom.MinY)
                ' Whole-number mode sets the interval from the rounded zoom minimum. intJ stays 0
                ' in this branch, which hides the ticks below.
                If .PeGrid.Configure.YAxisScaleControl = ScaleControl.FixedWholeNumbers Then
                    lngBase = CShort(.PeGrid.Zoom.MinY + 0.499999) 'set smallest tick as whole number
                    lngYOrder = lngBase
                Else
                    dblNum = .PeGrid.Zoom.MaxY - .PeGrid.Zoom.MinY 'range in data
                    ' Same order and 1-2-5 search as AutoscaleYAxis, but read from the zoom
                    ' window.
                    lngYOrder = 10 ^ (Int(Math.Log(dblAbs) / Math.Log(10)) - 1) 'powers of ten, making base 1 less
                    While lngYOrder > dblNum : lngYOrder *= 0.1 : End While 'for small values of the range
                    intJ = 2
                    dblTemp = 2
                    Do
                        intI = CInt(-Int(-dblNum / lngYOrder))
                        If intI <= 12 Then Exit Do Else lngYOrder = lngYOrder * dblTemp
                        If dblTemp = 2 Then intJ = 2 : dblTemp = 2.5 Else intJ = 5 : dblTemp = 2
                    Loop While intI > 12
                End If
                .PeGrid.Configure.ManualYAxisLine = lngYOrder
                If intI > 8 Then
                    If intJ = 5 Then intJ = 2
                End If
                ' intJ is 0 only when the whole-number branch ran, since the search always leaves
                ' it at 2 or 5.
                If intJ = 0 Then
                    .PeGrid.Option.ShowTickMarkY = ShowTickMarks.TicksHide
                Else
                    .PeGrid.Option.ShowTickMarkY = ShowTickMarks.TicksInside
                    .PeGrid.Configure.ManualYAxisTick = .PeGrid.Configure.ManualYAxisLine / intJ
                End If
                ' Ceiling and floor to whole intervals. Unlike the unzoomed routine, an end
                ' already on a multiple stays put and no margin or nudge is added. For example, a
                ' zoom of 0.3 to 4.1 with interval 0.5 becomes 0 to 4.5.
                .PeGrid.Zoom.MaxY = (-Int(-.PeGrid.Zoom.MaxY / lngYOrder)) * lngYOrder
                .PeGrid.Zoom.MinY = Int(.PeGrid.Zoom.MinY / lngYOrder) * lngYOrder
                ' The right axis follows the zoomed left axis when no subsets are plotted against
                ' it.
                If Pesgo1.PePlot.RYAxisComparisonSubsets = 0 Then 'applies for YT, YT2 graphs for regular plots, not fast plots
                    .PeGrid.Zoom.MaxRY = .PeGrid.Zoom.MaxY
                    .PeGrid.Zoom.MinRY = .PeGrid.Zoom.MinY
                    .PeGrid.Configure.ManualRYAxisTick = .PeGrid.Configure.ManualYAxisTick
                    .PeGrid.Configure.ManualRYAxisLine = .PeGrid.Configure.ManualYAxisLine
                    .PeGrid.Option.ShowTickMarkRY = .PeGrid.Option.ShowTickMarkY
                End If
                FormatYTicsZoomed(Pesgo1)
            End If
        End With
    End Sub
    ''' <summary>
    ''' Undoes AutoscaleZoomedAxes. It writes back the spacing and label settings saved on the first
    ''' zoom, re-mirrors X to the top axis and, with no right-axis subsets, Y to the right axis. It
    ''' then rebuilds the image and clears mblnAlreadyZoomed, so the next zoom saves afresh.
    ''' </summary>
    Public Sub RestoreAfterZoom(ByRef Pesgo1 As MyControls.MyPesgo)
        With Pesgo1
            .PeGrid.Configure.ManualXAxisLine = mdblXMajorTick
            .PeGrid.Configure.ManualXAxisTick = mdblXMinorTick
            .PeGrid.Configure.ManualYAxisLine = mdblYMajorTick
            .PeGrid.Configure.ManualYAxisTick = mdblYMinorTick
            .XAxisScientific = mblnXWasScientific
            .XTicDecimals = mintXDecimals
            .XLabelFormat = mstrXLabelFormat
            .YAxisScientific = mblnYWasScientific
            .YTicDecimals = mintYDecimals
            .YLabelFormat = mstrYLabelFormat
            ' Saved right-axis settings are used only when the right axis has its own subsets,
            ' which is also when AutoscaleZoomedRYAxis saves them.
            If .PePlot.RYAxisComparisonSubsets > 0 Then
                .PeGrid.Configure.ManualRYAxisLine = mdblRYMajorTick
                .PeGrid.Configure.ManualRYAxisTick = mdblRYMinorTick
                .RYAxisScientific = mblnRYWasScientific
                .RYTicDecimals = mintRYDecimals
                .RYLabelFormat = mstrRYLabelFormat
            End If
            .PeGrid.Configure.ManualTXAxisLine = .PeGrid.Configure.ManualXAxisLine : .PeGrid.Configure.ManualTXAxisTick = .PeGrid.Configure.ManualXAxisTick
            If .PePlot.RYAxisComparisonSubsets = 0 Then
                .PeGrid.Configure.ManualRYAxisLine = .PeGrid.Configure.ManualYAxisLine : .PeGrid.Configure.ManualRYAxisTick = .PeGrid.Configure.ManualYAxisTick
            End If
            .PeFunction.PartialReinitializeResetImage()
            mblnAlreadyZoomed = False
        End With
    End Sub
    ''' <summary>
    ''' X-axis counterpart of AutoscaleZoomedYAxis that keeps the top axis in step. With rounding
    ''' on, the floored zoom minimum is also scaled by 0.999999, which lowers a positive minimum and
    ''' raises a negative one slightly.
    ''' </summary>
    Public Sub AutoscaleZoomedXAxis(ByRef Pesgo1 As MyControls.MyPesgo)
        Dim dblAbs As Double, shtI As Integer
        Dim lngBase As Double, lngXOrder As Double, dblTemp As Double
        ' First zoom only: keeps the unzoomed X settings for RestoreAfterZoom.
        If mblnAlreadyZoomed = False Then
            With Pesgo1
                mdblXMajorTick = .PeGrid.Configure.ManualXAxisLine
                mdblXMinorTick = .PeGrid.Configure.ManualXAxisTick
                mblnXWasScientific = .XAxisScientific
                mintXDecimals = .XTicDecimals
                mstrXLabelFormat = .XLabelFormat
            End With
        End If
        With Pesgo1
            Dim dblMaxX As Double, dblMinX As Double, intI As Integer, intJ As Integer
            Dim dblNum As Double, dblCurrentInterval As Double
            If .RoundOnZoom = False Then
                ' Rounding off: five major and ten minor divisions across the zoom window as
                ' drawn.
                .PeGrid.Configure.ManualXAxisLine = (.PeGrid.Zoom.MaxX - .PeGrid.Zoom.MinX) / 5
                .PeGrid.Configure.ManualXAxisTick = .PeGrid.Configure.ManualXAxisLine / 2
                .PeGrid.Option.ShowTickMarkX = ShowTickMarks.TicksInside
                .PeGrid.Configure.ManualTXAxisTick = .PeGrid.Configure.ManualXAxisTick
                .PeGrid.Configure.ManualTXAxisLine = .PeGrid.Configure.ManualXAxisLine
                .PeGrid.Option.ShowTickMarkTX = .PeGrid.Option.ShowTickMarkX
            Else
                dblAbs = System.Math.Abs(.PeGrid.Zoom.MaxX)
                If System.Math.Abs(.PeGrid.Zoom.MinX) > dblAbs Then dblAbs = System.Math.Abs(.PeGrid.Zoom.MinX)
                ' Whole-number interval from the rounded zoom minimum; intJ stays 0, so ticks are
                ' hidden below.
                If .PeGrid.Configure.XAxisScaleControl = ScaleControl.FixedWholeNumbers Then
                    lngBase = CShort(.PeGrid.Zoom.MinX + 0.499999) 'set smallest tick as whole number
                    lngXOrder = lngBase
                Else
                    dblNum = .PeGrid.Zoom.MaxX - .PeGrid.Zoom.MinX 'range in data
                    ' Same order and 1-2-5 search as the Y routine, capped at 12 intervals.
                    lngXOrder = 10 ^ (Int(Math.Log(dblAbs) / Math.Log(10)) - 1) 'handles powers of 10, makes base 1 less
                    While lngXOrder > dblNum : lngXOrder *= 0.1 : End While 'for small values of the range
                    intJ = 2
                    dblTemp = 2
                    Do
                        intI = CInt(-Int(-dblNum / lngXOrder))
                        If intI <= 12 Then Exit Do Else lngXOrder = lngXOrder * dblTemp
                        If dblTemp = 2 Then intJ = 2 : dblTemp = 2.5 Else intJ = 5 : dblTemp = 2
                    Loop While intI > 12
                End If
                .PeGrid.Configure.ManualXAxisLine = lngXOrder
                If intI > 8 Then
                    If intJ = 5 Then intJ = 2
                Else
                End If
                If intJ = 0 Then
                    .PeGrid.Option.ShowTickMarkX = ShowTickMarks.TicksHide
                Else
                    .PeGrid.Option.ShowTickMarkX = ShowTickMarks.TicksInside
                    .PeGrid.Configure.ManualXAxisTick = .PeGrid.Configure.ManualXAxisLine / intJ
                End If
                ' Ceiling of the zoom maximum to a whole interval.
                .PeGrid.Zoom.MaxX = (-Int(-.PeGrid.Zoom.MaxX / lngXOrder)) * lngXOrder
                .PeGrid.Zoom.MinX = 0.999999 * Int(.PeGrid.Zoom.MinX / lngXOrder) * lngXOrder
                ' The top axis zoom limits and spacing follow the bottom axis.
                .PeGrid.Zoom.MaxTX = .PeGrid.Zoom.MaxX
                .PeGrid.Zoom.MinTX = .PeGrid.Zoom.MinX
                .PeGrid.Configure.ManualTXAxisTick = .PeGrid.Configure.ManualXAxisTick
                .PeGrid.Configure.ManualTXAxisLine = .PeGrid.Configure.ManualXAxisLine
                .PeGrid.Option.ShowTickMarkTX = .PeGrid.Option.ShowTickMarkX
                ' Labels are formatted from the rounded zoom limits.
                FormatXTicsZoomed(Pesgo1)
            End If
        End With
    End Sub
    ''' <summary>
    ''' Fills 224 subset colors for the 3D control in seven bands of 32: blue-green brightening,
    ''' green darkening, red brightening, yellow darkening, magenta brightening, blue darkening and
    ''' a gray ramp. Every channel stays within 0 to 255; for example, the first band runs from
    ''' RGB(0,31,95) to RGB(0,248,250). RGB builds an OLE color, which FromOle converts.
    ''' </summary>
    Public Sub InitWaterfallGradient(ByRef pe3do1 As Gigasoft.ProEssentials.Pe3do)
        Dim intI As Integer, intJ As Integer
        For intI = 0 To 31
            pe3do1.PePlot.SubsetColors(intI) = ColorTranslator.FromOle(RGB(0, 31 + intI * 7, 95 + intI * 5))
        Next intI
        ' intJ counts down, so this band runs from bright (green 250) to dark (95).
        For intI = 0 To 31
            intJ = 31 - intI
            pe3do1.PePlot.SubsetColors(32 + intI) = ColorTranslator.FromOle(RGB(0, 95 + intJ * 5, 0))
        Next intI
        ' Red rises from 127 to 251.
        For intI = 0 To 31
            pe3do1.PePlot.SubsetColors(64 + intI) = ColorTranslator.FromOle(RGB(127 + intI * 4, 0, 0))
        Next intI
        ' Red and green together fall from 251 to 127.
        For intI = 0 To 31
            intJ = 31 - intI
            pe3do1.PePlot.SubsetColors(96 + intI) = ColorTranslator.FromOle(RGB(127 + intJ * 4, 127 + intJ * 4, 0))
        Next intI
        ' Red and blue together rise from 127 to 251.
        For intI = 0 To 31
            pe3do1.PePlot.SubsetColors(128 + intI) = ColorTranslator.FromOle(RGB(127 + intI * 4, 0, 127 + intI * 4))
        Next intI
        ' Blue falls from 250 to 95.
        For intI = 0 To 31
            intJ = 31 - intI
            pe3do1.PePlot.SubsetColors(160 + intI) = ColorTranslator.FromOle(RGB(0, 0, 95 + intJ * 5))
        Next intI
        ' Gray rises from 63 to 218.
        For intI = 0 To 31
            pe3do1.PePlot.SubsetColors(192 + intI) = ColorTranslator.FromOle(RGB(63 + intI * 5, 63 + intI * 5, 63 + intI * 5))
        Next intI
    End Sub
    ''' <summary>
    ''' Blanks a 2D graph: clears titles and axis labels, hides both main axes and zeroes the data,
    ''' then rebuilds and repaints the control.
    ''' </summary>
    Public Sub ClearGraph(ByRef Pesgo1 As MyControls.MyPesgo)
        With Pesgo1
            .PeString.MainTitle = ""
            .PeString.SubTitle = ""
            .PeGrid.Option.ShowYAxis = ShowAxis.Empty
            .PeGrid.Option.ShowXAxis = ShowAxis.Empty
            .PeData.Y(0, -1) = 0
            .PeData.X(0, -1) = 0
            .PeString.YAxisLabel = ""
            .PeString.XAxisLabel = ""
            .PeFunction.ReinitializeResetImage()
            .Refresh()
        End With
    End Sub
    ''' <summary>
    ''' MouseUp for charts with two vertical markers and one horizontal marker. After
    ''' MarkerMouseUpPart1 clamps the release point, the dragged marker's annotation value is set
    ''' from it and its picture box is hidden.
    ''' </summary>
    Public Sub MarkerMouseUp2V1H(ByRef X As Single, ByRef Y As Single, ByRef fX As Double, ByRef fY As Double, ByRef pbVMarker As PictureBox, ByRef pbHMarker As PictureBox, ByRef Pesgo1 As MyControls.MyPesgo, ByRef lblPrompt As Label)
        Dim PX As Integer, PY As Integer
        If gintMarkerDragged = 0 Then Exit Sub
        ' fX and fY come back as the data coordinates of the clamped release point; the caller
        ' also receives them through the ByRef arguments.
        MarkerMouseUpPart1(X, Y, fX, fY, PX, PY, Pesgo1)
        Select Case gintMarkerDragged
            Case 1, 2 'vertical markers
                Pesgo1.PeAnnotation.Line.XAxis(gintMarkerDragged - 1) = fX
                pbVMarker.Visible = False
            Case 3 'horizontal marker
                Pesgo1.PeAnnotation.Line.YAxis(0) = fY
                pbHMarker.Visible = False
        End Select
        lblPrompt.Text = ""
    End Sub
    ''' <summary>
    ''' MouseUp for charts with vertical markers only, where drag state 1 or 2 selects annotation
    ''' index 0 or 1.
    ''' </summary>
    Public Sub MarkerMouseUp(ByRef X As Single, ByRef Y As Single, ByRef fX As Double, ByRef fY As Double, ByRef pbVMarker As PictureBox, ByRef Pesgo1 As MyControls.MyPesgo, ByRef lblPrompt As Label)
        Dim PX As Integer, PY As Integer
        If gintMarkerDragged = 0 Then Exit Sub
        MarkerMouseUpPart1(X, Y, fX, fY, PX, PY, Pesgo1)
        Pesgo1.PeAnnotation.Line.XAxis(gintMarkerDragged - 1) = fX
        pbVMarker.Visible = False
        lblPrompt.Text = ""
    End Sub
    ''' <summary>
    ''' The order is 2, 4, 6, 8, 10, then 3, 5, 7, 9, 11, then 0 and 1.
    ''' </summary>
    Private Sub InitPointTypes()
        'default point types for 3DSurface and 2DMap
        DefaultPointTypes(0) = 2 : DefaultPointTypes(1) = 4 : DefaultPointTypes(2) = 6 : DefaultPointTypes(3) = 8 : DefaultPointTypes(4) = 10 : DefaultPointTypes(5) = 3 : DefaultPointTypes(6) = 5 : DefaultPointTypes(7) = 7 : DefaultPointTypes(8) = 9 : DefaultPointTypes(9) = 11 : DefaultPointTypes(10) = 0 : DefaultPointTypes(11) = 1
    End Sub
    ''' <summary>
    ''' Prompts for a new X axis label, prefilled with the current one. InputBox returns an empty
    ''' string both for Cancel and for an empty entry, so either leaves the label unchanged; a
    ''' single space blanks it, as the prompt says.
    ''' </summary>
    Public Sub EditXAxisLabel(ByVal sender As MyControls.MyPesgo)
        Dim strTempA As String
        strTempA = InputBox("Edit the X axis label. Enter a space character for a blank label.", , sender.PeString.XAxisLabel)
        If strTempA = "" Then Exit Sub
        sender.PeString.XAxisLabel = strTempA
        sender.Refresh()
    End Sub
    ''' <summary>
    ''' Y axis counterpart of EditXAxisLabel, with the same empty-input rule.
    ''' </summary>
    Public Sub EditYAxisLabel(ByVal sender As MyControls.MyPesgo)
        Dim strTempA As String
        strTempA = InputBox("Edit the Y axis label. Enter a space character for a blank label.", , sender.PeString.YAxisLabel)
        If strTempA = "" Then Exit Sub
        sender.PeString.YAxisLabel = strTempA
        sender.Refresh()
    End Sub
    ''' <summary>
    ''' Chooses how X axis numbers are shown from the manual limits. In whole-number mode, limits
    ''' below -5 or above 6 switch to scientific with one decimal, and otherwise the settings are
    ''' left unchanged. In other modes, scientific is used when either end reaches 100000 in size or
    ''' both ends are under 0.0001. The decimal count then follows the span relative to the largest
    ''' end, so closely spaced large values get more digits.
    ''' </summary>
    Public Sub FormatXTics(ByRef pesgo1 As MyControls.MyPesgo)
        Dim dblAbs As Single
        If pesgo1.PeGrid.Configure.XAxisScaleControl = ScaleControl.FixedWholeNumbers Then
            If pesgo1.PeGrid.Configure.ManualMinX < -5 Or pesgo1.PeGrid.Configure.ManualMaxX > 6 Then
                pesgo1.XAxisScientific = True : pesgo1.XTicDecimals = 1 '0.2E+#
            Else

            End If
        Else
            If (System.Math.Abs(pesgo1.PeGrid.Configure.ManualMinX) >= 100000) Or (System.Math.Abs(pesgo1.PeGrid.Configure.ManualMaxX) >= 100000) Then
                pesgo1.XAxisScientific = True
            ElseIf (System.Math.Abs(pesgo1.PeGrid.Configure.ManualMinX) < 0.0001) And (System.Math.Abs(pesgo1.PeGrid.Configure.ManualMaxX) < 0.0001) Then
                pesgo1.XAxisScientific = True
            Else
                pesgo1.XAxisScientific = False
            End If
            ' Relative span is (max - min) / largest |end|. For 0 to 200000 it is 1, so log10 is 0
            ' and there is 1 decimal (format 0.0E-0#). For 100000 to 101000 it is about 0.0099,
            ' log10 is about -2.004 and Int gives -3, so there are 4 decimals.
            dblAbs = CSng((pesgo1.PeGrid.Configure.ManualMaxX - pesgo1.PeGrid.Configure.ManualMinX) / Math.Max(System.Math.Abs(pesgo1.PeGrid.Configure.ManualMaxX), System.Math.Abs(pesgo1.PeGrid.Configure.ManualMinX)))
            If pesgo1.XAxisScientific = True Then
                pesgo1.XTicDecimals = CInt(-Int(Math.Log10(dblAbs)) + 1)
                If pesgo1.XTicDecimals < 0 Then pesgo1.XTicDecimals = 0
                ' The format is "0." followed by that many zeros and the exponent part, or a bare
                ' mantissa with an exponent when there are no decimals.
                If pesgo1.XTicDecimals = 0 Then pesgo1.XLabelFormat = "0E-0#" Else pesgo1.XLabelFormat = "0." & New String("0"c, pesgo1.XTicDecimals) & "E-0#"
            Else

            End If
        End If
    End Sub
    ''' <summary>
    ''' Y counterpart of FormatXTics, using the manual Y limits.
    ''' </summary>
    Public Sub FormatYTics(ByRef pesgo1 As MyControls.MyPesgo)
        Dim dblAbs As Single
        'formatting Y tics
        If pesgo1.PeGrid.Configure.YAxisScaleControl = ScaleControl.FixedWholeNumbers Then
            If pesgo1.PeGrid.Configure.ManualMinY < -5 Or pesgo1.PeGrid.Configure.ManualMaxY > 6 Then
                pesgo1.YAxisScientific = True : pesgo1.YTicDecimals = 1 '0.2E+#
            Else
            End If
        Else
            If (System.Math.Abs(pesgo1.PeGrid.Configure.ManualMinY) >= 100000) Or (System.Math.Abs(pesgo1.PeGrid.Configure.ManualMaxY) >= 100000) Then
                pesgo1.YAxisScientific = True
            ElseIf (System.Math.Abs(pesgo1.PeGrid.Configure.ManualMinY) < 0.0001) And (System.Math.Abs(pesgo1.PeGrid.Configure.ManualMaxY) < 0.0001) Then
                pesgo1.YAxisScientific = True
            Else
                pesgo1.YAxisScientific = False
            End If
            dblAbs = CSng((pesgo1.PeGrid.Configure.ManualMaxY - pesgo1.PeGrid.Configure.ManualMinY) / Math.Max(System.Math.Abs(pesgo1.PeGrid.Configure.ManualMaxY), System.Math.Abs(pesgo1.PeGrid.Configure.ManualMinY)))
            If pesgo1.YAxisScientific = True Then
                pesgo1.YTicDecimals = CInt(-Int(Math.Log10(dblAbs)) + 1)
                If pesgo1.YTicDecimals < 0 Then pesgo1.YTicDecimals = 0
                If pesgo1.YTicDecimals = 0 Then pesgo1.YLabelFormat = "0E-0#" Else pesgo1.YLabelFormat = "0." & New String("0"c, pesgo1.YTicDecimals) & "E-0#"
            Else
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same rules as FormatYTics, applied to the zoom window limits instead of the manual ones.
    ''' </summary>
    Public Sub FormatYTicsZoomed(ByRef pesgo1 As MyControls.MyPesgo)
        Dim dblAbs As Single
        'formatting Y tics
        If pesgo1.PeGrid.Configure.YAxisScaleControl = ScaleControl.FixedWholeNumbers Then
            If pesgo1.PeGrid.Zoom.MinY < -5 Or pesgo1.PeGrid.Zoom.MaxY > 6 Then
                pesgo1.YAxisScientific = True : pesgo1.YTicDecimals = 1 '0.2E+#
            Else
            End If
        Else
            If (System.Math.Abs(pesgo1.PeGrid.Zoom.MinY) >= 100000) Or (System.Math.Abs(pesgo1.PeGrid.Zoom.MaxY) >= 100000) Then
                pesgo1.YAxisScientific = True
            ElseIf (System.Math.Abs(pesgo1.PeGrid.Zoom.MinY) < 0.0001) And (System.Math.Abs(pesgo1.PeGrid.Zoom.MaxY) < 0.0001) Then
                pesgo1.YAxisScientific = True
            Else
                pesgo1.YAxisScientific = False
            End If
            dblAbs = CSng((pesgo1.PeGrid.Zoom.MaxY - pesgo1.PeGrid.Zoom.MinY) / Math.Max(System.Math.Abs(pesgo1.PeGrid.Zoom.MaxY), System.Math.Abs(pesgo1.PeGrid.Zoom.MinY)))
            If pesgo1.YAxisScientific = True Then
                pesgo1.YTicDecimals = CInt(-Int(Math.Log10(dblAbs)) + 1)
                If pesgo1.YTicDecimals < 0 Then pesgo1.YTicDecimals = 0
                If pesgo1.YTicDecimals = 0 Then pesgo1.YLabelFormat = "0E-0#" Else pesgo1.YLabelFormat = "0." & New String("0"c, pesgo1.YTicDecimals) & "E-0#"
            Else
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same rules as FormatXTics, applied to the zoom window's X limits.
    ''' </summary>
    Public Sub FormatXTicsZoomed(ByRef pesgo1 As MyControls.MyPesgo)
        Dim dblAbs As Single
        'formatting X tics
        If pesgo1.PeGrid.Configure.XAxisScaleControl = ScaleControl.FixedWholeNumbers Then
            If pesgo1.PeGrid.Zoom.MinX < -5 Or pesgo1.PeGrid.Zoom.MaxX > 6 Then
                pesgo1.XAxisScientific = True : pesgo1.XTicDecimals = 1 '0.2E+#
            Else
            End If
        Else
            If (System.Math.Abs(pesgo1.PeGrid.Zoom.MinX) >= 100000) Or (System.Math.Abs(pesgo1.PeGrid.Zoom.MaxX) >= 100000) Then
                pesgo1.XAxisScientific = True
            ElseIf (System.Math.Abs(pesgo1.PeGrid.Zoom.MinX) < 0.0001) And (System.Math.Abs(pesgo1.PeGrid.Zoom.MaxX) < 0.0001) Then
                pesgo1.XAxisScientific = True
            Else
                pesgo1.XAxisScientific = False
            End If
            dblAbs = CSng((pesgo1.PeGrid.Zoom.MaxX - pesgo1.PeGrid.Zoom.MinX) / Math.Max(System.Math.Abs(pesgo1.PeGrid.Zoom.MaxX), System.Math.Abs(pesgo1.PeGrid.Zoom.MinX)))
            If pesgo1.XAxisScientific = True Then
                pesgo1.XTicDecimals = CInt(-Int(Math.Log10(dblAbs)) + 1)
                If pesgo1.XTicDecimals < 0 Then pesgo1.XTicDecimals = 0
                If pesgo1.XTicDecimals = 0 Then pesgo1.XLabelFormat = "0E-0#" Else pesgo1.XLabelFormat = "0." & New String("0"c, pesgo1.XTicDecimals) & "E-0#"
            Else
            End If
        End If
    End Sub
    ''' <summary>
    ''' Handles clicks on the custom popup menu items added by SetGraphDefaults, by item index.
    ''' </summary>
    Friend Sub ProcessCustomMenu(ByVal e As Gigasoft.ProEssentials.EventArg.CustomMenuEventArgs, ByVal pesgo1 As MyControls.MyPesgo)
        Select Case e.MenuIndex
            ' Display Mouse Coordinates: toggles a data-square cursor with a tracking prompt and
            ' flips the check mark to match.
            Case 0
                If pesgo1.PeUserInterface.Menu.CustomMenuState(e.MenuIndex, 0) = CustomMenuState.Checked Then
                    pesgo1.PeUserInterface.Cursor.PromptTracking = False
                    pesgo1.PeUserInterface.Cursor.Mode = CursorMode.NoCursor
                    pesgo1.PeUserInterface.Menu.CustomMenuState(e.MenuIndex, 0) = CustomMenuState.UnChecked
                Else
                    pesgo1.PeUserInterface.Cursor.PromptTracking = True
                    pesgo1.PeUserInterface.Cursor.Mode = CursorMode.DataSquare
                    pesgo1.PeUserInterface.Menu.CustomMenuState(e.MenuIndex, 0) = CustomMenuState.Checked
                End If
            ' Round Axis Scales After Zoom: flips RoundOnZoom, which the AutoscaleZoomed routines
            ' read on the next zoom, and keeps the check mark in sync.
            Case 1
                If pesgo1.RoundOnZoom Then
                    pesgo1.RoundOnZoom = False
                    pesgo1.PeUserInterface.Menu.CustomMenuState(e.MenuIndex, 0) = CustomMenuState.UnChecked
                Else
                    pesgo1.RoundOnZoom = True
                    pesgo1.PeUserInterface.Menu.CustomMenuState(e.MenuIndex, 0) = CustomMenuState.Checked
                End If
            ' Print: the graph is prepared, printed in landscape, and then the screen image is
            ' rebuilt and repainted.
            Case 3
                pesgo1.PeFunction.PartialReinitialize()
                pesgo1.PeFunction.PrintGraph(0, 0, DefOrientation.Landscape)
                pesgo1.PeFunction.ReinitializeResetImage()
                pesgo1.Refresh()
            ' Clears submenus 1 and 2, then checks the one chosen, so those two act as a pick-one
            ' group.
            Case 4
                pesgo1.PeUserInterface.Menu.CustomMenuState(e.MenuIndex, 1) = CustomMenuState.UnChecked
                pesgo1.PeUserInterface.Menu.CustomMenuState(e.MenuIndex, 2) = CustomMenuState.UnChecked
                pesgo1.PeUserInterface.Menu.CustomMenuState(e.MenuIndex, e.SubmenuIndex) = CustomMenuState.Checked
        End Select
    End Sub
    ''' <summary>
    ''' Assigns a 17-step color scale to subsets StartIndex through StartIndex + 16, running blue,
    ''' green, gray, yellow, red with three blends between each pair. It also assigns a matching
    ''' shade scale from white to black.
    ''' </summary>
    Public Sub SetContoursForResiduals(ByVal StartIndex As Integer, ByVal pesgo1 As MyControls.MyPesgo)
        Dim intI As Integer, intTemp As Integer
        pesgo1.PeColor.SubsetColors(StartIndex) = Color.FromArgb(0, 0, 255)
        ' Blue to green: (0,64,191), (0,128,127), (0,192,63).
        For intI = 1 To 3
            pesgo1.PeColor.SubsetColors(intI + StartIndex) = Color.FromArgb(0, 64 * intI, 255 - 64 * intI)
        Next intI
        pesgo1.PeColor.SubsetColors(4 + StartIndex) = Color.FromArgb(0, 255, 0)
        ' Green fading toward gray-green: (40,231,40), (80,207,80), (120,183,120).
        For intI = 1 To 3
            pesgo1.PeColor.SubsetColors(intI + 4 + StartIndex) = Color.FromArgb(40 * intI, 255 - 24 * intI, 40 * intI)
        Next intI
        pesgo1.PeColor.SubsetColors(8 + StartIndex) = Color.FromArgb(159, 159, 159)
        ' Gray to yellow: (191,191,106), (223,223,53), (255,255,0). The last equals the yellow set
        ' at offset 12.
        For intI = 1 To 3
            pesgo1.PeColor.SubsetColors(intI + 8 + StartIndex) = Color.FromArgb(159 + 32 * intI, 159 + 32 * intI, 159 - 53 * intI)
        Next intI
        pesgo1.PeColor.SubsetColors(12 + StartIndex) = Color.FromArgb(255, 255, 0)
        ' Yellow to red through orange, with green falling through 191, 127 and 63.
        For intI = 1 To 3
            pesgo1.PeColor.SubsetColors(intI + 12 + StartIndex) = Color.FromArgb(255, 255 - 64 * intI, 0)
        Next intI
        pesgo1.PeColor.SubsetColors(16 + StartIndex) = Color.FromArgb(255, 0, 0)
        pesgo1.PeColor.SubsetShades(StartIndex) = Color.White
        ' Shades drop by 10 from 245 at offset 1 to 145 at offset 11, then by 29 to 116, 87, 58
        ' and 29 at offsets 12 to 15, ending in black at 16.
        For intI = 1 To 11
            intTemp = 255 - intI * 10
            pesgo1.PeColor.SubsetShades(intI + StartIndex) = Color.FromArgb(intTemp, intTemp, intTemp)
        Next intI
        For intI = 12 To 15
            intTemp = 145 - (intI - 11) * 29
            pesgo1.PeColor.SubsetShades(intI + StartIndex) = Color.FromArgb(intTemp, intTemp, intTemp)
        Next intI
        pesgo1.PeColor.SubsetShades(16 + StartIndex) = Color.Black
    End Sub
    ''' <summary>
    ''' Right Y counterpart of AutoscaleYAxis, for charts whose comparison subsets are plotted
    ''' against that axis. It uses a 1-2-5 interval with at most 12 parts, outward rounding, the 3 %
    ''' margin rule, the outward nudge and a swap for an inverted axis, then calls FormatRYTics.
    ''' </summary>
    Public Sub AutoscaleRYAxis(ByRef Pesgo1 As MyControls.MyPesgo)
        On Error Resume Next 'in case too few data points
        Dim dblAbs As Double, shtI As Integer
        Dim lngBase As Double, lngRYOrder As Double, dblTemp As Double
        With Pesgo1
            .PeGrid.Configure.ManualScaleControlRY = ManualScaleControl.MinMax 'Set the Manual Parameters to Smart Lines
            .PeGrid.Configure.ManualRYAxisTicknLine = True 'we will be setting manual axis tic and ticks
            Dim dblMaxRY As Double, dblMinRY As Double, intI As Integer, intJ As Integer
            Dim dblNum As Double 'ranges
            dblMaxRY = .PeGrid.Configure.ManualMaxRY
            dblMinRY = .PeGrid.Configure.ManualMinRY
            dblNum = dblMaxRY - dblMinRY 'range in data
            'divide by base: only way to get max number of digits (order) in axis tic labels 
            dblAbs = System.Math.Abs(.PeGrid.Configure.ManualMaxRY) : If System.Math.Abs(.PeGrid.Configure.ManualMinRY) > dblAbs Then dblAbs = System.Math.Abs(.PeGrid.Configure.ManualMinRY)
            If .PeGrid.Configure.RYAxisScaleControl = ScaleControl.FixedWholeNumbers Then
                lngBase = CShort(.PeGrid.Configure.ManualMinRY + 0.499999) 'set smallest tick as whole number
            Else
                ' The order is one decade below the largest end, then reduced while it exceeds the
                ' range, as in AutoscaleYAxis.
                lngRYOrder = 10 ^ (Int(Math.Log(dblAbs) / Math.Log(10)) - 1)
                intJ = 2
                While lngRYOrder > dblNum : lngRYOrder = lngRYOrder / 10 : End While 'handles small values of the range
                dblTemp = 2
                Do
                    intI = CInt(-Int(-dblNum / lngRYOrder))
                    If intI <= 12 Then Exit Do Else lngRYOrder = lngRYOrder * dblTemp
                    If dblTemp = 2 Then intJ = 2 : dblTemp = 2.5 Else intJ = 5 : dblTemp = 2
                Loop While intI > 12
                lngBase = lngRYOrder
            End If
            .PeGrid.Configure.ManualRYAxisLine = lngBase
            If intI > 8 Then
                If intJ = 5 Then intJ = 2
            Else
            End If
            .PeGrid.Configure.ManualRYAxisTick = .PeGrid.Configure.ManualRYAxisLine / intJ
            ' Same Fix-plus-one top and floor bottom rounding as AutoscaleYAxis.
            .PeGrid.Configure.ManualMaxRY = (Fix(.PeGrid.Configure.ManualMaxRY / lngBase) + 1) * lngBase
            .PeGrid.Configure.ManualMinRY = Int(.PeGrid.Configure.ManualMinRY / lngBase) * lngBase
            If (.PeGrid.Configure.ManualMaxRY - dblMaxRY) / (.PeGrid.Configure.ManualMaxRY - .PeGrid.Configure.ManualMinRY) < ExtraRange Then
                If intI > 7 Then .PeGrid.Configure.ManualMaxRY += lngBase
            End If
            If (dblMinRY - .PeGrid.Configure.ManualMinRY) / (.PeGrid.Configure.ManualMaxRY - .PeGrid.Configure.ManualMinRY) < ExtraRange Then
                If intI > 7 Then .PeGrid.Configure.ManualMinRY -= lngBase
            End If
            ' Here zero counts as nonpositive and is multiplied by 1.000001, which leaves it zero.
            If .PeGrid.Configure.ManualMinRY > 0 Then
                .PeGrid.Configure.ManualMinRY *= 0.999999
            Else
                .PeGrid.Configure.ManualMinRY *= 1.000001
            End If
            If .PeGrid.Configure.ManualMaxRY > 0 Then
                .PeGrid.Configure.ManualMaxRY *= 1.000001
            Else
                .PeGrid.Configure.ManualMaxRY *= 0.999999
            End If
            ' Swaps the limits for an inverted right axis after all rounding.
            If .PeGrid.Option.InvertedRYAxis Then
                lngRYOrder = .PeGrid.Configure.ManualMaxRY : .PeGrid.Configure.ManualMaxRY = .PeGrid.Configure.ManualMinRY : .PeGrid.Configure.ManualMinRY = lngRYOrder
            End If
            FormatRYTics(Pesgo1)
        End With
    End Sub
    ''' <summary>
    ''' Right Y counterpart of FormatYTics, using the manual right-axis limits.
    ''' </summary>
    Public Sub FormatRYTics(ByRef pesgo1 As MyControls.MyPesgo)
        Dim dblAbs As Single
        'formatting Y tics
        If pesgo1.PeGrid.Configure.RYAxisScaleControl = ScaleControl.FixedWholeNumbers Then
            If pesgo1.PeGrid.Configure.ManualMinRY < -5 Or pesgo1.PeGrid.Configure.ManualMaxRY > 6 Then
                pesgo1.RYAxisScientific = True : pesgo1.RYTicDecimals = 1 '0.2E+#
            Else
            End If
        Else
            If (System.Math.Abs(pesgo1.PeGrid.Configure.ManualMinRY) >= 100000) Or (System.Math.Abs(pesgo1.PeGrid.Configure.ManualMaxRY) >= 100000) Then
                pesgo1.RYAxisScientific = True
            ElseIf (System.Math.Abs(pesgo1.PeGrid.Configure.ManualMinRY) < 0.0001) And (System.Math.Abs(pesgo1.PeGrid.Configure.ManualMaxRY) < 0.0001) Then
                pesgo1.RYAxisScientific = True
            Else
                pesgo1.RYAxisScientific = False
            End If
            dblAbs = CSng((pesgo1.PeGrid.Configure.ManualMaxRY - pesgo1.PeGrid.Configure.ManualMinRY) / Math.Max(System.Math.Abs(pesgo1.PeGrid.Configure.ManualMaxRY), System.Math.Abs(pesgo1.PeGrid.Configure.ManualMinRY)))
            If pesgo1.RYAxisScientific = True Then
                pesgo1.RYTicDecimals = CInt(-Int(Math.Log10(dblAbs)) + 1)
                If pesgo1.RYTicDecimals < 0 Then pesgo1.RYTicDecimals = 0
                If pesgo1.RYTicDecimals = 0 Then pesgo1.RYLabelFormat = "0E-0#" Else pesgo1.RYLabelFormat = "0." & New String("0"c, pesgo1.RYTicDecimals) & "E-0#"
            Else
            End If
        End If
    End Sub
    ''' <summary>
    ''' Right Y counterpart of AutoscaleZoomedYAxis, called only when subsets use the right axis. It
    ''' saves right-axis settings on the first zoom and formats labels from the zoom limits.
    ''' </summary>
    Public Sub AutoscaleZoomedRYAxis(ByRef Pesgo1 As MyControls.MyPesgo)
        Dim dblAbs As Double
        Dim lngBase As Double, lngRYOrder As Double, dblTemp As Double
        ' First zoom only: keeps the unzoomed right-axis settings for RestoreAfterZoom.
        If mblnAlreadyZoomed = False Then
            With Pesgo1
                mdblRYMajorTick = .PeGrid.Configure.ManualRYAxisLine
                mdblRYMinorTick = .PeGrid.Configure.ManualRYAxisTick
                mblnRYWasScientific = .RYAxisScientific
                mintRYDecimals = .RYTicDecimals
                mstrRYLabelFormat = .RYLabelFormat
            End With
        End If
        With Pesgo1
            Dim dblMaxRY As Double, dblMinRY As Double, shtI As Integer, shtJ As Integer
            Dim dblNum As Double 'ranges
            ' Rounding off: five major and ten minor divisions of the zoom window.
            If .RoundOnZoom = False Then
                .PeGrid.Configure.ManualRYAxisLine = (.PeGrid.Zoom.MaxRY - .PeGrid.Zoom.MinRY) / 5
                .PeGrid.Configure.ManualRYAxisTick = .PeGrid.Configure.ManualRYAxisLine / 2
                .PeGrid.Option.ShowTickMarkRY = ShowTickMarks.TicksInside
            Else
                dblAbs = System.Math.Abs(.PeGrid.Zoom.MaxRY) : If System.Math.Abs(.PeGrid.Zoom.MinRY) > dblAbs Then dblAbs = System.Math.Abs(.PeGrid.Zoom.MinRY)
                If .PeGrid.Configure.RYAxisScaleControl = ScaleControl.FixedWholeNumbers Then
                    lngBase = CShort(.PeGrid.Zoom.MinRY + 0.499999) 'set smallest tick as whole number
                Else
                    dblNum = .PeGrid.Zoom.MaxRY - .PeGrid.Zoom.MinRY 'range in data
                    ' Same order and 1-2-5 search as the left axis, with shtI and shtJ as the
                    ' interval count and split.
                    lngRYOrder = 10 ^ (Int(Math.Log(dblAbs) / Math.Log(10)) - 1) 'handles powers of 10, makes base 1 less
                    While lngRYOrder > dblNum : lngRYOrder *= 0.1 : End While 'for small values of the range
                    shtJ = 2 : dblTemp = 2
                    Do
                        shtI = CInt(-Int(-dblNum / lngRYOrder))
                        If shtI <= 12 Then Exit Do Else lngRYOrder = lngRYOrder * dblTemp
                        If dblTemp = 2 Then shtJ = 2 : dblTemp = 2.5 Else shtJ = 5 : dblTemp = 2
                    Loop While shtI > 12
                End If
                .PeGrid.Configure.ManualRYAxisLine = lngRYOrder
                If shtI > 8 Then
                    If shtJ = 5 Then shtJ = 2
                Else
                End If
                ' shtJ is 0 only after the whole-number branch, since the search always leaves it
                ' at 2 or 5; the ticks are then hidden.
                If shtJ = 0 Then
                    .PeGrid.Option.ShowTickMarkRY = ShowTickMarks.TicksHide
                Else
                    .PeGrid.Option.ShowTickMarkRY = ShowTickMarks.TicksInside
                    .PeGrid.Configure.ManualRYAxisTick = .PeGrid.Configure.ManualRYAxisLine / shtJ
                End If
                ' Ceiling and floor of the zoom limits to the interval, with no extra margin.
                .PeGrid.Zoom.MaxRY = (-Int(-.PeGrid.Zoom.MaxRY / lngRYOrder)) * lngRYOrder
                .PeGrid.Zoom.MinRY = Int(.PeGrid.Zoom.MinRY / lngRYOrder) * lngRYOrder
                FormatRYTicsZoomed(Pesgo1)
            End If
        End With
    End Sub
    ''' <summary>
    ''' Right Y counterpart of FormatYTicsZoomed, reading the zoomed right-axis limits.
    ''' </summary>
    Public Sub FormatRYTicsZoomed(ByRef pesgo1 As MyControls.MyPesgo)
        Dim dblAbs As Single
        'formatting RYTics
        If pesgo1.PeGrid.Configure.RYAxisScaleControl = ScaleControl.FixedWholeNumbers Then
            If pesgo1.PeGrid.Zoom.MinRY < -5 Or pesgo1.PeGrid.Zoom.MaxRY > 6 Then
                pesgo1.RYAxisScientific = True : pesgo1.RYTicDecimals = 1 '0.2E+#
            Else
            End If
        Else
            If (System.Math.Abs(pesgo1.PeGrid.Zoom.MinRY) >= 100000) Or (System.Math.Abs(pesgo1.PeGrid.Zoom.MaxRY) >= 100000) Then
                pesgo1.RYAxisScientific = True
            ElseIf (System.Math.Abs(pesgo1.PeGrid.Zoom.MinRY) < 0.0001) And (System.Math.Abs(pesgo1.PeGrid.Zoom.MaxRY) < 0.0001) Then
                pesgo1.RYAxisScientific = True
            Else
                pesgo1.RYAxisScientific = False
            End If
            dblAbs = CSng((pesgo1.PeGrid.Zoom.MaxRY - pesgo1.PeGrid.Zoom.MinRY) / Math.Max(System.Math.Abs(pesgo1.PeGrid.Zoom.MaxRY), System.Math.Abs(pesgo1.PeGrid.Zoom.MinRY)))
            If pesgo1.RYAxisScientific = True Then
                pesgo1.RYTicDecimals = CInt(-Int(Math.Log10(dblAbs)) + 1)
                If pesgo1.RYTicDecimals < 0 Then pesgo1.RYTicDecimals = 0
                If pesgo1.RYTicDecimals = 0 Then pesgo1.RYLabelFormat = "0E-0#" Else pesgo1.RYLabelFormat = "0." & New String("0"c, pesgo1.RYTicDecimals) & "E-0#"
            Else
            End If
        End If
    End Sub
    ''' <summary>
    ''' Assigns a 33-step color scale to subsets StartIndex through StartIndex + 32. It runs from
    ''' near-white to blue, then blue to green, green to yellow and yellow to red in steps of 32,
    ''' with a gray shade scale from 250 down to black.
    ''' </summary>
    Public Sub SetContoursFor2dPlot(ByVal StartIndex As Integer, ByVal pesgo1 As MyControls.MyPesgo)
        Dim intI As Integer, intTemp As Integer
        pesgo1.PeColor.SubsetColors(StartIndex) = Color.FromArgb(247, 247, 247)
        ' Near-white toward blue: red and green fall by 31 per step while blue rises by 1,
        ' reaching (30,30,254) at offset 7.
        For intI = 1 To 7
            pesgo1.PeColor.SubsetColors(intI + StartIndex) = Color.FromArgb(247 - 31 * intI, 247 - 31 * intI, 247 + intI)
        Next intI
        pesgo1.PeColor.SubsetColors(8 + StartIndex) = Color.FromArgb(0, 0, 255)
        ' Blue to green, from (0,32,223) up to (0,224,31).
        For intI = 1 To 7
            pesgo1.PeColor.SubsetColors(8 + intI + StartIndex) = Color.FromArgb(0, 32 * intI, 255 - 32 * intI)
        Next intI
        pesgo1.PeColor.SubsetColors(16 + StartIndex) = Color.FromArgb(0, 255, 0)
        ' Green to yellow, with red rising from 32 to 224.
        For intI = 1 To 7
            pesgo1.PeColor.SubsetColors(intI + 16 + StartIndex) = Color.FromArgb(32 * intI, 255, 0)
        Next intI
        pesgo1.PeColor.SubsetColors(24 + StartIndex) = Color.FromArgb(255, 255, 0)
        ' Yellow to red, with green falling from 223 to 31.
        For intI = 1 To 7
            pesgo1.PeColor.SubsetColors(intI + 24 + StartIndex) = Color.FromArgb(255, 255 - 32 * intI, 0)
        Next intI
        pesgo1.PeColor.SubsetColors(32 + StartIndex) = Color.FromArgb(255, 0, 0)
        ' Shades run from 250 to 150 in steps of 5 for offsets 0 to 20, then from 137 down to 7 in
        ' steps of 13 for offsets 21 to 31, then black.
        For intI = 0 To 20
            intTemp = 250 - intI * 5
            pesgo1.PeColor.SubsetShades(intI + StartIndex) = Color.FromArgb(intTemp, intTemp, intTemp)
        Next intI
        For intI = 21 To 31
            intTemp = 150 - (intI - 20) * 13
            pesgo1.PeColor.SubsetShades(intI + StartIndex) = Color.FromArgb(intTemp, intTemp, intTemp)
        Next intI
        pesgo1.PeColor.SubsetShades(32 + StartIndex) = Color.Black

    End Sub
    ''' <summary>
    ''' Same residual color and shade scale as the 2D overload, applied to the 3D control.
    ''' </summary>
    Public Sub SetContoursForResiduals(ByVal StartIndex As Integer, ByVal Pe3do1 As Gigasoft.ProEssentials.Pe3do)
        Dim intI As Integer, intTemp As Integer
        Pe3do1.PeColor.SubsetColors(StartIndex) = Color.FromArgb(0, 0, 255)
        For intI = 1 To 3
            Pe3do1.PeColor.SubsetColors(intI + StartIndex) = Color.FromArgb(0, 64 * intI, 255 - 64 * intI)
        Next intI
        Pe3do1.PeColor.SubsetColors(4 + StartIndex) = Color.FromArgb(0, 255, 0)
        For intI = 1 To 3
            Pe3do1.PeColor.SubsetColors(intI + 4 + StartIndex) = Color.FromArgb(40 * intI, 255 - 24 * intI, 40 * intI)
        Next intI
        Pe3do1.PeColor.SubsetColors(8 + StartIndex) = Color.FromArgb(159, 159, 159)
        For intI = 1 To 3
            Pe3do1.PeColor.SubsetColors(intI + 8 + StartIndex) = Color.FromArgb(159 + 32 * intI, 159 + 32 * intI, 159 - 53 * intI)
        Next intI
        Pe3do1.PeColor.SubsetColors(12 + StartIndex) = Color.FromArgb(255, 255, 0)
        For intI = 1 To 3
            Pe3do1.PeColor.SubsetColors(intI + 12 + StartIndex) = Color.FromArgb(255, 255 - 64 * intI, 0)
        Next intI
        Pe3do1.PeColor.SubsetColors(16 + StartIndex) = Color.FromArgb(255, 0, 0)
        Pe3do1.PeColor.SubsetShades(StartIndex) = Color.White
        For intI = 1 To 11
            intTemp = 255 - intI * 10
            Pe3do1.PeColor.SubsetShades(intI + StartIndex) = Color.FromArgb(intTemp, intTemp, intTemp)
        Next intI
        For intI = 12 To 15
            intTemp = 145 - (intI - 11) * 29
            Pe3do1.PeColor.SubsetShades(intI + StartIndex) = Color.FromArgb(intTemp, intTemp, intTemp)
        Next intI
        Pe3do1.PeColor.SubsetShades(16 + StartIndex) = Color.Black
    End Sub
End Module
