' Works out and shows the accuracy of a measured reading from the chosen model, parameter pair,
' frequency, range, speed, sensor and ambient temperature. On load the controls get their
' defaults, and the labels and visible controls are set for the selected parameter pair; the
' parameter combo handler sets them again when the selection changes. On Calc, GetSetting copies
' the controls into the form's g_ fields and CheckSetting validates them. GetBasicAccuracy,
' GetAlphaAccuracy and GetTempAccuracy then supply three terms that are summed for each parameter;
' all three branch on g_Para and read the other g_ fields directly rather than taking them as
' arguments. A sentinel value marks temperatures outside the tabulated bands, and a sum above the
' judge value shows an error instead of a result.
Imports System.Globalization

Public Class Form_Accur
#Region "CONSTANT"
    ''' <summary>
    ''' Sentinel returned by GetBasicAccuracy and GetTempAccuracy for an out-of-band temperature. It
    ''' is one above the judge value, and every other accuracy term is non-negative, so any sum that
    ''' contains it tests above the judge value in Btn_Calc_Click.
    ''' </summary>
    Private Const Error_Accur_Temp As Double = 100000001.0# '計算された温度精度のエラー値
    Private Const Error_Accur_Temp_Judge As Double = 100000000.0# '計算された温度精度のエラー判定値
    Private Const INIT_FREQ As Double = 1000
    Private Const INIT_FREQ_IM7580 As Double = 1
    Private Const INIT_LEV As Double = 1
    Private Const INIT_LEV_DC As Double = 2
    Private Const INIT_LEV_IM7580 As Double = 0
    ''' <summary>
    ''' Default for UD_Temp; 23 lies strictly between 18 and 28, so GetTempLevel returns MID and the
    ''' temperature term starts at zero.
    ''' </summary>
    Private Const INIT_TEMP As Double = 23
    Private Const INIT_TEMP_BASE As Double = 20
    Private Const INIT_TEMP_COEF As Double = 3930
    '最小最大
    Private Enum MIN_MAX
        ''' <summary>
        ''' _MIN is 0 and _MAX is 1, used as the indexes into the two-element range arrays below.
        ''' </summary>
        _MIN
        _MAX
    End Enum
    '温度レベル
    Private Enum TEMP
        ''' <summary>
        ''' Levels returned by GetTempLevel; only LOW and HIGH give a non-zero temperature term, MID
        ''' gives zero, and UNDER and OVER lead to the sentinel.
        ''' </summary>
        UNDER = 0
        LOW
        MID
        HIGH
        OVER
    End Enum
    Private Enum TEMP_Z2005
        ''' <summary>
        ''' Filled by GetTempLevelZ2005 with its own bands; GetBasicAccuracy maps MID to 0.5, LOW
        ''' and HIGH to 1.0, and any other level to the sentinel.
        ''' </summary>
        UNDER = 0
        LOW
        MID
        HIGH
        OVER
    End Enum
    '範囲値
    Private TempLo() As Double = New Double() {0.0#, 18.0#}
    ''' <summary>
    ''' 40 matches the UD_Temp maximum set in the designer.
    ''' </summary>
    Private TempHi() As Double = New Double() {28.0#, 40.0#}
    Private TempLo_Z2005() As Double = {-10.0#, 10.0#}
    Private TempHi_Z2005() As Double = {40.0#, 60.0#}
    ''' <summary>
    ''' Only FreqLo(_MAX) is read, by IsLowFreq, as the low-frequency threshold.
    ''' </summary>
    Private FreqLo() As Double = New Double() {0.1, 100.0#}
    Private FreqHi() As Double = New Double() {100.0#, 1050.0#}
    Private RangeVal_BT4560() As Double = New Double() {1.0#, 10.0#, 100.0#} 'レンジの最大値
    Private RangeVal_BT4560S() As Double = New Double() {1.0#, 10.0#, 100.0#}
    Private RangeIndex_IM3570() As Integer = New Integer() {11, 10, 9, 8, 7, 6, 5, 4, 3, 2, 1, 0}  'レンジインデックス
    Private RangeIndex_IM3523S() As Integer = New Integer() {9, 8, 7, 6, 5, 4, 3, 2, 1, 0}  'レンジインデックス
    ''' <summary>
    ''' Items of Cbx_Para in this order; its SelectedIndex is compared against ACCUR_PARAMETER
    ''' members everywhere, so this order must agree with that numbering.
    ''' </summary>
    Private ParaCbxStr() As String = New String() {"R-X", "Z-θ", "V", "T"}
    ''' <summary>
    ''' Indexed by PARAMETER_ACCUR (R=0 through T=5), so both unit tables must keep six entries in
    ''' that order; PH, index 3, gives "°" here and "deg" in the US table.
    ''' </summary>
    Private UnitCbxStr_JP() As String = New String() {"mΩ", "mΩ", "mΩ", "°", "V", "℃"}
    Private UnitCbxStr_US() As String = New String() {"mΩ", "mΩ", "mΩ", "deg", "V", "deg C"}
    ''' <summary>
    ''' Entries 0 and 1 line up with SENSOR_TYPE None and Z2005, so Cbx_Sensor.SelectedIndex is
    ''' stored in g_Sensor and compared with that enum directly.
    ''' </summary>
    Private SensorTypeStr() As String = New String() {"None", "Z-2005"}

    'リゾリューション
    Private Z_Resolution() As Double = New Double() {0.0001, 0.0001, 0.001} 'リゾリューション
    Private PH_Resolution() As Double = New Double() {0.001, 0.001, 0.001} 'リゾリューション
    'インピーダンス精度[*10e-2%F.S]
    '<Speed, Range>
    Private Z_Tbl_Alpha(,) As Integer = New Integer(,) {{25, 60, 60}, _
                                                          {15, 30, 30}, _
                                                          {8, 15, 15}}
    '電圧精度[*10e-2%F.S]
    '<Speed>
    Private Const V_Resolution As Double = 1 / 100000.0
    ''' <summary>
    ''' Every speed has the same count of 5, so the V branch of GetBasicAccuracy adds 5 ×
    ''' V_Resolution = 0.00005 whatever the speed.
    ''' </summary>
    Private V_Tbl_Alpha() As Integer = New Integer() {5, 5, 5}
    ''' <summary>
    ''' Values double as indexes into UnitCbxStr_JP and UnitCbxStr_US through GetUnitStr.
    ''' </summary>
    Private Enum PARAMETER_ACCUR
        R = 0
        X
        Z
        PH
        V
        T
    End Enum
    ''' <summary>
    ''' Chooses the Z or θ branch in GetAlphaAccuracy; both branches compute the same table product.
    ''' </summary>
    Private Enum VALUE_TYPE_ACCUR
        IMPEDANCE = 0
        PH
        V
    End Enum
    Private Enum SENSOR_TYPE
        None = 0
        Z2005
    End Enum
#End Region

    ''' <summary>
    ''' Element 0 is the first parameter's symbol and element 1 the second's. V and T give an empty
    ''' second element, and an unknown index gives two empty strings, so the matching labels read
    ''' just " =".
    ''' </summary>
    Private Function GetParaStr(ByVal indexCbx As Integer) As String()
        Dim ret(1) As String
        Select Case indexCbx
            Case ACCUR_PARAMETER.R_X
                ret(0) = "R"
                ret(1) = "X"
            Case ACCUR_PARAMETER.Z_PH
                ret(0) = "Z"
                ret(1) = ChrW(&H3B8)    'θ
            Case ACCUR_PARAMETER.V
                ret(0) = "V"
                ret(1) = ""
            Case ACCUR_PARAMETER.T
                ret(0) = "T"
                ret(1) = ""
            Case Else
                ret(0) = ""
                ret(1) = ""
        End Select

        Return ret
    End Function
    '低周波かどうかの判定
    Private Function IsLowFreq(ByVal _freq As Double) As Boolean
        ' Strict comparison against 100: g_Freq of 99.9 counts as low and 100 does not. Only range
        ' 0 in GetBasicAccuracy depends on this.
        If _freq < FreqLo(MIN_MAX._MAX) Then
            Return True
        Else
            Return False
        End If
    End Function
    '温度から温度レベルを判定する
    Private Function GetTempLevel(ByVal _temp As Double) As Integer
        ' LOW is 0 to 18 inclusive and HIGH is 28 to 40 inclusive. MID is strictly between 18 and
        ' 28, so the edges 18 and 28 belong to LOW and HIGH. Above 40 is OVER, and everything
        ' else, which is below 0, is UNDER; 30 gives HIGH.
        If (TempLo(MIN_MAX._MIN) <= _temp And _temp <= TempLo(MIN_MAX._MAX)) Then
            Return TEMP.LOW
        ElseIf (TempHi(MIN_MAX._MIN) <= _temp And _temp <= TempHi(MIN_MAX._MAX)) Then
            Return TEMP.HIGH
        ElseIf (TempLo(MIN_MAX._MAX) < _temp And _temp < TempHi(MIN_MAX._MIN)) Then
            Return TEMP.MID
        ElseIf (TempHi(MIN_MAX._MAX) < _temp) Then
            Return TEMP.OVER
        Else
            Return TEMP.UNDER
        End If
    End Function
    '温度から温度レベルを判定する(Z-2005用)
    Private Function GetTempLevelZ2005(ByVal _temp As Double) As Integer
        ' MID is 10 to 40 inclusive, LOW is -10 up to but excluding 10, and HIGH is above 40 up to
        ' 60. Beyond those limits the result is UNDER or OVER, so every value maps to exactly one
        ' level; 45 gives HIGH and -10 gives LOW.
        If (TempLo_Z2005(MIN_MAX._MAX) <= _temp And _temp <= TempHi_Z2005(MIN_MAX._MIN)) Then
            Return TEMP_Z2005.MID
        ElseIf (TempLo_Z2005(MIN_MAX._MIN) <= _temp And _temp < TempLo_Z2005(MIN_MAX._MAX)) Then
            Return TEMP_Z2005.LOW
        ElseIf (TempHi_Z2005(MIN_MAX._MIN) < _temp And _temp <= TempHi_Z2005(MIN_MAX._MAX)) Then
            Return TEMP_Z2005.HIGH
        ElseIf (TempHi_Z2005(MIN_MAX._MAX) < _temp) Then
            Return TEMP_Z2005.OVER
        Else
            Return TEMP_Z2005.UNDER
        End If
    End Function


    ''' <summary>
    ''' InitSetting must fill the combos before UpdateLabel reads Cbx_Para.SelectedIndex to choose
    ''' the label texts and which controls are visible.
    ''' </summary>
    Private Sub Form_Accur_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Icon = My.Resources.BatteryImpedanceMeter


        '初期設定
        Call InitSetting()
        '設定表示更新
        Call UpdateSetting()
        'ラベル更新
        Call UpdateLabel()

    End Sub

    '初期設定
    Private Sub InitSetting()
        'Model
        Variable.Model = _MODEL.BT4560
        ' The combo index and the _MODEL value are used interchangeably here and in
        ' Cbx_Model_SelectedIndexChanged, so the combo items must follow _MODEL order.
        Cbx_Model.SelectedIndex = _MODEL.BT4560
        'Trace
        Cbx_Para.Items.Clear()
        Cbx_Para.Items.AddRange(ParaCbxStr)
        ' The combo handlers return early unless CanFocus is true. Load therefore calls
        ' UpdateSetting and UpdateLabel itself, so the labels are set whether or not those
        ' handlers did their work.
        Cbx_Para.SelectedIndex = ACCUR_PARAMETER.R_X
        'Freq
        Lbl_Freq.Text = "FREQ (Hz)"
        ' Two decimals in the invariant culture make the box start as "1.00" under any system
        ' locale; Functions.StringToDouble parses it back.
        Tbx_Freq.Text = INIT_FREQ_IM7580.ToString("F2", CultureInfo.InvariantCulture) 'Hz

        'Range[0:M1,1:M10,2:M100]
        Dim arrStrings As String() = Variable_lib.GetAllRangeStr2(_MODEL.BT4560)
        Cbx_Range.Items.Clear()
        Cbx_Range.Items.Add(arrStrings(0))
        Cbx_Range.Items.Add(arrStrings(1))
        Cbx_Range.Items.Add(arrStrings(2))
        Cbx_Range.SelectedIndex = 1
        'Speed[0:Fast,1:Mid,2:Slow]
        Cbx_Speed.SelectedIndex = _SPEED.MED
        'Sensor
        Cbx_Sensor.Items.Clear()
        Cbx_Sensor.Items.AddRange(SensorTypeStr)
        ' Z-2005 is the default sensor, although Cbx_Sensor is shown only in T mode.
        Cbx_Sensor.SelectedIndex = SENSOR_TYPE.Z2005
        'Temp
        UD_Temp.Value = INIT_TEMP
        'Meas
        Tbx_Para1_Meas.Text = CDbl(0).ToString("G6", CultureInfo.InvariantCulture)
        Tbx_Para2_Meas.Text = CDbl(0).ToString("G6", CultureInfo.InvariantCulture)

    End Sub

    '設定変更の表示更新
    Private Sub UpdateSetting()

    End Sub

    'ラベル更新
    Private Sub UpdateLabel()
        ' An index outside the four ACCUR_PARAMETER cases (such as -1) matches no branch below, so
        ' only the label texts change and visibility stays as it was.
        Dim indexTrace As Integer = Cbx_Para.SelectedIndex

        '温度ラベル設定
        If (indexTrace = ACCUR_PARAMETER.T) Then
            Lbl_Temp.Text = "INT. TEMP " & Variable_lib.GetParaUnitStr2(PARAMETER.T)
        Else
            Lbl_Temp.Text = "TEMP " & Variable_lib.GetParaUnitStr2(PARAMETER.T)
        End If
        'パラメータ名
        Lbl_Para1_Meas.Text = GetParaStr(indexTrace)(0) & " ="
        Lbl_Para2_Meas.Text = GetParaStr(indexTrace)(1) & " ="
        Lbl_Para1_Accu.Text = GetParaStr(indexTrace)(0) & " ="
        Lbl_Para2_Accu.Text = GetParaStr(indexTrace)(1) & " ="

        'Function test/Trace別
        Select Case indexTrace
            Case ACCUR_PARAMETER.R_X
                Lbl_Freq.Visible = True
                Tbx_Freq.Visible = True
                Lbl_Range.Visible = True
                Cbx_Range.Visible = True
                Lbl_Speed.Visible = True
                Cbx_Speed.Visible = True
                Lbl_Temp.Visible = True
                UD_Temp.Visible = True
                Lbl_Unit1_Meas.Text = GetUnitStr(PARAMETER_ACCUR.R)
                Lbl_Unit2_Meas.Text = GetUnitStr(PARAMETER_ACCUR.X)
                Lbl_Para2_Meas.Visible = True
                Tbx_Para2_Meas.Visible = True
                Lbl_Unit2_Meas.Visible = True
                Tbx_Para2_Meas.Enabled = True
                Lbl_Unit1_Accu.Text = GetUnitStr(PARAMETER_ACCUR.R)
                Lbl_Unit2_Accu.Text = GetUnitStr(PARAMETER_ACCUR.X)
                Lbl_Para2_Accu.Visible = True
                Tbx_Para2_Accu.Visible = True
                Lbl_Unit2_Accu.Visible = True
                Lbl_PlusMinus2.Visible = True
                Tbx_Para2_Accu.Enabled = True
                Lbl_Sensor.Visible = False
                Cbx_Sensor.Visible = False
            Case ACCUR_PARAMETER.Z_PH
                Lbl_Freq.Visible = True
                Tbx_Freq.Visible = True
                Lbl_Range.Visible = True
                Cbx_Range.Visible = True
                Lbl_Speed.Visible = True
                Cbx_Speed.Visible = True
                Lbl_Temp.Visible = True
                UD_Temp.Visible = True
                Lbl_Unit1_Meas.Text = GetUnitStr(PARAMETER_ACCUR.Z)
                Lbl_Unit2_Meas.Text = GetUnitStr(PARAMETER_ACCUR.PH)
                Lbl_Para2_Meas.Visible = True
                Tbx_Para2_Meas.Visible = True
                Lbl_Unit2_Meas.Visible = True
                Tbx_Para2_Meas.Enabled = True
                Lbl_Unit1_Accu.Text = GetUnitStr(PARAMETER_ACCUR.Z)
                Lbl_Unit2_Accu.Text = GetUnitStr(PARAMETER_ACCUR.PH)
                Lbl_Para2_Accu.Visible = True
                Tbx_Para2_Accu.Visible = True
                Lbl_Unit2_Accu.Visible = True
                Lbl_PlusMinus2.Visible = True
                Tbx_Para2_Accu.Enabled = True
                Lbl_Sensor.Visible = False
                Cbx_Sensor.Visible = False
            ' V and T hide and disable the second-parameter boxes, and their second unit labels
            ' are assigned but stay hidden. Speed stays visible for V because the V formula
            ' indexes V_Tbl_Alpha by g_Speed.
            Case ACCUR_PARAMETER.V
                Lbl_Freq.Visible = False
                Tbx_Freq.Visible = False
                Lbl_Range.Visible = False
                Cbx_Range.Visible = False
                Lbl_Speed.Visible = True
                Cbx_Speed.Visible = True
                Lbl_Temp.Visible = True
                UD_Temp.Visible = True
                Lbl_Unit1_Meas.Text = GetUnitStr(PARAMETER_ACCUR.V)
                Lbl_Unit2_Meas.Text = GetUnitStr(PARAMETER_ACCUR.V)
                Lbl_Para2_Meas.Visible = False
                Tbx_Para2_Meas.Visible = False
                Lbl_Unit2_Meas.Visible = False
                Tbx_Para2_Meas.Enabled = False
                Lbl_Unit1_Accu.Text = GetUnitStr(PARAMETER_ACCUR.V)
                Lbl_Unit2_Accu.Text = GetUnitStr(PARAMETER_ACCUR.V)
                Lbl_Para2_Accu.Visible = False
                Tbx_Para2_Accu.Visible = False
                Lbl_Unit2_Accu.Visible = False
                Lbl_PlusMinus2.Visible = False
                Tbx_Para2_Accu.Enabled = False
                Lbl_Sensor.Visible = False
                Cbx_Sensor.Visible = False
            ' The T branches of the accuracy functions use neither frequency, range nor speed, so
            ' those controls are hidden here. The sensor selector is shown because
            ' GetBasicAccuracy and GetTempAccuracy branch on g_Sensor.
            Case ACCUR_PARAMETER.T
                Lbl_Freq.Visible = False
                Tbx_Freq.Visible = False
                Lbl_Range.Visible = False
                Cbx_Range.Visible = False
                Lbl_Speed.Visible = False
                Cbx_Speed.Visible = False
                Lbl_Temp.Visible = True
                UD_Temp.Visible = True
                Lbl_Unit1_Meas.Text = GetUnitStr(PARAMETER_ACCUR.T)
                Lbl_Unit2_Meas.Text = GetUnitStr(PARAMETER_ACCUR.T)
                Lbl_Para2_Meas.Visible = False
                Tbx_Para2_Meas.Visible = False
                Lbl_Unit2_Meas.Visible = False
                Tbx_Para2_Meas.Enabled = False
                Lbl_Unit1_Accu.Text = GetUnitStr(PARAMETER_ACCUR.T)
                Lbl_Unit2_Accu.Text = GetUnitStr(PARAMETER_ACCUR.T)
                Lbl_Para2_Accu.Visible = False
                Tbx_Para2_Accu.Visible = False
                Lbl_Unit2_Accu.Visible = False
                Lbl_PlusMinus2.Visible = False
                Tbx_Para2_Accu.Enabled = False
                Lbl_Sensor.Visible = True
                Cbx_Sensor.Visible = True
        End Select

    End Sub

    '機種切替え
    Private Sub Cbx_Model_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cbx_Model.SelectedIndexChanged
        ' Variable.Model is read by the frequency check in Btn_Calc_Click and by CheckSetting, so
        ' it is updated only through this handler once the form can take focus.
        If (Not CanFocus) Then Exit Sub
        '操作中のみ
        Variable.Model = Cbx_Model.SelectedIndex
        '設定表示更新
        Call UpdateSetting()
        'ラベル更新
        Call UpdateLabel()
        Me.Refresh()

    End Sub

    Private Sub Cbx_Para_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cbx_Para.SelectedIndexChanged
        ' The accuracy functions branch on g_Para, so it is set here as well as by GetSetting on
        ' each Calc.
        If (Not CanFocus) Then Exit Sub
        '操作中のみ
        g_Para = Cbx_Para.SelectedIndex
        '設定表示更新
        Call UpdateSetting()
        'ラベル更新
        Call UpdateLabel()
        Me.Refresh()
    End Sub

    '入力チェック
    Private Function CheckSetting() As Boolean
        ' Each check runs even after an earlier one fails, so one call can show several dialogs;
        ' the result is False if any check failed. Frequency comes from Tbx_Freq but the other
        ' values come from the g_ fields, so GetSetting must run first.
        Dim ret As Boolean = True
        Dim indexPara As Integer = Cbx_Para.SelectedIndex '-----Para-----
        Dim tmpFreq As Double
        tmpFreq = Functions.StringToDouble(Tbx_Freq.Text)
        'Function test/Change Para別
        Select Case indexPara
            Case ACCUR_PARAMETER.R_X
                '周波数
                If (Variable_lib.CheckFreq(tmpFreq, Cbx_Model.SelectedIndex) = False) Then
                    MessageBox.Show(My.Resources.ErrFreq, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ret = False
                End If
                'R
                If (Variable_lib.CheckR(g_MeasPara1, g_Range, Variable.Model) = False) Then
                    MessageBox.Show(My.Resources.ErrAccurR, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ret = False
                End If
                'X
                If (Variable_lib.CheckX(g_MeasPara2, g_Range, Variable.Model) = False) Then
                    MessageBox.Show(My.Resources.ErrAccurX, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ret = False
                End If
                'Temperature
                If (Variable_lib.CheckT(g_Temp, False, Variable.Model) = False) Then
                    MessageBox.Show(My.Resources.ErrAccurTemp, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ret = False
                End If
            Case ACCUR_PARAMETER.Z_PH
                '周波数
                If (Variable_lib.CheckFreq(tmpFreq, Cbx_Model.SelectedIndex) = False) Then
                    MessageBox.Show(My.Resources.ErrFreq, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ret = False
                End If
                'Z
                If (Variable_lib.CheckZ(g_MeasPara1, g_Range, Variable.Model) = False) Then
                    MessageBox.Show(My.Resources.ErrAccurZ, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ret = False
                End If
                'Pha
                If (Variable_lib.CheckPH(g_MeasPara2, Variable.Model) = False) Then
                    MessageBox.Show(My.Resources.ErrAccurPH, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ret = False
                End If
                'Temperature
                If (Variable_lib.CheckT(g_Temp, False, Variable.Model) = False) Then
                    MessageBox.Show(My.Resources.ErrAccurTemp, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ret = False
                End If
            Case ACCUR_PARAMETER.V
                'V
                If (Variable_lib.CheckV(g_MeasPara1, Variable.Model) = False) Then
                    MessageBox.Show(My.Resources.ErrAccurV, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ret = False
                End If
                'Temperature
                If (Variable_lib.CheckT(g_Temp, False, Variable.Model) = False) Then
                    MessageBox.Show(My.Resources.ErrAccurTemp, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ret = False
                End If
            Case ACCUR_PARAMETER.T
                ' Sensor None checks both the reading and the ambient temperature, and Z2005
                ' checks only the reading. A g_Sensor matching neither value checks nothing and
                ' leaves ret True.
                Select Case g_Sensor
                    Case SENSOR_TYPE.None 'None
                        'Sensor Temperature
                        If (Variable_lib.CheckT(g_MeasPara1, True, Variable.Model) = False) Then
                            MessageBox.Show(My.Resources.ErrAccurTemp, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            ret = False
                        End If
                        'Temperature
                        If (Variable_lib.CheckT(g_Temp, False, Variable.Model) = False) Then
                            MessageBox.Show(My.Resources.ErrAccurTemp, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            ret = False
                        End If
                    Case SENSOR_TYPE.Z2005 'Z2005
                        'Sensor Temperature
                        If (Variable_lib.CheckT(g_MeasPara1, True, Variable.Model) = False) Then
                            MessageBox.Show(My.Resources.ErrAccurTemp, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            ret = False
                        End If
                End Select
        End Select

        Return ret

    End Function

    '設定値の取り込み
    Private Sub GetSetting()
        ' Btn_Calc_Click calls this before CheckSetting and the accuracy functions, all of which
        ' read these fields.
        g_Model = Cbx_Model.SelectedIndex 'Model
        g_Para = Cbx_Para.SelectedIndex 'TRACE
        g_Freq = Functions.StringToDouble(Tbx_Freq.Text) 'Freq
        g_Range = Cbx_Range.SelectedIndex 'Range
        g_Speed = Cbx_Speed.SelectedIndex 'Speed
        g_Sensor = Cbx_Sensor.SelectedIndex 'Sensor
        ' Rounds half away from zero and writes the integer back, so UD_Temp shows the value
        ' actually used; 22.5 becomes 23 and -0.5 becomes -1.
        g_Temp = CInt(Math.Round(UD_Temp.Value, MidpointRounding.AwayFromZero)) 'Temperature
        UD_Temp.Value = g_Temp '四捨五入後の値に再設定
        g_MeasPara1 = Functions.StringToDouble(Tbx_Para1_Meas.Text) 'Para1
        g_MeasPara2 = Functions.StringToDouble(Tbx_Para2_Meas.Text) 'Para2
    End Sub

    ''' <summary>
    ''' Snapshot of the inputs taken by GetSetting. CheckSetting and the three accuracy functions
    ''' read these fields instead of taking arguments, so all of them see one consistent set of
    ''' values per Calc.
    ''' </summary>
    Private g_Model As Integer
    Private g_Para As Integer
    Private g_Freq As Double
    Private g_Range As Integer
    Private g_Speed As Integer
    ''' <summary>
    ''' Integer, so the temperature bands and differences are always worked out on whole degrees.
    ''' </summary>
    Private g_Temp As Integer
    Private g_MeasPara1 As Double
    Private g_MeasPara2 As Double
    Private g_Sensor As Integer

    '計算
    Private Sub Btn_Calc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_Calc.Click

        Dim tmpFreq As Double
        Dim v_Para1_Main As Double = 0.0#
        Dim v_Para2_Main As Double = 0.0#
        Dim v_Basic_Para1_Main As Double = 0.0#
        Dim v_Basic_Para2_Main As Double = 0.0#
        Dim v_Alpha_Para1_Main As Double = 0.0#
        Dim v_Alpha_Para2_Main As Double = 0.0#
        Dim v_Temp_Para1_Main As Double = 0.0#
        Dim v_Temp_Para2_Main As Double = 0.0#

        tmpFreq = Functions.StringToDouble(Tbx_Freq.Text) '周波数
        ' Checked before anything else, so an invalid frequency leaves the button enabled and the
        ' g_ fields as they were.
        If (Variable_lib.CheckFreq(tmpFreq, Variable.Model) = False) Then
            MessageBox.Show(My.Resources.ErrFreq, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ' Disabled while calculating and re-enabled on both exits below.
        Btn_Calc.Enabled = False

        GetSetting() '設定値の取り込み
        'Check Max/Min/Res
        If (CheckSetting() = False) Then
            Btn_Calc.Enabled = True
            Exit Sub
        End If
        'Test Para
        Select Case g_Para
            ' R and X share one alpha term, and each basic term plus alpha is the base for its
            ' temperature term. R=10, X=2, range 1, speed 1, 23 °C: basic R = 0.04 + 0.0034 =
            ' 0.0434, alpha = 30 × 0.0001 = 0.003 and temp = 0, giving value1 0.0464; basic X =
            ' 0.008 + 0.017 = 0.025, giving value2 0.028.
            Case ACCUR_PARAMETER.R_X
                'Basic
                v_Basic_Para1_Main = GetBasicAccuracy(g_MeasPara1, g_MeasPara2, PARAMETER.R)
                v_Basic_Para2_Main = GetBasicAccuracy(g_MeasPara2, g_MeasPara1, PARAMETER.X)
                'alpha
                v_Alpha_Para1_Main = GetAlphaAccuracy(g_Range, g_Speed, VALUE_TYPE_ACCUR.IMPEDANCE)
                'temp
                v_Temp_Para1_Main = GetTempAccuracy(v_Basic_Para1_Main + v_Alpha_Para1_Main, g_Temp)
                v_Temp_Para2_Main = GetTempAccuracy(v_Basic_Para2_Main + v_Alpha_Para1_Main, g_Temp)
            ' GetBasicAccuracy folds the alpha term into the Z and θ basic terms itself, so
            ' v_Alpha_Para1_Main stays 0 here and adds nothing to the sums.
            Case ACCUR_PARAMETER.Z_PH
                'Basic
                v_Basic_Para1_Main = GetBasicAccuracy(g_MeasPara1, g_MeasPara2, PARAMETER.Z)
                v_Basic_Para2_Main = GetBasicAccuracy(g_MeasPara2, g_MeasPara1, PARAMETER.PH)
                'temp
                v_Temp_Para1_Main = GetTempAccuracy(v_Basic_Para1_Main, g_Temp)
                v_Temp_Para2_Main = GetTempAccuracy(v_Basic_Para2_Main, g_Temp)
            ' V and T have no second parameter: the second basic term, alpha and the second
            ' temperature term all stay 0, so value2 is 0 and its hidden box gets "0".
            Case ACCUR_PARAMETER.V
                'Basic
                v_Basic_Para1_Main = GetBasicAccuracy(g_MeasPara1, g_MeasPara2, PARAMETER.V)
                'temp
                v_Temp_Para1_Main = GetTempAccuracy(g_MeasPara1, g_Temp)
            Case ACCUR_PARAMETER.T
                'Basic
                v_Basic_Para1_Main = GetBasicAccuracy(g_MeasPara1, g_MeasPara2, PARAMETER.T)
                'temp
                v_Temp_Para1_Main = GetTempAccuracy(g_MeasPara1, g_Temp)
        End Select

        Dim value1 As Double, value2 As Double
        value1 = v_Basic_Para1_Main + v_Alpha_Para1_Main + v_Temp_Para1_Main
        value2 = v_Basic_Para2_Main + v_Alpha_Para1_Main + v_Temp_Para2_Main
        '精度値
        If (value1 > Error_Accur_Temp_Judge Or value2 > Error_Accur_Temp_Judge) Then
            MsgBox(My.Resources.ErrAccurTemp)
        Else
            ' G6 in the invariant culture, so 0.0464 shows as "0.0464" with a period under any
            ' locale.
            Tbx_Para1_Accu.Text = value1.ToString("G6", CultureInfo.InvariantCulture)
            Tbx_Para2_Accu.Text = value2.ToString("G6", CultureInfo.InvariantCulture)
        End If

        Btn_Calc.Enabled = True

    End Sub

    '基本精度
    Private Function GetBasicAccuracy(ByRef ParaMain As Double, ByRef ParaSub As Double, ByVal _Parameter As Integer) As Double
        ' ParaMain is the parameter being rated and ParaSub is the other one of the pair;
        ' Btn_Calc_Click swaps them for the second parameter. In R_X the formula depends only on
        ' g_Range, not _Parameter, so R and X use the same coefficients with their roles
        ' exchanged. Neither ByRef argument is written.
        Dim ret As Double = 0.0#
        Select Case g_Para
            Case ACCUR_PARAMETER.R_X
                'レンジ
                Select Case g_Range
                    ' Range 0 uses a larger coefficient on the other parameter at or above the
                    ' low-frequency threshold: R=10, X=2 gives 0.04 + 0.0104 = 0.0504 at 1000 Hz
                    ' and 0.0434 at 50 Hz. A range outside 0 to 2 leaves ret at 0.
                    Case 0
                        'Low Freq
                        If (IsLowFreq(g_Freq) = True) Then
                            ret = 0.004 * Math.Abs(ParaMain) + 0.0017 * Math.Abs(ParaSub)
                        Else
                            ret = 0.004 * Math.Abs(ParaMain) + 0.0052 * Math.Abs(ParaSub)
                        End If
                    Case 1
                        ret = 0.004 * Math.Abs(ParaMain) + 0.0017 * Math.Abs(ParaSub)
                    Case 2
                        ret = 0.004 * Math.Abs(ParaMain) + 0.0017 * Math.Abs(ParaSub)
                End Select
            Case ACCUR_PARAMETER.Z_PH
                Select Case (_Parameter)
                    Case PARAMETER.Z
                        ' 0.4 % of |Z| plus the alpha term scaled by |sin| + |cos| of the phase in
                        ' ParaSub, after Functions.ToRadian. That factor always lies between 1 and
                        ' about 1.414. Speed is read from Cbx_Speed, which equals g_Speed right
                        ' after GetSetting.
                        ret = 0.004 * Math.Abs(ParaMain) + GetAlphaAccuracy(g_Range, Cbx_Speed.SelectedIndex, VALUE_TYPE_ACCUR.IMPEDANCE) _
                    * (Math.Abs(Math.Sin(Functions.ToRadian(ParaSub))) + Math.Abs(Math.Cos(Functions.ToRadian(ParaSub))))
                    Case PARAMETER.PH
                        Select Case g_Range
                            Case 0
                                'Low Freq

                                If (IsLowFreq(g_Freq) = True) Then
                                    ' Here ParaMain is θ and ParaSub is Z, so the alpha term is
                                    ' divided by |Z|. The fixed offset is 0.3 only for range 0 at
                                    ' or above the low-frequency threshold, and 0.1 otherwise.
                                    ret = 0.1 + 57.3 * GetAlphaAccuracy(g_Range, Cbx_Speed.SelectedIndex, VALUE_TYPE_ACCUR.PH) / Math.Abs(ParaSub) * (Math.Abs(Math.Sin(Functions.ToRadian(ParaMain))) + Math.Abs(Math.Cos(Functions.ToRadian(ParaMain))))
                                Else
                                    ret = 0.3 + 57.3 * GetAlphaAccuracy(g_Range, Cbx_Speed.SelectedIndex, VALUE_TYPE_ACCUR.PH) / Math.Abs(ParaSub) * (Math.Abs(Math.Sin(Functions.ToRadian(ParaMain))) + Math.Abs(Math.Cos(Functions.ToRadian(ParaMain))))
                                End If
                            Case 1, 2
                                ret = 0.1 + 57.3 * GetAlphaAccuracy(g_Range, Cbx_Speed.SelectedIndex, VALUE_TYPE_ACCUR.PH) / Math.Abs(ParaSub) * (Math.Abs(Math.Sin(Functions.ToRadian(ParaMain))) + Math.Abs(Math.Cos(Functions.ToRadian(ParaMain))))
                        End Select
                End Select
            Case ACCUR_PARAMETER.V
                ' V=4 at any speed: 4 × 0.0035 × 0.01 = 0.00014, plus 0.00005, gives 0.00019.
                ret = Math.Abs(ParaMain) * 0.0035 * 0.01 + V_Tbl_Alpha(g_Speed) * V_Resolution
            Case ACCUR_PARAMETER.T
                ' Sensor None gives a flat 0.1. Z2005 rates the reading in ParaMain by its band,
                ' so 45 gives 1.0 and 70 gives the sentinel. Any other g_Sensor leaves 0.
                Select Case g_Sensor

                    Case SENSOR_TYPE.None
                        ret = 0.1
                    Case SENSOR_TYPE.Z2005
                        Select Case (GetTempLevelZ2005(ParaMain))
                            Case TEMP_Z2005.MID
                                ret = 0.5
                            Case TEMP_Z2005.HIGH
                                ret = 1.0
                            Case TEMP_Z2005.LOW
                                ret = 1.0
                            Case Else
                                ret = Error_Accur_Temp
                        End Select
                End Select


        End Select

        Return ret

    End Function

    'alpha精度
    Private Function GetAlphaAccuracy(ByVal _Range As Integer, ByVal _Speed As Integer, ByVal _ValueType As Integer) As Double
        ' Takes the count at the speed row and range column of Z_Tbl_Alpha and multiplies it by
        ' that range's Z_Resolution; speed 0, range 2 gives 60 × 0.001 = 0.06. V, T and any other
        ' g_Para return 0. A _Speed or _Range outside 0 to 2 throws IndexOutOfRangeException.
        Dim ret As Double = 0.0#

        Select Case g_Para
            Case ACCUR_PARAMETER.R_X
                ret = Z_Tbl_Alpha(_Speed, _Range) * Z_Resolution(_Range)
            Case ACCUR_PARAMETER.Z_PH
                Select Case (_ValueType)
                    Case VALUE_TYPE_ACCUR.IMPEDANCE '対象パラメータはZ
                        ret = Z_Tbl_Alpha(_Speed, _Range) * Z_Resolution(_Range)
                    Case VALUE_TYPE_ACCUR.PH '対象パラメータはθ
                        ret = Z_Tbl_Alpha(_Speed, _Range) * Z_Resolution(_Range)
                End Select
            Case ACCUR_PARAMETER.V
            Case ACCUR_PARAMETER.T
        End Select
        Return ret

    End Function

    '温度精度
    Private Function GetTempAccuracy(ByVal _dBaseVal As Double, ByVal _Temperature As Double) As Double
        ' For R_X and Z_PH the term is 10 % of the base per degree outside 18 to 28, so a base of
        ' 0.05 at 30 gives 0.05 × 0.1 × 2 = 0.01. Below 0 or above 40 the result is the sentinel.
        ' _Temperature is the ambient value in every mode, including T.
        Dim ret As Double = 0.0#
        Dim level As Integer
        Dim dif As Double
        level = GetTempLevel(_Temperature)
        dif = GetDifTemperature(level, _Temperature)

        Select Case g_Para
            Case ACCUR_PARAMETER.R_X
                Select Case (level)
                    Case TEMP.MID
                        ret = 0.0#                  'Mid Range
                    Case TEMP.HIGH, TEMP.LOW
                        ret = _dBaseVal * 0.1 * dif 'Low/High
                    Case Else
                        ret = Error_Accur_Temp
                End Select
            Case ACCUR_PARAMETER.Z_PH
                Select Case (level)
                    Case TEMP.MID
                        ret = 0.0#                  'Mid Range
                    Case TEMP.HIGH, TEMP.LOW
                        ret = _dBaseVal * 0.1 * dif 'Low/High
                    Case Else
                        ret = Error_Accur_Temp
                End Select
            Case ACCUR_PARAMETER.V
                Select Case (level)
                    Case TEMP.MID
                        ret = 0.0#                  'Mid Range
                    Case TEMP.HIGH, TEMP.LOW
                        ' Uses the absolute base, so a negative voltage gives the same term; 4 at
                        ' 30 gives (0.00002 + 0.00001) × 2 = 0.00006.
                        ret = (Math.Abs(_dBaseVal) * 0.0005 * 0.01 + V_Resolution) * dif   'Low/High
                    Case Else
                        ret = Error_Accur_Temp
                End Select
            Case ACCUR_PARAMETER.T
                Select Case g_Sensor

                    Case SENSOR_TYPE.None
                        Select Case (level)
                            Case TEMP.MID
                                ret = 0.0#                  'Mid Range
                            Case TEMP.HIGH, TEMP.LOW
                                ' 0.01 per degree outside the MID band, so 15 gives 0.03; both
                                ' sensor types follow the same rule.
                                ret = 0.01 * dif   'Low/High
                            Case Else
                                ret = Error_Accur_Temp
                        End Select
                    Case SENSOR_TYPE.Z2005
                        Select Case (level)
                            Case TEMP.MID
                                ret = 0.0#                  'Mid Range
                            Case TEMP.HIGH, TEMP.LOW
                                ret = 0.01 * dif   'Low/High
                            Case Else
                                ret = Error_Accur_Temp
                        End Select
                End Select
        End Select

        Return ret

    End Function

    '温度差分計算
    Private Function GetDifTemperature(ByVal _level As Integer, ByVal _temperature As Double) As Double

        ' Distance from the nearer edge of the MID band, so 35 gives 7 and 10 gives 8. The
        ' literals 28 and 18 must stay equal to TempHi(_MIN) and TempLo(_MAX). MID, UNDER and OVER
        ' give 0.
        Dim ret As Double = 0.0#

        Select Case (_level)
            Case TEMP.HIGH
                ret = Math.Abs(_temperature - 28.0)
            Case TEMP.LOW
                ret = Math.Abs(18.0 - _temperature)
            Case Else
                ret = 0.0#
        End Select
        Return ret

    End Function


    ''' <summary>
    ''' Single pass starting from the first element. One element gives min = max = that value, and
    ''' an empty array throws on val(0).
    ''' </summary>
    Private Sub GetMaxMinVal(ByVal val() As Double, ByRef min As Double, ByRef max As Double)
        Dim i As Integer
        max = val(0)
        min = val(0)
        For i = 1 To val.Length - 1

            If (max < val(i)) Then
                max = val(i)
            End If
            If (min > val(i)) Then
                min = val(i)
            End If

        Next
    End Sub

    '単位表示
    Private Function GetUnitStr(ByVal index As Integer) As String
        Dim ret As String

        ' Any language other than ja-JP, including an unset value, uses the US strings. index must
        ' be a PARAMETER_ACCUR value from 0 to 5.
        Select Case Variable.aplilang
            Case "ja-JP" 'ja-JP
                ret = UnitCbxStr_JP(index)
            Case "en-US" 'en-US
                ret = UnitCbxStr_US(index)
            Case Else 'en-US
                ret = UnitCbxStr_US(index)
        End Select
        Return ret
    End Function

    '閉じるクリック
    Private Sub Btn_Accur_Exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_Accur_Exit.Click
        Me.Close()
    End Sub

End Class
