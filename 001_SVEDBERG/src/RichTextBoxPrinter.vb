Option Strict Off
Option Explicit On

Imports System.Drawing.Printing

''' <summary>
''' Prints the text of a rich text box from charFrom up to charTo, one page per call from a
''' PrintPage handler. charFrom is moved past what this page took, and the result tells whether
''' text is left for another page.
''' </summary>
Friend Class RichTextBoxPrinter
    Public Shared Function Print(ByVal rtb As RichTextBox, ByRef charFrom As Integer, ByVal charTo As Integer, ByVal e As PrintPageEventArgs) As Boolean
        Dim Fitted, Lines As Integer
        ' Drawn in points from the printable corner of the page whatever the document's origin;
        ' the margins and hard margins are in hundredths of an inch.
        e.Graphics.ResetTransform()
        e.Graphics.PageUnit = GraphicsUnit.Point
        Dim Area As New RectangleF(0.72F * (e.MarginBounds.X - e.PageSettings.HardMarginX), 0.72F * (e.MarginBounds.Y - e.PageSettings.HardMarginY),
                                   0.72F * e.MarginBounds.Width, 0.72F * e.MarginBounds.Height)
        Dim sf As New StringFormat(StringFormatFlags.LineLimit)
        Dim T As String = rtb.Text.Substring(charFrom, charTo - charFrom)
        ' Tables are rows of tab-separated cells: each tab stop clears the widest cell of its
        ' column, plus a gap of two characters.
        Dim Gap As Single = e.Graphics.MeasureString("MM", rtb.Font).Width
        Dim Widest As New List(Of Single)
        For Each Line As String In T.Split(ControlChars.Lf)
            Dim Cells() As String = Line.Split(ControlChars.Tab)
            For c As Integer = 0 To Cells.Length - 2
                If c = Widest.Count Then Widest.Add(0)
                Widest(c) = Math.Max(Widest(c), e.Graphics.MeasureString(Cells(c), rtb.Font).Width + Gap)
            Next
        Next
        If Widest.Count > 0 Then sf.SetTabStops(0, Widest.ToArray())
        e.Graphics.MeasureString(T, rtb.Font, Area.Size, sf, Fitted, Lines)
        e.Graphics.DrawString(T.Substring(0, Fitted), rtb.Font, Brushes.Black, Area, sf)
        sf.Dispose()
        charFrom += Fitted
        Return charFrom < charTo
    End Function
End Class
