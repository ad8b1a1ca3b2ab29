' Drives the measuring instrument through text commands and keeps a copy of its settings in the
' shared Variable module. It also derives sweep points, combo-box positions and timed waits from
' those cached values. Most settings follow one cycle: a Set routine compares the requested value
' with the cache and sends the command with WriteData only when it differs. It then checks
' CheckCommandErr and, on success, calls the matching Get routine, which queries the instrument
' and stores the reply, so the cache holds what the device accepted rather than what was asked
' for. When connect_instrument is False, several Get routines store fixed defaults instead of
' querying. SetModel has to run before SetConfigurableFreq and the range helpers, because Model
' and range_mode select the frequency table, the range labels and the combo mappings; sweep points
' then pass from SetSweepPoint through CalcSweepPoint and ConstructSweepPoint into SweepMeas.
Imports System.Globalization
Imports BatteryImpedanceMeterApplication.InterfaceLib
Imports BatteryImpedanceMeterApplication.Variable

Module Variable_lib

#Region "#WaitTimer"

    ''' <summary>
    ''' Each TmrWait routine creates a fresh timer here and disposes it at the end. The reference,
    ''' the count and the flag are module-wide, so a wait started from inside another wait's
    ''' DoEvents loop replaces all three, and the outer loop then watches the inner wait's count.
    ''' </summary>
    Public waittmr As Timer
    Public flag_tmrcont As Boolean         'タイマートリガーの継続フラグ
    Public waitcount As Integer            'カウント用変数

#End Region

#Region "#Meas"

    ''' <summary>
    ''' Queries the continuous-measurement state and stores its position in onoffStr into
    ''' Variable.cont, so a reply that matches neither entry leaves cont at -1. The return value
    ''' comes from CheckCommandErr, not from WriteReadData's own result.
    ''' </summary>
    Public Function GetContinuous() As Boolean
        Dim bRet As Boolean = False
        Dim cont As String = ""

        '連続測定ステータス読取
        WriteReadData(":INIT:CONT?", cont, TimeoutDefault)
        bRet = CheckCommandErr()

        If bRet Then
            Variable.cont = Array.IndexOf(Variable.onoffStr, cont)
        Else
            'コマンドエラー時の処理(Windowsメッセージ)
            MsgBox(My.Resources.ErrGetContinuous)
        End If

        Return bRet
    End Function

    ''' <summary>
    ''' Nothing is sent when val already equals the cached cont, and the call returns True, so the
    ''' cache has to reflect the instrument. After a successful write the state is read back, so
    ''' cont holds what the instrument reports rather than val itself.
    ''' </summary>
    Public Function SetContinuous(ByVal val As Integer) As Boolean
        Dim bRet As Boolean = False

        If Not Variable.cont = val Then
            '連続測定ステータス設定
            WriteData(":INIT:CONT " & Variable.onoffStr(val))
            bRet = CheckCommandErr()
            If bRet Then
                'OK:コマンドが成功したときコマンドを読み取ってくる
                GetContinuous()
            Else
                'コマンドエラー時の処理(Windowsメッセージ)
                MsgBox(My.Resources.ErrSetContinuous)
            End If
        Else
            bRet = True
        End If

        Return bRet
    End Function

    ''' <summary>
    ''' Trigger, wait-for-completion and fetch go out as one semicolon-joined line with the
    ''' unlimited timeout, so the call blocks until the measurement has finished. On success the
    ''' reply is reformatted with the user's decimal and list-separator options. On failure val
    ''' becomes a fixed placeholder with as many fields as the active function returns, passed
    ''' through the same formatter so it has the same shape as real data.
    ''' </summary>
    Public Function GetMeasureEx(ByRef val As String) As Boolean
        Dim bRet As Boolean = False

        '実測定　データ取得　FETCH?
        '測定開始、終了待ち
        'FETCH?
        bRet = WriteReadData("*TRG;*WAI;FETC?", val, TimeoutForever)
        ' The placeholder has three fields for RXVT and ZPVT, two for RXT and ZPT, and one for VT.
        ' A func outside these cases leaves val with whatever the failed read left in it.
        If bRet = False Then
            Select Case Variable.func
                Case _FUNCTION.RXVT
                    val = Functions.GetCsvFormat("1.00000E+09,1.00000E+09,1.00000E+09", My.Settings.DecimalOption, My.Settings.ListSeparatorOption)
                Case _FUNCTION.RXT
                    val = Functions.GetCsvFormat("1.00000E+09,1.00000E+09", My.Settings.DecimalOption, My.Settings.ListSeparatorOption)
                Case _FUNCTION.ZPVT
                    val = Functions.GetCsvFormat("1.00000E+09,1.00000E+09,1.00000E+09", My.Settings.DecimalOption, My.Settings.ListSeparatorOption)
                Case _FUNCTION.ZPT
                    val = Functions.GetCsvFormat("1.00000E+09,1.00000E+09", My.Settings.DecimalOption, My.Settings.ListSeparatorOption)
                Case _FUNCTION.VT
                    val = Functions.GetCsvFormat("1.00000E+09", My.Settings.DecimalOption, My.Settings.ListSeparatorOption)
            End Select
        Else
            '値取得後にフォーマットを調整する
            val = Functions.GetCsvFormat(val, My.Settings.DecimalOption, My.Settings.ListSeparatorOption)
        End If

        Return bRet
    End Function

    ''' <summary>
    ''' Fetches the last result without triggering a new measurement. There is no placeholder here:
    ''' the reply is reformatted even when the read failed, so the caller has to check the returned
    ''' flag.
    ''' </summary>
    Public Function FetchMeasureEx(ByRef val As String) As Boolean
        Dim bRet As Boolean = False

        bRet = WriteReadData(":FETC?", val, TimeoutForever)
        '値取得後にフォーマットを調整する
        val = Functions.GetCsvFormat(val, My.Settings.DecimalOption, My.Settings.ListSeparatorOption)

        Return bRet
    End Function

    ''' <summary>
    ''' Uses the same exchange and placeholders as GetMeasureEx, but val keeps the instrument's own
    ''' number format, with no decimal or list-separator conversion.
    ''' </summary>
    Public Function GetMeasure(ByRef val As String) As Boolean
        Dim bRet As Boolean = False

        '実測定　データ取得　FETCH?
        '測定開始、終了待ち
        'FETCH?
        bRet = WriteReadData("*TRG;*WAI;FETC?", val, TimeoutForever)
        If bRet = False Then
            Select Case Variable.func
                Case _FUNCTION.RXVT
                    val = "1.00000E+09,1.00000E+09,1.00000E+09"
                Case _FUNCTION.RXT
                    val = "1.00000E+09,1.00000E+09"
                Case _FUNCTION.ZPVT
                    val = "1.00000E+09,1.00000E+09,1.00000E+09"
                Case _FUNCTION.ZPT
                    val = "1.00000E+09,1.00000E+09"
                Case _FUNCTION.VT
                    val = "1.00000E+09"
            End Select
        End If

        Return bRet
    End Function

    ''' <summary>
    ''' The read's success flag is not passed on, so val simply holds whatever WriteReadData left in
    ''' it.
    ''' </summary>
    Public Sub FetchMeasure(ByRef val As String)

        '実測定　データ取得　FETCH?
        WriteReadData(":FETC?", val, TimeoutForever)

    End Sub

    ''' <summary>
    ''' Same pattern as FetchMeasure, using the temperature fetch query.
    ''' </summary>
    Public Sub FetchMeasureTemperature(ByRef val As String)

        '実測定　データ取得　FETCH?
        WriteReadData(":FETC:TEMP?", val, TimeoutForever)

    End Sub
#End Region

#Region "#System"

    ''' <summary>
    ''' Identifies the instrument from its ID reply and sets Model and range_mode. Data output is
    ''' switched off before the ID is examined, whatever the ID read returned, and dataout_enable
    ''' records whether that command succeeded. Returns False when the ID read fails, when the ID
    ''' contains neither known substring, or when the second model's factory range query fails.
    ''' </summary>
    Public Function SetModel() As Boolean
        Dim bRet As Boolean = True

        Dim str As String = ""
        'モデル判別用IDコマンド　*IDN?
        bRet = WriteReadData("*idn?", str, TimeoutDefault)

        If InitGetDataout() Then
            Variable.dataout_enable = 1
        Else
            Variable.dataout_enable = 0
        End If

        If bRet Then
            ' The shorter ID substring is tested first because the longer suffixed ID also
            ' contains it. The suffix is checked only after the base has matched, and it selects
            ' range_mode 1 instead of NORMAL.
            Dim index As Integer = str.IndexOf("BT4560")

            If index >= 0 Then
                Variable.Model = _MODEL.BT4560

                index = str.IndexOf("BT4560-50")
                If index >= 0 Then
                    Variable.range_mode = 1
                Else
                    Variable.range_mode = _RANGE_MODE.NORMAL
                End If

            Else
                ' The second recognized ID starts in SP_100V. It moves to SP_100V_EXTR only when
                ' the factory range query answers with onoffStr(1). A failed query keeps SP_100V
                ' but makes SetModel return False.
                index = str.IndexOf("XE505")
                If index >= 0 Then
                    Variable.Model = 0
                    Variable.range_mode = _RANGE_MODE.SP_100V

                    ' str is reused for the factory reply, so the ID text is no longer available
                    ' after this line.
                    bRet = WriteReadData(":FACT:ADD:RANG?", str, TimeoutDefault)
                    If bRet Then
                        If str = Variable.onoffStr(1) Then
                            Variable.range_mode = _RANGE_MODE.SP_100V_EXTR
                        End If
                    End If
                Else
                    Variable.Model = _MODEL.OTHER
                    bRet = False
                End If
            End If

            ' Only the first model in NORMAL mode is probed further; the suffixed ID has already
            ' fixed range_mode 1 and skips the probe. And evaluates both sides here, which has no
            ' side effects because both are plain comparisons.
            If Variable.Model = _MODEL.BT4560 And Variable.range_mode = _RANGE_MODE.NORMAL Then
                CheckRangeMode()
            End If
        End If

        Return bRet
    End Function

    ''' <summary>
    ''' Works out range_mode by trial. It saves the current range, requests mohm_100 and reads back
    ''' what the instrument accepted; if mohm_100 holds, range_mode keeps its current value.
    ''' Otherwise ohm_3 is requested, and the range the instrument then reports selects 3, 2 or
    ''' NORMAL. Errors are gathered in bResult and shown once, so one failed step does not cut the
    ''' probe short.
    ''' </summary>
    Public Sub CheckRangeMode()
        Dim bRet As Boolean
        Dim bResult As Boolean
        Dim range As String = ""
        bResult = True

        'レンジ確認ロジック
        WriteReadData(":RANG?", range, TimeoutDefault)
        bRet = CheckCommandErr()
        If Not bRet Then
            bResult = False
        End If
        ' r is -1 when the first reply matched no rangecmd entry. That case skips the restore
        ' below and counts as an error.
        Dim r As Integer = GetRangeSub(range)
        WriteData(":RANG " + Variable.rangecmd(_RANGE_VAL.mohm_100))
        WriteReadData(":RANG?", range, TimeoutDefault)
        bRet = CheckCommandErr()
        If Not bRet Then
            bResult = False
        End If

        Dim r2 As Integer = GetRangeSub(range)
        ' A reply other than mohm_100 means the request was refused or replaced, and the reply to
        ' the ohm_3 request then decides the mode. For example, if the instrument reports mohm_300
        ' after being asked for ohm_3, range_mode becomes 2.
        If Not (r2 = _RANGE_VAL.mohm_100) Then
            WriteData(":RANG " + Variable.rangecmd(_RANGE_VAL.ohm_3))
            WriteReadData(":RANG?", range, TimeoutDefault)
            bRet = CheckCommandErr()
            r2 = GetRangeSub(range)
            If (r2 = _RANGE_VAL.ohm_3) Then
                Variable.range_mode = 3
            ElseIf (r2 = _RANGE_VAL.mohm_300) Then
                Variable.range_mode = 2
            Else
                Variable.range_mode = _RANGE_MODE.NORMAL
            End If
        End If
        ' Puts back the range that was active before the probe so the user's setting is not
        ' changed by detection. A first reply that matched no range is an error.
        If r >= 0 Then
            WriteData(":RANG " + Variable.rangecmd(r))
        Else
            bResult = False
        End If
        ' This check covers the restore command, or the last probe command when no restore was
        ' sent.
        bRet = CheckCommandErr()
        If Not bRet Then
            bResult = False
        End If
        If Not bResult Then
            MsgBox(My.Resources.ErrGetrange)
        End If

    End Sub

    ''' <summary>
    ''' Always sends, with no cache comparison and no read-back. val indexes onoffStr, so only 0 and
    ''' 1 are meaningful.
    ''' </summary>
    Public Function SetHeader(ByVal val As Integer) As Boolean
        Dim bRet As Boolean = False

        'ヘッダ設定
        WriteData("SYST:HEAD " & Variable.onoffStr(val))
        bRet = CheckCommandErr()
        If Not bRet Then
            'コマンドエラー時の処理(Windowsメッセージ)
            MsgBox(My.Resources.ErrSetheader)
        End If

        Return bRet
    End Function

    ''' <summary>
    ''' Accepts only modes 0 and 1 and stores them in Variable.mode. Any other value leaves mode
    ''' unchanged and returns False.
    ''' </summary>
    Public Function CheckMode(ByVal m As Integer) As Boolean
        '現在必要ないモード
        Dim bRet As Boolean = False

        Select Case m
            Case 0
                bRet = True
            Case 1
                bRet = True
        End Select

        If bRet Then
            Variable.mode = m
        End If

        Return bRet
    End Function

    ''' <summary>
    ''' With Model reset to OTHER, GetRangeStr returns an empty string and GetAllRangeStr returns
    ''' Nothing until SetModel runs.
    ''' </summary>
    Public Sub InitModel()
        Variable.Model = _MODEL.OTHER
    End Sub

    Public Sub InitMode()
        Variable.mode = 0
    End Sub

#End Region

#Region "##Settings##"

#Region "##Para"

    '機能毎パラメータ初期化関数作成

    Public Sub InitPara(ByVal func As Integer)
        ' Fills the four display slots with PARAMETER constants for the function's default layout,
        ' using OFF for slots the function cannot show. VT moves V and T into slots 0 and 1. An
        ' unknown func leaves para untouched. GetParameter() builds the matching layout for
        ' PARAMETER mode from paracmd indexes instead of enum constants.
        Select Case func
            Case _FUNCTION.RXVT
                Variable.para(0) = PARAMETER.R
                Variable.para(1) = PARAMETER.X
                Variable.para(2) = PARAMETER.V
                Variable.para(3) = PARAMETER.T
            Case _FUNCTION.RXT
                Variable.para(0) = PARAMETER.R
                Variable.para(1) = PARAMETER.X
                Variable.para(2) = PARAMETER.OFF
                Variable.para(3) = PARAMETER.T
            Case _FUNCTION.ZPVT
                Variable.para(0) = PARAMETER.Z
                Variable.para(1) = PARAMETER.PH
                Variable.para(2) = PARAMETER.V
                Variable.para(3) = PARAMETER.T
            Case _FUNCTION.ZPT
                Variable.para(0) = PARAMETER.Z
                Variable.para(1) = PARAMETER.PH
                Variable.para(2) = PARAMETER.OFF
                Variable.para(3) = PARAMETER.T
            Case _FUNCTION.VT
                Variable.para(0) = PARAMETER.V
                Variable.para(1) = PARAMETER.T
                Variable.para(2) = PARAMETER.OFF
                Variable.para(3) = PARAMETER.OFF
        End Select
    End Sub

#End Region

#Region "##BasicSetup設定"

    ''' <summary>
    ''' Resets only the cached settings; nothing is sent to the instrument, so the cache and the
    ''' device can differ until the values are written or read back. The range default comes from
    ''' GetInitRange, which uses the same constant as GetRange's offline branch.
    ''' </summary>
    Public Sub InitBasicSetup()
        Variable.freq = 1000
        Variable.speed_v = _SPEED.MED
        Variable.speed_z = _SPEED.MED
        Variable.range = GetInitRange()
        Variable.trig = _TRIG.IMM
        Variable.ave_num = 1         'アベレージ
        Variable.repeat_count = 1
        Variable.repeat_interval = 1
        Variable.repeat_unit = Variable.TIME_UNIT.Second
        Variable.dataout_enable = 0     'メモリー用に設定可否を追加　2014.4.8
        Variable.data_out = 1

    End Sub

