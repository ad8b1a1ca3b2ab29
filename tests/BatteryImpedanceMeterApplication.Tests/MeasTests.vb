Imports System.Globalization
Imports System.Runtime.InteropServices
Imports App = BatteryImpedanceMeterApplication

''' <summary>
''' Connecting from the main window (LAN, RS-232C, USB, offline) and the MEAS screen against the
''' instrument stand-in.
''' </summary>
Public Class MeasTests
    Implements IDisposable

    ''' <summary>
    ''' InlineData arguments must be constants, so the PARAMETER members are copied into Integer
    ''' constants that the theories below can name as R, X, Z and so on.
    ''' </summary>
    Private Const Z As Integer = App.Variable.PARAMETER.Z, R As Integer = App.Variable.PARAMETER.R,
        X As Integer = App.Variable.PARAMETER.X, V As Integer = App.Variable.PARAMETER.V,
        PH As Integer = App.Variable.PARAMETER.PH, T As Integer = App.Variable.PARAMETER.T

    ''' <summary>
    ''' xUnit builds a new instance per test, so every test starts against a meter that has just
    ''' executed Defaults.
    ''' </summary>
    Public Sub New()
        Meter().Execute(Defaults)
    End Sub

    ''' <summary>
    ''' Windows are closed first, then the meter is reset again, so settings one test sends never
    ''' reach the next one.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        CloseAll()
        Meter().Execute(Defaults)
    End Sub

    <Fact>
    Public Sub MeasOverLanIdentifiesTheMeterAndOpensTheScreen()
        Dim main = MainWindow()
        Dim online = False, hidden = False
        ' The two names are the handler that opens the screen and the one that leaves it; work
        ' runs while the screen is up, and the returned list holds the message texts shown along
        ' the way.
        Dim texts = OnScreen(Of App.Form_MEAS)(main, "Btn_MEAS_Click", "Btn_MEAS_mode_Click",
            Sub(meas)
                ' Both are read inside work because they describe the state while MEAS is open,
                ' not after Mode has returned to the main window.
                online = App.Variable.connect_instrument
                hidden = Not main.Visible
            End Sub)
        ' Exactly one message is expected, and its last space-separated word is the connected
        ' address in brackets.
        Assert.Equal("[127.0.0.1]", Assert.Single(texts).Split(" "c).Last())
        Assert.True(online)
        Assert.True(hidden)
        ' Identifying this meter leaves model 0 and range mode 0, replacing the 1 that start-up
        ' sets.
        Assert.Equal(0, App.Variable.Model)
        Assert.Equal(0, App.Variable.range_mode)
        ' The range probe of SetModel puts the meter's range back.
        Assert.Equal("+3.00000E-03", Meter().Execute(":RANG?"))

        ' Replies with headers match no range: the probe says so and the screen opens.
        Meter().Execute("SYST:HEAD ON")
        ' With headers on, the range reply no longer matches, so this second opening yields two
        ' messages instead of one.
        texts = OnScreen(Of App.Form_MEAS)(main, "Btn_MEAS_Click", "Btn_MEAS_mode_Click", Sub(meas) Return)
        ' The range error comes first, and the connection message still follows, showing the
        ' screen opens anyway.
        Assert.Equal(App.My.Resources.ErrGetrange, texts(0))
        Assert.EndsWith("[127.0.0.1]", texts(1))
    End Sub

    ''' <summary>
    ''' checkIf 0 selects the RS-232C button and expects COM7, 1 selects USB and expects COM8.
    ''' </summary>
    <Theory>
    <InlineData(0, "COM7")>
    <InlineData(1, "COM8")>
    Public Sub SerialAndUsbPortsAreListedOpenedAndGoOfflineWhenTheOpenFails(checkIf As Integer, port As String)
        ' A random name under the temp path keeps parallel or repeated runs from sharing the
        ' links.
        Dim dir = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Dim cwd = Directory.GetCurrentDirectory()
        Directory.CreateDirectory(dir)
        Try
            ' COM7 and ttyUSB0 point at /dev/null, and COM8 points at ttyUSB0; the asserts expect
            ' COM7 only in the RS list and COM8 only in the USB list.
            symlink("/dev/null", Path.Combine(dir, "COM7"))
            symlink("/dev/null", Path.Combine(dir, "ttyUSB0"))
            symlink("ttyUSB0", Path.Combine(dir, "COM8"))
            Directory.SetCurrentDirectory(dir)
            Dim main = MainWindow()
            ' Two hundred refreshes must each leave exactly one entry per list, so a refresh that
            ' appends instead of replacing fails here.
            For refresh = 1 To 200
                Assert.Equal({"COM7"}, main.Cbx_RS_port.Items.Cast(Of String)())
                Assert.Equal({"COM8"}, main.Cbx_USB_port.Items.Cast(Of String)())
                Invoke(main, "Btn_update_Click", Nothing, EventArgs.Empty)
            Next
            If checkIf = 0 Then main.Rbtn_RS.Checked = True Else main.Rbtn_USB.Checked = True

            Dim texts = OnScreen(Of App.Form_MEAS)(main, "Btn_MEAS_Click", "Btn_MEAS_mode_Click", Sub(meas) Return)
            ' /dev/null cannot be opened as a serial port, so the single message ends in No
            ' Connect, and the port keeps the chosen name but stays closed.
            Assert.EndsWith("[No Connect]", Assert.Single(texts))
            Assert.Equal(port, App.SerialPort.comPort.PortName)
            Assert.False(App.SerialPort.comPort.IsOpen)
            Assert.Equal(checkIf, App.Variable.check_if)
        Finally
            ' The working directory is restored before cleanup so later tests do not run inside a
            ' deleted directory; File.Delete removes the links themselves, not /dev/null.
            Directory.SetCurrentDirectory(cwd)
            For Each f In Directory.GetFileSystemEntries(dir)
                File.Delete(f)
            Next
            Directory.Delete(dir)
        End Try
    End Sub

    <Fact>
    Public Sub WithoutAnInstrumentMeasAndAnalyzerOpenOfflineWithNoPortErrors()
        Dim main = MainWindow(offline:=True)
        Dim shown As String() = Nothing
        ' The three texts are captured while the screen is open to show what MEAS displays with no
        ' meter.
        Dim meas = OnScreen(Of App.Form_MEAS)(main, "Btn_MEAS_Click", "Btn_MEAS_mode_Click",
            Sub(f) shown = {f.Tbx_MEAS_FUNC.Text, f.Tbx_MEAS_FREQ.Text, f.Tbx_MEAS_RANGE.Text})
        Dim analyzer = OnScreen(Of App.Form_Analyzer)(main, "Btn_Analyzer_Click", "Btn_ANA_mode_Click", Sub(f) Return)
        ' Only the refused connection is reported, then the screen itself opens.
        Assert.Equal(2, meas.Count)
        Assert.EndsWith("[No Connect]", meas(1))
        ' Offline, the screen shows RXVT, 1000.00 Hz and 100 mohm.
        Assert.Equal({"(RXVT)", "1000.00Hz", "100mohm"}, shown)
        ' The analyzer screen behaves the same way: one refusal message, then its own.
        Assert.Equal(2, analyzer.Count)
        Assert.EndsWith("[No Connect]", analyzer(1))
        Assert.False(App.Variable.connect_instrument)
        ' A non-numeric port is rejected before any connection is tried, so the validation text is
        ' the first message.
        main.Tbx_LAN_port.Text = "abc"
        Assert.Equal("The port number is invalid.", OnScreen(Of App.Form_MEAS)(main, "Btn_MEAS_Click", "Btn_MEAS_mode_Click", Sub(f) Return)(0))
    End Sub

    <Fact>
    Public Sub TheScreenShowsTheMetersSettings()
        ' One command line sets function ZV, 250.5 Hz, the 10 mohm range, slow Z and fast V
        ' sampling and averaging of 8, all read back by the screen on opening.
        Meter().Execute(":FUNC ZV;:FREQ 250.5;:RANG 10.0E-3;:SAMP:RATE Z,SLOW;:SAMP:RATE V,FAST;CALC:AVER 8")
        OnMeas(Sub(meas)
                   ' Index 2 is the ZV entry; 250.5 is shown with two decimals as 250.50Hz.
                   Assert.Equal(2, meas.Cbx_Meas_FUNC_Set.SelectedIndex)
                   Assert.Equal({"(ZθVT)", "250.50Hz", "10mohm", "SLOW", "FAST", "8"},
                                {meas.Tbx_MEAS_FUNC.Text, meas.Tbx_MEAS_FREQ.Text, meas.Tbx_MEAS_RANGE.Text, meas.Tbx_MEAS_SPEED_Z.Text, meas.Tbx_MEAS_SPEED_V.Text, meas.Tbx_MEAS_AVG.Text})
                   Assert.Equal({"Z", "θ", "V", "T"}, {meas.Btn_MEAS_para1.Text, meas.Btn_MEAS_para2.Text, meas.Btn_MEAS_para3.Text, meas.Btn_MEAS_para4.Text})
               End Sub)
    End Sub

    <Fact>
    Public Sub TheFunctionComboSetsTheMeterAndTheScreenFollows()
        OnMeas(Sub(meas)
                   ' A trigger first fills para1, so the later empty para1 proves that changing
                   ' the function clears the readings.
                   Invoke(meas, "Btn_MEAS_trig_Click", Nothing, EventArgs.Empty)
                   Assert.NotEqual("", meas.Tbx_MEAS_para1.Text)
                   ' Index 3 sends FUNC Z, so V is switched off: para3 reads OFF and the label
                   ' drops V.
                   meas.Cbx_Meas_FUNC_Set.SelectedIndex = 3
                   Assert.Equal("Z", Meter().Execute(":FUNC?"))
                   Assert.Equal("(ZθT)", meas.Tbx_MEAS_FUNC.Text)
                   Assert.Equal({"Z", "θ", "OFF", "T"}, {meas.Btn_MEAS_para1.Text, meas.Btn_MEAS_para2.Text, meas.Btn_MEAS_para3.Text, meas.Btn_MEAS_para4.Text})
                   Assert.Equal("", meas.Tbx_MEAS_para1.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub TheSetDialogRefusesABadFrequencyThenSendsRangeFrequencyAndSpeeds()
        ' Meter frequency read right after the refused OK, to prove nothing was sent.
        Dim freqAfterRefusal = ""
        Dim shown As String() = Nothing
        Dim texts = OnMeas(
            Sub(meas)
                Invoke(meas, "Btn_MEAS_set_Click", Nothing, EventArgs.Empty)
                shown = {meas.Tbx_MEAS_FREQ.Text, meas.Tbx_MEAS_RANGE.Text, meas.Tbx_MEAS_SPEED_Z.Text, meas.Tbx_MEAS_SPEED_V.Text}
            End Sub,
            Sub(dialog)
                Dim setting = CType(dialog, App.Form_MEAS_Set)
                ' 20000 is refused: ErrFreq is shown and the meter keeps 1000 Hz.
                setting.Tbx_MEAS_FREQ.Text = "20000"
                setting.Btn_MEAS_set_OK.PerformClick()
                freqAfterRefusal = Meter().Execute(":FREQ?")
                ' Range index 2 sends 100 mohm (0.1), speed index 0 sends FAST and index 2 sends
                ' SLOW, as the meter replies asserted below confirm.
                setting.Cbx_MEAS_RANGE.SelectedIndex = 2
                setting.Tbx_MEAS_FREQ.Text = "100"
                setting.Cbx_MEAS_SPEED_Z.SelectedIndex = 0
                setting.Cbx_MEAS_SPEED_V.SelectedIndex = 2
                setting.Btn_MEAS_set_OK.PerformClick()
            End Sub)
        Assert.Contains(App.My.Resources.ErrFreq, texts)
        Assert.Equal("+1.00000E+03", freqAfterRefusal)
        Assert.Equal({"+1.00000E+02", "+1.00000E-01", "FAST", "SLOW"},
                     {Meter().Execute(":FREQ?"), Meter().Execute(":RANG?"), Meter().Execute(":SAMP:RATE? Z"), Meter().Execute(":SAMP:RATE? V")})
        ' After the dialog closes, the screen shows the same values it sent.
        Assert.Equal({"100.00Hz", "100mohm", "FAST", "SLOW"}, shown)
    End Sub

    <Fact>
    Public Sub TrigShowsOneReadingWithUnitsTakenAtTheSetFrequency()
        ' At 10 Hz the reactance is expected negative, unlike at the default 1 kHz.
        Meter().Execute(":FREQ 10")
        OnMeas(Sub(meas)
                   Invoke(meas, "Btn_MEAS_trig_Click", Nothing, EventArgs.Empty)
                   ' The meter replies with a dot decimal, so parsing uses the invariant culture
                   ' whatever the test machine's culture.
                   Dim fetched = Meter().Execute(":FETC?").Split(","c).Select(Function(s) Double.Parse(s, CultureInfo.InvariantCulture)).ToArray()
                   Dim resistance = Shown(meas.Tbx_MEAS_para1.Text, " mohm"), reactance = Shown(meas.Tbx_MEAS_para2.Text, " mohm")
                   ' Readings are shown in mohm with four decimals, so the tolerance 0.00006
                   ' covers the 0.00005 of rounding to the last digit.
                   Assert.InRange(resistance, fetched(0) * 1000 - 0.00006, fetched(0) * 1000 + 0.00006)
                   Assert.InRange(reactance, fetched(1) * 1000 - 0.00006, fetched(1) * 1000 + 0.00006)
                   Assert.True(reactance < 0)   ' capacitive near the arc peak at 10 Hz, inductive at 1 kHz
                   ' Voltage is compared to 5 decimal places and temperature to 1, matching how
                   ' many digits each is shown with.
                   Assert.Equal(fetched(2), Shown(meas.Tbx_MEAS_para3.Text, " V"), 5)
                   Assert.Equal(Double.Parse(Meter().Execute(":FETC:TEMP?"), CultureInfo.InvariantCulture), Shown(meas.Tbx_MEAS_para4.Text, " deg C"), 1)
               End Sub)
    End Sub

    <Fact>
    Public Sub TestMeasurementRepeatsReadingsUntilStopped()
        OnMeas(Sub(meas)
                   Dim menu = meas.StartTestMeasurementToolStripMenuItem
                   Invoke(meas, "StartTestMeasurementToolStripMenuItem_Click", Nothing, EventArgs.Empty)
                   Assert.Equal(App.My.Resources.StopMeas, menu.Text)
                   Assert.False(meas.Btn_MEAS_trig.Enabled)
                   Dim voltages As New HashSet(Of String)
                   ' Collecting distinct voltage texts over 1.5 s; at least three different ones
                   ' show readings keep arriving rather than one stale value.
                   Pump(1500, Sub() If meas.Tbx_MEAS_para3.Text <> "" Then voltages.Add(meas.Tbx_MEAS_para3.Text))
                   Assert.True(voltages.Count >= 3, String.Join("|", voltages))
                   ' The same menu item stops the measurement; the 500 ms pump lets the running
                   ' loop end before the menu and button are checked.
                   Invoke(meas, "StartTestMeasurementToolStripMenuItem_Click", Nothing, EventArgs.Empty)
                   Pump(500, Sub() Return)
                   Assert.Equal(App.My.Resources.StartMeas, menu.Text)
                   Assert.True(meas.Btn_MEAS_trig.Enabled)
                   ' A further 300 ms with an unchanged voltage shows no reading arrives after
                   ' stopping.
                   Dim last = meas.Tbx_MEAS_para3.Text
                   Pump(300, Sub() Return)
                   Assert.Equal(last, meas.Tbx_MEAS_para3.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub SendArbitraryCommandShowsRepliesSendsSetsAndAbortsOnClose()
        Dim replies = "", trigAfter = ""
        OnMeas(Sub(meas)
                   Invoke(meas, "SendArbitraryCommandToolStripMenuItem_Click", Nothing, EventArgs.Empty)
                   ' Read after the dialog closes: although IMM was sent from it, the trigger
                   ' source is EXTERNAL again.
                   trigAfter = Meter().Execute(":TRIG:SOUR?")
               End Sub,
               Sub(dialog)
                   Dim comm = CType(dialog, App.Form_Comm)
                   ' Only the two queries produce reply lines, so replies holds 1000 Hz and then
                   ' Z, which also proves FUNC Z was sent.
                   For Each sent In {":FREQ?", ":FUNC Z", ":TRIG:SOUR IMM", ":FUNC?"}
                       comm.Cbx_COMM.Text = sent
                       comm.Btn_Send.PerformClick()
                   Next
                   replies = comm.Tbx_Data.Text
                   comm.Btn_EXIT.PerformClick()
               End Sub)
        Assert.Equal("+1.00000E+03" & vbCrLf & "Z" & vbCrLf, replies)
        Assert.Equal("EXTERNAL", trigAfter)
    End Sub

    <Theory>
    <InlineData("Btn_MEAS_mode_Click")>
    <InlineData("ExitLCRToolStripMenuItem_Click")>
    Public Sub ModeAndExitReturnToTheMainWindowRestoringTheTrigger(leave As String)
        Dim main = MainWindow()
        Dim during = ""
        ' While MEAS is open the trigger is EXTERNAL; either way of leaving puts IMMEDIATE back
        ' and shows the main window.
        OnScreen(Of App.Form_MEAS)(main, "Btn_MEAS_Click", leave, Sub(meas) during = Meter().Execute(":TRIG:SOUR?"))
        Assert.Equal("EXTERNAL", during)
        Assert.Equal("IMMEDIATE", Meter().Execute(":TRIG:SOUR?"))
        Assert.True(main.Visible)
    End Sub

    <Fact>
    Public Sub ALostConnectionEndsTheSessionWhenLeavingMeas()
        Dim main = MainWindow()
        Dim texts = OnScreen(Of App.Form_MEAS)(main, "Btn_MEAS_Click", "Btn_MEAS_mode_Click",
            Sub(meas)
                ' The TCP client is closed under the screen, so the next trigger finds the link
                ' gone.
                App.LAN.objTcpClient.Close()
                Invoke(meas, "Btn_MEAS_trig_Click", Nothing, EventArgs.Empty)
                ' After the failure the trigger is disabled but Mode stays enabled as the only way
                ' out, and leaving reports ErrPortCloseExit and disposes the main window.
                Assert.False(meas.Btn_MEAS_trig.Enabled)
                Assert.True(meas.Btn_MEAS_mode.Enabled)
            End Sub)
        Assert.Contains(App.My.Resources.ErrPortCloseExit, texts)
        Assert.True(main.IsDisposed)
    End Sub

    ' Readings as the MEAS screen writes them: fixed decimals per range, a prefix, and a sign
    ' column ("+" shown as a space, a value that rounds to zero unsigned).
    <Theory>
    <InlineData("+1.23456E-03", R, 0, "  1.2346 m")>
    <InlineData("+1.99996E-03", R, 0, "  2.0000 m")>
    <InlineData("-1.23456E-03", X, 0, "- 1.2346 m")>
    <InlineData("-1.00000E-08", X, 0, "  0.0000 m")>
    <InlineData("+5.67891E-02", Z, 2, "  56.789 m")>
    <InlineData("+1.23456E+00", R, 5, " 1234.56 m")>
    <InlineData("+1.23456E+01", R, 6, " 12.3456 ")>
    <InlineData("+1.29999E+01", PH, 0, "  13.000 ")>
    <InlineData("-1.23456E+00", PH, 0, "-  1.235 ")>
    <InlineData("+3.70001E+00", V, 0, " 3.70001 ")>
    <InlineData("+2.48700E+01", T, 0, " 24.9 ")>
    Public Sub ReadingsAreFormattedPerRangeWithCarryAndSign(raw As String, para As Integer, range As Integer, expected As String)
        ' ConvertExp reads the shared range, so it is set for the case and restored even when the
        ' assert fails.
        Dim saved = App.Variable.range
        App.Variable.range = range
        Try
            ' At range 0, 1.99996E-03 becomes 1.99996 m, which rounds to 2.0000 with four
            ' decimals; at range 6 the same digits are shown without the m prefix.
            Assert.Equal(expected, App.Variable.ConvertExp(raw, para))
        Finally
            App.Variable.range = saved
        End Try
    End Sub

    ' 1E8..2E9 are status codes; temperature knows only 1E8..4E8.
    <Theory>
    <InlineData(False, "+1.00000E+08", R, "OverRange")>
    <InlineData(False, "+1.00000E+08", V, " 100000000.00000 ")>
    <InlineData(False, "+7.00000E+08", V, "OVER VOLTAGE")>
    <InlineData(False, "+1.00000E+09", Z, "VREF ERROR B")>
    <InlineData(False, "+2.00000E+09", R, "")>
    <InlineData(False, "+1.50000E+08", V, " 150000000.00000 ")>
    <InlineData(False, "ERROR", R, "")>
    <InlineData(True, "+3.00000E+08", T, "--.-")>
    <InlineData(True, "+5.00000E+08", T, " 500000000.0 ")>
    Public Sub StatusCodesShowTheirLabels(isT As Boolean, raw As String, para As Integer, expected As String)
        ' Status comes from GetValue2Status and picks the label: 1E8 on R gives OverRange, 1E8 on
        ' V and the non-code 1.5E8 show the number, and ERROR gives an empty text.
        Assert.Equal(expected, App.Variable.ConvertMeasureValue(App.Variable.GetValue2Status(isT, raw), raw, para))
    End Sub

    ' Each range mode offers its own slice of the seven ranges; a range outside it is clamped.
    <Theory>
    <InlineData(0, 1, 1)>
    <InlineData(0, 5, 2)>
    <InlineData(1, -1, 0)>
    <InlineData(2, 6, 1)>
    <InlineData(3, 0, 0)>
    <InlineData(3, 6, 2)>
    <InlineData(4, 2, 0)>
    <InlineData(5, 6, 2)>
    Public Sub RangesMapToComboIndexesPerRangeModeClamped(mode As Integer, range As Integer, index As Integer)
        ' The conversion reads the shared range_mode, so it is set per case and restored
        ' afterwards.
        Dim saved = App.Variable.range_mode
        App.Variable.range_mode = mode
        Try
            ' Mode 0 offers a slice where range 5 lies past its end, so it clamps to the last
            ' index 2; mode 1 clamps range -1 to index 0.
            Assert.Equal(index, App.Variable_lib.ConvertRangeToCmbIndex(range))
            ' Turning the index back into a range and converting again must give the same index,
            ' so both directions agree within each slice.
            Assert.Equal(index, App.Variable_lib.ConvertRangeToCmbIndex(App.Variable_lib.ConvertCmbIndexToRange(index)))
        Finally
            App.Variable.range_mode = saved
        End Try
    End Sub

    ''' <summary>
    ''' Opens MEAS over LAN on the stand-in and runs work on it, then leaves by Mode. Dialogs of the
    ''' program opened meanwhile go to dialog (else closed), message boxes are closed.
    ''' </summary>
    Private Function OnMeas(work As Action(Of App.Form_MEAS), Optional dialog As Action(Of Form) = Nothing) As List(Of String)
        ' Each call builds a new main window and leaves MEAS by Mode.
        Return OnScreen(MainWindow(), "Btn_MEAS_Click", "Btn_MEAS_mode_Click", work,
                        Function(f)
                            ' Returning True means the form was handed to dialog; False for forms
                            ' outside the application's assembly or when no dialog is given.
                            If dialog Is Nothing OrElse f.GetType().Assembly IsNot GetType(App.Form_Main).Assembly Then Return False
                            dialog(f)
                            Return True
                        End Function)
    End Function

    ''' <summary>
    ''' Application.DoEvents runs the window's pending messages and timers on the test thread,
    ''' sample is called on each pass, and the 5 ms sleep keeps the loop from spinning.
    ''' </summary>
    Private Shared Sub Pump(milliseconds As Integer, sample As Action)
        Dim sw = Stopwatch.StartNew()
        Do While sw.ElapsedMilliseconds < milliseconds
            Application.DoEvents()
            sample()
            Threading.Thread.Sleep(5)
        Loop
    End Sub

    ''' <summary>
    ''' Checks the unit, cuts it off and drops spaces, so a sign column like "- 1.2346" parses as
    ''' -1.2346.
    ''' </summary>
    Private Shared Function Shown(text As String, unit As String) As Double
        Assert.EndsWith(unit, text)
        Return Double.Parse(text.Substring(0, text.Length - unit.Length).Replace(" ", ""), CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Calls libc's POSIX symlink, which returns 0 on success and -1 on failure.
    ''' </summary>
    <DllImport("libc", SetLastError:=True)>
    Private Shared Function symlink(target As String, link As String) As Integer
    End Function

End Class
