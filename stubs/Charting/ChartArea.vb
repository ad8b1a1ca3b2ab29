' Stand-in for System.Windows.Forms.DataVisualization.Charting, written for this program:
' chart areas with their axes and cursors, and how an area paints itself.
Namespace System.Windows.Forms.DataVisualization.Charting

    Public Class ChartArea
        Friend Chart As Chart
        Friend Plot As RectangleF   ' inner plot in pixels, set by Chart.Arrange

        Public Sub New()
            AxisX = New Axis(Me, 0)
            AxisX2 = New Axis(Me, 1)
            AxisY = New Axis(Me, 2)
            AxisY2 = New Axis(Me, 3)
            CursorX = New Cursor(AxisX)
            CursorY = New Cursor(AxisY)
        End Sub

        Public Property Name As String = ""
        ' A hidden area is neither drawn nor hit-tested.
        Public Property Visible As Boolean = True
        ' Kept only: no area is aligned with another here.
        Public Property AlignmentOrientation As AreaAlignmentOrientations
        Public ReadOnly Property AxisX As Axis
        Public ReadOnly Property AxisX2 As Axis
        Public ReadOnly Property AxisY As Axis
        Public ReadOnly Property AxisY2 As Axis
        Public ReadOnly Property CursorX As Cursor
        Public ReadOnly Property CursorY As Cursor
        ' In percent of the area; Position is in percent of the chart.
        Public ReadOnly Property InnerPlotPosition As New ElementPosition
        Public ReadOnly Property Position As New ElementPosition

        Friend ReadOnly Property Axes As Axis()
            Get
                Return {AxisX, AxisX2, AxisY, AxisY2}
            End Get
        End Property

        Friend Sub Paint(g As Graphics)
            For Each a In Axes
                a.PaintGrid(g)
            Next
            g.SetClip(Plot)
            For Each s In Chart.SeriesIn(Me)
                Dim ay = If(s.YAxisType = AxisType.Secondary, AxisY2, AxisY), c = Chart.ColorOf(s)
                Dim pts = s.Points.Select(Function(p) New PointF(AxisX.Px(p.XValue), ay.Px(p.YValues(0)))).
                    Where(Function(p) Not Single.IsNaN(p.X) AndAlso Not Single.IsNaN(p.Y)).ToArray()
                If s.ChartType = SeriesChartType.Point Then
                    Using b As New SolidBrush(c)
                        For Each p In pts
                            g.FillEllipse(b, p.X - 3.5F, p.Y - 3.5F, 7, 7)
                        Next
                    End Using
                ElseIf pts.Length > 1 Then
                    Using pen As New Pen(c, 2)
                        g.DrawLines(pen, pts)
                    End Using
                End If
            Next
            CursorX.Paint(g)
            CursorY.Paint(g)
            g.ResetClip()
            For Each a In Axes
                a.PaintAxis(g)
                a.PaintScrollBar(g)
            Next
        End Sub
    End Class

    Public Class ChartAreaCollection
        Inherits ObjectModel.Collection(Of ChartArea)
        Private ReadOnly owner As Chart

        Friend Sub New(owner As Chart)
            Me.owner = owner
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As ChartArea)
            item.Chart = owner
            MyBase.InsertItem(index, item)
        End Sub

        ' Nothing when no area has that name.
        Default Public Overloads ReadOnly Property Item(name As String) As ChartArea
            Get
                Return Me.FirstOrDefault(Function(a) a.Name = name)
            End Get
        End Property
    End Class

    Public Class ElementPosition
        Public Property Auto As Boolean = True
        Public Property X As Single
        Public Property Y As Single
        Public Property Width As Single
        Public Property Height As Single

        Friend Function Within(r As RectangleF) As RectangleF
            Return New RectangleF(r.X + X * r.Width / 100, r.Y + Y * r.Height / 100, Width * r.Width / 100, Height * r.Height / 100)
        End Function
    End Class

    ' A cursor line across the plot at a value of its axis (drawn red), set by a click when
    ' IsUserEnabled; with IsUserSelectionEnabled a drag selects a range, which zooms a zoomable axis.
    Public Class Cursor
        Private ReadOnly ax As Axis
        Friend SelFrom As Double = Double.NaN, SelTo As Double = Double.NaN

        Friend Sub New(axis As Axis)
            ax = axis
        End Sub

        Public Property IsUserEnabled As Boolean
        Public Property IsUserSelectionEnabled As Boolean
        ' NaN: no cursor line.
        Public Property Position As Double = Double.NaN
        ' Mouse positions snap to multiples of this; 0 does not snap.
        Public Property Interval As Double = 1

        Public Sub SetCursorPosition(newPosition As Double)
            Position = newPosition
        End Sub

        Private Function ValueAt(pt As Point) As Double
            Dim v = ax.PixelPositionToValue(If(ax.Kind < 2, pt.X, pt.Y))
            Return If(Interval > 0, Math.Round(v / Interval) * Interval, v)
        End Function

        Friend Sub Press(pt As Point)
            Dim v = ValueAt(pt)
            If IsUserEnabled Then Position = v
            If IsUserSelectionEnabled Then SelFrom = v : SelTo = v
        End Sub

        Friend Sub Drag(pt As Point)
            If Double.IsNaN(SelFrom) Then Return
            SelTo = ValueAt(pt)
            If IsUserEnabled Then Position = SelTo
        End Sub

        Friend Sub Release()
            If SelFrom <> SelTo AndAlso ax.ScaleView.Zoomable Then ax.Zoom(SelFrom, SelTo)
            SelFrom = Double.NaN : SelTo = Double.NaN
        End Sub

        Friend Sub Paint(g As Graphics)
            If Not Double.IsNaN(SelFrom) Then
                Using b As New SolidBrush(Color.FromArgb(70, Color.Gray))
                    g.FillRectangle(b, ax.Span(SelFrom, SelTo))
                End Using
            End If
            If Not Double.IsNaN(Position) Then
                Dim r = ax.Span(Position, Position)
                g.DrawLine(Pens.Red, r.Left, r.Top, r.Right, r.Bottom)
            End If
        End Sub
    End Class

    Public Class LabelStyle
        Public Property Font As Font = New Font("Microsoft Sans Serif", 8)
        Public Property Angle As Integer
        ' False leaves out the labels at both ends of the axis.
        Public Property IsEndLabelVisible As Boolean = True
        ' A .NET number format; "D…" formats the value rounded to an integer.
        Public Property Format As String = ""
    End Class

    Public Class Grid
        Public Property Enabled As Boolean = True
        Public Property LineDashStyle As ChartDashStyle = ChartDashStyle.Solid
    End Class

    Public Class TickMark
        Public Property Enabled As Boolean = True
    End Class

    ' Shown inside the plot along a zoomed axis: a button that undoes one zoom, and a track
    ' whose thumb shows the view; a click beside the thumb moves the view by its width.
    Public Class AxisScrollBar
        Public Property Enabled As Boolean = True
        Public Property BackColor As Color = Color.WhiteSmoke
        Public Property ButtonColor As Color = Color.LightGray
        Public Property LineColor As Color = Color.Black
    End Class

    Public Class AxisScaleView
        Private ReadOnly ax As Axis

        Friend Sub New(axis As Axis)
            ax = axis
        End Sub

        ' A selection zooms only a zoomable axis, and only to a span of at least SmallScrollMinSize.
        Public Property Zoomable As Boolean = True
        Public Property SmallScrollMinSize As Double = 0.000000001

        ' Undoes the last zoom.
        Public Sub ZoomReset()
            If ax.Views.Count = 0 Then Return
            ax.Views.RemoveAt(ax.Views.Count - 1)
            ax.Area.Chart?.Invalidate()
        End Sub
    End Class

End Namespace