#End Region

#Region "##Sweep設定"

    ''' <summary>
    ''' Returns the sweep settings to START_STOP mode with the first start-delay entry, parsed to an
    ''' integer. It clears sweep_config, loads the source-0 point defaults and clears the four
    ''' graph-colour slots.
    ''' </summary>
    Public Sub InitSweep()
        With Variable.Sweep
            .main_source = 0
            Variable.sweep_config = False
            .trig = 1
            .draw = 0
            .start_delaytime = Functions.StringToInteger(Variable.startdelayStr(0), False)
            .sub_source = 0
            .sweep_set_mode = _SWEEPNOMMODE.START_STOP
        End With
        ' main_source was set to 0 just above, so this call always loads the source-0 defaults.
        InitSweepPoint(Variable.Sweep.main_source)

        Variable.segmentsweep = 0

        Variable.graphcolor(0) = 0
        Variable.graphcolor(1) = 0
        Variable.graphcolor(2) = 0
        Variable.graphcolor(3) = 0
    End Sub

    ''' <summary>
    ''' Only source 0 has defaults; any other source leaves every stored point untouched. START_STOP
    ''' gets 41 log-scale points from 1000 down to 0.1. Center 505 with span 1000 covers 5 to 1005,
    ''' and start 1050 with step -10 ends at 650 after 40 steps.
    ''' </summary>
    Public Sub InitSweepPoint(ByVal source As Integer)
        Select Case source
            Case 0
                Variable.Sweep.sweep_num = 41
                Variable.Sweep.sweep1_start = 1000
                Variable.Sweep.sweep1_stop = 0.1
                Variable.Sweep.sweep1_scale = LOG_LIN.LOG
                Variable.Sweep.sweep2_center = 505
                Variable.Sweep.sweep2_span = 1000
                Variable.Sweep.sweep3_start = 1050
                Variable.Sweep.sweep3_step = -10
                Variable.Sweep.sweep4_point = 1000
                Variable.Sweep.sweep4_interval = 1
                Variable.Sweep.sweep4_timeunit = TIME_UNIT.Second
                'Sweep設定で記録されているパラメータが使用される
        End Select
    End Sub

#End Region

#End Region

