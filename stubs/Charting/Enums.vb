' Stand-in for System.Windows.Forms.DataVisualization.Charting, written for this program:
' the enumerations, with the members the program uses (and the defaults they need).
Namespace System.Windows.Forms.DataVisualization.Charting

    Public Enum AxisEnabled
        Auto
        [True]
        [False]
    End Enum

    Public Enum AxisType
        Primary
        Secondary
    End Enum

    Public Enum AreaAlignmentOrientations
        None
    End Enum

    Public Enum ChartColorPalette
        None
    End Enum

    Public Enum ChartDashStyle
        Solid
        Dot
        DashDot
    End Enum

    Public Enum ChartElementType
        DataPoint
    End Enum

    Public Enum ChartImageFormat
        Png
        Bmp
        Jpeg
        Gif
    End Enum

    Public Enum Docking
        Bottom
    End Enum

    Public Enum IntervalAutoMode
        FixedCount
        VariableCount
    End Enum

    Public Enum SeriesChartType
        Line
        Point
    End Enum

    Public Enum TextOrientation
        Auto
        Rotated270
    End Enum

End Namespace
