' Runs a frequency sweep on the connected meter, storing each point's readings in a sweep record
' list, and exports a stored sweep as a CSV file, as a ZView-style data file, or as a chart image.
' GetMeasureData goes through the sweep points in order. For each point it sets the frequency,
' reads the measurement and the temperature, and joins them into one comma-separated line.
' GetMeasValue then takes each of the four display slots out of that line by its position for the
' active function. The form-level sweepcount, RMeasErrorCount, func and para selections are shared
' with the drawing code, and CalcGraphPosY rescales the axes from the para1 and para2 ranges once
' sweepcount is above zero. All three save routines use the selected entry of the data-number
' combo box as the index into SweepMeasList and as the default file name.
Imports System.IO
Imports System.IO.StreamWriter
Imports System.Globalization
Imports System.Text
Imports System.Windows.Forms.DataVisualization.Charting
Imports BatteryImpedanceMeterApplication.Variable
Imports BatteryImpedanceMeterApplication.Variable_lib
Imports BatteryImpedanceMeterApplication.Functions
Partial Public Class Form_Analyzer
    Inherits System.Windows.Forms.Form

    '====== Start  GetMeasureData =======
    Private Function GetMeasureData(ByRef _sweep_meas As List(Of STRUCTURE_SWEEPMEAS)) As Boolean
        ' return_value starts True, so a sweep with no points, or one that stops at a zero point,
        ' still reports success.
        Dim return_value As Boolean = True
        Dim rcvdata As String
        Dim rcvtemp As String
        Dim rcvdataStrAry() As String
        Dim sweep_num As Integer

        sweep_num = Sweep.sweep_num
        ' sweepcount is reset for this sweep and raised once per point whose reading succeeded, so
        ' later steps see only filled points.
        sweepcount = 0
        ' ======= Start Draw Graph Set up =======
        If Sweep.draw = _SWEEPDRAW.REAL Then
            ' In real-time draw mode the graph and list are prepared before the first point, so
            ' each point can be drawn as it arrives.
            UpdateGraphset()
            Call InitList()
        End If


        For i As Integer = 0 To sweep_num - 1
            ' A False meas_check or a lost connection ends the sweep before the next frequency is
            ' set, and the function returns False.
            If meas_check = False Or CheckConnection() = False Then 'check stop at through of the process and check connection
                return_value = False
                Exit For
            End If

            rcvdata = ""
            rcvtemp = ""

            ' A point value of 0 ends the loop; the later entries keep their earlier contents and
            ' are not counted in sweepcount.
            If _sweep_meas(i).point = 0 Then
                Exit For 'This line is to avoid the measure return value become 0 and try to show that in the screen and list
                'If start freq is larger than 500 parallel mode will return as zero and this line to avoid pick up wrong value.
            End If

            Call SetFreq(_sweep_meas(i).point)
            ' The box shows freq with two decimals and a point as the decimal separator, whatever
            ' the locale.
            Tbx_ANALYZER_FREQ.Text = freq.ToString("F2", CultureInfo.InvariantCulture)

            ' GetMeasure fills rcvdata by reference. A failed read, or a connection lost during
            ' it, returns False with this point's parameters unset and sweepcount not raised.
            return_value = GetMeasure(rcvdata)
            If return_value = False Or CheckConnection() = False Then 'Change for USB connection
                return_value = False
                Exit For
            End If

            FetchMeasureTemperature(rcvtemp)

            ' The temperature goes last so it takes the index after the measurement fields: RXVT
            ' "R,X,V" becomes "R,X,V,T" with T at index 3, which matches the positions in
            ' GetMeasValue.
            rcvdata = rcvdata & "," & rcvtemp

            rcvdataStrAry = rcvdata.Split(","c)

            sweepcount = sweepcount + 1
            ' Display slots para(0) to para(3) choose which field goes into para1 to para4. A slot
            ' asking for a parameter the function does not produce gets 0.
            _sweep_meas(i).para1 = GetMeasValue(rcvdataStrAry, func, para(0))
            _sweep_meas(i).para2 = GetMeasValue(rcvdataStrAry, func, para(1))
            _sweep_meas(i).para3 = GetMeasValue(rcvdataStrAry, func, para(2))
            _sweep_meas(i).para4 = GetMeasValue(rcvdataStrAry, func, para(3))


            If Sweep.draw = _SWEEPDRAW.REAL Then
                ' The whole list is passed on every point; only the first sweepcount entries hold
                ' new readings.
                Call DrawGraph(_sweep_meas)
                Call DrawList(_sweep_meas)
            End If

            If Sweep.sweep_set_mode = _SWEEPNOMMODE.INTERVAL Then
                ' The interval wait is skipped after the last point, so the sweep returns as soon
                ' as its final reading is stored.
                If i <> sweep_num - 1 Then
                    Call TmrWaitSec(Sweep.sweep4_interval)
                End If
            End If

            'ADD up the counter for measure error 
            Dim measerror As Boolean = False
            ' Only the first three, two or one stored values are checked, for RXVT/ZPVT, RXT/ZPT
            ' and VT. A point counts once however many of its values fail, so RMeasErrorCount
            ' counts points, not values.
            If func = _FUNCTION.RXVT Or func = _FUNCTION.ZPVT Then
                If CheckMeasError(_sweep_meas(i).para1) = False Then
                    measerror = True
                End If

                If CheckMeasError(_sweep_meas(i).para2) = False Then
                    measerror = True
                End If

                If CheckMeasError(_sweep_meas(i).para3) = False Then
                    measerror = True
                End If
            ElseIf func = _FUNCTION.RXT Or func = _FUNCTION.ZPT Then
                If CheckMeasError(_sweep_meas(i).para1) = False Then
                    measerror = True
                End If

                If CheckMeasError(_sweep_meas(i).para2) = False Then
                    measerror = True
                End If
            ElseIf func = _FUNCTION.VT Then
                If CheckMeasError(_sweep_meas(i).para1) = False Then
                    measerror = True
                End If
            End If

            If measerror = True Then
                ' RMeasErrorCount is not reset in this function, so it adds on to the count it had
                ' before the sweep.
                RMeasErrorCount = RMeasErrorCount + 1
            End If

            Lbx_ANALYZER_ERR_NUM.Text = RMeasErrorCount.ToString

        Next

        ' Repeated after the loop so the label is also current when an Exit For skipped the update
        ' inside the loop.
        Lbx_ANALYZER_ERR_NUM.Text = RMeasErrorCount.ToString

        Return return_value
    End Function
    '====== End of GetMeasureData =======

    '====== Start GetMeasValue (get each parameter value from MEAS data separated string array) =======
    Private Function GetMeasValue(ByRef _rcvdataAry() As String, ByVal _func As Integer, ByVal _para As Integer) As Double
        ' Field positions by function: RXVT is R0 X1 V2 T3, RXT is R0 X1 T2, ZPVT is Z0 PH1 V2 T3,
        ' ZPT is Z0 PH1 T2, and VT is V0 T1. For example, ZPT with "1.2,-30,25.0" gives Z=1.2,
        ' PH=-30 and T=25.0. A parameter the function lacks, or an unknown function, gives 0.
        Dim value As Double
        Dim convertCheck As Boolean
        Try
            Select Case _func
                Case _FUNCTION.RXVT
                    Select Case _para
                        Case PARAMETER.R
                            value = StringToDouble(_rcvdataAry(0), convertCheck)
                        Case PARAMETER.X
                            value = StringToDouble(_rcvdataAry(1), convertCheck)
                        Case PARAMETER.V
                            value = StringToDouble(_rcvdataAry(2), convertCheck)
                        Case PARAMETER.T
                            ' The temperature index is read only when the array reaches it; a
                            ' shorter reply gives T=0.
                            If _rcvdataAry.Length > 3 Then
                                value = StringToDouble(_rcvdataAry(3), convertCheck)
                            Else
                                value = 0
                            End If
                        Case Else
                            value = 0

                    End Select

                Case _FUNCTION.RXT
                    Select Case _para
                        Case PARAMETER.R
                            value = StringToDouble(_rcvdataAry(0), convertCheck)
                        Case PARAMETER.X
                            value = StringToDouble(_rcvdataAry(1), convertCheck)
                        Case PARAMETER.T
                            If _rcvdataAry.Length > 2 Then
                                value = StringToDouble(_rcvdataAry(2), convertCheck)
                            Else
                                value = 0
                            End If
                        Case Else
                            value = 0

                    End Select

                Case _FUNCTION.ZPVT
                    Select Case _para
                        Case PARAMETER.Z
                            value = StringToDouble(_rcvdataAry(0), convertCheck)
                        Case PARAMETER.PH
                            value = StringToDouble(_rcvdataAry(1), convertCheck)
                        Case PARAMETER.V
                            value = StringToDouble(_rcvdataAry(2), convertCheck)
                        Case PARAMETER.T
                            If _rcvdataAry.Length > 3 Then
                                value = StringToDouble(_rcvdataAry(3), convertCheck)
                            Else
                                value = 0
                            End If
                        Case Else
                            value = 0

                    End Select

                Case _FUNCTION.ZPT
                    Select Case _para
                        Case PARAMETER.Z
                            value = StringToDouble(_rcvdataAry(0), convertCheck)
                        Case PARAMETER.PH
                            value = StringToDouble(_rcvdataAry(1), convertCheck)
                        Case PARAMETER.T
                            If _rcvdataAry.Length > 2 Then
                                value = StringToDouble(_rcvdataAry(2), convertCheck)
                            Else
                                value = 0
                            End If
                        Case Else
                            value = 0
                    End Select

                Case _FUNCTION.VT
                    Select Case _para
                        Case PARAMETER.V
                            value = StringToDouble(_rcvdataAry(0), convertCheck)
                        Case PARAMETER.T
                            If _rcvdataAry.Length > 1 Then
                                value = StringToDouble(_rcvdataAry(1), convertCheck)
                            Else
                                value = 0
                            End If
                        Case Else
                            value = 0
                    End Select
            End Select
        Catch ex As IndexOutOfRangeException
            ' A reply with fewer fields than the function expects, such as "1.2" for RXVT when X
            ' is asked for, raises IndexOutOfRangeException. Here that becomes 0 instead of
            ' stopping the sweep.
            value = 0
        End Try

        Return value
    End Function
    '====== End of  GetMeasValue (get each parameter value from MEAS data separated string array) =======

    '====== Start CalcGraphPosY =======
    Private Sub CalcGraphPosY()
        ' Nothing is rescaled until at least one point is measured, so the axes keep their
        ' previous limits for an empty sweep.
        If sweepcount > 0 Then
            Select Case mode_anal
                Case _MODE_ANALYZE.PARAMETER
                    Dim delta As Double
                    Dim y_max As Double
                    Dim y_min As Double
                    Dim interval As Double

                    If para(0) <> PARAMETER.OFF Then
                        delta = 0
                        y_max = 0
                        y_min = 0

                        ' The margin is a tenth of the range on each side: max 12 and min 2 give
                        ' delta 1 and an axis from 1 to 13. When max equals min the margin is a
                        ' tenth of max: 5 and 5 give 4.5 to 5.5.
                        If para1_max > para1_min Then
                            delta = (para1_max - para1_min) / 10
                        Else
                            delta = para1_max / 10
                        End If

                        y_max = para1_max + delta
                        y_min = para1_min - delta
                        ' With equal zero or negative extremes the margin collapses or flips (-5
                        ' and -5 give -5.5 over -4.5), and this guard leaves the axis untouched.
                        If y_max > y_min Then
                            Chart1.ChartAreas(AREA_PARAMETER).AxisY.Maximum = y_max
                            Chart1.ChartAreas(AREA_PARAMETER).AxisY.Minimum = y_min 'To avoid the minimum as zero while adding some value and to draw graph
                            If Chart1.ChartAreas(AREA_PARAMETER).AxisY.IsLogarithmic Then
                                interval = 0
                                ' On a log axis a span of at most 10 after flooring gets a 0.1
                                ' interval; otherwise 0 leaves the interval to the chart's
                                ' automatic choice.
                                If Math.Floor(y_max - y_min) <= 10 Then
                                    interval = 0.1
                                End If
                                Chart1.ChartAreas(AREA_PARAMETER).AxisY.Interval = interval
                            End If
                        End If
                    End If

                    ' The secondary axis is scaled from the para2 range, the values of para(1).
                    If para(1) <> PARAMETER.OFF Then
                        delta = 0
                        y_max = 0
                        y_min = 0

                        If para2_max > para2_min Then
                            delta = (para2_max - para2_min) / 10
                        Else
                            delta = para2_max / 10
                        End If

                        y_max = para2_max + delta
                        y_min = para2_min - delta
                        If y_max > y_min Then
                            Chart1.ChartAreas(AREA_PARAMETER).AxisY2.Maximum = y_max
                            Chart1.ChartAreas(AREA_PARAMETER).AxisY2.Minimum = y_min    'To avoid the minimum as zero while adding some value and to draw graph
                            If Chart1.ChartAreas(AREA_PARAMETER).AxisY2.IsLogarithmic Then
                                interval = 0
                                If Math.Floor(y_max - y_min) <= 10 Then
                                    interval = 0.1
                                End If
                                Chart1.ChartAreas(AREA_PARAMETER).AxisY2.Interval = interval
                            End If
                        End If
                    End If
                Case _MODE_ANALYZE.COLE2PLOT
                    ' Cole-Cole mode hands both parameter ranges to the shared auto-scaling
                    ' routine instead of the per-axis margins above.
                    AutoScaleForCole2Plot(Chart1, 1, para1_max, para1_min, para2_max, para2_min, True)

            End Select
        End If
    End Sub
    '====== End of CalcGraphPosY =======

