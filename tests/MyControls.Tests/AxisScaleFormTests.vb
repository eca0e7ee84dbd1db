Imports System.Globalization
Imports System.Threading
Imports MyControls

Public Class AxisScaleFormTests
    ''' <summary>
    ''' The user types a scale for the left axis and presses Apply, then Cancel, which puts back the
    ''' limits shown at first (the zoom's 3 to 7 when zoomed) and leaves the other ones alone.
    ''' </summary>
    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub ApplySetsTheAxisScaleAndCancelPutsItBack(ByVal zoomed As Boolean)
        ' Invariant culture makes the typed texts such as "0.5" read with a point as the decimal
        ' mark, whatever the machine's culture.
        Thread.CurrentThread.CurrentCulture = CultureInfo.InvariantCulture
        Using g As New MyPesgo(), frm As New AxisScaleForm()
            g.PeGrid.Zoom.Mode = zoomed
            ' When zoomed, the zoom's 3 and 7 are the limits the form first shows, so Cancel must
            ' bring them back.
            If zoomed Then g.PeGrid.Zoom.MinY = 3 : g.PeGrid.Zoom.MaxY = 7
            frm.CallingGraph = g : frm.CallingAxis = 2
            frm.Show()
            CType(frm.Controls("txtMinimum"), FloatBox).Text = "2"
            CType(frm.Controls("txtMaximum"), FloatBox).Text = "8"
            CType(frm.Controls("txtMajor"), FloatBox).Text = "2"
            CType(frm.Controls("txtMinor"), FloatBox).Text = "0.5"
            CType(frm.Controls("ApplyButton"), Button).PerformClick()
            With g.PeGrid
                ' The last argument is the number of decimal places compared. Apply writes the
                ' limits to the zoom when zoomed and to the manual limits otherwise, while the
                ' spacing goes to the manual axis line and tick either way.
                Assert.Equal(2, If(zoomed, .Zoom.MinY, .Configure.ManualMinY), 4)
                Assert.Equal(8, If(zoomed, .Zoom.MaxY, .Configure.ManualMaxY), 4)
                Assert.Equal(2, .Configure.ManualYAxisLine, 6)
                Assert.Equal(0.5, .Configure.ManualYAxisTick, 6)
                ' The set of limits not in use stays at 0, so Apply changed only one of the two.
                Assert.Equal(0, If(zoomed, .Configure.ManualMaxY, .Zoom.MaxY))
                CType(frm.Controls("cmdCancel"), Button).PerformClick()
                ' Cancel restores the first shown limits: 3 and 7 when zoomed, and 0 for the unset
                ' manual limits otherwise.
                Assert.Equal(If(zoomed, 3, 0), If(zoomed, .Zoom.MinY, .Configure.ManualMinY), 4)
                Assert.Equal(If(zoomed, 7, 0), If(zoomed, .Zoom.MaxY, .Configure.ManualMaxY), 4)
                Assert.Equal(0, If(zoomed, .Configure.ManualMaxY, .Zoom.MaxY))
            End With
        End Using
    End Sub
End Class
