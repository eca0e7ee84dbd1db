' Plain stand-in for the Gigasoft ProEssentials charting control, written from the program's callers:
' Pe3do, the 3-D graph, drawn plainly as an oblique view: Z across, Y up, X into the depth.
Imports Gigasoft.ProEssentials.Enums

Public Class Pe3do
    Inherits PeChart

    Public ReadOnly Property PePlot As ThreeDPlotItems
    Public ReadOnly Property PeLegend As LegendItems(Of SimpleLegendStyle)

    Public Sub New()
        MyBase.New()
    End Sub

    Protected Overrides Sub ResetPlot(colors As IndexList(Of Color))
        _PePlot = New ThreeDPlotItems(colors) : _PeLegend = New LegendItems(Of SimpleLegendStyle)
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

    Friend Overrides Sub DrawChart(g As Graphics, b As Rectangle)
        FillAutoScales()
        Dim fh = Font.Height, c = PeGrid.Configure, d = PeData
        Using bb As New SolidBrush(BackColor) : g.FillRectangle(bb, b) : End Using
        DrawTitles(g, b)
        Dim top = b.Top + 10 + If(PeString.MainTitle <> "", CInt(fh * 1.6 * PeFont.SizeTitleCntl), 0) + If(PeString.SubTitle <> "", fh + 2, 0)
        Dim r = Rectangle.FromLTRB(b.Left + 70, top, b.Right - 30, b.Bottom - 2 * fh - 14)
        If PeAnnotation.Table.Show Then r.Width -= TableSize().Width + 10
        If r.Width < 20 OrElse r.Height < 20 Then Return
        Dim xs = XSpan(False), ys = YSpan(0, False), zs = New Span(c.ManualMinZ, c.ManualMaxZ, False, False)
        ' The view is always this fixed oblique skew, and PePlot.ViewingHeight and
        ' DegreeOfRotation are never read, unlike the real Pe3do, which tilts and turns its view
        ' by them.
        Dim dx = r.Width * 0.3F, dy = r.Height * 0.3F, w = r.Width - dx, h = r.Height - dy
        Dim Proj = Function(x As Double, y As Double, z As Double) As PointF
                    Dim fx = CSng(Math.Max(0, Math.Min(1, xs.Map(x)))), fy = CSng(Math.Max(-0.05, Math.Min(1.05, ys.Map(y)))), fz = CSng(Math.Max(0, Math.Min(1, zs.Map(z))))
                    Return New PointF(r.Left + fz * w + fx * dx, r.Bottom - fy * h - fx * dy)
                End Function
        Dim o = New PointF(r.Left, r.Bottom)
        Dim floor = {o, New PointF(r.Left + w, r.Bottom), New PointF(r.Right, r.Bottom - dy), New PointF(r.Left + dx, r.Bottom - dy)}
        Using fb As New SolidBrush(PeColor.GraphBackground) : g.FillPolygon(fb, floor) : End Using
        g.DrawPolygon(Pens.Gray, floor)
        g.DrawLine(Pens.Gray, r.Left + dx, r.Bottom - dy, r.Left + dx, r.Top)
        g.DrawLine(Pens.Black, o.X, o.Y, o.X, o.Y - h)
        ' numbers at the ends of each axis
        g.DrawString(Fmt(ys.Lo), Font, Brushes.Black, o.X - g.MeasureString(Fmt(ys.Lo), Font).Width - 3, o.Y - fh \ 2)
        g.DrawString(Fmt(ys.Hi), Font, Brushes.Black, o.X - g.MeasureString(Fmt(ys.Hi), Font).Width - 3, o.Y - h - fh \ 2)
        g.DrawString(Fmt(zs.Lo), Font, Brushes.Black, o.X, o.Y + 2)
        g.DrawString(Fmt(zs.Hi), Font, Brushes.Black, o.X + w - g.MeasureString(Fmt(zs.Hi), Font).Width, o.Y + 2)
        g.DrawString(Fmt(xs.Lo), Font, Brushes.Black, o.X + w + 3, o.Y - fh)
        g.DrawString(Fmt(xs.Hi), Font, Brushes.Black, r.Right + 3, r.Bottom - dy - fh)
        Using f As New StringFormat With {.Alignment = StringAlignment.Center}
            g.DrawString(PeString.ZAxisLabel, Font, Brushes.Black, o.X + w / 2, o.Y + fh + 4, f)
            g.DrawString(PeString.XAxisLabel, Font, Brushes.Black, o.X + w + dx / 2 + 20, o.Y - dy / 2, f)
            Dim st = g.Save()
            g.TranslateTransform(b.Left + fh, o.Y - h / 2)
            g.RotateTransform(-90)
            g.DrawString(PeString.YAxisLabel, Font, Brushes.Black, 0, 0, f)
            g.Restore(st)
        End Using
        Dim byHeight = PePlot.PolyMode = PolyMode.SurfacePolygons
        Dim pal = If(PeColor.ViewingStyle = ViewingStyle.Monochrome, PeColor.SubsetShades, PeColor.SubsetColors)
        ' Every subset is drawn as a polyline, or as dots for Scatter, rather than as the filled
        ' and shaded surface polygons that the real Pe3do draws.
        For s = d.Subsets - 1 To 0 Step -1
            Dim sc = PePlot.SubsetColors(s)
            If sc.IsEmpty Then sc = Color.Black
            Dim last As PointF, have = False
            For p = 0 To d.Points - 1
                If IsNull(s, p) Then have = False : Continue For
                Dim z = If(d.Z.V.Length > s * d.Points + p, d.Z(s, p), 0.0F)
                Dim q = Proj(d.X(s, p), d.Y(s, p), z)
                Dim col = sc
                If byHeight Then col = pal(Math.Max(0, Math.Min(16, CInt(Math.Floor(ys.Map(d.Y(s, p)) * 17)))))
                If PePlot.PolyMode = PolyMode.Scatter Then
                    Using br As New SolidBrush(col) : g.FillRectangle(br, q.X - 1, q.Y - 1, 2, 2) : End Using
                ElseIf have Then
                    Using pn As New Pen(col) : g.DrawLine(pn, last, q) : End Using
                End If
                last = q : have = True
            Next
        Next
        DrawTable(g, b, {r})
    End Sub

    Private Shared Function Fmt(v As Double) As String
        Return v.ToString("G4")
    End Function
End Class
