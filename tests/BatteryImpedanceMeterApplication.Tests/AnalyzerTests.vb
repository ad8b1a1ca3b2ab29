Imports System.Globalization
Imports System.Reflection
Imports System.Drawing
Imports App = BatteryImpedanceMeterApplication

''' <summary>
''' The Analyzer screen against the instrument stand-in: sweeps, Cole-Cole and parameter plots, the
''' sweep and graph settings dialogs, saving and import.
''' </summary>
Public Class AnalyzerTests
    Implements IDisposable

    ''' <summary>
    ''' Binding flags that reach members of any access, static or not; HoldCtrl needs them to read
    ''' the static, non-public Keyboard field of Mono's X11 driver.
    ''' </summary>
    Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.NonPublic Or BindingFlags.Public
    ''' <summary>
    ''' Name of the Cole-Cole series in the Analyzer chart; tests count and read its points through
    ''' it.
    ''' </summary>
    Private Const Cole As String = App.Form_Analyzer.SER_COLE2PLOT

    ''' <summary>
    ''' Saved lists are read back, and the import file written, in Shift JIS, the encoding the tests
    ''' expect the screen's CSV files to use.
    ''' </summary>
    Private Shared ReadOnly ShiftJis As System.Text.Encoding = System.Text.Encoding.GetEncoding("shift_jis")
    ''' <summary>
    ''' A fresh random folder under the temp path for each test; xUnit builds a new instance per
    ''' test, so saved files never meet those of another test, and Dispose deletes the folder with
    ''' all it holds.
    ''' </summary>
    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())

    ''' <summary>
    ''' Every test starts with the meter at Defaults, whatever the previous test left set on it.
    ''' </summary>
    Public Sub New()
        Meter().Execute(Defaults)
        Directory.CreateDirectory(folder)
    End Sub

    ''' <summary>
    ''' Undoes what a test may leave behind, in this order: windows closed, the three Analyzer forms
    ''' dropped from Forms, the two sweep flags set back to the values the tests start from, Ctrl
    ''' released (the wheel test leaves it held), the meter back at Defaults, and the folder
    ''' removed.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        CloseAll()
        Forms.Form_Analyzer_Set = Nothing
        Forms.Form_Analyzer_Graph = Nothing
        Forms.Form_Analyzer = Nothing
        App.Variable.SweepMeas_Cbx_OutputNo = True
        App.Variable.SweepMeas_Cbx_MEAS_set = False
        HoldCtrl(False)
        Meter().Execute(Defaults)
        Directory.Delete(folder, True)
    End Sub

    <Fact>
    Public Sub OpensInColeColeModeWithTheMetersSettings()
        ' These are set before the screen opens, so the screen reads them from the meter: function
        ' R is index 1 of the Cole-Cole list, and 250.5 Hz comes back as "250.50".
        Meter().Execute(":FUNC R;:FREQ 250.5")
        ' Restores the stored sweep, so SweepMeas holds its points whatever an earlier test set.
        App.Variable_lib.InitSweep()
        Dim trig = ""
        OnAnalyzer(Sub(ana)
                       ' Read while the screen is open: opening switches the meter to an external
                       ' trigger and leaving sets IMMEDIATE again, so the check after the screen
                       ' closes can only use the captured value.
                       trig = Meter().Execute(":TRIG:SOUR?")
                       ' The points of the stored sweep (1000 Hz down to 0.1 Hz) are ready to measure.
                       Assert.Equal({1000.0, 0.1}, {App.Variable.SweepMeas(0).point, App.Variable.SweepMeas(App.Variable.Sweep.sweep_num - 1).point})

                       Assert.Equal("Cole-Cole Plot", ana.Tbx_Analyzer_Mode.Text)
                       Assert.True(ana.Cole2PlotToolStripMenuItem.Checked)
                       Assert.True(ana.Chart1.ChartAreas(App.Form_Analyzer.AREA_COLE2PLOT).Visible)
                       Assert.False(ana.Chart1.ChartAreas(App.Form_Analyzer.AREA_PARAMETER).Visible)
                       Assert.Equal({"(RXVT)", "(RXT)"}, ana.Cbx_Analyzer_Func.Items.Cast(Of String)())
                       Assert.Equal(1, ana.Cbx_Analyzer_Func.SelectedIndex)
                       Assert.Equal("250.50", ana.Tbx_ANALYZER_FREQ.Text)
                       Assert.Equal("-X(ohm)", ana.Chart1.ChartAreas(App.Form_Analyzer.AREA_COLE2PLOT).AxisY.Title)
                       ' No run has been measured yet, so the data number list is empty and
                       ' disabled.
                       Assert.Equal(0, ana.Cbx_Analyzer_DataNum.Items.Count)
                       Assert.False(ana.Cbx_Analyzer_DataNum.Enabled)
                   End Sub)
        Assert.Equal("EXTERNAL", trig)
    End Sub

    <Fact>
    Public Sub MeasureSweepsEachRepeatIntoTheDataListUntilStopped()
        Dim texts = OnAnalyzer(
            Sub(ana)
                ' Three points, three repeats and a one-second wait between repeats, which leaves
                ' time to press Stop after the second run.
                UseSweep({1000, 500, 100}, repeats:=3, interval:=1)
                ' Stop is pressed while the sweep waits its interval after the second run.
                Dim measuring = False
                ' When the second run reaches the list, the action records that Stop is live and
                ' Trigger is not (a sweep is still under way) and then presses Stop.
                Once(Function() ana.Cbx_Analyzer_DataNum.Items.Count >= 2,
                     Sub()
                         measuring = ana.Btn_ANA_Stop.Enabled AndAlso Not ana.Btn_ANA_trig.Enabled
                         ana.Btn_ANA_Stop.PerformClick()
                     End Sub)
                ' The trigger handler returns only when the sweep ends, here through Stop, so
                ' everything below sees the final state.
                Invoke(ana, "Btn_ANA_trig_Click", Nothing, EventArgs.Empty)
                Assert.True(measuring)

                Assert.Equal({"1", "2"}, ana.Cbx_Analyzer_DataNum.Items.Cast(Of Object)().Select(Function(i) i.ToString()))
                Assert.Equal(1, ana.Cbx_Analyzer_DataNum.SelectedIndex)
                ' SweepMeasList has a slot for each of the three repeats; the third was never
                ' measured and keeps zeros, as the check on its para1 shows.
                Assert.Equal(3, App.Variable.SweepMeasList.Count)
                For Each run In App.Variable.SweepMeasList.Take(2)
                    Assert.Equal({1000.0, 500.0, 100.0}, run.Take(3).Select(Function(m) m.point))
                    Assert.All(run.Take(3), Sub(m) Assert.InRange(m.para1, 0.0009, 0.0011))
                    Assert.All(run.Take(3), Sub(m) Assert.Equal(3.7, m.para3, 3))
                Next
                Assert.All(App.Variable.SweepMeasList(2).Take(3), Sub(m) Assert.Equal(0.0, m.para1))
                Assert.Equal("+1.00000E+02", Meter().Execute(":FREQ?"))
                Assert.Equal("100.00", ana.Tbx_ANALYZER_FREQ.Text)
                ' The chart shows the last completed run, three points.
                Assert.Equal(3, ana.Chart1.Series(Cole).Points.Count)
                Assert.Equal("0", ana.Lbx_ANALYZER_ERR_NUM.Text)
                Assert.False(ana.Btn_ANA_Stop.Enabled)
                Assert.True(ana.Btn_ANA_trig.Enabled)
                Assert.True(ana.Cbx_Analyzer_DataNum.Enabled)
            End Sub)
        ' No modal window opened apart from the Analyzer itself.
        Assert.Empty(texts)
    End Sub

    <Fact>
    Public Sub MenuSwitchesPlotsAndColeColeAsksToSwitchTheFunctionToRV()
        Dim asked = 0
        Dim texts = OnAnalyzer(
            Sub(ana)
                ' Parameter mode offers five functions, against two in Cole-Cole mode.
                Invoke(ana, "ParameterToolStripMenuItem_Click", Nothing, EventArgs.Empty)
                Assert.Equal("Parameter", ana.Tbx_Analyzer_Mode.Text)
                Assert.True(ana.Chart1.ChartAreas(App.Form_Analyzer.AREA_PARAMETER).Visible)
                Assert.Equal(5, ana.Cbx_Analyzer_Func.Items.Count)
                Assert.Equal({"R(ohm)", "X(ohm)"}, {ana.Chart1.Series("Series1").LegendText, ana.Chart1.Series("Series2").LegendText})

                ' Index 3 of the list is Z; choosing it sends the function to the meter at once
                ' and relabels the two series.
                ana.Cbx_Analyzer_Func.SelectedIndex = 3
                Assert.Equal("Z", Meter().Execute(":FUNC?"))
                Assert.Equal({"Z(ohm)", "θ(deg)"}, {ana.Chart1.Series("Series1").LegendText, ana.Chart1.Series("Series2").LegendText})

                ' Refused: the screen stays in parameter mode with Z.
                Invoke(ana, "Cole2PlotToolStripMenuItem_Click", Nothing, EventArgs.Empty)
                Assert.Equal("Parameter", ana.Tbx_Analyzer_Mode.Text)
                Assert.True(ana.ParameterToolStripMenuItem.Checked)
                Assert.False(ana.Cole2PlotToolStripMenuItem.Checked)
                Assert.Equal("Z", Meter().Execute(":FUNC?"))

                ' Accepted: the meter goes to RV and the Cole-Cole plot shows.
                Invoke(ana, "Cole2PlotToolStripMenuItem_Click", Nothing, EventArgs.Empty)
                Assert.Equal("RV", Meter().Execute(":FUNC?"))
                Assert.Equal("Cole-Cole Plot", ana.Tbx_Analyzer_Mode.Text)
                Assert.True(ana.Chart1.ChartAreas(App.Form_Analyzer.AREA_COLE2PLOT).Visible)
                Assert.Equal(0, ana.Cbx_Analyzer_Func.SelectedIndex)
            End Sub,
            Function(f)
                ' Only the function-change question is answered here; any other window, such as
                ' the ErrAnalModeChange message that follows a refusal, gets False.
                If Not TextOf(f) = App.My.Resources.FuncForceChange Then Return False
                asked += 1
                ' The first question is refused by closing it and the second is accepted with OK.
                If asked = 1 Then f.Close() Else f.DialogResult = DialogResult.OK
                Return True
            End Function)
        ' The order of modal windows: question, refusal message, question again.
        Assert.Equal({App.My.Resources.FuncForceChange, App.My.Resources.ErrAnalModeChange, App.My.Resources.FuncForceChange}, texts)
    End Sub

    <Fact>
    Public Sub SweepSettingsBuildThePointTableAndStoreItOnOk()
        Dim listShown = ""
        ' The whole exchange happens in the answer to the settings dialog, which is modal over the
        ' Analyzer.
        OnAnalyzer(Sub(ana) Invoke(ana, "Btn_ANA_set_Click", Nothing, EventArgs.Empty),
                   Function(f)
                       Dim dialog = TryCast(f, App.Form_Analyzer_Set)
                       If dialog Is Nothing Then Return False
                       dialog.Tbx_ANA_point1_start.Text = "1000"
                       dialog.Tbx_ANA_point1_stop.Text = "100"
                       dialog.Nbx_ANA_point1_num.Value = 3
                       ' Scale index 1 is linear: three points from 1000 to 100 give 1000, 550 and
                       ' 100, as listShown checks.
                       dialog.Cbx_ANA_point1_scale.SelectedIndex = 1
                       dialog.Nbx_ANA_Repeat.Value = 2
                       dialog.Cbx_OutputNo.Checked = False
                       ' Update List fills the table from the tab; the table is read here, before
                       ' it is overwritten below.
                       dialog.Btn_ANA_updatetable.PerformClick()
                       listShown = dialog.Tbx_MEAS_sweeppoint_list.Text
                       dialog.Tbx_MEAS_sweeppoint_list.Text = "1000" & vbLf & "500" & vbLf & "100"   ' typed: under Mono a line ends in LF
                       dialog.Btn_ANA_set_OK.PerformClick()   ' shows the list as it is stored
                       ' The second OK, with the list already in stored form, closes the dialog
                       ' and stores the sweep.
                       dialog.Btn_ANA_set_OK.PerformClick()
                       Return True
                   End Function)
        Assert.Equal("1000.00" & vbCrLf & "550.00" & vbCrLf & "100.00", listShown)
        Assert.Equal(3, App.Variable.Sweep.sweep_num)
        ' Only three points are stored; the slot after them stays 0.
        Assert.Equal({1000.0, 500.0, 100.0, 0.0}, App.Variable.SweepMeas.Take(4).Select(Function(m) m.point))
        ' The tab's own start, stop and scale are stored beside the point list.
        Assert.Equal({1000.0, 100.0, 1}, {App.Variable.Sweep.sweep1_start, App.Variable.Sweep.sweep1_stop, App.Variable.Sweep.sweep1_scale})
        Assert.Equal(2, App.Variable.repeat_count)
        Assert.False(App.Variable.SweepMeas_Cbx_OutputNo)

        ' The repeat interval and the interval tab's interval in minutes: 1, then 60.
        Dim minutes = 0
        Dim stored As New List(Of Integer)
        OnAnalyzer(Sub(ana)
                       Invoke(ana, "ParameterToolStripMenuItem_Click", Nothing, EventArgs.Empty)
                       ' For Each assigns to the existing minutes variable, so the answer function
                       ' below reads 1 on the first opening and 60 on the second.
                       For Each minutes In {1, 60}
                           Invoke(ana, "Btn_ANA_set_Click", Nothing, EventArgs.Empty)
                           stored.AddRange({App.Variable.repeat_interval, App.Variable.Sweep.sweep4_interval})
                       Next
                   End Sub,
                   Function(f)
                       Dim dialog = TryCast(f, App.Form_Analyzer_Set)
                       If dialog Is Nothing Then Return False
                       dialog.Tab_ANA_sweeppoint.SelectedIndex = 3
                       dialog.Tbx_ANA_point4_interval.Value = minutes
                       dialog.Cbx_ANA_point4_interval_unit.SelectedIndex = App.Variable.TIME_UNIT.Minute
                       dialog.Tbx_ANA_INTVL.Value = minutes
                       dialog.Cbx_ANA_Repeat_Unit.SelectedIndex = App.Variable.TIME_UNIT.Minute
                       For i = 1 To 3
                           ' OK is pressed until the dialog closes, at most three times, because
                           ' one press may only show the list as it is stored.
                           If dialog.Visible Then dialog.Btn_ANA_set_OK.PerformClick()
                       Next
                       Return True
                   End Function)
        ' Both intervals are kept in seconds: 1 minute gives 60 and 60 minutes give 3600.
        Assert.Equal({60, 60, 3600, 3600}, stored)
        ' Puts the basic setup and the sweep back, since these openings stored new values in them.
        App.Variable_lib.InitBasicSetup()
        App.Variable_lib.InitSweep()
    End Sub

    <Fact>
    Public Sub GraphSettingsApplyViewColourAndGridResetAndCancel()
        Dim seen As New List(Of Object)
        OnAnalyzer(Sub(ana)
                       Invoke(ana, "ParameterToolStripMenuItem_Click", Nothing, EventArgs.Empty)
                       ' One two-point run, so the parameter plot has series to colour.
                       UseSweep({1000, 100}, repeats:=1, interval:=0)
                       Invoke(ana, "Btn_ANA_trig_Click", Nothing, EventArgs.Empty)
                       ' Blue is the colour the graph settings see on opening and must bring back
                       ' on Cancel.
                       ana.Chart1.Series("Series1").Color = Color.Blue
                       ' First opening: the answer below changes view, grid and colour, presses
                       ' Reset, then Cancel.
                       Invoke(ana, "GraphSetToolStripMenuItem_Click", Nothing, EventArgs.Empty)
                       ' Closed by Cancel: the settings at opening are back.
                       Dim area = ana.Chart1.ChartAreas(App.Form_Analyzer.AREA_PARAMETER)
                       seen.Add({ana.disp_para(1), ana.Chart1.Series("Series1").Color, area.AxisY.MajorGrid.Enabled})
                       ' Parameter 2 set OFF (its group hidden), its line and grid off: Reset leaves them.
                       Dim para2 = App.Variable.para(1)
                       App.Variable.para(1) = 0
                       ana.disp_para(1) = False
                       area.AxisY2.MajorGrid.Enabled = False
                       Invoke(ana, "GraphSetToolStripMenuItem_Click", Nothing, EventArgs.Empty)
                       seen.Add({ana.disp_para(1), area.AxisY2.MajorGrid.Enabled})
                       ' Puts parameter 2 back for the tests that follow.
                       App.Variable.para(1) = para2
                   End Sub,
                   Function(f)
                       Dim graph = TryCast(f, App.Form_Analyzer_Graph)
                       If graph Is Nothing Then
                           ' Any other modal window that is not the colour picker gets False.
                           If f.GetType().Name <> "DialogForm" Then Return False
                           f.DialogResult = DialogResult.OK   ' the colour dialog, keeping the colour set below
                           Return True
                       End If
                       ' Only the second opening reaches this branch, since parameter 2 is OFF
                       ' there: Reset then OK, which seen(5) checks.
                       If Not graph.Gbx_ANA_Graph_para2.Visible Then
                           graph.Btn_ANA_set_reset.PerformClick()
                           graph.Btn_ANA_set_OK.PerformClick()
                           Return True
                       End If
                       Dim ana = Forms.Form_Analyzer
                       Dim area = ana.Chart1.ChartAreas(App.Form_Analyzer.AREA_PARAMETER)
                       ' A snapshot of the live chart; edits in the dialog show on the chart
                       ' before OK, which is why seen(1) already holds Red and a hidden parameter
                       ' 2.
                       Dim state = Function() New Object() {ana.disp_para(1), ana.Chart1.Series("Series1").Color, area.AxisY.MajorGrid.Enabled, ana.Chart1.Series("Series2").Enabled}
                       seen.Add({graph.Cbx_ANA_Graph_y_para1_view.SelectedIndex, graph.Btn_ANA_Graph_y_para1_color.BackColor})
                       ' View index 1 turns parameter 2 off, and grid index 1 turns off parameter
                       ' 1's grid.
                       graph.Cbx_ANA_Graph_y_para2_view.SelectedIndex = 1
                       graph.Cbx_ANA_Graph_y_para1_grid.SelectedIndex = 1
                       graph.ColorDialog.Color = Color.Red
                       ' Opens the colour dialog; the answer above presses OK there, so
                       ' ColorDialog.Color, red, is taken.
                       graph.Btn_ANA_Graph_y_para1_color.PerformClick()
                       seen.Add(state())
                       ' Reset brings the defaults: parameter 2 shown, LimeGreen, grid on and the
                       ' second series enabled; seen(3) shows both combos back at 0.
                       graph.Btn_ANA_set_reset.PerformClick()
                       seen.Add(state())
                       seen.Add({graph.Cbx_ANA_Graph_y_para2_view.SelectedIndex, graph.Cbx_ANA_Graph_y_para1_grid.SelectedIndex})
                       graph.Cbx_ANA_Graph_y_para2_view.SelectedIndex = 1
                       ' Cancel after a further change must still bring back the state at opening,
                       ' which seen(4) checks.
                       graph.Btn_GraphSet_Cancel.PerformClick()
                       Return True
                   End Function)
        ' seen holds, in order: the dialog's first look, the state after the edits, after Reset,
        ' the combos after Reset, the chart after Cancel, and the state after the second opening.
        Assert.Equal(New Object() {0, Color.Blue}, seen(0))
        Assert.Equal(New Object() {False, Color.Red, False, False}, seen(1))
        Assert.Equal(New Object() {True, Color.LimeGreen, True, True}, seen(2))
        Assert.Equal(New Object() {0, 0}, seen(3))
        Assert.Equal(New Object() {True, Color.Blue, True}, seen(4))
        Assert.Equal(New Object() {False, False}, seen(5))
    End Sub

    <Fact>
    Public Sub ScaleFitsBothParameterAxesToTheMeasuredRange()
        ' Function R gives R and X, the two parameters drawn on the Y and Y2 axes.
        Meter().Execute(":FUNC R")
        OnAnalyzer(Sub(ana)
                       Invoke(ana, "ParameterToolStripMenuItem_Click", Nothing, EventArgs.Empty)
                       UseSweep({1000, 500, 100}, repeats:=1, interval:=0)
                       Invoke(ana, "Btn_ANA_trig_Click", Nothing, EventArgs.Empty)
                       Dim run = App.Variable.SweepMeasList(0).Take(3).ToList()
                       Invoke(ana, "Btn_ANA_scale_Click", Nothing, EventArgs.Empty)
                       Dim area = ana.Chart1.ChartAreas(App.Form_Analyzer.AREA_PARAMETER)
                       ' Each axis gets a tenth of its data range added at both ends: R values of
                       ' 0.0010 and 0.0011 give a pad of 0.00001, so the axis runs from 0.00099 to
                       ' 0.00111.
                       For Each fit In {(area.AxisY, run.Select(Function(m) m.para1)), (area.AxisY2, run.Select(Function(m) m.para2))}
                           Dim pad = (fit.Item2.Max() - fit.Item2.Min()) / 10
                           Assert.Equal(fit.Item2.Max() + pad, fit.Item1.Maximum, 12)
                           Assert.Equal(fit.Item2.Min() - pad, fit.Item1.Minimum, 12)
                       Next
                   End Sub)
    End Sub

    <Fact>
    Public Sub CtrlWheelZoomsTheColeColePlotOneStepPerNotch()
        OnAnalyzer(Sub(ana)
                       UseSweep({1000, 500, 100}, repeats:=1, interval:=0)
                       Invoke(ana, "Btn_ANA_trig_Click", Nothing, EventArgs.Empty)
                       Dim area = ana.Chart1.ChartAreas(App.Form_Analyzer.AREA_COLE2PLOT)
                       Dim span = Function() area.AxisX.Maximum - area.AxisX.Minimum
                       Dim centre = (area.AxisX.Maximum + area.AxisX.Minimum) / 2
                       Dim before = span()
                       ' A notch is a wheel delta of 120, sent to the form's OnMouseWheel at a
                       ' point inside the window.
                       Dim notch = Sub(delta As Integer) Invoke(ana, "OnMouseWheel", New MouseEventArgs(MouseButtons.None, 0, 300, 300, delta))

                       notch(120)
                       Assert.Equal(before, span())   ' without Ctrl the wheel does nothing
                       HoldCtrl(True)
                       ' With Ctrl held, one notch zooms in by one step, to about 1/1.005 of the
                       ' span; the Y span follows the X span so the view stays square, X about its
                       ' centre and Y about zero reactance.
                       notch(120)
                       Assert.InRange(span() / before, 0.994, 0.996)
                       Assert.Equal(span(), area.AxisY.Maximum - area.AxisY.Minimum, 12)
                       Assert.Equal(centre, (area.AxisX.Maximum + area.AxisX.Minimum) / 2, 12)
                       Assert.Equal(0.0, (area.AxisY.Maximum + area.AxisY.Minimum) / 2, 12)
                       Dim one = span()
                       notch(120)
                       Assert.InRange(span() / one, 0.908, 0.911)   ' 1.005 / 1.105: the steps are 0.1 above 1
                       ' An opposite notch undoes the last step and brings the span back to its
                       ' one-step size.
                       notch(-120)
                       Assert.InRange(span() / one, 0.999, 1.001)
                   End Sub)
    End Sub

    <Fact>
    Public Sub PointsShowTheirValuesAsTooltips()
        ' TraceCollector fills traced with each line written to Trace while the test runs.
        Dim traced As New List(Of String)
        Dim listener As New TraceCollector(traced)
        Dim shown As New List(Of String)
        Trace.Listeners.Add(listener)
        Try
            OnAnalyzer(Sub(ana)
                           UseSweep({1000, 100}, repeats:=1, interval:=0)
                           Invoke(ana, "Btn_ANA_trig_Click", Nothing, EventArgs.Empty)
                           Dim run = App.Variable.SweepMeasList(0)
                           ' Hovers over the 100 Hz point; in Cole-Cole mode X is R and Y is −X.
                           Hover(ana.Chart1, App.Form_Analyzer.AREA_COLE2PLOT, run(1).para1, -run(1).para2)
                           ' In Cole-Cole mode the tooltip text is read through Trace: R, −X and
                           ' the frequency, one to a line, the values in +d.ddddE+dd form.
                           Assert.Equal($"R : {run(1).para1.ToString("+0.00000E+00", CultureInfo.InvariantCulture)}(ohm){vbCrLf}-X : {(-run(1).para2).ToString("+0.00000E+00;-0.00000E+00", CultureInfo.InvariantCulture)}(ohm){vbCrLf}Freq : 100.00(Hz)",
                                        traced.Last())

                           Invoke(ana, "ParameterToolStripMenuItem_Click", Nothing, EventArgs.Empty)
                           Invoke(ana, "Btn_ANA_trig_Click", Nothing, EventArgs.Empty)
                           run = App.Variable.SweepMeasList(0)
                           ' In parameter mode the text comes from the chart's GetToolTipText
                           ' event; the handler is added only after the new measurement.
                           AddHandler ana.Chart1.GetToolTipText, Sub(s, e) shown.Add(e.Text)
                           ' Here X is the frequency, so the 100 Hz point is hovered through its R
                           ' value.
                           Hover(ana.Chart1, App.Form_Analyzer.AREA_PARAMETER, 100, run(1).para1)
                           Assert.Equal("R : " & run(1).para1.ToString("+0.00000E+00", CultureInfo.InvariantCulture) & "(ohm)", shown.Last())
                       End Sub)
        Finally
            ' Removed even when an assertion fails, so later tests do not feed a list no one
            ' reads.
            Trace.Listeners.Remove(listener)
        End Try
    End Sub

    <Fact>
    Public Sub ListTabShowsTheRunUnderParameterHeaders()
        OnAnalyzer(Sub(ana)
                       Invoke(ana, "ParameterToolStripMenuItem_Click", Nothing, EventArgs.Empty)
                       UseSweep({1000, 500}, repeats:=1, interval:=0)
                       Invoke(ana, "Btn_ANA_trig_Click", Nothing, EventArgs.Empty)
                       ' On the list tab, the save buttons and the menu item turn to saving lists.
                       ana.Tab_ANA.SelectedIndex = 1
                       Assert.Equal({"&Save List...", "Save &All Lists..."}, {ana.Btn_ANA_save.Text, ana.Btn_ANA_saveall.Text})
                       Assert.Equal("&Save List...", ana.SaveAsToolStripMenuItem.Text)
                       ' The first column, the row number, is skipped.
                       Assert.Equal({"FREQUENCY(Hz)", "R(ohm)", "X(ohm)", "V(V)", "T(deg C)"},
                                    ana.Dgv_ANA.Columns.Cast(Of DataGridViewColumn)().Skip(1).Select(Function(c) CStr(c.HeaderCell.Value)))
                       Dim run = App.Variable.SweepMeasList(0)
                       Assert.Equal(2, ana.Dgv_ANA.RowCount)
                       For r = 0 To 1
                           ' Each row holds the row number, the frequency and para1 to para4
                           ' unrounded; only the display is formatted, as the FormattedValue check
                           ' shows.
                           Assert.Equal(New Object() {r + 1, run(r).point, run(r).para1, run(r).para2, run(r).para3, run(r).para4},
                                        ana.Dgv_ANA.Rows(r).Cells.Cast(Of DataGridViewCell)().Select(Function(c) c.Value).ToArray())
                       Next
                       Assert.Equal(run(0).para1.ToString("+0.00000E+00", CultureInfo.InvariantCulture), ana.Dgv_ANA.Rows(0).Cells(2).FormattedValue)
                   End Sub)
    End Sub

    <Fact>
    Public Sub SaveWritesTheGraphImageAndTheListCsv()
        ' graph.bmp goes to the first save dialog and list.csv to the second.
        Dim image = Path.Combine(folder, "graph.bmp"), list = Path.Combine(folder, "list.csv")
        Dim size As Size, item As App.ComboItem = Nothing
        OnAnalyzer(Sub(ana)
                       UseSweep({1000, 100}, repeats:=1, interval:=0)
                       Invoke(ana, "Btn_ANA_trig_Click", Nothing, EventArgs.Empty)
                       size = ana.Chart1.ClientSize
                       ' The run's date and time in the CSV come from this combo item.
                       item = CType(ana.Cbx_Analyzer_DataNum.SelectedItem, App.ComboItem)
                       Invoke(ana, "Btn_ANA_save_Click", Nothing, EventArgs.Empty)
                       ana.Tab_ANA.SelectedIndex = 1
                       Invoke(ana, "SaveAsToolStripMenuItem_Click", Nothing, EventArgs.Empty)
                   End Sub,
                   Function(f) SaveAs(f, If(File.Exists(image), list, image)))
        Using bmp As New Bitmap(image)
            ' The image has the chart's client size, and "BM" is the BMP file signature.
            Assert.Equal(size, bmp.Size)
        End Using
        Assert.Equal("BM", File.ReadAllText(image).Substring(0, 2))
        Dim lines = File.ReadAllLines(list, ShiftJis)
        ' A header line and then one line per point, so two points give three lines.
        Assert.Equal("No.,DATE,TIME,FREQUENCY(Hz),R(ohm),X(ohm),V(V),T(deg C)", lines(0))
        Assert.Equal(3, lines.Length)
        Dim run = App.Variable.SweepMeasList(0)
        For r = 0 To 1
            Dim fields = lines(r + 1).Split(","c)
            ' Date and time are the run's, the frequency has two decimals, and the four values
            ' parse back to exactly the measured doubles.
            Assert.Equal({(r + 1).ToString(), item.datetime.ToString("yyyy-MM-dd"), item.datetime.ToString("HH:mm:ss"), run(r).point.ToString("F2", CultureInfo.InvariantCulture)}, fields.Take(4))
            Assert.Equal({run(r).para1, run(r).para2, run(r).para3, run(r).para4}, fields.Skip(4).Select(Function(s) Double.Parse(s, CultureInfo.InvariantCulture)))
        Next
    End Sub

    <Fact>
    Public Sub SaveAllWritesEachRunToTheFolderAndSumsItUp()
        Dim boxes As New List(Of String)
        Dim names As String() = Nothing
        OnAnalyzer(Sub(ana)
                       ' Two repeats give two runs, whose combo values name the files.
                       UseSweep({1000, 100}, repeats:=2, interval:=0)
                       Invoke(ana, "Btn_ANA_trig_Click", Nothing, EventArgs.Empty)
                       names = ana.Cbx_Analyzer_DataNum.Items.Cast(Of App.ComboItem)().Select(Function(i) i.Value).ToArray()
                       ' Save All from the graph tab, then Save All Lists from the list tab; each
                       ' asks for a folder and reports the files it wrote in a message.
                       Invoke(ana, "SaveAllToolStripMenuItem_Click", Nothing, EventArgs.Empty)
                       ana.Tab_ANA.SelectedIndex = 1
                       Invoke(ana, "Btn_ANA_saveall_Click", Nothing, EventArgs.Empty)
                   End Sub,
                   Function(f)
                       Dim box = TryCast(f, App.MsgBoxEx)
                       If box IsNot Nothing Then
                           boxes.Add(box.TextLabel.Text & "|" & box.TextEdit.Text)
                           box.Button1.PerformClick()
                       ElseIf f.GetType().Name = "DialogForm" Then
                           ' The folder dialog shows as a DialogForm whose owner field holds the
                           ' FolderBrowserDialog; its path is set before OK.
                           CType(FieldOf(f, "owner"), FolderBrowserDialog).SelectedPath = folder
                           f.DialogResult = DialogResult.OK
                       Else
                           Return False
                       End If
                       Return True
                   End Function)
        Assert.Equal(2, names.Length)
        For Each ext In {".bmp", ".csv"}
            ' The message is MsgFileComplete with the count 2, then the folder and the file names
            ' in the edit box, each line ended by CRLF.
            Dim expected = String.Format(App.My.Resources.MsgFileComplete, 2) & "|" & App.My.Resources.MsgFolder & vbCrLf & folder & vbCrLf & vbCrLf &
                App.My.Resources.MsgFiles & vbCrLf & names(0) & ext & vbCrLf & names(1) & ext & vbCrLf
            Assert.Contains(expected, boxes)
        Next
        For i = 0 To 1
            Using bmp As New Bitmap(Path.Combine(folder, names(i) & ".bmp"))
                ' A width above 100 shows that a real chart image was written.
                Assert.True(bmp.Width > 100)
            End Using
            Dim lines = File.ReadAllLines(Path.Combine(folder, names(i) & ".csv"), ShiftJis)
            Assert.Equal(3, lines.Length)
            ' lines(2) is the run's second point; its last field, the temperature, matches para4.
            Assert.Equal(App.Variable.SweepMeasList(i)(1).para4, Double.Parse(lines(2).Split(","c).Last(), CultureInfo.InvariantCulture))
        Next
        ' Two runs in two formats, and nothing else, in the folder.
        Assert.Equal(4, Directory.GetFiles(folder).Length)
    End Sub

    <Fact>
    Public Sub SaveZViewWritesTheZViewLayout()
        Dim file = Path.Combine(folder, "zview.csv")
        OnAnalyzer(Sub(ana)
                       UseSweep({1000, 100}, repeats:=1, interval:=0)
                       Invoke(ana, "Btn_ANA_trig_Click", Nothing, EventArgs.Empty)
                       Invoke(ana, "SaveZViewToolStripMenuItem_Click", Nothing, EventArgs.Empty)
                   End Sub,
                   Function(f) SaveAs(f, file))
        Dim lines = IO.File.ReadAllLines(file)
        Dim run = App.Variable.SweepMeasList(0)
        Assert.Equal("""ZView Calculated Data File:""", lines(0))
        Assert.Equal("""MODEL BT4560 SerialNO 000000001 Ver V1.00""", lines(1))
        Assert.Matches("^DATE \d{4}-\d\d-\d\d TIME \d\d:\d\d:\d\d$", lines(2))
        ' The seven entries after the date are empty, which puts the column header at index 10 and
        ' the data at 11 and 12.
        Assert.All(lines.Skip(3).Take(7), Sub(l) Assert.Equal("", l))
        Assert.Equal("Frequency (Hz), None (0), None (0), Time (s), Z' (Ohm), Z'' (Ohm), None (0), None (0), None (0)", lines(10))
        ' Eleven header entries plus two points make 13.
        Assert.Equal(13, lines.Length)
        For r = 0 To 1
            ' Each point gives the frequency with two decimals, three zeros, R and X in signed E
            ' form, then three zeros: the nine columns of the header.
            Assert.Equal(run(r).point.ToString("0.00", CultureInfo.InvariantCulture) & ",0,0,0," &
                         run(r).para1.ToString("+0.00000E+00;-0.00000E+00", CultureInfo.InvariantCulture) & "," &
                         run(r).para2.ToString("+0.00000E+00;-0.00000E+00", CultureInfo.InvariantCulture) & ",0,0,0", lines(11 + r))
        Next
    End Sub

    <Fact>
    Public Sub ImportDrawsAListThatSaveWrote()
        ' A list as Save writes it for RXVT with the No. column (see SaveWritesTheGraphImageAndTheListCsv).
        Dim file = Path.Combine(folder, "saved.csv")
        ' Written in the Save layout, with CRLF and Shift JIS, so the import reads it as it would
        ' a saved list.
        IO.File.WriteAllText(file,
            "No.,DATE,TIME,FREQUENCY(Hz),R(ohm),X(ohm),V(V),T(deg C)" & vbCrLf &
            "1,2026-01-02,03:04:05,1000.00,+1.00000E-03,+1.20000E-04,+3.70001E+00,+2.51000E+01" & vbCrLf &
            "2,2026-01-02,03:04:05,100.00,+1.20000E-03,-4.00000E-05,+3.69999E+00,+2.49000E+01" & vbCrLf,
            ShiftJis)
        OnAnalyzer(Sub(ana)
                       ' The sweep has three points and the file two; the chart must show what the
                       ' file holds.
                       UseSweep({1000, 500, 100}, repeats:=1, interval:=0)   ' one point more than the file
                       Invoke(ana, "btnImport_Click", Nothing, EventArgs.Empty)
                       Dim pts = ana.Chart1.Series(Cole).Points
                       ' X is R and Y is −X, so +1.2E-4 becomes −0.00012 and −4E-5 becomes
                       ' 0.00004; the second Y value is the frequency.
                       Assert.Equal({0.001, 0.0012}, pts.Select(Function(p) p.XValue))
                       Assert.Equal({-0.00012, 0.00004}, pts.Select(Function(p) p.YValues(0)))
                       Assert.Equal({1000.0, 100.0}, pts.Select(Function(p) p.YValues(1)))
                       ' Averages of the file's two rows: (3.70001+3.69999)/2 = 3.7 V and
                       ' (25.1+24.9)/2 = 25 °C.
                       Assert.Equal("+3.70000E+00", ana.Tbx_ANALYZER_AVE_V.Text)
                       Assert.Equal("+2.50000E+01", ana.Tbx_ANALYZER_AVE_T.Text)
                       Assert.Equal(2, ana.Dgv_ANA.RowCount)
                       Assert.Equal(0.0012, CDbl(ana.Dgv_ANA.Rows(1).Cells(2).Value))
                       ' Opening with FileShare.None fails while any handle on the file is still
                       ' open.
                       Using IO.File.Open(file, FileMode.Open, FileAccess.ReadWrite, FileShare.None)   ' the import let the file go
                       End Using
                   End Sub,
                   Function(f) SaveAs(f, file))
    End Sub

    <Fact>
    Public Sub TheDataNumberComboRedrawsTheChosenRun()
        OnAnalyzer(Sub(ana)
                       Invoke(ana, "ParameterToolStripMenuItem_Click", Nothing, EventArgs.Empty)
                       UseSweep({1000, 500, 100}, repeats:=2, interval:=0)
                       Invoke(ana, "Btn_ANA_trig_Click", Nothing, EventArgs.Empty)
                       For Each index In {0, 1}
                           ' Setting SelectedIndex alone redraws the chart and refills the list,
                           ' with no button pressed.
                           ana.Cbx_Analyzer_DataNum.SelectedIndex = index
                           Dim run = App.Variable.SweepMeasList(index).Take(3).ToList()
                           Assert.Equal(run.Select(Function(m) m.para1), ana.Chart1.Series("Series1").Points.Select(Function(p) p.YValues(0)))
                           Assert.Equal(run.Select(Function(m) m.para2), ana.Chart1.Series("Series2").Points.Select(Function(p) p.YValues(0)))
                           Assert.Equal(run.Select(Function(m) m.para4), ana.Dgv_ANA.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CDbl(r.Cells(5).Value)))
                           ' AVE_T is the mean of the chosen run's temperatures.
                           Assert.Equal(run.Average(Function(m) m.para4).ToString("+0.00000E+00", CultureInfo.InvariantCulture), ana.Tbx_ANALYZER_AVE_T.Text)
                       Next
                       Assert.NotEqual(App.Variable.SweepMeasList(0)(0).para1, App.Variable.SweepMeasList(1)(0).para1)
                   End Sub)
    End Sub

    <Theory>
    <InlineData("Btn_ANA_mode_Click")>
    <InlineData("ExitAnalyzerToolStripMenuItem_Click")>
    Public Sub ModeAndExitReturnToTheMainWindowRestoringTheTrigger(leave As String)
        ' Passed to OnAnalyzer so the same main window can be checked after leaving.
        Dim main = MainWindow()
        ' leave names the handler that closes the screen: the mode button or the Exit menu item.
        OnAnalyzer(Sub(ana) Assert.Equal("EXTERNAL", Meter().Execute(":TRIG:SOUR?")), leave:=leave, main:=main)
        ' Leaving sets the trigger back to immediate and shows the main window again.
        Assert.Equal("IMMEDIATE", Meter().Execute(":TRIG:SOUR?"))
        Assert.True(main.Visible)
    End Sub

    ' Each tab of the settings dialog builds its own point table; points are snapped to the
    ' frequencies the meter takes and repeats dropped, except on the fixed-point tab.
    <Theory>
    <InlineData(0, "1000", "10", 3, 0, "1000.00|100.00|10.00")>
    <InlineData(0, "1000", "100", 4, 1, "1000.00|700.00|400.00|100.00")>
    <InlineData(0, "100", "102", 3, 1, "100.00")>
    <InlineData(0, "250", "10", 1, 0, "250.00")>
    <InlineData(1, "1000", "200", 3, 0, "1100.00|1000.00|900.00")>
    <InlineData(2, "1000", "-100", 3, 0, "1000.00|900.00|800.00")>
    <InlineData(3, "500", "1", 3, 0, "500.00|500.00|500.00")>
    Public Sub SweepPointTablesFollowTheTab(tab As Integer, first As String, second As String, count As Integer, scale As Integer, expected As String)
        ' Traced cases: a log scale from 1000 to 10 in three points steps by a factor of 10;
        ' linear 100 to 102 gives 100, 101 and 102, which all snap to 100 and collapse to one;
        ' centre 1000 with span 200 runs from 900 to 1100, listed from the top; the fixed-point
        ' tab keeps all three equal points.
        Dim shown = SettingsDialog(Sub(dialog)
                                       dialog.Tab_ANA_sweeppoint.SelectedIndex = tab
                                       Select Case tab
                                           Case 0
                                               dialog.Tbx_ANA_point1_start.Text = first : dialog.Tbx_ANA_point1_stop.Text = second
                                               dialog.Nbx_ANA_point1_num.Value = count : dialog.Cbx_ANA_point1_scale.SelectedIndex = scale
                                           Case 1
                                               dialog.Tbx_ANA_point2_center.Text = first : dialog.Tbx_ANA_point2_span.Text = second
                                               dialog.Nbx_ANA_point2_num.Value = count
                                           Case 2
                                               dialog.Tbx_ANA_point3_start.Text = first : dialog.Tbx_ANA_point3_step.Text = second
                                               dialog.Nbx_ANA_point3_num.Value = count
                                           Case 3
                                               ' The fixed-point tab takes its interval in a
                                               ' numeric box, so the second value is converted to
                                               ' Decimal; it does not enter the table.
                                               dialog.Tbx_ANA_point4_point.Text = first : dialog.Tbx_ANA_point4_interval.Value = CDec(second)
                                               dialog.Nbx_ANA_point4_num.Value = count
                                       End Select
                                   End Sub)
        ' Table lines are CRLF-separated; an empty Item2 means no message appeared.
        Assert.Equal(expected.Replace("|", vbCrLf), shown.Item1)
        Assert.Empty(shown.Item2)
    End Sub

    ' A value that does not parse or lies outside the meter's range is named in a message, and the
    ' table is left as it was.
    <Theory>
    <InlineData(0, "abc", "100", "The value of Start is invalid.")>
    <InlineData(0, "20000", "100", "Start is out of range.")>
    <InlineData(1, "1000", "20000", "The Span setting is invalid.")>
    <InlineData(2, "100", "2000", "The Step setting is invalid.")>
    Public Sub BadSweepValuesAreNamedInTheirMessage(tab As Integer, first As String, second As String, message As String)
        ' boxes picks the two text boxes of the chosen tab; the fixed-point tab has no entry here.
        Dim shown = SettingsDialog(Sub(dialog)
                                       dialog.Tab_ANA_sweeppoint.SelectedIndex = tab
                                       Dim boxes = {({dialog.Tbx_ANA_point1_start, dialog.Tbx_ANA_point1_stop}), ({dialog.Tbx_ANA_point2_center, dialog.Tbx_ANA_point2_span}), ({dialog.Tbx_ANA_point3_start, dialog.Tbx_ANA_point3_step})}(tab)
                                       ' A known table goes in first, so the test can see it kept
                                       ' after the rejected update.
                                       dialog.Tbx_MEAS_sweeppoint_list.Text = "10.00"
                                       boxes(0).Text = first
                                       boxes(1).Text = second
                                   End Sub)
        Assert.Equal("10.00", shown.Item1)
        ' Exactly one message, ending in a newline.
        Assert.Equal(message & Environment.NewLine, Assert.Single(shown.Item2))
    End Sub

    ' The Cole-Cole view is square, six grid steps a side with the step rounded up to one digit,
    ' centred on the middle of the resistance range and on zero reactance.
    <Theory>
    <InlineData(0.5, 0.875, -0.03125, 0.03125, 0.6875, 0.07)>
    <InlineData(0.5, 0.5625, -0.375, 0.0625, 0.53125, 0.2)>
    <InlineData(0.25, 0.25, 0.0625, 0.0625, 0.25, 0.03)>
    Public Sub ColeColeAutoscaleIsSquareAroundTheData(r1 As Double, r2 As Double, x1 As Double, x2 As Double, centre As Double, grid As Double)
        Dim ana = Forms.Form_Analyzer
        ' The state is set by hand and a two-point run is drawn directly, with no measurement or
        ' meter involved.
        App.Variable.mode_anal = 2
        App.Variable.func = 0
        App.Variable.Sweep.sweep_num = 2
        ana.disp_para(1) = True
        App.Variable.para(1) = App.Variable.PARAMETER.X
        Dim run As New List(Of App.STRUCTURE_SWEEPMEAS) From {
            New App.STRUCTURE_SWEEPMEAS With {.point = 1000, .para1 = r1, .para2 = x1},
            New App.STRUCTURE_SWEEPMEAS With {.point = 100, .para1 = r2, .para2 = x2}}
        ana.DrawGraph(run)
        Dim area = ana.Chart1.ChartAreas(App.Form_Analyzer.AREA_COLE2PLOT)
        ' First row: R from 0.5 to 0.875 has centre 0.6875 and span 0.375, a step of 0.0625
        ' rounded up to 0.07; |X| ≤ 0.03125 needs less, so X runs from 0.4775 to 0.8975. Second
        ' row: −X reaches 0.375, needing three steps of 0.125 above zero, rounded up to 0.2.
        Assert.Equal(centre - 3 * grid, area.AxisX.Minimum, 9)
        Assert.Equal(centre + 3 * grid, area.AxisX.Maximum, 9)
        Assert.Equal(-3 * grid, area.AxisY.Minimum, 9)
        Assert.Equal(3 * grid, area.AxisY.Maximum, 9)
    End Sub

    ' The fields of a reading land in para1..4 by function; the temperature is appended last.
    <Theory>
    <InlineData(0, "2,3,4,6", "1,2,3,4")>
    <InlineData(1, "2,3,6,0", "1,2,3,0")>
    <InlineData(2, "1,5,4,6", "1,2,3,4")>
    <InlineData(3, "1,5,6,0", "1,2,3,0")>
    <InlineData(4, "4,6,0,0", "1,2,0,0")>
    Public Sub ReadingFieldsMapToParametersByFunction(func As Integer, paras As String, expected As String)
        Dim ana = Forms.Form_Analyzer
        ' The reading has as many fields as expected has non-zero entries; each field holds its
        ' own position, so a value names the field it came from.
        Dim count = expected.Split(","c).Count(Function(s) s <> "0")
        Dim fields = Enumerable.Range(1, count).Select(Function(i) i.ToString()).ToArray()
        ' In the RV row, parameters 2, 3, 4 and 6 take fields 1 to 4; in ZV, 1, 5, 4 and 6 do.
        ' Parameter 6 takes the last field in each row, and parameter 0 gives 0.
        Dim values = paras.Split(","c).Select(Function(p) CDbl(Invoke(ana, "GetMeasValue", fields, func, CInt(p))))
        Assert.Equal(expected.Split(","c).Select(Function(s) CDbl(s)), values)
    End Sub

    ''' <summary>
    ''' Sets a sweep as the settings dialog stores one: the point list, its length, the repeats
    ''' and their interval in seconds, no start delay, drawn while measuring.
    ''' </summary>
    Private Shared Sub UseSweep(points As Double(), repeats As Integer, interval As Integer)
        App.Variable_lib.SetSweepPointList(points.ToList())
        App.Variable.Sweep.sweep_num = points.Length
        App.Variable_lib.SetRepeatCount(repeats)
        ' An interval of 0 makes the repeats follow one another at once.
        App.Variable_lib.SetRepeatInterval(interval, App.Variable.TIME_UNIT.Second)
        App.Variable_lib.SetStartDelay(0)
        App.Variable_lib.SetDraw(0)
    End Sub

    ''' <summary>
    ''' Opens the sweep settings dialog on its own (as in parameter mode, for a connected meter),
    ''' lets fill set its fields, presses Update List, and returns the table text and the messages.
    ''' </summary>
    Private Shared Function SettingsDialog(fill As Action(Of App.Form_Analyzer_Set)) As (String, List(Of String))
        ' Fixes the mode, function, model and configurable-frequency setting before the dialog
        ' opens, so the tables do not depend on an earlier test.
        App.Variable.mode_anal = 1
        App.Variable.func = 0
        App.Variable.Model = 0
        App.Variable_lib.SetConfigurableFreq(0)
        Dim table = ""
        Dim dialog = Forms.Form_Analyzer_Set
        Using watcher As New ModalWatcher(
            Sub(f)
                ' Any modal window other than the dialog, such as a value message, is closed at
                ' once so the update can go on.
                If f IsNot dialog Then f.Close() : Return
                Try
                    fill(dialog)
                    dialog.Btn_ANA_updatetable.PerformClick()
                    table = dialog.Tbx_MEAS_sweeppoint_list.Text
                Finally
                    ' Cancel in Finally closes the dialog even when fill throws, so ShowDialog
                    ' returns and Rethrow can raise what the watcher caught.
                    dialog.Btn_ANA_set_Cancel.PerformClick()
                End Try
            End Sub)
            dialog.ShowDialog()
            watcher.Rethrow()
            ' The first text is the dialog's own; the rest are the messages.
            Return (table, watcher.Texts.Skip(1).ToList())
        End Using
    End Function

    ''' <summary>
    ''' Opens Analyzer over LAN on the stand-in from the main window and runs work on it, then leaves
    ''' by leave; see OnScreen. Returns the texts of the other modal windows.
    ''' </summary>
    Private Shared Function OnAnalyzer(work As Action(Of App.Form_Analyzer), Optional answer As Func(Of Form, Boolean) = Nothing,
                                       Optional leave As String = "Btn_ANA_mode_Click", Optional main As App.Form_Main = Nothing) As List(Of String)
        ' A main window is made only when the caller passes none.
        Return OnScreen(If(main, MainWindow()), "Btn_Analyzer_Click", leave, work, answer).Skip(1).ToList()   ' after the Analyzer's own title
    End Function

    ''' <summary>
    ''' Holds or releases Ctrl as Mono's X11 keyboard sees it (its key state table, which
    ''' Control.ModifierKeys reads).
    ''' </summary>
    Private Shared Sub HoldCtrl(down As Boolean)
        ' Only Mono's X11 driver has this type; under any other backend x11 or the field is
        ' Nothing and the call does nothing.
        Dim x11 = GetType(Form).Assembly.GetType("System.Windows.Forms.XplatUIX11")
        Dim keyboard = x11?.GetField("Keyboard", Flags)?.GetValue(Nothing)
        If keyboard Is Nothing Then Return
        ' The table is indexed by virtual key; 0x80, the high bit, marks a key as down and 0 as
        ' up.
        CType(FieldOf(keyboard, "key_state_table"), Byte())(Keys.ControlKey) = If(down, CByte(&H80), CByte(0))
    End Sub

    ''' <summary>Moves the mouse over the chart to the pixel of a value pair of an area.</summary>
    Private Shared Sub Hover(chart As DataVisualization.Charting.Chart, area As String, x As Double, y As Double)
        Dim a = chart.ChartAreas(area)
        ' Two samples of the axis, at pixels 0 and 1000, give its linear map, which is then
        ' inverted: with 0 at pixel 0 and 10 at pixel 1000, the value 2.5 lies at pixel 250. An
        ' axis whose values fall as pixels grow gives a negative v1 − v0, which the division
        ' handles.
        Dim pixel = Function(axis As DataVisualization.Charting.Axis, v As Double)
                        Dim v0 = axis.PixelPositionToValue(0), v1 = axis.PixelPositionToValue(1000)
                        Return CInt(Math.Round((v - v0) / (v1 - v0) * 1000))
                    End Function
        ' The move goes straight to the chart's OnMouseMove, so no real pointer is needed.
        Invoke(chart, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, pixel(a.AxisX, x), pixel(a.AxisY, y), 0))
    End Sub

    ''' <summary>
    ''' Collects each traced line into the caller's list, which is filled in place.
    ''' </summary>
    Private Class TraceCollector
        Inherits TraceListener
        Private ReadOnly lines As List(Of String)

        Public Sub New(lines As List(Of String))
            Me.lines = lines
        End Sub

        ''' <summary>
        ''' Write is dropped, so only whole lines from WriteLine are kept.
        ''' </summary>
        Public Overrides Sub Write(message As String)
        End Sub

        Public Overrides Sub WriteLine(message As String)
            lines.Add(message)
        End Sub
    End Class

End Class
