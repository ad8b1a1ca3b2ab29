' Stand-in for System.Windows.Forms.DataVisualization.Charting, written for this program:
' the chart control. It lays out its areas, paints areas and legends, saves the picture to a
' file, and answers the mouse: cursors, selection zoom, scroll bars and point tooltips.
Namespace System.Windows.Forms.DataVisualization.Charting

    Public Class Chart
        Inherits Control
        Implements Global.System.ComponentModel.ISupportInitialize

        Private Shared ReadOnly Measurer As Graphics = Graphics.FromImage(New Bitmap(1, 1))
        Private ReadOnly poll As New Timer With {.Interval = 100}
        Private ReadOnly tip As New ToolTip
        Private stamp As Long, initializing As Boolean, tipKey As String = "", dragArea As ChartArea

        Public Sub New()
            ChartAreas = New ChartAreaCollection(Me)
            BackColor = Color.White
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint Or ControlStyles.ResizeRedraw, True)
            AddHandler poll.Tick, AddressOf PollState
            poll.Start()
        End Sub

        Public ReadOnly Property ChartAreas As ChartAreaCollection
        Public ReadOnly Property Series As New SeriesCollection
        Public ReadOnly Property Legends As New LegendCollection
        ' None: series without a colour take PaletteCustomColors in turn.
        Public Property Palette As ChartColorPalette
        Public Property PaletteCustomColors As Color() = {}

        ' Raised when the mouse comes over a data point; a Text set by the handler is shown.
        Public Event GetToolTipText As EventHandler(Of ToolTipEventArgs)

        Public Sub BeginInit() Implements Global.System.ComponentModel.ISupportInitialize.BeginInit
            initializing = True
        End Sub

        Public Sub EndInit() Implements Global.System.ComponentModel.ISupportInitialize.EndInit
            initializing = False
            Invalidate()
        End Sub

        ' The program changes points, series and axes without asking for a repaint: a timer
        ' compares a fingerprint of the chart's public state and repaints when it has changed.
        Private Sub PollState(sender As Object, e As EventArgs)
            If initializing OrElse Not Visible Then Return
            Dim h As Long
            Try
                h = Fingerprint({ChartAreas, Series, Legends, Palette, PaletteCustomColors})
            Catch ex As InvalidOperationException   ' a collection changed meanwhile
                h = stamp + 1
            End Try
            If h <> stamp Then stamp = h : Invalidate()
        End Sub

        ' Hash over values, collections, and the public properties of this library's objects.
        Private Shared Function Fingerprint(o As Object) As Long
            If o Is Nothing Then Return 17
            If TypeOf o Is String OrElse TypeOf o Is Font OrElse o.GetType().IsValueType Then Return o.GetHashCode()
            Dim h As Long = 23
            If TypeOf o Is IEnumerable Then
                For Each x In DirectCast(o, IEnumerable)
                    h = (h * 31 + Fingerprint(x)) Mod 1000000007L
                Next
            ElseIf o.GetType().Assembly Is GetType(Chart).Assembly Then
                For Each p In o.GetType().GetProperties()
                    If p.GetIndexParameters().Length = 0 Then h = (h * 31 + Fingerprint(p.GetValue(o))) Mod 1000000007L
                Next
            Else
                Return o.GetHashCode()
            End If
            Return h
        End Function

        ' Enabled series drawn in an area (an empty ChartArea name means the first area).
        Friend Function SeriesIn(a As ChartArea) As IEnumerable(Of Series)
            Return Series.Where(Function(s) s.Enabled AndAlso (s.ChartArea = a.Name OrElse (s.ChartArea = "" AndAlso a Is ChartAreas(0))))
        End Function

        Friend Function ColorOf(s As Series) As Color
            If Not s.Color.IsEmpty Then Return s.Color
            ' The Palette property plays no part in choosing a colour here; it is read only by the
            ' change check. The library also colours series from its built-in palettes, which this
            ' stub lacks. So a series with no colour of its own and no custom colours is drawn
            ' black.
            If PaletteCustomColors IsNot Nothing AndAlso PaletteCustomColors.Length > 0 Then Return PaletteCustomColors(Math.Max(0, Series.IndexOf(s)) Mod PaletteCustomColors.Length)
            Return Color.Black
        End Function

        Friend Sub Arrange()
            Arrange(Measurer, ClientSize.Width, ClientSize.Height)
        End Sub

        ' Places every area and its plot in a w x h picture and measures the axes. Areas with an
        ' automatic position share the height left above the legends; an automatic plot leaves
        ' margins for labels and titles.
        Private Sub Arrange(g As Graphics, w As Integer, h As Integer)
            Dim strip As Single = 0
            For Each lg In Legends
                strip += LegendRows(g, lg, w, Nothing, Nothing)
            Next
            Dim autos = ChartAreas.Where(Function(x) x.Visible AndAlso x.Position.Auto).ToList()
            For Each a In ChartAreas
                Dim r = a.Position.Within(New RectangleF(0, 0, w, h))
                If a.Position.Auto Then
                    Dim hh = (h - strip) / Math.Max(1, autos.Count)
                    r = New RectangleF(0, Math.Max(0, autos.IndexOf(a)) * hh, w, hh)
                End If
                Dim p = a.InnerPlotPosition.Within(r)
                If a.InnerPlotPosition.Auto Then
                    ' These are fixed pixel margins, whatever size the labels and titles measure.
                    ' The library sizes an automatic inner plot from its measured axis labels and
                    ' titles.
                    p = RectangleF.FromLTRB(r.Left + 70, r.Top + If(a.AxisX2.Shown, 45, 15), r.Right - If(a.AxisY2.Shown, 70, 20), r.Bottom - 50)
                End If
                a.Plot = New RectangleF(p.X, p.Y, Math.Max(1, p.Width), Math.Max(1, p.Height))
                a.AxisX.Measure(a.Plot.Left, a.Plot.Right)
                a.AxisX2.Measure(a.Plot.Left, a.Plot.Right)
                a.AxisY.Measure(a.Plot.Bottom, a.Plot.Top)
                a.AxisY2.Measure(a.Plot.Bottom, a.Plot.Top)
            Next
        End Sub

        Private Function LegendText(s As Series) As String
            Return If(s.LegendText <> "", s.LegendText, s.Name)
        End Function

        Private Function ItemWidth(g As Graphics, s As Series, f As Font) As Single
            Return 40 + g.MeasureString(LegendText(s), f).Width
        End Function

        ' Lays out a legend's items in rows that fit the width (shrinking the font first when
        ' IsTextAutoFit); returns the height of its strip along the bottom.
        Private Function LegendRows(g As Graphics, lg As Legend, w As Integer, ByRef font As Font, ByRef rows As List(Of List(Of Series))) As Single
            Dim items = Series.Where(Function(s) s.Enabled AndAlso s.IsVisibleInLegend AndAlso (s.Legend = lg.Name OrElse (s.Legend = "" AndAlso lg Is Legends(0)))).ToList()
            Dim f = lg.Font
            Do While lg.IsTextAutoFit AndAlso f.Size - 1 >= lg.AutoFitMinFontSize AndAlso items.Sum(Function(s) ItemWidth(g, s, f)) > w
                f = New Font(f.FontFamily, f.Size - 1, f.Style)
            Loop
            font = f
            rows = New List(Of List(Of Series))
            If items.Count = 0 Then Return 0
            Dim row As New List(Of Series), x As Single = 0
            rows.Add(row)
            For Each s In items
                Dim iw = ItemWidth(g, s, f)
                If row.Count > 0 AndAlso x + iw > w Then row = New List(Of Series) : rows.Add(row) : x = 0
                row.Add(s)
                x += iw
            Next
            Return rows.Count * (f.Height + 4) + 6
        End Function

        Private Sub Render(g As Graphics, w As Integer, h As Integer)
            g.Clear(BackColor)
            g.SmoothingMode = SmoothingMode.AntiAlias
            Arrange(g, w, h)
            For Each a In ChartAreas
                If a.Visible Then a.Paint(g)
            Next
            Dim bottom As Single = h
            ' Each legend takes a strip along the bottom, and the strips stack upward in
            ' collection order. A legend's Docking is never read, while the library docks a legend
            ' on the side that property names.
            For Each lg In Legends
                Dim f As Font = Nothing, rows As List(Of List(Of Series)) = Nothing
                bottom -= LegendRows(g, lg, w, f, rows)
                Dim y = bottom + 3
                For Each row In rows
                    Dim x = (w - row.Sum(Function(s) ItemWidth(g, s, f))) / 2, my = CSng(y + f.Height / 2)
                    For Each s In row
                        Using p As New Pen(ColorOf(s), 2), b As New SolidBrush(ColorOf(s))
                            If s.ChartType = SeriesChartType.Point Then g.FillEllipse(b, x + 10, my - 3.5F, 7, 7) Else g.DrawLine(p, x + 4, my, x + 24, my)
                        End Using
                        g.DrawString(LegendText(s), f, Brushes.Black, x + 28, y)
                        x += ItemWidth(g, s, f)
                    Next
                    y += f.Height + 4
                Next
            Next
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            If Not initializing Then Render(e.Graphics, ClientSize.Width, ClientSize.Height)
        End Sub

        Public Sub SaveImage(imageFileName As String, format As ChartImageFormat)
            Using bmp As New Bitmap(Math.Max(1, ClientSize.Width), Math.Max(1, ClientSize.Height))
                Using g = Graphics.FromImage(bmp)
                    Render(g, bmp.Width, bmp.Height)
                End Using
                ' Written through a FileStream, whose path goes through Mono's IO layer (MONO_IOMAP
                ' maps the program's backslashes); GDI+ would take a file name as it is.
                Using fs As New IO.FileStream(imageFileName, IO.FileMode.Create)
                    bmp.Save(fs, If(format = ChartImageFormat.Bmp, ImageFormat.Bmp, If(format = ChartImageFormat.Jpeg, ImageFormat.Jpeg, If(format = ChartImageFormat.Gif, ImageFormat.Gif, ImageFormat.Png))))
                End Using
            End Using
        End Sub

        ' The data point nearest the mouse within 7 pixels, in a visible area's plot.
        Private Function HitTest(pt As Point) As HitTestResult
            Arrange()
            Dim best As HitTestResult = Nothing, bestD As Double = 7
            For Each a In ChartAreas.Where(Function(x) x.Visible AndAlso x.Plot.Contains(pt))
                For Each s In SeriesIn(a)
                    Dim ay = If(s.YAxisType = AxisType.Secondary, a.AxisY2, a.AxisY)
                    For i = 0 To s.Points.Count - 1
                        Dim d = Math.Sqrt((a.AxisX.Px(s.Points(i).XValue) - pt.X) ^ 2 + (ay.Px(s.Points(i).YValues(0)) - pt.Y) ^ 2)
                        If d < bestD Then bestD = d : best = New HitTestResult(s, i)
                    Next
                Next
            Next
            Return best
        End Function

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            If e.Button <> MouseButtons.Left Then Return
            Arrange()
            dragArea = ChartAreas.FirstOrDefault(Function(a) a.Visible AndAlso a.Plot.Contains(e.Location))
            If dragArea Is Nothing Then Return
            If dragArea.Axes.Any(Function(x) x.ScrollClick(e.Location)) Then
                dragArea = Nothing
            Else
                dragArea.CursorX.Press(e.Location)
                dragArea.CursorY.Press(e.Location)
            End If
            Invalidate()
        End Sub

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            If dragArea IsNot Nothing AndAlso e.Button = MouseButtons.Left Then
                dragArea.CursorX.Drag(e.Location)
                dragArea.CursorY.Drag(e.Location)
                Invalidate()
            End If
            Dim hit = HitTest(e.Location)
            Dim key = If(hit Is Nothing, "", Series.IndexOf(hit.Series) & ":" & hit.PointIndex)
            If key = tipKey Then Return
            tipKey = key
            Dim args = If(hit Is Nothing, Nothing, New ToolTipEventArgs(hit))
            If args IsNot Nothing Then RaiseEvent GetToolTipText(Me, args)
            If args IsNot Nothing AndAlso args.Text <> "" Then tip.Show(args.Text, Me, e.X + 12, e.Y + 16) Else tip.Hide(Me)
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            If dragArea Is Nothing Then Return
            dragArea.CursorX.Release()
            dragArea.CursorY.Release()
            dragArea = Nothing
            Invalidate()
        End Sub

        Protected Overrides Sub OnMouseLeave(e As EventArgs)
            MyBase.OnMouseLeave(e)
            tipKey = ""
            tip.Hide(Me)
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then poll.Dispose() : tip.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

End Namespace