#Region "##DetailSetup"

    ''' <summary>
    ''' Stores the four slot values exactly as given, with no range check and no instrument command.
    ''' The returned flag is False in every case.
    ''' </summary>
    Public Function SetParameter(ByVal val1 As Integer, ByVal val2 As Integer, ByVal val3 As Integer, ByVal val4 As Integer) As Boolean
        Dim bRet As Boolean = False

        '結果の表示パラメータ選択
        Variable.para(0) = val1
        Variable.para(1) = val2
        Variable.para(2) = val3
        Variable.para(3) = val4

        Return bRet
    End Function

    ''' <summary>
    ''' Rebuilds para_list with the paracmd indexes a parameter combo may offer for the current
    ''' function and analysis mode. A negative func, as GetFunction leaves after an unknown reply,
    ''' returns False before the list is cleared. In PARAMETER mode OFF comes first. In COLE2PLOT
    ''' only RXVT and RXT have entries, and RXT puts OFF last; every other combination leaves the
    ''' list empty but still returns True. A label missing from paracmd is added as -1.
    ''' </summary>
    Public Function GetParaList() As Boolean
        Dim bRet As Boolean = False

        If Variable.func < 0 Then
            bRet = False
            Return bRet
        End If

        Variable.para_list.Clear()

        '結果分類(0:4point,1:3point,2:4point Cole2Plot)
        Select Case Variable.mode_anal
            Case _MODE_ANALYZE.PARAMETER
                Select Case Variable.func
                    Case _FUNCTION.RXVT
                        Variable.para_list.Add(Array.IndexOf(Variable.paracmd, "OFF"))
                        Variable.para_list.Add(Array.IndexOf(Variable.paracmd, "R"))
                        Variable.para_list.Add(Array.IndexOf(Variable.paracmd, "X"))
                        Variable.para_list.Add(Array.IndexOf(Variable.paracmd, "V"))
                        Variable.para_list.Add(Array.IndexOf(Variable.paracmd, "T"))
                    Case _FUNCTION.RXT
                        Variable.para_list.Add(Array.IndexOf(Variable.paracmd, "OFF"))
                        Variable.para_list.Add(Array.IndexOf(Variable.paracmd, "R"))
                        Variable.para_list.Add(Array.IndexOf(Variable.paracmd, "X"))
                        Variable.para_list.Add(Array.IndexOf(Variable.paracmd, "T"))
                    Case _FUNCTION.ZPVT
                        Variable.para_list.Add(Array.IndexOf(Variable.paracmd, "OFF"))
                        Variable.para_list.Add(Array.IndexOf(Variable.paracmd, "Z"))
                        Variable.para_list.Add(Array.IndexOf(Variable.paracmd, "θ"))
                        Variable.para_list.Add(Array.IndexOf(Variable.paracmd, "V"))
                        Variable.para_list.Add(Array.IndexOf(Variable.paracmd, "T"))
                    Case _FUNCTION.ZPT
                        Variable.para_list.Add(Array.IndexOf(Variable.paracmd, "OFF"))
                        Variable.para_list.Add(Array.IndexOf(Variable.paracmd, "Z"))
                        Variable.para_list.Add(Array.IndexOf(Variable.paracmd, "θ"))
                        Variable.para_list.Add(Array.IndexOf(Variable.paracmd, "T"))
                    Case _FUNCTION.VT
                        Variable.para_list.Add(Array.IndexOf(Variable.paracmd, "OFF"))
                        Variable.para_list.Add(Array.IndexOf(Variable.paracmd, "V"))
                        Variable.para_list.Add(Array.IndexOf(Variable.paracmd, "T"))
                End Select
            Case _MODE_ANALYZE.COLE2PLOT
                Select Case Variable.func
                    Case _FUNCTION.RXVT
                        Variable.para_list.Add(Array.IndexOf(Variable.paracmd, "R"))
                        Variable.para_list.Add(Array.IndexOf(Variable.paracmd, "X"))
                        Variable.para_list.Add(Array.IndexOf(Variable.paracmd, "V"))
                        Variable.para_list.Add(Array.IndexOf(Variable.paracmd, "T"))
                    Case _FUNCTION.RXT
                        Variable.para_list.Add(Array.IndexOf(Variable.paracmd, "R"))
                        Variable.para_list.Add(Array.IndexOf(Variable.paracmd, "X"))
                        Variable.para_list.Add(Array.IndexOf(Variable.paracmd, "T"))
                        Variable.para_list.Add(Array.IndexOf(Variable.paracmd, "OFF"))
                End Select
        End Select

        bRet = True

        Return bRet
    End Function

    ''' <summary>
    ''' Copies the four slots out to the caller. The returned flag is False even though the copy
    ''' always happens.
    ''' </summary>
    Public Function GetParameter(ByRef para1 As Integer, ByRef para2 As Integer, ByRef para3 As Integer, ByRef para4 As Integer) As Boolean
        Dim bRet As Boolean = False

        '結果の表示パラメータ取得
        para1 = Variable.para(0)
        para2 = Variable.para(1)
        para3 = Variable.para(2)
        para4 = Variable.para(3)

        Return bRet
    End Function

    ''' <summary>
    ''' Resets para to the default layout for func and mode_anal, using indexes found in paracmd.
    ''' COLE2PLOT with RXT differs from PARAMETER mode: T goes to slot 2 and OFF to slot 3.
    ''' Combinations without a case keep the previous slots but still return True; only a negative
    ''' func returns False.
    ''' </summary>
    Public Function GetParameter() As Boolean
        Dim bRet As Boolean = False

        If Variable.func < 0 Then
            bRet = False
            Return bRet
        End If

        '結果分類(0:4point,1:3point,2:4point Cole2Plot)
        Select Case Variable.mode_anal
            Case _MODE_ANALYZE.PARAMETER
                Select Case Variable.func
                    Case _FUNCTION.RXVT
                        Variable.para(0) = Array.IndexOf(Variable.paracmd, "R")
                        Variable.para(1) = Array.IndexOf(Variable.paracmd, "X")
                        Variable.para(2) = Array.IndexOf(Variable.paracmd, "V")
                        Variable.para(3) = Array.IndexOf(Variable.paracmd, "T")
                    Case _FUNCTION.RXT
                        Variable.para(0) = Array.IndexOf(Variable.paracmd, "R")
                        Variable.para(1) = Array.IndexOf(Variable.paracmd, "X")
                        Variable.para(2) = Array.IndexOf(Variable.paracmd, "OFF")
                        Variable.para(3) = Array.IndexOf(Variable.paracmd, "T")
                    Case _FUNCTION.ZPVT
                        Variable.para(0) = Array.IndexOf(Variable.paracmd, "Z")
                        Variable.para(1) = Array.IndexOf(Variable.paracmd, "θ")
                        Variable.para(2) = Array.IndexOf(Variable.paracmd, "V")
                        Variable.para(3) = Array.IndexOf(Variable.paracmd, "T")
                    Case _FUNCTION.ZPT
                        Variable.para(0) = Array.IndexOf(Variable.paracmd, "Z")
                        Variable.para(1) = Array.IndexOf(Variable.paracmd, "θ")
                        Variable.para(2) = Array.IndexOf(Variable.paracmd, "OFF")
                        Variable.para(3) = Array.IndexOf(Variable.paracmd, "T")
                    Case _FUNCTION.VT
                        Variable.para(0) = Array.IndexOf(Variable.paracmd, "V")
                        Variable.para(1) = Array.IndexOf(Variable.paracmd, "T")
                        Variable.para(2) = Array.IndexOf(Variable.paracmd, "OFF")
                        Variable.para(3) = Array.IndexOf(Variable.paracmd, "OFF")
                End Select
            Case _MODE_ANALYZE.COLE2PLOT
                Select Case Variable.func
                    Case _FUNCTION.RXVT
                        Variable.para(0) = Array.IndexOf(Variable.paracmd, "R")
                        Variable.para(1) = Array.IndexOf(Variable.paracmd, "X")
                        Variable.para(2) = Array.IndexOf(Variable.paracmd, "V")
                        Variable.para(3) = Array.IndexOf(Variable.paracmd, "T")
                    Case _FUNCTION.RXT
                        Variable.para(0) = Array.IndexOf(Variable.paracmd, "R")
                        Variable.para(1) = Array.IndexOf(Variable.paracmd, "X")
                        Variable.para(2) = Array.IndexOf(Variable.paracmd, "T")
                        Variable.para(3) = Array.IndexOf(Variable.paracmd, "OFF")
                End Select
        End Select

        bRet = True

        Return bRet
    End Function

    ''' <summary>
    ''' Chooses the label array a parameter combo shows for the current function and analysis mode.
    ''' Anything unmatched, including every non-RX function in COLE2PLOT, falls back to
    ''' paralabel_All. ConvParaToComboIndex and ConvComboIndexToPara work against the same
    ''' per-function arrays.
    ''' </summary>
    Public Function GetParaStr() As String()

        Select Case Variable.mode_anal
            Case _MODE_ANALYZE.PARAMETER
                Select Case Variable.func
                    Case _FUNCTION.RXVT
                        Return Variable.paralabel_RV
                    Case _FUNCTION.RXT
                        Return Variable.paralabel_R
                    Case _FUNCTION.ZPVT
                        Return Variable.paralabel_ZV
                    Case _FUNCTION.ZPT
                        Return Variable.paralabel_Z
                    Case _FUNCTION.VT
                        Return Variable.paralabel_V
                    Case Else
                        Return Variable.paralabel_All
                End Select
            Case _MODE_ANALYZE.COLE2PLOT
                Select Case Variable.func
                    Case _FUNCTION.RXVT
                        Return Variable.paralabel_RV
                    Case _FUNCTION.RXT
                        Return Variable.paralabel_R
                    Case Else
                        Return Variable.paralabel_All
                End Select
            Case Else
                Return Variable.paralabel_All
        End Select


    End Function

    ''' <summary>
    ''' no indexes the unit table directly. ja-JP selects the Japanese table and every other
    ''' language the US table. no is passed ByRef but never changed.
    ''' </summary>
    Public Function GetParaUnitStr(ByRef no As Integer) As String

        Select Case Variable.aplilang
            Case "ja-JP"
                Return Variable.unitStr_JP(no)
            Case "en-US"
                Return Variable.unitStr_US(no)
            Case Else
                Return Variable.unitStr_US(no)
        End Select

    End Function

    ''' <summary>
    ''' Same language choice as GetParaUnitStr, applied to the second pair of unit tables.
    ''' </summary>
    Public Function GetParaUnitStr2(ByRef no As Integer) As String

        Select Case Variable.aplilang
            Case "ja-JP"
                Return Variable.unitStr2_JP(no)
            Case "en-US"
                Return Variable.unitStr2_US(no)
            Case Else
                Return Variable.unitStr2_US(no)
        End Select

    End Function

    ''' <summary>
    ''' Looks the label up in paralabel_All and uses that position in the unit table, so each unit
    ''' table has to stay parallel to paralabel_All. An unknown label returns an empty string
    ''' instead of indexing with -1.
    ''' </summary>
    Public Function GetParaUnitStr(ByVal paraStr As String) As String
        Dim strRet As String = ""

        Dim idx As Integer = Array.IndexOf(Variable.paralabel_All, paraStr)
        If idx >= 0 Then
            Select Case Variable.aplilang
                Case "ja-JP"
                    strRet = Variable.unitStr_JP(idx)
                Case "en-US"
                    strRet = Variable.unitStr_US(idx)
                Case Else
                    strRet = Variable.unitStr_US(idx)
            End Select
        End If

        Return strRet
    End Function

    ''' <summary>
    ''' Label-based variant for the second unit tables, with the same parallel-array rule and the
    ''' same empty result for an unknown label.
    ''' </summary>
    Public Function GetParaUnitStr2(ByVal paraStr As String) As String
        Dim strRet As String = ""

        '返却値に単位を入れる
        Dim idx As Integer = Array.IndexOf(Variable.paralabel_All, paraStr)
        If idx >= 0 Then
            Select Case Variable.aplilang
                Case "ja-JP"
                    strRet = Variable.unitStr2_JP(idx)
                Case "en-US"
                    strRet = Variable.unitStr2_US(idx)
                Case Else
                    strRet = Variable.unitStr2_US(idx)
            End Select
        End If

        Return strRet
    End Function

    ''' <summary>
    ''' Modes 0 and 1 both give 3. Any other mode returns the Integer default 0, because iRet is
    ''' never assigned in that case.
    ''' </summary>
    Public Function GetMaxParameter() As Integer
        Dim iRet As Integer

        Select Case Variable.mode
            Case 0
                iRet = 3
            Case 1
                iRet = 3
        End Select

        Return iRet
    End Function

#End Region

#Region "#Source"

    ''' <summary>
    ''' Builds the ascending list of frequencies the instrument accepts, stored as integer
    ''' millihertz (Hz x 1000). The steps are 0.01 to 0.99 Hz by 0.01 (99 values), 1.0 to 9.9 by 0.1
    ''' (90), 10 to 99 by 1 (90), 100 to 990 by 10 (90), 1000 to 9990 by 10 (900), and then 10000,
    ''' which gives 1270 entries. Any Model other than 0 leaves the list empty, and GetApproxValue
    ''' cannot then be used.
    ''' </summary>
    Public Function SetConfigurableFreq(ByVal val As Integer) As Boolean
        Dim i As Integer
        Dim temp As Double
        ' The list is cleared first so that repeated calls, for example after SetModel changes
        ' Model, do not append a second copy. GetApproxValue's binary search needs a single
        ' ascending list.
        ConfigurableFreq1000_BT4560.Clear()
        Select Case Variable.Model
            Case _MODEL.BT4560
                temp = 0.01
                For i = 1 To 99
                    ' temp collects binary floating-point drift over many additions. Scaling to
                    ' millihertz and rounding to an integer removes it: a drifted 0.29999999999
                    ' still becomes 300, so the entries stay exact and comparable.
                    ConfigurableFreq1000_BT4560.Add(CInt(Math.Round((temp * 1000), 0, MidpointRounding.AwayFromZero)))
                    temp = temp + 0.01
                Next

                ' Each loop begins where the previous one stopped: temp is about 1 after the first
                ' loop, 10 after the second, 100 after the third and 1000 after the fourth.
                For i = 1 To 90
                    ConfigurableFreq1000_BT4560.Add(CInt(Math.Round((temp * 1000), 0, MidpointRounding.AwayFromZero)))
                    temp = temp + 0.1
                Next

                For i = 1 To 90
                    ConfigurableFreq1000_BT4560.Add(CInt(Math.Round((temp * 1000), 0, MidpointRounding.AwayFromZero)))
                    temp = temp + 1
                Next

                For i = 1 To 90
                    ConfigurableFreq1000_BT4560.Add(CInt(Math.Round((temp * 1000), 0, MidpointRounding.AwayFromZero)))
                    temp = temp + 10
                Next

                ' The 900 steps of 10 from 1000 leave temp at 10000, which the final Add appends
                ' as the top entry.
                For i = 1 To 900
                    ConfigurableFreq1000_BT4560.Add(CInt(Math.Round((temp * 1000), 0, MidpointRounding.AwayFromZero)))
                    temp = temp + 10
                Next

                ConfigurableFreq1000_BT4560.Add(CInt(Math.Round((temp * 1000), 0, MidpointRounding.AwayFromZero)))
            Case _MODEL.OTHER

        End Select

        Return True
    End Function

#End Region

