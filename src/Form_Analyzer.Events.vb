' Handles the analyzer form's events and its helper routines. The handlers export every sweep
' result listed in the data-number combo box, either as CSV files or as bitmap chart images in one
' chosen folder. They switch the enabled state of controls between idle, measuring and
' lost-connection states, and run a sweep when the trigger button is pressed. They also switch
' between parameter and Cole-Cole plot modes and handle chart cursor, tooltip and Ctrl+wheel zoom.
' Combo item i and Variable.SweepMeasList(i) are used as a pair throughout, so the two must stay
' in the same order. Shared flags also link the handlers: meas_check is raised during a sweep and
' cleared by Stop, bAbnormal makes closing return Abort, and Variable.strSaveAllPath remembers the
' last export folder.
Imports System.IO

Partial Public Class Form_Analyzer
    Inherits System.Windows.Forms.Form

#Region "List Save Functions"
    ''' <summary>
    ''' Writes one CSV file per combo entry into a folder the user picks. Names and timestamps are
    ''' collected first, and the files are written only after the dialog returns OK.
    ''' </summary>
    Private Sub SaveAllList()

        ' The name list and the date list are filled in lockstep, so index i in one always matches
        ' index i in the other and in Variable.SweepMeasList.
        Dim comboItems_String As New List(Of String) ' Store ComboBox List
        Dim comboItems_Datetime As New List(Of Date) ' Store ComboBox List
        Dim listcount As Integer = Cbx_Analyzer_DataNum.Items.Count

        Dim i, j As Integer ' Counter

        ' With no entries there is nothing to export, so the folder dialog is never shown.
        If Not (listcount > 0) Then Return

        ' Get ComboBox
        For j = 0 To listcount - 1

            Dim str As String
            Dim buf As Date = Nothing
            Dim item As ComboItem = Nothing
            ' DirectCast throws if an entry is not a ComboItem. An entry that is Nothing gets the
            ' current time instead, used both as its file name and as its row timestamp.
            item = DirectCast(Cbx_Analyzer_DataNum.Items(j), ComboItem)

            If (item Is Nothing) Then
                buf = Date.Now
                str = buf.ToString("yyyy-MM-dd_HH-mm-ss")
                comboItems_String.Add(str)
                comboItems_Datetime.Add(buf)
            Else
                str = item.Value
                buf = item.datetime
                comboItems_String.Add(str)
                comboItems_Datetime.Add(buf)
            End If
        Next


        ' --- Execute Save --- '

        Dim SaveAllFBD As New FolderBrowserDialog()

        ' Rooting the browser at the Desktop limits navigation to the Desktop tree.
        SaveAllFBD.ShowNewFolderButton = True
        SaveAllFBD.Description = My.Resources.DescriptionFolderBrowser
        SaveAllFBD.RootFolder = Environment.SpecialFolder.Desktop

        ' Initial Directory Behavior 
        ' Assume last opened directory or Desktop Directory
        If (Directory.Exists(Variable.strSaveAllPath)) Then
            ' Reuses the folder from the last successful export. When that folder no longer
            ' exists, the dialog keeps its own default selection.
            SaveAllFBD.SelectedPath = Variable.strSaveAllPath
        Else
            ' --- Initial Directory ---
            ' Assume CurrentDirectory 
        End If

        ' The dialog is modal to this form. Any result other than OK skips the export and leaves
        ' strSaveAllPath unchanged.
        Dim SaveAllResult As DialogResult = SaveAllFBD.ShowDialog(Me)

        If (SaveAllResult.Equals(DialogResult.OK)) Then

            Dim folderPath As String = SaveAllFBD.SelectedPath
            Dim fileName As String
            Dim filePath As String
            Dim AllCreatedFlag As Boolean = True
            Dim saveFilelist As New List(Of String) ' Save Successful Filename

            ' The index i selects the file name, the timestamp and the data set
            ' Variable.SweepMeasList(i), so these three must describe the same measurement.
            For i = 0 To listcount - 1
                Dim comboStr_temp As String = comboItems_String(i)

                ' CSV File
                fileName = comboStr_temp & ".csv"
                ' The file name is the combo text plus ".csv". A name containing characters that
                ' are invalid in paths makes the writer constructor fail, and that entry is
                ' skipped.
                filePath = folderPath & "\" & fileName

                Dim sw As StreamWriter

                Try
                    ' Passing False overwrites any existing file of the same name, and the text is
                    ' encoded as Shift-JIS. If the file is locked, for example open in another
                    ' program, the constructor throws: the entry is skipped and the flag is
                    ' cleared for the final warning.
                    sw = New StreamWriter(filePath, False, System.Text.Encoding.GetEncoding("shift_jis"))
                    ' Hands the new writer to OutputData in CSV mode before any header text is
                    ' written to it.
                    OutputData.SetStreamOutputmode(sw, OUTPUT_MODE.CSV)
                Catch ex As Exception
                    AllCreatedFlag = False
                    Continue For
                End Try

                ' FileName Saved List
                saveFilelist.Add(fileName)


                ' Output Instrument Setting
                If (Variable.SweepMeas_Cbx_MEAS_set) Then
                    ' When the instrument-settings option is on, that block is emitted before the
                    ' column header line.
                    Form_MEAS_Sweep.OutputInstrumentSettings()
                End If

                ' Output Item Header

                ' No.
                If (Variable.SweepMeas_Cbx_OutputNo) Then
                    sw.Write("No.")
                    sw.Write(Functions.ListSeparatorOptionString(My.Settings.ListSeparatorOption))
                End If

                ' DATE TIME
                sw.Write("DATE" & Functions.ListSeparatorOptionString(My.Settings.ListSeparatorOption) & "TIME")
                ' The header always carries DATE and TIME columns followed by the main sweep
                ' source label with its unit in parentheses, each joined by the configured list
                ' separator.
                sw.Write(Functions.ListSeparatorOptionString(My.Settings.ListSeparatorOption) & Variable.sweepmainStr(Variable.Sweep.main_source) & "(" & Variable.sweepmainunitStr(Variable.Sweep.main_source) & ")")
                ' Both branches write the same header columns: one per parameter slot that is not
                ' OFF, in slot order 0 to 3.
                Select Case Variable.mode_anal
                    Case _MODE_ANALYZE.COLE2PLOT
                        If Not (Variable.para(0) = PARAMETER.OFF) Then
                            sw.Write(Functions.ListSeparatorOptionString(My.Settings.ListSeparatorOption) & Variable.paralabel_All(Variable.para(0)) & GetParaUnitStr2(Variable.para(0)))
                        End If
                        If Not (Variable.para(1) = PARAMETER.OFF) Then
                            sw.Write(Functions.ListSeparatorOptionString(My.Settings.ListSeparatorOption) & Variable.paralabel_All(Variable.para(1)) & GetParaUnitStr2(Variable.para(1)))
                        End If
                        If Not (Variable.para(2) = PARAMETER.OFF) Then
                            sw.Write(Functions.ListSeparatorOptionString(My.Settings.ListSeparatorOption) & Variable.paralabel_All(Variable.para(2)) & GetParaUnitStr2(Variable.para(2)))
                        End If
                        If Not (Variable.para(3) = PARAMETER.OFF) Then
                            sw.Write(Functions.ListSeparatorOptionString(My.Settings.ListSeparatorOption) & Variable.paralabel_All(Variable.para(3)) & GetParaUnitStr2(Variable.para(3)))
                        End If

                    Case Else
                        If Not (Variable.para(0) = PARAMETER.OFF) Then
                            sw.Write(Functions.ListSeparatorOptionString(My.Settings.ListSeparatorOption) & Variable.paralabel_All(Variable.para(0)) & GetParaUnitStr2(Variable.para(0)))
                        End If
                        If Not (Variable.para(1) = PARAMETER.OFF) Then
                            sw.Write(Functions.ListSeparatorOptionString(My.Settings.ListSeparatorOption) & Variable.paralabel_All(Variable.para(1)) & GetParaUnitStr2(Variable.para(1)))
                        End If
                        If Not (Variable.para(2) = PARAMETER.OFF) Then
                            sw.Write(Functions.ListSeparatorOptionString(My.Settings.ListSeparatorOption) & Variable.paralabel_All(Variable.para(2)) & GetParaUnitStr2(Variable.para(2)))
                        End If
                        If Not (Variable.para(3) = PARAMETER.OFF) Then
                            sw.Write(Functions.ListSeparatorOptionString(My.Settings.ListSeparatorOption) & Variable.paralabel_All(Variable.para(3)) & GetParaUnitStr2(Variable.para(3)))
                        End If

                End Select
                ' Ends the header row with CR+LF, the same terminator used for every data row.
                sw.Write(vbCrLf)

                ' Output DATA

                Dim list_temp As List(Of STRUCTURE_SWEEPMEAS)
                ' This is the stored sweep for entry i; its point and para1..para4 fields fill the
                ' rows.
                list_temp = Variable.SweepMeasList(i)

                ' Exactly sweep_num rows are written, so the stored list must hold at least that
                ' many points.
                For ii As Integer = 0 To Variable.Sweep.sweep_num - 1
                    ' No
                    If (Variable.SweepMeas_Cbx_OutputNo) Then
                        ' Row numbers are 1-based, so the first point (ii = 0) is written as "1".
                        sw.Write((ii + 1).ToString("D"))
                        ' After this separator, each row repeats the entry's single stored date
                        ' and time in two columns; the value is the same for every point of the
                        ' sweep.
                        sw.Write(Functions.ListSeparatorOptionString(My.Settings.ListSeparatorOption))
                    End If

                    ' Date Time
                    sw.Write(comboItems_Datetime(i).ToString("yyyy-MM-dd") & _
                    Functions.ListSeparatorOptionString(My.Settings.ListSeparatorOption) & _
                             comboItems_Datetime(i).ToString("HH:mm:ss"))

                    ' Point
                    sw.Write(Functions.ListSeparatorOptionString(My.Settings.ListSeparatorOption) & Functions.DoubleToString(list_temp(ii).point, "F2", My.Settings.DecimalOption))
                    ' PARA

                    If Not Variable.para(0) = PARAMETER.OFF Then
                        ' The data columns use the same OFF checks as the header. For example,
                        ' with para(1) OFF the para3 value follows para1 directly, in both the
                        ' header and the rows.
                        sw.Write(Functions.ListSeparatorOptionString(My.Settings.ListSeparatorOption))
                        ' Each value uses its parameter's format string from format_All, and the
                        ' decimal-mark choice in DecimalOption is passed to
                        ' Functions.DoubleToString.
                        sw.Write(Functions.DoubleToString(list_temp(ii).para1, Variable.format_All(Variable.para(0)), My.Settings.DecimalOption))
                    End If
                    If Not Variable.para(1) = PARAMETER.OFF Then
                        sw.Write(Functions.ListSeparatorOptionString(My.Settings.ListSeparatorOption))
                        sw.Write(Functions.DoubleToString(list_temp(ii).para2, Variable.format_All(Variable.para(1)), My.Settings.DecimalOption))
                    End If
                    If Not Variable.para(2) = PARAMETER.OFF Then
                        sw.Write(Functions.ListSeparatorOptionString(My.Settings.ListSeparatorOption))
                        sw.Write(Functions.DoubleToString(list_temp(ii).para3, Variable.format_All(Variable.para(2)), My.Settings.DecimalOption))
                    End If
                    If Not Variable.para(3) = PARAMETER.OFF Then
                        sw.Write(Functions.ListSeparatorOptionString(My.Settings.ListSeparatorOption))
                        sw.Write(Functions.DoubleToString(list_temp(ii).para4, Variable.format_All(Variable.para(3)), My.Settings.DecimalOption))
                    End If

                    sw.Write(vbCrLf)
                Next ii

                ' Closing flushes the buffered text to disk before the next file is opened.
                sw.Close()
            Next i


            ' One warning is shown no matter how many files failed; the names of the failed files
            ' are not reported.
            If (AllCreatedFlag = False) Then MsgBox(My.Resources.FileErrCloseSameFile) ' Error Message If False
            ' The summary lists only the files that opened successfully, with their count inserted
            ' into the MsgFileComplete format.
            If (saveFilelist.Count > 0) Then

                ' Show Message
                Dim msg As New MsgBoxEx
                Dim str As String = "" ' Display String
                Dim str_main As String = String.Format(My.Resources.MsgFileComplete, saveFilelist.Count)
                str &= My.Resources.MsgFolder & vbCrLf
                str &= folderPath & vbCrLf
                str &= vbCrLf
                str &= My.Resources.MsgFiles & vbCrLf

                For msgcnt As Integer = 0 To saveFilelist.Count - 1
                    str &= saveFilelist(msgcnt) & vbCrLf
                Next

                msg.ShowMsg(Me, str_main, str, "Battery Impedance Meter Application")

            End If
            ' The folder is remembered even when some files failed, so the next export starts
            ' there.
            Variable.strSaveAllPath = folderPath

        End If

        Return

    End Sub
