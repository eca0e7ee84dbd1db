' Plain stand-in for the Gigasoft ProEssentials charting control, written from the program's callers:
' the handle-based calls that move runs of data in and out by property id and give the drawn image.
Imports System.Runtime.CompilerServices
Imports System.Runtime.InteropServices

Public NotInheritable Class Api
    Private Shared ReadOnly Charts As New Dictionary(Of Integer, PeChart)
    Private Shared NextHandle As Integer = 1000

    Private Sub New()
    End Sub

    Friend Shared Sub Register(c As PeChart)
        SyncLock Charts
            NextHandle += 1
            c.PeSpecial.HObject = NextHandle
            Charts(NextHandle) = c
        End SyncLock
    End Sub
    Friend Shared Sub Unregister(h As Integer)
        SyncLock Charts
            Charts.Remove(h)
        End SyncLock
    End Sub
    Private Shared Function Chart(h As Integer) As PeChart
        SyncLock Charts
            Return Charts(h)
        End SyncLock
    End Function

    ''' <summary>Sets the whole run of property id (2135 X, 2140 Y, 2900 Z) from the first count values.</summary>
    Public Shared Sub PEvset(hObject As Integer, id As Integer, values As Single(), count As Integer)
        Dim run = Chart(hObject).PeData.Run(id)
        run.V = New Single(Math.Max(count, 0) - 1) {}
        run.Ensure(count)
        Array.Copy(values, run.V, Math.Min(count, values.Length))
    End Sub
    ''' <summary>As above, from count values that start at first (an array's element passed by reference).</summary>
    Public Shared Sub PEvset(hObject As Integer, id As Integer, ByRef first As Single, count As Integer)
        Dim run = Chart(hObject).PeData.Run(id)
        run.V = New Single(Math.Max(count, 0) - 1) {}
        run.Ensure(count)
        For i = 0 To count - 1
            run.V(i) = Unsafe.Add(first, i)
        Next
    End Sub
    ''' <summary>Sets count values of the run from index start on, from values(sourceStart) on.</summary>
    Public Shared Sub PEvsetEx(hObject As Integer, id As Integer, start As Integer, count As Integer, values As Single(), sourceStart As Integer)
        Dim run = Chart(hObject).PeData.Run(id)
        run.Ensure(start + count)
        Array.Copy(values, sourceStart, run.V, start, count)
    End Sub
    ''' <summary>Copies the run of property id into values, as far as both reach.</summary>
    Public Shared Sub PEvget(hObject As Integer, id As Integer, values As Single())
        Dim run = Chart(hObject).PeData.Run(id)
        Array.Copy(run.V, values, Math.Min(run.V.Length, values.Length))
    End Sub

    ''' <summary>The graph drawn at the size given to ResetImageEx, as a handle (GCHandle) to a Bitmap.</summary>
    Public Shared Function PEgetmeta(hObject As Integer) As Integer
        Dim c = Chart(hObject), sz = c.PeFunction.PrintSize
        If sz.Width <= 0 OrElse sz.Height <= 0 Then sz = c.ClientSize
        Return GCHandle.ToIntPtr(GCHandle.Alloc(c.RenderBitmap(sz.Width, sz.Height))).ToInt32()
    End Function
    ''' <summary>Fills the destination rectangle of the device context with the graph's background.</summary>
    Public Shared Sub PEbitmapandgradients(hObject As Integer, hdc As Integer, hdcRef As Integer, dest As Structs.Rect)
        Using g = Graphics.FromHdc(New IntPtr(hdc)), br As New SolidBrush(Chart(hObject).PeColor.GraphBackground)
            g.FillRectangle(br, Rectangle.FromLTRB(dest.Left, dest.Top, dest.Right, dest.Bottom))
        End Using
    End Sub
End Class
