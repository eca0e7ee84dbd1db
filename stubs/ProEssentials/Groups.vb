' Plain stand-in for the Gigasoft ProEssentials charting control, written from the program's callers:
' the property groups (PeGrid, PeData, PePlot, PeString ...) that keep what is set and give it back.
Imports Gigasoft.ProEssentials.Enums

''' <summary>A list indexed from 0 that grows as set; index -1 empties it and makes the value the default.</summary>
Public Class IndexList(Of T)
    Private ReadOnly L As New List(Of T)
    Private Fill As T
    Friend Sub New(Optional fillValue As T = Nothing)
        Fill = fillValue
    End Sub
    Default Public Property Item(i As Integer) As T
        Get
            If i >= 0 AndAlso i < L.Count Then Return L(i)
            Return Fill
        End Get
        Set(v As T)
            If i < 0 Then L.Clear() : Fill = v : Return
            While L.Count <= i : L.Add(Fill) : End While
            L(i) = v
        End Set
    End Property
    Public Sub Clear()
        L.Clear()
    End Sub
    Friend ReadOnly Property Count As Integer
        Get
            Return L.Count
        End Get
    End Property
End Class

''' <summary>A table indexed by two numbers that keeps what is set.</summary>
Public Class IndexTable(Of T)
    Private ReadOnly D As New Dictionary(Of Long, T)
    Private ReadOnly Fill As T
    Friend Sub New(Optional fillValue As T = Nothing)
        Fill = fillValue
    End Sub
    Default Public Property Item(a As Integer, b As Integer) As T
        Get
            Dim v As T
            If D.TryGetValue(Key(a, b), v) Then Return v
            Return Fill
        End Get
        Set(v As T)
            D(Key(a, b)) = v
        End Set
    End Property
    Private Shared Function Key(a As Integer, b As Integer) As Long
        Return (CLng(a) << 32) Or (b And &HFFFFFFFFL)
    End Function
    Friend Function Has(a As Integer, b As Integer) As Boolean
        Return D.ContainsKey(Key(a, b))
    End Function
    Friend Function AnyTrue() As Boolean
        For Each v In D.Values
            If CObj(v) IsNot Nothing AndAlso CObj(v).Equals(True) Then Return True
        Next
        Return False
    End Function
End Class

''' <summary>One run of data values (X, Y or Z); subset s, point p sits at s * Points + p.</summary>
Public Class DataValues
    Friend V As Single() = {}
    Private ReadOnly Owner As DataItems
    Friend Sub New(o As DataItems)
        Owner = o
    End Sub
    Default Public Property Item(s As Integer, p As Integer) As Single
        Get
            Dim i = s * Owner.Points + p
            If i >= 0 AndAlso i < V.Length Then Return V(i)
            Return 0
        End Get
        Set(value As Single)
            If p < 0 Then V = {} : Return
            Dim i = s * Owner.Points + p
            Ensure(i + 1)
            V(i) = value
        End Set
    End Property
    Friend Sub Ensure(n As Integer)
        If V.Length < n Then Array.Resize(V, Math.Max(n, Owner.Subsets * Owner.Points))
    End Sub
End Class

Public Class DataItems
    Public Property Subsets As Integer = 1
    Public Property Points As Integer
    Public Property AutoScaleData As Boolean = True
    Public Property NullDataValue As Double
    Public Property NullDataValueX As Double
    Public ReadOnly Property X As DataValues
    Public ReadOnly Property Y As DataValues
    Friend ReadOnly Z As DataValues
    Friend Sub New()
        X = New DataValues(Me) : Y = New DataValues(Me) : Z = New DataValues(Me)
    End Sub
    Friend Function Run(id As Integer) As DataValues
        Select Case id
            Case 2135 : Return X
            Case 2140 : Return Y
            Case 2900 : Return Z
        End Select
        Throw New ArgumentException("property id " & id)
    End Function
End Class

''' <summary>The settings that belong to one vertical axis (the working axis when there are several).</summary>
Friend Class AxisState
    Public MinY, MaxY, YLine, YTick, MinRY, MaxRY, RYLine, RYTick As Double
    Public ZMinY, ZMaxY, ZMinRY, ZMaxRY As Double
    Public YTicknLine, RYTicknLine, YWhole, InvY, InvRY As Boolean
    Public ScaleY, ScaleRY As ManualScaleControl
    Public YScale As ScaleControl = ScaleControl.Normal, RYScale As ScaleControl = ScaleControl.Normal
    Public YLimit, RYLimit As Integer
    Public ShowY, ShowRY As ShowAxis
    Public TickY, TickRY As ShowTickMarks
    Public SizeY, LocY As Single
    Public YLabel As String = "", RYLabel As String = ""
    Public YColor As Color = Color.Black
