Imports System.Globalization
Imports System.Threading
Imports App = BatteryImpedanceMeterApplication

''' <summary>
''' The main window's menus and its Exit and Cancel: connection settings kept for the next start,
''' accuracy calculator, language, CSV output marks, version and manual.
''' </summary>
Public Class MenuTests
    Implements IDisposable

    Private ReadOnly culture As CultureInfo = Thread.CurrentThread.CurrentCulture
    Private ReadOnly uiCulture As CultureInfo = Thread.CurrentThread.CurrentUICulture
    Private ReadOnly language As String = Settings.Language
    Private ReadOnly aplilang As String = App.Variable.aplilang
    Private ReadOnly defaultlang As String
    Private ReadOnly decimalMark As Integer = Settings.DecimalOption
    Private ReadOnly separator As Integer = Settings.ListSeparatorOption
    Private ReadOnly folder As String = Environment.CurrentDirectory

    Public Sub New()
        ' Not the first start: its My.Settings.Upgrade() reloads the file and drops the settings
        ' MainWindow() points at 127.0.0.1.
        Settings.UpgradeRequired = False
        ' What the start-up (MyApplication_Startup) reads from the system for AUTO; kept after these
        ' tests, as a saved AUTO needs it.
        If App.Variable.defaultlang Is Nothing Then App.Variable.defaultlang = culture.ToString()
        defaultlang = App.Variable.defaultlang
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseAll()
        Environment.CurrentDirectory = folder
        Thread.CurrentThread.CurrentCulture = culture
        Thread.CurrentThread.CurrentUICulture = uiCulture
        App.Variable.aplilang = aplilang
        App.Variable.defaultlang = defaultlang
        Settings.DecimalOption = decimalMark
        Settings.ListSeparatorOption = separator
        If Settings.Language <> language Then
            ' The language dialog saves the file; put the tester's choice back on disk too.
            Settings.Language = language
            Settings.Save()
        End If
    End Sub

    ''' <summary>The next start: the main window built afresh from My.Settings.</summary>
    Private Shared Function StartAgain() As App.Form_Main
        CloseAll()
        Dim main = Forms.Form_Main
        main.Show()
        Application.DoEvents()
        Return main
    End Function

    ''' <summary>
    ''' An answer for ModalWatcher that works a dialog of type T and closes other windows; if a step
    ''' fails (a control missing), the watcher closes the dialog so that the path ends and the
    ''' asserts tell.
    ''' </summary>
    Private Shared Function Answering(Of T As Form)(act As Action(Of T)) As Action(Of Form)
        Return Sub(f) If TypeOf f Is T Then act(DirectCast(f, T)) Else f.Close()
    End Function

    ' ---- Exit and Cancel keep the connection settings ----

    <Fact>
    Public Sub ExitStoresTheLanConnectionAndTheNextStartRestoresIt()
        Dim main = MainWindow()
        main.Tbx_LAN_address.Text = "localhost"
        main.Tbx_LAN_port.Text = "5025"
        main.ExitToolStripMenuItem.PerformClick()
        Assert.True(main.IsDisposed)
        Assert.Equal(2, Settings.SerialPort)
        Assert.Equal("localhost", Settings.IPaddress)
        Assert.Equal(5025, Settings.LANPort)

        Dim again = StartAgain()
        Assert.True(again.Rbtn_LAN.Checked)
        Assert.Equal("localhost", again.Tbx_LAN_address.Text)
        Assert.Equal("5025", again.Tbx_LAN_port.Text)

        ' An emptied port box keeps the stored port.
        again.Tbx_LAN_address.Text = "127.0.0.1"
        again.Tbx_LAN_port.Text = ""
        again.ExitToolStripMenuItem.PerformClick()
        Assert.Equal({"127.0.0.1", "5025"}, {Settings.IPaddress, Settings.LANPort.ToString()})
    End Sub

    <Fact>
    Public Sub CancelStoresTheSerialPortAndSpeedAndTheNextStartRestoresThem()
        ' Serial ports are the COM<n> files of the working directory.
        Dim ports = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "menutests-" & Guid.NewGuid().ToString("N")))
        File.WriteAllText(Path.Combine(ports.FullName, "COM3"), "")
        File.WriteAllText(Path.Combine(ports.FullName, "COM7"), "")
        Environment.CurrentDirectory = ports.FullName
        Try
            Dim main = MainWindow()
            main.Rbtn_RS.Checked = True
            main.Cbx_RS_port.SelectedItem = "COM7"
            main.Cbx_RS_speed.SelectedIndex = 2
            main.Btn_MEAS_meascancel.PerformClick()
            Assert.True(main.IsDisposed)
            Assert.Equal(0, Settings.SerialPort)
            Assert.Equal("COM7", Settings.NameCom)
            Assert.Equal(2, Settings.SpeedCom)

            Dim again = StartAgain()
            Assert.True(again.Rbtn_RS.Checked)
            Assert.Equal("COM7", again.Cbx_RS_port.Text)
            Assert.Equal(2, again.Cbx_RS_speed.SelectedIndex)
        Finally
            CloseAll()
            Environment.CurrentDirectory = folder
            ports.Delete(True)
        End Try
    End Sub

    ' ---- Accuracy calculator ----

    <Fact>
    Public Sub AccuracyCalculatorFromTheToolMenuGivesTheRxAccuracy()
        Dim main = MainWindow(offline:=True)
        Dim shown As Object() = Nothing
        Dim mainHidden As Boolean
        Using New ModalWatcher(Answering(Of App.Form_Accur)(
                               Sub(accur)
                                   mainHidden = Not main.Visible
                                   ' The worked example of the code's comments, R = 5 and X = 1, on
                                   ' the form's defaults: 10 mΩ range (1), MEDIUM (1), 1 Hz, 23 °C.
                                   accur.Tbx_Para1_Meas.Text = "5"
                                   accur.Tbx_Para2_Meas.Text = "1"
                                   accur.Btn_Calc.PerformClick()
                                   shown = {accur.Cbx_Range.SelectedIndex, accur.Cbx_Speed.SelectedIndex, accur.Tbx_Para1_Accu.Text, accur.Tbx_Para2_Accu.Text}
                                   accur.Btn_Accur_Exit.PerformClick()
                               End Sub))
            main.CalcAccuracyToolStripMenuItem.PerformClick()
        End Using
        Assert.True(mainHidden)
        Assert.True(main.Visible)
        ' R: 0.4 % × 5 + 0.0017 × 1 + 30 counts × 0.0001 = 0.0247; X: 0.004 + 0.0085 + 0.003.
        Assert.Equal(New Object() {1, 1, "0.0247", "0.0155"}, shown)
    End Sub

    ''' <summary>
    ''' Hand-computed from the form's constants: basic 0.4 % of the main value plus 0.0017 (0.0052 on
    ''' the 3 mΩ range from 100 Hz) of the other, alpha Z_Tbl_Alpha(speed, range) × resolution, and
    ''' 10 % of the sum per degree outside 18–28 °C; Z-θ weighs alpha by |sin θ| + |cos θ|; V is
    ''' 0.0035 % + 5 counts of 10 µV (plus (0.0005 % + 10 µV) per degree); T is 0.1 without a sensor
    ''' (sensor 0), 0.5 / 1.0 with a Z-2005 (sensor 1) by the band of the reading, plus 0.01 per degree.
    ''' </summary>
    <Theory>
    <InlineData(0, 0, 0, "1000", 23, "2", "1", 0, "0.0157", "0.0169")>
    <InlineData(0, 0, 0, "1", 23, "2", "1", 0, "0.0122", "0.0099")>
    <InlineData(0, 2, 2, "1", 35, "50", "-10", 0, "0.3944", "0.238")>
    <InlineData(0, 1, 0, "1", 10, "5", "1", 0, "0.04986", "0.0333")>
    <InlineData(1, 1, 1, "1", 23, "10", "30", 0, "0.0440981", "0.123482")>
    <InlineData(1, 0, 2, "1000", 23, "2", "-45", 0, "0.00913137", "0.332414")>
    <InlineData(2, 0, 1, "1", 23, "4", Nothing, 0, "0.00019", Nothing)>
    <InlineData(2, 0, 1, "1", 35, "-4", Nothing, 0, "0.0004", Nothing)>
    <InlineData(3, 0, 1, "1", 10, "25", Nothing, 0, "0.18", Nothing)>
    <InlineData(3, 0, 1, "1", 23, "25", Nothing, 1, "0.5", Nothing)>
    <InlineData(3, 0, 1, "1", 23, "50", Nothing, 1, "1", Nothing)>
    Public Sub AccuracyFollowsTheFormulasForEachParameterRangeSpeedAndTemperature(para As Integer, range As Integer, speed As Integer, freq As String, temp As Integer, main As String, other As String, sensor As Integer, expectedMain As String, expectedOther As String)
        Dim accur = Forms.Form_Accur
        accur.Show()
        accur.Cbx_Para.SelectedIndex = para
        accur.Cbx_Range.SelectedIndex = range
        accur.Cbx_Speed.SelectedIndex = speed
        accur.Cbx_Sensor.SelectedIndex = sensor
        accur.Tbx_Freq.Text = freq
        accur.UD_Temp.Value = temp
        accur.Tbx_Para1_Meas.Text = main
        accur.Tbx_Para2_Meas.Text = If(other, "0")
        Using w As New ModalWatcher()
            accur.Btn_Calc.PerformClick()
            Assert.Empty(w.Texts)
        End Using
        Assert.Equal(expectedMain, accur.Tbx_Para1_Accu.Text)
        If expectedOther IsNot Nothing Then Assert.Equal(expectedOther, accur.Tbx_Para2_Accu.Text)
    End Sub

    <Theory>
    <InlineData(0, 1, "20000", "5", "1", "ErrFreq")>
    <InlineData(0, 0, "1", "4", "1", "ErrAccurR")>
    <InlineData(0, 0, "1", "1", "-4", "ErrAccurX")>
    <InlineData(1, 1, "1", "0", "30", "ErrAccurZ")>
    <InlineData(1, 1, "1", "5", "181", "ErrAccurPH")>
    <InlineData(2, 1, "1", "5.2", "0", "ErrAccurV")>
    <InlineData(3, 1, "1", "61", "0", "ErrAccurTemp")>
    Public Sub AnInputOutOfRangeShowsItsMessageAndNoAccuracy(para As Integer, range As Integer, freq As String, main As String, other As String, message As String)
        Dim accur = Forms.Form_Accur
        accur.Show()
        accur.Cbx_Para.SelectedIndex = para
        accur.Cbx_Range.SelectedIndex = range
        accur.Tbx_Freq.Text = freq
        accur.Tbx_Para1_Meas.Text = main
        accur.Tbx_Para2_Meas.Text = other
        Using w As New ModalWatcher()
            accur.Btn_Calc.PerformClick()
            Assert.Equal({App.My.Resources.ResourceManager.GetString(message)}, w.Texts)
        End Using
        Assert.Equal("", accur.Tbx_Para1_Accu.Text)
        Assert.True(accur.Btn_Calc.Enabled)
    End Sub

    ' ---- Language ----

    <Theory>
    <InlineData("en-US", "Rbtn_Lang_ja", "ja-JP", "ja-JP", "TEMP (℃)")>
    <InlineData("ja-JP", "Rbtn_Lang_en", "en-US", "en-US", "TEMP (deg C)")>
    <InlineData("en-US", "Rbtn_Lang_auto", "AUTO", "ja-JP", "TEMP (℃)")>
    Public Sub TheLanguageChosenIsSavedAndUsedByTheScreensOpenedAfter(start As String, button As String, saved As String, applied As String, tempLabel As String)
        Settings.Language = start
        ' What the start-up reads from the system for AUTO.
        App.Variable.defaultlang = "ja-JP"
        Dim main = MainWindow(offline:=True)
        Dim texts As List(Of String) = Nothing
        Using w As New ModalWatcher(Answering(Of App.Form_Option)(
                                    Sub(dialog)
                                        DirectCast(dialog.Controls.Find(button, True)(0), RadioButton).Checked = True
                                        dialog.Btn_Option_OK.PerformClick()
                                    End Sub))
            main.OptionToolStripMenuItem.PerformClick()
            texts = w.Texts.Skip(1).ToList()   ' after the dialog's own title
        End Using
        Assert.Equal({App.My.Resources.LangChange}, texts)
        Settings.Reload()
        Assert.Equal(saved, Settings.Language)
        Assert.Equal(applied, Thread.CurrentThread.CurrentCulture.Name)
        Assert.Equal(applied, Thread.CurrentThread.CurrentUICulture.Name)
        Dim accur = Forms.Form_Accur
        accur.Show()
        accur.Cbx_Para.SelectedIndex = 0
        Assert.Equal(tempLabel, accur.Lbl_Temp.Text)
    End Sub

    ' ---- CSV decimal mark and list separator ----

    <Fact>
    Public Sub OutputSettingsChangeTheMarksOfTheCsvWrittenAfter()
        Settings.DecimalOption = App.DecimalOption.Period
        Settings.ListSeparatorOption = App.ListSeparatorOption.Comma
        Dim main = MainWindow(offline:=True)
        Using New ModalWatcher(Answering(Of App.Form_Setting_Export)(
                               Sub(export)
                                   export.rbtnSeparatorSemiColon.Checked = True
                                   export.rbtnDecimalComma.Checked = True
                                   export.btnOK.PerformClick()
                               End Sub))
            main.OutputOToolStripMenuItem.PerformClick()
        End Using
        Assert.Equal(App.DecimalOption.Comma, CType(Settings.DecimalOption, App.DecimalOption))
        Assert.Equal(App.ListSeparatorOption.SemiColon, CType(Settings.ListSeparatorOption, App.ListSeparatorOption))
        ' A MEAS line (date, time, R, X, V, temperature) and an Analyzer value, as their writers
        ' format them with the settings.
        Assert.Equal("2024-05-01;10:00:00;+1,23456E-03;-2,50000E-04;+3,71234E+00;25,3",
                     App.Functions.GetCsvFormat("2024-05-01,10:00:00,+1.23456E-03,-2.50000E-04,+3.71234E+00,25.3", Settings.DecimalOption, Settings.ListSeparatorOption))
        Assert.Equal("1000,00", App.Functions.DoubleToString(1000, "F2", Settings.DecimalOption))
    End Sub

    <Fact>
    Public Sub CommaDecimalWithCommaSeparatorIsRefused()
        Dim export = Forms.Form_Setting_Export
        ' A stored comma with comma is not shown as such.
        Settings.DecimalOption = App.DecimalOption.Comma
        Settings.ListSeparatorOption = App.ListSeparatorOption.Comma
        export.Show()
        Assert.False(export.rbtnDecimalComma.Checked AndAlso export.rbtnSeparatorComma.Checked)
        ' Period with comma: the decimal comma cannot be picked.
        export.rbtnDecimalPeriod.Checked = True
        export.rbtnSeparatorComma.Checked = True
        Assert.False(export.rbtnDecimalComma.Enabled)
        ' Semicolon frees it; picking it then locks the comma separator.
        export.rbtnSeparatorSemiColon.Checked = True
        export.rbtnDecimalComma.Checked = True
        Assert.False(export.rbtnSeparatorComma.Enabled)
        ' A comma separator forced in turns the decimal mark back to period.
        export.rbtnSeparatorComma.Checked = True
        Assert.True(export.rbtnDecimalPeriod.Checked)
        export.btnOK.PerformClick()
        Assert.Equal(App.DecimalOption.Period, CType(Settings.DecimalOption, App.DecimalOption))
        Assert.Equal(App.ListSeparatorOption.Comma, CType(Settings.ListSeparatorOption, App.ListSeparatorOption))
    End Sub

    ' ---- Version ----

    <Fact>
    Public Sub VersionDialogShowsTheAssemblyVersionAndTheLogo()
        Dim main = MainWindow(offline:=True)
        Dim version As String = Nothing
        Dim logo As Drawing.Image = Nothing
        Using New ModalWatcher(Answering(Of App.Form_Version)(
                               Sub(dialog)
                                   version = dialog.Lbl_Ver.Text
                                   logo = dialog.PictureBox1.Image
                                   dialog.Btn_OK.PerformClick()
                               End Sub))
            main.VersionToolStripMenuItem.PerformClick()
        End Using
        ' Major "." minor and build run together; a revision of 0 is left out: 1.0.0.0 is 1.00.
        Dim v = GetType(App.Form_Version).Assembly.GetName().Version
        Assert.Equal(0, v.Revision)
        Assert.Equal(String.Format("Version {0}.{1}{2}", v.Major, v.Minor, v.Build), version)
        Assert.NotNull(logo)
    End Sub

    ' ---- Manual ----

    <Fact>
    Public Sub MissingManualShowsTheSystemsMessage()
        Dim main = MainWindow(offline:=True)
        Dim manuals = Path.Combine(Path.GetDirectoryName(Application.ExecutablePath), "Manuals")
        Assert.False(File.Exists(Path.Combine(manuals, "BT4560appli_UsersManual_Eng.pdf")))
        Using w As New ModalWatcher()
            main.ManualMToolStripMenuItem.PerformClick()
            ' The system's "file not found".
            Assert.Equal({New ComponentModel.Win32Exception(2).Message}, w.Texts)
        End Using
    End Sub

End Class