#Region "#System"

    ''' <summary>
    ''' In offline mode, where connect_instrument is False, the instrument counts as connected
    ''' without any traffic. Otherwise the QPID reply has to equal one of three model names exactly;
    ''' SetModel, by contrast, searches the ID for substrings. A failed exchange returns False.
    ''' </summary>
    Public Function CheckConnection() As Boolean
        Dim bRet As Boolean = False
        Dim model As String = ""

        If Not connect_instrument Then
            Return True
        End If

        bRet = WriteReadDataTest("QPID", model, TimeoutCheckConnection)
        If bRet Then
            'モデル(model)の判定
            If Not model = "BT4560" And Not model = "BT4560-50" And Not model = "XE505" Then
                bRet = False
            End If
        End If

        Return bRet
    End Function

    ''' <summary>
    ''' Checks only that the serial port object exists and is open. Nothing is sent, so an
    ''' instrument that does not answer on an open port still passes.
    ''' </summary>
    Public Function CheckPhysicalConnection() As Boolean
        Dim bRet As Boolean = False

        If Not IsNothing(SerialPort.comPort) Then
            If Not SerialPort.comPort.IsOpen Then
                bRet = False
            Else
                bRet = True
            End If
        Else
            bRet = False
        End If
        Return bRet
    End Function

    ''' <summary>
    ''' Reports only whether the ID exchange succeeded, without looking at the reply. It uses the
    ''' unlimited timeout, so it blocks until the instrument answers or the exchange fails.
    ''' </summary>
    Public Function CheckConnectionWait() As Boolean
        Dim bRet As Boolean = False
        Dim model As String = ""


        bRet = WriteReadDataTest("*IDN?", model, TimeoutForever)
        Return bRet
    End Function
#End Region

#Region "#Source"

    ''' <summary>
    ''' Follows the module's set cycle. An unchanged func returns True without traffic; otherwise
    ''' the command is sent, checked for errors and read back through GetFunction, so func holds the
    ''' instrument's answer.
    ''' </summary>
    Public Function SetFunction(ByVal val As Integer) As Boolean
        Dim bRet As Boolean = False

        '測定:RWモード
        If Not Variable.func = val Then
            '測定:RWモード設定　:FUNC
            WriteData(":FUNC " & Variable.funcStr(val))
            bRet = CheckCommandErr()
            If bRet Then
                GetFunction()
            Else
                'コマンドエラー時の処理(Windowsメッセージ)
                MsgBox(My.Resources.ErrSetfunction)
            End If
        Else
            bRet = True
        End If

        Return bRet
    End Function

    ''' <summary>
    ''' In offline mode func is set to RXVT without a query. A reply that is not in funcStr leaves
    ''' func at -1, and GetParaList and GetParameter() then return False.
    ''' </summary>
    Public Function GetFunction() As Boolean
        Dim bRet As Boolean = False
        Dim str As String = ""

        If Not connect_instrument Then
            Variable.func = _FUNCTION.RXVT
            bRet = True
            Return bRet
        End If

        '測定:RWモード読取　:FUNC
        WriteReadData(":FUNC?", str, TimeoutDefault)
        bRet = CheckCommandErr()
        If bRet Then
            Variable.func = Array.IndexOf(Variable.funcStr, str)
        Else
            'コマンドエラー時の処理(Windowsメッセージ)
            MsgBox(My.Resources.ErrGetfunction)
        End If

        Return bRet
    End Function

    ''' <summary>
    ''' The cache is compared exactly as a Double. The value is sent with two decimals in the
    ''' invariant culture, so the separator is always a period; for example 1234.5 goes out as
    ''' 1234.50. The frequency the instrument actually uses is read back into freq.
    ''' </summary>
    Public Function SetFreq(ByVal val As Double) As Boolean
        Dim bRet As Boolean = False

        If Not Variable.freq = val Then
            '測定周波数設定　:FREQ
            WriteData(":FREQ " & val.ToString("F2", CultureInfo.InvariantCulture))
            bRet = CheckCommandErr()
            If bRet Then
                GetFreq()
            Else
                'コマンドエラー時の処理(Windowsメッセージ)
                MsgBox(My.Resources.ErrSetfreq)
            End If
        Else
            bRet = True
        End If

        Return bRet
    End Function

    ''' <summary>
    ''' Offline mode sets 1000, the same default as InitBasicSetup. eRet is filled by the parse but
    ''' not consulted, so freq takes whatever StringToDouble returns for the reply.
    ''' </summary>
    Public Function GetFreq() As Boolean
        Dim bRet As Boolean = False
        Dim str As String = ""
        Dim eRet As Boolean

        If Not connect_instrument Then
            Variable.freq = 1000
            bRet = True
            Return bRet
        End If

        '測定周波数読取　:FREQ
        WriteReadData(":FREQ?", str, TimeoutDefault)
        bRet = CheckCommandErr()
        If bRet Then
            Variable.freq = Functions.StringToDouble(str, eRet)
        Else
            'コマンドエラー時の処理(Windowsメッセージ)
            MsgBox(My.Resources.ErrGetfreq)
        End If

        Return bRet
    End Function

    ''' <summary>
    ''' Tests whether the instrument accepts both ends of a frequency range by sending them, max
    ''' first and then min. A bound outside 0.01 to 10000 Hz fails before anything is sent. On
    ''' success the instrument is left at min_freq and freq is refreshed to match. A command error
    ''' returns False at once without refreshing freq, so the cache may then differ from the device.
    ''' </summary>
    Public Function CheckFreqSet(ByVal max_freq As Double, ByVal min_freq As Double) As Boolean
        Dim bRet As Boolean = True


        '測定周波数のMAXとMINでの登録可否チェック
        If max_freq < 0.01 Or max_freq > 10000 Then
            bRet = False
        End If
        If min_freq < 0.01 Or min_freq > 10000 Then
            bRet = False
        End If

        If bRet = False Then
            Return bRet
        End If

        '測定周波数設定　:FREQ
        WriteData(":FREQ " & max_freq.ToString("F2", CultureInfo.InvariantCulture))
        bRet = CheckCommandErr()
        If bRet = False Then
            Return bRet
        End If

        '測定周波数設定　:FREQ
        WriteData(":FREQ " & min_freq.ToString("F2", CultureInfo.InvariantCulture))
        bRet = CheckCommandErr()
        If bRet Then
            '測定周波数読取　:FREQ
            GetFreq()
        Else
            Return bRet
        End If

        Return True
    End Function

    ''' <summary>
    ''' The model in the first Case accepts 0.01 to 10000 Hz in every range_mode. Every other model
    ''' value is limited to 0.1 to 1050 Hz, so 5000 passes only for the first.
    ''' </summary>
    Public Function CheckFreq(ByVal val As Double, ByVal model As Integer) As Boolean
        Dim bRet As Boolean = False

        Select Case model
            Case _MODEL.BT4560
                'BT4560の範囲0.01Hz～10000Hz(3桁)
                If Variable.range_mode = 0 Or Variable.range_mode = 1 Then
                    If 0.01 <= val And val <= 10000 Then
                        bRet = True
                    End If
                Else
                    If 0.01 <= val And val <= 10000 Then
                        bRet = True
                    End If
                End If
            Case Else
                If 0.1 <= val And val <= 1050 Then
                    bRet = True
                End If
        End Select

        Return bRet
    End Function

    ''' <summary>
    ''' Checks the size of a sweep step, not its sign, so the default step of -10 is tested as 10
    ''' and passes. Both model branches use 0.01 to 1050.
    ''' </summary>
    Public Function CheckStepFreq(ByVal val As Double, ByVal model As Integer) As Boolean
        Dim bRet As Boolean = False
        Dim valStep As Double = 0


        valStep = Math.Abs(val)

        Select Case model
            Case _MODEL.BT4560
                'BT4560の範囲0.01Hz～1050Hz(3桁)
                If 0.01 <= valStep And valStep <= 1050 Then
                    bRet = True
                End If
            Case Else
                'BT4560の範囲0.01Hz～1050Hz(3桁)
                If 0.01 <= valStep And valStep <= 1050 Then
                    bRet = True
                End If
        End Select

        Return bRet
    End Function

    ''' <summary>
    ''' Both branches accept -5.1 to 5.1 inclusive, so the model argument does not change the
    ''' result.
    ''' </summary>
    Public Function CheckV(ByVal val As Double, ByVal model As Integer) As Boolean
        Dim bRet As Boolean = False

        Select Case model
            Case _MODEL.BT4560
                'BT4560の範囲:-5.1V～5.1V(9桁)
                If -5.1 <= val And val <= 5.1 Then
                    bRet = True
                End If
            Case Else
                If -5.1 <= val And val <= 5.1 Then
                    bRet = True
                End If
        End Select

        Return bRet
    End Function

    ''' <summary>
    ''' The limits depend on _range: 0, 1 and 2 have upper limits of 3.6, 12 and 120, and zero
    ''' itself is excluded. Any other _range returns False, and the model makes no difference.
    ''' </summary>
    Public Function CheckZ(ByVal val As Double, ByVal _range As Integer, ByVal model As Integer) As Boolean
        Dim bRet As Boolean = False

        Select Case model
            Case _MODEL.BT4560
                Select Case _range
                    Case 0
                        'BT4560の範囲　0Ω < Z ≦ 3.6Ω(レンジ＝1) (9桁)
                        If 0 < val And val <= 3.6 Then
                            bRet = True
                        End If
                    Case 1
                        'BT4560の範囲　0Ω < Z ≦ 12Ω(レンジ＝2) (9桁)
                        If 0 < val And val <= 12 Then
                            bRet = True
                        End If
                    Case 2
                        'BT4560の範囲　0Ω < Z ≦ 120Ω(レンジ=5) (9桁)
                        If 0 < val And val <= 120 Then
                            bRet = True
                        End If
                End Select
            Case Else
                Select Case _range
                    Case 0
                        If 0 < val And val <= 3.6 Then
                            bRet = True
                        End If
                    Case 1
                        If 0 < val And val <= 12 Then
                            bRet = True
                        End If
                    Case 2
                        If 0 < val And val <= 120 Then
                            bRet = True
                        End If
                End Select
        End Select

        Return bRet
    End Function

    ''' <summary>
    ''' Accepts -180 to 180 inclusive for every model.
    ''' </summary>
    Public Function CheckPH(ByVal val As Double, ByVal model As Integer) As Boolean
        Dim bRet As Boolean = False

        Select Case model
            Case _MODEL.BT4560
                'BT4560の範囲:-180°～180° (9桁)
                If -180 <= val And val <= 180 Then
                    bRet = True
                End If
            Case Else
                If -180 <= val And val <= 180 Then
                    bRet = True
                End If
        End Select
        Return bRet
    End Function

    ''' <summary>
    ''' bSensor chooses between 0 to 40 and -10 to 60, both inclusive, and the model makes no
    ''' difference.
    ''' </summary>
    Public Function CheckT(ByVal val As Double, ByVal bSensor As Boolean, ByVal model As Integer) As Boolean
        Dim bRet As Boolean = False

        Select Case model
            Case _MODEL.BT4560
                If bSensor = False Then
                    'BT4560の範囲:0℃～40℃ (9桁)
                    If 0 <= val And val <= 40 Then
                        bRet = True
                    End If
                ElseIf bSensor = True Then
                    'BT4560の範囲:-10℃～60℃ (9桁)
                    If -10 <= val And val <= 60 Then
                        bRet = True
                    End If
                End If
            Case Else
                If bSensor = False Then
                    If 0 <= val And val <= 40 Then
                        bRet = True
                    End If
                ElseIf bSensor = True Then
                    If -10 <= val And val <= 60 Then
                        bRet = True
                    End If
                End If
        End Select
        Return bRet
    End Function

    ''' <summary>
    ''' The lower limits are negative and grow with the range: -0.1, -0.3 and -3 for _range 0, 1 and
    ''' 2, with the same upper limits as CheckZ. Other _range values fail.
    ''' </summary>
    Public Function CheckR(ByVal val As Double, ByVal _range As Integer, ByVal model As Integer) As Boolean
        Dim bRet As Boolean = False

        Select Case model
            Case _MODEL.BT4560
                Select Case _range
                    Case 0
                        'BT4560の範囲:-0.1Ω～3.6Ω(レンジ＝1) (9桁)
                        If -0.1 <= val And val <= 3.6 Then
                            bRet = True
                        End If
                    Case 1
                        'BT4560の範囲:-0.3Ω～12Ω(レンジ＝2) (9桁)
                        If -0.3 <= val And val <= 12 Then
                            bRet = True
                        End If
                    Case 2
                        'BT4560の範囲:-3Ω～120Ω(レンジ=5) (9桁)
                        If -3 <= val And val <= 120 Then
                            bRet = True
                        End If
                End Select
            Case Else
                Select Case _range
                    Case 0
                        If -0.1 <= val And val <= 3.6 Then
                            bRet = True
                        End If
                    Case 1
                        If -0.3 <= val And val <= 12 Then
                            bRet = True
                        End If
                    Case 2
                        If -3 <= val And val <= 120 Then
                            bRet = True
                        End If
                End Select
        End Select

        Return bRet
    End Function

    ''' <summary>
    ''' Symmetric limits of 3.6, 12 and 120 for _range 0, 1 and 2. Other _range values fail.
    ''' </summary>
    Public Function CheckX(ByVal val As Double, ByVal _range As Integer, ByVal model As Integer) As Boolean
        Dim bRet As Boolean = False

        Select Case model
            Case _MODEL.BT4560
                Select Case _range
                    Case 0
                        'BT4560の範囲:-3.6Ω～3.6Ω(レンジ＝1) (9桁)
                        If -3.6 <= val And val <= 3.6 Then
                            bRet = True
                        End If
                    Case 1
                        'BT4560の範囲:-12Ω～12Ω(レンジ＝2) (9桁)
                        If -12 <= val And val <= 12 Then
                            bRet = True
                        End If
                    Case 2
                        'BT4560の範囲:-120Ω～120Ω(レンジ=5) (9桁)
                        If -120 <= val And val <= 120 Then
                            bRet = True
                        End If
                End Select
            Case Else
                Select Case _range
                    Case 0
                        If -3.6 <= val And val <= 3.6 Then
                            bRet = True
                        End If
                    Case 1
                        If -12 <= val And val <= 12 Then
                            bRet = True
                        End If
                    Case 2
                        If -120 <= val And val <= 120 Then
                            bRet = True
                        End If
                End Select
        End Select

        Return bRet
    End Function

    ''' <summary>
    ''' val indexes rangecmd. When val already equals the cache nothing is sent and the result is
    ''' False. After a successful write, GetRange reads back the range the instrument took.
    ''' </summary>
    Public Function SetRange(ByVal val As Integer) As Boolean
        Dim bRet As Boolean = False

        If Not Variable.range = val Then
            '測定レンジ設定　:RANG
            WriteData(":RANG " & Variable.rangecmd(val))
            bRet = CheckCommandErr()
            If bRet Then
                GetRange()
            Else
                'コマンドエラー時の処理(Windowsメッセージ)
                MsgBox(My.Resources.ErrSetrange)

            End If
        End If

        Return bRet
    End Function

    ''' <summary>
    ''' Offline mode sets mohm_100, the same value GetInitRange returns. A reply that GetRangeSub
    ''' cannot match turns a successful exchange into False, shows the same message as a command
    ''' error and leaves range unchanged.
    ''' </summary>
    Public Function GetRange() As Boolean
        Dim bRet As Boolean = False
        Dim range As String = ""

        If Not connect_instrument Then
            Variable.range = _RANGE_VAL.mohm_100
            bRet = True
            Return bRet
        End If

        '測定レンジ読取　:RANG
        WriteReadData(":RANG?", range, TimeoutDefault)
        bRet = CheckCommandErr()
        If bRet Then
            Dim ret As Integer = GetRangeSub(range)
            If Not ret < 0 Then
                Variable.range = ret
            Else
                bRet = False
                'コマンドエラー時の処理(Windowsメッセージ)
                MsgBox(My.Resources.ErrGetrange)
            End If
        Else
            'コマンドエラー時の処理(Windowsメッセージ)
            MsgBox(My.Resources.ErrGetrange)
        End If

        Return bRet
    End Function

    ''' <summary>
    ''' Parses the reply and each of the seven rangecmd entries with StringToDouble and compares the
    ''' numbers rather than the text. The first equal entry gives its index, and no match gives -1.
    ''' The comparison is exact Double equality, so both strings have to parse to the same value.
    ''' </summary>
    Private Function GetRangeSub(ByVal strVal As String) As Integer
        Dim intRet As Integer = -1
        Dim bRet As Boolean
        Dim replyValue As Double
        Dim rangeValue As Double
        replyValue = Functions.StringToDouble(strVal, bRet)

        rangeValue = Functions.StringToDouble(Variable.rangecmd(0), bRet)
        If replyValue = rangeValue Then
            intRet = 0
            Return intRet
        End If

        rangeValue = Functions.StringToDouble(Variable.rangecmd(1), bRet)
        If replyValue = rangeValue Then
            intRet = 1
            Return intRet
        End If

        rangeValue = Functions.StringToDouble(Variable.rangecmd(2), bRet)
        If replyValue = rangeValue Then
            intRet = 2
            Return intRet
        End If

        rangeValue = Functions.StringToDouble(Variable.rangecmd(3), bRet)
        If replyValue = rangeValue Then
            intRet = 3
            Return intRet
        End If

        rangeValue = Functions.StringToDouble(Variable.rangecmd(4), bRet)
        If replyValue = rangeValue Then
            intRet = 4
            Return intRet
        End If

        rangeValue = Functions.StringToDouble(Variable.rangecmd(5), bRet)
        If replyValue = rangeValue Then
            intRet = 5
            Return intRet
        End If

        rangeValue = Functions.StringToDouble(Variable.rangecmd(6), bRet)
        If replyValue = rangeValue Then
            intRet = 6
            Return intRet
        End If

        Return intRet
    End Function

    ''' <summary>
    ''' Shared default for InitBasicSetup; GetRange's offline branch uses the same constant
    ''' directly.
    ''' </summary>
    Public Function GetInitRange() As Integer
        Return _RANGE_VAL.mohm_100
    End Function

    ''' <summary>
    ''' Only the model in the first Case has range labels; any other Model yields an empty string.
    ''' no has to be a valid index into the label table.
    ''' </summary>
    Public Function GetRangeStr(ByVal no As Integer) As String

        If Not Variable.Model = _MODEL.BT4560 Then
            Return ""
        End If

        Select Case Variable.aplilang
            Case "ja-JP"
                Return Variable.rangeStr_JP_BT4560(no)
            Case "en-US"
                Return Variable.rangeStr_US_BT4560(no)
            Case Else
                Return Variable.rangeStr_US_BT4560(no)
        End Select

    End Function

    ''' <summary>
    ''' Returns Nothing rather than an empty array for other models, so callers have to test for
    ''' Nothing before using the result.
    ''' </summary>
    Public Function GetAllRangeStr() As String()
        If Not Variable.Model = _MODEL.BT4560 Then
            Return Nothing
        End If

        Select Case Variable.aplilang
            Case "ja-JP"
                Return Variable.rangeStr_JP_BT4560
            Case "en-US"
                Return Variable.rangeStr_US_BT4560
            Case Else
                Return Variable.rangeStr_US_BT4560
        End Select

    End Function

    ''' <summary>
    ''' Same as GetAllRangeStr, but tests the model passed in instead of Variable.Model, so labels
    ''' can be fetched for a model that is not yet the current one.
    ''' </summary>
    Public Function GetAllRangeStr2(ByVal model As Integer) As String()
        If Not model = _MODEL.BT4560 Then
            Return Nothing
        End If

        Select Case Variable.aplilang
            Case "ja-JP"
                Return Variable.rangeStr_JP_BT4560
            Case "en-US"
                Return Variable.rangeStr_US_BT4560
            Case Else
                Return Variable.rangeStr_US_BT4560
        End Select

    End Function

    ''' <summary>
    ''' The voltage range is handled only in SP_100V and SP_100V_EXTR modes. In any other mode the
    ''' call returns True without sending. Inside those modes an unchanged value returns False
    ''' without traffic, and a change is read back through GetVRange.
    ''' </summary>
    Public Function SetVRange(ByVal val As Integer) As Boolean

        If Not (Variable.range_mode = _RANGE_MODE.SP_100V Or Variable.range_mode = _RANGE_MODE.SP_100V_EXTR) Then
            Return True
        End If

        Dim bRet As Boolean = False
        If Not Variable.vrange = val Then

            WriteData(":VOLT:RANG " & Variable.rangeVcmd(val))
            bRet = CheckCommandErr()
            If bRet Then
                GetVRange()
            Else
                'コマンドエラー時の処理(Windowsメッセージ)
                MsgBox(My.Resources.ErrSetrange)

            End If
        End If

        Return bRet

    End Function

    ''' <summary>
    ''' Outside the two special modes vrange is forced to 0, and in offline mode it is set to 1.
    ''' Otherwise the reply has to match one of the two rangeVcmd entries, or the call fails with
    ''' the range error message.
    ''' </summary>
    Public Function GetVRange() As Boolean

        If Not (Variable.range_mode = _RANGE_MODE.SP_100V Or Variable.range_mode = _RANGE_MODE.SP_100V_EXTR) Then
            Variable.vrange = 0
            Return True
        End If

        Dim bRet As Boolean = False
        Dim range As String = ""

        If Not connect_instrument Then
            Variable.vrange = 1
            bRet = True
            Return bRet
        End If

        '測定レンジ読取　:RANG
        WriteReadData(":VOLT:RANG?", range, TimeoutDefault)
        bRet = CheckCommandErr()
        If bRet Then
            Dim val As Integer = GetVRangeSub(range)
            If Not val < 0 Then
                Variable.vrange = val
            Else
                bRet = False
                'コマンドエラー時の処理(Windowsメッセージ)
                MsgBox(My.Resources.ErrGetrange)
            End If
        Else
            'コマンドエラー時の処理(Windowsメッセージ)
            MsgBox(My.Resources.ErrGetrange)
        End If

        Return bRet
    End Function

    ''' <summary>
    ''' Matches the reply numerically against the two rangeVcmd entries, as GetRangeSub does for
    ''' rangecmd. Returns -1 when neither entry matches.
    ''' </summary>
    Private Function GetVRangeSub(ByVal strVal As String) As Integer
        Dim intRet As Integer = -1
        Dim bRet As Boolean
        Dim replyValue As Double
        Dim rangeValue As Double

        replyValue = Functions.StringToDouble(strVal, bRet)

        rangeValue = Functions.StringToDouble(Variable.rangeVcmd(0), bRet)
        If replyValue = rangeValue Then
            intRet = 0
            Return intRet
        End If

        rangeValue = Functions.StringToDouble(Variable.rangeVcmd(1), bRet)
        If replyValue = rangeValue Then
            intRet = 1
            Return intRet
        End If

        Return intRet
    End Function

    ''' <summary>
    ''' vz selects both the cached value to compare (speed_v or speed_z) and the speedVZ token to
    ''' send, so one call changes one of the two speeds. The command carries that token and
    ''' speedStr(val) separated by a comma. An unchanged speed sends nothing and returns False.
    ''' </summary>
    Public Function SetSpeed(ByVal vz As Integer, ByVal val As Integer) As Boolean
        Dim bRet As Boolean = False

        Dim currentSpeed As Integer
        If vz = _SPEED_PARAM.V Then
            currentSpeed = Variable.speed_v
        Else
            currentSpeed = Variable.speed_z
        End If

        If Not currentSpeed = val Then
            WriteData(":SAMP:RATE " & Variable.speedVZ(vz) & "," & Variable.speedStr(val))
            bRet = CheckCommandErr()
            If bRet Then
                GetSpeed(vz)
            Else
                'コマンドエラー時の処理(Windowsメッセージ)
                MsgBox(My.Resources.ErrSetacspeed)
            End If
        End If

        Return bRet
    End Function

    ''' <summary>
    ''' The reply is mapped by its position in speedStr: entry 0 is FAST, 1 is MED and 2 is SLOW, so
    ''' speedStr has to keep that order. A reply that matches none of them leaves both caches
    ''' unchanged and still returns True.
    ''' </summary>
    Public Function GetSpeed(ByVal vz As Integer) As Boolean
        Dim bRet As Boolean = False
        Dim speed As String = ""

        WriteReadData(":SAMP:RATE? " & Variable.speedVZ(vz), speed, TimeoutDefault)
        bRet = CheckCommandErr()
        If bRet Then

            Select Case speed
                Case Variable.speedStr(0)
                    If vz = _SPEED_PARAM.V Then
                        Variable.speed_v = _SPEED.FAST
                    Else
                        Variable.speed_z = _SPEED.FAST
                    End If
                Case Variable.speedStr(1)
                    If vz = _SPEED_PARAM.V Then
                        Variable.speed_v = _SPEED.MED
                    Else
                        Variable.speed_z = _SPEED.MED
                    End If
                Case Variable.speedStr(2)
                    If vz = _SPEED_PARAM.V Then
                        Variable.speed_v = _SPEED.SLOW
                    Else
                        Variable.speed_z = _SPEED.SLOW
                    End If
            End Select

        Else
            'コマンドエラー時の処理(Windowsメッセージ)
            MsgBox(My.Resources.ErrGetacspeed)
        End If

        Return bRet
    End Function

#End Region

#Region "#Trig"

    ''' <summary>
    ''' Same set-and-read-back cycle. GetTrig maps trigStr(0) back to IMM and trigStr(1) to EXT, and
    ''' an unchanged value returns False without traffic.
    ''' </summary>
    Public Function SetTrig(ByVal val As Integer) As Boolean
        Dim bRet As Boolean = False
        '測定トリッガー設定　:TRIG
        If Not Variable.trig = val Then
            WriteData(":TRIG:SOUR " & Variable.trigStr(val))
            bRet = CheckCommandErr()
            If bRet Then
                GetTrig()
            Else
                'コマンドエラー時の処理(Windowsメッセージ)
                MsgBox(My.Resources.ErrSettrig)
            End If
        End If
        Return bRet
    End Function

    Public Function GetTrig() As Boolean
        Dim bRet As Boolean = False
        Dim trig As String = ""

        '測定トリッガー読取　:TRIG
        WriteReadData(":TRIG:SOUR?", trig, TimeoutDefault)
        bRet = CheckCommandErr()
        If bRet Then
            Select Case trig
                Case Variable.trigStr(0)
                    Variable.trig = _TRIG.IMM
                Case Variable.trigStr(1)
                    Variable.trig = _TRIG.EXT
            End Select

        Else
            'コマンドエラー時の処理(Windowsメッセージ)
            MsgBox(My.Resources.ErrGettrig)
        End If

        Return bRet
    End Function

    ''' <summary>
    ''' Identical to SetTrig, except that the read-back in GetTrigWait uses the unlimited timeout
    ''' and so blocks until the instrument answers.
    ''' </summary>
    Public Function SetTrigWait(ByVal val As Integer) As Boolean
        Dim bRet As Boolean = False
        '測定トリッガー設定　:TRIG

        If Not Variable.trig = val Then
            WriteData(":TRIG:SOUR " & Variable.trigStr(val))
            bRet = CheckCommandErr()
            If bRet Then
                GetTrigWait()
            Else
                'コマンドエラー時の処理(Windowsメッセージ)
                MsgBox(My.Resources.ErrSettrig)
            End If
        End If

        Return bRet
    End Function

    Public Function GetTrigWait() As Boolean
        Dim bRet As Boolean = False
        Dim trig As String = ""

        '測定トリッガー読取　:TRIG
        WriteReadData(":TRIG:SOUR?", trig, TimeoutForever)
        bRet = CheckCommandErr()
        If bRet Then
            Select Case trig
                Case Variable.trigStr(0)
                    Variable.trig = _TRIG.IMM
                Case Variable.trigStr(1)
                    Variable.trig = _TRIG.EXT
            End Select

        Else
            'コマンドエラー時の処理(Windowsメッセージ)
            MsgBox(My.Resources.ErrGettrig)
        End If

        Return bRet
    End Function

#End Region

#Region "#Average"

    ''' <summary>
    ''' val is a Decimal compared with the cached ave_num and sent with no decimal places in the
    ''' invariant culture. An unchanged count sends nothing and returns False.
    ''' </summary>
    Public Function SetAveNum(ByVal val As Decimal) As Boolean
        Dim bRet As Boolean = False
        If Not Variable.ave_num = val Then
            'アベレージ数　2014.4.8
            '測定平均化回数設定　:CALC:AVER
            WriteData("CALC:AVER " & val.ToString("F0", CultureInfo.InvariantCulture))
            bRet = CheckCommandErr()
            If bRet Then
                GetAveNum()
            Else
                'コマンドエラー時の処理(Windowsメッセージ)
                MsgBox(My.Resources.ErrSetacaverage)
            End If
        End If
        Return bRet
    End Function

    ''' <summary>
    ''' On success ave_num holds the number in the reply.
    ''' </summary>
    Public Function GetAveNum() As Boolean
        Dim bRet As Boolean = False
        Dim str As String = ""

        '測定平均化回数設定読取　:CALC:AVER
        WriteReadData("CALC:AVER?", str, TimeoutDefault)
        bRet = CheckCommandErr()
        If bRet Then
            Variable.ave_num = Functions.StringToInteger(str)
        Else
            'コマンドエラー時の処理(Windowsメッセージ)
            MsgBox(My.Resources.ErrGetacaverage)
        End If

        Return bRet
    End Function

