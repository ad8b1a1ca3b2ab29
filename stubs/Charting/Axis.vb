' Stand-in for System.Windows.Forms.DataVisualization.Charting, written for this program:
' an axis. It finds its range (from Minimum/Maximum, else from the data of the enabled series
' on it, from zero for Y axes) and its interval, maps values to pixels and back (in log10 on a
' logarithmic axis), and paints its grid, line, ticks, labels, title and scroll bar.
Namespace System.Windows.Forms.DataVisualization.Charting

    Public Class Axis
        Friend ReadOnly Area As ChartArea
        Friend ReadOnly Kind As Integer   ' 0 X, 1 X2, 2 Y, 3 Y2
        ' Set by Measure: shown range, full (unzoomed) range and interval, in axis units (log10 on
        ' a log axis), and the pixels where Lo and Hi lie.
        Friend Lo, Hi, Full0, Full1, Stp As Double, Pix0, Pix1 As Single
        Friend ReadOnly Views As New List(Of Double())    ' zoom history, in axis units

        Friend Sub New(area As ChartArea, kind As Integer)
            Me.Area = area
            Me.Kind = kind
            ScaleView = New AxisScaleView(Me)
        End Sub

        Public Property Title As String = ""
        Public Property TitleFont As Font = New Font("Microsoft Sans Serif", 8)
        ' Auto shows X and Y, and Y2 when an enabled series of the area uses it.
        Public Property Enabled As AxisEnabled = AxisEnabled.Auto
        ' Kept only: labels keep their font and angle.
        Public Property IsLabelAutoFit As Boolean = True
        Public Property IsLogarithmic As Boolean
        ' NaN: automatic.
        Public Property Maximum As Double = Double.NaN
        Public Property Minimum As Double = Double.NaN
        ' 0: automatic; on a logarithmic axis it is in powers of ten.
        Public Property Interval As Double
        Public Property IntervalAutoMode As IntervalAutoMode
        ' NaN: the axis lies on the plot edge; else where the other axis has this value.
        Public Property Crossing As Double = Double.NaN
        Public Property TextOrientation As TextOrientation
        Public ReadOnly Property LabelStyle As New LabelStyle
        Public ReadOnly Property MajorGrid As New Grid
        Public ReadOnly Property MajorTickMark As New TickMark
        Public ReadOnly Property ScrollBar As New AxisScrollBar
        Public ReadOnly Property ScaleView As AxisScaleView

        Public Function PixelPositionToValue(position As Double) As Double
            If Area.Chart Is Nothing Then Throw New InvalidOperationException("The chart area is not in a chart.")
            Area.Chart.Arrange()
            Return Inv(Lo + (position - Pix0) / (Pix1 - Pix0) * (Hi - Lo))
        End Function

        Private Function T(v As Double) As Double
            Return If(Not IsLogarithmic, v, If(v > 0, Math.Log10(v), Double.NaN))
        End Function

        Private Function Inv(v As Double) As Double
            Return If(IsLogarithmic, 10 ^ v, v)
        End Function

        ' Pixel of a value in axis units, and of a data value.
        Private Function ToPx(v As Double) As Single
            Return CSng(Math.Max(-100000, Math.Min(100000, Pix0 + (v - Lo) / (Hi - Lo) * (Pix1 - Pix0))))
        End Function

        Friend Function Px(value As Double) As Single
            Return ToPx(T(value))
        End Function

        Private Function Nice(x As Double) As Double
            If Not x > 0 OrElse Double.IsInfinity(x) Then Return 1
            If IsLogarithmic Then Return Math.Max(1, Math.Ceiling(x))
            Dim p = 10 ^ Math.Floor(Math.Log10(x)), f = x / p
            Return p * If(f <= 1, 1, If(f <= 2, 2, If(f <= 5, 5, 10)))
        End Function

        ' Finds the range and interval for an axis drawn from pixel p0 (its low end) to p1.
        Friend Sub Measure(p0 As Single, p1 As Single)
            Pix0 = p0 : Pix1 = p1
            Dim a = Double.PositiveInfinity, b = Double.NegativeInfinity
            For Each s In Area.Chart.SeriesIn(Area)
                If Kind >= 2 AndAlso (s.YAxisType = AxisType.Secondary) <> (Kind = 3) Then Continue For
                For Each p In s.Points
                    Dim v = T(If(Kind < 2, p.XValue, p.YValues(0)))
                    If Not Double.IsNaN(v) AndAlso Not Double.IsInfinity(v) Then a = Math.Min(a, v) : b = Math.Max(b, v)
                Next
            Next
            If a > b Then a = 0 : b = 1
            If Kind >= 2 AndAlso Not IsLogarithmic Then a = Math.Min(a, 0) : b = Math.Max(b, 0)
            Dim fixA = Not Double.IsNaN(T(Minimum)), fixB = Not Double.IsNaN(T(Maximum))
            If fixA Then a = T(Minimum)
            If fixB Then b = T(Maximum)
            If b <= a Then
                If fixB AndAlso Not fixA Then a = b - 1 Else b = a + 1
            End If
            Dim n = If(IntervalAutoMode = IntervalAutoMode.VariableCount, Math.Max(2, Math.Abs(p1 - p0) / If(Kind < 2, 90, 50)), 5)
            Stp = If(Interval > 0, Interval, Nice((b - a) / n))
            If Not fixA Then a = Math.Floor(a / Stp) * Stp
            If Not fixB Then b = Math.Ceiling(b / Stp) * Stp
            If b <= a Then b = a + Stp
            Full0 = a : Full1 = b
            If Views.Count > 0 Then
                a = Views.Last()(0) : b = Views.Last()(1)
                If Not Interval > 0 Then Stp = Nice((b - a) / n)
            End If
            If (b - a) / Stp > 500 Then Stp = Nice((b - a) / n)
            Lo = a : Hi = b
        End Sub

        Friend Sub Zoom(v0 As Double, v1 As Double)
            Dim a = Math.Max(Full0, T(Math.Min(v0, v1))), b = Math.Min(Full1, T(Math.Max(v0, v1)))
            If b > a AndAlso Inv(b) - Inv(a) >= ScaleView.SmallScrollMinSize Then Views.Add({a, b})
        End Sub

        Friend Iterator Function Ticks() As IEnumerable(Of Double)
            For k = Math.Ceiling(Lo / Stp - 0.000001) To Math.Floor(Hi / Stp + 0.000001)
                Yield k * Stp
            Next
        End Function

        Friend ReadOnly Property Shown As Boolean
            Get
                If Enabled <> AxisEnabled.Auto Then Return Enabled = AxisEnabled.True
                Return Kind = 0 OrElse Kind = 2 OrElse (Kind = 3 AndAlso Area.Chart.SeriesIn(Area).Any(Function(s) s.YAxisType = AxisType.Secondary))
            End Get
        End Property

        Private ReadOnly Property Other As Axis
            Get
                Return If(Kind < 2, Area.AxisY, Area.AxisX)
            End Get
        End Property

        ' Outward direction (+1 down or right) and the plot edge the axis belongs to.
        Private ReadOnly Property Out As Integer
            Get
                Return If(Kind = 0 OrElse Kind = 3, 1, -1)
            End Get
        End Property

        Private ReadOnly Property Edge As Single
            Get
                Return If(Kind = 0 OrElse Kind = 2, Other.Pix0, Other.Pix1)
            End Get
        End Property

        ' Point at a position along this axis and a position across it.
        Private Function Pt(along As Single, across As Single) As PointF
            Return If(Kind < 2, New PointF(along, across), New PointF(across, along))
        End Function

        Private Function Band(u0 As Single, u1 As Single, c0 As Single, c1 As Single) As RectangleF
            Dim p = Pt(u0, c0), q = Pt(u1, c1)
            Return RectangleF.FromLTRB(Math.Min(p.X, q.X), Math.Min(p.Y, q.Y), Math.Max(p.X, q.X), Math.Max(p.Y, q.Y))
        End Function

        ' The strip of the plot between two data values.
        Friend Function Span(v0 As Double, v1 As Double) As RectangleF
            Return Band(Px(v0), Px(v1), Other.Pix0, Other.Pix1)
        End Function

        Friend Sub PaintGrid(g As Graphics)
            If Not Shown OrElse Not MajorGrid.Enabled Then Return
            Using p As New Pen(Color.Gray)
                p.DashStyle = If(MajorGrid.LineDashStyle = ChartDashStyle.Dot, DashStyle.Dot, If(MajorGrid.LineDashStyle = ChartDashStyle.DashDot, DashStyle.DashDot, DashStyle.Solid))
                For Each v In Ticks()
                    g.DrawLine(p, Pt(ToPx(v), Other.Pix0), Pt(ToPx(v), Other.Pix1))
                Next
            End Using
        End Sub

        ' Extent across the axis of a text turned by angle degrees.
        Private Function Across(sz As SizeF, angle As Single) As Single
            Dim r = angle * Math.PI / 180, s = Math.Abs(Math.Sin(r)), c = Math.Abs(Math.Cos(r))
            Return CSng(If(Kind < 2, sz.Width * s + sz.Height * c, sz.Width * c + sz.Height * s))
        End Function

        Private Shared Sub DrawText(g As Graphics, s As String, f As Font, at As PointF, angle As Single)
            Dim state = g.Save()
            g.TranslateTransform(at.X, at.Y)
            g.RotateTransform(angle)
            Dim sz = g.MeasureString(s, f)
            g.DrawString(s, f, Brushes.Black, -sz.Width / 2, -sz.Height / 2)
            g.Restore(state)
        End Sub

        Private Function Label(v As Double) As String
            Dim f = LabelStyle.Format
            If f.StartsWith("D", StringComparison.OrdinalIgnoreCase) AndAlso Math.Abs(v) < 1.0E+18 Then Return CLng(Math.Round(v)).ToString(f)
            Return v.ToString(f)
        End Function

        Friend Sub PaintAxis(g As Graphics)
            If Not Shown Then Return
            Dim c = Edge, o = Out, tick = If(MajorTickMark.Enabled, 5, 0), ext As Single = 0
            If Not Double.IsNaN(Crossing) AndAlso Not Single.IsNaN(Other.Px(Crossing)) Then
                c = Math.Max(Math.Min(Other.Pix0, Other.Pix1), Math.Min(Math.Max(Other.Pix0, Other.Pix1), Other.Px(Crossing)))
            End If
            g.DrawLine(Pens.Black, Pt(Pix0, c), Pt(Pix1, c))
            For Each v In Ticks()
                Dim u = ToPx(v)
                If tick > 0 Then g.DrawLine(Pens.Black, Pt(u, c), Pt(u, c + o * tick))
                If Not LabelStyle.IsEndLabelVisible AndAlso (Math.Abs(v - Lo) < Stp / 1000 OrElse Math.Abs(v - Hi) < Stp / 1000) Then Continue For
                Dim s = Label(Inv(v)), e = Across(g.MeasureString(s, LabelStyle.Font), LabelStyle.Angle)
                DrawText(g, s, LabelStyle.Font, Pt(u, c + o * (tick + 2 + e / 2)), LabelStyle.Angle)
                ext = Math.Max(ext, e)
            Next
            If Title = "" Then Return
            ' Titles of Y axes read upwards, of Y2 axes downwards, unless turned to 270 degrees.
            Dim ta = If(TextOrientation = TextOrientation.Rotated270, -90, If(Kind < 2, 0, If(Kind = 2, -90, 90)))
            Dim te = Across(g.MeasureString(Title, TitleFont), ta)
            DrawText(g, Title, TitleFont, Pt((Pix0 + Pix1) / 2, Edge + o * (tick + 4 + ext + te / 2)), ta)
        End Sub

        ' The scroll bar of a zoomed axis lies inside the plot along its edge; its first 14 pixels
        ' are the button that undoes the zoom.
        Private Function BarRect() As RectangleF
            If Not ScrollBar.Enabled OrElse Views.Count = 0 OrElse Not Shown Then Return RectangleF.Empty
            Return Band(Pix0, Pix1, Edge, Edge - Out * 14)
        End Function

        Private Function TrackStart() As Single
            Return Pix0 + Math.Sign(Pix1 - Pix0) * 14
        End Function

        Friend Sub PaintScrollBar(g As Graphics)
            Dim r = BarRect()
            If r.IsEmpty Then Return
            Dim t0 = TrackStart(), e = Edge, i = Edge - Out * 14
            Dim f = Function(v As Double) CSng(t0 + (v - Full0) / (Full1 - Full0) * (Pix1 - t0))
            Using back As New SolidBrush(ScrollBar.BackColor), btn As New SolidBrush(ScrollBar.ButtonColor), ln As New Pen(ScrollBar.LineColor)
                g.FillRectangle(back, r)
                For Each b In {Band(f(Lo), f(Hi), e, i), Band(Pix0, t0, e, i)}
                    g.FillRectangle(btn, b)
                    g.DrawRectangle(ln, b.X, b.Y, b.Width, b.Height)
                Next
                Dim m = Pt((Pix0 + t0) / 2, (e + i) / 2)
                g.DrawLine(ln, m.X - 3, m.Y, m.X + 3, m.Y)
                g.DrawRectangle(ln, r.X, r.Y, r.Width, r.Height)
            End Using
        End Sub

        ' Handles a click on the scroll bar; False when the point is not on it.
        Friend Function ScrollClick(pt As Point) As Boolean
            Dim r = BarRect()
            If r.IsEmpty OrElse Not r.Contains(pt) Then Return False
            Dim t0 = TrackStart(), u = If(Kind < 2, pt.X, pt.Y)
            If (u - t0) * Math.Sign(Pix1 - Pix0) < 0 Then
                ScaleView.ZoomReset()
            Else
                Dim v = Full0 + (u - t0) / (Pix1 - t0) * (Full1 - Full0), w = Hi - Lo
                Dim a = If(v < Lo, Lo - w, If(v > Hi, Lo + w, Lo))
                a = Math.Max(Full0, Math.Min(Full1 - w, a))
                Views(Views.Count - 1) = {a, a + w}
            End If
            Return True
        End Function
    End Class

End Namespace
