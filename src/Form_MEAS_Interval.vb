Public Class Form_MEAS_Interval
    ''' <summary>
    ''' The trigger setting read at load; FormClosing writes it back.
    ''' </summary>
    Dim trigger As Integer
    ''' <summary>
    ''' Set True when a run starts and cleared by Stop or by a failed reading or write.
    ''' </summary>
    Dim flag_meascheck As Boolean
    Dim FormNameAddIFPort As FormIFNameAdder

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        FormNameAddIFPort = New FormIFNameAdder(Me)
        FormNameAddIFPort.AddIFName()
    End Sub
    '
    Private Sub Form_MEAS_Interval_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        Me.Icon = My.Resources.BatteryImpedanceMeter
        Call FormNameAddIFPort.UpdateFormName()

        ' Read before SetTrig, so closing restores the instrument's own trigger.
        Call Variable_lib.GetTrig()
        trigger = Variable.trig

        Call Variable_lib.SetContinuous(CONTINUOUS._ON)
        Call Variable_lib.SetTrig(_TRIG.EXT)                    ' external trigger: each reading is *TRG

        Me.Cbx_MEAS_startdelay.Items.Clear()
        Me.Cbx_MEAS_startdelay.Items.AddRange(Variable.startdelayStr)
        Me.Cbx_MEAS_startdelay.SelectedIndex = 0
        Me.Lbl_MEAS_meascounts.Text = "0"
        Me.Pgb_MEAS_meas.Value = 0
        Call Me.UpdateMaxCount()

    End Sub
    '
    Private Sub Btn_MEAS_measstart_Click(sender As System.Object, e As System.EventArgs) Handles Btn_MEAS_measstart.Click

        Dim file_successflag As Boolean = False
        Dim mode As OUTPUT_MODE = OUTPUT_MODE.CSV

        If InterfaceLib.Check_Connect_forMeas = False Then
            Exit Sub
        End If

        Call Me.BtnEnable(False)
        Me.Lbl_MEAS_meascounts.Text = "0"
        Call Form_MEAS.Init_MEAS()

        If Me.Rbtn_MEAS_excelnew.Checked = True Then
            mode = OUTPUT_MODE.EXCEL_new
        ElseIf Me.Rbtn_MEAS_excel.Checked = True Then
            mode = OUTPUT_MODE.EXCEL
        End If
        Try
            file_successflag = OutputData.OpenStream(mode)
        Catch ex As Exception
            MsgBox(My.Resources.FileErrCloseSameFile)
        End Try

        If file_successflag = True Then
            ' Opening Excel can take the focus; after a CSV dialog this does nothing.
            Me.BringToFront()
            Me.Activate()
            Call Me.SaveData()
            Call OutputData.CloseStream()
        End If

        Call Me.BtnEnable(True)

    End Sub
    '
    Private Sub SaveData()
        Dim j As Integer
        Dim count As Integer = CInt(Me.Nbx_MEAS_meascount.Value)

        If Me.Cbx_MEAS_set.Checked = True Then
            Call Form_MEAS_Sweep.OutputInstrumentSettings()
        End If
        Call Form_MEAS_ReturnKey.OutputHeader()

        ' Raised before the start delay, so Stop during the delay ends the run.
        flag_meascheck = True
        Me.Pgb_MEAS_meas.Maximum = count
        Me.Pgb_MEAS_meas.Value = 0

        Variable_lib.TmrWaitMin(Functions.StringToInteger(Me.Cbx_MEAS_startdelay.Text))

        For j = 1 To count
            If flag_meascheck = False Then
                Exit For
            End If
            If Me.TrgMeas() = False Then
                flag_meascheck = False
                Exit For
            End If
            Me.Pgb_MEAS_meas.Value = j
            Me.Lbl_MEAS_meascounts.Text = j.ToString("D")
            ' No wait after the last reading.
            If j <> count Then
                Variable_lib.TmrWaitMin(CInt(Me.Nbx_MEAS_time.Value))
            End If
        Next

        MsgBox(If(flag_meascheck, My.Resources.EndMeas, My.Resources.AbortMeas), MsgBoxStyle.MsgBoxSetForeground)

    End Sub
    '
    ''' <summary>
    ''' One reading at the current settings written as one row: date, time, the values and the
    ''' temperature, in the columns of Form_MEAS_ReturnKey's header. False when the reading, the
    ''' link or the write fails.
    ''' </summary>
    Private Function TrgMeas() As Boolean
        Dim separator As String = Functions.ListSeparatorOptionString(My.Settings.ListSeparatorOption)
        Dim now As System.DateTime = System.DateTime.Now
        Dim data As String = ""
        Dim temperature As String = ""

        If Variable_lib.GetMeasureEx(data) = False Or Variable_lib.CheckConnection() = False Then
            Return False
        End If
        Call Variable_lib.FetchMeasureTemperature(temperature)
        temperature = Functions.GetCsvFormat(temperature, My.Settings.DecimalOption, My.Settings.ListSeparatorOption)

        Return OutputData.OutputStreamLine(now.ToString("yyyy-MM-dd") & separator & now.ToString("HH:mm:ss") & separator & data & separator & temperature)
    End Function
    '
    Private Sub Btn_MEAS_measstop_Click(sender As System.Object, e As System.EventArgs) Handles Btn_MEAS_measstop.Click
        ' TmrStop cuts short the wait in progress; the loop then sees the cleared flag.
        flag_meascheck = False
        Variable_lib.TmrStop()
    End Sub
    '
    Private Sub Btn_MEAS_meascancel_Click(sender As System.Object, e As System.EventArgs) Handles Btn_MEAS_meascancel.Click
        Me.Close()
    End Sub
    '
    Private Sub BtnEnable(ByVal enable As Boolean)
        Me.Gbx_MEAS_output.Enabled = enable
        Me.Gbx_MEAS_save.Enabled = enable
        Me.Btn_MEAS_measstart.Enabled = enable
        Me.Btn_MEAS_meascancel.Enabled = enable
        Me.Btn_MEAS_measstop.Enabled = Not enable
    End Sub
    '
    Private Sub Rbtn_MEAS_output_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles Rbtn_MEAS_excelnew.CheckedChanged, Rbtn_MEAS_excel.CheckedChanged, Rbtn_MEAS_csv.CheckedChanged
        Call Me.UpdateMaxCount()
    End Sub
    '
    ''' <summary>
    ''' An Excel output caps the count at the 1048576 rows of a worksheet, as Form_MEAS_Sweep does;
    ''' lowering Maximum lowers a larger Value with it.
    ''' </summary>
    Private Sub UpdateMaxCount()
        If Me.Rbtn_MEAS_csv.Checked = True Then
            Me.Nbx_MEAS_meascount.Maximum = Decimal.MaxValue
            Me.Lbl_MEAS_meascount_range.Text = "(1-)"
        Else
            Me.Nbx_MEAS_meascount.Maximum = 1048576
            Me.Lbl_MEAS_meascount_range.Text = "(1-1048576)"
        End If
    End Sub
    '
    Private Sub Form_MEAS_Interval_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' A run in progress stops as with Stop.
        Btn_MEAS_measstop_Click(sender, e)
        Call Variable_lib.SetTrig(trigger)
    End Sub
End Class
