' Prepares the analyzer form for one of its two analysis modes (parameter graph or Cole-Cole plot)
' and resets the sweep buffers and chart that later measurement code fills. Form_Analyzer_Init
' runs a fixed sequence. With a live connection, InitMeasSetting pushes instrument settings and
' fills the mode, function, average and frequency boxes. Then come the parameter, display and
' sweep-point setup, the value reset, and the chart and list setup. The SweepMeas helpers share
' one list indexed 0..MeasPointMax together with sweepcount and sweep_config, so CreateSweepMeas
' must have built that list before any of them run. InitGraph, UpdateGraphset and ResetGraphset
' configure the same chart areas and series from mode_anal, para and disp_para, and differ only in
' what they keep from the chart's current state.
Imports ComboBoxExLib
Imports System.Globalization

Partial Public Class Form_Analyzer
    Inherits System.Windows.Forms.Form

#Region "Form-Init"

    ''' <summary>
    ''' Returns True on every path. mode_anal is stored before anything else because InitFunc,
    ''' InitMode and InitGraph all branch on it.
    ''' </summary>
    Private Function Form_Analyzer_Init(ByVal _mode_anal As Integer) As Boolean
        Dim ret As Boolean = False
        Dim autofreq As Boolean = False
        Me.Icon = My.Resources.BatteryImpedanceMeter
        mode_anal = _mode_anal
        ' The caller's cursor is saved here and restored at the end; the arrow cursor is shown
        ' while the setup runs.
        Dim cur As System.Windows.Forms.Cursor = Me.Cursor

        CheckCommandErr()
        Me.Cursor = System.Windows.Forms.Cursors.Arrow

        ' Order matters: InitDispPara reads para, and InitGraph reads disp_para, so InitGraph must
        ' come after InitDispPara. InitSweepMeasValueOnlyEx follows SetSweepPoint so that only the
        ' measured values are zeroed and the points just set are kept.
        Call InitMeasSetting()
        Call GetParaList()
        Call GetParameter()
        Call InitDispPara()
        Call SetSweepPoint(0, Sweep.sweep1_start, Sweep.sweep1_stop, Sweep.sweep_num, Sweep.sweep1_scale, Sweep.sweep4_timeunit, Sweep.sweep_num, autofreq)
        Call InitSweepMeasValueOnlyEx()
        Call InitGraph()
        Call InitList()
        ' Every series, including the Cole-Cole one, starts empty whichever mode is chosen.
        Me.Chart1.Series(SER_PARA1).Points.Clear()
        Me.Chart1.Series(SER_PARA2).Points.Clear()
        Me.Chart1.Series(SER_PARA3).Points.Clear()
        Me.Chart1.Series(SER_PARA4).Points.Clear()
        Me.Chart1.Series(SER_COLE2PLOT).Points.Clear()

        Call UpdateControlNameByTabSelected(Me.Tab_ANA.SelectedIndex)

        ' The maximum size is a square whose side is the shorter side of the screen's working
        ' area; for example, a 1920x1040 work area gives 1040x1040. If that side is smaller than
        ' the larger dimension of MinimumSize, MaximumSize is left unchanged.
        Dim maximize As Integer = Math.Min(Screen.GetWorkingArea(Me).Width, Screen.GetWorkingArea(Me).Height)
        If maximize < Math.Max(Me.MinimumSize.Width, Me.MinimumSize.Height) Then
        Else
            Me.MaximumSize = New Size(maximize, maximize)
        End If
        Me.Cursor = cur

        ret = True
        Return ret
    End Function

    Public Sub InitMeasSetting()
        ' With no connection every step is skipped, and the function, mode, average and frequency
        ' boxes keep their current contents.
        If (CheckConnection()) Then
            Call SetHeader(ONOFF._OFF)
            ' Data output is switched off only when dataout_enable is 1; any other value leaves it
            ' as it is.
            If (dataout_enable = 1) Then
                Call SetDataout(ONOFF._OFF)
            End If
            Call SyncANAset()
            ' InitFunc's Boolean result is not examined here, so the later steps run even after
            ' the user cancels the forced function change.
            Call InitFunc()
            Call InitMode()
            Call InitRepeatCombo()
            Call InitAvgV()
            Call InitAvgT()
            Call InitFreq()
            Call SetMeasVal(1)
        End If
    End Sub

    ''' <summary>
    ''' Returns True when there is no connection or when no sweep point is above zero. Otherwise
    ''' CheckFreqSet decides, and a False result comes with an error message box.
    ''' </summary>
    Public Function CheckMeasFreq() As Boolean
        If (CheckConnection()) Then
            Dim freqmin As Double = Double.MinValue
            Dim freqmax As Double = Double.MaxValue
            Dim flagEmpty As Boolean = True
            ' Only points greater than zero take part, since the reset methods mark unused slots
            ' with 0.0. The loop reads indices 0..MeasPointMax, so SweepMeas must already hold
            ' MeasPointMax + 1 entries.
            For i = 0 To MeasPointMax
                Dim point As Double = SweepMeas(i).point
                If (0 < point) Then
                    If (point < freqmax) Then
                        freqmax = point
                    End If
                    If (freqmin < point) Then
                        freqmin = point
                    End If
                    flagEmpty = False
                End If
            Next
            If (flagEmpty) Then
                Return True
            End If
            If (CheckFreqSet(freqmin, freqmax) = False) Then
                MsgBox(My.Resources.ErrSetfreq)
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Builds MaxElement + 1 new entries. CreateSweepMeas(MeasPointMax) gives the 1051 entries that
    ''' the fixed 0..MeasPointMax loops need.
    ''' </summary>
    Public Sub CreateSweepMeas(ByVal MaxElement As Integer)
        ' Clearing first means the list ends with exactly MaxElement + 1 fresh entries rather than
        ' growing on each call.
        Variable.SweepMeas.Clear()
        For i_cls = 0 To MaxElement
            Dim tmpSweepMeas As New STRUCTURE_SWEEPMEAS
            Variable.SweepMeas.Add(tmpSweepMeas)
        Next i_cls
    End Sub

    ''' <summary>
    ''' Clears points and values, and also clears sweep_config, so no cached sweep setting is used
    ''' afterwards.
    ''' </summary>
    Public Sub InitSweepMeasEx()
        ' Indexes 0..MeasPointMax directly, so CreateSweepMeas(MeasPointMax) or a larger size must
        ' have run first; a shorter list throws on the first missing index.
        For i_cls = 0 To MeasPointMax
            Variable.SweepMeas(i_cls).point = 0.0
            Variable.SweepMeas(i_cls).para1 = 0.0
            Variable.SweepMeas(i_cls).para2 = 0.0
            Variable.SweepMeas(i_cls).para3 = 0.0
            Variable.SweepMeas(i_cls).para4 = 0.0
        Next i_cls
        Variable.sweep_config = False
        ' sweepcount returns to 0 together with the values, as in every reset method here.
        Variable.sweepcount = 0
    End Sub

    ''' <summary>
    ''' Same as InitSweepMeasEx, except that sweep_config is left unchanged.
    ''' </summary>
    Public Sub InitSweepMeasPointValueEx()
        For i_cls = 0 To MeasPointMax
            Variable.SweepMeas(i_cls).point = 0.0
            Variable.SweepMeas(i_cls).para1 = 0.0
            Variable.SweepMeas(i_cls).para2 = 0.0
            Variable.SweepMeas(i_cls).para3 = 0.0
            Variable.SweepMeas(i_cls).para4 = 0.0
        Next i_cls
        Variable.sweepcount = 0
    End Sub

    ''' <summary>
    ''' Keeps every point and zeroes only para1..para4, so the points SetSweepPoint has just written
    ''' during form init survive.
    ''' </summary>
    Public Sub InitSweepMeasValueOnlyEx()
        For i_cls = 0 To MeasPointMax
            Variable.SweepMeas(i_cls).para1 = 0.0
            Variable.SweepMeas(i_cls).para2 = 0.0
            Variable.SweepMeas(i_cls).para3 = 0.0
            Variable.SweepMeas(i_cls).para4 = 0.0
        Next i_cls
        Variable.sweepcount = 0
    End Sub

    ''' <summary>
    ''' Keeps the cached points only when sweep_config is set and the first point lies in
    ''' 0.01..10000. Otherwise every point is zeroed and sweep_config is cleared.
    ''' </summary>
    Public Sub InitSweepMeasSettingEx()

        Dim point_cache_enable As Boolean = False

        ' Example: with sweep_config True, SweepMeas(0).point = 1000 keeps all points, while 0.005
        ' or 20000 clears sweep_config and zeroes them. With sweep_config already False, nothing
        ' is kept.
        If (Variable.sweep_config) Then
            If (0.01 <= Variable.SweepMeas(0).point And Variable.SweepMeas(0).point <= 10000.0) Then
                point_cache_enable = True
            Else
                Variable.sweep_config = False
            End If
        End If

        ' Measured values and sweepcount are reset in both cases; only the point column depends on
        ' the check above.
        For i_cls = 0 To MeasPointMax
            If Not (point_cache_enable) Then
                Variable.SweepMeas(i_cls).point = 0.0
            End If
            Variable.SweepMeas(i_cls).para1 = 0.0
            Variable.SweepMeas(i_cls).para2 = 0.0
            Variable.SweepMeas(i_cls).para3 = 0.0
            Variable.SweepMeas(i_cls).para4 = 0.0
        Next i_cls
        Variable.sweepcount = 0
    End Sub

    Public Sub MakeSweepMeasList()
        Dim cnt As Integer = 0
        ' A repeat_count below 1 returns before Clear, so an existing SweepMeasList is left
        ' untouched.
        If repeat_count < 1 Then Exit Sub
        Variable.SweepMeasList.Clear()

        ' Example: repeat_count = 3 adds three entries, each built by CopyList from SweepMeas as
        ' it is at this call.
        For cnt = 0 To (repeat_count - 1)
            Variable.SweepMeasList.Add(CopyList(SweepMeas))
        Next

    End Sub

    ''' <summary>
    ''' Walks each list to its own Count rather than to MeasPointMax, so lists of any length are
    ''' handled; points are left unchanged.
    ''' </summary>
    Public Sub InitSweepMeasValueOnly()
        Dim i As Integer
        For Each m As List(Of STRUCTURE_SWEEPMEAS) In SweepMeasList
            For i = 0 To (m.Count - 1)
                m(i).para1 = 0.0
                m(i).para2 = 0.0
                m(i).para3 = 0.0
                m(i).para4 = 0.0
            Next i
        Next
        Variable.sweepcount = 0
    End Sub

    Public Function InitFunc() As Boolean
        Dim ret As Boolean = False
        Dim answer As DialogResult
        ' Only the two modes are handled; any other mode_anal leaves the combo box alone and
        ' returns False.
        Select Case mode_anal
            Case _MODE_ANALYZE.PARAMETER
                Me.Cbx_Analyzer_Func.Items.Clear()
                ' All five function labels 0..4 are listed, so func must lie in 0..4.
                For i = 0 To 4
                    Me.Cbx_Analyzer_Func.Items.Add(funclabelStr(i))
                Next i
                Me.Cbx_Analyzer_Func.SelectedIndex = func
                ret = True
            ' Cole-Cole mode accepts only RXVT or RXT. For any other function the user is asked to
            ' switch: OK sets RXVT, while Cancel shows an error, switches back to parameter mode
            ' through the menu handler and returns False without touching the combo box.
            Case _MODE_ANALYZE.COLE2PLOT
                If (func = _FUNCTION.RXVT Or func = _FUNCTION.RXT) = False Then

                    answer = MessageBox.Show(My.Resources.FuncForceChange, "Information", _
                                                    System.Windows.Forms.MessageBoxButtons.OKCancel, _
                                                    System.Windows.Forms.MessageBoxIcon.Information)
                    ' With OK/Cancel buttons, closing the dialog from its title bar also returns
                    ' Cancel and takes this path.
                    If answer = Windows.Forms.DialogResult.Cancel Then
                        MsgBox(My.Resources.ErrAnalModeChange)
                        Call ParameterToolStripMenuItem_Click(Nothing, Nothing)
                        Return False
                    Else
                        Call SetFunction(_FUNCTION.RXVT)
                    End If

                End If
                Me.Cbx_Analyzer_Func.Items.Clear()
                ' Only labels 0 and 1 are added, so the SelectedIndex assignment below succeeds
                ' only while func is 0 or 1; a larger index throws.
                For i = 0 To 4
                    If (i = 0 Or i = 1) Then
                        Me.Cbx_Analyzer_Func.Items.Add(funclabelStr(i))
                    End If
                Next i
                Me.Cbx_Analyzer_Func.SelectedIndex = func
                ret = True
        End Select

        Return ret
    End Function

    ''' <summary>
    ''' Always returns True. The box ends with the system Control back colour and red text showing
    ''' modeAnalStr for the current mode_anal.
    ''' </summary>
    Public Function InitMode() As Boolean
        Dim ret As Boolean = False
        Me.Tbx_Analyzer_Mode.BackColor = System.Drawing.Color.White
        Me.Tbx_Analyzer_Mode.BackColor = System.Drawing.SystemColors.Control
        Me.Tbx_Analyzer_Mode.ForeColor = System.Drawing.Color.Red
        Me.Tbx_Analyzer_Mode.Text = modeAnalStr(mode_anal)
        ret = True
        Return ret
    End Function

    ''' <summary>
    ''' Empties and disables the data-number box; always returns True.
    ''' </summary>
    Public Function InitRepeatCombo() As Boolean
        Dim ret As Boolean = False
        Me.Cbx_Analyzer_DataNum.Items.Clear()
        Me.Cbx_Analyzer_DataNum.Enabled = False
        ret = True
        Return ret
    End Function

    ''' <summary>
    ''' NaN is the "no average yet" marker, which SetAvgV turns into an empty box.
    ''' </summary>
    Public Sub InitAvgV()
        Me.Tbx_ANALYZER_AVE_V.BackColor = System.Drawing.Color.White
        Me.Tbx_ANALYZER_AVE_V.BackColor = System.Drawing.SystemColors.Control
        Me.Tbx_ANALYZER_AVE_V.ForeColor = System.Drawing.Color.Blue
        avg_V = Double.NaN
        Call SetAvgV(avg_V)
    End Sub

    Public Sub InitAvgT()
        Me.Tbx_ANALYZER_AVE_T.BackColor = System.Drawing.Color.White
        Me.Tbx_ANALYZER_AVE_T.BackColor = System.Drawing.SystemColors.Control
        Me.Tbx_ANALYZER_AVE_T.ForeColor = System.Drawing.Color.Blue
        avg_T = Double.NaN
        Call SetAvgT(avg_T)
    End Sub

    ''' <summary>
    ''' Shows the average voltage; NaN means no value and clears the box.
    ''' </summary>
    Public Sub SetAvgV(ByVal value As Double)
        ' Invariant culture keeps "." as the decimal separator on any locale; the number pattern
        ' comes from format_All for the V parameter.
        Me.Tbx_ANALYZER_AVE_V.Text = If(Double.IsNaN(value), "", value.ToString(format_All(PARAMETER.V), CultureInfo.InvariantCulture))
    End Sub

    ''' <summary>
    ''' Shows the average temperature; NaN means no value and clears the box.
    ''' </summary>
    Public Sub SetAvgT(ByVal value As Double)
        ' Works like SetAvgV but uses the T parameter's pattern from format_All.
        Me.Tbx_ANALYZER_AVE_T.Text = If(Double.IsNaN(value), "", value.ToString(format_All(PARAMETER.T), CultureInfo.InvariantCulture))
    End Sub


    Public Sub InitFreq()
        Me.Tbx_ANALYZER_FREQ.BackColor = System.Drawing.Color.White
        Me.Tbx_ANALYZER_FREQ.BackColor = System.Drawing.SystemColors.Control
        Me.Tbx_ANALYZER_FREQ.ForeColor = System.Drawing.Color.Blue
        ' Fixed two decimals in invariant culture: freq = 1000 shows "1000.00" and 0.5 shows
        ' "0.50".
        Me.Tbx_ANALYZER_FREQ.Text = freq.ToString("F2", CultureInfo.InvariantCulture)
    End Sub

    ''' <summary>
    ''' For n = 0..3, disp_para(n) becomes True exactly when para(n) is not OFF. The graph setup
    ''' later requires both flags before showing a series, so other code can hide a series by
    ''' clearing disp_para alone.
    ''' </summary>
    Private Sub InitDispPara()

        If (para(0) <> PARAMETER.OFF) Then
            disp_para(0) = True
        Else
            disp_para(0) = False
        End If

        If (para(1) <> PARAMETER.OFF) Then
            disp_para(1) = True
        Else
            disp_para(1) = False
        End If

        If (para(2) <> PARAMETER.OFF) Then
            disp_para(2) = True
        Else
            disp_para(2) = False
        End If

        If (para(3) <> PARAMETER.OFF) Then
            disp_para(3) = True
        Else
            disp_para(3) = False
        End If

    End Sub

    ''' <summary>
    ''' Resets zoom and clears the cursor position (NaN) in the visible area. It then sets titles,
    ''' formats and series from mode_anal, para and disp_para, with True for the grid and tick
    ''' arguments and fixed colours.
    ''' </summary>
    Public Sub InitGraph()
        Select Case mode_anal
            Case _MODE_ANALYZE.PARAMETER
                Chart1.ChartAreas(AREA_PARAMETER).Visible = True
                Chart1.ChartAreas(AREA_COLE2PLOT).Visible = False

                Chart1.ChartAreas(AREA_PARAMETER).AxisX.ScaleView.ZoomReset()
                Chart1.ChartAreas(AREA_PARAMETER).CursorX.Position = Double.NaN

                ' INTERVAL sweeps label the X axis "POINTS" with integer format "D"; other sweep
                ' modes use "FREQUENCY(Hz)" with two decimals "F2". Y takes para(0) and Y2 takes
                ' para(1).
                SetAxisSetting(Chart1, AREA_PARAMETER, AXIS_TYPE._X, If(Sweep.sweep_set_mode = _SWEEPNOMMODE.INTERVAL, "POINTS", "FREQUENCY(Hz)"), Double.NaN, Double.NaN, False, True, True, True, If(Sweep.sweep_set_mode = _SWEEPNOMMODE.INTERVAL, "D", "F2"))
                SetAxisSetting(Chart1, AREA_PARAMETER, AXIS_TYPE._Y, paralabel_All(para(0)) & GetParaUnitStr2(para(0)), Double.NaN, Double.NaN, False, True, True, False, "#.00E0")
                SetAxisSetting(Chart1, AREA_PARAMETER, AXIS_TYPE._Y2, paralabel_All(para(1)) & GetParaUnitStr2(para(1)), Double.NaN, Double.NaN, False, True, True, False, "#.00E0")

                SetSerSetting(Chart1, SER_COLE2PLOT, False, "Cole-Cole Plot", Chart1.Series(SER_COLE2PLOT).Color)

                ' Only the first two parameter series can become visible; series 3 and 4 get
                ' labels and colours but always stay hidden.
                SetSerSetting(Chart1, SER_PARA1, disp_para(0) And para(0) <> PARAMETER.OFF, paralabel_All(para(0)) & GetParaUnitStr2(para(0)), Color.LimeGreen)
                SetSerSetting(Chart1, SER_PARA2, disp_para(1) And para(1) <> PARAMETER.OFF, paralabel_All(para(1)) & GetParaUnitStr2(para(1)), Color.Orange)
                SetSerSetting(Chart1, SER_PARA3, False, paralabel_All(para(2)) & GetParaUnitStr2(para(2)), Color.LightBlue)
                SetSerSetting(Chart1, SER_PARA4, False, paralabel_All(para(3)) & GetParaUnitStr2(para(3)), Color.Pink)
            Case _MODE_ANALYZE.COLE2PLOT
                Chart1.ChartAreas(AREA_PARAMETER).Visible = False
                Chart1.ChartAreas(AREA_COLE2PLOT).Visible = True
                Chart1.ChartAreas(AREA_COLE2PLOT).AxisX.ScaleView.ZoomReset()
                Chart1.ChartAreas(AREA_COLE2PLOT).AxisY.ScaleView.ZoomReset()
                Chart1.ChartAreas(AREA_COLE2PLOT).CursorX.Position = Double.NaN
                Chart1.ChartAreas(AREA_COLE2PLOT).CursorY.Position = Double.NaN
                SetAxisSetting(Chart1, AREA_COLE2PLOT, AXIS_TYPE._X, paralabel_All(para(0)) & GetParaUnitStr2(para(0)), Double.NaN, Double.NaN, False, True, True, True, "#.00E0")
                ' The Y title is para(1)'s label prefixed with "-", and Y2 is labelled with
                ' frequency. All parameter series are hidden, and only the Cole-Cole series may
                ' show, governed by para(1).
                SetAxisSetting(Chart1, AREA_COLE2PLOT, AXIS_TYPE._Y, "-" & paralabel_All(para(1)) & GetParaUnitStr2(para(1)), Double.NaN, Double.NaN, False, True, True, True, "#.00E0")
                SetAxisSetting(Chart1, AREA_COLE2PLOT, AXIS_TYPE._Y2, paralabel_All(e_Parameter.frequency) & GetParaUnitStr2(e_Parameter.frequency), Double.NaN, Double.NaN, False, True, True, False, "#.00E0")
                SetSerSetting(Chart1, SER_COLE2PLOT, disp_para(1) And para(1) <> PARAMETER.OFF, "Cole-Cole Plot", Color.LimeGreen)
                SetSerSetting(Chart1, SER_PARA1, False, paralabel_All(e_Parameter.frequency) & GetParaUnitStr2(e_Parameter.frequency), Chart1.Series(SER_PARA1).Color)
                SetSerSetting(Chart1, SER_PARA2, False, paralabel_All(e_Parameter.frequency) & GetParaUnitStr2(e_Parameter.frequency), Chart1.Series(SER_PARA2).Color)
                SetSerSetting(Chart1, SER_PARA3, False, paralabel_All(e_Parameter.frequency) & GetParaUnitStr2(e_Parameter.frequency), Chart1.Series(SER_PARA3).Color)
                SetSerSetting(Chart1, SER_PARA4, False, paralabel_All(e_Parameter.frequency) & GetParaUnitStr2(e_Parameter.frequency), Chart1.Series(SER_PARA4).Color)
        End Select
    End Sub

    ''' <summary>
    ''' Uses the same layout as InitGraph, but each axis keeps its current MajorGrid and
    ''' MajorTickMark flags and each series keeps its current colour, so those user choices survive
    ''' relabelling after a parameter change.
    ''' </summary>
    Public Sub UpdateGraphset()
        Select Case mode_anal
            Case _MODE_ANALYZE.PARAMETER
                Chart1.ChartAreas(AREA_PARAMETER).Visible = True
                Chart1.ChartAreas(AREA_COLE2PLOT).Visible = False
                Chart1.ChartAreas(AREA_PARAMETER).AxisX.ScaleView.ZoomReset()
                Chart1.ChartAreas(AREA_PARAMETER).CursorX.Position = Double.NaN
                ' The grid and tick arguments are read back from this axis itself, where InitGraph
                ' passes True.
                SetAxisSetting(Chart1, AREA_PARAMETER, AXIS_TYPE._X, If(Sweep.sweep_set_mode = _SWEEPNOMMODE.INTERVAL, "POINTS", "FREQUENCY(Hz)"), Double.NaN, Double.NaN, False, Chart1.ChartAreas(AREA_PARAMETER).AxisX.MajorGrid.Enabled, Chart1.ChartAreas(AREA_PARAMETER).AxisX.MajorTickMark.Enabled, True, If(Sweep.sweep_set_mode = _SWEEPNOMMODE.INTERVAL, "D", "F2"))
                SetAxisSetting(Chart1, AREA_PARAMETER, AXIS_TYPE._Y, paralabel_All(para(0)) & GetParaUnitStr2(para(0)), Double.NaN, Double.NaN, False, Chart1.ChartAreas(AREA_PARAMETER).AxisY.MajorGrid.Enabled, Chart1.ChartAreas(AREA_PARAMETER).AxisY.MajorTickMark.Enabled, False, "#.00E0")
                SetAxisSetting(Chart1, AREA_PARAMETER, AXIS_TYPE._Y2, paralabel_All(para(1)) & GetParaUnitStr2(para(1)), Double.NaN, Double.NaN, False, Chart1.ChartAreas(AREA_PARAMETER).AxisY2.MajorGrid.Enabled, Chart1.ChartAreas(AREA_PARAMETER).AxisY2.MajorTickMark.Enabled, False, "#.00E0")

                SetSerSetting(Chart1, SER_COLE2PLOT, False, "Cole-Cole Plot", Chart1.Series(SER_COLE2PLOT).Color)

                SetSerSetting(Chart1, SER_PARA1, disp_para(0) And para(0) <> PARAMETER.OFF, paralabel_All(para(0)) & GetParaUnitStr2(para(0)), Chart1.Series(SER_PARA1).Color)
                SetSerSetting(Chart1, SER_PARA2, disp_para(1) And para(1) <> PARAMETER.OFF, paralabel_All(para(1)) & GetParaUnitStr2(para(1)), Chart1.Series(SER_PARA2).Color)
                SetSerSetting(Chart1, SER_PARA3, False, paralabel_All(para(2)) & GetParaUnitStr2(para(2)), Chart1.Series(SER_PARA3).Color)
                SetSerSetting(Chart1, SER_PARA4, False, paralabel_All(para(3)) & GetParaUnitStr2(para(3)), Chart1.Series(SER_PARA4).Color)
            Case _MODE_ANALYZE.COLE2PLOT
                Chart1.ChartAreas(AREA_PARAMETER).Visible = False
                Chart1.ChartAreas(AREA_COLE2PLOT).Visible = True
                Chart1.ChartAreas(AREA_COLE2PLOT).AxisX.ScaleView.ZoomReset()
                Chart1.ChartAreas(AREA_COLE2PLOT).AxisY.ScaleView.ZoomReset()
                Chart1.ChartAreas(AREA_COLE2PLOT).CursorX.Position = Double.NaN
                Chart1.ChartAreas(AREA_COLE2PLOT).CursorY.Position = Double.NaN
                SetAxisSetting(Chart1, AREA_COLE2PLOT, AXIS_TYPE._X, paralabel_All(para(0)) & GetParaUnitStr2(para(0)), Double.NaN, Double.NaN, False, Chart1.ChartAreas(AREA_COLE2PLOT).AxisX.MajorGrid.Enabled, Chart1.ChartAreas(AREA_COLE2PLOT).AxisX.MajorTickMark.Enabled, True, "#.00E0")
                SetAxisSetting(Chart1, AREA_COLE2PLOT, AXIS_TYPE._Y, "-" & paralabel_All(para(1)) & GetParaUnitStr2(para(1)), Double.NaN, Double.NaN, False, Chart1.ChartAreas(AREA_COLE2PLOT).AxisY.MajorGrid.Enabled, Chart1.ChartAreas(AREA_COLE2PLOT).AxisY.MajorTickMark.Enabled, True, "#.00E0")
                SetAxisSetting(Chart1, AREA_COLE2PLOT, AXIS_TYPE._Y2, paralabel_All(e_Parameter.frequency) & GetParaUnitStr2(e_Parameter.frequency), Double.NaN, Double.NaN, False, Chart1.ChartAreas(AREA_COLE2PLOT).AxisY2.MajorGrid.Enabled, Chart1.ChartAreas(AREA_COLE2PLOT).AxisY2.MajorTickMark.Enabled, False, "#.00E0")
                SetSerSetting(Chart1, SER_COLE2PLOT, disp_para(1) And para(1) <> PARAMETER.OFF, "Cole-Cole Plot", Chart1.Series(SER_COLE2PLOT).Color)
                SetSerSetting(Chart1, SER_PARA1, False, paralabel_All(e_Parameter.frequency) & GetParaUnitStr2(e_Parameter.frequency), Chart1.Series(SER_PARA1).Color)
                SetSerSetting(Chart1, SER_PARA2, False, paralabel_All(e_Parameter.frequency) & GetParaUnitStr2(e_Parameter.frequency), Chart1.Series(SER_PARA2).Color)
                SetSerSetting(Chart1, SER_PARA3, False, paralabel_All(e_Parameter.frequency) & GetParaUnitStr2(e_Parameter.frequency), Chart1.Series(SER_PARA3).Color)
                SetSerSetting(Chart1, SER_PARA4, False, paralabel_All(e_Parameter.frequency) & GetParaUnitStr2(e_Parameter.frequency), Chart1.Series(SER_PARA4).Color)
        End Select
    End Sub

    ''' <summary>
    ''' Unlike InitGraph, it keeps the zoom and the present axis titles and legend texts. It puts
    ''' the grid and tick arguments back to True and the parameter-mode series back to their fixed
    ''' colours, and recomputes visibility from disp_para and para.
    ''' </summary>
    Public Sub ResetGraphset()
        Select Case mode_anal
            Case _MODE_ANALYZE.PARAMETER
                Chart1.ChartAreas(AREA_PARAMETER).Visible = True
                Chart1.ChartAreas(AREA_COLE2PLOT).Visible = False
                Chart1.ChartAreas(AREA_PARAMETER).CursorX.Position = Double.NaN

                SetAxisSetting(Chart1, AREA_PARAMETER, AXIS_TYPE._X, Chart1.ChartAreas(AREA_PARAMETER).AxisX.Title, Double.NaN, Double.NaN, False, True, True, True, If(Sweep.sweep_set_mode = _SWEEPNOMMODE.INTERVAL, "D", "F2"))
                SetAxisSetting(Chart1, AREA_PARAMETER, AXIS_TYPE._Y, Chart1.ChartAreas(AREA_PARAMETER).AxisY.Title, Double.NaN, Double.NaN, False, True, True, False, "#.00E0")
                SetAxisSetting(Chart1, AREA_PARAMETER, AXIS_TYPE._Y2, Chart1.ChartAreas(AREA_PARAMETER).AxisY2.Title, Double.NaN, Double.NaN, False, True, True, False, "#.00E0")

                SetSerSetting(Chart1, SER_COLE2PLOT, False, Chart1.Series(SER_COLE2PLOT).LegendText, Chart1.Series(SER_COLE2PLOT).Color)

                SetSerSetting(Chart1, SER_PARA1, disp_para(0) And para(0) <> PARAMETER.OFF, Chart1.Series(SER_PARA1).LegendText, Color.LimeGreen)
                SetSerSetting(Chart1, SER_PARA2, disp_para(1) And para(1) <> PARAMETER.OFF, Chart1.Series(SER_PARA2).LegendText, Color.Orange)
                SetSerSetting(Chart1, SER_PARA3, False, Chart1.Series(SER_PARA3).LegendText, Color.LightBlue)
                SetSerSetting(Chart1, SER_PARA4, False, Chart1.Series(SER_PARA4).LegendText, Color.Pink)
            Case _MODE_ANALYZE.COLE2PLOT
                Chart1.ChartAreas(AREA_PARAMETER).Visible = False
                Chart1.ChartAreas(AREA_COLE2PLOT).Visible = True
                Chart1.ChartAreas(AREA_COLE2PLOT).CursorX.Position = Double.NaN
                Chart1.ChartAreas(AREA_COLE2PLOT).CursorY.Position = Double.NaN
                SetAxisSetting(Chart1, AREA_COLE2PLOT, AXIS_TYPE._X, Chart1.ChartAreas(AREA_COLE2PLOT).AxisX.Title, Double.NaN, Double.NaN, False, True, True, True, "#.00E0")
                SetAxisSetting(Chart1, AREA_COLE2PLOT, AXIS_TYPE._Y, Chart1.ChartAreas(AREA_COLE2PLOT).AxisY.Title, Double.NaN, Double.NaN, False, True, True, True, "#.00E0")
                SetAxisSetting(Chart1, AREA_COLE2PLOT, AXIS_TYPE._Y2, Chart1.ChartAreas(AREA_COLE2PLOT).AxisY2.Title, Double.NaN, Double.NaN, False, True, True, False, "#.00E0")
                ' Only the Cole-Cole series gets its fixed LimeGreen back; the hidden parameter
                ' series keep whatever colour they have.
                SetSerSetting(Chart1, SER_COLE2PLOT, disp_para(1) And para(1) <> PARAMETER.OFF, Chart1.Series(SER_COLE2PLOT).LegendText, Color.LimeGreen)
                SetSerSetting(Chart1, SER_PARA1, False, Chart1.Series(SER_PARA1).LegendText, Chart1.Series(SER_PARA1).Color)
                SetSerSetting(Chart1, SER_PARA2, False, Chart1.Series(SER_PARA2).LegendText, Chart1.Series(SER_PARA2).Color)
                SetSerSetting(Chart1, SER_PARA3, False, Chart1.Series(SER_PARA3).LegendText, Chart1.Series(SER_PARA3).Color)
                SetSerSetting(Chart1, SER_PARA4, False, Chart1.Series(SER_PARA4).LegendText, Chart1.Series(SER_PARA4).Color)
        End Select
    End Sub

#End Region

End Class
