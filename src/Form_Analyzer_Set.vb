''' <summary>
''' A modal settings dialog for sweep measurements. On load it shapes its tab pages and controls to
''' the shared analysis mode, function and range mode held in Variable, fills every combo box, and
''' then copies the stored settings from Variable into the controls. The sweep point list is a
''' multi-line text box: it can be generated from the active tab's two values and point count, or
''' typed by hand, and Setpoint parses, reformats and, when asked, commits it. OK validates the
''' active tab and the list before writing parameters, speeds, draw, delay, frequency, sweep points
''' and ranges back through Variable_lib and refreshing Form_Analyzer. Every failed check sets
''' DialogResult to None so the dialog stays open, while Cancel closes it without writing anything.
''' </summary>
Public Class Form_Analyzer_Set
    ''' <summary>
    ''' Holds the tab pages created by the designer. InitTab removes pages from the control, so this
    ''' list is the only place they can be re-added from, and its index order (0 to 3) is the order
    ''' InitTab adds them in.
    ''' </summary>
    Private SweepTabPageList As New List(Of TabPage)
    ''' <summary>
    ''' Created in the constructor, before Load runs, because the Load handler calls UpdateFormName
    ''' on it.
    ''' </summary>
    Private FormNameAddIFPort As FormIFNameAdder

    ''' <summary>
    ''' Sets the icon and title, then InitForm and InitData in that order: InitData selects indices
    ''' in combo boxes that only InitForm has filled.
    ''' </summary>
    Private Sub Form_Analyzer_Set_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.BatteryImpedanceMeter

        ' Depends on the constructor having created FormNameAddIFPort and called AddIFName.
        FormNameAddIFPort.UpdateFormName()

        InitForm()
        InitData()
    End Sub

    '起動時個別設定
    Private Sub InitForm()
        ' InitTab runs before InitSet because InitSet selects a tab page, and that page must
        ' already be in the control. InitSource runs last and fills the combo lists that InitData
        ' selects from.
        InitTab()
        InitSet()
        InitSource()
    End Sub

    'タブの初期化
    Private Sub InitTab()
        Dim i As Integer
        Dim ii As Integer

        ' Captures the pages only on the first call, while the control still holds every page from
        ' the designer. A later call would find a trimmed control, so the capture is skipped when
        ' the list is already filled.
        If SweepTabPageList.Count = 0 Then
            For i = 0 To Me.Tab_ANA_sweeppoint.TabPages.Count - 1
                Me.SweepTabPageList.Add(Me.Tab_ANA_sweeppoint.TabPages(i))
            Next
        End If

        ' Removing and adding pages moves the selection; the tab handler would then reload the
        ' point fields before InitSource has filled the source combo, so it waits until the end.
        RemoveHandler Tab_ANA_sweeppoint.SelectedIndexChanged, AddressOf Tab_ANA_sweeppoint_SelectedIndexChanged
        Try
            ' Removes pages from the last index down, so removing one page never shifts the index
            ' of a page still waiting to be removed.
            For ii = Me.Tab_ANA_sweeppoint.TabPages.Count - 1 To 0 Step -1
                Me.Tab_ANA_sweeppoint.TabPages.RemoveAt(ii)
            Next
        Catch
        End Try

        ' PARAMETER mode shows four sweep-point tabs and COLE2PLOT shows the first three, without
        ' the interval tab. Any other mode leaves the control with no pages.
        Select Case Variable.mode_anal
            Case _MODE_ANALYZE.PARAMETER
                Me.Tab_ANA_sweeppoint.TabPages.Add(Me.SweepTabPageList(0))
                Me.Tab_ANA_sweeppoint.TabPages.Add(Me.SweepTabPageList(1))
                Me.Tab_ANA_sweeppoint.TabPages.Add(Me.SweepTabPageList(2))
                Me.Tab_ANA_sweeppoint.TabPages.Add(Me.SweepTabPageList(3))
            Case _MODE_ANALYZE.COLE2PLOT
                Me.Tab_ANA_sweeppoint.TabPages.Add(Me.SweepTabPageList(0))
                Me.Tab_ANA_sweeppoint.TabPages.Add(Me.SweepTabPageList(1))
                Me.Tab_ANA_sweeppoint.TabPages.Add(Me.SweepTabPageList(2))
        End Select
        AddHandler Tab_ANA_sweeppoint.SelectedIndexChanged, AddressOf Tab_ANA_sweeppoint_SelectedIndexChanged
    End Sub

    Private Sub InitSet()
        Me.Cbx_ANA_Source.Enabled = True
        ' Starts on the start/stop tab. InitData later moves the selection to the stored
        ' Variable.Sweep.sweep_set_mode through InitSweepmode.
        Me.Tab_ANA_sweeppoint.SelectedIndex = _SWEEPNOMMODE.START_STOP

        ' Only parameter combos 1 and 2 are ever visible. They can be edited in PARAMETER mode and
        ' are locked in COLE2PLOT mode. Combos 3 and 4 are hidden and disabled in both modes, but
        ' InitParameter and SetParameter still read and write them.
        Select Case Variable.mode_anal
            Case _MODE_ANALYZE.PARAMETER
                Me.Cbx_ANA_Parameter1.Enabled = True
                Me.Cbx_ANA_Parameter2.Enabled = True
                Me.Lbl_ANA_Para3.Visible = False
                Me.Cbx_ANA_Parameter3.Visible = False
                Me.Cbx_ANA_Parameter3.Enabled = False
                Me.Lbl_ANA_Para4.Visible = False
                Me.Cbx_ANA_Parameter4.Visible = False
                Me.Cbx_ANA_Parameter4.Enabled = False
            Case _MODE_ANALYZE.COLE2PLOT
                Me.Cbx_ANA_Parameter1.Enabled = False
                Me.Cbx_ANA_Parameter2.Enabled = False
                Me.Lbl_ANA_Para3.Visible = False
                Me.Cbx_ANA_Parameter3.Visible = False
                Me.Cbx_ANA_Parameter3.Enabled = False
                Me.Lbl_ANA_Para4.Visible = False
                Me.Cbx_ANA_Parameter4.Visible = False
                Me.Cbx_ANA_Parameter4.Enabled = False
        End Select

        ' The visibility here follows the measured quantities. Impedance range and Z speed show
        ' for every function except VT. Voltage range and V speed show for RXVT, ZPVT and VT.
        ' Averaging stays hidden in all five cases. OK writes back speed and range only for the
        ' functions whose controls are shown here.
        Select Case Variable.func
            Case _FUNCTION.RXVT
                Me.Lbl_ANA_RANGE.Visible = True
                Me.Cbx_ANA_RANGE.Visible = True
                Me.Lbl_ANA_RANGE_V.Visible = True
                Me.Cbx_ANA_RANGE_V.Visible = True
                Me.Lbl_ANA_AVG.Visible = False
                Me.Nbx_ANA_AVG.Visible = False
                Me.Lbl_ANA_SPEED_V.Visible = True
                Me.Cbx_ANA_SPEED_V.Visible = True
                Me.Lbl_ANA_SPEED_Z.Visible = True
                Me.Cbx_ANA_SPEED_Z.Visible = True
            Case _FUNCTION.RXT
                Me.Lbl_ANA_RANGE.Visible = True
                Me.Cbx_ANA_RANGE.Visible = True
                Me.Lbl_ANA_RANGE_V.Visible = False
                Me.Cbx_ANA_RANGE_V.Visible = False
                Me.Lbl_ANA_AVG.Visible = False
                Me.Nbx_ANA_AVG.Visible = False
                Me.Lbl_ANA_SPEED_V.Visible = False
                Me.Cbx_ANA_SPEED_V.Visible = False
                Me.Lbl_ANA_SPEED_Z.Visible = True
                Me.Cbx_ANA_SPEED_Z.Visible = True
            Case _FUNCTION.ZPVT
                Me.Lbl_ANA_RANGE.Visible = True
                Me.Cbx_ANA_RANGE.Visible = True
                Me.Lbl_ANA_RANGE_V.Visible = True
                Me.Cbx_ANA_RANGE_V.Visible = True
                Me.Lbl_ANA_AVG.Visible = False
                Me.Nbx_ANA_AVG.Visible = False
                Me.Lbl_ANA_SPEED_V.Visible = True
                Me.Cbx_ANA_SPEED_V.Visible = True
                Me.Lbl_ANA_SPEED_Z.Visible = True
                Me.Cbx_ANA_SPEED_Z.Visible = True
            Case _FUNCTION.ZPT
                Me.Lbl_ANA_RANGE.Visible = True
                Me.Cbx_ANA_RANGE.Visible = True
                Me.Lbl_ANA_RANGE_V.Visible = False
                Me.Cbx_ANA_RANGE_V.Visible = False
                Me.Lbl_ANA_AVG.Visible = False
                Me.Nbx_ANA_AVG.Visible = False
                Me.Lbl_ANA_SPEED_V.Visible = False
                Me.Cbx_ANA_SPEED_V.Visible = False
                Me.Lbl_ANA_SPEED_Z.Visible = True
                Me.Cbx_ANA_SPEED_Z.Visible = True
            Case _FUNCTION.VT
                Me.Lbl_ANA_RANGE.Visible = False
                Me.Cbx_ANA_RANGE.Visible = False
                Me.Lbl_ANA_RANGE_V.Visible = True
                Me.Cbx_ANA_RANGE_V.Visible = True
                Me.Lbl_ANA_AVG.Visible = False
                Me.Nbx_ANA_AVG.Visible = False
                Me.Lbl_ANA_SPEED_V.Visible = True
                Me.Cbx_ANA_SPEED_V.Visible = True
                Me.Lbl_ANA_SPEED_Z.Visible = False
                Me.Cbx_ANA_SPEED_Z.Visible = False
        End Select

        ' Restores the two checkboxes from Variable. Btn_ANA_set_OK_Click writes them back only
        ' when OK succeeds.
        Me.Cbx_MEAS_set.Checked = Variable.SweepMeas_Cbx_MEAS_set
        Me.Cbx_OutputNo.Checked = Variable.SweepMeas_Cbx_OutputNo
    End Sub

    ''' <summary>
    ''' Fills each combo from the shared string tables. It clears each list first, so a repeated
    ''' call never duplicates items.
    ''' </summary>
    Private Sub InitSource()
        Me.Cbx_ANA_Parameter1.Items.Clear()
        Me.Cbx_ANA_Parameter1.Items.AddRange(Variable_lib.GetParaStr)

        Me.Cbx_ANA_Parameter2.Items.Clear()
        Me.Cbx_ANA_Parameter2.Items.AddRange(Variable_lib.GetParaStr)

        Me.Cbx_ANA_Parameter3.Items.Clear()
        Me.Cbx_ANA_Parameter3.Items.AddRange(Variable_lib.GetParaStr)

        Me.Cbx_ANA_Parameter4.Items.Clear()
        Me.Cbx_ANA_Parameter4.Items.AddRange(Variable_lib.GetParaStr)

        Me.Cbx_ANA_Source.Items.Clear()
        Me.Cbx_ANA_Source.Items.AddRange(Variable_lib.GetSourceAllStr)
        Me.Cbx_ANA_Draw.Items.Clear()
        Me.Cbx_ANA_Draw.Items.AddRange(Variable.sweepdrawStr)
        Me.Cbx_ANA_point1_scale.Items.Clear()
        Me.Cbx_ANA_point1_scale.Items.AddRange(Variable.log_linStr)
        Me.Cbx_ANA_SPEED_Z.Items.Clear()
        Me.Cbx_ANA_SPEED_Z.Items.AddRange(Variable.speedStr)
        Me.Cbx_ANA_SPEED_V.Items.Clear()
        Me.Cbx_ANA_SPEED_V.Items.AddRange(Variable.speedStr)
        Me.Cbx_ANA_DELAY.Items.Clear()
        Me.Cbx_ANA_DELAY.Items.AddRange(Variable.startdelayStr)

        ' Picks Japanese range labels for ja-JP. English labels are used for en-US and as the
        ' fallback for any other language setting.
        Dim ARStr() As String
        Select Case Variable.aplilang
            Case "ja-JP"
                ARStr = Variable.rangeStr_JP_BT4560
            Case "en-US"
                ARStr = Variable.rangeStr_US_BT4560
            Case Else
                ARStr = Variable.rangeStr_US_BT4560
        End Select

        Me.Cbx_ANA_RANGE.Items.Clear()
        Me.Cbx_ANA_RANGE_V.Items.Clear()

        ' The range mode picks which slice of ARStr fills the range combo. NORMAL and STD_LAN use
        ' items 0 to 2 with a fixed 5V entry, SP_10V uses items 3 to 4 with 10V, SP_20V uses items
        ' 3 to 5 with 20V, and the two 100V modes use items 4 to 5 or 4 to 6. Combo index 0
        ' therefore stands for a different ARStr entry in each mode.
        If (Variable.range_mode = _RANGE_MODE.NORMAL OrElse Variable.range_mode = _RANGE_MODE.STD_LAN) Then
            Me.Cbx_ANA_RANGE.Items.Add(ARStr(0))
            Me.Cbx_ANA_RANGE.Items.Add(ARStr(1))
            Me.Cbx_ANA_RANGE.Items.Add(ARStr(2))
            Me.Cbx_ANA_RANGE_V.Items.Add("5V")
        ElseIf (Variable.range_mode = _RANGE_MODE.SP_10V) Then
            Me.Cbx_ANA_RANGE.Items.Add(ARStr(3))
            Me.Cbx_ANA_RANGE.Items.Add(ARStr(4))
            Me.Cbx_ANA_RANGE_V.Items.Add("10V")
        ElseIf (Variable.range_mode = _RANGE_MODE.SP_20V) Then
            Me.Cbx_ANA_RANGE.Items.Add(ARStr(3))
            Me.Cbx_ANA_RANGE.Items.Add(ARStr(4))
            Me.Cbx_ANA_RANGE.Items.Add(ARStr(5))
            Me.Cbx_ANA_RANGE_V.Items.Add("20V")
        ElseIf (Variable.range_mode = _RANGE_MODE.SP_100V) Then
            Me.Cbx_ANA_RANGE.Items.Add(ARStr(4))
            Me.Cbx_ANA_RANGE.Items.Add(ARStr(5))
            ' Only the 100V modes offer a list of voltage ranges. InitRange and the OK handler let
            ' the user pick from this combo only in those two modes.
            Me.Cbx_ANA_RANGE_V.Items.AddRange(Variable.rangeVStr)
        ElseIf (Variable.range_mode = _RANGE_MODE.SP_100V_EXTR) Then
            Me.Cbx_ANA_RANGE.Items.Add(ARStr(4))
            Me.Cbx_ANA_RANGE.Items.Add(ARStr(5))
            Me.Cbx_ANA_RANGE.Items.Add(ARStr(6))
            Me.Cbx_ANA_RANGE_V.Items.AddRange(Variable.rangeVStr)
        End If
    End Sub

    ''' <summary>
    ''' Copies the stored settings into the controls. The order matters: InitMainSource must select
    ''' the source before InitSweepPointText reads that selection to choose the unit labels.
    ''' </summary>
    Private Sub InitData()
        '状態初期化設定
        InitFunc()
        InitParameter()
        ' The source must be selected before the sweep point fields are filled, because their unit
        ' labels are looked up by this selection.
        InitMainSource()
        InitDraw()
        InitStartDelay()
        ' Selecting the tab can fire Tab_ANA_sweeppoint_SelectedIndexChanged, which reloads the
        ' point fields. The explicit InitSweepPointText call that follows fills them regardless of
        ' whether the selection changed.
        InitSweepmode()
        InitSweepPointText()
        InitSweepPointListText()
        InitControlEnable()
        InitFreq()
        InitRange()
        InitSpeedZ()
        InitSpeedV()
        InitAvg()
        InitRepeat()
    End Sub

    Private Sub InitFunc()
        ' The function is only displayed here. This dialog never changes Variable.func.
        Me.Tbx_ANA_FUNC.Text = Variable.funclabelStr(Variable.func)
    End Sub

    ''' <summary>
    ''' Both modes map the four stored parameters to combo indices in the same way, through the
    ''' current function, so each combo reflects Variable.para even when it is hidden.
    ''' </summary>
    Private Sub InitParameter()
        Select Case Variable.mode_anal
            Case _MODE_ANALYZE.PARAMETER
                Me.Cbx_ANA_Parameter1.SelectedIndex = Variable_lib.ConvParaToComboIndex(Variable.func, Variable.para(0))
                Me.Cbx_ANA_Parameter2.SelectedIndex = Variable_lib.ConvParaToComboIndex(Variable.func, Variable.para(1))
                Me.Cbx_ANA_Parameter3.SelectedIndex = Variable_lib.ConvParaToComboIndex(Variable.func, Variable.para(2))
                Me.Cbx_ANA_Parameter4.SelectedIndex = Variable_lib.ConvParaToComboIndex(Variable.func, Variable.para(3))
            Case _MODE_ANALYZE.COLE2PLOT
                Me.Cbx_ANA_Parameter1.SelectedIndex = Variable_lib.ConvParaToComboIndex(Variable.func, Variable.para(0))
                Me.Cbx_ANA_Parameter2.SelectedIndex = Variable_lib.ConvParaToComboIndex(Variable.func, Variable.para(1))
                Me.Cbx_ANA_Parameter3.SelectedIndex = Variable_lib.ConvParaToComboIndex(Variable.func, Variable.para(2))
                Me.Cbx_ANA_Parameter4.SelectedIndex = Variable_lib.ConvParaToComboIndex(Variable.func, Variable.para(3))
        End Select
    End Sub

    Private Sub InitMainSource()
        Me.Cbx_ANA_Source.SelectedIndex = Variable.Sweep.main_source
    End Sub

    Private Sub InitDraw()
        Me.Cbx_ANA_Draw.SelectedIndex = Variable.Sweep.draw
    End Sub

    ''' <summary>
    ''' The delay is matched by its text rather than by its position, so the stored time is turned
    ''' into a string before being looked up in the delay combo.
    ''' </summary>
    Private Sub InitStartDelay()
        Me.Cbx_ANA_DELAY.SelectedIndex = Variable_lib.ConvDelayTimeToComboIndex(Variable.Sweep.start_delaytime.ToString())
    End Sub

    Private Sub InitSweepmode()
        Me.Tab_ANA_sweeppoint.SelectedIndex = Variable.Sweep.sweep_set_mode
    End Sub

    Private Sub InitSweepPointText()
        ' Fills all four tabs from Variable.Sweep, not only the active one. The values use
        ' invariant-culture F2 text, so 1000 shows as 1000.00 whatever the regional settings are.
        Me.Tbx_ANA_point1_start.Text = Variable.Sweep.sweep1_start.ToString("F2", System.Globalization.CultureInfo.InvariantCulture) 'Scale:Log/Lin
        Me.Tbx_ANA_point1_stop.Text = Variable.Sweep.sweep1_stop.ToString("F2", System.Globalization.CultureInfo.InvariantCulture)
        ' The unit labels of every tab are indexed by the selected source, so they change together
        ' when the source changes.
        Me.Lbl_ANA_point1_start_unit.Text = Variable.sweepmainunitStr(Me.Cbx_ANA_Source.SelectedIndex)
        Me.Lbl_ANA_point1_stop_unit.Text = Variable.sweepmainunitStr(Me.Cbx_ANA_Source.SelectedIndex)
        ' All four tabs show the same point count, because Variable.Sweep holds a single
        ' sweep_num.
        Me.Nbx_ANA_point1_num.Value = Variable.Sweep.sweep_num
        Me.Cbx_ANA_point1_scale.SelectedIndex = Variable.Sweep.sweep1_scale

        Me.Tbx_ANA_point2_center.Text = Variable.Sweep.sweep2_center.ToString("F2", System.Globalization.CultureInfo.InvariantCulture)  'Center:Span
        Me.Tbx_ANA_point2_span.Text = Variable.Sweep.sweep2_span.ToString("F2", System.Globalization.CultureInfo.InvariantCulture)
        Me.Lbl_ANA_point2_center_unit.Text = Variable.sweepmainunitStr(Me.Cbx_ANA_Source.SelectedIndex)
        Me.Lbl_ANA_point2_span_unit.Text = Variable.sweepmainunitStr(Me.Cbx_ANA_Source.SelectedIndex)
        Me.Nbx_ANA_point2_num.Value = Variable.Sweep.sweep_num

        Me.Tbx_ANA_point3_start.Text = Variable.Sweep.sweep3_start.ToString("F2", System.Globalization.CultureInfo.InvariantCulture) 'Start:Step
        Me.Tbx_ANA_point3_step.Text = Variable.Sweep.sweep3_step.ToString("F2", System.Globalization.CultureInfo.InvariantCulture)
        Me.Lbl_ANA_point3_start_unit.Text = Variable.sweepmainunitStr(Me.Cbx_ANA_Source.SelectedIndex)
        Me.Lbl_ANA_point3_step_unit.Text = Variable.sweepmainunitStr(Me.Cbx_ANA_Source.SelectedIndex)
        Me.Nbx_ANA_point3_num.Value = Variable.Sweep.sweep_num

        Me.Tbx_ANA_point4_point.Text = Variable.Sweep.sweep4_point.ToString("F2", System.Globalization.CultureInfo.InvariantCulture) 'Point,Interval
        Me.Lbl_ANA_point4_point_unit.Text = Variable.sweepmainunitStr(Me.Cbx_ANA_Source.SelectedIndex)
        ' The interval is stored together with its time unit. The displayed number is converted
        ' for that unit, and the unit combo is set to match it on the next line.
        Me.Tbx_ANA_point4_interval.Value = Variable_lib.GetIntervalDispValueByUnit( _
            Variable.Sweep.sweep4_interval, _
            Variable.Sweep.sweep4_timeunit)
        Me.Cbx_ANA_point4_interval_unit.SelectedIndex = Variable.Sweep.sweep4_timeunit
        Me.Nbx_ANA_point4_num.Value = Variable.Sweep.sweep_num

    End Sub

    ''' <summary>
    ''' Rebuilds the list box text from the stored measurement points, one F2 value per line.
    ''' </summary>
    Private Sub InitSweepPointListText()
        Dim SWPlist As New List(Of Double)
        Dim listStr() As String
        Dim listStr_lbl As String
        Dim num As Integer
        ' A point of 0 ends the scan, so stored points are read only up to the first zero entry.
        For i As Integer = 0 To Variable.SweepMeas.Count - 1
            If Variable.SweepMeas(i).point = 0 Then
                Exit For
            End If
            SWPlist.Add(Variable.SweepMeas(i).point)
        Next
        ' Passes the collected points through ConstructSweepPoint under the stored sweep mode
        ' before they are formatted.
        Variable_lib.ConstructSweepPoint(Variable.Sweep.sweep_set_mode, SWPlist, num)
        listStr = Functions.ListConvertDoubleToString(SWPlist, "F2").ToArray()
        listStr_lbl = ""
        For i As Integer = 0 To listStr.Count - 1
            If i > 0 Then
                listStr_lbl = listStr_lbl & vbCrLf
            End If
            listStr_lbl = listStr_lbl & listStr(i)
        Next
        Me.Tbx_MEAS_sweeppoint_list.Text = listStr_lbl
    End Sub

    ''' <summary>
    ''' The frequency text is invariant-culture F2 with a fixed Hz unit. InitControlEnable keeps
    ''' this box disabled, and OK reads it back unchanged into SetFreq.
    ''' </summary>
    Private Sub InitFreq()
        Me.Tbx_ANA_FREQ.Text = Variable.freq.ToString("F2", System.Globalization.CultureInfo.InvariantCulture)
        Me.Lbl_ANA_FREQ_unit.Text = "Hz"
    End Sub

    Private Sub InitRange()
        ' The stored range is mapped to an index in the shortened list that InitSource built for
        ' the current range mode.
        Me.Cbx_ANA_RANGE.SelectedIndex = Variable_lib.ConvertRangeToCmbIndex(Variable.range)
        Me.Cbx_ANA_RANGE.Enabled = True
        If Variable.range_mode = _RANGE_MODE.SP_100V Or Variable.range_mode = _RANGE_MODE.SP_100V_EXTR Then
            Me.Cbx_ANA_RANGE_V.SelectedIndex = Variable.vrange
            Me.Cbx_ANA_RANGE_V.Enabled = True
        Else
            ' Outside the 100V modes the voltage combo holds a single fixed entry, which is
            ' selected and locked.
            Me.Cbx_ANA_RANGE_V.SelectedIndex = 0
            Me.Cbx_ANA_RANGE_V.Enabled = False
        End If
    End Sub

    Private Sub InitSpeedZ()
        Me.Cbx_ANA_SPEED_Z.SelectedIndex = Variable.speed_z
    End Sub

    Private Sub InitSpeedV()
        Me.Cbx_ANA_SPEED_V.SelectedIndex = Variable.speed_v
    End Sub

    Private Sub InitAvg()
        Me.Nbx_ANA_AVG.Value = Variable.ave_num
    End Sub

    Private Sub InitRepeat()
        ' The repeat interval is shown converted for its stored unit, the same way the sweep
        ' interval is.
        Me.Nbx_ANA_Repeat.Value = Variable.repeat_count
        Me.Tbx_ANA_INTVL.Value = Variable_lib.GetIntervalDispValueByUnit(Variable.repeat_interval, Variable.repeat_unit)
        Me.Cbx_ANA_Repeat_Unit.SelectedIndex = Variable.repeat_unit
    End Sub

    ''' <summary>
    ''' Called again by both selection handlers, so the frequency box is disabled again every time
    ''' the point fields are reloaded.
    ''' </summary>
    Private Sub InitControlEnable()
        '値入力欄
        Me.Tbx_ANA_FREQ.Enabled = False
    End Sub

    ''' <summary>
    ''' Maps each combo selection back to a parameter value through the current function and stores
    ''' it in Variable.para. It always returns True.
    ''' </summary>
    Private Function SetParameter() As Boolean
        Variable.para(0) = Variable_lib.ConvComboIndexToPara(Variable.func, Me.Cbx_ANA_Parameter1.SelectedIndex)
        Variable.para(1) = Variable_lib.ConvComboIndexToPara(Variable.func, Me.Cbx_ANA_Parameter2.SelectedIndex)
        Variable.para(2) = Variable_lib.ConvComboIndexToPara(Variable.func, Me.Cbx_ANA_Parameter3.SelectedIndex)
        Variable.para(3) = Variable_lib.ConvComboIndexToPara(Variable.func, Me.Cbx_ANA_Parameter4.SelectedIndex)
        Return True
    End Function

    ''' <summary>
    ''' Validates only the two values of the active tab. A parse failure shows one message naming
    ''' each bad field and returns False. Otherwise CheckSweepPoint decides the result. A tab index
    ''' outside the four modes passes with True.
    ''' </summary>
    Private Function CheckSweepSettingsInput() As Boolean
        Dim iSweepTab As Integer = 0
        Dim dVal01 As Double = 0
        Dim dVal02 As Double = 0
        Dim dVal03 As Double = 0
        Dim dVal04 As Double = 0
        Dim dVal05 As Double = 0
        Dim dVal06 As Double = 0
        Dim dVal07 As Double = 0
        Dim dVal08 As Double = 0
        Dim bFlg As Boolean
        Dim bFlg1, bFlg2 As Boolean
        Dim ParamName01 As String = ""
        Dim ParamName02 As String = ""

        bFlg = True

        ' The tab index is used directly as the sweep mode, so the tab order must match the
        ' _SWEEPNOMMODE values.
        iSweepTab = Me.Tab_ANA_sweeppoint.SelectedIndex

        Select Case iSweepTab
            Case _SWEEPNOMMODE.START_STOP
                dVal01 = Functions.StringToDouble(Me.Tbx_ANA_point1_start.Text, bFlg1)
                dVal02 = Functions.StringToDouble(Me.Tbx_ANA_point1_stop.Text, bFlg2)
                ParamName01 = My.Resources.SweepStart
                ParamName02 = My.Resources.SweepEnd
                If bFlg1 = False Or bFlg2 = False Then
                    MessageInvalidValue(bFlg1, bFlg2, ParamName01, ParamName02)
                    ' When this runs from the OK button, None keeps the dialog open after the
                    ' click.
                    Me.DialogResult = Windows.Forms.DialogResult.None
                    Return False
                End If
                ' The values parsed, so the range rules for this mode decide the result and show
                ' their own message.
                bFlg = CheckSweepPoint(iSweepTab, dVal01, dVal02)
            Case _SWEEPNOMMODE.CENTER_SPAN
                dVal03 = Functions.StringToDouble(Me.Tbx_ANA_point2_center.Text, bFlg1)
                dVal04 = Functions.StringToDouble(Me.Tbx_ANA_point2_span.Text, bFlg2)
                ParamName01 = My.Resources.SweepCenter
                ParamName02 = My.Resources.SweepSpan
                If bFlg1 = False Or bFlg2 = False Then
                    MessageInvalidValue(bFlg1, bFlg2, ParamName01, ParamName02)
                    Me.DialogResult = Windows.Forms.DialogResult.None
                    Return False
                End If
                bFlg = CheckSweepPoint(iSweepTab, dVal03, dVal04)
            Case _SWEEPNOMMODE.START_STEP
                dVal05 = Functions.StringToDouble(Me.Tbx_ANA_point3_start.Text, bFlg1)
                dVal06 = Functions.StringToDouble(Me.Tbx_ANA_point3_step.Text, bFlg2)
                ParamName01 = My.Resources.SweepStart
                ParamName02 = My.Resources.SweepStep
                If bFlg1 = False Or bFlg2 = False Then
                    MessageInvalidValue(bFlg1, bFlg2, ParamName01, ParamName02)
                    Me.DialogResult = Windows.Forms.DialogResult.None
                    Return False
                End If
                bFlg = CheckSweepPoint(iSweepTab, dVal05, dVal06)
            Case _SWEEPNOMMODE.INTERVAL
                dVal07 = Functions.StringToDouble(Me.Tbx_ANA_point4_point.Text, bFlg1)
                dVal08 = Functions.StringToDouble(Me.Tbx_ANA_point4_interval.Text, bFlg2)
                ParamName01 = My.Resources.SweepPoint
                ParamName02 = My.Resources.SweepInterval
                If bFlg1 = False Or bFlg2 = False Then
                    MessageInvalidValue(bFlg1, bFlg2, ParamName01, ParamName02)
                    Me.DialogResult = Windows.Forms.DialogResult.None
                    Return False
                End If
                bFlg = CheckSweepPoint(iSweepTab, dVal07, dVal08)
        End Select

        Return bFlg
    End Function

    ''' <summary>
    ''' Writes the settings back only when every check passes. It first validates the tab values,
    ''' then normalizes the list text with Setpoint in check-only mode. If that reformatting changed
    ''' what the user typed, the dialog stays open so the user can see the final list before
    ''' pressing OK again.
    ''' </summary>
    Private Sub Btn_ANA_set_OK_Click(sender As System.Object, e As System.EventArgs) Handles Btn_ANA_set_OK.Click
        Dim prevPara1 As Integer = 0
        Dim prevPara2 As Integer = 0
        Dim prevPara3 As Integer = 0
        Dim prevPara4 As Integer = 0
        Dim sweeptab_mode As Integer = Me.Tab_ANA_sweeppoint.SelectedIndex
        Dim bFlg As Boolean = False
        Dim bRet As Boolean
        Dim listPrev As String

        ' Invalid tab values stop here, and nothing has been written to Variable yet.
        bRet = CheckSweepSettingsInput()
        If bRet = False Then
            Me.DialogResult = Windows.Forms.DialogResult.None
            Return
        End If

        ' Keeps the list text as typed, to compare it with the reformatted text below.
        listPrev = Me.Tbx_MEAS_sweeppoint_list.Text

        ' In check-only mode Setpoint rewrites the text box in F2 format and drops unparseable
        ' lines, but does not commit anything.
        bRet = Setpoint(sweeptab_mode, True)
        If bRet = False Then
            ' An empty list is filled from the tab values, and the user is told to look at it. A
            ' non-empty list that failed, for example one with too many points, simply keeps the
            ' dialog open.
            If Me.Tbx_MEAS_sweeppoint_list.Text = "" Then
                Btn_ANA_updatetable_Click(Btn_ANA_updatetable, e)
                Windows.Forms.MessageBox.Show(My.Resources.ChangeSweepListUpdate)
            Else
            End If
        Else
            ' For example, typing 100 becomes 100.00 after normalization. The texts differ, so the
            ' first OK shows a message and stops, and a second OK passes because the text no
            ' longer changes.
            If listPrev = Me.Tbx_MEAS_sweeppoint_list.Text Then
            Else
                Windows.Forms.MessageBox.Show(My.Resources.ChangeSweepListCheckedUpdate)
                bRet = False
            End If
        End If

        If bRet = False Then
            Me.DialogResult = Windows.Forms.DialogResult.None
            Return
        End If

        ' Locks the form and shows the wait cursor while the settings are written. Both are
        ' restored just before the dialog closes.
        Me.Enabled = False
        Dim c As Cursor = Me.Cursor
        Me.Cursor = Cursors.WaitCursor

        '#################################################
        '初期設定パラメータの復元
        '#################################################
        Variable_lib.GetParameter(prevPara1, prevPara2, prevPara3, prevPara4)

        '#################################################
        'コントロール状態の取得と設定
        '#################################################
        '測定条件の設定
        'パラメータの取得
        SetParameter()
        ' The repeat count is stored as a positive whole number whatever sign the box holds.
        Variable_lib.SetRepeatCount(Math.Abs(Convert.ToInt32(Me.Nbx_ANA_Repeat.Value)))
        Variable_lib.SetRepeatInterval(Convert.ToInt32(Me.Tbx_ANA_INTVL.Value), Me.Cbx_ANA_Repeat_Unit.SelectedIndex)

        ' Z speed is written for every function except VT, matching the visibility set in InitSet.
        If Variable.func <> _FUNCTION.VT Then
            'Speed Z
            Variable_lib.SetSpeed(_SPEED_PARAM.Z, Me.Cbx_ANA_SPEED_Z.SelectedIndex)
        End If

        'Speed V
        If Variable.func = _FUNCTION.RXVT Or Variable.func = _FUNCTION.ZPVT Or Variable.func = _FUNCTION.VT Then
            ' V speed is written only for the functions that measure voltage.
            Variable_lib.SetSpeed(_SPEED_PARAM.V, Me.Cbx_ANA_SPEED_V.SelectedIndex)
        End If

        '#################################################
        'パラメータの取得
        '#################################################
        'Draw(Sweep)
        Variable_lib.SetDraw(Me.Cbx_ANA_Draw.SelectedIndex)

        'Delay
        Variable_lib.SetStartDelay(StringToInteger(Me.Cbx_ANA_DELAY.SelectedItem.ToString, False))

        '#################################################
        '表示の更新
        '#################################################
        Form_Analyzer.InitSweepMeasSettingEx()     ' SWEEP 計測設定部の更新

        '#################################################
        'センター位置、スイープポイントの設定値取得
        '#################################################
        'Freq
        Variable_lib.SetFreq(Functions.StringToDouble(Me.Tbx_ANA_FREQ.Text, bRet))

        'Sweepポイントモード
        Setpoint(sweeptab_mode, False)
        ' At this point Setpoint has already committed the list and set sweep_num to its length.
        ' The active tab's numeric box is synced to that count, and the tab values are stored with
        ' it.
        Select Case sweeptab_mode
            Case _SWEEPNOMMODE.START_STOP
                'Sweep Points
                Me.Nbx_ANA_point1_num.Value = Variable.Sweep.sweep_num
                ' Only start/stop passes the log or linear scale choice. The other modes pass 0
                ' for the scale and seconds for the time unit.
                Variable_lib.SetSweepPoint(sweeptab_mode, _
                                           StringToDouble(Me.Tbx_ANA_point1_start.Text, bRet), _
                                           StringToDouble(Me.Tbx_ANA_point1_stop.Text, bRet), _
                                           Variable.Sweep.sweep_num, _
                                           Me.Cbx_ANA_point1_scale.SelectedIndex, _
                                           Variable.TIME_UNIT.Second, _
                                           Variable.Sweep.sweep_num, _
                                           bFlg)
            Case _SWEEPNOMMODE.CENTER_SPAN
                Me.Nbx_ANA_point2_num.Value = Variable.Sweep.sweep_num
                Variable_lib.SetSweepPoint(sweeptab_mode, _
                                           StringToDouble(Me.Tbx_ANA_point2_center.Text, bRet), _
                                           StringToDouble(Me.Tbx_ANA_point2_span.Text, bRet), _
                                           Variable.Sweep.sweep_num, _
                                           0, _
                                           Variable.TIME_UNIT.Second, _
                                           Variable.Sweep.sweep_num, _
                                           bFlg)
            Case _SWEEPNOMMODE.START_STEP
                Me.Nbx_ANA_point3_num.Value = Variable.Sweep.sweep_num
                Variable_lib.SetSweepPoint(sweeptab_mode, _
                                           StringToDouble(Me.Tbx_ANA_point3_start.Text, bRet), _
                                           StringToDouble(Me.Tbx_ANA_point3_step.Text, bRet), _
                                           Variable.Sweep.sweep_num, _
                                           0, _
                                           Variable.TIME_UNIT.Second, _
                                           Variable.Sweep.sweep_num, _
                                           bFlg)
            ' The interval mode is the only one that passes the numeric interval box and its
            ' selected time unit.
            Case _SWEEPNOMMODE.INTERVAL
                Me.Nbx_ANA_point4_num.Value = Variable.Sweep.sweep_num
                Variable_lib.SetSweepPoint(sweeptab_mode, _
                                           StringToDouble(Me.Tbx_ANA_point4_point.Text, bRet), _
                                           Me.Tbx_ANA_point4_interval.Value, _
                                           Variable.Sweep.sweep_num, _
                                           0, _
                                           Me.Cbx_ANA_point4_interval_unit.SelectedIndex, _
                                           Variable.Sweep.sweep_num, _
                                           bFlg)
        End Select

        ' The impedance range is written unless the function is VT. The voltage range is written
        ' only in the two 100V modes, where its combo is enabled.
        If Variable.func <> _FUNCTION.VT Then
            '測定レンジの設定
            Variable_lib.SetRange(Variable_lib.ConvertCmbIndexToRange(Me.Cbx_ANA_RANGE.SelectedIndex))
        End If
        If Variable.range_mode = _RANGE_MODE.SP_100V Or Variable.range_mode = _RANGE_MODE.SP_100V_EXTR Then
            '測定レンジの設定
            Variable_lib.SetVRange(Me.Cbx_ANA_RANGE_V.SelectedIndex)
        End If

        ' In PARAMETER mode, changing any of the four parameters clears every chart series,
        ' including COLE2PLOT, and rebuilds the graph settings, the list and the repeat combo on
        ' Form_Analyzer. An unchanged selection, or COLE2PLOT mode, leaves the chart as it is.
        Select Case Variable.mode_anal
            Case _MODE_ANALYZE.COLE2PLOT
                '部分変更
            Case _MODE_ANALYZE.PARAMETER
                If prevPara1 <> Variable.para(0) _
                    Or prevPara2 <> Variable.para(1) _
                    Or prevPara3 <> Variable.para(2) _
                    Or prevPara4 <> Variable.para(3) Then
                    '初期化
                    Form_Analyzer.Chart1.Series(Form_Analyzer.SER_PARA1).Points.Clear()
                    Form_Analyzer.Chart1.Series(Form_Analyzer.SER_PARA2).Points.Clear()
                    Form_Analyzer.Chart1.Series(Form_Analyzer.SER_PARA3).Points.Clear()
                    Form_Analyzer.Chart1.Series(Form_Analyzer.SER_PARA4).Points.Clear()
                    Form_Analyzer.Chart1.Series(Form_Analyzer.SER_COLE2PLOT).Points.Clear()
                    Form_Analyzer.UpdateGraphset()
                    Form_Analyzer.InitList()
                    Form_Analyzer.InitRepeatCombo()
                Else
                    '部分変更
                End If
        End Select

        ' The checkbox states are saved only on this successful path, so Cancel keeps the earlier
        ' values.
        Variable.SweepMeas_Cbx_MEAS_set = Cbx_MEAS_set.Checked
        Variable.SweepMeas_Cbx_OutputNo = Cbx_OutputNo.Checked

        Me.Cursor = c
        Me.Enabled = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' Builds a single message with one line for each field that failed to parse. When both values
    ''' are valid, no message is shown.
    ''' </summary>
    Private Sub MessageInvalidValue(bVal1 As Boolean, bVal2 As Boolean, Val1 As String, Val2 As String)
        Dim list As New List(Of String)
        Dim strMsg As String = ""

        If bVal1 = False Then
            list.Add(String.Format(My.Resources.ErrInvalidvalue, Val1))
        End If

        If bVal2 = False Then
            list.Add(String.Format(My.Resources.ErrInvalidvalue, Val2))
        End If

        If list.Count > 0 Then
            For Each item In list
                strMsg = strMsg & item & Environment.NewLine
            Next
            Windows.Forms.MessageBox.Show(strMsg)
        End If
    End Sub

    ''' <summary>
    ''' Checks the two values of a sweep mode against their limits and gathers every failure into
    ''' one message. The first value is always checked with CheckFreq for the BT4560. The second is
    ''' checked as a frequency, a span, a step or an interval, depending on the mode.
    ''' </summary>
    Private Function CheckSweepPoint(SweepMode As Integer, val1 As Double, val2 As Double) As Boolean
        Dim bRet As Boolean = True
        Dim bVal1 As Boolean
        Dim bVal2 As Boolean
        Dim list As New List(Of String)
        Dim strMsg As String = ""

        Select Case SweepMode
            Case _SWEEPNOMMODE.START_STOP
                bVal1 = Variable_lib.CheckFreq(val1, _MODEL.BT4560)
                bVal2 = Variable_lib.CheckFreq(val2, _MODEL.BT4560)
                If bVal1 = False Then
                    list.Add(String.Format(My.Resources.InvalidSweepPoint, My.Resources.SweepStart))
                End If
                If bVal2 = False Then
                    list.Add(String.Format(My.Resources.InvalidSweepPoint, My.Resources.SweepEnd))
                End If
            Case _SWEEPNOMMODE.CENTER_SPAN
                bVal1 = Variable_lib.CheckFreq(val1, _MODEL.BT4560)
                ' The span must lie between 0.02 and 10000 inclusive, so a span of 0.01 or of
                ' 10000.5 is rejected with an ErrAnySetting message.
                bVal2 = ((0.02 <= val2) And (val2 <= 10000.0))
                If bVal1 = False Or bVal2 = False Then
                    If bVal1 = False Then
                        list.Add(String.Format(My.Resources.InvalidSweepPoint, My.Resources.SweepCenter))
                    End If
                    If bVal2 = False Then
                        list.Add(String.Format(My.Resources.ErrAnySetting, My.Resources.SweepSpan))
                    End If
                End If
            Case _SWEEPNOMMODE.START_STEP
                bVal1 = Variable_lib.CheckFreq(val1, _MODEL.BT4560)
                ' The step has its own limit check, CheckStepFreq, rather than the frequency
                ' check.
                bVal2 = Variable_lib.CheckStepFreq(val2, _MODEL.BT4560)
                If bVal1 = False Or bVal2 = False Then
                    If bVal1 = False Then
                        list.Add(String.Format(My.Resources.InvalidSweepPoint, My.Resources.SweepStart))
                    End If
                    If bVal2 = False Then
                        list.Add(String.Format(My.Resources.ErrAnySetting, My.Resources.SweepStep))
                    End If
                End If
            Case _SWEEPNOMMODE.INTERVAL
                bVal1 = Variable_lib.CheckFreq(val1, _MODEL.BT4560)
                ' The interval may be 0 but must stay below 2147483647.
                bVal2 = ((0.0 <= val2) And (val2 < 2147483647.0))
                If bVal1 = False Or bVal2 = False Then
                    If bVal1 = False Then
                        list.Add(String.Format(My.Resources.InvalidSweepPoint, My.Resources.SweepPoint))
                    End If
                    If bVal2 = False Then
                        list.Add(String.Format(My.Resources.ErrAnySetting, My.Resources.SweepInterval))
                    End If
                End If
        End Select

        ' When both values are rejected, both lines appear in the same message box.
        If list.Count > 0 Then
            For Each item In list
                strMsg = strMsg & item & Environment.NewLine
            Next
            Windows.Forms.MessageBox.Show(strMsg)
            bRet = False
        End If

        Return bRet
    End Function

    Private Sub Btn_ANA_set_Cancel_Click(sender As System.Object, e As System.EventArgs) Handles Btn_ANA_set_Cancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Changing the source reloads all point fields from Variable.Sweep so the unit labels follow
    ''' the new source. Values typed into those fields and not yet saved with OK are replaced.
    ''' </summary>
    Private Sub Cbx_ANA_Source_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles Cbx_ANA_Source.SelectedIndexChanged
        ' CanFocus is False before the form is shown, so selections made during load do not
        ' trigger a reload.
        If Me.CanFocus = False Then
            Return
        End If
        InitSweepPointText()
        InitControlEnable()
    End Sub

    Private Sub Cbx_ANA_SPEED_Z_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles Cbx_ANA_SPEED_Z.SelectedIndexChanged
        If Me.CanFocus = False Then
            Return
        End If
    End Sub

    ''' <summary>
    ''' Switching tabs reloads every point field from Variable.Sweep, so edits made on another tab
    ''' are replaced by the stored values.
    ''' </summary>
    Private Sub Tab_ANA_sweeppoint_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles Tab_ANA_sweeppoint.SelectedIndexChanged
        InitSweepPointText()
        InitControlEnable()
    End Sub

    Private Sub Tab_ANA_sweeppoint_Selecting(sender As Object, e As System.Windows.Forms.TabControlCancelEventArgs) Handles Tab_ANA_sweeppoint.Selecting

    End Sub

    ''' <summary>
    ''' Checks a frequency against the current Variable.Model, rather than a fixed model, and shows
    ''' ErrFreq itself when the check fails.
    ''' </summary>
    Private Function ValueCheck_StartStop(val As Double) As Boolean
        Dim blnRet As Boolean = False

        If Variable_lib.CheckFreq(val, Variable.Model) = False Then
            MsgBox(My.Resources.ErrFreq)
        Else
            blnRet = True
        End If

        Return blnRet
    End Function

    ''' <summary>
    ''' Formats one generated point through SweepPoint.SetValueStepFreq. The result is the exact
    ''' text that goes into the list box.
    ''' </summary>
    Private Function SetValueStep(val As Double) As String
        Return SweepPoint.SetValueStepFreq(val)
    End Function

    ''' <summary>
    ''' Parses the list box into numbers, writes them back in F2 format and, unless only_check is
    ''' set, stores them with SetSweepPointList and sets sweep_num to their count. It returns False
    ''' when the list is longer than MeasPointMax. In check-only mode it returns whether any value
    ''' parsed, and otherwise the result of SetSweepPointList.
    ''' </summary>
    Private Function Setpoint(ByVal _mode As Integer, ByVal only_check As Boolean) As Boolean
        Dim bFlg As Boolean = False
        Dim retList As New List(Of Double)
        Dim tmpMeasList() As String
        Dim listStr() As String
        Dim listStr_lbl As String
        Dim num As Integer
        Dim d As Double

        bFlg = False

        '入力値の取得
        tmpMeasList = (Me.Tbx_MEAS_sweeppoint_list.Text & vbCrLf).Split(vbCrLf.ToCharArray())

        ' Lines are split on CR and on LF. Blank lines and lines that fail to parse are dropped
        ' without a message.
        For i As Integer = 0 To tmpMeasList.Count - 1
            ' Splitting on both CR and LF leaves an empty entry between them, and a trailing empty
            ' entry from the appended line break. The emptiness test below skips those entries.
            tmpMeasList(i) = tmpMeasList(i).Replace(vbCr, "")
            tmpMeasList(i) = tmpMeasList(i).Replace(vbLf, "")
            If tmpMeasList(i) <> "" Then
                ' Values are parsed with the invariant culture, so a comma decimal separator does
                ' not parse and that line is dropped.
                If Double.TryParse(tmpMeasList(i), Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture, d) Then
                    ' Values above 2147482.647 are capped, so 3000000 is kept as 2147482.647 and
                    ' shown as 2147482.65.
                    If d > 2147482.647 Then
                        d = 2147482.647
                    End If
                    retList.Add(d)
                End If
            End If
        Next

        ' The parsed points pass through ConstructSweepPoint with the active sweep mode before
        ' they are shown or stored.
        ConstructSweepPoint(_mode, retList, num)
        Array.Clear(tmpMeasList, 0, tmpMeasList.Length)
        listStr = Functions.ListConvertDoubleToString(retList, "F2").ToArray()

        ' The text box is rewritten even in check-only mode. The OK handler relies on this to
        ' detect that normalization changed the input.
        If listStr.Count > 0 Then
            Me.Tbx_MEAS_sweeppoint_list.Clear()

            listStr_lbl = ""
            For i As Integer = 0 To listStr.Count - 1
                If i > 0 Then
                    listStr_lbl = listStr_lbl & vbCrLf
                End If
                listStr_lbl = listStr_lbl & listStr(i)
            Next
            Me.Tbx_MEAS_sweeppoint_list.Text = listStr_lbl
        Else
            Me.Tbx_MEAS_sweeppoint_list.Text = ""
        End If

        ' The length limit is checked after the text has been rewritten, so an over-long list is
        ' shown reformatted but is never committed.
        If listStr.Count > MeasPointMax Then
            Windows.Forms.MessageBox.Show(My.Resources.ErrSetsweepnum)
            bFlg = False
            Return bFlg
        End If

        ' In check-only mode nothing is stored. The result only tells whether at least one value
        ' parsed.
        If only_check = True Then
            If retList.Count > 0 Then
                bFlg = True
            Else
                bFlg = False
            End If
            Return bFlg
        End If

        bFlg = Variable_lib.SetSweepPointList(retList)

        ' The count comes from the formatted list, which has the same length as the stored
        ' retList.
        Variable.Sweep.sweep_num = listStr.Count

        Return bFlg
    End Function

    ''' <summary>
    ''' Generates the list from the active tab. Start/stop can be linear or logarithmic, center/span
    ''' runs from the top down, start/step adds the step each time, and interval repeats a single
    ''' point count times. The result is then normalized by Setpoint in check-only mode. The OK
    ''' handler also calls this when the typed list is empty.
    ''' </summary>
    Private Sub Btn_ANA_updatetable_Click(sender As Object, e As System.EventArgs) Handles Btn_ANA_updatetable.Click
        Dim val1 As Double
        Dim val2 As Double
        Dim bRet As Boolean
        Dim bVal1 As Boolean
        Dim bVal2 As Boolean
        Dim start As Double
        Dim stopp As Double
        Dim log_start As Double
        Dim log_stopp As Double
        Dim log_step As Double
        Dim step1 As Double
        Dim count As Integer
        Dim log_flg As Boolean = False
        Dim i As Integer
        Dim d As String
        Dim ltStr As String
        Dim ParamName01 As String = ""
        Dim ParamName02 As String = ""

        ' The same validation as OK runs first, so the table is never built from values that fail
        ' the range checks.
        bRet = CheckSweepSettingsInput()
        If bRet = False Then
            Return
        End If

        ' Any exception while reading the fields or working out the step shows the ErrCountvalue
        ' message and leaves the list unchanged.
        Try
            log_flg = False
            Select Case Me.Tab_ANA_sweeppoint.SelectedIndex
                Case _SWEEPNOMMODE.START_STOP
                    'point1 [1]start,[2]stop
                    val1 = StringToDouble(Me.Tbx_ANA_point1_start.Text, bVal1)
                    val2 = StringToDouble(Me.Tbx_ANA_point1_stop.Text, bVal2)
                    ParamName01 = My.Resources.SweepStart
                    ParamName02 = My.Resources.SweepEnd
                    ' The point count comes from the active tab's numeric box. The stored
                    ' sweep_num is not used here.
                    count = Me.Nbx_ANA_point1_num.Value

                    Select Case Me.Cbx_ANA_point1_scale.SelectedIndex
                        Case LOG_LIN.LINEAR
                            start = val1
                            stopp = val2
                            ' Linear example: start 10, stop 50 and count 5 give step 10, so the
                            ' points are 10, 20, 30, 40 and 50.
                            step1 = (stopp - start) / (count - 1)
                        Case LOG_LIN.LOG
                            start = val1
                            stopp = val2
                            ' Log example: start 1, stop 1000 and count 4 give a log step of
                            ' ln(1000)/3, so the points are 1, 10, 100 and 1000.
                            log_start = Math.Log(start)
                            log_stopp = Math.Log(stopp)
                            log_step = (log_stopp - log_start) / (count - 1)
                            log_flg = True
                    End Select
                Case _SWEEPNOMMODE.CENTER_SPAN
                    'point2 [1]Center,[2]Span
                    val1 = StringToDouble(Me.Tbx_ANA_point2_center.Text, bVal1)
                    val2 = StringToDouble(Me.Tbx_ANA_point2_span.Text, bVal2)
                    ParamName01 = My.Resources.SweepCenter
                    ParamName02 = My.Resources.SweepSpan
                    count = Me.Nbx_ANA_point2_num.Value
                    ' The center/span mode runs downward. Center 100, span 20 and count 5 give
                    ' start 110 and step -5, so the points are 110, 105, 100, 95 and 90.
                    start = val1 + (val2 / 2)
                    stopp = val1 - (val2 / 2)
                    step1 = -(val2 / (count - 1))
                Case _SWEEPNOMMODE.START_STEP
                    'point3 [1]Start,[2]Step
                    val1 = StringToDouble(Me.Tbx_ANA_point3_start.Text, bVal1)
                    val2 = StringToDouble(Me.Tbx_ANA_point3_step.Text, bVal2)
                    ParamName01 = My.Resources.SweepStart
                    ParamName02 = My.Resources.SweepStep
                    count = Me.Nbx_ANA_point3_num.Value
                    start = val1
                    ' Start 10, step 5 and count 3 give stop 20, so the points are 10, 15 and 20.
                    stopp = start + (val2 * (count - 1))
                    step1 = val2
                Case _SWEEPNOMMODE.INTERVAL
                    'point4 [1]Point,[2]Interval
                    val1 = StringToDouble(Me.Tbx_ANA_point4_point.Text, bVal1)
                    val2 = StringToDouble(Me.Tbx_ANA_point4_interval.Text, bVal2)
                    ParamName01 = My.Resources.SweepPoint
                    ParamName02 = My.Resources.SweepInterval
                    count = Me.Nbx_ANA_point4_num.Value
                    ' With a step of 0, all count points equal the entered point.
                    start = val1
                    stopp = start
                    step1 = 0.0
            End Select

            If bVal1 = False Or bVal2 = False Then
                MessageInvalidValue(bVal1, bVal2, ParamName01, ParamName02)
                Return
            End If
        Catch ex As Exception
            MsgBox(My.Resources.ErrCountvalue)
            Return
        End Try

        'Startポイントのチェック
        Dim bCheckStart As Boolean = True
        Dim bCheckStop As Boolean = True
        ' Start is checked before stop. If either fails, ValueCheck_StartStop shows its own
        ' message and the list is left as it was. The list is rebuilt only when both values pass.
        If ValueCheck_StartStop(start) = False Then
            bCheckStart = False
        Else
            If ValueCheck_StartStop(stopp) = False Then
                bCheckStop = False
            Else
                If bCheckStart = False And bCheckStop = True Then
                    'Startが不可
                    MsgBox(String.Format(My.Resources.InvalidSweepPoint, My.Resources.SweepPointStart))
                ElseIf bCheckStart = True And bCheckStop = False Then
                    MsgBox(String.Format(My.Resources.InvalidSweepPoint, My.Resources.SweepPointStop))
                ElseIf bCheckStart = False And bCheckStop = False Then
                    MsgBox(String.Format(My.Resources.InvalidSweepPoint, My.Resources.SweepPointStart) & String.Format(My.Resources.InvalidSweepPoint, My.Resources.SweepPointStop))
                End If

                'SweepPointList クリア
                Me.Tbx_MEAS_sweeppoint_list.Clear()

                ' A single point uses start alone, so the step worked out with count - 1 is not
                ' used.
                If count = 1 Then
                    'TbxSWEEPPointList に 入力
                    Me.Tbx_MEAS_sweeppoint_list.Text = SetValueStep(start)
                Else
                    ltStr = ""
                    ' Log points are generated as exp of evenly spaced logarithms. Linear points
                    ' are generated as start plus i steps. Both are joined with CRLF and carry no
                    ' trailing line break.
                    If log_flg = True Then
                        For i = 0 To count - 1
                            d = SetValueStep(Math.Exp(log_start + (log_step * i)))
                            If i > 0 Then
                                ltStr = ltStr & vbCrLf
                            End If
                            ltStr = ltStr & d
                        Next
                    Else
                        For i = 0 To count - 1
                            d = SetValueStep(start + (step1 * i))
                            If i > 0 Then
                                ltStr = ltStr & vbCrLf
                            End If
                            ltStr = ltStr & d
                        Next
                    End If
                    Me.Tbx_MEAS_sweeppoint_list.Text = ltStr
                End If

                ' Normalizes the generated text the same way the OK handler does, without
                ' committing it.
                Setpoint(Me.Tab_ANA_sweeppoint.SelectedIndex, True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds the designer controls first, then attaches the name adder to this form. The adder
    ''' must exist before Load, because the Load handler uses it.
    ''' </summary>
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        FormNameAddIFPort = New FormIFNameAdder(Me)
        FormNameAddIFPort.AddIFName()
    End Sub

End Class