End Class

Public Class GridItems
    Friend ReadOnly Axes As New List(Of AxisState) From {New AxisState}
    Private mWorking As Integer
    Public ReadOnly Property Configure As GridConfigureItems
    Public ReadOnly Property [Option] As GridOptionItems
    Public ReadOnly Property Zoom As GridZoomItems
    Public Property Style As GridStyle
    Public Property LineControl As GridLineControl
    Public ReadOnly Property MultiAxesProportions As New IndexList(Of Single)
    Public ReadOnly Property MultiAxesSubsets As New IndexList(Of Integer)
    Friend Sub New()
        Configure = New GridConfigureItems(Me) : [Option] = New GridOptionItems(Me) : Zoom = New GridZoomItems(Me)
    End Sub
    Public Property WorkingAxis As Integer
        Get
            Return mWorking
        End Get
        Set(v As Integer)
            mWorking = v
            While Axes.Count <= v : Axes.Add(New AxisState) : End While
        End Set
    End Property
    Friend ReadOnly Property A As AxisState
        Get
            Return Axes(mWorking)
        End Get
    End Property
End Class

Public Class GridConfigureItems
    Private ReadOnly G As GridItems
    Friend Sub New(g As GridItems)
        Me.G = g
    End Sub
    Public Property ManualMinX As Double
    Public Property ManualMaxX As Double
    Public Property ManualMinTX As Double
    Public Property ManualMaxTX As Double
    Public Property ManualMinZ As Double
    Public Property ManualMaxZ As Double
    Public Property ManualXAxisLine As Double
    Public Property ManualXAxisTick As Double
    Public Property ManualTXAxisLine As Double
    Public Property ManualTXAxisTick As Double
    Public Property ManualZAxisLine As Double
    Public Property ManualXAxisTicknLine As Boolean
    Public Property ManualTXAxisTicknLine As Boolean
    Public Property ManualScaleControlX As ManualScaleControl
    Public Property ManualScaleControlTX As ManualScaleControl
    Public Property ManualScaleControlZ As ManualScaleControl
    Public Property XAxisScaleControl As ScaleControl
    Public Property TXAxisScaleControl As ScaleControl
    Public Property XAxisLineLimit As Integer
    Public Property TXAxisLineLimit As Integer
    Public Property XAxisWholeNumbers As Boolean
    Public Property AutoMinMaxPadding As Integer
    Public Property GridLineMultiples As Boolean
    Public Property ManualMinY As Double
        Get
            Return G.A.MinY
        End Get
        Set(v As Double)
            G.A.MinY = v
        End Set
    End Property
    Public Property ManualMaxY As Double
        Get
            Return G.A.MaxY
        End Get
        Set(v As Double)
            G.A.MaxY = v
        End Set
    End Property
    Public Property ManualMinRY As Double
        Get
            Return G.A.MinRY
        End Get
        Set(v As Double)
            G.A.MinRY = v
        End Set
    End Property
    Public Property ManualMaxRY As Double
        Get
            Return G.A.MaxRY
        End Get
        Set(v As Double)
            G.A.MaxRY = v
        End Set
    End Property
    Public Property ManualYAxisLine As Double
        Get
            Return G.A.YLine
        End Get
        Set(v As Double)
            G.A.YLine = v
        End Set
    End Property
    Public Property ManualYAxisTick As Double
        Get
            Return G.A.YTick
        End Get
        Set(v As Double)
            G.A.YTick = v
        End Set
    End Property
    Public Property ManualRYAxisLine As Double
        Get
            Return G.A.RYLine
        End Get
        Set(v As Double)
            G.A.RYLine = v
        End Set
    End Property
    Public Property ManualRYAxisTick As Double
        Get
            Return G.A.RYTick
        End Get
        Set(v As Double)
            G.A.RYTick = v
        End Set
    End Property
    Public Property ManualYAxisTicknLine As Boolean
        Get
            Return G.A.YTicknLine
        End Get
        Set(v As Boolean)
            G.A.YTicknLine = v
        End Set
    End Property
    Public Property ManualRYAxisTicknLine As Boolean
        Get
            Return G.A.RYTicknLine
        End Get
        Set(v As Boolean)
            G.A.RYTicknLine = v
        End Set
    End Property
    Public Property ManualScaleControlY As ManualScaleControl
        Get
            Return G.A.ScaleY
        End Get
        Set(v As ManualScaleControl)
            G.A.ScaleY = v
        End Set
    End Property
    Public Property ManualScaleControlRY As ManualScaleControl
        Get
            Return G.A.ScaleRY
        End Get
        Set(v As ManualScaleControl)
            G.A.ScaleRY = v
        End Set
    End Property
    Public Property YAxisScaleControl As ScaleControl
        Get
            Return G.A.YScale
        End Get
        Set(v As ScaleControl)
            G.A.YScale = v
        End Set
    End Property
    Public Property RYAxisScaleControl As ScaleControl
        Get
            Return G.A.RYScale
        End Get
        Set(v As ScaleControl)
            G.A.RYScale = v
        End Set
    End Property
    Public Property YAxisLineLimit As Integer
        Get
            Return G.A.YLimit
        End Get
        Set(v As Integer)
            G.A.YLimit = v
        End Set
    End Property
    Public Property RYAxisLineLimit As Integer
        Get
            Return G.A.RYLimit
        End Get
        Set(v As Integer)
            G.A.RYLimit = v
        End Set
    End Property
    Public Property YAxisWholeNumbers As Boolean
        Get
            Return G.A.YWhole
        End Get
        Set(v As Boolean)
            G.A.YWhole = v
        End Set
    End Property
