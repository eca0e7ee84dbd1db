Imports Gigasoft.ProEssentials

''' <summary>
''' The program's 2-D graph: a Pesgo that also holds the format of each axis's numbers
''' (decimals, exponent form, format string), log scales on X and Y, whether a zoomed scale is
''' rounded (read by the program's zoom code), and top and right axes that repeat the bottom and
''' left ones. The right axis repeats the left one only while no subsets are plotted against it.
''' </summary>
Public Class MyPesgo
    Inherits Gigasoft.ProEssentials.Pesgo

    Public Property XTicDecimals As Integer
    Public Property YTicDecimals As Integer
    Public Property RYTicDecimals As Integer
    Public Property XAxisScientific As Boolean
    Public Property YAxisScientific As Boolean
    Public Property RYAxisScientific As Boolean
    Public Property XLabelFormat As String = ""
    Public Property YLabelFormat As String = ""
    Public Property RYLabelFormat As String = ""
    Public Property RoundOnZoom As Boolean
    Public Property MatchTopXScale As Boolean
    Public Property MatchRightYScale As Boolean

    Public Property XAxisLogScale As Boolean
        Get
            Return PeGrid.Configure.XAxisScaleControl = Enums.ScaleControl.Log
        End Get
        Set(ByVal value As Boolean)
            If value Then
                PeGrid.Configure.XAxisScaleControl = Enums.ScaleControl.Log
            ElseIf XAxisLogScale Then
                PeGrid.Configure.XAxisScaleControl = Enums.ScaleControl.Normal
            End If
        End Set
    End Property

    Public Property YAxisLogScale As Boolean
        Get
            Return PeGrid.Configure.YAxisScaleControl = Enums.ScaleControl.Log
        End Get
        Set(ByVal value As Boolean)
            If value Then
                PeGrid.Configure.YAxisScaleControl = Enums.ScaleControl.Log
            ElseIf YAxisLogScale Then
                PeGrid.Configure.YAxisScaleControl = Enums.ScaleControl.Normal
            End If
        End Set
    End Property

    ''' <summary>Copies the bottom axis to the top one and the left axis to the right one before drawing.</summary>
    Private Sub MatchAxes()
        With PeGrid
            If MatchTopXScale Then
                .Configure.TXAxisScaleControl = .Configure.XAxisScaleControl
                .Configure.ManualScaleControlTX = .Configure.ManualScaleControlX
                .Configure.ManualTXAxisTicknLine = .Configure.ManualXAxisTicknLine
                .Configure.ManualMinTX = .Configure.ManualMinX : .Configure.ManualMaxTX = .Configure.ManualMaxX
                .Configure.ManualTXAxisLine = .Configure.ManualXAxisLine : .Configure.ManualTXAxisTick = .Configure.ManualXAxisTick
                .Zoom.MinTX = .Zoom.MinX : .Zoom.MaxTX = .Zoom.MaxX
                .Option.ShowTickMarkTX = .Option.ShowTickMarkX
            End If
            If MatchRightYScale AndAlso PePlot.RYAxisComparisonSubsets = 0 Then
                .Configure.RYAxisScaleControl = .Configure.YAxisScaleControl
                .Configure.ManualScaleControlRY = .Configure.ManualScaleControlY
                .Configure.ManualRYAxisTicknLine = .Configure.ManualYAxisTicknLine
                .Configure.ManualMinRY = .Configure.ManualMinY : .Configure.ManualMaxRY = .Configure.ManualMaxY
                .Configure.ManualRYAxisLine = .Configure.ManualYAxisLine : .Configure.ManualRYAxisTick = .Configure.ManualYAxisTick
                .Zoom.MinRY = .Zoom.MinY : .Zoom.MaxRY = .Zoom.MaxY
                .Option.ShowTickMarkRY = .Option.ShowTickMarkY
                .Option.InvertedRYAxis = .Option.InvertedYAxis
                RYTicDecimals = YTicDecimals : RYAxisScientific = YAxisScientific : RYLabelFormat = YLabelFormat
            End If
        End With
    End Sub

    ''' <summary>
    ''' An axis set to exponent form shows its numbers with its number of decimals, as its label
    ''' format reads; other axes keep the graph's own numbers.
    ''' </summary>
    Protected Overrides Function Fmt(ByVal axis As Integer, ByVal v As Double, ByVal stp As Double, ByVal sc As Enums.ScaleControl, ByVal lg As Boolean) As String
        Dim Scientific As Boolean = If(axis < 2, XAxisScientific, If(axis = 2, YAxisScientific, RYAxisScientific))
        Dim Decimals As Integer = If(axis < 2, XTicDecimals, If(axis = 2, YTicDecimals, RYTicDecimals))
        If lg Or Not Scientific Or v = 0 Then Return MyBase.Fmt(axis, v, stp, sc, lg)
        Return v.ToString(If(Decimals > 0, "0." & New String("0"c, Decimals), "0") & "E-0")
    End Function

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MatchAxes()
        MyBase.OnPaint(e)
    End Sub

    ''' <summary>
    ''' A right click beside the plot, over an axis, offers that axis's scale in AxisScaleForm; a
    ''' matched top or right axis offers the bottom or left one it repeats. Elsewhere the graph's
    ''' own menu opens.
    ''' </summary>
    Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
        Dim r As Rectangle = PeFunction.GetRectAxis()
        Dim axis As Integer = -1
        If e.Button = MouseButtons.Right Then
            If e.Y >= r.Top AndAlso e.Y <= r.Bottom Then
                If e.X < r.Left Then axis = 2 Else If e.X > r.Right Then axis = 3
            ElseIf e.X >= r.Left AndAlso e.X <= r.Right Then
                If e.Y > r.Bottom Then axis = 0 Else axis = 1
            End If
        End If
        If axis = 1 AndAlso MatchTopXScale Then axis = 0
        If axis = 3 AndAlso MatchRightYScale AndAlso PePlot.RYAxisComparisonSubsets = 0 Then axis = 2
        If axis < 0 Then
            MyBase.OnMouseUp(e)
            Exit Sub
        End If
        Dim menu As New ContextMenuStrip()
        menu.Items.Add("Customize axis scale and tick marks...", Nothing,
            Sub()
                Using frm As New AxisScaleForm With {.CallingGraph = Me, .CallingAxis = axis}
                    frm.ShowDialog(Me)
                End Using
            End Sub)
        menu.Show(Me, e.Location)
    End Sub
End Class