#End Region

#Region "#Data"


    ''' <summary>
    ''' val indexes onoffStr. The read-back maps onoffStr(0) to 0 and onoffStr(1) to 1, and any
    ''' other reply leaves data_out as it was.
    ''' </summary>
    Public Function SetDataout(ByVal val As Integer) As Boolean
        Dim bRet As Boolean = False
        '記録データ出力　:SYST:DATA
        If Not Variable.data_out = val Then
            WriteData(":SYST:DATA " & Variable.onoffStr(val))
            bRet = CheckCommandErr()
            If bRet Then
                GetDataout()
            Else
                'コマンドエラー時の処理(Windowsメッセージ)
                MsgBox(My.Resources.ErrSetRetdata)
            End If
        End If
        Return bRet
    End Function

    Public Function GetDataout() As Boolean
        Dim bRet As Boolean = False
        Dim dataout As String = ""
        '記録データ出力　:SYST:DATA?
        WriteReadData(":SYST:DATA?", dataout, TimeoutDefault)
        bRet = CheckCommandErr()

        If bRet Then
            Select Case dataout
                Case Variable.onoffStr(0)
                    Variable.data_out = 0
                Case Variable.onoffStr(1)
                    Variable.data_out = 1
            End Select
        Else
            'コマンドエラー時の処理(Windowsメッセージ)
            MsgBox(My.Resources.ErrGetRetdata)
        End If

        Return bRet
    End Function

    ''' <summary>
    ''' Sends data output off unconditionally, with no cache check and no read-back, so data_out is
    ''' not updated here. SetModel uses the result only to set dataout_enable.
    ''' </summary>
    Public Function InitGetDataout() As Boolean
        Dim bRet As Boolean = False

        'プログラム起動時の-37の受信過多が発生するため
        ':SYST:DATA到達前に受信過多が起こりOFFにセットされる
        'Dataはoffに設定する
        WriteData(":SYST:DATA OFF")
        bRet = CheckCommandErr()

        Return bRet
    End Function