End Class

Public Class GridOptionItems
    Private ReadOnly G As GridItems
    Friend Sub New(g As GridItems)
        Me.G = g
    End Sub
    Public Property AxisNumberSpacing As Single
    Public Property ForceRightYAxis As Boolean
    Public Property ForceTopXAxis As Boolean
    Public Property LogScaleExpLabels As Boolean
    Public Property MultiAxisSeparatorSize As Integer
    Public Property MultiAxisStyle As MultiAxisStyle
    Public Property ShowXAxis As ShowAxis
    Public Property ShowTXAxis As ShowAxis = ShowAxis.Empty
    Public Property ShowTickMarkX As ShowTickMarks
    Public Property ShowTickMarkTX As ShowTickMarks
    Public Property ShowYAxis As ShowAxis
        Get
            Return G.A.ShowY
        End Get
        Set(v As ShowAxis)
            G.A.ShowY = v
        End Set
    End Property
    Public Property ShowRYAxis As ShowAxis
        Get
            Return G.A.ShowRY
        End Get
        Set(v As ShowAxis)
            G.A.ShowRY = v
        End Set
    End Property
    Public Property ShowTickMarkY As ShowTickMarks
        Get
            Return G.A.TickY
        End Get
        Set(v As ShowTickMarks)
            G.A.TickY = v
        End Set
    End Property
    Public Property ShowTickMarkRY As ShowTickMarks
        Get
            Return G.A.TickRY
        End Get
        Set(v As ShowTickMarks)
            G.A.TickRY = v
        End Set
    End Property
    Public Property InvertedYAxis As Boolean
        Get
            Return G.A.InvY
        End Get
        Set(v As Boolean)
            G.A.InvY = v
        End Set
    End Property
    Public Property InvertedRYAxis As Boolean
        Get
            Return G.A.InvRY
        End Get
        Set(v As Boolean)
            G.A.InvRY = v
        End Set
    End Property
    Public Property AxisSizeY As Single
        Get
            Return G.A.SizeY
        End Get
        Set(v As Single)
            G.A.SizeY = v
        End Set
    End Property
    Public Property AxisLocationY As Single
        Get
            Return G.A.LocY
        End Get
        Set(v As Single)
            G.A.LocY = v
        End Set
    End Property
