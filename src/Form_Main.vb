' Launcher window for the measuring instrument. It lists the RS-232C, USB-serial and LAN
' interfaces, checks that an instrument answers on the chosen one, and then opens the MEAS or
' Analyzer window as a modal dialog. The Load handler sets the language, fills the interface
' controls from My.Settings and sets up shared model and sweep data before any button can start a
' session. StartApp opens the port, switches to offline defaults when nothing answers, hides this
' form while the child dialog runs and closes the port afterwards. The public Send/Receive methods
' pick the transport from whichever interface radio button is checked, and closing the form writes
' that choice back to My.Settings.
Imports System.Threading
Imports System.Globalization

Public Class Form_Main

    '*******************************************************************************************************************
    '* ファンクション名   : Form_Main_Load
    '*******************************************************************************************************************
    '* 機能               : フォームロード処理
    '* 返値               : NO
    '* 機能説明           : 
    '*******************************************************************************************************************

    Private Sub Form_Main_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.BatteryImpedanceMeter

        Try
            ' UpgradeRequired is True only until this block runs. Upgrade copies user settings
            ' saved by an earlier build of the application, and clearing the flag and saving makes
            ' that migration happen once rather than on every start.
            If My.Settings.UpgradeRequired Then
                My.Settings.Upgrade()
                My.Settings.UpgradeRequired = False
                My.Settings.Save()
            End If

            Variable.strSaveAllPath = ""
            ' The language is applied before anything else, so later My.Resources lookups, such as
            ' the error texts shown by InterfaceNG, ModeNG and SendAndReceiveData, resolve in the
            ' chosen culture.
            LanguageSet()
            Me.Refresh()
            Gbx_Interface.Refresh()
            ' InitInterface fills the RS and USB port lists, checks an interface radio button from
            ' the saved settings and loads the LAN address and port boxes. This must happen before
            ' the user can press MEAS or Analyzer, because PortOpen reads those controls.
            InitInterface()         'インターフェース初期化
            Variable_lib.InitModel()            'モデルデフォルト設定
            Variable_lib.InitBasicSetup()       'BasicSetup初期化
            Variable_lib.InitSweep()            'Tableデータ初期化

        Catch nex As NotImplementedException
            MsgBox(nex.Message) 'エラー発生時に表示
        End Try
    End Sub

    '*******************************************************************************************************************
    '* ファンクション名   : LanguageSet
    '*******************************************************************************************************************
    '* 機能               : 言語設定
    '* 返値               : NO
    '* 機能説明           : 
    '*******************************************************************************************************************
    Private Sub LanguageSet()
        ' "AUTO" means the stored setting names no language, so the fallback in
        ' Variable.defaultlang is used. Any other stored value is taken as a culture name such as
        ' "ja-JP".
        If My.Settings.Language = "AUTO" Then           'OSの言語設定取得
            Variable.aplilang = Variable.defaultlang
        Else
            Variable.aplilang = My.Settings.Language
        End If
        ' CreateSpecificCulture turns a neutral name into a specific culture and throws
        ' CultureNotFoundException for an unknown name. The UI culture is copied from the
        ' formatting culture, so resource text and number formatting always share one language,
        ' and both are set only for the current UI thread.
        System.Threading.Thread.CurrentThread.CurrentCulture = CultureInfo.CreateSpecificCulture(Variable.aplilang)            'Appli言語設定
        System.Threading.Thread.CurrentThread.CurrentUICulture = System.Threading.Thread.CurrentThread.CurrentCulture        'appli言語フォーム設定
    End Sub

    '*******************************************************************************************************************
    '* ファンクション名   : StartApp
    '*******************************************************************************************************************
    '* 機能               : MEAS/Analyzer起動処理
    '* 返値               : NO
    '* 機能説明           : 
    '*
    '*******************************************************************************************************************
    Private Sub StartApp(m As Integer)
        ' Runs one MEAS or Analyzer session. It connects through PortOpen, checks that mode m
        ' suits the detected model, shows the matching dialog modally with this form hidden, then
        ' always calls PortClose. When PortOpen returns False, the session still starts offline
        ' with fixed defaults.
        Dim result As DialogResult
        Dim result_flag As Boolean = False

        result_flag = PortOpen()            'インスツルメント確認
        ' Offline fallback: connect_instrument is cleared, the model and range mode get fixed
        ' defaults, and result_flag is forced to True so the session opens without an instrument.
        If result_flag = False Then        'インスツルメントが応答しない場合はオフライン設定
            Variable.connect_instrument = False
            Variable.Model = Variable._MODEL.BT4560
            Variable.range_mode = Variable._RANGE_MODE.NORMAL
            result_flag = True
        End If

        If result_flag Then
            ' When the mode does not fit the model's options, no dialog is shown and ModeNG
            ' reports the mismatch. The port opened above is still closed at the end.
            If Variable_lib.CheckMode(m) Then     'オプション機能-モードの整合性チェック
                ' The main form is hidden for the whole modal session and shown again only if it
                ' still exists afterwards.
                Me.Visible = False
                Variable_lib.SetConfigurableFreq(Variable.Model)        'MEASモードのCONFIG-RANGEのFREQUENCYにモデル上限を設定
                '*** Modeチェック ***
                Select Case Variable.mode
                    Case Variable._MODE.MEAS
                        ' Form_MEAS is the VB default instance. Disposing it after ShowDialog
                        ' returns makes the next access build a fresh form, so every session
                        ' starts from a newly constructed window.
                        result = Form_MEAS.ShowDialog(Me)
                        Form_MEAS.Dispose()
                        ' Abort returned by the child dialog closes this main form through the
                        ' cancel handler, and that close runs FormClosing, which saves the
                        ' interface settings.
                        If (result = Windows.Forms.DialogResult.Abort) Then
                            Btn_MEAS_meascancel_Click(Nothing, Nothing)
                        End If
                    Case Variable._MODE.ANALYZE
                        result = Form_Analyzer.ShowDialog(Me)
                        Form_Analyzer.Dispose()
                        If (result = Windows.Forms.DialogResult.Abort) Then
                            Btn_MEAS_meascancel_Click(Nothing, Nothing)
                        End If
                End Select
                ' The Abort path above can already have closed and disposed this form, and showing
                ' a disposed form raises an exception, so Visible is restored only when the form
                ' is still alive.
                If Not (Me.Disposing Or Me.IsDisposed) Then
                    Me.Visible = True
                End If
            Else
                ModeNG()
            End If
        Else
            InterfaceNG()
        End If
        ' The port is closed whatever path was taken above, including the ModeNG path. The
        ' returned flag is not used.
        result_flag = PortClose()
    End Sub

    '*******************************************************************************************************************
    '* ファンクション名   : InterfaceNG
    '*******************************************************************************************************************
    '* 機能               : インスツルメント、インターフェース接続応答なし
    '* 返値               : NO
    '* 機能説明           : 
    '*******************************************************************************************************************
    Private Sub InterfaceNG()
        ' Builds one message box from five resource strings, one per line.
        MsgBox(My.Resources.ConnectErr1 & vbNewLine & My.Resources.ConnectErr2 & vbNewLine & _
               My.Resources.ConnectErr3 & vbNewLine & My.Resources.ConnectErrRs & vbNewLine & My.Resources.ConnectErrUSB)
    End Sub

    '*******************************************************************************************************************
    '* ファンクション名   : ModeNG
    '*******************************************************************************************************************
    '* 機能               : オプション機能とモード不整合
    '* 返値               : NO
    '* 機能説明           : 
    '*******************************************************************************************************************
    Private Sub ModeNG()
        MsgBox(My.Resources.ModeErr)
    End Sub

    '*******************************************************************************************************************
    '* ファンクション名   : InitInterface
    '*******************************************************************************************************************
    '* 機能               : インターフェース初期化処理
    '* 返値               : NO
    '* 機能説明           : 
    '*******************************************************************************************************************
    Private Sub InitInterface()
        InitSerialPort()             'RS232C初期化
        InitLAN()                   'LAN初期化
    End Sub

    '*******************************************************************************************************************
    '* ファンクション名   : UpdateInterface
    '*******************************************************************************************************************
    '* 機能               : インターフェースUpdate処理
    '* 返値               : NO
    '* 機能説明           : 
    '*******************************************************************************************************************
    Private Sub UpdateInterface()
        ' Only the serial and USB port lists are rescanned. The LAN address and port boxes keep
        ' whatever the user typed.
        UpdateSerialPort()             'RS232C更新
    End Sub

    '*******************************************************************************************************************
    '* ファンクション名   : PortOpen
    '*******************************************************************************************************************
    '* 機能               : Port Open / Interface ID
    '* 返値               : TRUE / FALSE
    '* 機能説明           : 
    '*******************************************************************************************************************
    Private Function PortOpen() As Boolean
        ' Opens the interface chosen by the radio buttons, records the outcome in shared Variable
        ' fields and, when commtime is False, identifies the model. The return value is True
        ' whenever the open step failed, because offline use is allowed. When commtime is False,
        ' the return value is the result of SetModel instead.
        Dim result_flag As Boolean = False
        Dim strFunctionName As String = ""
        ' IFPortName stays "No Connect" unless the chosen open succeeds, in which case it takes
        ' the port name or IP address shown in that interface's control.
        Variable.IFPortName = "No Connect"
        If Rbtn_RS.Checked Then
            result_flag = RS_Open()
            ' check_if records the interface even when the open failed.
            Variable.check_if = Variable._IF.RS232C
            If result_flag Then
                Variable.IFPortName = Cbx_RS_port.Text
            End If
        ElseIf Rbtn_USB.Checked Then
            result_flag = USB_Open()
            Variable.check_if = Variable._IF.USB
            If result_flag Then
                Variable.IFPortName = Cbx_USB_port.Text
            End If
        ElseIf Rbtn_LAN.Checked Then
            result_flag = LAN_Open()
            Variable.check_if = Variable._IF.LAN
            If result_flag Then
                Variable.IFPortName = Tbx_LAN_address.Text
            End If
        End If

        ' connect_instrument keeps the real connection state, while result_flag is forced to True
        ' so a failed open still lets the caller go on offline.
        If result_flag = False Then
            Variable.connect_instrument = False
            result_flag = True
        Else
            Variable.connect_instrument = True
        End If
        ' With commtime False, SetModel runs even when no instrument is connected, and its result
        ' replaces the forced True.
        If Variable.commtime = False Then
            If result_flag Then
                result_flag = Variable_lib.SetModel()        'デバイス確認処理
                If result_flag Then
                    ' The LAN radio button is disabled when range_mode is not STD_LAN and is
                    ' ordered below SP_100V in the _RANGE_MODE enum. This comparison depends on
                    ' the enum's declared order, so reordering the enum changes which modes turn
                    ' LAN off.
                    If Variable.range_mode <> Variable._RANGE_MODE.STD_LAN Then             'MEAS Auto以外の測定ModeでLAN Offに変更
                        If Variable.range_mode < Variable._RANGE_MODE.SP_100V Then
                            Lan_Disable()
                        End If
                    End If
                End If
            End If
        End If

        Return result_flag

    End Function

    '*******************************************************************************************************************
    '* ファンクション名   : PortClose
    '*******************************************************************************************************************
    '* 機能               : Port Close
    '* 返値               : TRUE / FALSE
    '* 機能説明           : 
    '*******************************************************************************************************************
    Private Function PortClose() As Boolean
        ' When no interface button is checked, nothing is closed and False is returned.
        Dim result_flag As Boolean = False
        If Rbtn_RS.Checked Then
            result_flag = RS_Close()
        ElseIf Rbtn_USB.Checked Then
            result_flag = USB_Close()
        ElseIf Rbtn_LAN.Checked Then
            result_flag = LAN_Close()
        End If

        Return result_flag

    End Function

    '*******************************************************************************************************************
    '* ファンクション名   : SendData
    '*******************************************************************************************************************
    '* 機能               : Send Data
    '* 返値               : TRUE / FALSE
    '* 機能説明           :
    '*******************************************************************************************************************
    Public Function SendData(ByVal snddata As String) As Boolean         'データ送信
        Dim result_flag As Boolean = False
        ' Callers pass bare commands, and the CR/LF terminator is added here for every transport.
        ' For example, "*opc?" goes out as "*opc?" followed by CR LF.
        snddata = snddata & vbCrLf
        If Rbtn_RS.Checked Then
            ' RS-232C and USB both go through the same SerialPort module, since the USB device
            ' appears as a COM port. Only LAN uses a separate module. With no button checked,
            ' False is returned and nothing is sent.
            result_flag = SerialPort.SerialPort_SendData(snddata)
        ElseIf Rbtn_USB.Checked Then
            result_flag = SerialPort.SerialPort_SendData(snddata)
        ElseIf Rbtn_LAN.Checked Then
            result_flag = LAN_SendData(snddata)
        End If

        Return result_flag
    End Function

    '*******************************************************************************************************************
    '* ファンクション名   : Test_SendData
    '*******************************************************************************************************************
    '* 機能               : Test Send Data
    '* 返値               : TRUE / FALSE
    '* 機能説明           :
    '*******************************************************************************************************************
    Public Function Test_SendData(ByVal snddata As String) As Boolean         'データ送信
        ' Same routing as SendData, but the serial path uses the Test_ send call used while
        ' probing ports. LAN has no test variant and uses the normal LAN send.
        Dim result_flag As Boolean = False
        snddata = snddata & vbCrLf
        If Rbtn_RS.Checked Then
            result_flag = SerialPort.Test_SerialPort_SendData(snddata)
        ElseIf Rbtn_USB.Checked Then
            result_flag = SerialPort.Test_SerialPort_SendData(snddata)
        ElseIf Rbtn_LAN.Checked Then
            result_flag = LAN_SendData(snddata)
        End If

        Return result_flag
    End Function

    '*******************************************************************************************************************
    '* ファンクション名   : ReceiveData
    '*******************************************************************************************************************
    '* 機能               : Receive Data
    '* 返値               : TRUE / FALSE
    '* 機能説明           :
    '*******************************************************************************************************************

    Public Function ReceiveData(ByRef rcvdata As String) As Boolean      '受信
        ' Performs one receive poll on the current transport. It can return True with an empty
        ' string, so callers such as SendAndReceiveData loop until a delimiter arrives.
        Dim result_flag As Boolean = False
        If Rbtn_RS.Checked Then
            result_flag = SerialPort.SerialPort_ReceiveData(rcvdata)
        ElseIf Rbtn_USB.Checked Then
            result_flag = SerialPort.SerialPort_ReceiveData(rcvdata)
        ElseIf Rbtn_LAN.Checked Then
            result_flag = LAN_ReceiveData(rcvdata)
        End If
        Return result_flag
    End Function

    '*******************************************************************************************************************
    '* ファンクション名   : Test_ReceiveData
    '*******************************************************************************************************************
    '* 機能               : Test Receive Data
    '* 返値               : TRUE / FALSE
    '* 機能説明           :
    '*******************************************************************************************************************

    Public Function Test_ReceiveData(ByRef rcvdata As String) As Boolean      '受信
        Dim result_flag As Boolean = False
        ' Probe counterpart of ReceiveData: the serial path uses the Test_ receive call, and LAN
        ' uses the normal LAN receive.
        If Rbtn_RS.Checked Then
            result_flag = SerialPort.Test_SerialPort_ReceiveData(rcvdata)
        ElseIf Rbtn_USB.Checked Then
            result_flag = SerialPort.Test_SerialPort_ReceiveData(rcvdata)
        ElseIf Rbtn_LAN.Checked Then
            result_flag = LAN_ReceiveData(rcvdata)
        End If
        Return result_flag
    End Function

    '*******************************************************************************************************************
    '* ファンクション名   : SendAndReceiveData
    '*******************************************************************************************************************
    '* 機能               : Send and Receive Data
    '* 返値               : TRUE / FALSE
    '* 機能説明           :
    '*******************************************************************************************************************
    Public Function SendAndReceiveData(ByVal snddata As String, ByRef rcvdata As String, ByVal timeout As Long) As Boolean
        ' Sends one command and polls ReceiveData until a reply containing LF arrives, the timeout
        ' in milliseconds runs out, or flag_cmd_stop is set. Reply chunks are joined in rcvdata,
        ' and all CR and LF characters are removed before returning True. A timeout shows a
        ' message box and returns False. Passing Variable.TimeoutForever turns off the timeout
        ' check.
        Dim result_flag As Boolean = False
        Dim rcvpos As Integer = -1
        Dim buff As String
        Dim sw As New Stopwatch
        Dim sepchars As Char() = vbLf.ToCharArray()
        Dim timeoutcnt As Integer = 100

        ' When the send fails, rcvdata is left untouched and False is returned without reading.
        result_flag = SendData(snddata)             'データ送信
        If result_flag = True Then
            rcvdata = ""
            sw.Reset()
            sw.Start()
            Do
                ' The stop flag is checked before each read. AbortReadWrite clears it and drains
                ' one reply, so a stop request ends the current exchange with False and does not
                ' carry over to the next one.
                If Variable.flag_cmd_stop Then
                    result_flag = False
                    AbortReadWrite()
                    Exit Do
                End If
                buff = ""
                ' A failed read does not end the loop. Polling goes on until a delimiter arrives,
                ' the timeout expires or a stop is requested, so with TimeoutForever only a reply
                ' or a stop request ends the loop.
                result_flag = ReceiveData(buff)
                If result_flag = True Then
                    If buff <> "" Then
                        rcvdata = rcvdata & buff
                        ' Only LF marks the end of a reply. For example, chunks "1.23" and
                        ' "4E-3\r\n" build "1.234E-3\r\n", where LF is found at index 8, so the
                        ' loop ends.
                        rcvpos = rcvdata.IndexOfAny(sepchars)       'データ区切り判定
                        If rcvpos >= 0 Then                         'データ区切りがあるとき
                            ' Every CR and LF in the whole buffer is removed, not just the final
                            ' pair. Text that arrived after the LF in the same chunk stays joined
                            ' to the reply: "OK\r\nX" becomes "OKX".
                            rcvdata = rcvdata.Replace(vbCr, "")     'CRを削除
                            rcvdata = rcvdata.Replace(vbLf, "")     'LFを削除
                            Exit Do
                        End If
                    End If
                End If
                ' Elapsed time is measured from the start of the first read, not from the send.
                ' For example, with timeout 300 the first poll at or after 300 ms shows the
                ' Timeout message and returns False.
                If timeout <> Variable.TimeoutForever Then
                    If sw.ElapsedMilliseconds >= timeout Then   'タイムアウト
                        MsgBox(My.Resources.Timeout)
                        result_flag = False
                        Exit Do
                    End If
                End If
                ' Pending window messages are processed between polls so the UI keeps responding
                ' during a wait. This also means other event handlers can run inside this loop.
                Application.DoEvents()
            Loop
            sw.Stop()
        End If

        Return result_flag

    End Function

    '*******************************************************************************************************************
    '* ファンクション名   : AbortReadWrite
    '*******************************************************************************************************************
    '* 機能               : Prompt(>)を空読みして、応答が返ってきたとき処理中の動作が中止されたと判断する
    '* 返値               : NO
    '* 機能説明           :
    '*******************************************************************************************************************
    Public Sub AbortReadWrite()
        ' Called when a stop is requested during SendAndReceiveData. It performs a single read to
        ' take up whatever the instrument returns next and writes it only to the debug output.
        Dim rcvdata As String = ""
        ' The flag is cleared before reading, so the next SendAndReceiveData call does not stop
        ' immediately.
        Variable.flag_cmd_stop = False
        ReceiveData(rcvdata)
        ' Debug.WriteLine output appears only in builds where DEBUG is defined. The drained text
        ' is otherwise discarded.
        Debug.WriteLine(rcvdata)
    End Sub

    '*******************************************************************************************************************
    '* ファンクション名   : Test_SendAndReceiveData
    '*******************************************************************************************************************
    '* 機能               : Test Send and Receive Data
    '* 返値               : TRUE / FALSE
    '* 機能説明           :
    '*******************************************************************************************************************
    Public Function Test_SendAndReceiveData(ByVal snddata As String, ByRef rcvdata As String, ByVal timeout As Long) As Boolean
        ' Probe version of SendAndReceiveData. It uses the Test_ send and receive calls and
        ' returns False silently on timeout, so trying ports or speeds that do not answer shows no
        ' message boxes. The stop flag is handled the same way.
        Dim result_flag As Boolean = False
        Dim rcvpos As Integer = -1
        Dim buff As String
        Dim sw As New Stopwatch
        Dim sepchars As Char() = vbLf.ToCharArray()

        result_flag = Test_SendData(snddata)             'データ送信
        If result_flag = True Then
            rcvdata = ""
            sw.Reset()
            sw.Start()
            Do
                If Variable.flag_cmd_stop Then
                    result_flag = False
                    AbortReadWrite()
                    Exit Do
                End If
                buff = ""
                result_flag = Test_ReceiveData(buff)
                If result_flag And buff <> "" Then
                    rcvdata = rcvdata & buff
                    rcvpos = rcvdata.IndexOfAny(sepchars)       'データ区切り判定
                    If rcvpos >= 0 Then                         'データ区切りがあるとき
                        rcvdata = rcvdata.Replace(vbCr, "")     'CRを削除
                        rcvdata = rcvdata.Replace(vbLf, "")     'LFを削除
                        Exit Do
                    End If
                End If
                If timeout <> Variable.TimeoutForever Then
                    If sw.ElapsedMilliseconds >= timeout Then   'タイムアウト
                        ' No message box here, unlike SendAndReceiveData, because a silent port is
                        ' an expected outcome during probing.
                        result_flag = False
                        Exit Do
                    End If
                End If
                Application.DoEvents()
            Loop
            sw.Stop()
        End If

        Return result_flag

    End Function

    '*******************************************************************************************************************
    '* ファンクション名   : RS_Open
    '*******************************************************************************************************************
    '* 機能               : Port Open 
    '* 返値               : TRUE / FALSE
    '* 機能説明           : 
    '*******************************************************************************************************************
    Private Function RS_Open() As Boolean
        ' Opens the selected RS-232C port at the speed shown in the speed combo, sends the ID
        ' query "QPID" and accepts the port only if the reply contains the expected model string.
        ' On a match the port stays open; otherwise it is closed and False is returned.
        Dim result_flag As Boolean = False
        Dim strPortName As String = ""
        Dim intSpeed As Integer = 9600          'デフォルト9600bps
        Dim strvIDN As String = "QPID"
        Dim strID As String = ""
        Dim strvABRTTRG As String = ":abor" & vbCrLf & ":trig:sour ext" & vbCrLf & "*opc?"
        Dim strABRTTRG As String = ""

        strPortName = Cbx_RS_port.Text
        ' The speed comes from the combo's text, not its index, so the list items must be plain
        ' numbers such as 9600.
        intSpeed = Functions.StringToInteger(Cbx_RS_speed.Text, False)
        result_flag = SerialPort.Test_SerialPort_Open(strPortName, intSpeed)    '通信ポート開設
        If result_flag Then     'SerialPort存在
            ' Probing uses a fixed 300 ms wait for the ID reply.
            result_flag = Test_SendAndReceiveData(strvIDN, strID, 300)
            If result_flag And strID.IndexOf("BT4560") >= 0 Then               'InstrumentあってるかID
                ' The abort, external-trigger and "*opc?" commands are joined with CR/LF, and
                ' SendData adds a final CR/LF, so they go out as three lines. Only the first reply
                ' line ending in LF is awaited. The result is ignored, and the port counts as
                ' found anyway.
                Test_SendAndReceiveData(strvABRTTRG, strABRTTRG, Variable.TimeoutShort)
                result_flag = True            'BT4560有り
            Else
                result_flag = False
                ' The port is closed only when the open succeeded but the ID did not match. When
                ' the open itself failed, there is nothing to close.
                SerialPort.SerialPort_Close()       'BT4560無し
            End If
        End If

        Return result_flag
    End Function

    '*******************************************************************************************************************
    '* ファンクション名   : RS_Close
    '*******************************************************************************************************************
    '* 機能               : Port Close
    '* 返値               : TRUE / FALSE
    '* 機能説明           :
    '*******************************************************************************************************************
    Private Function RS_Close() As Boolean
        Return SerialPort.SerialPort_Close()
    End Function

    '*******************************************************************************************************************
    '* ファンクション名   : USB_Open
    '*******************************************************************************************************************
    '* 機能               : Port Open 
    '* 返値               : TRUE / FALSE
    '* 機能説明           : 
    '*******************************************************************************************************************
    Private Function USB_Open() As Boolean
        ' Probes the selected USB COM port at each speed in Variable.ComSpeed in turn, keeping the
        ' port open at the first speed where the ID query returns an accepted ID. It returns False
        ' when no speed matches, including when ComSpeed is empty.
        Dim result_flag As Boolean = False
        Dim strPortName As String = ""
        Dim intSpeed As Integer = 9600          'デフォルト9600bps
        Dim strvIDN As String = "QPID"
        Dim strID As String = ""
        Dim strvABRTTRG As String = ":abor" & vbCrLf & ":trig:sour ext" & vbCrLf & "*opc?"
        Dim strABRTTRG As String = ""
        Dim intSPindex As Integer

        strPortName = Cbx_USB_port.Text
        ' For example, with three speeds where only the second one answers: the first open times
        ' out after 300 ms and is closed, the second matches and the loop exits with the port
        ' open, and the third is never tried.
        For intSPindex = 0 To Variable.ComSpeed.Length - 1
            intSpeed = Variable.ComSpeed(intSPindex)         'Select bps
            result_flag = SerialPort.Test_SerialPort_Open(strPortName, intSpeed)    '通信ポート開設
            If result_flag = True Then      'SerialPort存在
                result_flag = Test_SendAndReceiveData(strvIDN, strID, 300)
                If result_flag = True Then
                    ' An ID containing the model string or equal to the exact alternative string
                    ' is accepted. Any other reply counts as a mismatch, and the next speed is
                    ' tried.
                    If strID.IndexOf("BT4560") >= 0 Or strID = "XE505" Then               'InstrumentあってるかID
                        Test_SendAndReceiveData(strvABRTTRG, strABRTTRG, Variable.TimeoutShort)
                        ' Exit For skips the SerialPort_Close below, which is how the matching
                        ' port stays open for the session.
                        Exit For
                    Else
                        result_flag = False     'InstrumentがBT4560じゃない
                    End If
                Else
                    result_flag = False
                End If
                ' Reached only after an open succeeded without a matching ID, so each failed speed
                ' is closed before the next open. A speed whose open fails skips both the probe
                ' and the close.
                SerialPort.SerialPort_Close()       'BT4560無し
            End If
        Next

        ' The result of the last attempt decides the return value, so it is True only when the
        ' loop ended through Exit For.
        Return result_flag
    End Function

    '*******************************************************************************************************************
    '* ファンクション名   : USB_Close
    '*******************************************************************************************************************
    '* 機能               : Port Close
    '* 返値               : TRUE / FALSE
    '* 機能説明           :
    '*******************************************************************************************************************
    Private Function USB_Close() As Boolean
        Return SerialPort.SerialPort_Close()
    End Function

    '*******************************************************************************************************************
    '* ファンクション名   : InitLAN
    '*******************************************************************************************************************
    '* 機能               : LAN初期化処理
    '* 返値               : 
    '* 機能説明           :
    '*******************************************************************************************************************
    Private Sub InitLAN()
        ' The address and port boxes are filled from saved settings. FormClosing writes them back
        ' only when LAN is the checked interface.
        Tbx_LAN_address.Text = My.Settings.IPaddress
        Tbx_LAN_port.Text = My.Settings.LANPort.ToString
    End Sub

    Private Sub Lan_Disable()
        ' Only disables the button; it does not uncheck LAN if it is already selected.
        Rbtn_LAN.Enabled = False
    End Sub

    '*******************************************************************************************************************
    '* ファンクション名   : LAN_Open
    '*******************************************************************************************************************
    '* 機能               : Port Open 
    '* 返値               : TRUE / FALSE
    '* 機能説明           : 
    '*******************************************************************************************************************
    Private Function LAN_Open() As Boolean
        ' The port box text is passed unparsed; LAN.LANPort_Open receives it as typed.
        Return LAN.LANPort_Open(Tbx_LAN_address.Text, Tbx_LAN_port.Text)
    End Function

    '*******************************************************************************************************************
    '* ファンクション名   : LAN_Close
    '*******************************************************************************************************************
    '* 機能               : Port Close
    '* 返値               : TRUE / FALSE
    '* 機能説明           :
    '*******************************************************************************************************************
    Private Function LAN_Close() As Boolean
        Return LAN.LANPort_Close()
    End Function

    '*******************************************************************************************************************
    '* ファンクション名   : LAN_SendData
    '*******************************************************************************************************************
    '* 機能               : LanのSendData
    '* 返値               : TRUE / FALSE
    '* 機能説明           :
    '*******************************************************************************************************************
    Private Function LAN_SendData(ByVal snddata As String) As Boolean
        Return LAN.LANPort_SendData(snddata)
    End Function

    '*******************************************************************************************************************
    '* ファンクション名   : LAN_ReceiveData
    '*******************************************************************************************************************
    '* 機能               : LanのReceiveData
    '* 返値               : TRUE / FALSE
    '* 機能説明           :
    '*******************************************************************************************************************

    Private Function LAN_ReceiveData(ByRef rcvdata As String) As Boolean      '受信
        Return LAN.LANPort_ReceiveData(rcvdata)
    End Function

    '*******************************************************************************************************************
    '* ファンクション名   : InitSerialPort
    '*******************************************************************************************************************
    '* 機能               : RS接続可能配列設定
    '* 返値               : 
    '* 機能説明           :
    '*******************************************************************************************************************
    Private Sub InitSerialPort()
        ' Rebuilds both port lists from the system, enables or disables each interface's controls
        ' by whether any port was found, restores the saved port and speed selections, then checks
        ' the radio button saved in My.Settings.SerialPort.
        Dim list_pnp As New Dictionary(Of String, String)
        Dim list_pnp2 As New Dictionary(Of String, Integer)
        Dim slist_pnp As List(Of KeyValuePair(Of String, String))
        Dim slist_pnp2 As List(Of KeyValuePair(Of String, Integer))
        Dim intCount As Integer = 0
        Dim bolChange As Boolean = False
        Dim interface_num As Integer = Variable._IF.USB

        Cbx_RS_port.Items.Clear()
        Cbx_USB_port.Items.Clear()

        Functions.EnumSerialPorts(list_pnp)     'RS232C
        Functions.EnumUSBDevices(list_pnp2)     'USB device
        ' Both lists are sorted by dictionary key before filling the combos, so the order in each
        ' combo follows the keys rather than the port numbers.
        slist_pnp = (From v In list_pnp Order By v.Key).ToList
        slist_pnp2 = (From v As KeyValuePair(Of String, Integer) In list_pnp2 Order By v.Key).ToList

        Dim count_pnp As Integer = slist_pnp.Count
        Dim count_pnp2 As Integer = slist_pnp2.Count

        ' With no RS-232C ports, the speed combo is still set to index 0 so it always has a
        ' selection, and all RS controls are disabled.
        If count_pnp = 0 Then              '接続可能なRS232Cが無い
            Cbx_RS_speed.SelectedIndex = 0
            Rbtn_RS.Enabled = False
            Cbx_RS_port.Enabled = False
            Cbx_RS_speed.Enabled = False
        Else
            For Each d In slist_pnp
                Cbx_RS_port.Items.Add(d.Key)
            Next
            Rbtn_RS.Enabled = True
            Cbx_RS_port.Enabled = True
            Cbx_RS_speed.Enabled = True
        End If

        If count_pnp2 = 0 Then              '接続可能なUSBが無い
            Rbtn_USB.Enabled = False
            Cbx_USB_port.Enabled = False
        Else
            For Each d In slist_pnp2
                ' USB entries are shown as "COM" plus the dictionary value, so a device whose
                ' value is 5 appears as "COM5". This text is what USB_Open later uses as the port
                ' name.
                Cbx_USB_port.Items.Add("COM" & d.Value.ToString)
            Next
            Rbtn_USB.Enabled = True
            Cbx_USB_port.Enabled = True
        End If

        Dim nameport As Integer = 0
        Dim speedport As Integer = 0

        ' SpeedCom is a combo index, not a bit rate. Values outside 0 to 2 fall back to 0, so a
        ' stored 3 selects the first speed.
        speedport = My.Settings.SpeedCom
        nameport = Cbx_RS_port.FindStringExact(My.Settings.NameCom)             'comName
        If nameport < 0 Then nameport = 0
        ' A saved port name that is no longer present gives FindStringExact -1, which falls back
        ' to the first port in the list.
        If speedport < 0 Or speedport > 2 Then speedport = 0                    'comSpeed

        Cbx_RS_speed.SelectedIndex = speedport
        If count_pnp > 0 Then
            Cbx_RS_port.SelectedIndex = nameport
        End If

        ' RS and USB share the single NameCom setting, so a name saved from one interface is also
        ' looked up in the other list and falls back to index 0 there when absent.
        nameport = Cbx_USB_port.FindStringExact(My.Settings.NameCom)            'comName
        If nameport < 0 Then nameport = 0

        If count_pnp2 > 0 Then
            Cbx_USB_port.SelectedIndex = nameport
        End If

        ' The saved interface is checked even if its controls were disabled above because no port
        ' was found. An unknown stored value selects USB.
        Select Case My.Settings.SerialPort              'com method
            Case Variable._IF.RS232C
                Rbtn_RS.Checked = True
            Case Variable._IF.USB
                Rbtn_USB.Checked = True
            Case Variable._IF.LAN
                Rbtn_LAN.Checked = True
            Case Else
                Rbtn_USB.Checked = True
        End Select
    End Sub

    '*******************************************************************************************************************
    '* ファンクション名   : UpdateSerialPort
    '*******************************************************************************************************************
    '* 機能               : FORM表示とCombo更新
    '* 返値               : 
    '* 機能説明           :
    '*******************************************************************************************************************
    Private Sub UpdateSerialPort()
        ' Same rescan as InitSerialPort, triggered by the update button, but the interface that
        ' was checked before the rescan is kept instead of reloading it from settings.
        Dim list_pnp As New Dictionary(Of String, String)
        Dim list_pnp2 As New Dictionary(Of String, Integer)
        Dim slist_pnp As List(Of KeyValuePair(Of String, String))
        Dim slist_pnp2 As List(Of KeyValuePair(Of String, Integer))
        Dim intCount As Integer = 0
        Dim bolChange As Boolean = False
        Dim interface_num As Integer = Variable._IF.USB

        ' Only USB and RS are remembered. When LAN was checked, interface_num stays USB and the
        ' USB button is checked after the rescan.
        If Rbtn_USB.Checked Then
            interface_num = Variable._IF.USB
        ElseIf Rbtn_RS.Checked Then
            interface_num = Variable._IF.RS232C
        Else
            interface_num = Variable._IF.USB
        End If

        Cbx_RS_port.Items.Clear()
        Cbx_USB_port.Items.Clear()

        Functions.EnumSerialPorts(list_pnp)     'RS232C
        Functions.EnumUSBDevices(list_pnp2)     'USB device
        slist_pnp = (From v In list_pnp Order By v.Key).ToList
        slist_pnp2 = (From v As KeyValuePair(Of String, Integer) In list_pnp2 Order By v.Key).ToList

        Dim count_pnp As Integer = slist_pnp.Count
        Dim count_pnp2 As Integer = slist_pnp2.Count

        If count_pnp = 0 Then              '接続可能なRS232Cが無い
            Cbx_RS_speed.SelectedIndex = 0
            Rbtn_RS.Enabled = False
            Cbx_RS_port.Enabled = False
            Cbx_RS_speed.Enabled = False
        Else
            For Each d In slist_pnp
                Cbx_RS_port.Items.Add(d.Key)
            Next
            Rbtn_RS.Enabled = True
            Cbx_RS_port.Enabled = True
            Cbx_RS_speed.Enabled = True
        End If

        If count_pnp2 = 0 Then              '接続可能なUSBが無い
            Rbtn_USB.Enabled = False
            Cbx_USB_port.Enabled = False
        Else
            For Each d In slist_pnp2
                Cbx_USB_port.Items.Add("COM" & d.Value.ToString)
            Next
            Rbtn_USB.Enabled = True
            Cbx_USB_port.Enabled = True
        End If

        Dim nameport As Integer = 0
        Dim speedport As Integer = 0

        speedport = My.Settings.SpeedCom
        ' Port selection is restored from the saved NameCom and SpeedCom, not from what was
        ' selected before the rescan, so an unsaved choice is replaced.
        nameport = Cbx_RS_port.FindStringExact(My.Settings.NameCom)
        If nameport < 0 Then nameport = 0
        If speedport < 0 Or speedport > 2 Then speedport = 0

        Cbx_RS_speed.SelectedIndex = speedport
        If count_pnp > 0 Then
            Cbx_RS_port.SelectedIndex = nameport
        End If

        nameport = Cbx_USB_port.FindStringExact(My.Settings.NameCom)
        If nameport < 0 Then nameport = 0

        If count_pnp2 > 0 Then
            Cbx_USB_port.SelectedIndex = nameport
        End If

        Select Case interface_num
            Case Variable._IF.RS232C
                Rbtn_RS.Checked = True
            Case Variable._IF.USB
                Rbtn_USB.Checked = True
            Case Variable._IF.LAN
                Rbtn_LAN.Checked = True
            Case Else
                Rbtn_USB.Checked = True
        End Select
    End Sub

    '*******************************************************************************************************************
    '* ファンクション名   : Btn_MEAS_Click
    '*******************************************************************************************************************
    '* 機能               : MEAS
    '* 返値               : NO
    '* 機能説明           : 
    '*******************************************************************************************************************
    Private Sub Btn_MEAS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_Meas.Click
        ' Starts a MEAS session. StartApp receives the mode as an integer from Variable._MODE.
        StartApp(Variable._MODE.MEAS)     'MEAS起動
    End Sub

    '*******************************************************************************************************************
    '* ファンクション名   : Btn_Analyzer_Click
    '*******************************************************************************************************************
    '* 機能               : Analyzer
    '* 返値               : NO
    '* 機能説明           : 
    '*******************************************************************************************************************
    Private Sub Btn_Analyzer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_Analyzer.Click
        StartApp(Variable._MODE.ANALYZE)    'Analyzer起動
    End Sub

    '*******************************************************************************************************************
    '* ファンクション名   : Btn_update_Click
    '*******************************************************************************************************************
    '* 機能               : interface update
    '* 返値               : NO
    '* 機能説明           : 
    '*******************************************************************************************************************
    Private Sub Btn_update_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_update.Click
        UpdateInterface()                    'interface Update
    End Sub

    '*******************************************************************************************************************
    '* ファンクション名   : Btn_MEAS_meascancel_Click
    '*******************************************************************************************************************
    '* 機能               : cancel
    '* 返値               : NO
    '* 機能説明           : 
    '*******************************************************************************************************************
    Private Sub Btn_MEAS_meascancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_MEAS_meascancel.Click
        ' Close raises FormClosing, which saves the interface choice. StartApp also calls this
        ' handler with Nothing arguments when a child dialog returns Abort.
        Close()
    End Sub

    '*******************************************************************************************************************
    '* ファンクション名   : ExitToolStripMenuItem_Click
    '*******************************************************************************************************************
    '* 機能               : End
    '* 返値               : NO
    '* 機能説明           : 
    '*******************************************************************************************************************
    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Close()
    End Sub

    '*******************************************************************************************************************
    '* ファンクション名   : CalcAccuracyToolStripMenuItem_Click
    '*******************************************************************************************************************
    '* 機能               : 
    '* 返値               : NO
    '* 機能説明           : 
    '*******************************************************************************************************************
    Private Sub CalcAccuracyToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CalcAccuracyToolStripMenuItem.Click
        ' The main form is hidden while the accuracy dialog is open. The default instance is
        ' disposed afterwards so the next opening builds a new form.
        Me.Visible = False
        Form_Accur.ShowDialog(Me)
        Form_Accur.Dispose()
        Me.Visible = True
    End Sub

    '*******************************************************************************************************************
    '* ファンクション名   : OptionToolStripMenuItem_Click
    '*******************************************************************************************************************
    '* 機能               : 言語
    '* 返値               : NO
    '* 機能説明           : 
    '*******************************************************************************************************************
    Private Sub OptionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionToolStripMenuItem.Click
        ' Form_Option can change the stored language. The dialog is disposed so its next opening
        ' starts fresh.
        Form_Option.ShowDialog(Me)
        Form_Option.Dispose()
        ' Applying the language again affects later resource lookups and formatting. Refresh only
        ' repaints, so control texts already set on this form are not reloaded.
        LanguageSet()
        Me.Refresh()
    End Sub

    '*******************************************************************************************************************
    '* ファンクション名   : OutputOToolStripMenuItem_Click
    '*******************************************************************************************************************
    '* 機能               : 
    '* 返値               : NO
    '* 機能説明           : 
    '*******************************************************************************************************************
    Private Sub OutputOToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OutputOToolStripMenuItem.Click
        Form_Setting_Export.ShowDialog(Me)
        Form_Setting_Export.Dispose()
    End Sub

    '*******************************************************************************************************************
    '* ファンクション名   : VersionToolStripMenuItem_Click
    '*******************************************************************************************************************
    '* 機能               : version
    '* 返値               : NO
    '* 機能説明           : 
    '*******************************************************************************************************************
    Private Sub VersionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VersionToolStripMenuItem.Click
        Form_Version.ShowDialog(Me)
        Form_Version.Dispose()
    End Sub

    '*******************************************************************************************************************
    '* ファンクション名   : ManualMToolStripMenuItem_Click
    '*******************************************************************************************************************
    '* 機能               : manual
    '* 返値               : NO
    '* 機能説明           : 
    '*******************************************************************************************************************
    Private Sub ManualMToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ManualMToolStripMenuItem.Click
        ' Opens the user manual PDF from the Manuals folder beside the executable, choosing the
        ' Japanese file when the app language is "ja-JP" and the English file otherwise.
        Dim manualNameEng As String = "BT4560appli_UsersManual_Eng.pdf"
        Dim manualNameJpn As String = "BT4560appli_UsersManual_Jpn.pdf"
        Dim appliPath As String = Nothing
        Dim usrManualPath As String = ""
        Dim objProc As Process = Nothing

        Try
            appliPath = IO.Path.GetDirectoryName(Application.ExecutablePath)
        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Sub
        End Try

        ' GetDirectoryName returns Nothing for a root path, and that case is reported with the
        ' resource message instead of building a path.
        If IsNothing(appliPath) Then
            MsgBox(My.Resources.ErrPdfOpen)
        Else
            ' Only "ja-JP" selects the Japanese manual. "en-US" and every other culture name get
            ' the English one.
            Select Case (Variable.aplilang)
                Case "ja-JP"
                    usrManualPath = appliPath & "\Manuals\" & manualNameJpn
                Case "en-US"
                    usrManualPath = appliPath & "\Manuals\" & manualNameEng
                Case Else
                    usrManualPath = appliPath & "\Manuals\" & manualNameEng
            End Select

            Try
                ' Any exception from Process.Start, such as a missing file, is shown to the user
                ' and not rethrown.
                objProc = Process.Start(usrManualPath)           '指定したファイルを開く
            Catch ex As Exception
                MsgBox(ex.Message)           'エラー発生時に表示
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Writes the interface choice and that interface's port details into My.Settings. Only fields
    ''' belonging to the checked interface are updated, and the others keep their stored values.
    ''' </summary>
    Private Sub Form_Main_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim com_name As String = Nothing

        If Rbtn_RS.Checked Then
            ' CStr of a missing selection gives Nothing, which is stored as "" so NameCom is never
            ' Nothing.
            com_name = CStr(Cbx_RS_port.SelectedItem)
            My.Settings.SerialPort = Variable._IF.RS232C
            My.Settings.NameCom = If(IsNothing(com_name), "", com_name)
            ' The speed index is saved only for RS-232C, because USB_Open tries every speed in
            ' Variable.ComSpeed itself.
            My.Settings.SpeedCom = Cbx_RS_speed.SelectedIndex
        ElseIf Rbtn_USB.Checked Then
            com_name = CStr(Cbx_USB_port.SelectedItem)
            My.Settings.SerialPort = Variable._IF.USB
            My.Settings.NameCom = If(IsNothing(com_name), "", com_name)
        ElseIf Rbtn_LAN.Checked Then
            My.Settings.SerialPort = Variable._IF.LAN
            My.Settings.IPaddress = Tbx_LAN_address.Text
            ' An empty or non-numeric port box keeps the stored port number.
            Dim port As Integer
            ' Integer.TryParse guards the write: an empty or non-numeric port box keeps the stored
            ' port number.
            If Integer.TryParse(Tbx_LAN_port.Text, port) Then My.Settings.LANPort = port
        Else
            ' With no interface button checked, USB is stored and the port fields keep their
            ' earlier values.
            My.Settings.SerialPort = Variable._IF.USB
        End If
    End Sub

End Class