#End Region

#Region "Graph Save Function"
    ' Save All Combobox List Graph
    '------------------------------------------------------------------------------------------
    Private Sub SaveAllGraph()

        Dim comboItems_String As New List(Of String) ' Store ComboBox List
        Dim listcount As Integer = Cbx_Analyzer_DataNum.Items.Count ' ComboBox Value
        ' The selected index is needed afterwards to redraw the chart with the entry the user was
        ' viewing. Without a selection, the method returns before anything is saved.
        Dim listselectindex As Integer = Cbx_Analyzer_DataNum.SelectedIndex ' ComboBox SelectIndex

        Dim i As Integer ' Counter

        If Not (listcount > 0) Then Return
        If (listselectindex < 0) Then Return

        ' Get ComboBox
        For i = 0 To listcount - 1

            Dim str As String
            Dim item As ComboItem = Nothing
            ' Same naming rule as the CSV export: the combo value, or the current time when the
            ' entry is Nothing.
            item = DirectCast(Cbx_Analyzer_DataNum.Items(i), ComboItem)

            If (item Is Nothing) Then
                str = Date.Now.ToString("yyyy-MM-dd_HH-mm-ss")
                comboItems_String.Add(str)
            Else
                str = item.Value
                comboItems_String.Add(str)
            End If
        Next


        ' --- Execute Save --- '

        Dim SaveAllFBD As New FolderBrowserDialog()

        SaveAllFBD.ShowNewFolderButton = True
        SaveAllFBD.Description = My.Resources.DescriptionFolderBrowser
        SaveAllFBD.RootFolder = Environment.SpecialFolder.Desktop

        ' Initial Directory Behavior 
        ' Assume last opened directory or Desktop Directory
        If (Directory.Exists(Variable.strSaveAllPath)) Then
            SaveAllFBD.SelectedPath = Variable.strSaveAllPath
        Else
            ' --- Initial Directory ---
            ' Assume CurrentDirectory 
        End If

        Dim SaveAllResult As DialogResult = SaveAllFBD.ShowDialog(Me)

        If (SaveAllResult.Equals(DialogResult.OK)) Then

            Dim folderPath As String = SaveAllFBD.SelectedPath
            Dim fileName As String
            Dim filePath As String
            Dim AllCreatedFlag As Boolean = True
            Dim saveFilelist As New List(Of String) ' Save Successful Filename

            For i = 0 To listcount - 1
                Dim comboStr_temp As String = comboItems_String(i)

                fileName = comboStr_temp & ".bmp" ' Bitmap File
                filePath = folderPath & "\" & fileName
                Dim format As DataVisualization.Charting.ChartImageFormat = DataVisualization.Charting.ChartImageFormat.Bmp ' Bitmap

                ' Images are produced only while the graph tab (index 0) is shown. On any other
                ' tab, no file is written or listed.
                Select Case Tab_ANA.SelectedIndex
                    Case 0 ' Graph
                        ' SaveImage captures whatever Chart1 currently displays, so each entry's
                        ' data is drawn into the chart just before its image is saved.
                        DrawGraph(Variable.SweepMeasList(i))
                        Try
                            ' Writes a BMP file, overwriting any file with the same name. On
                            ' failure the entry is skipped and the final warning is raised.
                            Chart1.SaveImage(filePath, format)
                        Catch ex As Exception
                            AllCreatedFlag = False
                            Continue For
                        End Try
                        saveFilelist.Add(fileName)
                    Case Else

                End Select

            Next i

            ' After the loop, the chart has to be drawn back with the entry selected in the combo
            ' box, because it otherwise shows the last exported entry.
            DrawGraph(Variable.SweepMeasList(listselectindex))

            If (AllCreatedFlag = False) Then MsgBox(My.Resources.FileErrCloseSameFile) ' Error Message If False
            If (saveFilelist.Count > 0) Then
                ' Show Message
                Dim msg As New MsgBoxEx
                Dim str As String = "" ' Display String
                Dim str_main As String = String.Format(My.Resources.MsgFileComplete, saveFilelist.Count)
                str &= My.Resources.MsgFolder & vbCrLf
                str &= folderPath & vbCrLf
                str &= vbCrLf
                str &= My.Resources.MsgFiles & vbCrLf

                For msgcnt As Integer = 0 To saveFilelist.Count - 1
                    str &= saveFilelist(msgcnt) & vbCrLf
                Next

                msg.ShowMsg(Me, str_main, str, "Battery Impedance Meter Application")


            End If
            Variable.strSaveAllPath = folderPath
        End If

        Return
    End Sub