#End Region

#Region "#Source"

    ''' <summary>
    ''' Stores the count locally without any instrument command. Returns True only when the value
    ''' actually changed.
    ''' </summary>
    Public Function SetRepeatCount(ByVal val As Integer) As Boolean
        Dim bRet As Boolean = False

        If Not Variable.repeat_count = val Then
            Variable.repeat_count = val
            bRet = True
        End If

        Return bRet
    End Function

    ''' <summary>
    ''' Negative values become 0, and a unit outside Second to Hour becomes Second, before the
    ''' comparison. Returns True when the stored seconds or the unit changed. For example, 2 Minute
    ''' after 120 Second stores the same 120 seconds but still returns True because the unit
    ''' differs.
    ''' </summary>
    Public Function SetRepeatInterval(ByVal val As Integer, ByVal unit As Variable.TIME_UNIT) As Boolean
        Dim bRet As Boolean = False

        If val < 0 Then
            val = 0
        End If
        If unit < Variable.TIME_UNIT.Second Or unit > Variable.TIME_UNIT.Hour Then
            unit = Variable.TIME_UNIT.Second
        End If

        ' val is in display units while repeat_interval holds seconds, so val is compared in seconds.
        If Not Variable.repeat_interval = GetIntervalSaveValueByUnit(val, unit) Or Not Variable.repeat_unit = unit Then
            Variable.repeat_interval = GetIntervalSaveValueByUnit(val, unit)
            Variable.repeat_unit = unit
            bRet = True
        End If

        Return bRet
    End Function

#End Region

#Region "#Sense"

#Region "#System"

    ''' <summary>
    ''' Always sends the value as a plain integer, with no cache comparison, and then reads it back.
    ''' The same error message is used for a failed set and a failed read-back.
    ''' </summary>
    Public Function SetMeasVal(ByVal val As Integer) As Boolean
        Dim bRet As Boolean = False

        WriteData(":MEAS:VAL " & val.ToString)
        bRet = CheckCommandErr()
        If bRet Then
            'OK:コマンドが成功したときコマンドを読み取ってくる
            GetMeasVal()
        Else
            'コマンドエラー時の処理(Windowsメッセージ)
            MsgBox(My.Resources.ErrSetmeasvalid)
        End If

        Return bRet
    End Function

    ''' <summary>
    ''' b receives the parse result but is not consulted, so meas_val takes whatever StringToInteger
    ''' returns for the reply.
    ''' </summary>
    Public Function GetMeasVal() As Boolean
        Dim bRet As Boolean = False
        Dim result As String = ""
        Dim b As Boolean = False

        WriteReadData(":MEAS:VAL?", result, TimeoutDefault)
        bRet = CheckCommandErr()
        If bRet Then
            Variable.meas_val = Functions.StringToInteger(result, b)
        Else
            'コマンドエラー時の処理(Windowsメッセージ)
            MsgBox(My.Resources.ErrSetmeasvalid)
        End If

        Return bRet
    End Function

#End Region

#Region "#Sweep"

    Public Function GetSourceAllStr() As String()
        Return Variable.sweepmainStr
    End Function

    ''' <summary>
    ''' A local sweep setting only: nothing is sent, and True means the stored value changed.
    ''' </summary>
    Public Function SetDraw(ByVal val As Integer) As Boolean
        Dim bRet As Boolean = False
        '描画更新　:SWE:DRAW対応
        If Not Variable.Sweep.draw = val Then
            Variable.Sweep.draw = val
            bRet = True
        End If
        Return bRet
    End Function

    ''' <summary>
    ''' Same local pattern as SetDraw, applied to the start delay.
    ''' </summary>
    Public Function SetStartDelay(ByVal val As Integer) As Boolean
        Dim bRet As Boolean = False
        '描画更新　:SWE:STARTDELAY対応
        If Not Variable.Sweep.start_delaytime = val Then
            Variable.Sweep.start_delaytime = val
            bRet = True
        End If
        Return bRet
    End Function