End Class

Public Class GridZoomItems
    Private ReadOnly G As GridItems
    Friend Sub New(g As GridItems)
        Me.G = g
    End Sub
    Public Property Mode As Boolean
    Public Property MinX As Double
    Public Property MaxX As Double
    Public Property MinTX As Double
    Public Property MaxTX As Double
    Public Property MinY As Double
        Get
            Return G.A.ZMinY
        End Get
        Set(v As Double)
            G.A.ZMinY = v
        End Set
    End Property
    Public Property MaxY As Double
        Get
            Return G.A.ZMaxY
        End Get
        Set(v As Double)
            G.A.ZMaxY = v
        End Set
    End Property
    Public Property MinRY As Double
        Get
            Return G.A.ZMinRY
        End Get
        Set(v As Double)
            G.A.ZMinRY = v
        End Set
    End Property
    Public Property MaxRY As Double
        Get
            Return G.A.ZMaxRY
        End Get
        Set(v As Double)
            G.A.ZMaxRY = v
        End Set
    End Property
End Class

Public Class BaseGraphTextItems
    Private ReadOnly G As GridItems
    Friend Sub New(g As GridItems)
        Me.G = g
    End Sub
    Public Property MainTitle As String = ""
    Public Property SubTitle As String = ""
    Public Property XAxisLabel As String = ""
    Public Property ZAxisLabel As String = ""
    Public ReadOnly Property SubsetLabels As New IndexList(Of String)("")
    Public Property YAxisLabel As String
        Get
            Return G.A.YLabel
        End Get
        Set(v As String)
            G.A.YLabel = v
        End Set
    End Property
    Public Property RYAxisLabel As String
        Get
            Return G.A.RYLabel
        End Get
        Set(v As String)
            G.A.RYLabel = v
        End Set
    End Property
End Class

Public Class TextItems
    Inherits BaseGraphTextItems
    Friend Sub New(g As GridItems)
        MyBase.New(g)
    End Sub
End Class

Public Class PlotAllowItems
    Public Property Area As Boolean
    Public Property Bar As Boolean
    Public Property BestFitCurve As Boolean
    Public Property BestFitLine As Boolean
    Public Property ContourColors As Boolean
    Public Property ContourLines As Boolean
    Public Property Line As Boolean = True
    Public Property Point As Boolean = True
    Public Property PointsPlusLine As Boolean = True
    Public Property PointsPlusSpline As Boolean
    Public Property Spline As Boolean
    Public Property Stick As Boolean
    Public Property Surface As Boolean
    Public Property SurfacePixel As Boolean
    Public Property SurfaceShading As Boolean
    Public Property WireFrame As Boolean
End Class

Public Class PlotOptionItems
    Public Property AllowDataLabels As AllowDataLabels
    Public Property BarWidth As Double
    Public Property GradientBars As Integer
    Public Property ManualContourLine As Double
    Public Property NullDataGaps As Boolean
    Public Property ShowContour As Integer
End Class