#End Region

    ''' <summary>
    ''' Idle state: every control and menu item that changes settings, starts a sweep or saves is
    ''' enabled, and Stop is disabled with its normal colour.
    ''' </summary>
    Private Sub EnabledIdle()
        ' Idle
        Cbx_Analyzer_Func.Enabled = True
        Cbx_Analyzer_DataNum.Enabled = True

        Btn_ANA_mode.Enabled = True
        Btn_ANA_set.Enabled = True
        Btn_ANA_scale.Enabled = True
        Btn_ANA_save.Enabled = True
        Btn_ANA_saveall.Enabled = True
        Btn_ANA_trig.Enabled = True
        Btn_ANA_Stop.BackColor = SystemColors.Control
        Btn_ANA_Stop.Enabled = False

        ExitAnalyzerToolStripMenuItem.Enabled = True
        SaveAsToolStripMenuItem.Enabled = True
        SaveZViewToolStripMenuItem.Enabled = True
        SaveAllToolStripMenuItem.Enabled = True
        ParameterToolStripMenuItem.Enabled = True
        Cole2PlotToolStripMenuItem.Enabled = True

        GraphSetToolStripMenuItem.Enabled = True
    End Sub

    ''' <summary>
    ''' Measuring state: the exact reverse of EnabledIdle. Only Stop stays usable, and it is tinted
    ''' pink to stand out.
    ''' </summary>
    Private Sub EnabledMeas()
        ' Measuring
        Cbx_Analyzer_Func.Enabled = False
        Cbx_Analyzer_DataNum.Enabled = False

        Btn_ANA_mode.Enabled = False
        Btn_ANA_set.Enabled = False
        Btn_ANA_scale.Enabled = False
        Btn_ANA_save.Enabled = False
        Btn_ANA_saveall.Enabled = False
        Btn_ANA_trig.Enabled = False
        Btn_ANA_Stop.Enabled = True
        Btn_ANA_Stop.BackColor = Color.LightPink

        ExitAnalyzerToolStripMenuItem.Enabled = False
        SaveAsToolStripMenuItem.Enabled = False
        SaveZViewToolStripMenuItem.Enabled = False
        SaveAllToolStripMenuItem.Enabled = False
        ParameterToolStripMenuItem.Enabled = False
        Cole2PlotToolStripMenuItem.Enabled = False
        GraphSetToolStripMenuItem.Enabled = False
    End Sub

    ''' <summary>
    ''' Lost-connection state: only controls that talk to the instrument are disabled. Saving, mode
    ''' change and the data-number combo keep their current state, so results can still be exported.
    ''' </summary>
    Private Sub DisableNoResponse()
        ' No Response
        Cbx_Analyzer_Func.Enabled = False
        Btn_ANA_set.Enabled = False
        Btn_ANA_trig.Enabled = False
        Btn_ANA_Stop.Enabled = False
        Btn_ANA_Stop.BackColor = SystemColors.Control
        ExitAnalyzerToolStripMenuItem.Enabled = False
        ParameterToolStripMenuItem.Enabled = False
        Cole2PlotToolStripMenuItem.Enabled = False
    End Sub

    ''' <summary>
    ''' Reverses DisableNoResponse for the instrument-related controls and also re-enables the mode
    ''' button. Stop is returned to disabled.
    ''' </summary>
    Private Sub EnableResponse()
        Cbx_Analyzer_Func.Enabled = True
        Btn_ANA_mode.Enabled = True
        Btn_ANA_set.Enabled = True
        Btn_ANA_trig.Enabled = True
        Btn_ANA_Stop.BackColor = SystemColors.Control
        Btn_ANA_Stop.Enabled = False
        ExitAnalyzerToolStripMenuItem.Enabled = True
        ParameterToolStripMenuItem.Enabled = True
        Cole2PlotToolStripMenuItem.Enabled = True
    End Sub

    ' Scale Button
    ' --------------------------------------------------------------------
    Private Sub Btn_ANA_scale_Click(sender As Object, e As EventArgs) Handles Btn_ANA_scale.Click

        CalcGraphPosY()

    End Sub

    ' Save Button
    ' --------------------------------------------------------------------
    Private Sub Btn_ANA_save_Click(sender As Object, e As EventArgs) Handles Btn_ANA_save.Click
        ' Tab 0 holds the chart, so it saves an image; any other tab saves the list.
        Select Case Tab_ANA.SelectedIndex
            Case 0
                SaveGraph()
            Case Else
                SaveList()

        End Select

    End Sub

    ' SaveAll Button
    ' --------------------------------------------------------------------
    Private Sub Btn_ANA_saveall_Click(sender As Object, e As EventArgs) Handles Btn_ANA_saveall.Click
        ' Same tab dispatch as Save, but applied to every combo entry.
        Select Case Tab_ANA.SelectedIndex
            Case 0
                SaveAllGraph()
            Case Else
                SaveAllList()
        End Select
    End Sub

    ' Mode Button
    ' --------------------------------------------------------------------
    Private Sub Btn_ANA_mode_Click(sender As Object, e As EventArgs) Handles Btn_ANA_mode.Click
        ' Change Anal Mode
        ' use Form_Analyzer_Select
        If (bAbnormal = True) Then
            ' Setting DialogResult to Abort before closing lets whoever showed this form see that
            ' the connection was lost. Otherwise Close ends the form with its default result.
            Me.DialogResult = System.Windows.Forms.DialogResult.Abort
        End If
        Me.Close() ' Close Form
    End Sub

    ' Set Button
    ' --------------------------------------------------------------------
    Private Sub Btn_ANA_set_Click(sender As Object, e As EventArgs) Handles Btn_ANA_set.Click
        ' Analyzer Setting
        ' use Form_Analyzer_Set

        ' Check Connect
        If Not (CheckConnection()) Then
            ' The settings dialog is not opened without a connection; the instrument-dependent
            ' controls are disabled instead.
            MsgBox(My.Resources.ErrPortCloseExit)
            DisableNoResponse()
            Exit Sub
        Else
            EnableResponse()

            ' Opens the settings form modally, so this form stays blocked until that dialog
            ' closes.
            Form_Analyzer_Set.ShowDialog(Me) ' Show Analyzer Set Dialog
        End If

    End Sub
    ' Trigger Button
    ' --------------------------------------------------------------------
    Private Sub Btn_ANA_trig_Click(sender As Object, e As EventArgs) Handles Btn_ANA_trig.Click
        ' Holds the sweep result; only True leads to the measurement value being restored at the
        ' end.
        Dim chkbuf As Boolean = True

        ' Save Mouse Shape
        Dim org_cursor As Cursor = Me.Cursor

        ' Check Connect
        If Not (CheckConnection()) Then
            ' A failed connection check also sets bAbnormal, so a later Mode or Exit closes the
            ' form with DialogResult.Abort.
            MsgBox(My.Resources.ErrPortCloseExit)
            DisableNoResponse()
            bAbnormal = True
            Exit Sub
        End If


        ' -- Pre Initialize -- '
        EnableResponse()
        ' Exits before any control is disabled or meas_check is set, so the form stays idle.
        If Not (InterfaceLib.Check_Connect_forMeas()) Then Exit Sub
        ' This happens before meas_check is raised or any control is disabled, so an early return
        ' here leaves the form idle.
        Me.Cursor = Cursors.Arrow

        ' Reads the instrument's current measurement value into Variable.meas_val, which is copied
        ' so it can be written back after a successful sweep.
        Call Variable_lib.GetMeasVal() ' Save Current MeasVal (go Meas or Data)
        Dim savemeasval As Integer = Variable.meas_val

        ' The sweep runs with external trigger, continuous mode on and the measurement value
        ' forced to 1. The original trigger is set back through SetTrig(trigger) when the form
        ' closes.
        Variable_lib.SetTrig(_TRIG.EXT)
        Variable_lib.SetContinuous(CONTINUOUS._ON)

        Variable_lib.SetMeasVal(1)


        ' Raised before the controls are disabled; both the Stop handler and the normal end of
        ' this handler clear it.
        meas_check = True


        ' -- Initialize - '
        ' Set Control and GraphSet and List

        EnabledMeas()

        ' Meas Setting on Variable
        InitMeasSetting()

        ' Set Graph InitialPara
        InitDispPara()

        ' CheckMeasFreq
        If Not (CheckMeasFreq()) Then
            ' An invalid frequency range returns the form to idle, resets the repeat combo and
            ' clears meas_check before any sweep starts.
            EnabledIdle()
            InitRepeatCombo() ' Skip Measure After Return Idle
            meas_check = False
            Me.Cursor = org_cursor ' Resume Mouse Cursor
            Exit Sub
        End If

        ' The VT function cannot be swept here, so it is rejected with the same return-to-idle
        ' steps as the frequency check.
        If (Variable.func = _FUNCTION.VT) Then
            MsgBox(My.Resources.ErrInvalidFunction)
            EnabledIdle()
            InitRepeatCombo() ' Skip Measure After Return Idle
            meas_check = False
            Me.Cursor = org_cursor ' Resume Mouse Cursor
            Exit Sub
        End If

        ' ---- Measure ------
        chkbuf = ExecSweep2Display(Variable.SweepMeasList)

        ' ---- Abnormal ----
        EnabledIdle() ' Controls Enabled

        ' The sweep call returns only after it has finished or been stopped. Controls are then
        ' re-enabled and the cursor saved at the start is put back.
        Me.Cursor = org_cursor ' Resume Mouse Cursor

        meas_check = False

        ' Only a sweep that returns True reaches the restore of the saved measurement value below.
        If (chkbuf = False) Then Exit Sub


        Variable_lib.SetMeasVal(savemeasval) ' Resume MeasVal
        ' Finished All


    End Sub

    ' Stop Button
    ' --------------------------------------------------------------------
    Private Sub Btn_ANA_Stop_Click(sender As Object, e As EventArgs) Handles Btn_ANA_Stop.Click

        ' Clears the flag raised by the trigger handler, then calls TmrStop.
        meas_check = False
        TmrStop()
    End Sub

    ' SaveAs Menu
    ' --------------------------------------------------------------------
    Private Sub SaveAsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaveAsToolStripMenuItem.Click
        ' Save Graph Image

        Select Case Tab_ANA.SelectedIndex
            ' Same dispatch as the Save button: an image for the graph tab, the list for any other
            ' tab.
            Case 0
                SaveGraph()
            Case Else
                SaveList()
        End Select

    End Sub

    Private Sub SaveZViewToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaveZViewToolStripMenuItem.Click
        ' The ZView export runs regardless of which tab is shown.
        SaveZViewList()

    End Sub

    Private Sub SaveAllToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaveAllToolStripMenuItem.Click
        ' Same dispatch as the Save All button.
        Select Case Tab_ANA.SelectedIndex
            Case 0
                SaveAllGraph()

            Case Else
                SaveAllList()
        End Select

    End Sub

    ' Exit Menu
    ' --------------------------------------------------------------------
    Private Sub ExitAnalyzerToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExitAnalyzerToolStripMenuItem.Click
        ' Exit Analyzer Setup
        If (bAbnormal = True) Then
            ' Same Abort-on-abnormal close as the Mode button.
            Me.DialogResult = System.Windows.Forms.DialogResult.Abort
        End If

        Me.Close() ' Close Form
    End Sub

    ' GraphSet Menu
    ' --------------------------------------------------------------------
    Private Sub GraphSetToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GraphSetToolStripMenuItem.Click
        ' Inputs with GUI
        Form_Analyzer_Graph.ShowDialog(Me)

    End Sub

    ' Parameter Menu
    ' --------------------------------------------------------------------
    Private Sub ParameterToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ParameterToolStripMenuItem.Click
        ' Change Parameter Scale
        If Not (CheckConnection()) Then
            ' Switching the plot mode needs the instrument, so a lost connection blocks the switch
            ' the same way the Set button does.
            MsgBox(My.Resources.ErrPortCloseExit)
            DisableNoResponse()
            Exit Sub
        Else
            EnableResponse()
            ' The form is re-initialised only when the mode actually changes; the two menu check
            ' marks are kept mutually exclusive to mirror Variable.mode_anal.
            If Not (Variable.mode_anal = _MODE_ANALYZE.PARAMETER) Then ' No Change
                Variable.mode_anal = _MODE_ANALYZE.PARAMETER
                ParameterToolStripMenuItem.Checked = True
                Cole2PlotToolStripMenuItem.Checked = False
                Form_Analyzer_Init(_MODE_ANALYZE.PARAMETER) ' Change Mode
            End If
        End If
    End Sub

    ' Cole2Plot Menu
    ' --------------------------------------------------------------------
    Private Sub Cole2PlotToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Cole2PlotToolStripMenuItem.Click
        ' Cole Cole Plot
        If Not (CheckConnection()) Then
            MsgBox(My.Resources.ErrPortCloseExit)
            DisableNoResponse()
            Exit Sub
        Else
            EnableResponse()

            ' Mirror of the parameter-mode handler: a real change sets Cole-Cole mode, flips both
            ' check marks and re-initialises the form.
            If Not (Variable.mode_anal = _MODE_ANALYZE.COLE2PLOT) Then ' No Change
                Variable.mode_anal = _MODE_ANALYZE.COLE2PLOT
                ParameterToolStripMenuItem.Checked = False
                Cole2PlotToolStripMenuItem.Checked = True
                Form_Analyzer_Init(_MODE_ANALYZE.COLE2PLOT) ' Change Mode
            End If
        End If
    End Sub

    ''' <summary>
    ''' The combo's SelectedIndex is used directly as the function code and compared with
    ''' Variable.func, so the item order must match the function numbering.
    ''' </summary>
    Private Sub Cbx_Analyzer_Func_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Cbx_Analyzer_Func.SelectedIndexChanged
        ' Function Change
        Dim i As Integer = CType(sender, ComboBox).SelectedIndex

        ' Choosing the already active function does nothing, so no re-initialisation or chart
        ' clearing happens.
        If (i = Variable.func) Then
            Exit Sub
        End If

        ' Set Function
        SetFunction(i)

        ' Get Current Function Parameter
        GetParameter()


        ' Display parameters are re-checked after the new function's parameters are loaded,
        ' because the graph and list setup below depend on them.
        InitDispPara() ' Check Parameter

        ' Initialize Graph (Function is the parameter of Graph)
        UpdateGraphset()

        ' Initialize List Function Name (Function is the parameter of List)
        InitList()

        ' Clear Old Function Graph
        Chart1.Series(SER_PARA1).Points.Clear()
        ' All five series are emptied so no points measured under the previous function stay on
        ' the chart.
        Chart1.Series(SER_PARA2).Points.Clear()
        Chart1.Series(SER_PARA3).Points.Clear()
        Chart1.Series(SER_PARA4).Points.Clear()
        Chart1.Series(SER_COLE2PLOT).Points.Clear()

        ' Resets the repeat combo after the function change.
        InitRepeatCombo() ' Skip Measure

    End Sub

    ''' <summary>
    ''' SelectedIndex picks the sweep from Variable.SweepMeasList. The graph setup and list header
    ''' are rebuilt first, then that stored sweep is drawn into both.
    ''' </summary>
    Private Sub Cbx_Analyzer_DataNum_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Cbx_Analyzer_DataNum.SelectedIndexChanged
        ' ComboBox Change
        UpdateGraphset()
        DrawGraph(Variable.SweepMeasList(CType(sender, ComboBox).SelectedIndex)) ' Update Graph

        InitList()
        DrawList(Variable.SweepMeasList(CType(sender, ComboBox).SelectedIndex)) ' Update List

    End Sub

