''' <summary>
''' A dialog that writes one instrument reading per click of the measure button into a CSV or Excel
''' output. Load saves the instrument's trigger source, then forces continuous mode with the
''' external trigger, and FormClosing puts the saved source back. Start opens the output stream,
''' optionally writes the instrument settings, writes a header row and sets the trigger from the
''' internal/external choice. Each measure click then appends a line holding the date, time,
''' readings and temperature, and Stop closes the stream. BtnEnable and BtnDisable switch the
''' controls between the idle and the measuring state.
''' </summary>
Public Class Form_MEAS_ReturnKey
    Private trigger As Integer
    ''' <summary>
    ''' Set to &amp;H100000 (1,048,576) when an Excel option is chosen and to 0 for CSV.
    ''' </summary>
    Private MaxLineNumber As Decimal

    Private FormNameAddIFPort As FormIFNameAdder

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        FormNameAddIFPort = New FormIFNameAdder(Me)
        ' The adder is created here so that Load can call UpdateFormName on it.
        FormNameAddIFPort.AddIFName()
    End Sub

    Private Sub Form_MEAS_ReturnKey_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.BatteryImpedanceMeter

        FormNameAddIFPort.UpdateFormName()
        GetTrig()
        ' GetTrig leaves the current source in Variable.trig. It is copied before SetTrig below
        ' overwrites the instrument setting, so FormClosing can restore it.
        trigger = Variable.trig
        ' From here on the instrument is forced to continuous mode with the external trigger while
        ' this dialog is open.
        SetContinuous(CONTINUOUS._ON)
        SetTrig(_TRIG.EXT)
        InitPara()
    End Sub

    Private Sub InitPara()
        MaxLineNumber = 0
        Rbtn_MEAS_csv.Checked = True
    End Sub

    Private Sub Btn_MEAS_measstart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_MEAS_measstart.Click
        Dim openflag As Boolean = False

        ' On a failed connection check the method returns before any button state changes.
        If Check_Connect_forMeas() = False Then
            Exit Sub
        End If
        BtnDisable()
        My.Forms.Form_MEAS.Init_MEAS()
        Try
            If Rbtn_MEAS_excelnew.Checked Then
                openflag = OutputData.OpenStream(OUTPUT_MODE.EXCEL_new)
            ElseIf Rbtn_MEAS_excel.Checked Then
                openflag = OutputData.OpenStream(OUTPUT_MODE.EXCEL)
            ElseIf Rbtn_MEAS_csv.Checked Then
                openflag = OutputData.OpenStream(OUTPUT_MODE.CSV)
            End If
        Catch ex As Exception
            MsgBox(My.Resources.FileErrCloseSameFile)
            BtnEnable()
            Exit Sub
        End Try
        ' If no output option is checked, openflag stays False and the buttons return to idle.
        If openflag = True Then
            If Rbtn_MEAS_excelnew.Checked = True Or Rbtn_MEAS_excel.Checked = True Then
                Me.BringToFront()
                Me.Activate()
            End If
            SaveData()
            ' With focus on the measure button, pressing Return clicks it and takes a reading.
            Btn_MEAS_meas.Focus()
        Else
            BtnEnable()
        End If
    End Sub

    Private Sub Btn_MEAS_meascancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_MEAS_meascancel.Click
        Me.Close()
    End Sub

    Private Sub Btn_MEAS_measstop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_MEAS_measstop.Click

        OutputData.CloseStream()
        SetTrigWait(_TRIG.EXT)
        MsgBox(My.Resources.EndMeas)
        BtnEnable()


    End Sub

    Private Sub Btn_MEAS_meas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_MEAS_meas.Click
        ' The handler is detached while TrgMeas runs, so a click arriving during the measurement
        ' does not start a second one.
        RemoveHandler Btn_MEAS_meas.Click, AddressOf Btn_MEAS_meas_Click
        TrgMeas()
        AddHandler Btn_MEAS_meas.Click, AddressOf Btn_MEAS_meas_Click
    End Sub

    Private Sub SaveData()

        ' Settings are written before the header, so they come first in the output.
        If Cbx_MEAS_set.Checked Then
            My.Forms.Form_MEAS_Sweep.OutputInstrumentSettings()
        End If

        OutputHeader()

        ' If neither trigger option is checked, the external trigger set in Load stays active.
        If MEAS_Rbtn_int.Checked Then
            SetTrig(_TRIG.IMM)
        ElseIf MEAS_Rbtn_ext.Checked Then
            SetTrig(_TRIG.EXT)
        End If
    End Sub

    Private Sub TrgMeas()
        Dim tempstr As String = ""
        Dim tempstr2 As String = ""
        Dim tempstr3 As String = ""
        Dim datestr As String = ""
        Dim existbool As Boolean = True

        If CheckConnection() = False Then
            Exit Sub
        End If

        ' The instrument's measurement value is saved here and forced to 1 for this reading. It is
        ' restored on both the early-exit path and the normal path.
        GetMeasVal()
        Dim measval As Integer = Variable.meas_val
        SetContinuous(CONTINUOUS._ON)
        SetMeasVal(1)

        Dim dt As DateTime = DateTime.Now
        ' With a comma separator the prefix has the form "yyyy-MM-dd,HH:mm:ss,". The trailing
        ' separator lets the readings follow directly.
        datestr = dt.ToString("yyyy-MM-dd") _
                    & Functions.ListSeparatorOptionString(My.Settings.ListSeparatorOption) _
                    & dt.ToString("HH:mm:ss") _
                    & Functions.ListSeparatorOptionString(My.Settings.ListSeparatorOption)
        tempstr = datestr

        If MEAS_Rbtn_ext.Checked Then
            ' The external path reports whether a value came back. The internal path fetches
            ' without a result flag.
            existbool = GetMeasureEx(tempstr2)
        Else
            FetchMeasureEx(tempstr2)
        End If

        ' existbool stays True on the internal path, so there only a lost connection stops the
        ' line. The instrument's value is put back either way.
        If existbool = False Or CheckConnection() = False Then
            SetMeasVal(measval)
            Exit Sub
        End If

        tempstr = tempstr & tempstr2

        FetchMeasureTemperature(tempstr3)

        ' The temperature becomes the last field, formatted with the configured decimal and
        ' separator settings.
        tempstr = tempstr _
                    & Functions.ListSeparatorOptionString(My.Settings.ListSeparatorOption) _
                    & Functions.GetCsvFormat(tempstr3, My.Settings.DecimalOption, My.Settings.ListSeparatorOption)

        SetMeasVal(measval)

        ' The line is written only after the instrument's measurement value has been restored.
        OutputData.OutputStreamLine(tempstr)
    End Sub

    Friend Sub OutputHeader()
        Dim tempstr As String = ""
        Dim i As Integer
        Dim paraname() As String


        tempstr = _
              "DATE" _
            & Functions.ListSeparatorOptionString(My.Settings.ListSeparatorOption) _
            & "TIME"

        ' The header labels depend on the active function. Case Else covers ALL and any other
        ' value.
        Select Case Variable.Func
            Case Variable._FUNCTION.RXVT
                paraname = Variable.paralabel_RV
            Case Variable._FUNCTION.RXT
                paraname = Variable.paralabel_R
            Case Variable._FUNCTION.ZPVT
                paraname = Variable.paralabel_ZV
            Case Variable._FUNCTION.ZPT
                paraname = Variable.paralabel_Z
            Case Variable._FUNCTION.VT
                paraname = Variable.paralabel_V
            Case Else ' ALL
                paraname = Variable.paralabel_All
        End Select

        ' An empty label array gives a header of only DATE and TIME.
        If paraname.Count > 0 Then
            For i = 0 To (paraname.Count - 1)
                ' Labels reading "OFF" get no column. Every other label is followed by the unit
                ' text from GetParaUnitStr2.
                If paraname(i) <> "OFF" Then
                    tempstr = tempstr _
                                & Functions.ListSeparatorOptionString(My.Settings.ListSeparatorOption) _
                                                            & paraname(i) _
                                                            & GetParaUnitStr2(paraname(i))
                End If
            Next
        End If

        OutputData.OutputStreamLine(tempstr)
    End Sub

    ''' <summary>
    ''' Idle state: output choices and Start are usable, while Stop and the measure button are not.
    ''' </summary>
    Private Sub BtnEnable()
        Gbx_MEAS_save.Enabled = True
        Btn_MEAS_measstart.Enabled = True
        Btn_MEAS_measstop.Enabled = False
        Btn_MEAS_meascancel.Enabled = True
        Btn_MEAS_meas.Enabled = False
        Gbx_MEAS_output.Enabled = True
    End Sub

    ''' <summary>
    ''' Measuring state, the exact mirror of BtnEnable; Cancel is disabled until Stop is pressed.
    ''' </summary>
    Private Sub BtnDisable()
        Gbx_MEAS_save.Enabled = False
        Btn_MEAS_measstart.Enabled = False
        Btn_MEAS_measstop.Enabled = True
        Btn_MEAS_meascancel.Enabled = False
        Btn_MEAS_meas.Enabled = True
        Gbx_MEAS_output.Enabled = False
    End Sub

    Private Sub Rbtn_MEAS_output_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Rbtn_MEAS_csv.CheckedChanged, Rbtn_MEAS_excel.CheckedChanged, Rbtn_MEAS_excelnew.CheckedChanged
        ' A change made while the form cannot take focus leaves MaxLineNumber unchanged.
        If Me.CanFocus Then
            If Rbtn_MEAS_excelnew.Checked = True Or Rbtn_MEAS_excel.Checked = True Then
                MaxLineNumber = &H100000
            ElseIf Rbtn_MEAS_csv.Checked = True Then
                MaxLineNumber = 0
            End If
        End If
    End Sub

    Private Sub Form_MEAS_ReturnKey_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Restores the trigger source saved in Load.
        SetTrig(trigger)
    End Sub


End Class
