''' <summary>
''' Runs a repeated frequency sweep on the connected instrument and writes one output line per
''' point, either in a settings-and-columns layout or in a ZView layout. Loading the form saves the
''' instrument's trigger setting and forces continuous, external triggering; closing it stops any
''' run and restores that trigger. A start click checks the link and function, parses the point list
''' into the shared point array, checks the frequency range, opens the output stream, then SaveData
''' writes the headers and calls TrgMeas once per repeat, and TrgMeas steps through every point. The
''' Stop button clears flag_meascheck, which the loops see because TrgMeas pumps window messages
''' with Application.DoEvents after each point. Controls stay disabled during a run and are
''' re-enabled on every path that leaves the start handler after disabling them.
''' </summary>
Public Class Form_MEAS_Sweep
    Dim trigger As Integer                                     ' store the initial trigger state 
    Dim flag_meascheck As Boolean                         ' flag that enable the measurement loop 
    ''' <summary>
    ''' Sweep points as text. Setpoint rebuilds it from the text box, and CheckMeasFreq, SaveData
    ''' and TrgMeas all read it, so Setpoint must run before any of them in a run.
    ''' </summary>
    Dim point() As String
    ''' <summary>
    ''' Cap on the repeat count, where 0 means no cap. Rbtn_MEAS_output_CheckedChanged sets it and
    ''' UpdateLabel applies it.
    ''' </summary>
    Dim MaxLineNumber As Decimal
    ''' <summary>
    ''' Passed to TmrWaitMin once before the first repeat. It is captured from the combo box on each
    ''' start click.
    ''' </summary>
    Dim start_delay As Integer
    Dim FormNameAddIFPort As FormIFNameAdder

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        FormNameAddIFPort = New FormIFNameAdder(Me)
        FormNameAddIFPort.AddIFName()
    End Sub
    '
    Private Sub Form_MEAS_Sweep_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        Me.Icon = My.Resources.BatteryImpedanceMeter
        Call FormNameAddIFPort.UpdateFormName()

        ' store the current setting value
        ' get the trigger value before the form 
        Call Variable_lib.GetTrig()
        ' Must be read before SetTrig below, or the value restored on closing would be the bus
        ' mode set here.
        trigger = Variable.trig

        ' Continuous mode and external trigger stay in force while the form is open. FormClosing
        ' restores only the trigger value saved above.
        Call Variable_lib.SetContinuous(Variable.CONTINUOUS._ON)
        Call Variable_lib.SetTrig(Variable._TRIG.EXT)

        ' InitPara sets MaxLineNumber to 0 before UpdateLabel reads it, so the repeat count starts
        ' with no cap and the label shows an open range.
        Call Me.InitPara()
        Call Me.UpdateLabel()

        Call Me.InitSource()

    End Sub
    '
    Private Sub InitPara()
        MaxLineNumber = 0
        Me.Rbtn_MEAS_Freq.Checked = True
        Me.Rbtn_MEAS_Freq.Text = "(Hz)"
        Me.Lbl_MEAS_meascounts.Text = "0"
        Me.Pgb_MEAS_meas.Value = 0
    End Sub
    '
    Private Sub InitSource()

        ' Clearing first keeps the delay choices from being listed twice if this runs again.
        ' Selecting index 0 gives GetStartDelay an item to read.
        Me.Cbx_MEAS_startdelay.Items.Clear()

        ' Add array items to combobox .
        Me.Cbx_MEAS_startdelay.Items.AddRange(Variable.startdelayStr)

        ' Select the first item.
        Me.Cbx_MEAS_startdelay.SelectedIndex = 0

    End Sub
    '
    Function CheckMeasFreq() As Boolean
        ' Returns False when a point fails StringToDouble or the instrument rejects the range.
        ' Returns True when the link is down, when no point is above zero, or when CheckFreqSet
        ' accepts the range.
        Dim freq_max As Double
        Dim freq_min As Double
        Dim frequency As Double
        Dim flag As Boolean
        Dim flag_zero As Boolean

        If Variable_lib.CheckConnection = True Then            ' check communication which is link OK

            ' The bounds start inverted so the first positive point sets both. For points 100.00,
            ' 0.00 and 1000.00, the zero is skipped and CheckFreqSet gets a max of 1000 and a min
            ' of 100.
            freq_max = Double.MinValue
            freq_min = Double.MaxValue
            flag_zero = True
            For i = 0 To point.Count - 1
                frequency = Functions.StringToDouble(point(i), flag)        ' convert character to the double value before execute setting
                If flag = False Then
                    Return False
                End If
                If frequency > 0 Then
                    If frequency < freq_min Then
                        freq_min = frequency
                    End If
                    If frequency > freq_max Then
                        freq_max = frequency
                    End If
                    flag_zero = False
                End If
            Next
            If flag_zero = True Then
                Return True
            Else
                If Variable_lib.CheckFreqSet(freq_max, freq_min) = False Then             ' set the frequency max and min values to the analyser to check
                    MsgBox(My.Resources.ErrSetfreq)
                    Return False
                End If
            End If
        End If
        Return True
    End Function
    '
    Function Get_MEAS_Sweepmode() As Integer

        ' mode starts at 0 and only 0 is ever assigned, so the result is 0 whether or not the
        ' frequency option is checked.
        Dim mode As Integer

        If Me.Rbtn_MEAS_Freq.Checked = True Then
            mode = 0
        End If
        Return mode

    End Function
    '
    Private Sub Btn_MEAS_measstart_Click(sender As System.Object, e As System.EventArgs) Handles Btn_MEAS_measstart.Click


        Dim file_successflag As Boolean

        file_successflag = False

        ' A failed connection check leaves before the controls are disabled, so nothing needs
        ' re-enabling.
        If InterfaceLib.Check_Connect_forMeas = False Then
            Exit Sub
        End If

        Call Me.BtnDisable()
        Me.Lbl_MEAS_meascounts.Text = "0"

        ' Stays False until SaveData has written the headers and sets it True to begin the loops.
        flag_meascheck = False
        ' ZView output switches to RXVT before the VT check below, so ZView takes the
        ' function from this line, not from the current setting.
        Call Form_MEAS.Init_MEAS()
        If Me.Rbtn_MEAS_zview.Checked = True Then
            Call Variable_lib.SetFunction(Variable._FUNCTION.RXVT)
        End If
        If Variable.func = Variable._FUNCTION.VT Then
            MsgBox(My.Resources.ErrInvalidFunction)
            Call Me.BtnEnable()
            Exit Sub
        End If

        ' Read once per run. The combo box is disabled by BtnDisable, so it cannot change mid-run.
        start_delay = Me.GetStartDelay()

        ' Setpoint rewrites the text box with the parsed points and fills point, which
        ' CheckMeasFreq then reads. False means no line parsed as a number.
        If Me.Setpoint() = True Then

            If Me.CheckMeasFreq = False Then
                Call Me.BtnEnable()
                Exit Sub
            End If

            ' open file 
            Try
                ' The chosen output option selects the stream mode, and any option other than the
                ' two Excel ones, ZView included, opens a CSV stream. An exception here is
                ' reported as the file being open elsewhere, and the run ends.
                If Rbtn_MEAS_excelnew.Checked = True Then
                    file_successflag = OutputData.OpenStream(OUTPUT_MODE.EXCEL_new)
                ElseIf Rbtn_MEAS_excel.Checked = True Then
                    file_successflag = OutputData.OpenStream(OUTPUT_MODE.EXCEL)
                Else
                    file_successflag = OutputData.OpenStream(OUTPUT_MODE.CSV)
                End If
            Catch ex As Exception
                MsgBox(My.Resources.FileErrCloseSameFile)
                Call Me.BtnEnable()
                Exit Sub
            End Try

            ' When OpenStream returns False, no message is shown and the run ends with the
            ' controls re-enabled.
            If file_successflag = True Then
                If Rbtn_MEAS_excelnew.Checked = True Or Rbtn_MEAS_excel.Checked = True Then
                    Me.BringToFront()
                    Me.Activate()
                End If
                Call Me.SaveData()
                ' The stream is closed after SaveData whether the run finished or was stopped.
                Call OutputData.CloseStream()
            End If
        Else
            MsgBox(My.Resources.PointErr)
        End If

        Call Me.BtnEnable()

    End Sub
    '
    Private Function GetStartDelay() As Integer
        ' Relies on a selected item, which InitSource sets to index 0 at load.
        Return Functions.StringToInteger(Me.Cbx_MEAS_startdelay.SelectedItem.ToString())

    End Function
    '
    Private Sub Btn_MEAS_meascancel_Click(sender As System.Object, e As System.EventArgs) Handles Btn_MEAS_meascancel.Click

        ' Cancel calls SyncMEASset before closing. Closing then runs FormClosing, which restores
        ' the saved trigger.
        Call Variable_lib.SyncMEASset()
        Me.Close()
    End Sub
    '
    Private Function Setpoint() As Boolean

        Dim rtn As Boolean
        Dim i As Integer
        Dim point_count As Integer
        Dim splitstr As String
        Dim outputstr As String
        Dim pointlist As List(Of Double)

        rtn = False
        pointlist = New List(Of Double)
        outputstr = ""
        ' The trailing line break ends the last line like the others. The split on CR and on LF
        ' leaves empty entries, which are skipped, so blank lines add no points.
        splitstr = Me.Tbx_MEAS_sweeppoint_list.Text + vbCrLf
        ' For the text 100 CRLF 1e3, the split yields 100, an empty entry, 1e3 and two more empty
        ' entries, and only the two numbers go on to parsing.
        point = splitstr.Split(vbCrLf.ToCharArray())

        For i = 0 To point.Count - 1
            point(i) = point(i).Replace(vbCr, "")
            point(i) = point(i).Replace(vbLf, "")
            If point(i) = "" Then
                Continue For
            End If
            Dim num As Double
            ' Invariant culture with Float style means a dot is the decimal mark and 1e3 reads as
            ' 1000. Lines that fail to parse are dropped without a message.
            If Double.TryParse(point(i), System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture, num) Then
                ' Larger values are clamped rather than rejected, so 5000000 becomes 2147482.647.
                If num > 2147482.647 Then
                    num = 2147482.647
                End If
                pointlist.Add(num)
            End If
        Next
        ' ConstructSweepPoint gets 0, the parsed list and point_count. The text array is then
        ' rebuilt from pointlist by ListConvertDoubleToString with format F2.
        Call Variable_lib.ConstructSweepPoint(0, pointlist, point_count)
        Call System.Array.Clear(point, 0, point.Length)
        point = Functions.ListConvertDoubleToString(pointlist, "F2").ToArray()
        If point.Count > 0 Then                                 ' execute setting when the setpoint 
            Call Me.Tbx_MEAS_sweeppoint_list.Clear()
            ' Points are joined by CRLF with no trailing break, so the text box shows exactly the
            ' kept points, one per line.
            For i = 0 To point.Count - 1
                If (i > 0) Then
                    outputstr = outputstr & vbCrLf
                End If
                outputstr = outputstr & point(i)
            Next
            Me.Tbx_MEAS_sweeppoint_list.Text = outputstr
            rtn = True
        Else                                                            ' Clear the value in the array if the setpoint count is zero
            Me.Tbx_MEAS_sweeppoint_list.Text = ""
        End If
        Return rtn

    End Function
    '
    Private Sub SaveData()

        ' Non-ZView output gets an optional settings block and then a column header. ZView output
        ' gets a quoted title, identity and date lines, seven blank lines and a fixed nine-column
        ' header.
        If Me.Rbtn_MEAS_zview.Checked = False Then
            If Me.Cbx_MEAS_set.Checked = True Then      ' check the current setting save or not 
                Call Me.OutputInstrumentSettings()
            End If
            Call Me.OutputHeader()
        Else
            Call OutputData.OutputStreamLine("""ZView Calculated Data File:""")
            Call Me.OutputInstSetforZView()
            Call OutputData.OutputStreamLine("")
            Call OutputData.OutputStreamLine("")
            Call OutputData.OutputStreamLine("")
            Call OutputData.OutputStreamLine("")
            Call OutputData.OutputStreamLine("")
            Call OutputData.OutputStreamLine("")
            Call OutputData.OutputStreamLine("")
            Call OutputData.OutputStreamLine("Frequency (Hz), None (0), None (0), Time (s), Z' (Ohm), Z'' (Ohm), None (0), None (0), None (0)")
        End If
        ' Set True only after the headers are written. From here a Stop click is seen by the
        ' checks below and in TrgMeas.
        flag_meascheck = True

        Dim j As Integer
        j = 0

        ' One step per point per repeat, so 3 repeats of 5 points give a maximum of 15, matching
        ' the single increment TrgMeas makes for each point measured.
        Me.Pgb_MEAS_meas.Maximum = CInt(Me.Nbx_MEAS_meascount.Value) * point.Count
        Me.Pgb_MEAS_meas.Value = 0

        Me.lblDelaying.Visible = True
        ' The start delay runs with lblDelaying shown. A Stop during it clears flag_meascheck, and
        ' the check below then returns without either end message.
        Variable_lib.TmrWaitMin(start_delay)
        Me.lblDelaying.Visible = False


        If flag_meascheck = False Then      ' If flag_meascheck = False status then exit the loop without setup
            Exit Sub
        End If

        ' Each repeat sweeps every point through TrgMeas. A False result ends the loop as aborted;
        ' it comes from a lost link, a failed frequency setting, a failed read or write, or Stop.
        For j = 1 To CInt(Me.Nbx_MEAS_meascount.Value)
            If flag_meascheck = False Then      ' If flag_meascheck = False status then exit the loop without setup
                Exit For
            End If

            If Me.TrgMeas() = False Then                   ' flag_meascheck = False if the trigger abort
                flag_meascheck = False
                Exit For
            End If

            Me.Lbl_MEAS_meascounts.Text = (j).ToString("D")
            ' The wait between repeats is skipped after the last one, so 3 repeats have 2 waits.
            If j <> CInt(Me.Nbx_MEAS_meascount.Value) Then
                Me.lblDelaying.Visible = True
                Variable_lib.TmrWaitMin(CInt(Me.Nbx_MEAS_time.Value))
                Me.lblDelaying.Visible = False
            End If

        Next

        If flag_meascheck = True Then
            MsgBox(My.Resources.EndMeas, MsgBoxStyle.MsgBoxSetForeground)
        Else
            MsgBox(My.Resources.AbortMeas, MsgBoxStyle.MsgBoxSetForeground)
        End If

    End Sub
    '
    Private Function TrgMeas() As Boolean

        ' Sweeps point once and writes one line per point, returning False on the first failure or
        ' Stop. The instrument's measurement value is saved, set to 1 for the sweep and restored
        ' after the loop, even when the loop exits early.
        Dim rtn As Boolean
        Dim data As String
        Dim datastamp As String
        Dim k As Integer
        Dim outputstr As String
        Dim flag_chk As Boolean
        Dim meas_val_bk As Integer

        ' The stopwatch restarts on each call, so ZView time stamps count from the start of the
        ' current repeat, not of the run.
        Dim sw As Stopwatch = New Stopwatch()
        Dim elapsed_time As Double
        Dim y As Integer

        rtn = True
        data = ""
        datastamp = ""
        outputstr = ""

        ' get measure time count

        Call Variable_lib.GetMeasVal()
        meas_val_bk = Variable.meas_val

        ' Trigger and continuous mode are forced again on every repeat, not only at load.
        Call Variable_lib.SetTrig(Variable._TRIG.EXT)                        ' set the bus setting for measurement
        Call Variable_lib.SetContinuous(Variable.CONTINUOUS._ON)

        Call Variable_lib.SetMeasVal(1)
        sw.Reset()
        sw.Start()
        For k = 0 To point.Count - 1

            If Variable_lib.CheckConnection() = False Then              ' check the connection 
                rtn = False
                Exit For
            End If

            If Me.Rbtn_MEAS_Freq.Checked = True Then
                ' The frequency is set only when the frequency option is checked, which InitPara
                ' does at load.
                If Variable_lib.SetFreq(Functions.StringToDouble(point(k), flag_chk)) = False Then      ' set parameter to the device 
                    rtn = False
                    Exit For
                End If
            End If

            If Me.Rbtn_MEAS_zview.Checked = False Then
                Dim now As System.DateTime = System.DateTime.Now
                ' Date and time each end with the chosen list separator, so the line runs date,
                ' time, point, readings and then temperature.
                datastamp = now.ToString("yyyy-MM-dd") & Functions.ListSeparatorOptionString(My.Settings.ListSeparatorOption) + now.ToString("HH:mm:ss") & Functions.ListSeparatorOptionString(My.Settings.ListSeparatorOption)

                outputstr = datastamp
                outputstr = outputstr & Functions.GetCsvFormat(point(k), My.Settings.DecimalOption, My.Settings.ListSeparatorOption) & Functions.ListSeparatorOptionString(My.Settings.ListSeparatorOption)
                rtn = Variable_lib.GetMeasureEx(data)           ' get the measured data 
                If rtn = False Or Variable_lib.CheckConnection() = False Then
                    rtn = False
                    Exit For
                End If
                outputstr &= data

                ' data is reused to receive the temperature, which is appended after one more
                ' separator in the configured decimal style.
                Call Variable_lib.FetchMeasureTemperature(data)
                outputstr = outputstr & Functions.ListSeparatorOptionString(My.Settings.ListSeparatorOption) & Functions.GetCsvFormat(data, My.Settings.DecimalOption, My.Settings.ListSeparatorOption)

            Else
                ' ZView lines use commas whatever the list separator setting, with the point text
                ' as the frequency column and zeros for two unused columns.
                outputstr = point(k) & ",0,0,"


                rtn = Variable_lib.GetMeasure(data)
                ' A failed reading, one without the fields cut below, or a lost link ends the loop.
                If rtn = False Or data.IndexOf(","c) < 0 Or Variable_lib.CheckConnection() = False Then
                    rtn = False
                    Exit For
                End If
                ' Elapsed seconds are rounded up, so 2.3 s since this repeat began is written as
                ' 3.
                elapsed_time = CDbl(sw.ElapsedTicks) / CDbl(Stopwatch.Frequency)
                elapsed_time = Math.Ceiling((elapsed_time))

                outputstr = outputstr & CLng(elapsed_time).ToString("D") & ","
                ' Everything from the last comma on is dropped, so a reading of 1.2,3.4,5.6
                ' becomes 1.2,3.4. With the three trailing zeros, the line then has the header's
                ' nine columns.
                y = data.LastIndexOf(","c)
                data = data.Substring(0, y)
                outputstr = outputstr & data & ",0,0,0"
            End If
            Me.Pgb_MEAS_meas.Value += 1 'increment progress bar every measurement

            ' The write result replaces rtn, so a failed write ends the sweep after the progress
            ' bar has already advanced.
            rtn = OutputData.OutputStreamLine(outputstr)            ' write measured data to the file 
            Application.DoEvents()                                       ' execute windows event always to detect the status

            If flag_meascheck = False Then      ' If flag_meascheck = False then abort the measurement
                rtn = False
                Exit For
            End If
            If rtn = False Then
                Exit For
            End If

            ' No wait follows the last point, so the wait between repeats in SaveData comes next.
            If k <> point.Count - 1 Then
                Call Variable_lib.TmrWaitMin(CInt(Me.Nbx_MEAS_time_point.Value))      ' set the delay between the measurement operation 
            End If


        Next
        sw.Stop()
        ' Runs on every exit from the loop, including Stop and failures.
        Call Variable_lib.SetMeasVal(meas_val_bk)

        TrgMeas = rtn

    End Function
    '
    Sub OutputInstrumentSettings()
        ' Writes the model, date and settings blocks, each followed by a blank line. If the
        ' identity query fails, OutputModel writes nothing but its blank line still follows.
        Dim strSpace As String

        strSpace = ""

        Call Me.OutputModel()
        Call OutputData.OutputStreamLine(strSpace)

        Call Me.OutputDate()
        Call OutputData.OutputStreamLine(strSpace)

        Call Me.OutputSetting()
        Call OutputData.OutputStreamLine(strSpace)
    End Sub
    '
    Sub OutputInstSetforZView()
        ' Writes a quoted identity line and a date line for the ZView header. If the *idn? query
        ' fails, neither line is written.
        Dim str_inst As String
        Dim str_date As String
        Dim splitted() As String
        Dim strData As String
        Dim flag_check As Boolean
        Dim tmp_now As System.DateTime


        strData = ""
        str_inst = ""
        str_date = ""
        flag_check = True

        tmp_now = Date.Now
        flag_check = InterfaceLib.WriteReadData("*idn?", str_inst, Variable.TimeoutDefault)
        If flag_check = False Then
            Exit Sub
        End If
        ' The reply is split on commas and fields 1 to 3 are used, so it needs at least four
        ' fields. Field 0 is not written.
        splitted = Split(str_inst, ",")
        strData = """"
        strData = strData & "MODEL " & splitted(1) & " SerialNO " & splitted(2) & " Ver " & splitted(3)
        strData = strData & """"
        Call OutputData.OutputStreamLine(strData)

        ' date 
        str_date = tmp_now.ToString("yyyy-MM-dd,HH:mm:ss")
        ' The date is formatted with a comma and split on it, giving one line with DATE and the
        ' date, then TIME and the time, separated by spaces.
        splitted = Split(str_date, ",")
        strData = ""

        strData = "DATE " & splitted(0) & " TIME " & splitted(1)
        Call OutputData.OutputStreamLine(strData)

    End Sub
    '
    Private Sub OutputModel()

        Dim strData As String
        Dim strInst As String
        Dim splitted() As String
        Dim flag_check As Boolean

        strData = ""
        strInst = ""

        flag_check = InterfaceLib.WriteReadData("*idn?", strInst, Variable.TimeoutDefault)             ' get the device setting as the string
        If flag_check = False Then
            Exit Sub
        End If
        splitted = Split(strInst, ",")                   ' separate each model , serial NO. Ver

        ' Each field gets its own line, with label and value divided by the chosen list separator.
        ' Fields 1 to 3 of the reply are required.
        strData = "MODEL" & Functions.ListSeparatorOptionString(My.Settings.ListSeparatorOption) & splitted(1)
        Call OutputData.OutputStreamLine(strData)

        strData = "Serial NO." & Functions.ListSeparatorOptionString(My.Settings.ListSeparatorOption) & splitted(2)
        Call OutputData.OutputStreamLine(strData)

        strData = "Ver" & Functions.ListSeparatorOptionString(My.Settings.ListSeparatorOption) & splitted(3)
        Call OutputData.OutputStreamLine(strData)


    End Sub
    '
    Private Sub OutputDate()

        Dim strData As String
        Dim value() As String = {"", ""}
        Dim now As System.DateTime

        strData = ""
        now = Date.Now
        ' Both lines come from one DateTime reading, so the date and time cannot straddle
        ' midnight.
        value(0) = (now.ToString("yyyy-MM-dd"))

        strData = "DATE" & Functions.ListSeparatorOptionString(My.Settings.ListSeparatorOption) & value(0)
        Call OutputData.OutputStreamLine(strData)

        value(1) = (now.ToString("HH:mm:ss"))

        strData = "TIME" & Functions.ListSeparatorOptionString(My.Settings.ListSeparatorOption) & value(1)
        Call OutputData.OutputStreamLine(strData)


    End Sub
    '
    Private Sub OutputSetting()
        Dim strData As String

        strData = ""

        ' Values come from Variable's fields rather than a new query, so they show whatever was
        ' last read or set.
        strData = "SETTINGS"
        Call OutputData.OutputStreamLine(strData)
        strData = "FUNCTION" & Functions.ListSeparatorOptionString(My.Settings.ListSeparatorOption) & Variable.funclabelStr(Variable.func)
        Call OutputData.OutputStreamLine(strData)
        ' The frequency is written with two decimals in the decimal style from the settings, with
        ' Hz in its own column after it.
        strData = "FREQ" & Functions.ListSeparatorOptionString(My.Settings.ListSeparatorOption) & Functions.DoubleToString(Variable.freq, "F2", My.Settings.DecimalOption) & Functions.ListSeparatorOptionString(My.Settings.ListSeparatorOption) & "Hz"
        Call OutputData.OutputStreamLine(strData)
        strData = "RANGE" & Functions.ListSeparatorOptionString(My.Settings.ListSeparatorOption) & Variable_lib.GetRangeStr(Variable.range)
        Call OutputData.OutputStreamLine(strData)
        strData = "SPEED Z" & Functions.ListSeparatorOptionString(My.Settings.ListSeparatorOption) & Variable.speedStr(Variable.speed_z)
        Call OutputData.OutputStreamLine(strData)
        strData = "SPEED V" & Functions.ListSeparatorOptionString(My.Settings.ListSeparatorOption) & Variable.speedStr(Variable.speed_v)
        Call OutputData.OutputStreamLine(strData)

    End Sub
    '
    Private Sub OutputHeader()
        Dim strData As String
        Dim i As Integer
        Dim paralabelStr() As String

        strData = ""

        ' DATE and TIME each end with a separator and the source column is added without one, so
        ' each later label starts with a separator, matching the data lines written by TrgMeas.
        strData = "DATE" & Functions.ListSeparatorOptionString(My.Settings.ListSeparatorOption) & "TIME" & Functions.ListSeparatorOptionString(My.Settings.ListSeparatorOption)
        If Me.Rbtn_MEAS_Freq.Checked = True Then
            strData = strData & Variable.sweepmainStr(Variable.Sweep.main_source) & "(" & Variable.sweepmainunitStr(Variable.Sweep.main_source) & ")"       ' source name
        End If

        ' Labels follow the current function, and a function not listed uses paralabel_All.
        ' Entries equal to OFF get no column.
        Select Case Variable.func                 ' parameter name
            Case Variable._FUNCTION.RXVT
                paralabelStr = Variable.paralabel_RV
            Case Variable._FUNCTION.RXT
                paralabelStr = Variable.paralabel_R
            Case Variable._FUNCTION.ZPVT
                paralabelStr = Variable.paralabel_ZV
            Case Variable._FUNCTION.ZPT
                paralabelStr = Variable.paralabel_Z
            Case Variable._FUNCTION.VT
                paralabelStr = Variable.paralabel_V
            Case Else
                paralabelStr = Variable.paralabel_All
        End Select
        If paralabelStr.Count > 0 Then
            For i = 0 To paralabelStr.Count - 1
                If paralabelStr(i) <> "OFF" Then
                    strData = strData & Functions.ListSeparatorOptionString(My.Settings.ListSeparatorOption) & paralabelStr(i) & Variable_lib.GetParaUnitStr2(paralabelStr(i))
                End If
            Next
        End If
        Call OutputData.OutputStreamLine(strData)
    End Sub

    Private Sub Rbtn_MEAS_SOURCE_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles Rbtn_MEAS_Freq.CheckedChanged
        ' Clears the typed point list whenever the option changes, whether it became checked or
        ' unchecked.
        Call Me.Tbx_MEAS_sweeppoint_list.Clear()
    End Sub
    '
    Private Sub Btn_MEAS_measstop_Click(sender As System.Object, e As System.EventArgs) Handles Btn_MEAS_measstop.Click


        ' SaveData and TrgMeas read this flag. This handler can run mid-sweep because TrgMeas
        ' calls Application.DoEvents; TmrStop is called as well.
        flag_meascheck = False
        Variable_lib.TmrStop()
    End Sub
    '
    Private Sub Btn_MEAS_sweeppoint_Click(sender As System.Object, e As System.EventArgs) Handles Btn_MEAS_sweeppoint.Click

        ' Shown modally with this form as owner.
        Form_MEAS_SweepPoint.ShowDialog(Me)

    End Sub
    '
    Private Sub BtnEnable()

        ' When idle, every control but Stop is enabled; BtnDisable is the exact inverse, leaving
        ' only Stop usable during a run.
        Me.Cbx_MEAS_startdelay.Enabled = True
        Me.Lbl_MEAS_startdelay.Enabled = True
        Me.Lbl_MEAS_startdelay_unit.Enabled = True
        Me.Gbx_MEAS_save.Enabled = True
        Me.Gbx_MEAS_source.Enabled = True
        Me.Gbx_MEAS_output.Enabled = True
        Me.Gbx_MEAS_sweeppoint.Enabled = True
        Me.Btn_MEAS_measstart.Enabled = True
        Me.Btn_MEAS_measstop.Enabled = False
        Me.Btn_MEAS_meascancel.Enabled = True
    End Sub
    '
    Private Sub BtnDisable()
        Me.Cbx_MEAS_startdelay.Enabled = False
        Me.Lbl_MEAS_startdelay.Enabled = False
        Me.Lbl_MEAS_startdelay_unit.Enabled = False
        Me.Gbx_MEAS_save.Enabled = False
        Me.Gbx_MEAS_source.Enabled = False
        Me.Gbx_MEAS_output.Enabled = False
        Me.Gbx_MEAS_sweeppoint.Enabled = False
        Me.Btn_MEAS_measstart.Enabled = False
        Me.Btn_MEAS_measstop.Enabled = True
        Me.Btn_MEAS_meascancel.Enabled = False
    End Sub

    Private Sub Rbtn_MEAS_output_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles Rbtn_MEAS_excel.CheckedChanged, Rbtn_MEAS_csv.CheckedChanged, Rbtn_MEAS_excelnew.CheckedChanged
        ' Skipped while the form cannot take focus, for example before it is shown.
        If Me.CanFocus = False Then
            Exit Sub
        End If
        ' Either Excel mode caps the repeat count at 1048576, and any other output option removes
        ' the cap.
        If Rbtn_MEAS_excelnew.Checked = True Or Rbtn_MEAS_excel.Checked = True Then
            MaxLineNumber = 1048576
        Else
            MaxLineNumber = 0
        End If
        Me.UpdateLabel()
    End Sub

    Private Sub UpdateLabel()
        ' The value is lowered before Maximum is set, so it never sits above the new limit. A cap
        ' of 0 lifts the limit to Decimal.MaxValue.
        If MaxLineNumber <> 0 Then
            If Me.Nbx_MEAS_meascount.Value > MaxLineNumber Then
                Me.Nbx_MEAS_meascount.Value = MaxLineNumber
            End If
            Me.Nbx_MEAS_meascount.Maximum = MaxLineNumber
        Else
            Me.Nbx_MEAS_meascount.Maximum = Decimal.MaxValue
        End If

        ' The Japanese UI uses a full-width tilde. A cap of 1048576 shows (1-1048576), and no cap
        ' shows (1-).
        Select Case Variable.aplilang
            Case "ja-JP"
                If MaxLineNumber <> 0 Then
                    Me.Lbl_MEAS_meascount_range.Text = "(1～" + MaxLineNumber.ToString("F0", System.Globalization.CultureInfo.InvariantCulture) & ")"
                Else
                    Me.Lbl_MEAS_meascount_range.Text = "(1～)"
                End If
            Case Else
                If MaxLineNumber <> 0 Then
                    Me.Lbl_MEAS_meascount_range.Text = "(1-" + MaxLineNumber.ToString("F0", System.Globalization.CultureInfo.InvariantCulture) & ")"
                Else
                    Me.Lbl_MEAS_meascount_range.Text = "(1-)"

                End If
        End Select
    End Sub

    Private Sub Nbx_MEAS_meascount_ValueChanged(sender As System.Object, e As System.EventArgs) Handles Nbx_MEAS_meascount.ValueChanged
        ' Any change to the repeat count resets the progress shown, since the bar's Maximum is
        ' derived from the count at the next run.
        If Me.Pgb_MEAS_meas.Value <> 0 Then
            Me.Pgb_MEAS_meas.Value = 0
        End If
    End Sub

    Private Sub Form_MEAS_Sweep_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Runs on every close, including Cancel, after the trigger was forced to EXT at load and in
        ' each run. A run in progress stops as with Stop, so no later run forces it again.
        Btn_MEAS_measstop_Click(sender, e)
        Call Variable_lib.SetTrig(trigger)
    End Sub
End Class
