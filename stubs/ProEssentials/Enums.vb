' Plain stand-in for the Gigasoft ProEssentials charting control, written from the program's callers:
' the enumerations, structures and event arguments the program names.

Namespace Enums
    Public Enum ScaleControl
        Normal = 0
        Scientific = 1
        Log = 2
        FixedWholeNumbers = 3
    End Enum
    Public Enum ManualScaleControl
        None = 0
        MinMax = 3
    End Enum
    Public Enum ShowAxis
        All = 0
        NoNumbers = 1
        Empty = 2
        NumbersWithTickMarks = 3
        ShowAxisNumbering = 4
    End Enum
    Public Enum ShowTickMarks
        TicksInside = 0
        TicksHide = 2
    End Enum
    Public Enum SGraphPlottingMethod
        Line = 0
        Point = 1
        PointsPlusLine = 3
        Bar = 10
        ContourColors = 20
    End Enum
    Public Enum SGraphPlottingMethods
        Line = 0
        Point = 1
        PointsPlusLine = 3
        Bitmap = 19
        ContourColors = 20
    End Enum
    Public Enum SGraphPlottingMethodII
        None = 0
    End Enum
    Public Enum ThreeDGraphPlottingMethod
        Line = 0
        Four = 4
    End Enum
    Public Enum ThreeDGraphPlottingMethods
        Line = 0
    End Enum
    Public Enum PolyMode
        SurfacePolygons = 0
        Scatter = 3
    End Enum
    Public Enum LineType
        ThinSolid = 0
        MediumSolid = 5
        ExtraThickSolid = 8
    End Enum
    Public Enum PointType
        Plus = 0
        Dot = 1
        Square = 2
    End Enum
    Public Enum PointSize
        Micro = 0
        Small = 1
        Medium = 2
        Large = 3
    End Enum
    Public Enum LineAnnotationType
        ThinSolid = 0
        Dash = 1
        Dot = 2
    End Enum
    Public Enum LegendLocation
        Bottom = 0
        Left = 1
        Right = 2
    End Enum
    Public Enum LegendStyle
        OneLine = 0
        LeftAxisValues = 1
        OneLineTopOfAxis = 2
    End Enum
    Public Enum SimpleLegendStyle
        Regular = 0
    End Enum
    Public Enum LegendAnnotationType
        ContourColorBox = 30
    End Enum
    Public Enum MenuControl
        [Default] = 0
        Show = 1
        Hide = 2
    End Enum
    Public Enum CustomMenu
        Hide = 1
    End Enum
    Public Enum CustomMenuState
        UnChecked = 0
        Checked = 1
    End Enum
    Public Enum CustomMenuLocation
        AboveSeparator = 0
        Bottom = 1
    End Enum
    Public Enum CursorMode
        NoCursor = 0
        FloatingXOnly = 1
        DataSquare = 2
    End Enum
    Public Enum CursorPromptStyle
        None = 0
        XYValues = 1
    End Enum
    Public Enum CursorPromptLocation
        AtMouseTrackMXY = 0
    End Enum
    Public Enum ViewingStyle
        Color = 0
        Monochrome = 1
    End Enum
    Public Enum QuickStyle
        MediumInset = 0
    End Enum
    Public Enum TABorder
        SingleLine = 0
        DropShadow = 1
    End Enum
    Public Enum TAJustification
        Center = 1
    End Enum
    Public Enum SGraphTALocation
        InsideAxis = 0
        LeftBottomExtern = 5
    End Enum
    Public Enum HotSpotType
        None = 0
        VertLineAnnotation = 1
        HorzLineAnnotation = 2
        AxisMarkerJ = 3
        AxisMarkerJ0 = 4
    End Enum
    Public Enum HotSpotSize
        Small = 0
    End Enum
    Public Enum AllowZooming
        None = 0
        HorzAndVert = 3
    End Enum
    Public Enum ZoomStyle
        FramedRect = 0
    End Enum
    Public Enum GridLineControl
        YAxis = 1
        None = 3
    End Enum
    Public Enum GridStyle
        Dot = 1
    End Enum
    Public Enum DataShadows
        None = 0
    End Enum
    Public Enum AllowDataLabels
        None = 0
    End Enum
    Public Enum MultiAxisStyle
        GroupAllAxes = 1
    End Enum
    Public Enum FontSize
        Large = 0
    End Enum
    Public Enum DefOrientation
        Landscape = 1
    End Enum
End Namespace

Namespace Structs
    Public Structure Point
        Public X As Integer
        Public Y As Integer
    End Structure
    Public Structure Rect
        Public Left As Integer
        Public Top As Integer
        Public Right As Integer
        Public Bottom As Integer
    End Structure
    Public Structure HotSpotData
        Public Type As Enums.HotSpotType
        Public Data1 As Integer
    End Structure
End Namespace

Namespace EventArg
    Public Class CustomMenuEventArgs
        Inherits EventArgs
        Public Sub New(menu As Integer, submenu As Integer)
            MenuIndex = menu : SubmenuIndex = submenu
        End Sub
        Public ReadOnly Property MenuIndex As Integer
        Public ReadOnly Property SubmenuIndex As Integer
    End Class
    Public Class DataHotSpotEventArgs
        Inherits EventArgs
        Public Sub New(s As Integer, p As Integer)
            SubsetIndex = s : PointIndex = p
        End Sub
        Public ReadOnly Property SubsetIndex As Integer
        Public ReadOnly Property PointIndex As Integer
    End Class
    Public Class GraphHotSpotEventArgs
        Inherits EventArgs
        Public Sub New(dbl As Boolean)
            DoubleClick = dbl
        End Sub
        Public ReadOnly Property DoubleClick As Boolean
    End Class
    Public Class TableAnnotationEventArgs
        Inherits EventArgs
    End Class
End Namespace