#Region "Save file"
    '====== Start Dialog Save file =======
    Private Sub SaveList()
        Dim TxtFilePath As String = ""
        Dim TxtFileNm As String
        Dim nowTime As Date = Date.MinValue
        Dim i As Integer
        Dim _index As Integer
        Dim _itm As ComboItem = Nothing
        Dim output_set As Boolean

        '***** Set output filename *****
        _index = Cbx_Analyzer_DataNum.SelectedIndex
        ' With no data entry selected, nothing is saved and no dialog opens.
        If _index < 0 Then Return
        If (_index >= 0) And (Cbx_Analyzer_DataNum.Items.Count > _index) Then
            _itm = CType(Cbx_Analyzer_DataNum.Items.Item(_index), ComboItem)
            If _itm Is Nothing Then
                nowTime = DateTime.Now
                TxtFileNm = nowTime.ToString("yyyy-MM-dd_HH-mm-ss")
            Else
                ' The entry's own timestamp serves both the default file name fallback and the
                ' DATE/TIME column of every row.
                nowTime = _itm.datetime
                TxtFileNm = _itm.Value
            End If
        Else
            ' An index past the item count falls back to the current time for both the name and
            ' the DATE/TIME columns.
            nowTime = DateTime.Now
            TxtFileNm = nowTime.ToString("yyyy-MM-dd_HH-mm-ss")
        End If

        '***** Open save as file dialog to set filename and path *****
        SaveFileDialog.Filter = "CSV (*.csv)|*.csv|Text (*.txt)|*.txt"
        SaveFileDialog.Title = My.Resources.Saveas
        SaveFileDialog.FileName = TxtFileNm
        If SaveFileDialog.ShowDialog(Me) = DialogResult.OK Then

            TxtFilePath = SaveFileDialog.FileName

            '***** write data to file *****
            Dim fp As StreamWriter
            Try
                ' The file is overwritten, not appended, in Shift-JIS. Any failure to open it
                ' shows the resource message and returns before anything is written.
                fp = New StreamWriter(TxtFilePath, False, System.Text.Encoding.GetEncoding("shift_jis"))
                ' The writer is registered with OutputData in CSV mode before the optional
                ' instrument settings below are output.
                Call OutputData.SetStreamOutputmode(fp, OUTPUT_MODE.CSV)
            Catch ex As Exception
                MsgBox(My.Resources.FileErrCloseSameFile)
                Exit Sub
            End Try
            'default text reader compatible is utf8
            'might have to test with the library VB46 where vb6 uses shift-jis

            If SweepMeas_Cbx_MEAS_set = True Then
                'output of inst setting if that checked in sweep MEAS form
                Form_MEAS_Sweep.OutputInstrumentSettings()
            End If

            ' Header order is the optional No., then DATE, TIME, the sweep source with its unit,
            ' and one column per slot that is not OFF. The row loop checks the same para(n) values
            ' in the same order, so header and rows must be changed together.
            output_set = SweepMeas_Cbx_OutputNo
            If output_set Then
                fp.Write("No.")
                fp.Write(ListSeparatorOptionString(My.Settings.ListSeparatorOption))
            End If
            fp.Write("DATE" & ListSeparatorOptionString(My.Settings.ListSeparatorOption) & "TIME")

            fp.Write(ListSeparatorOptionString(My.Settings.ListSeparatorOption) & sweepmainStr(Sweep.main_source) & "(" & sweepmainunitStr(Sweep.main_source) & ")")

            '====== Start temporary =======
            Select Case mode_anal
                ' Both branches currently write the same column labels.
                Case _MODE_ANALYZE.COLE2PLOT
                    If para(0) <> PARAMETER.OFF Then
                        'To Change the format of Z parameter to cole -cole.
                        fp.Write(ListSeparatorOptionString(My.Settings.ListSeparatorOption) & paralabel_All(para(0)) & GetParaUnitStr2(para(0)))
                    End If
                    If para(1) <> PARAMETER.OFF Then
                        fp.Write(ListSeparatorOptionString(My.Settings.ListSeparatorOption) & paralabel_All(para(1)) & GetParaUnitStr2(para(1)))
                    End If
                    If para(2) <> PARAMETER.OFF Then
                        fp.Write(ListSeparatorOptionString(My.Settings.ListSeparatorOption) & paralabel_All(para(2)) & GetParaUnitStr2(para(2)))
                    End If
                    If para(3) <> PARAMETER.OFF Then
                        fp.Write(ListSeparatorOptionString(My.Settings.ListSeparatorOption) & paralabel_All(para(3)) & GetParaUnitStr2(para(3)))
                    End If

                Case Else
                    If para(0) <> PARAMETER.OFF Then
                        fp.Write(ListSeparatorOptionString(My.Settings.ListSeparatorOption) & paralabel_All(para(0)) & GetParaUnitStr2(para(0)))
                    End If
                    If para(1) <> PARAMETER.OFF Then
                        fp.Write(ListSeparatorOptionString(My.Settings.ListSeparatorOption) & paralabel_All(para(1)) & GetParaUnitStr2(para(1)))
                    End If
                    If para(2) <> PARAMETER.OFF Then
                        fp.Write(ListSeparatorOptionString(My.Settings.ListSeparatorOption) & paralabel_All(para(2)) & GetParaUnitStr2(para(2)))
                    End If
                    If para(3) <> PARAMETER.OFF Then
                        fp.Write(ListSeparatorOptionString(My.Settings.ListSeparatorOption) & paralabel_All(para(3)) & GetParaUnitStr2(para(3)))
                    End If

            End Select
            '====== End of temporary =======

            fp.Write(vbCrLf)

            ' Rows come from the selected entry's list, but the row count comes from the current
            ' Sweep.sweep_num, so that list must hold at least that many items.
            Dim tmp_sweepmeas_Coll As List(Of STRUCTURE_SWEEPMEAS)
            tmp_sweepmeas_Coll = SweepMeasList.Item(_index)
            For i = 0 To Variable.Sweep.sweep_num - 1
                If output_set Then
                    fp.Write((i + 1).ToString("D"))
                    fp.Write(ListSeparatorOptionString(My.Settings.ListSeparatorOption))
                End If
                ' Every row repeats the same date and time, taken from the entry rather than from
                ' each point.
                fp.Write(nowTime.ToString("yyyy-MM-dd") & ListSeparatorOptionString(My.Settings.ListSeparatorOption) & nowTime.ToString("HH:mm:ss"))

                ' The sweep point always has two decimals. The decimal symbol follows
                ' DecimalOption and the column separator follows ListSeparatorOption.
                fp.Write(ListSeparatorOptionString(My.Settings.ListSeparatorOption) & DoubleToString(tmp_sweepmeas_Coll.Item(i).point, "F2", My.Settings.DecimalOption))

                If para(0) <> PARAMETER.OFF Then
                    fp.Write(ListSeparatorOptionString(My.Settings.ListSeparatorOption) & DoubleToString(tmp_sweepmeas_Coll.Item(i).para1, format_All(para(0)), My.Settings.DecimalOption))
                End If

                If para(1) <> PARAMETER.OFF Then
                    fp.Write(ListSeparatorOptionString(My.Settings.ListSeparatorOption) & DoubleToString(tmp_sweepmeas_Coll.Item(i).para2, format_All(para(1)), My.Settings.DecimalOption))
                End If

                If para(2) <> PARAMETER.OFF Then
                    fp.Write(ListSeparatorOptionString(My.Settings.ListSeparatorOption) & DoubleToString(tmp_sweepmeas_Coll.Item(i).para3, format_All(para(2)), My.Settings.DecimalOption))
                End If

                If para(3) <> PARAMETER.OFF Then
                    fp.Write(ListSeparatorOptionString(My.Settings.ListSeparatorOption) & DoubleToString(tmp_sweepmeas_Coll.Item(i).para4, format_All(para(3)), My.Settings.DecimalOption))
                End If

                fp.Write(vbCrLf)
            Next

            fp.Close()
        End If
    End Sub
    '====== End of Dialog Save file =======

