' Stand-in for System.Windows.Forms.DataVisualization.Charting, written for this program:
' series and their points, legends, the collections that hold them, and the tooltip event data.
Namespace System.Windows.Forms.DataVisualization.Charting

    Public Class Series
        Public Property Name As String = ""
        ' Name of the chart area it is drawn in; empty means the first area.
        Public Property ChartArea As String = ""
        Public Property ChartType As SeriesChartType = SeriesChartType.Line
        ' Empty takes a colour from the chart's PaletteCustomColors.
        Public Property Color As Color = Color.Empty
        ' Kept only: this chart draws no point labels.
        Public Property Font As Font = New Font("Microsoft Sans Serif", 8)
        ' Name of the legend it is listed in; empty means the first legend.
        Public Property Legend As String = ""
        Public Property LegendText As String = ""
        Public Property IsVisibleInLegend As Boolean = True
        Public Property YAxisType As AxisType = AxisType.Primary
        ' A disabled series is neither drawn, nor listed, nor counted in automatic axis ranges.
        Public Property Enabled As Boolean = True
        Public ReadOnly Property Points As New DataPointCollection
    End Class

    Public Class DataPoint
        Public Sub New(xValue As Double, yValue As Double)
            Me.New(xValue, {yValue})
        End Sub

        ' YValues(0) is plotted; further values travel with the point.
        Public Sub New(xValue As Double, yValues As Double())
            Me.XValue = xValue
            Me.YValues = yValues
        End Sub

        Public Property XValue As Double
        Public Property YValues As Double()
    End Class

    Public Class DataPointCollection
        Inherits ObjectModel.Collection(Of DataPoint)
    End Class

    Public Class SeriesCollection
        Inherits ObjectModel.Collection(Of Series)

        ' Nothing when no series has that name.
        Default Public Overloads ReadOnly Property Item(name As String) As Series
            Get
                Return Me.FirstOrDefault(Function(s) s.Name = name)
            End Get
        End Property
    End Class

    Public Class Legend
        Public Property Name As String = ""
        ' With IsTextAutoFit, the font shrinks down to this size until the items fit the width.
        Public Property AutoFitMinFontSize As Integer = 7
        Public Property Docking As Docking = Docking.Bottom
        Public Property Font As Font = New Font("Microsoft Sans Serif", 8)
        ' Kept only: a legend is never docked inside an area here (nothing names one).
        Public Property IsDockedInsideChartArea As Boolean = True
        Public Property IsTextAutoFit As Boolean = True
        ' Kept only: the program gives the legend no title.
        Public Property TitleFont As Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
    End Class

    Public Class LegendCollection
        Inherits ObjectModel.Collection(Of Legend)
    End Class

    Public Class HitTestResult
        Friend Sub New(series As Series, pointIndex As Integer)
            Me.Series = series
            Me.PointIndex = pointIndex
        End Sub

        ' Only data points are hit-tested.
        Public ReadOnly Property ChartElementType As ChartElementType = ChartElementType.DataPoint
        Public ReadOnly Property Series As Series
        Public ReadOnly Property PointIndex As Integer
    End Class

    Public Class ToolTipEventArgs
        Inherits EventArgs

        Friend Sub New(hit As HitTestResult)
            HitTestResult = hit
        End Sub

        Public ReadOnly Property HitTestResult As HitTestResult
        ' Text to show; empty shows no tooltip.
        Public Property Text As String = ""
    End Class

End Namespace