#Region "Graph Change Parameter"
    ' Chart Set Mouse Move
    ' --------------------------------------------------------------------
    Private Sub Chart1_MouseMove(sender As Object, e As MouseEventArgs) Handles Chart1.MouseMove
        ' Chart Area

        ' no mouse pointer
        If Double.IsNaN(e.X) Then
            Chart1.ChartAreas(AREA_COLE2PLOT).CursorX.SetCursorPosition(Double.NaN)
            Chart1.ChartAreas(AREA_COLE2PLOT).CursorY.SetCursorPosition(Double.NaN)
            tooltip.RemoveAll()
            tooltip.Hide(Chart1)
            Return
        End If

        ' Cursor tracking and the point tooltip exist only in Cole-Cole mode, and only while its
        ' series is enabled.
        Select Case Variable.mode_anal
            Case _MODE_ANALYZE.PARAMETER
                ' Not Use
            Case _MODE_ANALYZE.COLE2PLOT
                ' Series Enabled
                If (Chart1.Series(SER_COLE2PLOT).Enabled) Then

                    Dim p As DataVisualization.Charting.DataPoint
                    Dim s As String

                    ' Get Cursor Point
                    Dim mousePoint As Point = New Point(e.X, e.Y)

                    Try
                        ' The mouse X pixel is converted to an axis value and the nearest data
                        ' point is looked up. An ArgumentException ends the handler silently,
                        ' while any other exception trips a debug assertion before exiting.
                        p = SearchNearestDataPoint(Chart1.Series(SER_COLE2PLOT).Points, Chart1.ChartAreas(AREA_COLE2PLOT).AxisX.PixelPositionToValue(e.X))
                    Catch ex As ArgumentException
                        Exit Sub
                    Catch ex As Exception
                        Debug.Assert(False)
                        Exit Sub
                    End Try

                    If Not (p Is Nothing) Then
                        ' Both cursors snap to the nearest data point rather than following the
                        ' raw mouse position.
                        Chart1.ChartAreas(AREA_COLE2PLOT).CursorX.SetCursorPosition(p.XValue)
                        Chart1.ChartAreas(AREA_COLE2PLOT).CursorY.SetCursorPosition(p.YValues(0))

                        ' The tooltip is rebuilt only when the nearest point's X value differs
                        ' from the one stored in lastmousexval, so small moves over the same point
                        ' do not reshow it.
                        If (p.XValue <> lastmousexval) Then
                            tooltip.RemoveAll()

                            ' The first line shows the X value as para(0) and the second shows Y
                            ' value 0 as para(1). The third line reads Y value 1 as the frequency.
                            ' Invariant culture is used here, unlike the CSV export, which follows
                            ' DecimalOption.
                            s = Variable.pmlabel_Cole2Plot(Variable.para(0)) & Variable.paralabel_All(Variable.para(0)) & " : " & p.XValue.ToString(Variable.format_All(Variable.para(0)), Globalization.CultureInfo.InvariantCulture) & GetParaUnitStr2(Variable.para(0)) & vbCrLf _
                                & Variable.pmlabel_Cole2Plot(Variable.para(1)) & Variable.paralabel_All(Variable.para(1)) & " : " & p.YValues(0).ToString(Variable.format_All(Variable.para(1)), Globalization.CultureInfo.InvariantCulture) & GetParaUnitStr2(Variable.para(1)) & vbCrLf _
                                & "Freq : " & p.YValues(1).ToString("F2", Globalization.CultureInfo.InvariantCulture) & "(Hz)"
                            ' No Change MouseSet
                            tooltip.Show(s, Chart1, e.Location, 1000)
                            lastmousexval = p.XValue

                            ' The same tooltip text is also written to the trace listeners.
                            System.Diagnostics.Trace.WriteLine(s)
                        End If

                    End If
                End If
        End Select

    End Sub


    ' Graph Zoom (COLE PLOT)
    ' --------------------------------------------------------------------
    Protected Sub Form_Analyzer_MouseWheel(sender As Object, e As MouseEventArgs) Handles Me.MouseWheel
        ' Ctrl+wheel zoom works only in Cole-Cole mode, on the graph tab, with fixed (non-auto)
        ' limits and at least one plotted point.
        Dim ZoomChanged As Boolean = False

        Select Case Variable.mode_anal
            Case _MODE_ANALYZE.PARAMETER
                Exit Sub
            Case _MODE_ANALYZE.COLE2PLOT
                If Not (My.Computer.Keyboard.CtrlKeyDown) Then Exit Sub

                ' Area1(Nyquist Plot)
                If (Tab_ANA.SelectedIndex <> 0) Then Exit Sub

                ' Auto-Scale is ON
                If (Variable.para1_max = 1.0E+6 Or _
                    Variable.para1_min = -1.0E-6 Or _
                    Variable.para2_max = 1.0E+6 Or _
                    Variable.para2_min = -1.0E-6) Then
                    ' If any one of the four limits equals its auto-scale marker value, zooming is
                    ' refused.
                    Exit Sub
                End If

                ' With no points there is nothing to zoom around, so the wheel is ignored.
                If (Chart1.Series(SER_COLE2PLOT).Points.Count < 1) Then Exit Sub

                ' Zoom

                Dim ratio_buf As Double = Bairitsu
                ' Bairitsu is the current zoom factor. It moves in steps of 0.1 above 1.0 and
                ' 0.005 at or below 1.0, and never goes under 0.005.
                Dim ratio_new As Double = Bairitsu

                ' Calc New
                If (e.Delta > 0) Then
                    ' For example, wheel up from 1.0 gives 1.005, because 1.0 is not above 1.0;
                    ' wheel up from 1.2 gives 1.3. Wheel down at 0.005 stays at 0.005, which makes
                    ' the ratio 1 and leaves the span unchanged.
                    If (ratio_new > 1.0) Then
                        ratio_new += 0.1
                    Else
                        ratio_new += 0.005
                    End If
                Else
                    If (ratio_new > 1.0) Then
                        ratio_new -= 0.1
                    Else
                        ratio_new = Math.Max(0.005, ratio_new - 0.005)
                    End If
                End If

                ' The old factor divided by the new one scales the span. Wheel up gives a ratio
                ' below 1, which shrinks the span and zooms in: from 1.2 to 1.3 the ratio is about
                ' 0.923.
                Dim ratio As Double = ratio_buf / ratio_new

                ' Calc Diff
                Dim newdiff As Double
                ' Chart area index 1 is read. The larger of its X and Y spans is used for both
                ' axes, so the zoomed window is square.
                newdiff = Math.Max(Chart1.ChartAreas(1).AxisX.Maximum - Chart1.ChartAreas(1).AxisX.Minimum, _
                     Chart1.ChartAreas(1).AxisY.Maximum - Chart1.ChartAreas(1).AxisY.Minimum)

                newdiff *= ratio

                ' Go New Scale
                Dim n_para1_max As Double = originX + newdiff / 2
                ' Both axes are centred on originX and originY, with half of the new span on each
                ' side.
                Dim n_para1_min As Double = originX - newdiff / 2
                Dim n_para2_max As Double = originY + newdiff / 2
                Dim n_para2_min As Double = originY - newdiff / 2

                ' Bairitsu advances only when ChangeZoomAutoScaleForCole2Plot reports that it
                ' applied the new limits. A refused zoom leaves the factor where it was.
                ZoomChanged = ChangeZoomAutoScaleForCole2Plot(Chart1, 1, originX, originY, n_para1_max, n_para1_min, n_para2_max, n_para2_min)

                If (ZoomChanged) Then
                    Bairitsu = ratio_new
                End If
            Case Else
                Exit Sub


        End Select

    End Sub

