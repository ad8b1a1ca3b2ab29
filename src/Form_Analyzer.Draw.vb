' Draws measured sweep data on the analyzer form's chart and grid, and runs the repeated
' measurement sweeps that produce that data. DrawGraph works in one of two modes held in
' Variable.mode_anal. One is a parameter-versus-sweep view on one chart area. The other is a
' Cole-style plot of para1 against negated para2 on a second area, which DrawGraph scales through
' AutoScaleForCole2Plot. AutoScaleForCole2Plot and ChangeZoomAutoScaleForCole2Plot share the form
' fields TickOld, Bairitsu, originX and originY. InitList sets the grid's headers and formats and
' clears its rows, after which DrawList rebuilds and fills them. ExecSweep2Display measures each
' sweep in Variable.SweepMeasList and lists each one in a combo box.
Imports System.Windows.Forms.DataVisualization.Charting
Partial Public Class Form_Analyzer
    Inherits System.Windows.Forms.Form

#Region "Function"
    ''' <summary>
    ''' Applies title, range, log scale, major grid, tick marks, label format and zoomability to one
    ''' axis of a named chart area. The axis argument is matched against the four AXIS_TYPE cases,
    ''' and any other value leaves the area unchanged. Passing Double.NaN for _max or _min hands
    ''' that end of the range back to the chart's automatic scaling.
    ''' </summary>
    Public Sub SetAxisSetting(ByRef chart As Chart, ByVal strArea As String, ByVal axis As Integer, ByVal strTitle As String, ByVal _max As Double, ByVal _min As Double, ByVal bLog As Boolean, ByVal bMajorGrid As Boolean, ByVal bMajorTickMark As Boolean, ByVal bZoomable As Boolean, ByVal strLabelFormat As String)
        Dim _ChartArea As ChartArea = Nothing
        If IsNothing(chart) Then
            ' Debug.Assert only stops the program in debug builds; in a release build the method
            ' just returns with nothing changed.
            Debug.Assert(False)
            Exit Sub
        Else
            ' If the lookup by name gives Nothing, the method returns without touching any axis.
            _ChartArea = chart.ChartAreas(strArea)
            If IsNothing(_ChartArea) Then
                Debug.Assert(False)
                Exit Sub
            End If
            Select Case axis
                Case AXIS_TYPE._X
                    _ChartArea.AxisX.Title = strTitle
                    _ChartArea.AxisX.Maximum = _max
                    _ChartArea.AxisX.Minimum = _min
                    _ChartArea.AxisX.IsLogarithmic = bLog
                    _ChartArea.AxisX.MajorGrid.Enabled = bMajorGrid
                    _ChartArea.AxisX.MajorTickMark.Enabled = bMajorTickMark
                    _ChartArea.AxisX.LabelStyle.Format = strLabelFormat
                    _ChartArea.AxisX.ScaleView.Zoomable = bZoomable
                Case AXIS_TYPE._X2
                    _ChartArea.AxisX2.Title = strTitle
                    _ChartArea.AxisX2.Maximum = _max
                    _ChartArea.AxisX2.Minimum = _min
                    _ChartArea.AxisX2.IsLogarithmic = bLog
                    _ChartArea.AxisX2.MajorGrid.Enabled = bMajorGrid
                    _ChartArea.AxisX2.MajorTickMark.Enabled = bMajorTickMark
                    _ChartArea.AxisX2.LabelStyle.Format = strLabelFormat
                    _ChartArea.AxisX2.ScaleView.Zoomable = bZoomable
                Case AXIS_TYPE._Y
                    _ChartArea.AxisY.Title = strTitle
                    _ChartArea.AxisY.Maximum = _max
                    _ChartArea.AxisY.Minimum = _min
                    _ChartArea.AxisY.IsLogarithmic = bLog
                    _ChartArea.AxisY.MajorGrid.Enabled = bMajorGrid
                    _ChartArea.AxisY.MajorTickMark.Enabled = bMajorTickMark
                    _ChartArea.AxisY.LabelStyle.Format = strLabelFormat
                    _ChartArea.AxisY.ScaleView.Zoomable = bZoomable
                Case AXIS_TYPE._Y2
                    _ChartArea.AxisY2.Title = strTitle
                    _ChartArea.AxisY2.Maximum = _max
                    _ChartArea.AxisY2.Minimum = _min
                    _ChartArea.AxisY2.IsLogarithmic = bLog
                    _ChartArea.AxisY2.MajorGrid.Enabled = bMajorGrid
                    _ChartArea.AxisY2.MajorTickMark.Enabled = bMajorTickMark
                    _ChartArea.AxisY2.LabelStyle.Format = strLabelFormat
                    _ChartArea.AxisY2.ScaleView.Zoomable = bZoomable
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Sets the enabled flag, legend text and colour of one named series. A Nothing chart or series
    ''' returns early, in the same way as SetAxisSetting.
    ''' </summary>
    Public Sub SetSerSetting(ByRef chart As Chart, ByVal strSeries As String, ByVal ser_enabled As Boolean, ByVal ser_legend As String, ByVal ser_color As Color)
        Dim _ChartSeries As Series = Nothing
        If IsNothing(chart) Then
            Debug.Assert(False)
            Exit Sub
        Else
            _ChartSeries = chart.Series(strSeries)
            If IsNothing(_ChartSeries) Then
                Debug.Assert(False)
                Exit Sub
            Else
                _ChartSeries.Enabled = ser_enabled
                _ChartSeries.LegendText = ser_legend
                _ChartSeries.Color = ser_color
            End If
        End If
    End Sub

    ''' <summary>
    ''' Redraws Chart1 from one sweep's measurements. Every series is cleared first, so repeated
    ''' calls replace the earlier points rather than adding to them. The method also writes the
    ''' shared range fields para1_min to para2_max and the averages avg_V and avg_T, and pushes the
    ''' averages out through SetAvgV and SetAvgT.
    ''' </summary>
    Public Sub DrawGraph(ByVal _sweep_meas As List(Of STRUCTURE_SWEEPMEAS))
        Dim x As Integer
        Dim pointCount As Integer
        Dim maxmindefine(3) As Boolean

        Select Case Variable.mode_anal
            Case _MODE_ANALYZE.PARAMETER
                ' A series is shown only when its display flag is set and its parameter slot is
                ' not OFF; both conditions must hold.
                Chart1.Series(SER_PARA1).Enabled = disp_para(0) And (Variable.para(0) <> PARAMETER.OFF)
                Chart1.Series(SER_PARA2).Enabled = disp_para(1) And (Variable.para(1) <> PARAMETER.OFF)
                ' The third and fourth series stay hidden in this mode even though points are
                ' still added to them in the loop below.
                Chart1.Series(SER_PARA3).Enabled = False
                Chart1.Series(SER_PARA4).Enabled = False
            Case _MODE_ANALYZE.COLE2PLOT
                Chart1.Series(SER_COLE2PLOT).Enabled = disp_para(1) And (Variable.para(1) <> PARAMETER.OFF)
        End Select

        Select Case Variable.mode_anal
            Case _MODE_ANALYZE.PARAMETER
                ' The parameter area, its X scroll bar and its cursor selection are turned on
                ' together when at least one of the two visible series is enabled, and all turned
                ' off otherwise. The Cole area is hidden in both branches.
                If ((Chart1.Series(SER_PARA1).Enabled) Or (Chart1.Series(SER_PARA2).Enabled)) Then
                    Chart1.ChartAreas(AREA_PARAMETER).Visible = True
                    Chart1.ChartAreas(AREA_COLE2PLOT).Visible = False
                    Chart1.ChartAreas(AREA_PARAMETER).AxisX.ScrollBar.Enabled = True
                    Chart1.ChartAreas(AREA_PARAMETER).CursorX.IsUserEnabled = True
                    Chart1.ChartAreas(AREA_PARAMETER).CursorX.IsUserSelectionEnabled = True
                Else
                    Chart1.ChartAreas(AREA_PARAMETER).Visible = False
                    Chart1.ChartAreas(AREA_COLE2PLOT).Visible = False
                    Chart1.ChartAreas(AREA_PARAMETER).AxisX.ScrollBar.Enabled = False
                    Chart1.ChartAreas(AREA_PARAMETER).CursorX.IsUserEnabled = False
                    Chart1.ChartAreas(AREA_PARAMETER).CursorX.IsUserSelectionEnabled = False
                End If
                ' All five series are cleared, including the Cole series, so switching modes
                ' leaves no stale points on the hidden area.
                Chart1.Series(SER_PARA1).Points.Clear()
                Chart1.Series(SER_PARA2).Points.Clear()
                Chart1.Series(SER_PARA3).Points.Clear()
                Chart1.Series(SER_PARA4).Points.Clear()
                Chart1.Series(SER_COLE2PLOT).Points.Clear()
                ' These wide defaults survive only when no value in the slot passes
                ' CheckMeasError. For example, if every para1 fails, the para1 range stays at
                ' -1e-6 to 1e6.
                Variable.para1_min = -1 * 10 ^ -6
                Variable.para1_max = 10 ^ 6
                Variable.para2_min = -1 * 10 ^ -6
                Variable.para2_max = 10 ^ 6
                Variable.para3_min = -1 * 10 ^ -6
                Variable.para3_max = 10 ^ 6
                Variable.para4_min = -1 * 10 ^ -6
                Variable.para4_max = 10 ^ 6
                maxmindefine(0) = False    'false = 再定義; true = 再定義なし
                maxmindefine(1) = False
                maxmindefine(2) = False
                maxmindefine(3) = False
                pointCount = _sweep_meas.Count
                If Variable.Sweep.sweep_set_mode = _SWEEPNOMMODE.INTERVAL Then
                    Chart1.ChartAreas(AREA_PARAMETER).AxisX.Minimum = 1
                    Chart1.ChartAreas(AREA_PARAMETER).AxisX.Maximum = pointCount
                Else
                    ' This needs at least one entry in _sweep_meas. The smaller end point
                    ' becomes the axis minimum whichever direction the sweep ran.
                    If (_sweep_meas(0).point < _sweep_meas(pointCount - 1).point) Then
                        Chart1.ChartAreas(AREA_PARAMETER).AxisX.Minimum = _sweep_meas(0).point
                        Chart1.ChartAreas(AREA_PARAMETER).AxisX.Maximum = _sweep_meas(pointCount - 1).point
                    Else
                        Chart1.ChartAreas(AREA_PARAMETER).AxisX.Minimum = _sweep_meas(pointCount - 1).point
                        Chart1.ChartAreas(AREA_PARAMETER).AxisX.Maximum = _sweep_meas(0).point
                    End If
                End If
                ' NaN returns each axis range to the chart's automatic scaling, based on the
                ' points added in the loop below.
                Chart1.ChartAreas(AREA_PARAMETER).AxisX.Minimum = Double.NaN
                Chart1.ChartAreas(AREA_PARAMETER).AxisX.Maximum = Double.NaN
                Chart1.ChartAreas(AREA_PARAMETER).AxisY.Maximum = Double.NaN
                Chart1.ChartAreas(AREA_PARAMETER).AxisY.Minimum = Double.NaN
                Chart1.ChartAreas(AREA_PARAMETER).AxisY2.Maximum = Double.NaN
                Chart1.ChartAreas(AREA_PARAMETER).AxisY2.Minimum = Double.NaN
                Dim autointerval As Double

                Dim _avg_v_data As New List(Of Double)
                Dim _avg_t_data As New List(Of Double)
                Variable.avg_V = Double.NaN
                Variable.avg_T = Double.NaN

                For x = 0 To pointCount - 1
                    ' CheckMeasError must return True for a value to be used. A value that fails
                    ' gets no point, and it is left out of the range and the averages.
                    If CheckMeasError(_sweep_meas(x).para1) Then
                        If Variable.Sweep.sweep_set_mode = _SWEEPNOMMODE.INTERVAL Then
                            ' In time-series mode X is the 1-based sample number, so the axis runs
                            ' from 1 to the number of points. Otherwise X is the swept point value.
                            Chart1.Series(SER_PARA1).Points.Add(New DataVisualization.Charting.DataPoint(x + 1, _sweep_meas(x).para1))
                        Else
                            Chart1.Series(SER_PARA1).Points.Add(New DataVisualization.Charting.DataPoint(_sweep_meas(x).point, _sweep_meas(x).para1))
                        End If

                        ' The first value that passes seeds both min and max, so the defaults
                        ' never mix into the range. For example, values 5, 2 and 9 give a min of 2
                        ' and a max of 9.
                        If (maxmindefine(0) = False) Then
                            Variable.para1_min = _sweep_meas(x).para1
                            Variable.para1_max = _sweep_meas(x).para1
                            maxmindefine(0) = True
                        Else
                            Variable.para1_min = Math.Min(Variable.para1_min, _sweep_meas(x).para1)
                            Variable.para1_max = Math.Max(Variable.para1_max, _sweep_meas(x).para1)
                        End If
                        ' The average lists depend on which slot holds the V or T parameter. Only
                        ' values that passed CheckMeasError are counted.
                        If Variable.para(0) = PARAMETER.V Then
                            _avg_v_data.Add(_sweep_meas(x).para1)
                        ElseIf Variable.para(0) = PARAMETER.T Then
                            _avg_t_data.Add(_sweep_meas(x).para1)
                        End If
                    End If

                    If CheckMeasError(_sweep_meas(x).para2) Then
                        If Variable.Sweep.sweep_set_mode = _SWEEPNOMMODE.INTERVAL Then
                            Chart1.Series(SER_PARA2).Points.Add(New DataVisualization.Charting.DataPoint(x + 1, _sweep_meas(x).para2))
                        Else
                            Chart1.Series(SER_PARA2).Points.Add(New DataVisualization.Charting.DataPoint(_sweep_meas(x).point, _sweep_meas(x).para2))
                        End If

                        If (maxmindefine(1) = False) Then
                            Variable.para2_min = _sweep_meas(x).para2
                            Variable.para2_max = _sweep_meas(x).para2
                            maxmindefine(1) = True
                        Else
                            Variable.para2_min = Math.Min(Variable.para2_min, _sweep_meas(x).para2)
                            Variable.para2_max = Math.Max(Variable.para2_max, _sweep_meas(x).para2)
                        End If
                        If Variable.para(1) = PARAMETER.V Then
                            _avg_v_data.Add(_sweep_meas(x).para2)
                        ElseIf Variable.para(1) = PARAMETER.T Then
                            _avg_t_data.Add(_sweep_meas(x).para2)
                        End If
                    End If

                    ' The third and fourth slots are plotted and averaged by the same rules as the
                    ' first two.
                    If CheckMeasError(_sweep_meas(x).para3) Then
                        If Variable.Sweep.sweep_set_mode = _SWEEPNOMMODE.INTERVAL Then
                            Chart1.Series(SER_PARA3).Points.Add(New DataVisualization.Charting.DataPoint(x + 1, _sweep_meas(x).para3))
                        Else
                            Chart1.Series(SER_PARA3).Points.Add(New DataVisualization.Charting.DataPoint(_sweep_meas(x).point, _sweep_meas(x).para3))
                        End If
                        If (Variable.para(2) = PARAMETER.V) Then
                            _avg_v_data.Add(_sweep_meas(x).para3)
                        ElseIf (Variable.para(2) = PARAMETER.T) Then
                            _avg_t_data.Add(_sweep_meas(x).para3)
                        End If
                    End If

                    If CheckMeasError(_sweep_meas(x).para4) Then
                        If Variable.Sweep.sweep_set_mode = _SWEEPNOMMODE.INTERVAL Then
                            Chart1.Series(SER_PARA4).Points.Add(New DataVisualization.Charting.DataPoint(x + 1, _sweep_meas(x).para4))
                        Else
                            Chart1.Series(SER_PARA4).Points.Add(New DataVisualization.Charting.DataPoint(_sweep_meas(x).point, _sweep_meas(x).para4))
                        End If

                        If (Variable.para(3) = PARAMETER.V) Then
                            _avg_v_data.Add(_sweep_meas(x).para4)
                        ElseIf (Variable.para(3) = PARAMETER.T) Then
                            _avg_t_data.Add(_sweep_meas(x).para4)
                        End If
                    End If
                Next
                ' The average is sum divided by count over every value collected for V, whatever
                ' slot it came from. For example, 1.0, 2.0 and 3.0 give 2.0. With no values the
                ' average stays NaN, and that NaN is still passed to SetAvgV.
                If _avg_v_data.Count > 0 Then
                    Variable.avg_V = _avg_v_data.Sum / _avg_v_data.Count
                Else
                    Variable.avg_V = Double.NaN
                End If
                SetAvgV(Variable.avg_V)

                If _avg_t_data.Count > 0 Then
                    Variable.avg_T = _avg_t_data.Sum / _avg_t_data.Count
                Else
                    Variable.avg_T = Double.NaN
                End If
                SetAvgT(Variable.avg_T)


                ' An interval of 0 lets the chart pick its own gridline spacing. On a logarithmic
                ' Y axis, a range whose floored span is at most 1 gets the fixed AUTOSCALE_MARGIN
                ' instead. For example, a range from 0.5 to 1.2 has a span of 0.7, which floors to
                ' 0, so the margin is used.
                autointerval = 0

                If Chart1.ChartAreas(AREA_PARAMETER).AxisY.IsLogarithmic Then
                    If Math.Floor(Variable.para1_max - Variable.para1_min) <= 1 Then
                        autointerval = AUTOSCALE_MARGIN
                    End If
                End If
                Chart1.ChartAreas(AREA_PARAMETER).AxisY.Interval = autointerval
                autointerval = 0
                If Chart1.ChartAreas(AREA_PARAMETER).AxisY2.IsLogarithmic Then
                    If Math.Floor(Variable.para2_max - Variable.para2_min) <= 1 Then
                        autointerval = AUTOSCALE_MARGIN
                    End If
                End If

                autointerval = 0
                If Chart1.ChartAreas(AREA_PARAMETER).AxisY.IsLogarithmic Then
                    If Math.Floor(Variable.para3_max - Variable.para3_min) <= 1 Then
                        autointerval = AUTOSCALE_MARGIN
                    End If
                End If
                Chart1.ChartAreas(AREA_PARAMETER).AxisY.Interval = autointerval
                autointerval = 0
                If Chart1.ChartAreas(AREA_PARAMETER).AxisY2.IsLogarithmic Then
                    If Math.Floor(Variable.para3_max - Variable.para3_min) <= 1 Then
                        autointerval = AUTOSCALE_MARGIN
                    End If
                End If

                ' Only the value computed just above reaches AxisY2.
                Chart1.ChartAreas(AREA_PARAMETER).AxisY2.Interval = autointerval


            ' Shows the Cole area instead of the parameter area. It enables scroll bars and user
            ' cursors on both axes and turns off the secondary Y axis, so every point is read
            ' against the primary axes.
            Case _MODE_ANALYZE.COLE2PLOT
                Chart1.ChartAreas(AREA_COLE2PLOT).Visible = True
                Chart1.ChartAreas(AREA_PARAMETER).Visible = False
                Chart1.ChartAreas(AREA_COLE2PLOT).AxisX.ScrollBar.Enabled = True
                Chart1.ChartAreas(AREA_COLE2PLOT).AxisY.ScrollBar.Enabled = True
                Chart1.ChartAreas(AREA_COLE2PLOT).CursorX.IsUserEnabled = True
                Chart1.ChartAreas(AREA_COLE2PLOT).CursorX.IsUserSelectionEnabled = True
                Chart1.ChartAreas(AREA_COLE2PLOT).CursorX.Interval = 0
                Chart1.ChartAreas(AREA_COLE2PLOT).CursorY.IsUserEnabled = True
                Chart1.ChartAreas(AREA_COLE2PLOT).CursorY.IsUserSelectionEnabled = True
                Chart1.ChartAreas(AREA_COLE2PLOT).CursorY.Interval = 0
                Chart1.ChartAreas(AREA_COLE2PLOT).AxisY2.Enabled = DataVisualization.Charting.AxisEnabled.False
                Chart1.Series(SER_PARA1).Points.Clear()
                Chart1.Series(SER_PARA2).Points.Clear()
                Chart1.Series(SER_PARA3).Points.Clear()
                Chart1.Series(SER_PARA4).Points.Clear()
                Chart1.Series(SER_COLE2PLOT).Points.Clear()
                ' Only the para1 and para2 ranges are reset here, because only those two are
                ' plotted in this mode.
                Variable.para1_min = -1 * 10 ^ -6
                Variable.para1_max = 10 ^ 6
                Variable.para2_min = -1 * 10 ^ -6
                Variable.para2_max = 10 ^ 6

                maxmindefine(0) = False    'false = 再定義; true = 再定義なし
                maxmindefine(1) = False
                pointCount = _sweep_meas.Count
                Chart1.ChartAreas(AREA_COLE2PLOT).AxisX.Minimum = Double.NaN
                Chart1.ChartAreas(AREA_COLE2PLOT).AxisX.Maximum = Double.NaN
                Chart1.ChartAreas(AREA_COLE2PLOT).AxisY.Maximum = Double.NaN
                Chart1.ChartAreas(AREA_COLE2PLOT).AxisY.Minimum = Double.NaN
                Dim _avg_v_data As New List(Of Double)
                Dim _avg_t_data As New List(Of Double)
                Variable.avg_V = Double.NaN
                Variable.avg_T = Double.NaN

                For x = 0 To pointCount - 1
                    ' A point is drawn only when both para1 and para2 pass CheckMeasError, since
                    ' each point needs both coordinates.
                    If (CheckMeasError(_sweep_meas(x).para1) And CheckMeasError(_sweep_meas(x).para2)) Then
                        Dim _tmp(1) As Double
                        ' Each point carries two Y values: negated para2, which is plotted, and
                        ' the sweep point, which is stored with it. For example, para1 = 50, para2
                        ' = -20 and point = 1000 plot at (50, 20) with 1000 as the second Y value.
                        _tmp(0) = -1.0 * _sweep_meas(x).para2
                        _tmp(1) = _sweep_meas(x).point
                        Chart1.Series(SER_COLE2PLOT).Points.Add(New DataVisualization.Charting.DataPoint(_sweep_meas(x).para1, _tmp))
                        If (maxmindefine(0) = False) Then
                            Variable.para1_min = _sweep_meas(x).para1
                            Variable.para1_max = _sweep_meas(x).para1
                            ' The range fields track negated para2, so para2_min and para2_max
                            ' describe the plotted Y values rather than the raw measurement.
                            Variable.para2_min = -1.0 * _sweep_meas(x).para2
                            Variable.para2_max = -1.0 * _sweep_meas(x).para2
                            maxmindefine(0) = True
                        Else
                            Variable.para1_min = Math.Min(Variable.para1_min, _sweep_meas(x).para1)
                            Variable.para1_max = Math.Max(Variable.para1_max, _sweep_meas(x).para1)
                            Variable.para2_min = Math.Min(Variable.para2_min, -1.0 * _sweep_meas(x).para2)
                            Variable.para2_max = Math.Max(Variable.para2_max, -1.0 * _sweep_meas(x).para2)
                        End If
                        ' para3 and para4 are not checked here. They are averaged only for points
                        ' whose para1 and para2 passed. In RXVT mode para3 feeds the V
                        ' average and para4 the T average. In RXT mode para3 feeds the T
                        ' average.
                        If Variable.func = _FUNCTION.RXVT Then
                            _avg_v_data.Add(_sweep_meas(x).para3)
                            _avg_t_data.Add(_sweep_meas(x).para4)
                        ElseIf Variable.func = _FUNCTION.RXT Then
                            _avg_t_data.Add(_sweep_meas(x).para3)
                        End If
                    End If
                Next
                If _avg_v_data.Count > 0 Then
                    Variable.avg_V = _avg_v_data.Sum / _avg_v_data.Count
                Else
                    Variable.avg_V = Double.NaN
                End If
                SetAvgV(Variable.avg_V)

                If _avg_t_data.Count > 0 Then
                    Variable.avg_T = _avg_t_data.Sum / _avg_t_data.Count
                Else
                    Variable.avg_T = Double.NaN
                End If
                SetAvgT(Variable.avg_T)

                ' Scales chart area index 1 from this pass's ranges and resets the zoom. The
                ' intervals are then set to 0 so the chart chooses its own gridline spacing inside
                ' the new range.
                AutoScaleForCole2Plot(Chart1, 1, Variable.para1_max, Variable.para1_min, Variable.para2_max, Variable.para2_min, True)
                Chart1.ChartAreas(AREA_COLE2PLOT).AxisX.Interval = 0
                Chart1.ChartAreas(AREA_COLE2PLOT).AxisY.Interval = 0

        End Select
    End Sub

    ''' <summary>
    ''' Fits a square grid of six cells per axis around the data. The cell size is the larger of the
    ''' X span divided by 6 and GetCompareDouble's result divided by 3, and it is the same on both
    ''' axes. X is centred on the middle of the para1 range and Y on zero. For example, para1 from
    ''' 60 to 120 gives a cell of 10 and a centre of 90, so before rounding X runs from 60 to 120
    ''' and Y from -30 to 30, unless the Y candidate is larger.
    ''' </summary>
    Public Sub AutoScaleForCole2Plot(ByVal Target As Chart, ByVal Target_Index As Integer, ByVal _para1_max As Double, ByVal _para1_min As Double, ByVal _para2_max As Double, ByVal _para2_min As Double, ByVal bZoomReset As Boolean)
        Dim centerX, grid, Compare, tgtgridy As Double
        Dim Rbuf As Double
        Dim pow2 As Integer

        Rbuf = Math.Abs(_para1_max - _para1_min)
        grid = Rbuf / 6
        ' A near-zero X span is raised to a 1e-10 cell and centred on the maximum, so the axis
        ' range never has zero width.
        If grid < (10 ^ -10) Then
            grid = 10 ^ -10
            centerX = _para1_max
        Else
            centerX = (_para1_max + _para1_min) / 2
        End If
        ' The centre is kept at no less than 1e-10, so a zero or negative centre is lifted to that
        ' floor before it is rounded.
        If centerX < 10 ^ -10 Then centerX = 10 ^ -10
        centerX = ToRoundUp(centerX, Math.Abs(Functions.GetPow(centerX)) + 4)
        Compare = GetCompareDouble(_para2_max, _para2_min, True)
        tgtgridy = Compare / 3
        If tgtgridy < (10 ^ -10) Then tgtgridy = 10 ^ -10
        ' Both candidates are raised to the larger one, so one cell size serves both axes and the
        ' plot keeps equal scales.
        If grid >= tgtgridy Then tgtgridy = grid Else grid = tgtgridy
        pow2 = GetPow(grid)
        grid = ToRoundUp(grid, Math.Abs(pow2))

        Target.ChartAreas(Target_Index).AxisX.Minimum = centerX - (grid * 3)
        Target.ChartAreas(Target_Index).AxisX.Maximum = centerX + (grid * 3)
        Target.ChartAreas(Target_Index).AxisY.Minimum = -1 * grid * 3
        Target.ChartAreas(Target_Index).AxisY.Maximum = grid * 3

        ' Resets the shared zoom state. TickOld = 1 becomes the baseline that
        ' ChangeZoomAutoScaleForCole2Plot compares its next cell size against.
        Bairitsu = 1
        originX = centerX
        originY = 0
        TickOld = 1
        If bZoomReset Then
            Target.ChartAreas(Target_Index).AxisX.ScaleView.ZoomReset()
            Target.ChartAreas(Target_Index).AxisY.ScaleView.ZoomReset()
        End If
    End Sub

    ''' <summary>
    ''' Recomputes a square six-cell window of side * 3 on each side of a given centre, where side
    ''' is the larger of the two ranges divided by 6, rounded with ToRoundUp. It returns True only
    ''' when it applies the window and resets the zoom. For example, a centre of (50, 0) with spans
    ''' of 60 and 30 gives cells of 10 and 5, so side is about 10, X runs from 20 to 80 and Y from
    ''' -30 to 30.
    ''' </summary>
    Public Function ChangeZoomAutoScaleForCole2Plot(ByVal Target As Chart, ByVal Target_Index As Integer, ByVal centerX As Double, ByVal centerY As Double, ByVal _para1_max As Double, ByVal _para1_min As Double, ByVal _para2_max As Double, ByVal _para2_min As Double) As Boolean
        Dim tgtminX, tgtmaxX, tgtminY, tgtmaxY As Double
        Dim gridX, gridY, gridMax, Rbuf, Rbuf2 As Double
        Dim pow As Integer
        Dim bRet As Boolean = False
        Dim side As Double
        Rbuf = Math.Abs(_para1_max - _para1_min)
        gridX = Rbuf / 6
        If gridX < (10 ^ -10) Then gridX = 10 ^ -10
        Rbuf2 = Math.Abs(_para2_max - _para2_min)
        gridY = Rbuf2 / 6
        If gridY < (10 ^ -10) Then gridY = 10 ^ -10
        ' The larger cell size wins, so the whole of both ranges fits in the same square window.
        If gridX >= gridY Then gridMax = gridX Else gridMax = gridY
        pow = GetPow(gridMax)
        side = ToRoundUp(gridMax, Math.Abs(pow) + 3)

        tgtminX = centerX - (side * 3)
        tgtmaxX = centerX + (side * 3)
        tgtminY = centerY - (side * 3)
        tgtmaxY = centerY + (side * 3)

        ' A side equal to the one applied last changes nothing, and the function returns False
        ' without resetting the zoom.
        If Not side = TickOld Then
            ' The window must stay strictly inside -1000 to 1000 on both axes, and side must be
            ' larger than 1e-6. Otherwise the axes are left as they are and False is returned.
            If (tgtminX > -1000) And (tgtminY > -1000) And (tgtmaxX < 1000) And (tgtmaxY < 1000) And (Math.Abs(side) > 0.000001) Then
                Target.ChartAreas(Target_Index).AxisX.Minimum = centerX - (side * 3)
                Target.ChartAreas(Target_Index).AxisX.Maximum = centerX + (side * 3)
                Target.ChartAreas(Target_Index).AxisY.Minimum = centerY - (side * 3)
                Target.ChartAreas(Target_Index).AxisY.Maximum = centerY + (side * 3)
                ' Recording the applied side lets the next call skip the same window.
                TickOld = side
                Target.ChartAreas(Target_Index).AxisX.ScaleView.ZoomReset()
                Target.ChartAreas(Target_Index).AxisY.ScaleView.ZoomReset()
                bRet = True
            End If
        End If
        Return bRet
    End Function

    ''' <summary>
    ''' Sets the headers and number formats of Dgv_ANA for the current analysis mode, then clears
    ''' all rows. DrawList must run after this so that its rows and values match the headers set
    ''' here.
    ''' </summary>
    Public Sub InitList()
        Select Case Variable.mode_anal
            Case _MODE_ANALYZE.PARAMETER
                ' Column 0 holds the 1-based sample number as an integer ("D"), and column 1 holds
                ' the sweep point with two decimals ("F2").
                Dgv_ANA.Columns(0).DefaultCellStyle.Format = "D"
                Dgv_ANA.Columns(1).HeaderCell.Value = Variable.sweepmainStr(Variable.Sweep.main_source) + "(" + Variable.sweepmainunitStr(Variable.Sweep.main_source) + ")"
                Dgv_ANA.Columns(1).DefaultCellStyle.Format = "F2"
                Dgv_ANA.Columns(2).HeaderCell.Value = Variable.paralabel_All(Variable.para(0)) + Variable_lib.GetParaUnitStr2(Variable.para(0))
                Dgv_ANA.Columns(2).DefaultCellStyle.Format = Variable.format_All(Variable.para(0))
                Dgv_ANA.Columns(3).HeaderCell.Value = Variable.paralabel_All(Variable.para(1)) + Variable_lib.GetParaUnitStr2(Variable.para(1))
                Dgv_ANA.Columns(3).DefaultCellStyle.Format = Variable.format_All(Variable.para(1))
                ' Column 4 shows the V parameter only when neither of the first two slots already shows it
                ' and slot 2 is non-zero. Column 5 follows the same rule for the T parameter. DrawList
                ' must use the same conditions, or values land under the wrong headers.
                If (Variable.para(0) <> PARAMETER.V And Variable.para(1) <> PARAMETER.V) And Variable.para(2) <> PARAMETER.OFF Then
                    Dgv_ANA.Columns(4).HeaderCell.Value = Variable.paralabel_All(PARAMETER.V) + Variable_lib.GetParaUnitStr2(PARAMETER.V)
                    Dgv_ANA.Columns(4).DefaultCellStyle.Format = Variable.format_All(PARAMETER.V)
                Else
                    Dgv_ANA.Columns(4).HeaderCell.Value = Variable.paralabel_All(PARAMETER.OFF) + Variable_lib.GetParaUnitStr2(PARAMETER.OFF)
                End If
                If (Variable.para(0) <> PARAMETER.T And Variable.para(1) <> PARAMETER.T) And Variable.para(3) <> PARAMETER.OFF Then
                    Dgv_ANA.Columns(5).HeaderCell.Value = Variable.paralabel_All(PARAMETER.T) + Variable_lib.GetParaUnitStr2(PARAMETER.T)
                    Dgv_ANA.Columns(5).DefaultCellStyle.Format = Variable.format_All(PARAMETER.T)
                Else
                    Dgv_ANA.Columns(5).HeaderCell.Value = Variable.paralabel_All(PARAMETER.OFF) + Variable_lib.GetParaUnitStr2(PARAMETER.OFF)
                End If
            ' In Cole mode each of the four parameter slots gets its own column directly, with no
            ' condition on V or T.
            Case _MODE_ANALYZE.COLE2PLOT
                Dgv_ANA.Columns(1).HeaderCell.Value = Variable.sweepmainStr(Variable.Sweep.main_source) + "(" + Variable.sweepmainunitStr(Variable.Sweep.main_source) + ")"
                Dgv_ANA.Columns(2).HeaderCell.Value = Variable.paralabel_All(Variable.para(0)) + Variable_lib.GetParaUnitStr2(Variable.para(0))
                Dgv_ANA.Columns(3).HeaderCell.Value = Variable.paralabel_All(Variable.para(1)) + Variable_lib.GetParaUnitStr2(Variable.para(1))
                Dgv_ANA.Columns(4).HeaderCell.Value = Variable.paralabel_All(Variable.para(2)) + Variable_lib.GetParaUnitStr2(Variable.para(2))
                Dgv_ANA.Columns(5).HeaderCell.Value = Variable.paralabel_All(Variable.para(3)) + Variable_lib.GetParaUnitStr2(Variable.para(3))

                Dgv_ANA.Columns(0).DefaultCellStyle.Format = "D"
                Dgv_ANA.Columns(1).DefaultCellStyle.Format = "F2"
                Dgv_ANA.Columns(2).DefaultCellStyle.Format = Variable.format_All(Variable.para(0))
                Dgv_ANA.Columns(3).DefaultCellStyle.Format = Variable.format_All(Variable.para(1))
                Dgv_ANA.Columns(4).DefaultCellStyle.Format = Variable.format_All(Variable.para(2))
                Dgv_ANA.Columns(5).DefaultCellStyle.Format = Variable.format_All(Variable.para(3))
        End Select
        ' Clearing the rows means DrawList's first loop starts from row 0 and rebuilds every row.
        Dgv_ANA.Rows.Clear()
    End Sub

    ''' <summary>
    ''' Fills Dgv_ANA with one row per measurement, stopping at the first entry whose point is 0.
    ''' </summary>
    Public Sub DrawList(ByVal _sweep_meas As List(Of STRUCTURE_SWEEPMEAS))
        Dim x As Integer
        Dim pointCount As Integer

        pointCount = _sweep_meas.Count
        ' Rows are only appended, starting from the current row count, so existing rows are reused
        ' and none are removed. For example, with 3 rows present and a list of 5 whose fifth point
        ' is 0, only row index 3 is added.
        For x = Dgv_ANA.RowCount To _sweep_meas.Count - 1
            If _sweep_meas(x).point = 0 Then
                Exit For
            End If
            Dgv_ANA.Rows.Add()
        Next

        ' This loop is bounded by the list's length, and a zero point ends it where the rows created
        ' above end.
        For x = 0 To pointCount - 1
            If _sweep_meas(x).point = 0 Then
                Exit For
            End If
            Select Case Variable.mode_anal
                Case _MODE_ANALYZE.PARAMETER
                    ' The first column shows the 1-based sample number.
                    Dgv_ANA.Item(0, x).Value = x + 1
                    Dgv_ANA.Item(1, x).Value = _sweep_meas(x).point
                    Dgv_ANA.Item(2, x).Value = _sweep_meas(x).para1
                    Dgv_ANA.Item(3, x).Value = _sweep_meas(x).para2
                    If (Variable.para(0) <> PARAMETER.V And Variable.para(1) <> PARAMETER.V) And Variable.para(2) <> PARAMETER.OFF Then
                        Dgv_ANA.Item(4, x).Value = _sweep_meas(x).para3
                    Else
                        ' A column hidden by InitList's rule is filled with 0.0 rather than left
                        ' empty.
                        Dgv_ANA.Item(4, x).Value = 0.0
                    End If
                    If (Variable.para(0) <> PARAMETER.T And Variable.para(1) <> PARAMETER.T) And Variable.para(3) <> PARAMETER.OFF Then
                        Dgv_ANA.Item(5, x).Value = _sweep_meas(x).para4
                    Else
                        Dgv_ANA.Item(5, x).Value = 0.0
                    End If
                Case _MODE_ANALYZE.COLE2PLOT
                    Dgv_ANA.Item(0, x).Value = x + 1
                    Dgv_ANA.Item(1, x).Value = _sweep_meas(x).point
                    Dgv_ANA.Item(2, x).Value = _sweep_meas(x).para1
                    Dgv_ANA.Item(3, x).Value = _sweep_meas(x).para2
                    Dgv_ANA.Item(4, x).Value = _sweep_meas(x).para3
                    Dgv_ANA.Item(5, x).Value = _sweep_meas(x).para4
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Runs every sweep in Variable.SweepMeasList and adds one timestamped combo item per sweep. It
    ''' returns True only if the last sweep's measurement succeeded, and it returns False when the
    ''' list is empty or the run is stopped.
    ''' </summary>
    Private Function ExecSweep2Display(ByRef _sweep_meas_list As List(Of List(Of STRUCTURE_SWEEPMEAS))) As Boolean
        Dim bRet As Boolean = False
        Dim i As Integer = 0
        Dim itemcount As Integer = 0
        Dim oldinterval As Double = Variable.repeat_interval

        ' Rebuilds the sweep list and resets its values before measuring, and clears the combo
        ' items and the error count, so nothing from a previous run is carried over.
        Call MakeSweepMeasList()
        Call InitSweepMeasValueOnly()
        Cbx_Analyzer_DataNum.Items.Clear()
        Variable.RMeasErrorCount = 0
        lblDelaying.Visible = True
        ' The "delaying" label is shown only while the start delay runs.
        Call Variable_lib.TmrWaitSec(Variable.Sweep.start_delaytime)
        lblDelaying.Visible = False
        ' If meas_check is False once the start delay ends, nothing is measured and False is
        ' returned.
        If Not (meas_check) Then
            Return (bRet)
        End If
        For Each _sweep_meas_one As List(Of STRUCTURE_SWEEPMEAS) In Variable.SweepMeasList
            Dim _FDT As DateTime = DateTime.Now
            Dim _DateItem As ComboItem
            bRet = GetMeasureData(_sweep_meas_one)
            ' The item text is the start time of the sweep plus its 1-based number. For example,
            ' the third sweep's text ends in "_3".
            _DateItem = New ComboItem(_FDT.ToString("yyyy-MM-dd_HH-mm-ss") + "_" + (i + 1).ToString(), _FDT, (i + 1).ToString)
            itemcount = Cbx_Analyzer_DataNum.Items.Add(_DateItem)
            ' Selecting each new item keeps the combo box on the newest sweep.
            Cbx_Analyzer_DataNum.SelectedIndex = itemcount
            If bRet Then
                ' The repeat interval is waited only between sweeps, never after the last one, and
                ' only after a successful measurement.
                If Not i = Variable.SweepMeasList.Count - 1 Then
                    lblDelaying.Visible = True
                    Call Variable_lib.TmrWaitSec(Variable.repeat_interval)
                    lblDelaying.Visible = False
                End If
            End If

            i = i + 1
            ' The loop stops on a failed measurement, a lost connection or a cleared meas_check,
            ' and in each case the function returns False.
            If Not bRet Or Not Variable_lib.CheckConnection() Or Not meas_check Then
                bRet = False
                Exit For
            End If
        Next

        Return (bRet)
    End Function
#End Region


End Class