#Region "Save file for ZView"
    ''' <summary>
    ''' Writes two header lines: the *idn? reply's fields 1 to 3 as a quoted MODEL/SerialNO/Ver
    ''' line, then the current date and time. If the query fails, neither line is written.
    ''' </summary>
    Public Sub OutputInstSetforZView(ByVal fp As System.IO.StreamWriter)
        Dim tmp As String = ""
        Dim readStr As String = ""
        Dim result As Boolean = True
        Dim tmpNow As DateTime = DateTime.Now

        result = InterfaceLib.WriteReadData("*idn?", readStr, TimeoutDefault)
        If result = False Then Return

        Dim str() As String
        ' Field 0 of the reply is skipped, so at least four comma-separated fields are needed for
        ' the indexes used below.
        str = Split(readStr, ",")

        'Add the model value
        'MODEL DS_4261A RED 0 SerialNO EX1WV0130003 Ver V:01.352
        tmp = """"
        tmp = tmp + "MODEL " + str(1) + " SerialNO " + str(2) + " Ver " + str(3)
        tmp = tmp + """"
        fp.Write(tmp)
        fp.Write(vbCrLf)

        ' The timestamp is formatted with a comma and split again, so str(0) is the date and
        ' str(1) is the time of the "DATE ... TIME ..." line.
        readStr = tmpNow.ToString("yyyy-MM-dd,HH:mm:ss")
        str = Split(readStr, ",")
        tmp = "DATE " + str(0) + " TIME " + str(1)
        fp.Write(tmp)
        fp.Write(vbCrLf)

    End Sub

    Private Sub SaveZViewList()
        Dim TxtFilePath As String = ""
        Dim TxtFileNm As String
        Dim nowTime As Date = Date.MinValue
        Dim i As Integer
        Dim _index As Integer
        Dim _itm As ComboItem = Nothing


        '***** Set output filename *****
        _index = Cbx_Analyzer_DataNum.SelectedIndex
        ' Entry selection and the default name follow the same rules as SaveList.
        If _index < 0 Then Return
        If (_index >= 0) And (Cbx_Analyzer_DataNum.Items.Count > _index) Then
            _itm = CType(Cbx_Analyzer_DataNum.Items.Item(_index), ComboItem)
            If _itm Is Nothing Then
                nowTime = DateTime.Now
                TxtFileNm = nowTime.ToString("yyyy-MM-dd_HH-mm-ss")
            Else
                nowTime = _itm.datetime
                TxtFileNm = _itm.Value
            End If
        Else
            nowTime = DateTime.Now
            TxtFileNm = nowTime.ToString("yyyy-MM-dd_HH-mm-ss")
        End If

        '***** Open save as file dialog to set filename and path *****
        SaveFileDialog.Filter = "CSV (*.csv)|*.csv|Text (*.txt)|*.txt"
        SaveFileDialog.Title = My.Resources.Saveas
        SaveFileDialog.FileName = TxtFileNm
        If SaveFileDialog.ShowDialog(Me) = DialogResult.OK Then

            TxtFilePath = SaveFileDialog.FileName

            '***** write data to file *****
            Dim fp As StreamWriter
            Try
                ' Opened for overwrite in Shift-JIS. Unlike SaveList, the writer is not registered
                ' with OutputData, and no instrument settings from the sweep form are written.
                fp = New StreamWriter(TxtFilePath, False, System.Text.Encoding.GetEncoding("shift_jis"))

            Catch ex As Exception
                MsgBox(My.Resources.FileErrCloseSameFile)
                Exit Sub
            End Try
            ' The layout before the column header is fixed: the quoted title, the two instrument
            ' lines, then seven empty lines.
            fp.Write("""ZView Calculated Data File:""")
            fp.Write(vbCrLf)


            OutputInstSetforZView(fp)

            fp.Write(vbCrLf)
            fp.Write(vbCrLf)
            fp.Write(vbCrLf)
            fp.Write(vbCrLf)
            fp.Write(vbCrLf)
            fp.Write(vbCrLf)
            fp.Write(vbCrLf)

            ' Nine columns. para1 and para2 are written under Z' and Z'' whatever parameters slots
            ' 0 and 1 hold, and the other columns are zeros.
            fp.Write("Frequency (Hz), None (0), None (0), Time (s), Z' (Ohm), Z'' (Ohm), None (0), None (0), None (0)")
            fp.Write(vbCrLf)

            '====== List data =======
            Dim tmp_sweepmeas_Coll As List(Of STRUCTURE_SWEEPMEAS)
            tmp_sweepmeas_Coll = SweepMeasList.Item(_index)
            For i = 0 To Variable.Sweep.sweep_num - 1
                ' Invariant culture with a fixed comma, so the list-separator and decimal settings
                ' used by SaveList have no effect here. A point of 1000 is written as
                ' "1000.00,0,0,0".
                fp.Write(tmp_sweepmeas_Coll.Item(i).point.ToString("0.00", CultureInfo.InvariantCulture) & ",0,0,0")

                fp.Write("," & tmp_sweepmeas_Coll.Item(i).para1.ToString(format_All(para(0)), CultureInfo.InvariantCulture))

                fp.Write("," & tmp_sweepmeas_Coll.Item(i).para2.ToString(format_All(para(1)), CultureInfo.InvariantCulture))

                fp.Write(",0,0,0")
                fp.Write(vbCrLf)

            Next

            fp.Close()
        End If
    End Sub
