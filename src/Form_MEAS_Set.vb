' Shows the instrument's current measurement settings in a dialog, lets the user edit them, and
' sends the edited values to the instrument when OK is pressed. Loading runs two stages in order.
' InitForm first fills the combo boxes, choosing the entries by display language and range_mode,
' and shows or hides controls according to func. InitData then selects and fills in the current
' values held in shared variables. That order is required, because a combo box needs its entries
' before SelectedIndex can be set. On OK the frequency is checked first, and then only the
' settings that apply to the current function and range mode are sent through the Set functions.
Imports BatteryImpedanceMeterApplication.Variable
Imports BatteryImpedanceMeterApplication.Variable_lib
Imports BatteryImpedanceMeterApplication.Functions

Public Class Form_MEAS_Set
    Private Const INIT_X_LABEL As Integer = 17
    Private Const INIT_X_ITEM As Integer = 74
    Private Const OFFSET_X As Integer = 313
    Private Const INIT_Y_LABEL As Integer = 25
    Private Const INIT_Y_ITEM As Integer = 23
    Private Const OFFSET_Y As Integer = 26
    Private Const OFFSET_X_ITEM As Integer = 84

    ''' <summary>
    ''' Only NotImplementedException is caught here. Any other exception raised during
    ''' initialisation, such as an out-of-range SelectedIndex, passes on to the caller.
    ''' </summary>
    Private Sub Form_MEAS_Set_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.BatteryImpedanceMeter

        Try
            InitForm()
            InitData()
        Catch ex As NotImplementedException
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub InitForm()
        Try
            InitSource()
            InitFrame()
        Catch ex As NotImplementedException
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the choice lists that InitData later indexes into. Range labels are Japanese for
    ''' "ja-JP"; every other language, known or not, falls back to the US labels.
    ''' </summary>
    Private Sub InitSource()
        Dim rangeStr As String()

        Select Case aplilang
            Case "ja-JP"
                rangeStr = rangeStr_JP_BT4560
            Case "en-US"
                rangeStr = rangeStr_US_BT4560
            Case Else
                rangeStr = rangeStr_US_BT4560
        End Select

        Cbx_MEAS_RANGE.Items.Clear()
        Cbx_MEAS_RANGE_V.Items.Clear()
        ' Both speed boxes are filled from the same speedStr list, so the stored speed_z and
        ' speed_v values are used directly as positions in that list.
        Cbx_MEAS_SPEED_V.Items.Clear()
        Cbx_MEAS_SPEED_V.Items.AddRange(speedStr)
        Cbx_MEAS_SPEED_Z.Items.Clear()
        Cbx_MEAS_SPEED_Z.Items.AddRange(speedStr)

        ' The impedance range entries differ by range_mode, so a combo index means something
        ' different in each mode. For example, index 0 is rangeStr(0) under NORMAL, rangeStr(3)
        ' under SP_10V and SP_20V, and rangeStr(4) under both 100V modes. If range_mode matches
        ' none of these branches, both range boxes stay empty.
        If range_mode = _RANGE_MODE.NORMAL OrElse range_mode = _RANGE_MODE.STD_LAN Then
            Cbx_MEAS_RANGE.Items.Add(rangeStr(0))
            Cbx_MEAS_RANGE.Items.Add(rangeStr(1))
            Cbx_MEAS_RANGE.Items.Add(rangeStr(2))
            Cbx_MEAS_RANGE_V.Items.Add("5V")
        ElseIf range_mode = _RANGE_MODE.SP_10V Then
            Cbx_MEAS_RANGE.Items.Add(rangeStr(3))
            Cbx_MEAS_RANGE.Items.Add(rangeStr(4))
            Cbx_MEAS_RANGE_V.Items.Add("10V")
        ElseIf range_mode = _RANGE_MODE.SP_20V Then
            Cbx_MEAS_RANGE.Items.Add(rangeStr(3))
            Cbx_MEAS_RANGE.Items.Add(rangeStr(4))
            Cbx_MEAS_RANGE.Items.Add(rangeStr(5))
            Cbx_MEAS_RANGE_V.Items.Add("20V")
        ElseIf range_mode = _RANGE_MODE.SP_100V Then
            Cbx_MEAS_RANGE.Items.Add(rangeStr(4))
            Cbx_MEAS_RANGE.Items.Add(rangeStr(5))
            ' Only the two 100V modes fill the voltage range box with the whole rangeVStr list.
            ' Every other mode gets one fixed entry, which InitRange then selects and locks.
            Cbx_MEAS_RANGE_V.Items.AddRange(rangeVStr)
        ElseIf range_mode = _RANGE_MODE.SP_100V_EXTR Then
            Cbx_MEAS_RANGE.Items.Add(rangeStr(4))
            Cbx_MEAS_RANGE.Items.Add(rangeStr(5))
            Cbx_MEAS_RANGE.Items.Add(rangeStr(6))
            Cbx_MEAS_RANGE_V.Items.AddRange(rangeVStr)
        End If
    End Sub

    ''' <summary>
    ''' Sets which controls are visible for each function. The averaging controls are hidden under
    ''' every listed function, and the impedance range, impedance speed and frequency are hidden
    ''' only for VT. A func value not listed here leaves the visibility set in the designer.
    ''' </summary>
    Private Sub InitFrame()

        Select Case func
            Case _FUNCTION.RXVT
                Lbl_MEAS_RANGE.Visible = True
                Cbx_MEAS_RANGE.Visible = True
                Lbl_MEAS_AVG.Visible = False
                Nbx_MEAS_AVG.Visible = False
                Lbl_MEAS_SPEED_V.Visible = True
                Cbx_MEAS_SPEED_V.Visible = True
                Lbl_MEAS_SPEED_Z.Visible = True
                Cbx_MEAS_SPEED_Z.Visible = True
                Lbl_MEAS_FREQ.Visible = True
                Lbl_MEAS_FREQ_unit.Visible = True
                Tbx_MEAS_FREQ.Visible = True
                Lbl_MEAS_RANGE_V.Visible = True
                Cbx_MEAS_RANGE_V.Visible = True
            Case _FUNCTION.RXT
                Lbl_MEAS_RANGE.Visible = True
                Cbx_MEAS_RANGE.Visible = True
                Lbl_MEAS_AVG.Visible = False
                Nbx_MEAS_AVG.Visible = False
                Lbl_MEAS_SPEED_V.Visible = False
                Cbx_MEAS_SPEED_V.Visible = False
                Lbl_MEAS_SPEED_Z.Visible = True
                Cbx_MEAS_SPEED_Z.Visible = True
                Lbl_MEAS_FREQ.Visible = True
                Lbl_MEAS_FREQ_unit.Visible = True
                Tbx_MEAS_FREQ.Visible = True
                Lbl_MEAS_RANGE_V.Visible = False
                Cbx_MEAS_RANGE_V.Visible = False
            Case _FUNCTION.ZPVT
                Lbl_MEAS_RANGE.Visible = True
                Cbx_MEAS_RANGE.Visible = True
                Lbl_MEAS_AVG.Visible = False
                Nbx_MEAS_AVG.Visible = False
                Lbl_MEAS_SPEED_V.Visible = True
                Cbx_MEAS_SPEED_V.Visible = True
                Lbl_MEAS_SPEED_Z.Visible = True
                Cbx_MEAS_SPEED_Z.Visible = True
                Lbl_MEAS_FREQ.Visible = True
                Lbl_MEAS_FREQ_unit.Visible = True
                Tbx_MEAS_FREQ.Visible = True
                Lbl_MEAS_RANGE_V.Visible = True
                Cbx_MEAS_RANGE_V.Visible = True
            Case _FUNCTION.ZPT
                Lbl_MEAS_RANGE.Visible = True
                Cbx_MEAS_RANGE.Visible = True
                Lbl_MEAS_AVG.Visible = False
                Nbx_MEAS_AVG.Visible = False
                Lbl_MEAS_SPEED_V.Visible = False
                Cbx_MEAS_SPEED_V.Visible = False
                Lbl_MEAS_SPEED_Z.Visible = True
                Cbx_MEAS_SPEED_Z.Visible = True
                Lbl_MEAS_FREQ.Visible = True
                Lbl_MEAS_FREQ_unit.Visible = True
                Tbx_MEAS_FREQ.Visible = True
                Lbl_MEAS_RANGE_V.Visible = False
                Cbx_MEAS_RANGE_V.Visible = False
            Case _FUNCTION.VT
                Lbl_MEAS_RANGE.Visible = False
                Cbx_MEAS_RANGE.Visible = False
                Lbl_MEAS_AVG.Visible = False
                Nbx_MEAS_AVG.Visible = False
                Lbl_MEAS_SPEED_V.Visible = True
                Cbx_MEAS_SPEED_V.Visible = True
                Lbl_MEAS_SPEED_Z.Visible = False
                Cbx_MEAS_SPEED_Z.Visible = False
                Lbl_MEAS_FREQ.Visible = False
                Lbl_MEAS_FREQ_unit.Visible = False
                Tbx_MEAS_FREQ.Visible = False
                Lbl_MEAS_RANGE_V.Visible = True
                Cbx_MEAS_RANGE_V.Visible = True
        End Select
    End Sub

    ''' <summary>
    ''' Must run after InitForm, since each step sets SelectedIndex on a list that InitSource
    ''' filled. A stored index past the end of its list throws ArgumentOutOfRangeException, which
    ''' the NotImplementedException handlers do not catch.
    ''' </summary>
    Private Sub InitData()
        InitFunc()
        InitFreq()
        InitRange()
        InitSpeedZ()
        InitSpeedV()
        InitAvg()
    End Sub

    Private Sub InitFunc()
        Tbx_MEAS_FUNC.Text = funclabelStr(func)
    End Sub

    Private Sub InitFreq()
        ' Formats the value with two decimals and always a period as separator, whatever the
        ' user's locale; for example, 1000 is shown as "1000.00".
        Tbx_MEAS_FREQ.Text = freq.ToString("F2", System.Globalization.CultureInfo.InvariantCulture)
        Lbl_MEAS_FREQ_unit.Text = "Hz"
    End Sub

    Private Sub InitRange()
        ' The stored range has to be converted to a position in the mode-specific list built in
        ' InitSource, and Btn_MEAS_set_OK_Click converts it back with ConvertCmbIndexToRange.
        Cbx_MEAS_RANGE.SelectedIndex = ConvertRangeToCmbIndex(range)
        Cbx_MEAS_RANGE.Enabled = True
        ' The stored vrange is selected and can be edited only in the two 100V modes. In every
        ' other mode the single fixed voltage entry is selected and the box is disabled, which
        ' matches when the OK handler sends SetVRange.
        If range_mode = _RANGE_MODE.SP_100V Or range_mode = _RANGE_MODE.SP_100V_EXTR Then
            Cbx_MEAS_RANGE_V.SelectedIndex = vrange
            Cbx_MEAS_RANGE_V.Enabled = True
        Else
            Cbx_MEAS_RANGE_V.SelectedIndex = 0
            Cbx_MEAS_RANGE_V.Enabled = False
        End If
    End Sub

    Private Sub InitTrig()

    End Sub

    Private Sub InitSpeedZ()
        Cbx_MEAS_SPEED_Z.SelectedIndex = speed_z
    End Sub

    Private Sub InitSpeedV()
        Cbx_MEAS_SPEED_V.SelectedIndex = speed_v
    End Sub

    Private Sub InitAvg()
        Nbx_MEAS_AVG.Value = ave_num
    End Sub

    Private Sub Btn_MEAS_set_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_MEAS_set_OK.Click
        Dim ret As Boolean = False
        Dim freq_value As Double = 0
        Dim oldCursor As Windows.Forms.Cursor
        Dim existData As Boolean

        ' The cursor is saved so it can be restored both on the early validation exit and after
        ' all settings have been sent.
        oldCursor = Me.Cursor
        Me.Cursor = Cursors.WaitCursor

        freq_value = StringToDouble(Tbx_MEAS_FREQ.Text, existData)
        ' An invalid frequency stops everything before any Set call, so no partial set of settings
        ' reaches the instrument. Setting DialogResult to None keeps the dialog open so the user
        ' can correct the value.
        If CheckFreq(freq_value, Model) = False Then
            MessageBox.Show(My.Resources.ErrFreq _
                            , "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Me.DialogResult = System.Windows.Forms.DialogResult.None
            Me.Cursor = oldCursor
            Exit Sub
        End If

        ' Function VT hides the impedance range and impedance speed in InitFrame, so those are not
        ' sent for it.
        If func <> _FUNCTION.VT Then
            ret = SetRange(ConvertCmbIndexToRange(Cbx_MEAS_RANGE.SelectedIndex))
        End If

        ' The voltage range is sent only in the same two modes where InitRange enabled its box.
        If range_mode = _RANGE_MODE.SP_100V Or range_mode = _RANGE_MODE.SP_100V_EXTR Then
            ret = SetVRange(Cbx_MEAS_RANGE_V.SelectedIndex)
        End If

        ' The frequency is sent for every function, including VT, which hides the frequency box;
        ' in that case the text loaded by InitFreq is sent back as it was.
        ret = SetFreq(StringToDouble(Tbx_MEAS_FREQ.Text, existData))

        If func <> _FUNCTION.VT Then
            ret = SetSpeed(_SPEED_PARAM.Z, Cbx_MEAS_SPEED_Z.SelectedIndex)
        End If

        ' These are the functions for which InitFrame shows the voltage speed.
        If func = _FUNCTION.RXVT Or func = _FUNCTION.ZPVT Or func = _FUNCTION.VT Then
            ret = SetSpeed(_SPEED_PARAM.V, Cbx_MEAS_SPEED_V.SelectedIndex)
        End If

        Me.Cursor = oldCursor
        ' The form closes only after all applicable settings have been sent, because each Set call
        ' finishes before Close runs.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Closes without sending anything, so the instrument and the shared setting variables stay as
    ''' they were when the dialog opened.
    ''' </summary>
    Private Sub Btn_MEAS_set_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_MEAS_set_Cancel.Click
        Me.Close()
    End Sub

    Private Sub Cbx_MEAS_SPEED_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cbx_MEAS_SPEED_Z.SelectedIndexChanged
        If Me.CanFocus = False Then
            Exit Sub
        End If
    End Sub

End Class
