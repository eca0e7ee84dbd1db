' Plain stand-in for the Gigasoft ProEssentials charting control, written from the program's callers:
' what the 2-D (Pesgo) and 3-D (Pe3do) graphs share: the property groups, the events raised by
' mouse, keys and menu, zooming, and the layout that drawing and pixel/data mapping both use.
Imports System.Drawing.Printing
Imports Gigasoft.ProEssentials.Enums
Imports Gigasoft.ProEssentials.EventArg
Imports Gigasoft.ProEssentials.Structs

''' <summary>A value range on one axis, in drawing space (log10 of the value on a log axis).</summary>
Friend Structure Span
    Public Lo, Hi As Double, Log, Inv As Boolean
    Public Sub New(a As Double, b As Double, isLog As Boolean, inverted As Boolean)
        If Double.IsNaN(a) OrElse Double.IsInfinity(a) Then a = 0
        If Double.IsNaN(b) OrElse Double.IsInfinity(b) Then b = a + 1
        Lo = Math.Min(a, b) : Hi = Math.Max(a, b) : Log = isLog : Inv = inverted
        If Hi - Lo <= Math.Abs(Hi) * 0.000000000001 Then Lo -= 0.5 + Math.Abs(Lo) * 0.05 : Hi += 0.5 + Math.Abs(Hi) * 0.05
    End Sub
    ''' <summary>Fraction 0..1 along the axis for a data value.</summary>
    Public Function Map(v As Double) As Double
        Dim t = If(Log, If(v > 0, Math.Log10(v), Lo - (Hi - Lo)), v)
        Dim f = (t - Lo) / (Hi - Lo)
        Return If(Inv, 1 - f, f)
    End Function
    ''' <summary>Drawing-space value for a fraction along the axis.</summary>
    Public Function Raw(f As Double) As Double
        If Inv Then f = 1 - f
        Return Lo + f * (Hi - Lo)
    End Function
    Public Function Unmap(f As Double) As Double
        Return If(Log, 10 ^ Raw(f), Raw(f))
    End Function
End Structure

Public MustInherit Class PeChart
    Inherits UserControl

    Public ReadOnly Property PeGrid As GridItems
    Public ReadOnly Property PeData As DataItems
    Public ReadOnly Property PeString As TextItems
    Public ReadOnly Property PeAnnotation As AnnotationItems
    Public ReadOnly Property PeUserInterface As UserInterfaceItems
    Public ReadOnly Property PeColor As ColorItems
    Public ReadOnly Property PeSpecial As SpecialItems
    Public ReadOnly Property PeFont As FontItems
    Public ReadOnly Property PeConfigure As ConfigureItems
    Public ReadOnly Property PeFunction As FunctionItems

    Public Event PeZoomIn As EventHandler
    Public Event PeZoomOut As EventHandler
    Public Event PeCursorMoved As EventHandler
    Public Event PeCustomMenu As EventHandler(Of CustomMenuEventArgs)
    Public Event PeDataHotSpot As EventHandler(Of DataHotSpotEventArgs)
    Public Event PeGraphHotSpot As EventHandler(Of GraphHotSpotEventArgs)
    Public Event PeTableAnnotation As EventHandler(Of TableAnnotationEventArgs)

    Friend MustOverride ReadOnly Property Plot As BasePlotItems
    Friend MustOverride ReadOnly Property Legend As LegendBase
    Protected MustOverride Sub ResetPlot(colors As IndexList(Of Color))
    Friend MustOverride Sub DrawChart(g As Graphics, b As Rectangle)

    Friend LastHotSpot As HotSpotData
    Friend TableRect As Rectangle
    Private DownAt As System.Drawing.Point, Pending, Dragging As Boolean, DownAxis As Integer
    Private DragTo As System.Drawing.Point

    Friend Sub New()
        _PeFunction = New FunctionItems(Me)
        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint Or ControlStyles.ResizeRedraw Or ControlStyles.Selectable, True)
        BackColor = Color.White
        ResetGroups()
        Api.Register(Me)
    End Sub

    Friend Sub ResetGroups()
        Dim h = If(_PeSpecial Is Nothing, 0, _PeSpecial.HObject)
        _PeGrid = New GridItems : _PeData = New DataItems : _PeString = New TextItems(_PeGrid)
        _PeAnnotation = New AnnotationItems : _PeUserInterface = New UserInterfaceItems : _PeColor = New ColorItems
        _PeSpecial = New SpecialItems With {.HObject = h} : _PeFont = New FontItems : _PeConfigure = New ConfigureItems
        ResetPlot(_PeColor.Colors)
        Pending = False : Dragging = False
    End Sub

    Protected Overrides Sub Dispose(disposing As Boolean)
        Api.Unregister(_PeSpecial.HObject)
        MyBase.Dispose(disposing)
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        DrawChart(e.Graphics, ClientRectangle)
        If Dragging Then
            Using p As New Pen(Color.Black) With {.DashStyle = Drawing2D.DashStyle.Dash}
                e.Graphics.DrawRectangle(p, Rectangle.FromLTRB(Math.Min(DownAt.X, DragTo.X), Math.Min(DownAt.Y, DragTo.Y), Math.Max(DownAt.X, DragTo.X), Math.Max(DownAt.Y, DragTo.Y)))
            End Using
        End If
        MyBase.OnPaint(e)
    End Sub

    '---- data helpers
    Friend Function IsNull(s As Integer, p As Integer) As Boolean
        Return PeData.X(s, p) = CSng(PeData.NullDataValueX) OrElse PeData.Y(s, p) = CSng(PeData.NullDataValue)
    End Function
    Friend Overridable Function OnRightAxis(s As Integer) As Boolean
        Return False
    End Function
    Friend Function AxisCount() As Integer
        Return Math.Max(1, PeGrid.MultiAxesSubsets.Count)
    End Function
    Friend Function AxisOf(s As Integer) As Integer
        Dim n = PeGrid.MultiAxesSubsets.Count, acc = 0
        For k = 0 To n - 1
            acc += PeGrid.MultiAxesSubsets(k)
            If s < acc Then Return k
        Next
        Return Math.Max(0, n - 1)
    End Function
    Private Shared Sub Widen(ByRef lo As Double, ByRef hi As Double, v As Double)
        If v < lo Then lo = v
        If v > hi Then hi = v
    End Sub

    ''' <summary>Where the program left a scale automatic (no manual control and no value set), the data extent becomes the scale.</summary>
    Friend Sub FillAutoScales()
        Dim c = PeGrid.Configure, d = PeData
        Dim n = AxisCount()
        Dim xlo = Double.MaxValue, xhi = Double.MinValue, zlo = Double.MaxValue, zhi = Double.MinValue
        Dim ylo(n - 1), yhi(n - 1), rlo(n - 1), rhi(n - 1) As Double
        For k = 0 To n - 1 : ylo(k) = Double.MaxValue : yhi(k) = Double.MinValue : rlo(k) = Double.MaxValue : rhi(k) = Double.MinValue : Next
        For s = 0 To d.Subsets - 1
            Dim k = Math.Min(AxisOf(s), n - 1), r = OnRightAxis(s)
            For p = 0 To d.Points - 1
                If IsNull(s, p) Then Continue For
                Widen(xlo, xhi, d.X(s, p))
                If r Then Widen(rlo(k), rhi(k), d.Y(s, p)) Else Widen(ylo(k), yhi(k), d.Y(s, p))
                If d.Z.V.Length > s * d.Points + p Then Widen(zlo, zhi, d.Z(s, p))
            Next
        Next
        If c.ManualScaleControlX = ManualScaleControl.None AndAlso c.ManualMinX = 0 AndAlso c.ManualMaxX = 0 AndAlso xlo <= xhi Then c.ManualMinX = xlo : c.ManualMaxX = xhi
        If c.ManualScaleControlZ = ManualScaleControl.None AndAlso c.ManualMinZ = 0 AndAlso c.ManualMaxZ = 0 AndAlso zlo <= zhi Then c.ManualMinZ = zlo : c.ManualMaxZ = zhi
        For k = 0 To n - 1
            If PeGrid.Axes.Count <= k Then PeGrid.Axes.Add(New AxisState)
            Dim a = PeGrid.Axes(k)
            If a.ScaleY = ManualScaleControl.None AndAlso a.MinY = 0 AndAlso a.MaxY = 0 AndAlso ylo(k) <= yhi(k) Then a.MinY = ylo(k) : a.MaxY = yhi(k)
            If a.ScaleRY = ManualScaleControl.None AndAlso a.MinRY = 0 AndAlso a.MaxRY = 0 AndAlso rlo(k) <= rhi(k) Then a.MinRY = rlo(k) : a.MaxRY = rhi(k)
        Next
    End Sub

    '---- scales and layout
    Friend Function XSpan(top As Boolean) As Span
        Dim c = PeGrid.Configure, z = PeGrid.Zoom
        Dim lg = c.XAxisScaleControl = Enums.ScaleControl.Log OrElse (top AndAlso c.TXAxisScaleControl = Enums.ScaleControl.Log)
        Dim a, b As Double
        If z.Mode Then
            a = z.MinX : b = z.MaxX
            If top AndAlso (z.MinTX <> 0 OrElse z.MaxTX <> 0) Then a = z.MinTX : b = z.MaxTX
            Return New Span(a, b, lg, False)
        End If
        a = c.ManualMinX : b = c.ManualMaxX
        If top AndAlso (c.ManualMinTX <> 0 OrElse c.ManualMaxTX <> 0) Then a = c.ManualMinTX : b = c.ManualMaxTX
        If lg Then a = LogOf(a, b) : b = LogOf(b, a)
        Return New Span(a, b, lg, False)
    End Function
    Friend Function YSpan(k As Integer, right As Boolean) As Span
        If k >= PeGrid.Axes.Count Then k = 0
        Dim a = PeGrid.Axes(k)
        Dim lg = If(right, a.RYScale, a.YScale) = Enums.ScaleControl.Log
        Dim lo, hi As Double
        If PeGrid.Zoom.Mode AndAlso (a.ZMinY <> 0 OrElse a.ZMaxY <> 0) Then
            lo = a.ZMinY : hi = a.ZMaxY
            If right AndAlso (a.ZMinRY <> 0 OrElse a.ZMaxRY <> 0) Then lo = a.ZMinRY : hi = a.ZMaxRY
            Return New Span(lo, hi, lg, If(right, a.InvRY, a.InvY))
        End If
        lo = a.MinY : hi = a.MaxY
        If right AndAlso (a.MinRY <> 0 OrElse a.MaxRY <> 0) Then lo = a.MinRY : hi = a.MaxRY
        If lg Then lo = LogOf(lo, hi) : hi = LogOf(hi, lo)
        Return New Span(lo, hi, lg, If(right, a.InvRY, a.InvY))
    End Function
    Private Shared Function LogOf(v As Double, other As Double) As Double
        If v > 0 Then Return Math.Log10(v)
        Return If(other > 0, Math.Log10(other) - 3, 0)
    End Function

    Friend Shared Function Shows(a As ShowAxis) As Boolean
        Return a = ShowAxis.All OrElse a = ShowAxis.NumbersWithTickMarks OrElse a = ShowAxis.ShowAxisNumbering
    End Function
    ''' <summary>Empty, and the values past the named ones (5: no scale, labels or ticks), show no axis.</summary>
    Friend Shared Function Hidden(a As ShowAxis) As Boolean
        Return a = ShowAxis.Empty OrElse CInt(a) >= 5
    End Function
    Friend Function ShowsTX() As Boolean
        Return PeGrid.Option.ForceTopXAxis AndAlso Shows(PeGrid.Option.ShowTXAxis)
    End Function
    Friend Function ShowsRY(k As Integer) As Boolean
        Return (PeGrid.Option.ForceRightYAxis OrElse HasRightSubsets()) AndAlso Shows(PeGrid.Axes(k).ShowRY)
    End Function
    Friend Overridable Function HasRightSubsets() As Boolean
        Return False
    End Function
    Friend Function LegendEntries() As List(Of Integer)
        Dim l As New List(Of Integer)
        Dim t = Legend.SubsetsToLegend
        If t.Count > 0 Then
            For i = 0 To t.Count - 1
                If t(i) >= 0 AndAlso t(i) < PeData.Subsets Then l.Add(t(i))
            Next
        Else
            For s = 0 To PeData.Subsets - 1
                If PeString.SubsetLabels(s) <> "" Then l.Add(s)
            Next
        End If
        If l.Count > 40 Then l.RemoveRange(40, l.Count - 40)
        Return l
    End Function
    Friend Function LegendItemWidth(s As Integer) As Integer
        Return 34 + CInt(PeString.SubsetLabels(s).Length * Font.Size * 0.75)
    End Function
    ''' <summary>How many rows a legend along the bottom takes in the width given.</summary>
    Friend Function LegendRows(ents As List(Of Integer), width As Integer) As Integer
        Dim rows = 1, x = 0
        For Each s In ents
            Dim w = LegendItemWidth(s)
            If x > 0 AndAlso x + w > width - 12 Then rows += 1 : x = 0
            x += w
        Next
        Return rows
    End Function
    ''' <summary>The width of a legend at the side: its widest entry.</summary>
    Friend Function LegendWidth(ents As List(Of Integer)) As Integer
        Dim w = 0
        For Each s In ents : w = Math.Max(w, LegendItemWidth(s)) : Next
        Return w
    End Function

    ''' <summary>The plot rectangle of every axis, top to bottom, inside the bounds b.</summary>
    Friend Function AxisRects(b As Rectangle) As Rectangle()
        Dim fh = Font.Height, numW = CInt(Font.Size * 6.5)
        Dim n = AxisCount()
        While PeGrid.Axes.Count < n : PeGrid.Axes.Add(New AxisState) : End While
        Dim top = b.Top + 6 + If(PeString.MainTitle <> "", CInt(fh * 1.6 * PeFont.SizeTitleCntl), 0) + If(PeString.SubTitle <> "", fh + 2, 0) + If(ShowsTX(), fh + 6, 4)
        Dim bottom = b.Bottom - 6 - If(PeString.XAxisLabel <> "", fh + 2, 0) - If(Shows(PeGrid.Option.ShowXAxis), fh + 6, 2)
        Dim left = b.Left + 6, right = b.Right - 8
        Dim ylab = False, rylab = False, ynum = False, rynum = False
        For k = 0 To n - 1
            Dim a = PeGrid.Axes(k)
            ylab = ylab Or a.YLabel <> "" : rylab = rylab Or (a.RYLabel <> "" AndAlso ShowsRY(k))
            ynum = ynum Or Shows(a.ShowY) : rynum = rynum Or ShowsRY(k)
        Next
        left += If(ylab, fh + 4, 0) + If(ynum, numW, 0)
        right -= If(rylab, fh + 4, 0) + If(rynum, numW, 0)
        If Legend.Show Then
            Dim ents = LegendEntries()
            If ents.Count > 0 Then
                If Legend.Location = LegendLocation.Bottom Then
                    bottom -= LegendRows(ents, b.Width) * fh + 6
                Else
                    Dim w = LegendWidth(ents)
                    If Legend.Location = LegendLocation.Right Then right -= w + 6 Else left += w + 6
                End If
            End If
        End If
        Dim t = PeAnnotation.Table
        If t.Show AndAlso t.Location <> SGraphTALocation.InsideAxis Then right -= TableSize().Width + 8
        If right - left < 20 Then right = left + 20
        If bottom - top < 20 Then bottom = top + 20
        Dim rs(n - 1) As Rectangle
        Dim tot = 0.0, gap = If(n > 1, 6, 0)
        For k = 0 To n - 1 : tot += Proportion(k, n) : Next
        Dim y As Double = top, h = bottom - top - gap * (n - 1)
        For k = 0 To n - 1
            Dim hk = h * Proportion(k, n) / tot
            Dim r = New Rectangle(left, CInt(y), right - left, Math.Max(4, CInt(hk)))
            If k < PeGrid.Axes.Count AndAlso PeGrid.Axes(k).SizeY > 0 Then
                Dim a = PeGrid.Axes(k)
                r = New Rectangle(r.Left, r.Top + CInt(r.Height * a.LocY / 100), r.Width, Math.Max(1, CInt(r.Height * a.SizeY / 100)))
            End If
            rs(k) = r
            y += hk + gap
        Next
        Return rs
    End Function
    Private Function Proportion(k As Integer, n As Integer) As Double
        Dim p = PeGrid.MultiAxesProportions(k)
        Return If(p > 0, p, 1.0 / n)
    End Function
    Friend Function TableSize() As Size
        Dim t = PeAnnotation.Table, w = 0
        For c = 0 To t.Columns - 1 : w += ColumnPixels(c) : Next
        Return New Size(w, t.Rows * (Font.Height + 2))
    End Function
    Friend Function ColumnPixels(c As Integer) As Integer
        Dim t = PeAnnotation.Table, n = t.ColumnWidth(c)
        If n = 0 Then
            For r = 0 To t.Rows - 1
                n = Math.Max(n, t.Text(r, c).Length)
                If t.Type(r, c) = LegendAnnotationType.ContourColorBox Then n = Math.Max(n, 3)
            Next
        End If
        Return CInt(n * Font.Size * 0.62) + 6
    End Function

    Friend Shared Function Pix(r As Rectangle, f As Double, vertical As Boolean) As Integer
        If Double.IsNaN(f) Then f = 0
        f = Math.Max(-20, Math.Min(20, f))
        Return If(vertical, CInt(r.Bottom - f * r.Height), CInt(r.Left + f * r.Width))
    End Function

    Friend Sub DrawTitles(g As Graphics, b As Rectangle)
        Dim y = b.Top + 6.0F
        Using f As New StringFormat With {.Alignment = StringAlignment.Center}
            If PeString.MainTitle <> "" Then
                Using tf As New Font(PeFont.MainTitle.Font, Math.Max(6, Font.Size * 1.3F * PeFont.SizeTitleCntl), FontStyle.Bold)
                    g.DrawString(PeString.MainTitle, tf, Brushes.Black, b.Left + b.Width / 2.0F, y, f)
                End Using
                y += Font.Height * 1.6F * PeFont.SizeTitleCntl
            End If
            If PeString.SubTitle <> "" Then
                Using tf As New Font(PeFont.SubTitle.Font, Math.Max(6, Font.Size * PeFont.SizeTitleCntl))
                    g.DrawString(PeString.SubTitle, tf, Brushes.Black, b.Left + b.Width / 2.0F, y, f)
                End Using
            End If
        End Using
    End Sub

    Friend Sub DrawTable(g As Graphics, b As Rectangle, rs As Rectangle())
        Dim t = PeAnnotation.Table
        TableRect = Rectangle.Empty
        If Not t.Show OrElse t.Rows <= 0 OrElse t.Columns <= 0 Then Return
        Dim sz = TableSize(), rh = Font.Height + 2
        Dim x = If(t.Location = SGraphTALocation.InsideAxis, rs(0).Left + 6, b.Right - sz.Width - 6)
        If t.Location <> SGraphTALocation.InsideAxis AndAlso Legend.Show AndAlso Legend.Location = LegendLocation.Right AndAlso LegendEntries().Count > 0 Then
            x -= LegendWidth(LegendEntries()) + 6
        End If
        TableRect = New Rectangle(x, rs(0).Top + 6, sz.Width, sz.Height)
        If t.Border = TABorder.DropShadow Then g.FillRectangle(Brushes.Gray, New Rectangle(TableRect.X + 3, TableRect.Y + 3, TableRect.Width, TableRect.Height))
        g.FillRectangle(Brushes.White, TableRect)
        g.DrawRectangle(Pens.Black, TableRect)
        Dim cx = x
        For c = 0 To t.Columns - 1
            Dim cw = ColumnPixels(c)
            For r = 0 To t.Rows - 1
                Dim cell = New Rectangle(cx, TableRect.Top + r * rh, cw, rh)
                If t.Type(r, c) = LegendAnnotationType.ContourColorBox Then
                    Using br As New SolidBrush(t.Color(r, c)) : g.FillRectangle(br, Rectangle.Inflate(cell, -2, -2)) : End Using
                ElseIf t.Text(r, c) <> "" Then
                    Using br As New SolidBrush(t.Color(r, c)), f As New StringFormat With {.Alignment = If(t.Justification(r, c) = TAJustification.Center, StringAlignment.Center, StringAlignment.Near)}
                        g.DrawString(t.Text(r, c), Font, br, New RectangleF(cell.X + 2, cell.Y + 1, cell.Width - 4, cell.Height), f)
                    End Using
                End If
            Next
            cx += cw
        Next
    End Sub

    '---- hot spots and mouse
    Friend Function FindHotSpot(x As Integer, y As Integer) As Integer
        LastHotSpot = New HotSpotData
        Dim rs = AxisRects(ClientRectangle), hs = PeUserInterface.HotSpot, ln = PeAnnotation.Line
        If hs.XAxisLineAnnotation AndAlso (PeAnnotation.Show OrElse ln.XAxisShow) Then
            Dim xs = XSpan(False)
            For i = 0 To ln.XAxis.Count - 1
                If Not hs.XAxisLineAnnotations(i) Then Continue For
                Dim px = Pix(rs(0), xs.Map(ln.XAxis(i)), False)
                If Math.Abs(px - x) <= 3 AndAlso y >= rs(0).Top AndAlso y <= rs(rs.Length - 1).Bottom Then
                    LastHotSpot.Type = HotSpotType.VertLineAnnotation : LastHotSpot.Data1 = i : Return 1
                End If
            Next
        End If
        If hs.YAxisLineAnnotation AndAlso (PeAnnotation.Show OrElse ln.YAxisShow) Then
            For i = 0 To ln.YAxis.Count - 1
                Dim k = Math.Min(ln.YAxisAxis(i), rs.Length - 1)
                Dim py = Pix(rs(k), YSpan(k, False).Map(ln.YAxis(i)), True)
                If Math.Abs(py - y) <= 3 AndAlso x >= rs(k).Left AndAlso x <= rs(k).Right Then
                    LastHotSpot.Type = HotSpotType.HorzLineAnnotation : LastHotSpot.Data1 = i : Return 1
                End If
            Next
        End If
        Return 0
    End Function

    ''' <summary>The data point nearest to (x, y) within maxDist pixels, or False.</summary>
    Friend Function NearestPoint(x As Integer, y As Integer, maxDist As Integer, ByRef bs As Integer, ByRef bp As Integer) As Boolean
        Dim rs = AxisRects(ClientRectangle), best = maxDist * maxDist + 1.0
        Dim xs = XSpan(False)
        For s = 0 To PeData.Subsets - 1
            Dim k = Math.Min(AxisOf(s), rs.Length - 1), ys = YSpan(k, OnRightAxis(s))
            For p = 0 To PeData.Points - 1
                If IsNull(s, p) Then Continue For
                Dim dx = Pix(rs(k), xs.Map(PeData.X(s, p)), False) - x, dy = Pix(rs(k), ys.Map(PeData.Y(s, p)), True) - y
                Dim d = CDbl(dx) * dx + CDbl(dy) * dy
                If d < best Then best = d : bs = s : bp = p
            Next
        Next
        Return best <= maxDist * maxDist
    End Function

    Private Function AxisAt(pt As System.Drawing.Point) As Integer
        Dim rs = AxisRects(ClientRectangle)
        For k = 0 To rs.Length - 1
            If rs(k).Contains(pt) Then Return k
        Next
        Return -1
    End Function

    Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
        PeUserInterface.Cursor.LastMouseMove = e.Location
        If Pending AndAlso (Math.Abs(e.X - DownAt.X) > 4 OrElse Math.Abs(e.Y - DownAt.Y) > 4) Then Dragging = True
        If Dragging Then DragTo = e.Location : Invalidate()
        If PeUserInterface.Cursor.PromptTracking Then Invalidate()
        MyBase.OnMouseMove(e)
    End Sub

    Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
        PeUserInterface.Cursor.LastMouseMove = e.Location
        Focus()
        Dim k = AxisAt(e.Location)
        If e.Button = MouseButtons.Left AndAlso k >= 0 AndAlso FindHotSpot(e.X, e.Y) = 0 Then
            Pending = True : DownAt = e.Location : DragTo = e.Location : DownAxis = k
        End If
        MyBase.OnMouseDown(e)
    End Sub

    Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
        PeUserInterface.Cursor.LastMouseMove = e.Location
        Dim wasDrag = Dragging, wasPending = Pending
        Pending = False : Dragging = False
        If wasDrag Then
            Invalidate()
            If PeUserInterface.Allow.Zooming <> AllowZooming.None Then ZoomTo(DownAt, e.Location, DownAxis)
        ElseIf e.Button = MouseButtons.Right Then
            ShowMenu(e.Location)
        ElseIf wasPending Then
            Click1(e.Location)
        ElseIf e.Button = MouseButtons.Left AndAlso TableRect.Contains(e.Location) AndAlso PeAnnotation.Table.HotSpot.AnyTrue() Then
            RaiseEvent PeTableAnnotation(Me, New TableAnnotationEventArgs)
        End If
        MyBase.OnMouseUp(e)
    End Sub

    Private Sub Click1(pt As System.Drawing.Point)
        Dim ui = PeUserInterface, s, p As Integer
        If TableRect.Contains(pt) AndAlso PeAnnotation.Table.Show AndAlso PeAnnotation.Table.HotSpot.AnyTrue() Then
            RaiseEvent PeTableAnnotation(Me, New TableAnnotationEventArgs)
            Return
        End If
        If ui.Cursor.MouseCursorControl AndAlso ui.Cursor.Mode <> CursorMode.NoCursor AndAlso NearestPoint(pt.X, pt.Y, 10000, s, p) Then
            ui.Cursor.Subset = s : ui.Cursor.Point = p
            Invalidate()
            RaiseEvent PeCursorMoved(Me, EventArgs.Empty)
        End If
        If ui.HotSpot.Data AndAlso NearestPoint(pt.X, pt.Y, 6, s, p) Then
            RaiseEvent PeDataHotSpot(Me, New DataHotSpotEventArgs(s, p))
        ElseIf ui.HotSpot.Graph Then
            RaiseEvent PeGraphHotSpot(Me, New GraphHotSpotEventArgs(False))
        End If
    End Sub

    Protected Overrides Sub OnMouseDoubleClick(e As MouseEventArgs)
        PeUserInterface.Cursor.LastMouseMove = e.Location
        If e.Button = MouseButtons.Left AndAlso PeUserInterface.HotSpot.Graph AndAlso AxisAt(e.Location) >= 0 Then
            RaiseEvent PeGraphHotSpot(Me, New GraphHotSpotEventArgs(True))
        End If
        MyBase.OnMouseDoubleClick(e)
    End Sub

    Protected Overrides Function IsInputKey(keyData As Keys) As Boolean
        Select Case keyData And Keys.KeyCode
            Case Keys.Left, Keys.Right, Keys.Up, Keys.Down : Return True
        End Select
        Return MyBase.IsInputKey(keyData)
    End Function

    Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
        Dim c = PeUserInterface.Cursor
        If e.KeyCode = Keys.Z AndAlso PeGrid.Zoom.Mode Then
            UndoZoom()
        ElseIf c.Mode <> CursorMode.NoCursor AndAlso (e.KeyCode = Keys.Left OrElse e.KeyCode = Keys.Right) Then
            c.Point = Math.Max(0, Math.Min(PeData.Points - 1, c.Point + If(e.KeyCode = Keys.Left, -1, 1)))
            Invalidate()
            RaiseEvent PeCursorMoved(Me, EventArgs.Empty)
        ElseIf c.Mode <> CursorMode.NoCursor AndAlso (e.KeyCode = Keys.Up OrElse e.KeyCode = Keys.Down) Then
            c.Subset = Math.Max(0, Math.Min(PeData.Subsets - 1, c.Subset + If(e.KeyCode = Keys.Down, -1, 1)))
            Invalidate()
            RaiseEvent PeCursorMoved(Me, EventArgs.Empty)
        End If
        MyBase.OnKeyDown(e)
    End Sub

    '---- zoom
    Private Sub ZoomTo(a As System.Drawing.Point, b As System.Drawing.Point, k As Integer)
        Dim rs = AxisRects(ClientRectangle), r = rs(k)
        Dim fx1 = (Math.Min(a.X, b.X) - r.Left) / CDbl(r.Width), fx2 = (Math.Max(a.X, b.X) - r.Left) / CDbl(r.Width)
        Dim fy1 = (r.Bottom - Math.Max(a.Y, b.Y)) / CDbl(r.Height), fy2 = (r.Bottom - Math.Min(a.Y, b.Y)) / CDbl(r.Height)
        Dim z = PeGrid.Zoom
        Dim xs = XSpan(False), ts = XSpan(True)
        Dim spans As New List(Of Span()), n = rs.Length
        For j = 0 To n - 1 : spans.Add({YSpan(j, False), YSpan(j, True)}) : Next
        z.MinX = Math.Min(xs.Raw(fx1), xs.Raw(fx2)) : z.MaxX = Math.Max(xs.Raw(fx1), xs.Raw(fx2))
        z.MinTX = Math.Min(ts.Raw(fx1), ts.Raw(fx2)) : z.MaxTX = Math.Max(ts.Raw(fx1), ts.Raw(fx2))
        For j = 0 To n - 1
            If PeGrid.Axes.Count <= j Then PeGrid.Axes.Add(New AxisState)
            Dim ax = PeGrid.Axes(j), y = spans(j)(0), ry = spans(j)(1)
            If j = k Then
                ax.ZMinY = Math.Min(y.Raw(fy1), y.Raw(fy2)) : ax.ZMaxY = Math.Max(y.Raw(fy1), y.Raw(fy2))
                ax.ZMinRY = Math.Min(ry.Raw(fy1), ry.Raw(fy2)) : ax.ZMaxRY = Math.Max(ry.Raw(fy1), ry.Raw(fy2))
            Else
                ax.ZMinY = y.Lo : ax.ZMaxY = y.Hi : ax.ZMinRY = ry.Lo : ax.ZMaxRY = ry.Hi
            End If
        Next
        z.Mode = True
        Invalidate()
        RaiseEvent PeZoomIn(Me, EventArgs.Empty)
    End Sub

    Friend Sub UndoZoom()
        PeGrid.Zoom.Mode = False
        Invalidate()
        RaiseEvent PeZoomOut(Me, EventArgs.Empty)
    End Sub

    '---- right-click menu
    Private Sub ShowMenu(pt As System.Drawing.Point)
        Dim m = PeUserInterface.Menu, cms As New ContextMenuStrip
        For pass = 0 To 1
            For i = 0 To m.CustomMenuText.Count - 1
                If m.CustomMenu(i, 0) = CustomMenu.Hide OrElse m.CustomMenuText(i) = "" Then Continue For
                If (m.CustomMenuLocation(i) = CustomMenuLocation.Bottom) <> (pass = 1) Then Continue For
                If m.CustomMenuText(i) = "|" Then cms.Items.Add(New ToolStripSeparator) : Continue For
                Dim idx = i
                Dim it = New ToolStripMenuItem(m.CustomMenuText(i)) With {.Checked = m.CustomMenuState(i, 0) = CustomMenuState.Checked}
                AddHandler it.Click, Sub() RaiseEvent PeCustomMenu(Me, New CustomMenuEventArgs(idx, 0))
                cms.Items.Add(it)
            Next
            If pass = 0 AndAlso PeGrid.Zoom.Mode Then
                If cms.Items.Count > 0 Then cms.Items.Add(New ToolStripSeparator)
                cms.Items.Add("Undo Zoom", Nothing, Sub() UndoZoom())
            End If
        Next
        If cms.Items.Count > 0 Then cms.Show(Me, pt)
    End Sub

    '---- images for clipboard and printing
    Friend Function RenderBitmap(w As Integer, h As Integer) As Bitmap
        Dim cw = Math.Max(ClientSize.Width, 100), ch = Math.Max(ClientSize.Height, 100)
        Dim bmp As New Bitmap(Math.Max(1, w), Math.Max(1, h))
        Using g = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            g.ScaleTransform(CSng(w / cw), CSng(h / ch))
            DrawChart(g, New Rectangle(0, 0, cw, ch))
        End Using
        Return bmp
    End Function

    Friend Sub PrintPage(e As PrintPageEventArgs)
        Dim r = e.MarginBounds, cw = Math.Max(ClientSize.Width, 100), ch = Math.Max(ClientSize.Height, 100)
        Dim f = Math.Min(r.Width / cw, r.Height / ch)
        e.Graphics.TranslateTransform(r.Left, r.Top)
        e.Graphics.ScaleTransform(CSng(f), CSng(f))
        DrawChart(e.Graphics, New Rectangle(0, 0, cw, ch))
    End Sub
End Class

Public Class FunctionItems
    Private ReadOnly C As PeChart
    Friend PrintSize As Size
    Public ReadOnly Property Image As ImageItems
    Public ReadOnly Property Dialog As DialogFunctionItems
    Friend Sub New(owner As PeChart)
        C = owner : Image = New ImageItems(owner) : Dialog = New DialogFunctionItems(owner)
    End Sub
    Public Sub Reset()
        C.ResetGroups()
        C.Invalidate()
    End Sub
    Public Sub Reinitialize()
        C.FillAutoScales()
    End Sub
    Public Sub ReinitializeResetImage()
        C.FillAutoScales()
        C.Invalidate()
    End Sub
    Public Sub PartialReinitialize()
        C.FillAutoScales()
    End Sub
    Public Sub PartialReinitializeResetImage()
        C.FillAutoScales()
        C.Invalidate()
    End Sub
    ''' <summary>Sets the size (and place, for the caller's own use) of the image PEgetmeta makes.</summary>
    Public Sub ResetImageEx(width As Integer, height As Integer, x As Integer, y As Integer)
        PrintSize = New Size(width, height)
    End Sub
    ''' <summary>Converts pixels to graph values, or with toPixel graph values to pixels, on the axis of subset.</summary>
    Public Sub ConvPixelToGraph(ByRef subset As Integer, ByRef px As Integer, ByRef py As Integer, ByRef x As Double, ByRef y As Double, Optional rightAxis As Boolean = False, Optional topAxis As Boolean = False, Optional toPixel As Boolean = False)
        Dim rs = C.AxisRects(C.ClientRectangle)
        Dim k = Math.Min(C.AxisOf(subset), rs.Length - 1), r = rs(k)
        Dim xs = C.XSpan(topAxis), ys = C.YSpan(k, rightAxis)
        If toPixel Then
            px = PeChart.Pix(r, xs.Map(x), False) : py = PeChart.Pix(r, ys.Map(y), True)
        Else
            x = xs.Unmap((px - r.Left) / CDbl(r.Width)) : y = ys.Unmap((r.Bottom - py) / CDbl(r.Height))
        End If
    End Sub
    Public Function GetHotSpot(x As Integer, y As Integer) As Integer
        Return C.FindHotSpot(x, y)
    End Function
    Public Function GetHotSpotData() As HotSpotData
        Return C.LastHotSpot
    End Function
    Public Function GetRectAxis() As Rectangle
        Dim rs = C.AxisRects(C.ClientRectangle)
        Return rs(Math.Min(C.PeGrid.WorkingAxis, rs.Length - 1))
    End Function
    Public Sub PrintGraph(a As Integer, b As Integer, orientation As DefOrientation)
        Using doc As New PrintDocument
            doc.DefaultPageSettings.Landscape = orientation = DefOrientation.Landscape
            AddHandler doc.PrintPage, Sub(s, e) C.PrintPage(e)
            doc.Print()
        End Using
    End Sub
End Class

Public Class ImageItems
    Private ReadOnly C As PeChart
    Friend Sub New(owner As PeChart)
        C = owner
    End Sub
    ''' <summary>Puts the drawn graph on the clipboard, its sides in the proportion width : height.</summary>
    Public Sub MetafileToClipboard(width As Integer, height As Integer)
        Dim w = Math.Max(C.ClientSize.Width, 600)
        Using bmp = C.RenderBitmap(w, CInt(w * height / Math.Max(1, width)))
            ' The clipboard gets a bitmap in this stub, unlike ProEssentials, whose
            ' MetafileToClipboard copies the graph as a metafile. Here width and height only set
            ' the proportion of a bitmap that is at least 600 pixels wide.
            Clipboard.SetImage(bmp)
        End Using
    End Sub
End Class

Public Class DialogFunctionItems
    Private ReadOnly C As PeChart
    Friend Sub New(owner As PeChart)
        C = owner
    End Sub
    ''' <summary>Prints the graph, first asking for the printer when ask is True.</summary>
    Public Sub Print(ask As Boolean, a As Integer, b As Integer)
        Using doc As New PrintDocument
            AddHandler doc.PrintPage, Sub(s, e) C.PrintPage(e)
            If ask Then
                Using dlg As New PrintDialog With {.Document = doc}
                    If dlg.ShowDialog(C) <> DialogResult.OK Then Return
                End Using
            End If
            doc.Print()
        End Using
    End Sub
End Class
