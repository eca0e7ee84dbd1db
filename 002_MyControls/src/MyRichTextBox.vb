Imports System.IO
Imports System.Text

''' <summary>
''' The log and report box. Everything is appended at the end of the text: lines, tables of
''' tab-separated columns, raw RTF and the picture of a graph.
''' </summary>
Public Class MyRichTextBox
    Inherits System.Windows.Forms.RichTextBox
    Private mDesignBounds As Rectangle

    ''' <summary>Horizontal resolution of the box in dots per inch.</summary>
    Public ReadOnly Property DpiX As Single
        Get
            Using g As Graphics = CreateGraphics()
                Return g.DpiX
            End Using
        End Get
    End Property

    Public Sub AppendTextLine(ByVal Line As String)
        AppendText(Line & ControlChars.Lf)
    End Sub

    ''' <summary>
    ''' Codes is either a whole RTF document (such as another box's Rtf) or bare RTF codes like
    ''' "\b Heading\b0\par".
    ''' </summary>
    Public Sub AppendRTFCodes(ByVal Codes As String)
        [Select](TextLength, 0)
        If Codes.TrimStart().StartsWith("{\rtf") Then
            SelectedRtf = Codes
        Else
            SelectedRtf = "{\rtf1\ansi " & Codes & "}"
        End If
    End Sub

    ''' <summary>
    ''' One line per row of Table(row, column), the cells separated by tabs. With HeaderRow, row 0
    ''' is bold. With AutoTabs, tab stops are set so that each column starts clear of the widest
    ''' cell of the column before it.
    ''' </summary>
    Public Sub AppendTable(ByVal Table(,) As String, ByVal HeaderRow As Boolean, ByVal AutoTabs As Boolean)
        Dim nRows As Integer = Table.GetLength(0), nCols As Integer = Table.GetLength(1)
        Dim start As Integer = TextLength
        Dim headerEnd As Integer = start
        Dim boldFont As New Font(Font, FontStyle.Bold)
        Dim tabs(Math.Max(0, nCols - 2)) As Integer
        Dim widest(nCols - 1) As Single
        Using g As Graphics = CreateGraphics()
            For r As Integer = 0 To nRows - 1
                Dim cells(nCols - 1) As String
                For c As Integer = 0 To nCols - 1
                    cells(c) = If(Table(r, c), "")
                    widest(c) = Math.Max(widest(c), g.MeasureString(cells(c), If(HeaderRow AndAlso r = 0, boldFont, Font)).Width)
                Next
                AppendTextLine(String.Join(ControlChars.Tab, cells))
                If r = 0 Then headerEnd = TextLength - 1
            Next
            Dim gap As Single = g.MeasureString("MM", Font).Width
            Dim x As Single = 0
            For c As Integer = 0 To nCols - 2
                x += widest(c) + gap
                tabs(c) = CInt(x)
            Next
        End Using
        If AutoTabs AndAlso nCols > 1 Then
            [Select](start, TextLength - start)
            SelectionTabs = tabs
        End If
        If HeaderRow AndAlso nRows > 0 Then
            [Select](start, headerEnd - start)
            SelectionFont = boldFont
        End If
        [Select](TextLength, 0)
    End Sub

    ''' <summary>
    ''' Puts the picture of Graph at the end of the text, Width by Height in hundredths of a
    ''' millimetre.
    ''' </summary>
    Public Sub AppendGraph(ByVal Width As Integer, ByVal Height As Integer, ByVal Graph As MyPesgo)
        Dim hex As New StringBuilder()
        Using bmp As New Bitmap(Graph.Width, Graph.Height)
            Graph.DrawToBitmap(bmp, New Rectangle(0, 0, Graph.Width, Graph.Height))
            Using ms As New MemoryStream()
                bmp.Save(ms, Imaging.ImageFormat.Png)
                For Each b As Byte In ms.ToArray()
                    hex.Append(b.ToString("x2"))
                Next
            End Using
        End Using
        [Select](TextLength, 0)
        SelectedRtf = "{\rtf1\ansi {\pict\pngblip\picw" & Graph.Width & "\pich" & Graph.Height &
            "\picwgoal" & CInt(Width * 1440 / 2540) & "\pichgoal" & CInt(Height * 1440 / 2540) & " " & hex.ToString() & "}}"
    End Sub

    ''' <summary>
    ''' Scales the box from the place and size it had at the first call: HeightFactor for top and
    ''' height, WidthFactor for left and width.
    ''' </summary>
    Public Sub ResizeRTB(ByVal HeightFactor As Single, ByVal WidthFactor As Single)
        If Not (HeightFactor > 0 AndAlso WidthFactor > 0) OrElse Single.IsInfinity(HeightFactor * WidthFactor) Then Exit Sub
        If mDesignBounds.IsEmpty Then mDesignBounds = Bounds
        Bounds = New Rectangle(CInt(mDesignBounds.Left * WidthFactor), CInt(mDesignBounds.Top * HeightFactor),
                               CInt(mDesignBounds.Width * WidthFactor), CInt(mDesignBounds.Height * HeightFactor))
    End Sub
End Class
