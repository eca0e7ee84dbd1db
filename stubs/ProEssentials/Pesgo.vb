' Plain stand-in for the Gigasoft ProEssentials charting control, written from the program's callers:
' Pesgo, the 2-D scientific graph, and its plain drawing (axes, subsets, annotations, table, legend).
Imports System.Drawing.Drawing2D
Imports Gigasoft.ProEssentials.Enums

Public Class Pesgo
    Inherits PeChart

    Public ReadOnly Property PePlot As PlotItems
    Public ReadOnly Property PeLegend As LegendItems(Of LegendStyle)

    Public Sub New()
        MyBase.New()
    End Sub

    Protected Overrides Sub ResetPlot(colors As IndexList(Of Color))
        _PePlot = New PlotItems(colors) : _PeLegend = New LegendItems(Of LegendStyle)
    End Sub
    Friend Overrides ReadOnly Property Plot As BasePlotItems
        Get
            Return _PePlot
        End Get
    End Property
    Friend Overrides ReadOnly Property Legend As LegendBase
        Get
            Return _PeLegend
        End Get
    End Property
    Friend Overrides Function OnRightAxis(s As Integer) As Boolean
        Dim n = PePlot.RYAxisComparisonSubsets
        Return n > 0 AndAlso s >= PeData.Subsets - n
    End Function
    Friend Overrides Function HasRightSubsets() As Boolean
        Return PePlot.RYAxisComparisonSubsets > 0
    End Function

    ''' <summary>0 line, 1 points, 2 points and line, 3 bars, 4 contour (colour by Z) for subset s.</summary>
    Private Function Kind(s As Integer) As Integer
        ' A right-axis subset with any nonzero MethodII is drawn as a plain line here, whereas the
        ' real control draws it in the plotting method that MethodII names.
        If OnRightAxis(s) AndAlso PePlot.MethodII <> 0 Then Return 0
        If PePlot.Methods.Count > s Then
            ' Any per-subset method other than these four, bar included, falls back to a straight
            ' line here, while the real control draws each method in its own style.
            Select Case PePlot.Methods(s)
                Case SGraphPlottingMethods.Point : Return 1
                Case SGraphPlottingMethods.PointsPlusLine : Return 2
                Case SGraphPlottingMethods.Bitmap, SGraphPlottingMethods.ContourColors : Return 4
            End Select
            Return 0
        End If
        ' Spline, area, stick and the other methods not listed here all become straight-line plots
        ' in this stub, while the real control draws each one in its own style, for example a
        ' smoothed curve for spline.
        Select Case PePlot.Method
            Case SGraphPlottingMethod.Point : Return 1
            Case SGraphPlottingMethod.PointsPlusLine : Return 2
            Case SGraphPlottingMethod.Bar : Return 3
            Case SGraphPlottingMethod.ContourColors : Return 4
        End Select
        Return 0
    End Function

    Friend Function SubsetColor(s As Integer) As Color
        Dim c = If(PeColor.ViewingStyle = ViewingStyle.Monochrome, PeColor.SubsetShades(s), PePlot.SubsetColors(s))
        Return If(c.IsEmpty, Color.Black, c)
    End Function

    Friend Shared Function LinePen(t As Integer, c As Color) As Pen
        Dim p As New Pen(c, If(t < 5, 1, If(t < 8, 2, 3)))
        Select Case t Mod 9
            Case 1 : p.DashStyle = DashStyle.Dash
            Case 2 : p.DashStyle = DashStyle.Dot
            Case 3 : p.DashStyle = DashStyle.DashDot
            Case 4 : p.DashStyle = DashStyle.DashDotDot
        End Select
        If t = 9 Then p.DashStyle = DashStyle.Solid : p.Width = 2
        Return p
    End Function

    Friend Shared Sub DrawMarker(g As Graphics, c As Color, x As Single, y As Single, shape As Integer, sz As Single)
        Dim h = sz / 2
        Using p As New Pen(c), b As New SolidBrush(c)
            Select Case shape Mod 12
                Case 0 : g.DrawLine(p, x - h, y, x + h, y) : g.DrawLine(p, x, y - h, x, y + h)
                Case 1 : g.FillEllipse(b, x - h, y - h, sz, sz)
                Case 2 : g.DrawRectangle(p, x - h, y - h, sz, sz)
                Case 3 : g.FillRectangle(b, x - h, y - h, sz, sz)
                Case 4, 5
                    Dim d = {New PointF(x, y - h), New PointF(x + h, y), New PointF(x, y + h), New PointF(x - h, y)}
                    If shape Mod 12 = 4 Then g.DrawPolygon(p, d) Else g.FillPolygon(b, d)
                Case 6, 7
                    Dim t = {New PointF(x, y - h), New PointF(x + h, y + h), New PointF(x - h, y + h)}
                    If shape Mod 12 = 6 Then g.DrawPolygon(p, t) Else g.FillPolygon(b, t)
                Case 8, 9
                    Dim t = {New PointF(x, y + h), New PointF(x + h, y - h), New PointF(x - h, y - h)}
                    If shape Mod 12 = 8 Then g.DrawPolygon(p, t) Else g.FillPolygon(b, t)
                Case 10 : g.DrawLine(p, x - h, y - h, x + h, y + h) : g.DrawLine(p, x - h, y + h, x + h, y - h)
                Case Else : g.DrawEllipse(p, x - h, y - h, sz, sz)
            End Select
        End Using
    End Sub

    '---- axis numbers
    Private Shared Function Nice(x As Double) As Double
        If x <= 0 OrElse Double.IsNaN(x) OrElse Double.IsInfinity(x) Then Return 1
        Dim p = 10 ^ Math.Floor(Math.Log10(x)), m = x / p
        Return If(m <= 1, 1, If(m <= 2, 2, If(m <= 5, 5, 10))) * p
    End Function
    ''' <summary>Major tick values (in drawing space) and their step, from the manual spacing when set.</summary>
    Friend Shared Function Ticks(sp As Span, major As Double, manual As Boolean, ByRef stp As Double) As List(Of Double)
        Dim l As New List(Of Double)
        If sp.Log Then
            stp = 1
            For v = Math.Ceiling(sp.Lo - 0.000000001) To sp.Hi + 0.000000001
                l.Add(v)
                If l.Count > 60 Then Exit For
            Next
            Return l
        End If
        Dim rng = sp.Hi - sp.Lo
        stp = If(manual AndAlso major > 0 AndAlso rng / major <= 60, major, Nice(rng / 6))
        Dim v0 = Math.Ceiling(sp.Lo / stp - 0.000001) * stp
        For i = 0 To 60
            Dim v = v0 + i * stp
            If v > sp.Hi + stp * 0.000001 Then Exit For
            l.Add(v)
        Next
        Return l
    End Function
    ''' <summary>The text of one axis number; axis is 0 bottom, 1 top, 2 left, 3 right.</summary>
    Protected Overridable Function Fmt(axis As Integer, v As Double, stp As Double, sc As Enums.ScaleControl, lg As Boolean) As String
        If lg Then Return If(PeGrid.Option.LogScaleExpLabels, "1E" & CInt(v).ToString(), (10 ^ v).ToString("G6"))
        If Math.Abs(v) < stp * 0.000001 Then v = 0
        If sc = Enums.ScaleControl.FixedWholeNumbers Then Return v.ToString("0")
        Dim a = Math.Abs(v)
        If sc = Enums.ScaleControl.Scientific AndAlso v <> 0 AndAlso (a >= 100000 OrElse a < 0.0001) Then
            Dim dg = Math.Max(0, Math.Min(8, CInt(Math.Floor(Math.Log10(a)) - Math.Floor(Math.Log10(stp)))))
            Return v.ToString(If(dg = 0, "0E+0", "0." & New String("0"c, dg) & "E+0"))
        End If
        Return v.ToString("F" & Math.Max(0, Math.Min(10, -CInt(Math.Floor(Math.Log10(stp) + 0.000000001)))))
    End Function

    ''' <summary>Draws one vertical axis: grid lines, tick marks and numbers on the left or right side of r.</summary>
    Private Sub DrawYAxis(g As Graphics, r As Rectangle, sp As Span, major As Double, minor As Double, manual As Boolean, sc As Enums.ScaleControl, numbers As Boolean, tm As ShowTickMarks, right As Boolean, grid As Boolean, numW As Integer)
        Dim stp As Double, fh = Font.Height
        Dim x0 = If(right, r.Right, r.Left), dir = If(right, -1, 1)
        For Each v In Ticks(sp, major, manual, stp)
            Dim f = (v - sp.Lo) / (sp.Hi - sp.Lo), y = Pix(r, If(sp.Inv, 1 - f, f), True)
            If grid Then g.DrawLine(Pens.LightGray, r.Left, y, r.Right, y)
            g.DrawLine(Pens.Black, x0, y, x0 + 5 * dir, y)
            If numbers Then
                Dim t = Fmt(If(right, 3, 2), v, stp, sc, sp.Log)
                Dim w = g.MeasureString(t, Font).Width
                g.DrawString(t, Font, Brushes.Black, If(right, x0 + 3, x0 - 3 - w), y - fh \ 2)
            End If
        Next
        If tm <> ShowTickMarks.TicksHide AndAlso manual AndAlso minor > 0 AndAlso Not sp.Log AndAlso (sp.Hi - sp.Lo) / minor < 300 Then
            Dim v = Math.Ceiling(sp.Lo / minor) * minor
            While v <= sp.Hi
                Dim f = (v - sp.Lo) / (sp.Hi - sp.Lo), y = Pix(r, If(sp.Inv, 1 - f, f), True)
                g.DrawLine(Pens.Black, x0, y, x0 + 3 * dir, y)
                v += minor
            End While
        End If
    End Sub

    Private Sub DrawXAxis(g As Graphics, r As Rectangle, sp As Span, major As Double, minor As Double, manual As Boolean, sc As Enums.ScaleControl, numbers As Boolean, tm As ShowTickMarks, top As Boolean, grid As Boolean)
        Dim stp As Double, fh = Font.Height
        Dim y0 = If(top, r.Top, r.Bottom), dir = If(top, 1, -1)
        For Each v In Ticks(sp, major, manual, stp)
            Dim x = Pix(r, (v - sp.Lo) / (sp.Hi - sp.Lo), False)
            If grid Then g.DrawLine(Pens.LightGray, x, r.Top, x, r.Bottom)
            g.DrawLine(Pens.Black, x, y0, x, y0 + 5 * dir)
            If numbers Then
                Dim t = Fmt(If(top, 1, 0), v, stp, sc, sp.Log)
                Dim w = g.MeasureString(t, Font).Width
                g.DrawString(t, Font, Brushes.Black, x - w / 2, If(top, y0 - fh - 2, y0 + 3))
            End If
        Next
        If tm <> ShowTickMarks.TicksHide AndAlso manual AndAlso minor > 0 AndAlso Not sp.Log AndAlso (sp.Hi - sp.Lo) / minor < 300 Then
            Dim v = Math.Ceiling(sp.Lo / minor) * minor
            While v <= sp.Hi
                Dim x = Pix(r, (v - sp.Lo) / (sp.Hi - sp.Lo), False)
                g.DrawLine(Pens.Black, x, y0, x, y0 + 3 * dir)
                v += minor
            End While
        End If
    End Sub

    Friend Overrides Sub DrawChart(g As Graphics, b As Rectangle)
        FillAutoScales()
        Dim fh = Font.Height, numW = CInt(Font.Size * 6.5)
        Using bb As New SolidBrush(BackColor) : g.FillRectangle(bb, b) : End Using
        Dim rs = AxisRects(b), n = rs.Length
        Dim c = PeGrid.Configure, o = PeGrid.Option
        DrawTitles(g, b)
        Dim xs = XSpan(False), ts = XSpan(True)
        Dim gridX = PeGrid.LineControl <> GridLineControl.None AndAlso PeGrid.LineControl <> GridLineControl.YAxis
        Dim gridY = PeGrid.LineControl <> GridLineControl.None
        For k = 0 To n - 1
            Dim r = rs(k), a = PeGrid.Axes(k)
            Using gb As New SolidBrush(PeColor.GraphBackground) : g.FillRectangle(gb, r) : End Using
            If Not Hidden(o.ShowXAxis) Then DrawXAxis(g, r, xs, c.ManualXAxisLine, c.ManualXAxisTick, c.ManualXAxisTicknLine, c.XAxisScaleControl, k = n - 1 AndAlso Shows(o.ShowXAxis), o.ShowTickMarkX, False, gridX)
            If k = 0 AndAlso ShowsTX() Then DrawXAxis(g, r, ts, c.ManualTXAxisLine, c.ManualTXAxisTick, c.ManualTXAxisTicknLine, c.XAxisScaleControl, True, o.ShowTickMarkTX, True, False)
            If Not Hidden(a.ShowY) Then DrawYAxis(g, r, YSpan(k, False), a.YLine, a.YTick, a.YTicknLine, a.YScale, Shows(a.ShowY), a.TickY, False, gridY, numW)
            If ShowsRY(k) Then DrawYAxis(g, r, YSpan(k, True), a.RYLine, a.RYTick, a.RYTicknLine, a.RYScale, True, a.TickRY, True, False, numW)
            g.DrawRectangle(Pens.Black, r)
            Using f As New StringFormat With {.Alignment = StringAlignment.Center}
                If a.YLabel <> "" Then
                    Dim st = g.Save()
                    g.TranslateTransform(r.Left - If(Shows(a.ShowY), numW, 0) - fh - 4, r.Top + r.Height / 2.0F)
                    g.RotateTransform(-90)
                    g.DrawString(a.YLabel, Font, Brushes.Black, 0, 0, f)
                    g.Restore(st)
                End If
                If a.RYLabel <> "" AndAlso ShowsRY(k) Then
                    Dim st = g.Save()
                    g.TranslateTransform(r.Right + numW + fh + 4, r.Top + r.Height / 2.0F)
                    g.RotateTransform(90)
                    g.DrawString(a.RYLabel, Font, Brushes.Black, 0, 0, f)
                    g.Restore(st)
                End If
                If k = n - 1 AndAlso PeString.XAxisLabel <> "" Then
                    g.DrawString(PeString.XAxisLabel, Font, Brushes.Black, r.Left + r.Width / 2.0F, r.Bottom + If(Shows(o.ShowXAxis), fh + 6, 3), f)
                End If
            End Using
        Next
        For s = 0 To PeData.Subsets - 1
            Dim k = Math.Min(AxisOf(s), n - 1)
            g.SetClip(rs(k))
            DrawSubset(g, s, rs(k), xs, YSpan(k, OnRightAxis(s)))
            g.ResetClip()
        Next
        DrawAnnotations(g, rs, xs)
        DrawTable(g, b, rs)
        DrawLegend(g, b, rs)
        DrawCursor(g, rs, xs)
    End Sub


    Private Sub DrawSubset(g As Graphics, s As Integer, r As Rectangle, xs As Span, ys As Span)
        Dim d = PeData, np = d.Points, xv = d.X.V, yv = d.Y.V
        Dim kd = Kind(s), col = SubsetColor(s)
        Dim nx = CSng(d.NullDataValueX), ny = CSng(d.NullDataValue)
        Dim pts As New List(Of PointF), runs As New List(Of PointF())
        Dim idx As New List(Of Integer)
        For p = 0 To np - 1
            Dim i = s * np + p
            If i >= xv.Length OrElse i >= yv.Length Then Exit For
            If xv(i) = nx OrElse yv(i) = ny Then
                If PePlot.Option.NullDataGaps AndAlso pts.Count > 0 Then runs.Add(pts.ToArray) : pts.Clear()
                Continue For
            End If
            pts.Add(New PointF(Pix(r, xs.Map(xv(i)), False), Pix(r, ys.Map(yv(i)), True)))
            idx.Add(p)
        Next
        If pts.Count > 0 Then runs.Add(pts.ToArray)
        Select Case kd
            Case 0, 2
                Using pen = LinePen(CInt(PePlot.SubsetLineTypes(s)), col)
                    For Each run In runs
                        If run.Length > 1 Then g.DrawLines(pen, run)
                    Next
                End Using
        End Select
        ' PePlot.MarkDataPoints is not read, so line-only subsets get no markers, unlike the real
        ' control, which marks each data point when that property is set.
        If kd = 1 OrElse kd = 2 Then
            Dim sz = 2.0F + 1.5F * CInt(PePlot.PointSize), j = 0
            For Each run In runs
                For Each q In run
                    Dim p = idx(j) : j += 1
                    DrawMarker(g, If(PePlot.PointColors.Has(s, p), PePlot.PointColors(s, p), col), q.X, q.Y, CInt(PePlot.SubsetPointTypes(s)), sz)
                Next
            Next
        ElseIf kd = 3 Then
            Dim base = Pix(r, Math.Max(0, Math.Min(1, ys.Map(0))), True), j = 0
            Using br As New SolidBrush(col)
                For Each run In runs
                    For Each q In run
                        Dim p = idx(j) : j += 1
                        Dim w = PePlot.Option.BarWidth
                        If w <= 0 Then w = 1
                        Dim x1 = Pix(r, xs.Map(d.X(s, p) - w / 2), False), x2 = Pix(r, xs.Map(d.X(s, p) + w / 2), False)
                        Dim rc = Rectangle.FromLTRB(Math.Min(x1, x2), CInt(Math.Min(q.Y, base)), Math.Max(x1, x2), CInt(Math.Max(q.Y, base)))
                        g.FillRectangle(br, rc) : g.DrawRectangle(Pens.Black, rc)
                    Next
                Next
            End Using
        ElseIf kd = 4 Then
            DrawContour(g, s, r, xs, ys)
        End If
    End Sub

    ''' <summary>Each point of a contour subset is a cell coloured by its Z value from the palette, the last colours set in PeColor.SubsetColors.</summary>
    Private Sub DrawContour(g As Graphics, s As Integer, r As Rectangle, xs As Span, ys As Span)
        Dim d = PeData, c = PeGrid.Configure, np = d.Points
        Dim zlo = c.ManualMinZ, zhi = c.ManualMaxZ
        If zhi <= zlo Then zhi = zlo + 1
        Dim nc = If(c.ManualZAxisLine > 0, CInt((zhi - zlo) / c.ManualZAxisLine) + 1, 17)
        nc = Math.Max(2, Math.Min(64, nc))
        Dim pal = If(PeColor.ViewingStyle = ViewingStyle.Monochrome, PeColor.SubsetShades, PeColor.SubsetColors)
        Dim first = Math.Max(0, PeColor.SubsetColors.Count - nc)
        For p = 0 To np - 1
            If IsNull(s, p) Then Continue For
            Dim x1 = Pix(r, xs.Map(d.X(s, p)), False)
            Dim x2 = If(p < np - 1 AndAlso Not IsNull(s, p + 1), Pix(r, xs.Map(d.X(s, p + 1)), False), x1 + 1)
            Dim y1 = Pix(r, ys.Map(d.Y(s, p) + 0.5), True), y2 = Pix(r, ys.Map(d.Y(s, p) - 0.5), True)
            Dim zi = If(d.Z.V.Length > s * np + p, d.Z(s, p), 0.0F)
            Dim ci = Math.Max(0, Math.Min(nc - 1, CInt(Math.Floor((zi - zlo) / (zhi - zlo) * nc))))
            Using br As New SolidBrush(pal(first + ci))
                g.FillRectangle(br, Rectangle.FromLTRB(Math.Min(x1, x2), Math.Min(y1, y2), Math.Max(x1, x2) + 1, Math.Max(y1, y2) + 1))
            End Using
        Next
    End Sub

    Private Shared Function AnnotationPen(t As Integer, c As Color) As Pen
        If t >= 15 Then Return Nothing
        Dim p As New Pen(If(c.IsEmpty, Color.Black, c), If(t <= 2, 1, 2))
        If t = 1 OrElse t = 10 Then p.DashStyle = DashStyle.Dash
        If t = 2 Then p.DashStyle = DashStyle.Dot
        Return p
    End Function

    ''' <summary>Vertical lines show with PeAnnotation.Show or Line.XAxisShow, horizontal ones with Show or Line.YAxisShow.</summary>
    Private Sub DrawAnnotations(g As Graphics, rs As Rectangle(), xs As Span)
        Dim ln = PeAnnotation.Line, n = rs.Length
        For i = 0 To If(PeAnnotation.Show OrElse ln.XAxisShow, ln.XAxis.Count, 0) - 1
            Dim x = Pix(rs(0), xs.Map(ln.XAxis(i)), False)
            If x < rs(0).Left OrElse x > rs(0).Right Then Continue For
            Using p = AnnotationPen(CInt(ln.XAxisType(i)), ln.XAxisColor(i))
                If p IsNot Nothing Then g.DrawLine(p, x, rs(0).Top, x, rs(n - 1).Bottom)
            End Using
        Next
        For i = 0 To If(PeAnnotation.Show OrElse ln.YAxisShow, ln.YAxis.Count, 0) - 1
            Dim k = Math.Max(0, Math.Min(ln.YAxisAxis(i), n - 1)), r = rs(k)
            Dim y = Pix(r, YSpan(k, False).Map(ln.YAxis(i)), True)
            If y < r.Top - 1 OrElse y > r.Bottom + 1 Then Continue For
            Using p = AnnotationPen(CInt(ln.YAxisType(i)), ln.YAxisColor(i))
                If p IsNot Nothing Then g.DrawLine(p, r.Left, y, r.Right, y)
            End Using
            Dim t = ln.YAxisText(i)
            If t <> "" Then
                Dim atLeft = t.StartsWith("|L"), atRight = t.StartsWith("|R")
                If t.StartsWith("|") AndAlso t.Length >= 2 Then t = t.Substring(2)
                Dim w = g.MeasureString(t, Font).Width
                g.DrawString(t, Font, Brushes.Black, If(atLeft, r.Left - w - 2, If(atRight, r.Right + 2, r.Left + 2)), y - Font.Height \ 2)
            End If
        Next
    End Sub


    Private Sub DrawLegend(g As Graphics, b As Rectangle, rs As Rectangle())
        If Not Legend.Show Then Return
        Dim ents = LegendEntries()
        If ents.Count = 0 Then Return
        Dim fh = Font.Height, x As Integer, y As Integer
        If Legend.Location = LegendLocation.Bottom Then
            x = b.Left + 6 : y = b.Bottom - 4 - LegendRows(ents, b.Width) * fh
        Else
            Dim w = LegendWidth(ents)
            x = If(Legend.Location = LegendLocation.Right, b.Right - w - 4, b.Left + 4) : y = rs(0).Top
        End If
        For Each s In ents
            If Legend.ContourStyle AndAlso Kind(s) = 4 Then Continue For
            Dim w = LegendItemWidth(s)
            If Legend.Location = LegendLocation.Bottom AndAlso x > b.Left + 6 AndAlso x + w > b.Right - 6 Then x = b.Left + 6 : y += fh
            Dim col = SubsetColor(s), kd = Kind(s), my = y + fh \ 2
            If kd = 1 OrElse kd = 2 Then DrawMarker(g, col, x + 10, my, CInt(PePlot.SubsetPointTypes(s)), 6)
            If kd <> 1 Then
                Using p = LinePen(CInt(PePlot.SubsetLineTypes(s)), col) : g.DrawLine(p, x + 2, my, x + 20, my) : End Using
            End If
            g.DrawString(PeString.SubsetLabels(s), Font, Brushes.Black, x + 24, y)
            If Legend.Location = LegendLocation.Bottom Then x += w Else y += fh
        Next
    End Sub

    Private Sub DrawCursor(g As Graphics, rs As Rectangle(), xs As Span)
        Dim cu = PeUserInterface.Cursor
        If cu.Mode <> CursorMode.NoCursor AndAlso cu.Subset >= 0 AndAlso cu.Subset < PeData.Subsets AndAlso cu.Point >= 0 AndAlso cu.Point < PeData.Points AndAlso Not IsNull(cu.Subset, cu.Point) Then
            Dim k = Math.Min(AxisOf(cu.Subset), rs.Length - 1), r = rs(k)
            Dim x = Pix(r, xs.Map(PeData.X(cu.Subset, cu.Point)), False), y = Pix(r, YSpan(k, OnRightAxis(cu.Subset)).Map(PeData.Y(cu.Subset, cu.Point)), True)
            If cu.Mode = CursorMode.FloatingXOnly Then
                g.DrawLine(Pens.Gray, x, rs(0).Top, x, rs(rs.Length - 1).Bottom)
            Else
                g.DrawRectangle(Pens.Black, x - 5, y - 5, 10, 10)
            End If
        End If
        If cu.PromptTracking AndAlso cu.PromptStyle <> CursorPromptStyle.None Then
            Dim m = cu.LastMouseMove
            For k = 0 To rs.Length - 1
                If Not rs(k).Contains(m) Then Continue For
                Dim ys = YSpan(k, False)
                Dim t = xs.Unmap((m.X - rs(k).Left) / CDbl(rs(k).Width)).ToString("G5") & ", " & ys.Unmap((rs(k).Bottom - m.Y) / CDbl(rs(k).Height)).ToString("G5")
                Dim sz = g.MeasureString(t, Font)
                g.FillRectangle(Brushes.LightYellow, m.X + 10, m.Y - sz.Height - 2, sz.Width, sz.Height)
                g.DrawString(t, Font, Brushes.Black, m.X + 10, m.Y - sz.Height - 2)
            Next
        End If
    End Sub
End Class