#End Region

    ''' <summary>
    ''' Writes val1, val2 and num only into the fields of the chosen mode, so the other modes keep
    ''' their values and switching back restores them. bModified is only ever set to True here, so
    ''' the caller has to clear it first. scale is used only by START_STOP. sweep_config is set and
    ''' True is returned in every case.
    ''' </summary>
    Public Function SetSweepPoint(ByVal mode As Integer, ByVal val1 As Double, ByVal val2 As Double, ByVal num As Integer, ByVal scale As Integer, ByVal interval_unit As Variable.TIME_UNIT, ByRef new_num As Integer, ByRef bModified As Boolean) As Boolean
        Dim bRet As Boolean = False

        If Not Variable.Sweep.sweep_set_mode = mode Then
            Variable.Sweep.sweep_set_mode = mode
            bModified = True
        End If

        Select Case Variable.Sweep.sweep_set_mode
            Case _SWEEPNOMMODE.START_STOP
                If Not Variable.Sweep.sweep1_start = val1 Then
                    Variable.Sweep.sweep1_start = val1
                    bModified = True
                End If
                If Not Variable.Sweep.sweep1_stop = val2 Then
                    Variable.Sweep.sweep1_stop = val2
                    bModified = True
                End If
                If Not Variable.Sweep.sweep_num = num Then
                    Variable.Sweep.sweep_num = num
                    bModified = True
                End If
                If Not Variable.Sweep.sweep1_scale = scale Then
                    Variable.Sweep.sweep1_scale = scale
                    bModified = True
                End If
            Case _SWEEPNOMMODE.CENTER_SPAN
                If Not Variable.Sweep.sweep2_center = val1 Then
                    Variable.Sweep.sweep2_center = val1
                    bModified = True
                End If
                If Not Variable.Sweep.sweep2_span = val2 Then
                    Variable.Sweep.sweep2_span = val2
                    bModified = True
                End If
                If Not Variable.Sweep.sweep_num = num Then
                    Variable.Sweep.sweep_num = num
                    bModified = True
                End If
            Case _SWEEPNOMMODE.START_STEP
                If Not Variable.Sweep.sweep3_start = val1 Then
                    Variable.Sweep.sweep3_start = val1
                    bModified = True
                End If
                If Not Variable.Sweep.sweep3_step = val2 Then
                    Variable.Sweep.sweep3_step = val2
                    bModified = True
                End If
                If Not Variable.Sweep.sweep_num = num Then
                    Variable.Sweep.sweep_num = num
                    bModified = True
                End If
            Case _SWEEPNOMMODE.INTERVAL
                If Not Variable.Sweep.sweep4_point = val1 Then
                    Variable.Sweep.sweep4_point = val1
                    bModified = True
                End If
                ' val2 is in display units while sweep4_interval holds seconds, so val2 is compared
                ' in seconds.
                If Not Variable.Sweep.sweep4_interval = GetIntervalSaveValueByUnit(CInt(val2), interval_unit) Then
                    Variable.Sweep.sweep4_interval = GetIntervalSaveValueByUnit(CInt(val2), interval_unit)
                    bModified = True
                End If
                If Not Variable.Sweep.sweep4_timeunit = _
                    interval_unit Then
                    Variable.Sweep.sweep4_timeunit = interval_unit
                    bModified = True
                End If
                If Not Variable.Sweep.sweep_num = num Then
                    Variable.Sweep.sweep_num = num
                    bModified = True
                End If
        End Select
        Variable.sweep_config = True

        bRet = True

        Return bRet
    End Function

    ''' <summary>
    ''' Returns False for an empty list and then leaves sweep_config unchanged.
    ''' </summary>
    Public Function SetSweepPointList(ByVal _sweep_points As List(Of Double)) As Boolean
        ' InitSweepMeasPointValueEx on the analyzer form runs first, even for an empty list. The
        ' given points are then copied in order into SweepMeas, and points beyond SweepMeas's
        ' length are dropped.
        Dim bRet As Boolean = False

        Form_Analyzer.InitSweepMeasPointValueEx()

        bRet = SetSweepPointToMeas(Variable.SweepMeas, _sweep_points)
        If bRet Then
            Variable.sweep_config = True
        End If
        Return bRet

    End Function

    ''' <summary>
    ''' Converts stored seconds to the chosen unit. CInt rounds halves to even, so 150 s in minutes
    ''' is 2.5 and gives 2, while 210 s is 3.5 and gives 4. An unknown unit returns the seconds
    ''' unchanged.
    ''' </summary>
    Public Function GetIntervalDispValueByUnit(ByVal time_second As Integer, ByVal unit As TIME_UNIT) As Integer
        Dim timeRet As Integer = time_second

        Select Case unit
            Case TIME_UNIT.Second
                timeRet = time_second
            Case TIME_UNIT.Minute
                timeRet = CInt((time_second / 60))
            Case TIME_UNIT.Hour
                timeRet = CInt(time_second / 3600)
            Case Else
        End Select

        Return timeRet
    End Function

    ''' <summary>
    ''' Scales a display value back to seconds: 2 Minute gives 120 and 1 Hour gives 3600. An unknown
    ''' unit returns 0, because timeRet is never assigned in that case.
    ''' </summary>
    Public Function GetIntervalSaveValueByUnit(ByVal time_disp As Integer, ByVal unit As TIME_UNIT) As Integer
        Dim timeRet As Integer

        Select Case unit
            Case TIME_UNIT.Second
                timeRet = time_disp
            Case TIME_UNIT.Minute
                timeRet = time_disp * 60
            Case TIME_UNIT.Hour
                timeRet = time_disp * 3600
            Case Else
        End Select

        Return timeRet
    End Function


    ''' <summary>
    ''' Generates sweep_num points from the stored parameters of _mode. ConstructSweepPoint then
    ''' snaps and filters them, and the result is written into SweepMeas. _count receives the final
    ''' number of points, which can be smaller than sweep_num once out-of-range points and
    ''' duplicates are removed. The first and last points come straight from the stored ends, so
    ''' they are exact rather than accumulated from steps.
    ''' </summary>
    Public Function CalcSweepPoint(ByVal _mode As Integer, ByRef _count As Integer) As Boolean
        Dim bRet As Boolean = False

        Dim listNew As List(Of Double) = New List(Of Double)
        Dim i As Integer

        Select Case _mode
            Case _SWEEPNOMMODE.START_STOP

                Select Case Variable.Sweep.sweep1_scale
                    Case LOG_LIN.LINEAR

                        Dim val_step As Double

                        ' With start 1, stop 5 and 5 points the step is 1, giving 1, 2, 3, 4, 5. A
                        ' sweep_num of 1 makes the divisor zero; Double division then yields
                        ' infinity or NaN, but only i = 0 is produced and the step is never used.
                        val_step = (Variable.Sweep.sweep1_stop - Variable.Sweep.sweep1_start) / (Variable.Sweep.sweep_num - 1)

                        For i = 0 To (Variable.Sweep.sweep_num - 1)
                            If i = 0 Then
                                listNew.Add(Variable.Sweep.sweep1_start)
                            ElseIf i = Variable.Sweep.sweep_num - 1 Then
                                listNew.Add(Variable.Sweep.sweep1_stop)
                            Else
                                listNew.Add(Variable.Sweep.sweep1_start + val_step * i)
                            End If
                        Next
                    Case LOG_LIN.LOG

                        ' Stepping in natural logs gives equal ratios between neighbouring points,
                        ' so start and stop have to be positive for Math.Log. With the defaults,
                        ' 1000 to 0.1 over 41 points, the log step is about -0.2303. Each point is
                        ' then about 0.794 of the previous one, ten per decade: 1000, 794.3, 631.0
                        ' and so on.
                        Dim val_start_n As Double
                        Dim val_stop_n As Double
                        Dim val_step_n As Double

                        'lnに変更
                        val_start_n = Math.Log(Variable.Sweep.sweep1_start)
                        val_stop_n = Math.Log(Variable.Sweep.sweep1_stop)
                        'ステップ値算出
                        val_step_n = (val_stop_n - val_start_n) / (Variable.Sweep.sweep_num - 1)

                        For i = 0 To (Variable.Sweep.sweep_num - 1)
                            If i = 0 Then
                                listNew.Add(Math.Exp(val_start_n))
                            ElseIf i = Variable.Sweep.sweep_num - 1 Then
                                listNew.Add(Math.Exp(val_stop_n))
                            Else
                                listNew.Add(Math.Exp(val_start_n + val_step_n * i))
                            End If
                        Next
                End Select

            Case _SWEEPNOMMODE.CENTER_SPAN
                Dim val_start As Double
                Dim val_stop As Double
                Dim step_span As Double

                ' The defaults, center 505 and span 1000, give start 5, stop 1005 and a step of 25
                ' over 41 points. After the sort and reverse below, the list runs downward from
                ' 1005 to 5 whatever the generation order.
                val_start = Variable.Sweep.sweep2_center - Variable.Sweep.sweep2_span / 2
                val_stop = Variable.Sweep.sweep2_center + Variable.Sweep.sweep2_span / 2
                step_span = Variable.Sweep.sweep2_span / (Variable.Sweep.sweep_num - 1)
                For i = 0 To (Variable.Sweep.sweep_num - 1)
                    If i = 0 Then
                        listNew.Add(val_start)
                    ElseIf i = Variable.Sweep.sweep_num - 1 Then
                        listNew.Add(val_stop)
                    Else
                        listNew.Add(val_start + step_span * i)
                    End If
                Next
                '昇順にソート
                listNew.Sort()
                '降順にリバース
                listNew.Reverse()
            Case _SWEEPNOMMODE.START_STEP
                Dim val_last As Double

                ' With the defaults, start 1050 and step -10 over 41 points, the last point is
                ' 1050 - 400 = 650.
                val_last = Variable.Sweep.sweep3_start + Variable.Sweep.sweep3_step * (Variable.Sweep.sweep_num - 1)
                For i = 0 To (Variable.Sweep.sweep_num - 1)
                    If i = 0 Then
                        listNew.Add(Variable.Sweep.sweep3_start)
                    ElseIf i = Variable.Sweep.sweep_num - 1 Then
                        listNew.Add(val_last)
                    Else
                        listNew.Add(Variable.Sweep.sweep3_start + Variable.Sweep.sweep3_step * i)
                    End If
                Next
            ' Repeats the single sweep4_point value sweep_num times, so the default gives 41
            ' copies of 1000.
            Case _SWEEPNOMMODE.INTERVAL
                For i = 0 To (Variable.Sweep.sweep_num - 1)
                    listNew.Add(Variable.Sweep.sweep4_point)
                Next
        End Select

        ' listNew is passed ByRef and can be replaced by a filtered copy, so the
        ' SetSweepPointToMeas call below sees the snapped, deduplicated list. bRet comes from
        ' ConstructSweepPoint; the copy's own result is not used.
        bRet = ConstructSweepPoint(_mode, listNew, _count)
        'SweepMeasのシリアル番号調節の為、CalcSweepPointの後、OFFセット
        SetSweepPointToMeas(Variable.SweepMeas, listNew)

        Return bRet

    End Function

    ''' <summary>
    ''' For the model in the first Case, each point is replaced by the nearest entry of the table
    ''' built by SetConfigurableFreq, so that table has to be filled first. INTERVAL mode only
    ''' snaps. Other modes also drop points whose value before snapping lies outside 0.01 to 10000,
    ''' and then remove duplicates, keeping the first occurrence: 1.21 and 1.24 both snap to 1.2 and
    ''' only one survives. Any other Model leaves the list unchanged.
    ''' </summary>
    Public Function ConstructSweepPoint(ByVal _mode As Integer, ByRef _sweep_points As List(Of Double), ByRef _count As Integer) As Boolean
        Dim bRet As Boolean = False
        Dim i As Integer

        Dim listNew As List(Of Double) = New List(Of Double)

        Select Case Variable.Model
            Case _MODEL.BT4560
                Select Case _mode
                    Case _SWEEPNOMMODE.INTERVAL
                        For i = 0 To (_sweep_points.Count - 1)
                            '近似値に置き換え
                            _sweep_points(i) = GetApproxValue(Variable.ConfigurableFreq1000_BT4560, _sweep_points(i))
                        Next
                    Case Else

                        ' item keeps the value from before snapping, so the range test sees it.
                        ' For example, 12000 snaps to 10000 but is still removed.
                        For i = _sweep_points.Count - 1 To 0 Step -1

                            Dim item As Double = _sweep_points(i)

                            '近似値に置き換え
                            _sweep_points(i) = GetApproxValue(Variable.ConfigurableFreq1000_BT4560, _sweep_points(i))
                            If ((item < 0.01) Or (item > 10000)) Then
                                _sweep_points.Remove(_sweep_points(i))
                            End If
                        Next

                        '重複削除
                        For Each item As Double In _sweep_points
                            If Not listNew.Contains(item) Then
                                listNew.Add(item)
                            End If
                        Next

                        ' The parameter is ByRef, so assigning the deduplicated copy replaces the
                        ' caller's list object.
                        _sweep_points.Clear()
                        _sweep_points = listNew.ToList
                End Select
            Case _MODEL.OTHER

        End Select

        _count = _sweep_points.Count

        bRet = True

        Return bRet

    End Function

    ''' <summary>
    ''' Finds the table entry nearest to val, working in integer millihertz. BinarySearch needs the
    ''' ascending order SetConfigurableFreq builds. Without an exact hit it returns the complement
    ''' of the next larger entry's index, which Abs(k) - 1 recovers. Example: 1.23 gives 1230, which
    ''' lies between 1200 at index 101 and 1300 at index 102. BinarySearch returns -103 and k
    ''' becomes 102; since 30 is not more than 70, the lower entry wins and 1.2 is returned. An
    ''' exact tie also goes to the lower entry.
    ''' </summary>
    Private Function GetApproxValue(ByRef list_ref_1000 As List(Of Integer), ByVal val As Double) As Double
        Dim k As Integer

        k = list_ref_1000.BinarySearch(CInt(Math.Round((val * 1000), 0, MidpointRounding.AwayFromZero)))

        If k < 0 Then
            k = Math.Abs(k) - 1
            ' k = 0 means val lies below the first entry, so 0.01 is used. k = Count means val
            ' lies above the last entry, so k is moved to the last entry, 10000.
            If k < list_ref_1000.Count And k > 0 Then
                If Not (Math.Abs((CInt(Math.Round((val * 1000), 0, MidpointRounding.AwayFromZero))) - list_ref_1000(k - 1))) > (Math.Abs((CInt(Math.Round((val * 1000), 0, MidpointRounding.AwayFromZero))) - list_ref_1000(k))) Then
                    k = k - 1
                End If
            ElseIf Not k < list_ref_1000.Count Then
                k = list_ref_1000.Count - 1
            End If
        End If
        ' Dividing by 1000 and rounding to two decimals turns the millihertz integer back into
        ' hertz without drift; for example, 1200 becomes 1.2.
        Return (Math.Round(list_ref_1000(k) / 1000, 2, MidpointRounding.AwayFromZero))
    End Function