''' <summary>What the 2-D and 3-D graphs' PePlot groups share.</summary>
Public MustInherit Class BasePlotItems
    Friend ReadOnly Colors As IndexList(Of Color)
    Friend Sub New(colors As IndexList(Of Color))
        Me.Colors = colors
    End Sub
    Public ReadOnly Property SubsetColors As IndexList(Of Color)
        Get
            Return Colors
        End Get
    End Property
    Public ReadOnly Property SubsetLineTypes As New IndexList(Of LineType)
    Public ReadOnly Property SubsetPointTypes As New IndexList(Of PointType)
    Public Property PointSize As PointSize = PointSize.Medium
    Public Property ComparisonSubsets As Integer
    Public Property DataShadows As DataShadows
    Public ReadOnly Property Allow As New PlotAllowItems
    Public ReadOnly Property [Option] As New PlotOptionItems
End Class

Public Class PlotItems
    Inherits BasePlotItems
    Friend Sub New(colors As IndexList(Of Color))
        MyBase.New(colors)
    End Sub
    Public Property Method As SGraphPlottingMethod
    Public Property MethodII As SGraphPlottingMethodII
    Public ReadOnly Property Methods As New IndexList(Of SGraphPlottingMethods)
    Public ReadOnly Property PointColors As New IndexTable(Of Color)
    Public ReadOnly Property SubsetForPointColors As New IndexList(Of Integer)(-1)
    Public Property RYAxisComparisonSubsets As Integer
    Public Property MarkDataPoints As Boolean
End Class

Public Class ThreeDPlotItems
    Inherits BasePlotItems
    Friend Sub New(colors As IndexList(Of Color))
        MyBase.New(colors)
    End Sub
    Public Property Method As ThreeDGraphPlottingMethod
    Public ReadOnly Property Methods As New IndexList(Of ThreeDGraphPlottingMethods)
    Public Property PolyMode As PolyMode
    Public Property ViewingHeight As Integer = 20
    Public Property DegreeOfRotation As Integer
End Class

Public Class AnnotationLineItems
    Public ReadOnly Property XAxis As New IndexList(Of Double)
    Public ReadOnly Property XAxisColor As New IndexList(Of Color)(Color.Black)
    Public ReadOnly Property XAxisType As New IndexList(Of LineAnnotationType)
    Public ReadOnly Property YAxis As New IndexList(Of Double)
    Public ReadOnly Property YAxisColor As New IndexList(Of Color)(Color.Black)
    Public ReadOnly Property YAxisType As New IndexList(Of LineAnnotationType)
    Public ReadOnly Property YAxisAxis As New IndexList(Of Integer)
    Public ReadOnly Property YAxisText As New IndexList(Of String)("")
    Public Property XAxisShow As Boolean
    Public Property YAxisShow As Boolean
    Public Property LeftMargin As String = ""
End Class

Public Class AnnotationTableItems
    Public Property Working As Integer
    Public Property Rows As Integer
    Public Property Columns As Integer
    Public Property Show As Boolean
    Public Property Border As TABorder
    Public Property Location As SGraphTALocation
    Public ReadOnly Property Text As New IndexTable(Of String)("")
    Public ReadOnly Property Color As New IndexTable(Of System.Drawing.Color)(System.Drawing.Color.Black)
    Public ReadOnly Property Type As New IndexTable(Of Integer)
    Public ReadOnly Property HotSpot As New IndexTable(Of Boolean)
    Public ReadOnly Property Justification As New IndexTable(Of TAJustification)
    Public ReadOnly Property ColumnWidth As New IndexList(Of Integer)
End Class

Public Class AnnotationItems
    Public Property Show As Boolean
    Public Property InFront As Boolean
    Public ReadOnly Property Line As New AnnotationLineItems
    Public ReadOnly Property Table As New AnnotationTableItems
End Class

Public Class UIAllowItems
    Public Property MultiAxesSizing As Boolean
    Public Property ZoomStyle As ZoomStyle
    Public Property Zooming As AllowZooming
End Class

Public Class UICursorItems
    Public Property LastMouseMove As System.Drawing.Point
    Public Property Mode As CursorMode
    Public Property MouseCursorControl As Boolean
    Public Property Point As Integer
    Public Property Subset As Integer
    Public Property PromptLocation As CursorPromptLocation
    Public Property PromptStyle As CursorPromptStyle
    Public Property PromptTracking As Boolean
End Class

Public Class UIDialogItems
    Public Property Color As Boolean
    Public Property Font As Boolean
    Public Property MaxDataPrecision As Integer
End Class

Public Class BaseGraphHotSpotUIItems
    Public Property Axis As Boolean
    Public Property AxisLabel As Boolean
    Public Property Data As Boolean
    Public Property Graph As Boolean
    Public Property Title As Boolean
    Public Property Size As HotSpotSize
    Public Property XAxisLineAnnotation As Boolean
    Public Property YAxisLineAnnotation As Boolean
    Public ReadOnly Property XAxisLineAnnotations As New IndexList(Of Boolean)(True)
End Class

Public Class BaseGraphMenuUIItems
    Public Property AnnotationControl As Boolean
    Public Property LegendLocation As MenuControl
    Public Property Contour As MenuControl
    Public ReadOnly Property CustomMenu As New IndexTable(Of CustomMenu)
    Public ReadOnly Property CustomMenuLocation As New IndexList(Of CustomMenuLocation)
    Public ReadOnly Property CustomMenuState As New IndexTable(Of CustomMenuState)
    Public ReadOnly Property CustomMenuText As New IndexList(Of String)("")
End Class

Public Class MenuUIItems
    Inherits BaseGraphMenuUIItems
    Public Property ShowLegend As MenuControl
End Class

Public Class UIScrollbarItems
    Public Property ScrollingHorzZoom As Boolean
End Class

Public Class UserInterfaceItems
    Public ReadOnly Property Allow As New UIAllowItems
    Public ReadOnly Property Cursor As New UICursorItems
    Public ReadOnly Property Dialog As New UIDialogItems
    Public ReadOnly Property HotSpot As New BaseGraphHotSpotUIItems
    Public ReadOnly Property Menu As New MenuUIItems
    Public ReadOnly Property Scrollbar As New UIScrollbarItems
End Class

Public Class ColorItems
    ''' <summary>
    ''' Subset colours that were never set come back black in this stub, whereas the real
    ''' ProEssentials control gives each subset its own default colour from a built-in palette.
    ''' </summary>
    Friend ReadOnly Colors As New IndexList(Of Color)(Color.Black)
    Public ReadOnly Property SubsetColors As IndexList(Of Color)
        Get
            Return Colors
        End Get
    End Property
    Public ReadOnly Property SubsetShades As New IndexList(Of Color)(Color.Black)
    Public Property BitmapGradientMode As Boolean
    Public Property GraphBackground As Color = Color.White
    Public Property ViewingStyle As ViewingStyle
    Public Property QuickStyle As QuickStyle
    Public Property YAxis As Color = Color.Black
End Class

Public Class LegendBase
    Public Property Show As Boolean = True
    Public Property Location As LegendLocation
    Public Property SimpleLine As Boolean
    Public Property SimplePoint As Boolean
    Public Property ContourStyle As Boolean
    Public ReadOnly Property SubsetsToLegend As New IndexList(Of Integer)(-1)
End Class

Public Class LegendItems(Of TStyle)
    Inherits LegendBase
    Public Property Style As TStyle
End Class

Public Class SpecialItems
    Public Property HObject As Integer
    Public Property DataHotSpotLimit As Integer
End Class

Public Class TitleFontItems
    Public Property Font As String = "Arial"
End Class

Public Class FontItems
    Public Property DpiX As Integer
    Public Property DpiY As Integer
    Public Property FontSize As FontSize
    Public Property LineAnnotationTextSize As Integer = 100
    Public Property SizeLegendCntl As Single = 1
    Public Property SizeTitleCntl As Single = 1
    Public ReadOnly Property MainTitle As New TitleFontItems
    Public ReadOnly Property SubTitle As New TitleFontItems
End Class

Public Class ConfigureItems
    Public Property BorderTypes As TABorder
    Public Property CacheBmp As Boolean
    Public Property PrepareImages As Boolean
    Public Property ImageAdjustBottom As Integer
    Public Property ImageAdjustLeft As Integer
    Public Property ImageAdjustRight As Integer
    Public Property ImageAdjustTop As Integer
End Class
