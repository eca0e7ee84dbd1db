Imports System.Globalization
Imports System.Threading
Imports MyControls

Public Class FloatBoxTests
    <Fact>
    Public Sub OutOfRangeEntryKeepsOldValue()
        Using f As New Form(), other As New TextBox()
            ' The range is 0 to 10, and the starting value 2.5 lies inside it.
            Dim fb As New FloatBox() With {.TestRange = True, .LowerLimit = 0, .UpperLimit = 10, .Value = 2.5!}
            other.Top = 40
            f.Controls.Add(fb) : f.Controls.Add(other)
            ' The box is shown and given focus, so the later move of focus is a real leave that
            ' checks the text.
            f.Show() : fb.Focus() : Application.DoEvents()
            ' 20 is above UpperLimit 10.
            fb.Text = "20"
            ' The refusal is told in a message box; close it so the test goes on.
            Using t As New Windows.Forms.Timer() With {.Interval = 200}
                ' Each tick closes every open form other than f.
                AddHandler t.Tick, Sub() Application.OpenForms.Cast(Of Form)().Where(Function(x) x IsNot f).ToList().ForEach(Sub(x) x.Close())
                t.Start()
                other.Focus() : Application.DoEvents()
            End Using
            ' The refused entry leaves the earlier value 2.5 in place.
            Assert.Equal(2.5!, fb.Value)
        End Using
    End Sub

    ''' <summary>
    ''' Leading zeros are not counted and trailing ones are kept. 0.2 to 5 figures gives 0.20000,
    ''' 1234.5 to 3 figures rounds to 1230, and -0.012345 to 3 figures gives -0.0123.
    ''' </summary>
    <Theory>
    <InlineData(2.5!, 3, "2.50")>
    <InlineData(0.2!, 5, "0.20000")>
    <InlineData(1234.5!, 3, "1230")>
    <InlineData(-0.012345!, 3, "-0.0123")>
    Public Sub FormatsToSignificantFigures(ByVal v As Single, ByVal figures As Integer, ByVal expected As String)
        Thread.CurrentThread.CurrentCulture = CultureInfo.InvariantCulture
        Using fb As New FloatBox() With {.FormatRounded = True, .SignificantFigures = figures}
            fb.Value = v
            Assert.Equal(expected, fb.Text)
        End Using
    End Sub
End Class
