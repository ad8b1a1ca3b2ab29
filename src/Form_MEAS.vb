''' <summary>
''' Runs an instrument's single-parameter measurement screen. On load it stops any running
''' measurement, saves the instrument's trigger mode and switches to external trigger, then reads
''' function, range, frequency and the four parameter selections into the form through Init_MEAS.
''' One measurement comes from the TRIG button and repeated ones from Tmr_meas; both call TrgMeas,
''' which splits the comma-separated reply and maps each selected parameter to one field. The shared
''' flag_measure marks a read in progress, and a stop request waits in Tmr_Abort until it clears.
''' Closing the form writes the saved trigger mode back.
''' </summary>
Public Class Form_MEAS
    Private Const INIT_X_LABEL As Integer = 6       'ラベルのX座標初期値
    Private Const INIT_X_TBX As Integer = 59        'テキストボックスのX座標初期値
    Private Const OFFSET_X As Integer = 147       '列の幅
    Private Const INIT_Y_LABEL As Integer = 21      'ラベルのY座標初期値
    Private Const INIT_Y_TBX As Integer = 18        'テキストボックスのY座標初期値
    Private Const OFFSET_Y As Integer = 26          '行の幅

    ''' <summary>
    ''' Trigger mode read by GetTrig at load. FormClosing passes it to SetTrig whatever happened, so
    ''' if the connection check failed at load it still holds its default of 0 at close.
    ''' </summary>
    Public trigger As Integer
    ''' <summary>
    ''' Set only when the TRIG button finds the connection gone; the mode button and the exit menu
    ''' then close the form with DialogResult.Abort.
    ''' </summary>
    Dim bAbnormal As Boolean = False
    ''' <summary>
    ''' True while the Start menu item runs continuous measurement; the same item reads it to choose
    ''' between starting and stopping.
    ''' </summary>
    Dim flag_measbutton As Boolean = False
    Dim trig_no As Integer = 0
    ''' <summary>
    ''' Built around this form in New, where AddIFName runs once; each Load then calls
    ''' UpdateFormName on it.
    ''' </summary>
    Dim FormNameAddIFPort As FormIFNameAdder


    Public Sub New()

        ' このメソッド呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        FormNameAddIFPort = New FormIFNameAdder(Me)
        FormNameAddIFPort.AddIFName()
    End Sub
    ''' <summary>
    ''' All instrument setup runs only when CheckConnection succeeds; otherwise the form opens with
    ''' its designer values.
    ''' </summary>
    Private Sub Form_MEAS_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        bAbnormal = False
        Me.Icon = My.Resources.BatteryImpedanceMeter
        FormNameAddIFPort.UpdateFormName()
        If CheckConnection() = True Then
            CheckCommandErr()
            WriteData(":ABOR")  '一度動作中の測定を止める
            SetHeader(_OFF)    '応答ヘッダー無し
            ' The trigger mode must be read before SetTrig below overwrites it, because
            ' FormClosing restores it from trigger.
            GetTrig() 'PCトリガーモードの読み出し(終了時に使用するため)
            ' trig is the shared value that GetTrig fills.
            trigger = trig
            SetContinuous(CONTINUOUS._ON)    '測定モードをSingleに変更
            SetTrig(_TRIG.EXT)
            ' Runs after external trigger is selected, so the settings it reads back match the
            ' trigger state used for measuring.
            Init_MEAS()
        End If


    End Sub
    ''' <summary>
    ''' Re-reads the instrument state into the form: it turns data output off, syncs settings,
    ''' selects measurement value 1, then rebuilds the function list, the parameter captions and the
    ''' basic information. Load, each TRIG press and the start of continuous measurement all call
    ''' it, so each measurement starts from freshly read settings.
    ''' </summary>
    Sub Init_MEAS()
        Dim oldCursor As Cursor
        oldCursor = Me.Cursor
        ' The previous cursor is restored at the end even when the connection check fails.
        Me.Cursor = Cursors.Arrow
        If CheckConnection() = True Then
            mode_anal = _MODE_ANALYZE.PARAMETER
            CheckCommandErr()
            SetHeader(_OFF)
            If dataout_enable = 1 Then SetDataout(_OFF)   'dataoutがONの場合はOFFにする
            SyncMEASset()
            SetMeasVal(1) '測定モードをSingleParam
            ' Without a connected instrument fixed values are used, RXVT at range index 2 and 1000
            ' Hz; InitFunc's SelectedIndex and UpdateBasicInfo's range lookup then read them.
            If connect_instrument = False Then
                func = _FUNCTION.RXVT
                range = 2
                freq = 1000
            End If
            ' InitFunc selects index func, which raises SelectedIndexChanged; that handler sees
            ' the index equal to func and sends nothing.
            InitFunc()
            InitParameter()
            InitFrame()
            GetParaList()
            GetParameter()
            UpdateBasicInfo()
            UpdateParameter()
            UpdateButton()

        End If
        ' マウスカーソルを元に戻す
        Me.Cursor = oldCursor
    End Sub

    ''' <summary>
    ''' Fills the combobox with the five labels funclabelStr(0) to funclabelStr(4) and selects func,
    ''' so func must lie in 0 to 4 or setting SelectedIndex throws. Returns True whenever it
    ''' completes.
    ''' </summary>
    Function InitFunc() As Boolean
        InitFunc = False
        Cbx_Meas_FUNC_Set.Items.Clear()
        Dim i As Integer
        For i = 0 To 4
            Cbx_Meas_FUNC_Set.Items.Add(funclabelStr(i))
        Next
        Cbx_Meas_FUNC_Set.SelectedIndex = func
        InitFunc = True
    End Function

    ''' <summary>
    ''' Shows all four button and text box pairs, including slots whose parameter is OFF; TrgMeas
    ''' leaves those text boxes blank.
    ''' </summary>
    Private Sub InitParameter()
        Btn_MEAS_para1.Visible = True
        Tbx_MEAS_para1.Visible = True
        Btn_MEAS_para2.Visible = True
        Tbx_MEAS_para2.Visible = True
        Btn_MEAS_para3.Visible = True
        Tbx_MEAS_para3.Visible = True
        Btn_MEAS_para4.Visible = True
        Tbx_MEAS_para4.Visible = True
    End Sub
    Private Sub InitTrig()
        'PCトリガーの時のみ表示
        Btn_MEAS_trig.Visible = True
    End Sub
    Private Sub InitMenu()
        MeasureToolStripMenuItem.Visible = True
    End Sub

    Private Sub InitFrame()
    End Sub

    ''' <summary>
    ''' Copies shared settings into the read-only boxes; every modal dialog opened from this form is
    ''' followed by a call here, so changes made there show up.
    ''' </summary>
    Private Sub UpdateBasicInfo()   'Basic情報の更新
        Tbx_MEAS_FUNC.Text = funclabelStr(func)
        ' Two decimals in invariant culture, so 1000 gives "1000.00Hz" whatever the PC's locale.
        Tbx_MEAS_FREQ.Text = freq.ToString("F2", Globalization.CultureInfo.InvariantCulture) + "Hz"
        ' Any language other than ja-JP, not just en-US, uses the US range table.
        Select Case aplilang
            Case "ja-JP"
                Tbx_MEAS_RANGE.Text = rangeStr_JP_BT4560(range)
            Case "en-US"
                Tbx_MEAS_RANGE.Text = rangeStr_US_BT4560(range)
            Case Else
                Tbx_MEAS_RANGE.Text = rangeStr_US_BT4560(range)
        End Select

        ' NORMAL and STD_LAN show 5V, SP_10V 10V, SP_20V 20V, and both 100V modes look up vrange
        ' in rangeVStr; any other mode keeps the previous text.
        If range_mode = _RANGE_MODE.NORMAL OrElse range_mode = _RANGE_MODE.STD_LAN Then Tbx_MEAS_RANGE_V.Text = "5V" _
            Else If range_mode = _RANGE_MODE.SP_10V Then Tbx_MEAS_RANGE_V.Text = "10V" _
            Else If range_mode = _RANGE_MODE.SP_20V Then Tbx_MEAS_RANGE_V.Text = "20V" _
            Else If range_mode = _RANGE_MODE.SP_100V Or range_mode = _RANGE_MODE.SP_100V_EXTR Then Tbx_MEAS_RANGE_V.Text = rangeVStr(vrange)
        ' F0 rounds to a whole number, so an average count of 4 shows as "4".
        Tbx_MEAS_AVG.Text = ave_num.ToString("F0", Globalization.CultureInfo.InvariantCulture)
        Tbx_MEAS_SPEED_V.Text = speedStr(speed_v)
        Tbx_MEAS_SPEED_Z.Text = speedStr(speed_z)

    End Sub
    ''' <summary>
    ''' para(0) to para(3) hold parameter codes that index paralabel_All; an OFF code gets whatever
    ''' label the table holds for it.
    ''' </summary>
    Private Sub UpdateParameter()
        Btn_MEAS_para1.Text = paralabel_All(para(0))
        Btn_MEAS_para2.Text = paralabel_All(para(1))
        Btn_MEAS_para3.Text = paralabel_All(para(2))
        Btn_MEAS_para4.Text = paralabel_All(para(3))
    End Sub
    Private Sub UpdateTrig()
        Btn_MEAS_trig.Text = "TRIG"
    End Sub
    Private Sub UpdateButton()

    End Sub

    Private Sub Btn_MEAS_para1_Click(sender As System.Object, e As System.EventArgs) Handles Btn_MEAS_para1.Click

 
    End Sub

    Private Sub Btn_MEAS_para2_Click(sender As System.Object, e As System.EventArgs) Handles Btn_MEAS_para2.Click

    End Sub

    Private Sub Btn_MEAS_para3_Click(sender As System.Object, e As System.EventArgs) Handles Btn_MEAS_para3.Click

    End Sub

    Private Sub Btn_MEAS_para4_Click(sender As System.Object, e As System.EventArgs) Handles Btn_MEAS_para4.Click

    End Sub
    ''' <summary>
    ''' Opens the parameter dialog modally, then redraws the captions and basic information from
    ''' shared state once it closes.
    ''' </summary>
    Private Sub ChangeParameter()
        Form_MEAS_Parameter.ShowDialog(Me)
        UpdateParameter()
        UpdateBasicInfo()
    End Sub
    ''' <summary>
    ''' Takes one measurement. A lost connection disables the controls and marks bAbnormal;
    ''' otherwise trigger and continuous mode are sent again, Init_MEAS re-reads settings, TrgMeas
    ''' measures once and the controls are enabled again.
    ''' </summary>
    Private Sub Btn_MEAS_trig_Click(sender As System.Object, e As System.EventArgs) Handles Btn_MEAS_trig.Click
        Dim oldCursor As Cursor = Me.Cursor
        If CheckConnection() = False Then
            MsgBox(My.Resources.ErrPortCloseExit)
            DisableNoResponse()
            bAbnormal = True

        Else
            EnableResponse()
            ' A failed check leaves before the cursor or any control state is changed.
            If Check_Connect_forMeas() = False Then Exit Sub
            Me.Cursor = Cursors.Arrow

            SetContinuous(CONTINUOUS._ON)    '測定モードをSingleに変更
            SetTrig(_TRIG.EXT)
            EnabledMeas()
            ' EnabledMeas does not touch the Start menu item, so it is disabled here and enabled
            ' again after the read.
            StartTestMeasurementToolStripMenuItem.Enabled = False
            Init_MEAS()
            TrgMeas()
            EnabledIdle()
            StartTestMeasurementToolStripMenuItem.Enabled = True
            Btn_MEAS_trig.Select()

            Me.Cursor = oldCursor
        End If
    End Sub
    ''' <summary>
    ''' Reads one result and fills the four text boxes. maxparam from GetMaxParameter ends the loop,
    ''' and val_str holds indexes 0 to 3 to match the four boxes.
    ''' </summary>
    Private Sub TrgMeas()
        Dim ret As Boolean
        Dim retbuf As String = ""
        Dim temp_retbuf As String = ""
        Dim strBuff() As String
        Dim temp_strBuff() As String
        Dim val_str() As String
        ReDim val_str(3)
        Dim ret2 As Integer
        Dim i As Integer
        Dim maxparam As Integer
        maxparam = GetMaxParameter()
        If CheckConnection() = True Then
            ' The current measurement value setting is saved and switched to 1 for this read; it
            ' is written back only after the boxes are filled.
            GetMeasVal()
            Dim meas_val_bk As Integer = meas_val
            SetMeasVal(1)
            ret = GetMeasure(retbuf)
            ' A failed read, a lost connection or an empty reply leaves the boxes as they were and
            ' clears flag_measure.
            If ret = False Or CheckConnection() = False Or retbuf = "" Then 'ERR
                flag_measure = False

            Else


                ' Temperature comes in its own reply; the T parameter indexes into that list and
                ' every other parameter into the main one.
                FetchMeasureTemperature(temp_retbuf)
                strBuff = Split(retbuf, ",")
                temp_strBuff = Split(temp_retbuf, ",")

                ' For each slot, GetValueIndex gives the field position for the current function
                ' and parameter. For example, with reply "1.2E-3,4.5" and index 1 the field is
                ' "4.5", whose status decides the text shown.
                For i = 0 To maxparam
                    If para(i) <> PARAMETER.OFF Then
                        Try
                            If para(i) = PARAMETER.T Then
                                Dim index As Integer = GetValueIndex(True, func, para(i))
                                If index >= 0 Then
                                    ret2 = GetValue2Status(True, temp_strBuff(index))
                                    val_str(i) = ConvertMeasureValue(ret2, temp_strBuff(index), para(i))
                                    ' The unit is added only for NORMAL status; any other status
                                    ' shows ConvertMeasureValue's text alone.
                                    If ret2 = STATUS_TEMP.NORMAL Then val_str(i) += GetParaUnitStr(para(i))
                                Else
                                    val_str(i) = ""
                                    Debug.Assert(False, "Failed to get index in the following Function." + vbCrLf +
                                                 "GetValueIndex(_func As Integer, _param As Integer)" + vbCrLf +
                                                 "_func: " + func.ToString() + ", _param: " + para(i).ToString)
                                End If
                            Else
                                Dim index As Integer = GetValueIndex(False, func, para(i))
                                If index >= 0 Then
                                    ret2 = GetValue2Status(False, strBuff(index))
                                    val_str(i) = ConvertMeasureValue(ret2, strBuff(index), para(i))
                                    If ret2 = STATUS_MEAS.NORMAL Then val_str(i) += GetParaUnitStr(para(i))
                                Else
                                    val_str(i) = ""
                                    Debug.Assert(False, "Failed to get index in the following Function." + vbCrLf +
                                                 "GetValueIndex(_func As Integer, _param As Integer)" + vbCrLf +
                                                 "_func: " + func.ToString() + ", _param: " + para(i).ToString)
                                End If
                            End If
                        Catch ex As System.IndexOutOfRangeException
                            val_str(i) = ""
                        End Try
                    Else
                        val_str(i) = ""
                    End If
                Next
                Tbx_MEAS_para1.Text = val_str(0)
                Tbx_MEAS_para2.Text = val_str(1)
                Tbx_MEAS_para3.Text = val_str(2)
                Tbx_MEAS_para4.Text = val_str(3)


                SetMeasVal(meas_val_bk)

            End If
        End If
    End Sub
    
    ''' <summary>
    ''' Without bAbnormal the DialogResult is left as it is when the form closes.
    ''' </summary>
    Private Sub Btn_MEAS_mode_Click(sender As System.Object, e As System.EventArgs) Handles Btn_MEAS_mode.Click
        If bAbnormal = True Then Me.DialogResult = System.Windows.Forms.DialogResult.Abort
        Me.Close()
    End Sub

    Private Sub Btn_MEAS_set_Click(sender As System.Object, e As System.EventArgs) Handles Btn_MEAS_set.Click
        If CheckConnection() = False Then
            MsgBox(My.Resources.ErrPortCloseExit)
            DisableNoResponse()
        Else
            EnableResponse()
            Form_MEAS_Set.ShowDialog(Me)
            UpdateBasicInfo()
        End If

    End Sub

    Private Sub ExitLCRToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ExitLCRToolStripMenuItem.Click
        If bAbnormal = True Then Me.DialogResult = System.Windows.Forms.DialogResult.Abort
        Me.Close()
    End Sub

    ''' <summary>
    ''' Refuses to open the sweep dialog when all four parameters are OFF; this form is hidden while
    ''' the modal dialog runs and refreshed afterwards.
    ''' </summary>
    Private Sub SweepMeasurementToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles SweepMeasurementToolStripMenuItem.Click
        If CheckConnection() = False Then
            MsgBox(My.Resources.ErrPortCloseExit)
            DisableNoResponse()
        Else
            Dim ret As Boolean
            EnableResponse()
            ' And does not short-circuit, so all four slots are compared; the result is True only
            ' when every one is OFF.
            ret = (para(0) = PARAMETER.OFF And para(1) = PARAMETER.OFF And para(2) = PARAMETER.OFF And para(3) = PARAMETER.OFF)

            If ret = True Then
                MsgBox(My.Resources.Allparaoff)
                Exit Sub
            End If
            Me.Visible = False
            Form_MEAS_Sweep.ShowDialog(Me)
            Me.Visible = True
            UpdateBasicInfo()
        End If
    End Sub

    ''' <summary>
    ''' Same checks and hide/show sequence as the sweep item, opening the interval dialog.
    ''' </summary>
    Private Sub IntervalMeasurementToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles IntervalMeasurementToolStripMenuItem.Click
        If CheckConnection() = False Then
            MsgBox(My.Resources.ErrPortCloseExit)
            DisableNoResponse()
        Else
            Dim ret As Boolean
            EnableResponse()
            ret = (para(0) = PARAMETER.OFF And para(1) = PARAMETER.OFF And para(2) = PARAMETER.OFF And para(3) = PARAMETER.OFF)

            If ret = True Then
                MsgBox(My.Resources.Allparaoff)
                Exit Sub
            End If
            Me.Visible = False
            Form_MEAS_Interval.ShowDialog(Me)
            Me.Visible = True
            UpdateBasicInfo()
        End If
    End Sub

    ''' <summary>
    ''' Same checks and hide/show sequence, opening the enter-key acquisition dialog.
    ''' </summary>
    Private Sub AcquirePressingEnterToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles AcquirePressingEnterToolStripMenuItem.Click
        If CheckConnection() = False Then
            MsgBox(My.Resources.ErrPortCloseExit)
            DisableNoResponse()
        Else

            Dim ret As Boolean
            EnableResponse()

            ret = (para(0) = PARAMETER.OFF And para(1) = PARAMETER.OFF And para(2) = PARAMETER.OFF And para(3) = PARAMETER.OFF)

            If ret = True Then
                MsgBox(My.Resources.Allparaoff)
                Exit Sub
            End If
            Me.Visible = False
            Form_MEAS_ReturnKey.ShowDialog(Me)
            Me.Visible = True
            UpdateBasicInfo()
        End If
    End Sub

    ''' <summary>
    ''' Toggles continuous measurement. Stopping halts Tmr_meas first so no new read starts,
    ''' disables this item, and lets Tmr_Abort restore the idle controls once flag_measure is False.
    ''' </summary>
    Private Sub StartTestMeasurementToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles StartTestMeasurementToolStripMenuItem.Click
        If flag_measbutton = True Then
            StartTestMeasurementToolStripMenuItem.Enabled = False
            flag_measbutton = False
            Tmr_meas.Stop()
            Tmr_Abort.Start()
        Else
            If CheckConnection() = False Then
                MsgBox(My.Resources.ErrPortCloseExit)
                DisableNoResponse()
            Else

                EnableResponse()
                If Check_Connect_forMeas() = False Then Exit Sub

                ' The caption becomes the stop text here; EnableAbort puts the start text back.
                StartTestMeasurementToolStripMenuItem.Text = My.Resources.StopMeas
                flag_measbutton = True
                EnabledMeas()
                Init_MEAS()
                Btn_MEAS_trig.Select()
                Tmr_meas.Start()
            End If
        End If


    End Sub

    ''' <summary>
    ''' Needs the same measurement connection check as TRIG; basic information is refreshed
    ''' afterwards because commands sent in the dialog can change instrument settings.
    ''' </summary>
    Private Sub SendArbitraryCommandToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles SendArbitraryCommandToolStripMenuItem.Click
        If CheckConnection() = False Then
            MsgBox(My.Resources.ErrPortCloseExit)
            DisableNoResponse()
        Else
            EnableResponse()
            If Check_Connect_forMeas() = False Then Exit Sub
            Me.Visible = False
            Form_Comm.ShowDialog(Me)
            Me.Visible = True
            UpdateBasicInfo()
        End If

    End Sub

    ''' <summary>
    ''' While no read is running, each tick sends trigger and continuous mode again and does one
    ''' TrgMeas with flag_measure held True. If flag_measure is already True, only the physical link
    ''' is checked, and losing it hands the stop over to Tmr_Abort.
    ''' </summary>
    Private Sub Tmr_meas_Tick(sender As Object, e As System.EventArgs) Handles Tmr_meas.Tick
        Dim timer1 As Timer = CType(sender, Timer)
        If flag_measure = False Then
            If CheckConnection() = False Then
                ' With the connection gone, both timers stop and the idle controls come back
                ' directly, without waiting in Tmr_Abort.
                Tmr_Abort.Stop()
                EnableAbort()
                flag_measure = False
                timer1.Stop()
            Else
                flag_measure = True
                SetTrig(_TRIG.EXT)
                SetContinuous(CONTINUOUS._ON)
                TrgMeas()
                flag_measure = False
            End If
        Else
            If CheckPhysicalConnection() = False Then
                StartTestMeasurementToolStripMenuItem.Enabled = False
                flag_measbutton = False
                flag_measure = False
                Tmr_meas.Stop()
                Tmr_Abort.Start()
            End If
        End If

    End Sub
    ''' <summary>
    ''' Enables every control that EnabledMeas disables; the Start menu item is managed by its
    ''' callers.
    ''' </summary>
    Private Sub EnabledIdle()
        Btn_MEAS_para1.Enabled = True
        Btn_MEAS_para2.Enabled = True
        Btn_MEAS_para3.Enabled = True
        Btn_MEAS_para4.Enabled = True
        Btn_MEAS_mode.Enabled = True
        Btn_MEAS_set.Enabled = True
        Btn_MEAS_trig.Enabled = True
        Cbx_Meas_FUNC_Set.Enabled = True
        SweepMeasurementToolStripMenuItem.Enabled = True
        IntervalMeasurementToolStripMenuItem.Enabled = True
        AcquirePressingEnterToolStripMenuItem.Enabled = True
        ExitLCRToolStripMenuItem.Enabled = True
        SendArbitraryCommandToolStripMenuItem.Enabled = True
    End Sub
    Private Sub EnabledMeas()           '測定中のDisableEnable制御
        Btn_MEAS_para1.Enabled = False
        Btn_MEAS_para2.Enabled = False
        Btn_MEAS_para3.Enabled = False
        Btn_MEAS_para4.Enabled = False
        Btn_MEAS_mode.Enabled = False
        Btn_MEAS_set.Enabled = False
        Btn_MEAS_trig.Enabled = False
        Cbx_Meas_FUNC_Set.Enabled = False
      
        SweepMeasurementToolStripMenuItem.Enabled = False
        IntervalMeasurementToolStripMenuItem.Enabled = False
        AcquirePressingEnterToolStripMenuItem.Enabled = False
        ExitLCRToolStripMenuItem.Enabled = False
        SendArbitraryCommandToolStripMenuItem.Enabled = False
    End Sub
    ''' <summary>
    ''' Unlike EnabledMeas it also disables the Start menu item and leaves Btn_MEAS_mode enabled, so
    ''' the form can still be closed.
    ''' </summary>
    Private Sub DisableNoResponse()
        Btn_MEAS_para1.Enabled = False
        Btn_MEAS_para2.Enabled = False
        Btn_MEAS_para3.Enabled = False
        Btn_MEAS_para4.Enabled = False
        Btn_MEAS_set.Enabled = False
        Btn_MEAS_trig.Enabled = False
        Cbx_Meas_FUNC_Set.Enabled = False
        SweepMeasurementToolStripMenuItem.Enabled = False
        IntervalMeasurementToolStripMenuItem.Enabled = False
        AcquirePressingEnterToolStripMenuItem.Enabled = False
        ExitLCRToolStripMenuItem.Enabled = False
        SendArbitraryCommandToolStripMenuItem.Enabled = False
        StartTestMeasurementToolStripMenuItem.Enabled = False
    End Sub
   
    ''' <summary>
    ''' Reverses DisableNoResponse, including the Start menu item; Btn_MEAS_mode is not touched.
    ''' </summary>
    Private Sub EnableResponse()
        Btn_MEAS_para1.Enabled = True
        Btn_MEAS_para2.Enabled = True
        Btn_MEAS_para3.Enabled = True
        Btn_MEAS_para4.Enabled = True
        Btn_MEAS_set.Enabled = True
        Btn_MEAS_trig.Enabled = True
        Cbx_Meas_FUNC_Set.Enabled = True
      
        SweepMeasurementToolStripMenuItem.Enabled = True
        IntervalMeasurementToolStripMenuItem.Enabled = True
        AcquirePressingEnterToolStripMenuItem.Enabled = True
        ExitLCRToolStripMenuItem.Enabled = True
        SendArbitraryCommandToolStripMenuItem.Enabled = True
        StartTestMeasurementToolStripMenuItem.Enabled = True
    End Sub


    ''' <summary>
    ''' Polls until the running read has cleared flag_measure, then restores the idle state and
    ''' stops itself.
    ''' </summary>
    Private Sub Tmr_Abort_Tick(sender As Object, e As System.EventArgs) Handles Tmr_Abort.Tick
        Dim timer1 As Timer = CType(sender, Timer)
        If flag_measure = False Then    '測定終了待ち
            EnableAbort()
            timer1.Stop()
        End If
    End Sub
    ''' <summary>
    ''' Resets the start/stop toggle and its caption and enables the controls again.
    ''' </summary>
    Private Sub EnableAbort()           '測定中止
        flag_measbutton = False
        StartTestMeasurementToolStripMenuItem.Enabled = True
        StartTestMeasurementToolStripMenuItem.Text = My.Resources.StartMeas
        Btn_MEAS_trig.Select()
        EnabledIdle()
    End Sub

    ''' <summary>
    ''' Public; blanks the four result boxes, for example after a function change so old values do
    ''' not sit under new parameter captions.
    ''' </summary>
    Public Sub ClearMeasValue()
        Tbx_MEAS_para1.Text = ""
        Tbx_MEAS_para2.Text = ""
        Tbx_MEAS_para3.Text = ""
        Tbx_MEAS_para4.Text = ""
    End Sub


    Private Sub Form_MEAS_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        'トリガー設定を変更した場合元に戻す
        SetTrig(trigger)
        ' The serial port is closed for every check_if value except LAN.
        If check_if <> _IF.LAN Then
            SerialPort_Close()
        End If
        ' Both timers are stopped so no tick calls into the instrument after the form is gone.
        Tmr_meas.Stop()
        Tmr_Abort.Stop()
    End Sub

    ''' <summary>
    ''' Acts only when the new index differs from func and the connection check passes; otherwise
    ''' func keeps its value even though the combobox shows the new entry. GetParameter runs after
    ''' SetFunction to read the parameter selection that goes with the new function.
    ''' </summary>
    Private Sub Cbx_Meas_FUNC_Set_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles Cbx_Meas_FUNC_Set.SelectedIndexChanged
        Dim index As Integer = CType(sender, ComboBox).SelectedIndex
        If index <> func Then
            If CheckConnection() = True Then
                SetFunction(index)
                GetParameter()
                InitParameter()
                UpdateParameter()
                UpdateBasicInfo()
                ClearMeasValue()
            End If
        End If
    End Sub

End Class