#End Region

    ' Chart Area GetToolTipText
    ' --------------------------------------------------------------------
    Private Sub Chart1_GetToolTipText(ByVal sender As Object, ByVal e As DataVisualization.Charting.ToolTipEventArgs) Handles Chart1.GetToolTipText

        ' Only parameter mode supplies hover text. In Cole-Cole mode, the MouseMove handler shows
        ' its own tooltip instead.
        Select Case Variable.mode_anal
            Case _MODE_ANALYZE.PARAMETER
                ' Parameter Graph Mode
                ' Parameter Series Mouse Move QuickView

                If e.HitTestResult.ChartElementType = DataVisualization.Charting.ChartElementType.DataPoint Then
                    ' The hit-test point index selects the data point within the series that was
                    ' hit.
                    Dim i As Integer = e.HitTestResult.PointIndex
                    Dim dp As DataVisualization.Charting.DataPoint = e.HitTestResult.Series.Points(i)

                    If (e.HitTestResult.Series.Name = SER_PARA1) Then
                        ' Only SER_PARA1 and SER_PARA2 get text, formatted with para(0) and
                        ' para(1) respectively. Points on any other series leave e.Text unset.
                        e.Text = Variable.paralabel_All(Variable.para(0)) & " : " & dp.YValues(0).ToString(Variable.format_All(Variable.para(0)), Globalization.CultureInfo.InvariantCulture) & GetParaUnitStr2(Variable.para(0))
                    ElseIf (e.HitTestResult.Series.Name = SER_PARA2) Then
                        e.Text = Variable.paralabel_All(Variable.para(1)) & " : " & dp.YValues(0).ToString(Variable.format_All(Variable.para(1)), Globalization.CultureInfo.InvariantCulture) & GetParaUnitStr2(Variable.para(1))
                    Else
                    End If
                End If
            Case _MODE_ANALYZE.COLE2PLOT
                ' Cole-Cole Plot
                ' No function

        End Select

    End Sub

    ' Form Close 
    ' --------------------------------------------------------------------
    Private Sub Form_Analyzer_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        ' Sets the trigger to the value held in trigger, undoing the external trigger applied by
        ' the sweep handler.
        SetTrig(trigger) ' Reset Trigger State

        ' The serial port is closed only when the interface is not LAN.
        If (Variable.check_if <> _IF.LAN) Then

            SerialPort_Close() ' Serial port close
        End If
    End Sub


End Class

' End of File