#End Region

    '====== Start Dialog Save graph =======
    Private Sub SaveGraph()
        Dim TxtFilePath As String
        Dim TxtFileNm As String
        Dim fileFilter As ChartImageFormat
        Dim _index As Integer
        Dim _itm As ComboItem = Nothing

        TxtFilePath = ""

        '***** Set output filename *****
        _index = Cbx_Analyzer_DataNum.SelectedIndex
        ' With no data entry selected, no dialog opens and no image is saved.
        If _index < 0 Then Return
        If (_index >= 0) And (Cbx_Analyzer_DataNum.Items.Count > _index) Then
            _itm = CType(Cbx_Analyzer_DataNum.Items.Item(_index), ComboItem)
            If _itm Is Nothing Then
                TxtFileNm = DateTime.Now.ToString("yyyy-MM-dd_HH-mm-ss")
            Else
                TxtFileNm = _itm.Value
            End If
        Else
            TxtFileNm = DateTime.Now.ToString("yyyy-MM-dd_HH-mm-ss")
        End If


        '***** Open save as file dialog to set filename and path *****
        SaveFileDialog.Filter = "BMP (*.bmp)|*.bmp|JPEG (*.jpg)|*.jpg|GIF (*.gif)|*.gif|PNG (*.png)|*.png"
        SaveFileDialog.Title = My.Resources.Saveas
        SaveFileDialog.FileName = TxtFileNm
        If SaveFileDialog.ShowDialog(Me) = DialogResult.OK Then
            TxtFilePath = SaveFileDialog.FileName

            ' The image is saved only while the first tab is selected; on other tabs a confirmed
            ' dialog writes nothing.
            If Tab_ANA.SelectedIndex = 0 Then
                ' FilterIndex is 1-based and follows the order of the Filter string. The chosen
                ' filter, not the extension typed into the name, decides the image format.
                Select Case SaveFileDialog.FilterIndex
                    Case 1
                        fileFilter = ChartImageFormat.Bmp
                    Case 2
                        fileFilter = ChartImageFormat.Jpeg
                    Case 3
                        fileFilter = ChartImageFormat.Gif
                    Case 4
                        fileFilter = ChartImageFormat.Png
                End Select
                Try
                    ' A failed save shows the same resource message as the text exports and
                    ' returns.
                    Chart1.SaveImage(TxtFilePath, fileFilter)
                Catch ex As Exception
                    MsgBox(My.Resources.FileErrCloseSameFile)
                    Exit Sub
                End Try
            End If
        End If
    End Sub
#End Region 'End Save file

End Class
