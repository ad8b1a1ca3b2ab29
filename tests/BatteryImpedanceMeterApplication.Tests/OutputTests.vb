Imports App = BatteryImpedanceMeterApplication

''' <summary>
''' The sweep, interval and Enter measurements of the MEAS menu against the instrument stand-in,
''' written to CSV, ZView and the Excel stand-in, and the rules they rest on.
''' </summary>
Public Class OutputTests
    Implements IDisposable

    ''' <summary>A reading as the meter sends it; {0} is the decimal mark.</summary>
    Private Const Reading As String = "[+-]\d{0}\d{{5}}E[+-]\d\d"
    ''' <summary>
    ''' A fresh temporary CSV path for each test instance: OnMeasMenu hands it to every save dialog,
    ''' the CSV and ZView tests read it back, and Dispose deletes it. File.Delete does not throw
    ''' when the file was never written.
    ''' </summary>
    Private ReadOnly file As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName() & ".csv")
    ''' <summary>
    ''' The decimal mark, list separator and model are captured before the tests change them, so
    ''' that Dispose can put the tester's values back.
    ''' </summary>
    Private ReadOnly decimalMark As App.DecimalOption = Settings.DecimalOption
    Private ReadOnly separator As App.ListSeparatorOption = Settings.ListSeparatorOption
    Private ReadOnly model As Integer = App.Variable.Model
    ''' <summary>
    ''' Created with each test instance, so its Seconds list holds only the waits of this test.
    ''' </summary>
    Private ReadOnly waits As New MinuteWaits()

    Public Sub New()
        ' Defaults is sent again in Dispose, so a function that a test sets (":FUNC Z", ":FUNC V")
        ' does not reach the next test.
        Meter().Execute(Defaults)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The polling timer is stopped first, so it cannot shorten a wait while the screens are
        ' being closed.
        waits.Dispose()
        CloseAll()
        ' The stored screen instances are cleared, so the next test that reaches
        ' Forms.Form_MEAS_Sweep and the others does not get this test's field values.
        Forms.Form_MEAS_Sweep = Nothing
        Forms.Form_MEAS_SweepPoint = Nothing
        Forms.Form_MEAS_Interval = Nothing
        Forms.Form_MEAS_ReturnKey = Nothing
        Settings.DecimalOption = decimalMark
        Settings.ListSeparatorOption = separator
        App.Variable.Model = model
        Meter().Execute(Defaults)
        IO.File.Delete(file)
    End Sub

    ''' <summary>
    ''' Two runs of three points, with one wait between the runs, written with a comma decimal mark
    ''' and a semicolon separator.
    ''' </summary>
    <Fact>
    Public Sub SweepWritesEachPointOfEachRunToCsvWithTheChosenMarks()
        Settings.DecimalOption = App.DecimalOption.Comma
        Settings.ListSeparatorOption = App.ListSeparatorOption.SemiColon
        Dim elapsed As TimeSpan
        Dim texts = OnMeasMenu(Of App.Form_MEAS_Sweep)("SweepMeasurementToolStripMenuItem_Click",
            Sub(sweep)
                ' Opens the point-list dialog; OnMeasMenu passes it to the second lambda below.
                Invoke(sweep, "Btn_MEAS_sweeppoint_Click", Nothing, EventArgs.Empty)
                sweep.Cbx_MEAS_set.Checked = True
                sweep.Nbx_MEAS_meascount.Value = 2
                ' Counted as one minute: MinuteWaits records 60 and shortens it to one tick, so
                ' the run takes about one second.
                sweep.Nbx_MEAS_time.Value = 1
                Dim sw = Stopwatch.StartNew()
                Invoke(sweep, "Btn_MEAS_measstart_Click", Nothing, EventArgs.Empty)
                elapsed = sw.Elapsed
            End Sub,
            Sub(points As App.Form_MEAS_SweepPoint)
                points.Tbx_MEAS_sweep_start.Text = "10"
                points.Tbx_MEAS_sweep_stop.Text = "1000"
                points.Nbx_MEAS_sweep_num.Value = 3
                ' Scale 0 spaces the points evenly in log10: 10 to 1000 in 3 points gives
                ' exponents 1, 2, 3, that is 10, 100 and 1000.
                points.Cbx_MEAS_sweep_scale.SelectedIndex = 0
                points.Btn_MEAS_sweep_OK.PerformClick()
            End Sub)
        Assert.Equal({App.My.Resources.EndMeas}, texts)
        Dim lines = IO.File.ReadAllLines(file)
        Assert.Contains("FREQ;10,00;Hz", lines)
        ' The header block comes before the data, so the rows are taken from the DATE;TIME line
        ' on.
        Dim rows = lines.SkipWhile(Function(l) Not l.StartsWith("DATE;TIME")).ToList()
        Assert.Equal("DATE;TIME;FREQUENCY(Hz);R(ohm);X(ohm);V(V);T(deg C)", rows(0))
        ' Field 2 of each row is the frequency: three points for each of the two runs, in order.
        Assert.Equal({"10,00", "100,00", "1000,00", "10,00", "100,00", "1000,00"}, rows.Skip(1).Select(Function(r) r.Split(";"c)(2)))
        ' Date;time;frequency, then four readings with the comma mark; String.Format turns Reading
        ' into "[+-]\d,\d{5}E[+-]\d\d", which matches "+1,23456E-03".
        Dim row = "^\d{4}-\d\d-\d\d;\d\d:\d\d:\d\d;[\d,]+(;" & String.Format(Reading, ",") & "){4}$"
        Assert.All(rows.Skip(1), Sub(r) Assert.Matches(row, r))
        Assert.True(elapsed.TotalSeconds >= 1, "the wait between the runs")
        Assert.Equal({60}, waits.Seconds)   ' one minute
    End Sub

    <Fact>
    Public Sub SweepToZViewSwitchesToRvAndWritesItsOwnHeaderAndColumns()
        Meter().Execute(":FUNC Z")
        Dim list = "", func = "", lines As String() = Nothing
        Settings.DecimalOption = App.DecimalOption.Comma
        Settings.ListSeparatorOption = App.ListSeparatorOption.SemiColon
        Dim texts = OnMeasMenu(Of App.Form_MEAS_Sweep)("SweepMeasurementToolStripMenuItem_Click",
            Sub(sweep)
                sweep.Rbtn_MEAS_zview.Checked = True
                ' 10.4 Hz snaps to 10 Hz; the blank line, 20 kHz (out of range) and the second 100 drop out.
                sweep.Tbx_MEAS_sweeppoint_list.Text = "10.4" & vbCrLf & vbCrLf & "100" & vbCrLf & "20000" & vbCrLf & "100" & vbCrLf & "1000"
                sweep.Nbx_MEAS_time_point.Value = 1
                Invoke(sweep, "Btn_MEAS_measstart_Click", Nothing, EventArgs.Empty)
                list = sweep.Tbx_MEAS_sweeppoint_list.Text
                func = Meter().Execute(":FUNC?")
                lines = IO.File.ReadAllLines(file)
                ' The meter is switched to V (one field a reading) after the first point: the run ends there.
                IO.File.Delete(file)
                sweep.Pgb_MEAS_meas.Value = 0
                ' Once the progress bar first moves, the first point is done, and the meter is put
                ' in V for the rest of the second run.
                Once(Function() sweep.Pgb_MEAS_meas.Value > 0, Sub() Meter().Execute(":FUNC V"))
                Invoke(sweep, "Btn_MEAS_measstart_Click", Nothing, EventArgs.Empty)
                ' Eleven header lines plus the single point taken before the run stopped.
                Assert.Equal(12, IO.File.ReadAllLines(file).Length)
            End Sub)
        Assert.Equal("10.00" & vbCrLf & "100.00" & vbCrLf & "1000.00", list)
        Assert.Equal({App.My.Resources.EndMeas, App.My.Resources.AbortMeas}, texts)
        Assert.Equal({60, 60, 60}, waits.Seconds)
        Assert.Equal("RV", func)
        Assert.Equal("""ZView Calculated Data File:""", lines(0))
        Assert.StartsWith("""MODEL BT4560 SerialNO ", lines(1))
        Assert.StartsWith("DATE ", lines(2))
        Assert.Equal(Enumerable.Repeat("", 7), lines.Skip(3).Take(7))
        Assert.Equal("Frequency (Hz), None (0), None (0), Time (s), Z' (Ohm), Z'' (Ohm), None (0), None (0), None (0)", lines(10))
        Dim number = String.Format(Reading, "\.")
        Assert.Equal(3, lines.Length - 11)
        For i = 0 To 2
            ' Each row holds the frequency, two zeros, the point's number (1, 2, 3) in the Time
            ' column, Z' and Z'', then three zeros.
            Assert.Matches("^" & {"10", "100", "1000"}(i) & "\.00,0,0," & (i + 1) & "," & number & "," & number & ",0,0,0$", lines(11 + i))
        Next
    End Sub

    <Fact>
    Public Sub SweepToANewSheetCapsTheRepeatsAndFillsTheCells()
        Dim cap As Decimal, rows As List(Of String) = Nothing
        Dim texts = OnMeasMenu(Of App.Form_MEAS_Sweep)("SweepMeasurementToolStripMenuItem_Click",
            Sub(sweep)
                sweep.Rbtn_MEAS_excelnew.Checked = True
                ' The largest repeat count matches the 1048576 rows of a worksheet.
                cap = sweep.Nbx_MEAS_meascount.Maximum
                ' A bare LF also splits the list, as well as CRLF.
                sweep.Tbx_MEAS_sweeppoint_list.Text = "50" & vbLf & "500"
                Invoke(sweep, "Btn_MEAS_measstart_Click", Nothing, EventArgs.Empty)
                rows = SheetRows()
                ' Closed by its title bar while it waits after the first of three runs: the runs end.
                sweep.Nbx_MEAS_meascount.Value = 3
                sweep.Nbx_MEAS_time.Value = 1
                ' When lblDelaying becomes visible, the first run is written and the wait has
                ' begun; closing the screen then ends the remaining runs.
                Once(Function() sweep.lblDelaying.Visible, AddressOf sweep.Close)
                Invoke(sweep, "Btn_MEAS_measstart_Click", Nothing, EventArgs.Empty)
                ' The header plus the two points of the single run that finished.
                Assert.Equal(3, SheetRows().Count)
            End Sub)
        Assert.Equal({App.My.Resources.EndMeas, App.My.Resources.AbortMeas}, texts)
        Assert.Equal(1048576D, cap)
        Assert.Equal("DATE,TIME,FREQUENCY(Hz),R(ohm),X(ohm),V(V),T(deg C)", rows(0))
        Assert.Equal({"50.00", "500.00"}, rows.Skip(1).Select(Function(r) r.Split(","c)(2)))
        Assert.All(rows.Skip(1), Sub(r) Assert.Matches("(," & String.Format(Reading, "\.") & "){4}$", r))
    End Sub

    <Fact>
    Public Sub SweepStartRefusesAListWithNoFrequencyAndTheVoltageFunction()
        Dim opened = False
        Dim texts = OnMeasMenu(Of App.Form_MEAS_Sweep)("SweepMeasurementToolStripMenuItem_Click",
            Sub(sweep)
                ' Neither line gives a usable frequency, so start is refused with PointErr before
                ' any file is asked for.
                sweep.Tbx_MEAS_sweeppoint_list.Text = "abc" & vbCrLf & "20000"
                Invoke(sweep, "Btn_MEAS_measstart_Click", Nothing, EventArgs.Empty)
                Meter().Execute(":FUNC V")
                sweep.Tbx_MEAS_sweeppoint_list.Text = "100"
                Invoke(sweep, "Btn_MEAS_measstart_Click", Nothing, EventArgs.Empty)
                ' Checked after both refusals: neither may have opened the output file.
                opened = IO.File.Exists(file)
                Assert.True(sweep.Btn_MEAS_measstart.Enabled)
            End Sub)
        Assert.Equal({App.My.Resources.PointErr, App.My.Resources.ErrInvalidFunction}, texts)
        Assert.False(opened)
    End Sub

    <Theory>
    <InlineData("", "1000", 3, 0, "ErrStartvalue")>
    <InlineData("20000", "10", 3, 0, "ErrFreq")>
    <InlineData("10", "1000", 4, 1, "10 340 670 1000")>
    <InlineData("10", "1000", 1, 1, "10")>
    Public Sub SweepPointListIsLinearOrTheStartOnlyAndRefusesABadStart(start As String, [stop] As String, count As Integer, scale As Integer, expected As String)
        ' The model is fixed here, so the frequency check for the 20000 case does not depend on
        ' the tester's setting.
        App.Variable.Model = 0
        ' A preset list shows that a refused start leaves the list as it was.
        Forms.Form_MEAS_Sweep.Tbx_MEAS_sweeppoint_list.Text = "5"
        Dim points = Forms.Form_MEAS_SweepPoint
        points.Tbx_MEAS_sweep_start.Text = start
        points.Tbx_MEAS_sweep_stop.Text = [stop]
        points.Nbx_MEAS_sweep_num.Value = count
        points.Cbx_MEAS_sweep_scale.SelectedIndex = scale
        Using w As New ModalWatcher()
            ' The handler is called directly on the dialog, which is not shown here, so the
            ' ModalWatcher catches only the message box.
            Invoke(points, "Btn_MEAS_sweep_OK_Click", Nothing, EventArgs.Empty)
            Dim list = Forms.Form_MEAS_Sweep.Tbx_MEAS_sweeppoint_list.Text
            If expected.StartsWith("Err") Then
                Assert.Equal({App.My.Resources.ResourceManager.GetString(expected)}, w.Texts)
                Assert.Equal("5", list)
            Else
                Assert.Empty(w.Texts)
                Dim value = Function(p As String) Double.Parse(p, Globalization.CultureInfo.InvariantCulture)
                ' Linear with 4 points: step (1000 − 10) / 3 = 330 gives 10, 340, 670, 1000.
                ' Values are compared as invariant-culture numbers, so "10.00" equals "10".
                Assert.Equal(expected.Split(" "c).Select(value), list.Split({vbCrLf}, StringSplitOptions.None).Select(value))
            End If
        End Using
    End Sub

    <Fact>
    Public Sub TheSheetsLastRowIsWrittenAndThenReportedFull()
        Assert.True(App.OutputData.OpenStream(App.OUTPUT_MODE.EXCEL_new))
        Try
            ' The private row counter is moved to the last row but one, so the next two writes
            ' land on rows 1048575 and 1048576.
            GetType(App.OutputData).GetField("row", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).SetValue(Nothing, 1048575)
            Assert.True(App.OutputData.OutputStreamLine("a,1"))
            Assert.False(App.OutputData.OutputStreamLine("b,2"))
        Finally
            App.OutputData.CloseStream()
        End Try
        Dim sheet = Global.Excel.Application.Last.ActiveSheet
        Assert.Equal({"a", "1", "b", "2"}, {CStr(sheet.Cells(1048575, 1).Value), CStr(sheet.Cells(1048575, 2).Value), CStr(sheet.Cells(1048576, 1).Value), CStr(sheet.Cells(1048576, 2).Value)})
    End Sub

    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub IntervalTakesTheCountOfReadingsAtTheInterval(excel As Boolean)
        Dim elapsed As TimeSpan, rows As List(Of String) = Nothing
        Dim texts = OnMeasMenu(Of App.Form_MEAS_Interval)("IntervalMeasurementToolStripMenuItem_Click",
            Sub(interval)
                interval.Rbtn_MEAS_excelnew.Checked = excel
                interval.Nbx_MEAS_meascount.Value = 3
                interval.Nbx_MEAS_time.Value = 1
                Dim sw = Stopwatch.StartNew()
                Invoke(interval, "Btn_MEAS_measstart_Click", Nothing, EventArgs.Empty)
                elapsed = sw.Elapsed
                Assert.Equal("3", interval.Lbl_MEAS_meascounts.Text)
                rows = If(excel, SheetRows(), IO.File.ReadAllLines(file).ToList())
                ' The CSV case stops here; only the sheet case also checks a close during a wait.
                If Not excel Then Return
                ' Closed by its title bar while it waits after the first reading: the readings end.
                Once(Function() interval.Lbl_MEAS_meascounts.Text = "1", AddressOf interval.Close)
                Invoke(interval, "Btn_MEAS_measstart_Click", Nothing, EventArgs.Empty)
                Assert.Equal(2, SheetRows().Count)
            End Sub)
        Assert.Equal(If(excel, {App.My.Resources.EndMeas, App.My.Resources.AbortMeas}, {App.My.Resources.EndMeas}), texts)
        Assert.Equal("DATE,TIME,R(ohm),X(ohm),V(V),T(deg C)", rows(0))
        Assert.Equal(3, rows.Count - 1)
        Assert.All(rows.Skip(1), Sub(r) Assert.Matches("^\d{4}-\d\d-\d\d,\d\d:\d\d:\d\d(," & String.Format(Reading, "\.") & "){4}$", r))
        Assert.True(elapsed.TotalSeconds >= 2, "two intervals")
        ' Only the first two waits are checked, because the sheet case's second start adds more.
        Assert.Equal({60, 60}, waits.Seconds.Take(2))
    End Sub

    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub EachEnterWritesOneRowUntilStop(excel As Boolean)
        Dim rows As List(Of String) = Nothing
        Dim texts = OnMeasMenu(Of App.Form_MEAS_ReturnKey)("AcquirePressingEnterToolStripMenuItem_Click",
            Sub(enter)
                enter.Rbtn_MEAS_excel.Checked = excel
                Invoke(enter, "Btn_MEAS_measstart_Click", Nothing, EventArgs.Empty)
                ' Each click takes one reading and writes one row, so three clicks give three data
                ' rows.
                For i = 1 To 3
                    enter.Btn_MEAS_meas.PerformClick()
                Next
                Invoke(enter, "Btn_MEAS_measstop_Click", Nothing, EventArgs.Empty)
                Assert.True(enter.Btn_MEAS_measstart.Enabled)
                rows = If(excel, SheetRows(), IO.File.ReadAllLines(file).ToList())
            End Sub)
        Assert.Equal({App.My.Resources.EndMeas}, texts)
        Assert.Equal("DATE,TIME,R(ohm),X(ohm),V(V),T(deg C)", rows(0))
        Assert.Equal(3, rows.Count - 1)
        Assert.All(rows.Skip(1), Sub(r) Assert.Matches("^\d{4}-\d\d-\d\d,\d\d:\d\d:\d\d(," & String.Format(Reading, "\.") & "){4}$", r))
    End Sub

    ''' <summary>
    ''' While it lives, keeps the length of each wait in minutes (one count per one-second tick)
    ''' and shortens it to one tick a minute, so that a test waits seconds where the program waits
    ''' minutes.
    ''' </summary>
    Private Class MinuteWaits
        Implements IDisposable
        ''' <summary>
        ''' A WinForms Timer polling every 10 ms; it ticks only while a message loop runs, which the
        ''' modal dialogs and message boxes of the tests provide.
        ''' </summary>
        Private WithEvents timer As New Timer With {.Interval = 10}
        Private seen As Timer
        Public ReadOnly Seconds As New List(Of Integer)

        Public Sub New()
            ' The wait timer present at construction is marked as seen, so a wait left over from
            ' an earlier test is neither recorded nor shortened.
            seen = App.Variable_lib.waittmr   ' not a wait of an earlier test
            timer.Start()
        End Sub

        Private Sub Tick(sender As Object, e As EventArgs) Handles timer.Tick
            Dim wait = App.Variable_lib.waittmr
            ' Skips a wait it has already handled, any timer whose interval is not one second, and
            ' a count that is zero or negative.
            If wait Is seen OrElse wait.Interval <> 1000 OrElse App.Variable_lib.waitcount <= 0 Then Return
            ' This relies on a new timer object for each wait; a reused timer would be shortened
            ' only once.
            seen = wait
            Seconds.Add(App.Variable_lib.waitcount)
            ' Rounded up, so 60 becomes 1 tick and 90 becomes 2, and no nonzero wait drops to
            ' zero.
            App.Variable_lib.waitcount = CInt(Math.Ceiling(App.Variable_lib.waitcount / 60))
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            timer.Dispose()
        End Sub
    End Class

    ''' <summary>The rows of the Excel stand-in's active sheet down to the first empty one, cells joined by commas.</summary>
    Private Shared Function SheetRows() As List(Of String)
        Dim sheet = Global.Excel.Application.Last.ActiveSheet
        Dim rows As New List(Of String)
        ' Rows are read until column 1 is empty, and each row until its first empty cell, so an
        ' empty cell inside a row cuts off the cells after it.
        Do While sheet.Cells(rows.Count + 1, 1).Value IsNot Nothing
            Dim cells As New List(Of String)
            Do While sheet.Cells(rows.Count + 1, cells.Count + 1).Value IsNot Nothing
                cells.Add(CStr(sheet.Cells(rows.Count + 1, cells.Count + 1).Value))
            Loop
            rows.Add(String.Join(",", cells))
        Loop
        Return rows
    End Function

    ''' <summary>
    ''' Clicks MEAS on the main window (LAN, the stand-in), chooses menu there, runs work on the
    ''' screen TScreen once it has loaded and closes it, then leaves MEAS by Mode. A point-list
    ''' dialog goes to points; a save dialog is given this test's file and accepted; message
    ''' boxes are closed. Returns their texts and rethrows a failure of work or points.
    ''' </summary>
    Private Function OnMeasMenu(Of TScreen As Form)(menu As String, work As Action(Of TScreen), Optional points As Action(Of App.Form_MEAS_SweepPoint) = Nothing) As List(Of String)
        Dim messages As New List(Of String)
        ' The main window is opened here and MEAS is entered; the menu handler is invoked on the
        ' MEAS screen, and each window that appears after that goes to the lambda below.
        OnScreen(Of App.Form_MEAS)(MainWindow(), "Btn_MEAS_Click", "Btn_MEAS_mode_Click", Sub(meas) Invoke(meas, menu, Nothing, EventArgs.Empty),
            Function(f)
                ' The checks run in order: the tested screen first, then the point-list dialog
                ' only when points is given, then a save dialog. Without points, a point-list
                ' dialog is handled like any other window.
                If TypeOf f Is TScreen Then
                    work(CType(f, TScreen))
                ElseIf TypeOf f Is App.Form_MEAS_SweepPoint AndAlso points IsNot Nothing Then
                    points(CType(f, App.Form_MEAS_SweepPoint))
                ElseIf SaveAs(f, file) Then
                    ' True leaves the save dialog to be accepted with this test's file, rather
                    ' than closed.
                    Return True
                Else
                    ' Any other window's text is kept, so the asserts also catch a message that
                    ' was not expected.
                    messages.Add(TextOf(f))
                End If
                Return False   ' closed if still open
            End Function)
        Return messages
    End Function

End Class