#End Region

    ''' <summary>
    ''' Copies points into the point field of the SweepMeas entries by position and stops at
    ''' whichever list ends first; the other fields are not touched. An empty point list returns
    ''' False and writes nothing.
    ''' </summary>
    Private Function SetSweepPointToMeas(ByRef _sweep_meas As List(Of STRUCTURE_SWEEPMEAS), ByVal _sweep_points As List(Of Double)) As Boolean
        Dim bRet As Boolean = False
        Dim i As Integer
        If _sweep_points.Count < 1 Then
            bRet = False
            Return bRet
        End If

        For i = 0 To _sweep_points.Count - 1
            If Not (i <= (_sweep_meas.Count - 1)) Then
                Exit For
            End If
            _sweep_meas(i).point = _sweep_points(i)
        Next

        bRet = True

        Return bRet
    End Function

    Public Function GetSweepPoint(ByRef _sweep As STRUCTURE_SWEEP) As Boolean
        Dim bRet As Boolean = False


        _sweep = Variable.Sweep

        bRet = True

        Return bRet

    End Function

    ''' <summary>
    ''' Refreshes the cached function, range, voltage range, frequency, both speeds and averaging
    ''' from the instrument, in that order. Nothing is read when CheckConnection fails. In offline
    ''' mode CheckConnection passes, and the getters that have an offline branch store their
    ''' defaults instead of querying.
    ''' </summary>
    Public Sub SyncMEASset()
        If Not CheckConnection() Then
            Exit Sub
        End If

        GetFunction()
        GetRange()
        GetVRange()
        GetFreq()
        GetSpeed(_SPEED_PARAM.V)
        GetSpeed(_SPEED_PARAM.Z)
        GetAveNum()
    End Sub

    ''' <summary>
    ''' Performs the same reads in the same order as SyncMEASset.
    ''' </summary>
    Public Sub SyncANAset()

        If Not CheckConnection() Then
            Exit Sub
        End If

        GetFunction()
        GetRange()
        GetVRange()
        GetFreq()
        GetSpeed(_SPEED_PARAM.V)
        GetSpeed(_SPEED_PARAM.Z)
        GetAveNum()
    End Sub

    ''' <summary>
    ''' Returns False as soon as one of the first sweep_num entries has the chosen field at zero or
    ''' below. POINT in INTERVAL mode is accepted without any scan. _sweep_meas has to hold at least
    ''' sweep_num entries, or the list indexer throws.
    ''' </summary>
    Public Function CheckMinus(ByVal para As Integer, ByVal _sweep_meas As List(Of STRUCTURE_SWEEPMEAS)) As Boolean
        Dim bRet As Boolean = True

        If para = _SWEEPPARA.POINT And Variable.Sweep.sweep_set_mode = _SWEEPNOMMODE.INTERVAL Then
            Return True
        End If

        Dim count As Integer = Variable.Sweep.sweep_num

        Dim i As Integer
        Dim val As Double
        For i = 0 To count - 1
            Select Case para
                Case _SWEEPPARA.POINT
                    val = _sweep_meas(i).point
                    If val <= 0 Then
                        bRet = False
                        Exit For
                    End If
                Case _SWEEPPARA.PARA1
                    val = _sweep_meas(i).para1
                    If val <= 0 Then
                        bRet = False
                        Exit For
                    End If
                Case _SWEEPPARA.PARA2
                    val = _sweep_meas(i).para2
                    If val <= 0 Then
                        bRet = False
                        Exit For
                    End If
                Case _SWEEPPARA.PARA3
                    val = _sweep_meas(i).para3
                    If val <= 0 Then
                        bRet = False
                        Exit For
                    End If
                Case _SWEEPPARA.PARA4
                    val = _sweep_meas(i).para4
                    If val <= 0 Then
                        bRet = False
                        Exit For
                    End If
            End Select
        Next

        Return bRet

    End Function

#Region "コンボボックス変換"

    ''' <summary>
    ''' Translates a position in paralabel_All into the position of the same label in the function's
    ''' own label array, which is the array GetParaStr supplies. A label that array lacks, or an
    ''' unknown func, gives 0, the first combo entry.
    ''' </summary>
    Public Function ConvParaToComboIndex(ByVal _func As Integer, ByVal _para As Integer) As Integer
        Dim flabel As Integer = 0

        Select Case _func
            Case _FUNCTION.RXVT
                flabel = Array.IndexOf(Variable.paralabel_RV, Variable.paralabel_All(_para))
            Case _FUNCTION.RXT
                flabel = Array.IndexOf(Variable.paralabel_R, Variable.paralabel_All(_para))
            Case _FUNCTION.ZPVT
                flabel = Array.IndexOf(Variable.paralabel_ZV, Variable.paralabel_All(_para))
            Case _FUNCTION.ZPT
                flabel = Array.IndexOf(Variable.paralabel_Z, Variable.paralabel_All(_para))
            Case _FUNCTION.VT
                flabel = Array.IndexOf(Variable.paralabel_V, Variable.paralabel_All(_para))
        End Select

        If flabel < 0 Then
            flabel = 0
        End If

        Return flabel
    End Function

    ''' <summary>
    ''' Reverse translation. A negative combo index is read as 0. An unknown func gives 0, and a
    ''' label missing from paralabel_All gives -1, which is not clamped on this side.
    ''' </summary>
    Public Function ConvComboIndexToPara(ByVal _func As Integer, ByVal _para_combo As Integer) As Integer
        Dim flabel As Integer = 0

        If _para_combo < 0 Then
            _para_combo = 0
        End If

        Select Case _func
            Case _FUNCTION.RXVT
                flabel = Array.IndexOf(Variable.paralabel_All, Variable.paralabel_RV(_para_combo))
            Case _FUNCTION.RXT
                flabel = Array.IndexOf(Variable.paralabel_All, Variable.paralabel_R(_para_combo))
            Case _FUNCTION.ZPVT
                flabel = Array.IndexOf(Variable.paralabel_All, Variable.paralabel_ZV(_para_combo))
            Case _FUNCTION.ZPT
                flabel = Array.IndexOf(Variable.paralabel_All, Variable.paralabel_Z(_para_combo))
            Case _FUNCTION.VT
                flabel = Array.IndexOf(Variable.paralabel_All, Variable.paralabel_V(_para_combo))
        End Select

        Return flabel
    End Function

    ''' <summary>
    ''' Goes through funclabelStr, so the same function can sit at different combo positions in
    ''' PARAMETER and COLE2PLOT mode. A function absent from the mode's list gives -1, and any other
    ''' mode_anal gives 0.
    ''' </summary>
    Public Function ConvFuncToComboIndex(ByVal _func As Integer) As Integer
        Dim retIdx As Integer = 0

        Select Case Variable.mode_anal
            Case _MODE_ANALYZE.PARAMETER
                retIdx = Array.IndexOf(Variable.funclabel_Parameter, Variable.funclabelStr(_func))
            Case _MODE_ANALYZE.COLE2PLOT
                retIdx = Array.IndexOf(Variable.funclabel_Cole2Plot, Variable.funclabelStr(_func))
        End Select

        Return retIdx
    End Function

    ''' <summary>
    ''' _func_combo has to be a valid index into the current mode's label array. Any other mode_anal
    ''' returns 0.
    ''' </summary>
    Public Function ConvComboIndexToFunc(ByVal _func_combo As Integer) As Integer
        Dim retIdx As Integer = 0

        Select Case Variable.mode_anal
            Case _MODE_ANALYZE.PARAMETER
                retIdx = Array.IndexOf(Variable.funclabelStr, Variable.funclabel_Parameter(_func_combo))
            Case _MODE_ANALYZE.COLE2PLOT
                retIdx = Array.IndexOf(Variable.funclabelStr, Variable.funclabel_Cole2Plot(_func_combo))
        End Select

        Return retIdx
    End Function

    ''' <summary>
    ''' A delay string that is not in startdelayStr selects index 0.
    ''' </summary>
    Public Function ConvDelayTimeToComboIndex(ByVal _delaytime As String) As Integer
        Dim retIdx As Integer = 0

        retIdx = Array.IndexOf(Variable.startdelayStr, _delaytime)
        If retIdx < 0 Then
            retIdx = 0
        End If

        Return retIdx
    End Function

    ''' <summary>
    ''' Only indexes 1 through Count - 1 read the table. Index 0, negative indexes and indexes that
    ''' are too large all give the literal "0", whatever startdelayStr(0) holds.
    ''' </summary>
    Public Function ConvComboIndexToDelayTime(ByVal _index As Integer) As String
        Dim retStr As String = "0"

        If 0 < _index And _index < Variable.startdelayStr.Count Then
            retStr = Variable.startdelayStr(_index)
        End If

        Return retStr
    End Function

#End Region

#Region "レンジコンボボックス変換"
    ''' <summary>
    ''' Maps a range index to a combo position by subtracting the first range of the current
    ''' range_mode. The sets are 0-2 for modes 0 and 1, 3-4 for mode 2, 3-5 for mode 3, 4-5 for mode
    ''' 4, and 4-6 for mode 5; for example, mode 2 with range 4 gives 1. Values outside the set are
    ''' clamped to its ends. An unknown range_mode returns 0.
    ''' </summary>
    Public Function ConvertRangeToCmbIndex(ByVal rng As Integer) As Integer
        Dim ret As Integer
        If Variable.range_mode = 0 Or Variable.range_mode = 1 Then
            If rng < 0 Then
                rng = 0
            End If
            If rng > 2 Then
                rng = 2
            End If
            ret = rng - 0
        ElseIf Variable.range_mode = 2 Then
            If rng < 3 Then
                rng = 3
            End If
            If rng > 4 Then
                rng = 4
            End If
            ret = rng - 3
        ElseIf Variable.range_mode = 3 Then
            If rng < 3 Then
                rng = 3
            End If
            If rng > 5 Then
                rng = 5
            End If
            ret = rng - 3
        ElseIf Variable.range_mode = 4 Then
            If rng < 4 Then
                rng = 4
            End If
            If rng > 5 Then
                rng = 5
            End If
            ret = rng - 4

        ElseIf Variable.range_mode = 5 Then
            If rng < 4 Then
                rng = 4
            End If
            If rng > 6 Then
                rng = 6
            End If
            ret = rng - 4

        End If
        Return ret
    End Function

    ''' <summary>
    ''' Inverse of ConvertRangeToCmbIndex through per-mode tables; for example, range_mode 3 with
    ''' index 2 gives range 5. idx is not clamped, so it has to lie within the mode's table or the
    ''' array access throws. An unknown range_mode returns 0.
    ''' </summary>
    Public Function ConvertCmbIndexToRange(ByVal idx As Integer) As Integer
        Dim arRange1 As Integer() = New Integer() {0, 1, 2}
        Dim arRange2 As Integer() = New Integer() {3, 4}
        Dim arRange3 As Integer() = New Integer() {3, 4, 5}
        Dim arRange4 As Integer() = New Integer() {4, 5}
        Dim arRange5 As Integer() = New Integer() {4, 5, 6}
        Dim ret As Integer
        If Variable.range_mode = 0 Or Variable.range_mode = 1 Then
            ret = arRange1(idx)
        ElseIf Variable.range_mode = 2 Then
            ret = arRange2(idx)
        ElseIf Variable.range_mode = 3 Then
            ret = arRange3(idx)
        ElseIf Variable.range_mode = 4 Then
            ret = arRange4(idx)
        ElseIf Variable.range_mode = 5 Then
            ret = arRange5(idx)
        End If
        Return ret
    End Function

#End Region

#Region "待ち関数"

    ''' <summary>
    ''' Blocks the caller while keeping the UI responsive. A 100 ms timer decrements waitcount, and
    ''' the loop pumps messages with DoEvents until the count reaches zero or TmrStop clears
    ''' flag_tmrcont. Other event handlers can therefore run during the wait.
    ''' </summary>
    Public Sub TmrWaitSec(ByVal sec As Single)
        waittmr = New Timer
        AddHandler waittmr.Tick, AddressOf waittmr_Tick
        waittmr.Interval = 100


        ' sec is a Single, so 1.5 s gives 15 ticks. The implicit conversion to Integer rounds, so
        ' 0.04 s gives 0 ticks and the wait returns at once.
        waitcount = sec * 10 'タイマー間隔の100ms毎にデクリメントするため
        flag_tmrcont = True     '終了待ちフラグ
        waittmr.Start()

        Do Until Not flag_tmrcont
            ' The count is checked before each DoEvents, so a count of zero or less ends the wait
            ' without pumping any messages.
            If Not waitcount > 0 Then
                Exit Do
            End If
            System.Windows.Forms.Application.DoEvents()
        Loop

        ' Disposing stops further ticks from this timer. The next wait creates and wires a new
        ' one.
        waittmr.Dispose()
    End Sub

    ''' <summary>
    ''' Same loop with a one-second tick; 2 minutes gives 120 ticks.
    ''' </summary>
    Public Sub TmrWaitMin(ByVal min As Integer)
        waittmr = New Timer
        AddHandler waittmr.Tick, AddressOf waittmr_Tick
        waittmr.Interval = 1000

        waitcount = min * 60 ' one count per one-second tick

        flag_tmrcont = True     '終了待ちフラグ
        waittmr.Start()

        Do Until Not flag_tmrcont
            If Not waitcount > 0 Then
                Exit Do
            End If
            System.Windows.Forms.Application.DoEvents()
        Loop

        waittmr.Dispose()
    End Sub

    ''' <summary>
    ''' Asks for a 1 ms tick and counts one tick per requested millisecond. The real duration is
    ''' therefore ms ticks, and it depends on how often the timer actually fires.
    ''' </summary>
    Public Sub TmrWaitMilli(ByVal ms As Integer)
        waittmr = New Timer
        AddHandler waittmr.Tick, AddressOf waittmr_Tick
        waittmr.Interval = 1

        waitcount = ms

        flag_tmrcont = True     '終了待ちフラグ
        waittmr.Start()

        Do Until Not flag_tmrcont
            If Not waitcount > 0 Then
                Exit Do
            End If
            System.Windows.Forms.Application.DoEvents()
        Loop

        waittmr.Dispose()
    End Sub


    ''' <summary>
    ''' Ends a running wait at its next loop pass, for example from a handler that runs during
    ''' DoEvents. The timer keeps ticking until the waiting routine disposes it.
    ''' </summary>
    Public Sub TmrStop()
        flag_tmrcont = False
    End Sub
    ''' <summary>
    ''' Tick is raised through the message loop that DoEvents pumps, so waitcount changes only
    ''' between the loop's checks.
    ''' </summary>
    Private Sub waittmr_Tick(ByVal sender As Object, ByVal e As EventArgs)
        waitcount -= 1
    End Sub

#End Region

End Module
