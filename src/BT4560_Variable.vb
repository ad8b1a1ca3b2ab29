' Shared settings, lookup tables and reply-formatting helpers for a battery impedance meter. Most
' enums number their members 0, 1, 2… so that a member value is also a position in the parallel
' string and number arrays declared below. A raw reading goes first to GetValue2Status, which
' turns fixed sentinel magnitudes such as 1.0E+08 into a status. ConvertMeasureValue then either
' substitutes the status text or formats the number through ConvertExp and ConvertExp2IsoExp. R, X
' and Z formatting reads the module-wide range, so range must hold a _RANGE_VAL before those
' conversions run. CheckCommandErr queries the event status register through InterfaceLib, and
' ToHalfAdjust and ToRoundUp round at a chosen decimal position.
Imports System.Globalization
Imports BatteryImpedanceMeterApplication.STRUCTURE_SWEEPMEAS

Module Variable
#Region "Constants"
    ' ===============================================================
    '   CONSTANTS
    ' ===============================================================
    Public Const TimeoutDefault As Long = 5000                      ' 通信用デフォルトタイムアウト[ms]
    Public Const TimeoutForever As Long = 999999999 ' Infinite      ' 測定用無制限タイムアウト[ms]
    Public Const TimeoutShort As Long = 1000                        ' Query用通信タイムアウト[ms]
    Public Const TimeoutCheckConnection As Long = 500              ' 接続確認用通信タイムアウト[ms]
    Public Const TimeoutLonger As Long = 180000
    Public Const _OFF As Integer = 0
    Public Const _ON As Integer = 1
#End Region

#Region "Public Enumeration"
    ' ===============================================================
    '   ENUMERATE
    ' ===============================================================

    ' LCR or Analyzer Mode
    Public Enum _MODE
        ''' <summary>
        ''' Values index modeStr, which also holds a third entry that has no member here.
        ''' </summary>
        MEAS = 0            ' Z0=0
        ANALYZE = 1
    End Enum
    ' Instrument Parameter
    Public Enum PARAMETER
        ''' <summary>
        ''' Values index paralabel_All, paracmd, format_All, pmlabel_Cole2Plot and the four unitStr
        ''' arrays, which all have seven entries in this same order. These are also the para codes
        ''' that ConvertMeasureValue, GetValueIndex and ConvertExp2IsoExp switch on.
        ''' </summary>
        OFF = 0             ' Z0=0
        Z = 1               ' 102
        R = 2               ' 106
        X = 3               ' 107
        V = 4               ' 111
        PH = 5              ' 112
        T = 6               ' 113
    End Enum
    Public Enum TEMP_Z2005
        UNDER = 0
        LOW = 1
        MID = 2
        HIGH = 3
        OVER = 4
    End Enum
    Public Enum _TRIG_NO
        TRIG_1 = 0
        TRIG_2 = 1
    End Enum
    ' Trigger
    Public Enum _TRIG
        IMM = 0         ' Z4=0
        EXT = 1
    End Enum
    ' Function
    Public Enum _FUNCTION
        ''' <summary>
        ''' Order matches funcStr and funclabelStr. GetValueIndex gives each function the positions
        ''' of its values, for example ZPVT holds Z, θ and V at 0, 1 and 2.
        ''' </summary>
        RXVT = 0        ' Z82=0
        RXT = 1
        ZPVT = 2
        ZPT = 3
        VT = 4
    End Enum
    ' Speed
    Public Enum _SPEED_PARAM
        ''' <summary>
        ''' Order matches speedVZ.
        ''' </summary>
        V = 0
        Z = 1
    End Enum
    ' Speed
    Public Enum _SPEED
        ''' <summary>
        ''' Order matches speedStr, so MED shows as "MEDIUM".
        ''' </summary>
        FAST = 0        ' Z5=0
        MED = 1
        SLOW = 2
    End Enum
    ' Sweep Draw Mode
    Public Enum _SWEEPDRAW
        ''' <summary>
        ''' Order matches sweepdrawStr.
        ''' </summary>
        REAL = 0             ' Z193=0
        AFTER = 1
    End Enum
    ' Line Frequency (BT4560)
    Public Enum _LINE_FREQ
        ''' <summary>
        ''' Order matches LineFreqStr and LineFreqCmdStr.
        ''' </summary>
        HZ_50 = 0        ' Cmnd C8 = 0    ' 50Hz, ANLR only
        HZ_60 = 1        ' Cmnd C8 = 1    ' 60Hz
    End Enum
    ' Measure Type (BT4560)
    Public Enum _MEAS_TYPE
        NORMAL = 0        ' Cmnd C9 = 0     '  Normal Mode   ' ANLR only
        DEMO = 1          ' Cmnd C9 = 1     ' Demonstration Mode
    End Enum
    ' Data Output Mode for PC
    Public Enum _DATAFORMAT
        ''' <summary>
        ''' Order matches dataformatStr.
        ''' </summary>
        ASCII = 0           ' ZHD0
        REAL = 1            ' ZHD1
    End Enum

    Public Enum _MODEL
        BT4560 = 0
        OTHER = 1
    End Enum

    ' ===== Measuring Status
    Public Enum STATUS_MEAS
        ''' <summary>
        ''' Values 0 to 11 index the twelve entries of StatusMeasStr. FORMAT_ERR (12) has no entry
        ''' there, and ConvertMeasureValue maps it to an empty string instead of indexing the array.
        ''' </summary>
        NORMAL = 0
        OVER_RANGE = 1
        DRIFT_V = 2
        CONTACT_ERR_L = 3
        CONTACT_ERR_H = 4
        RETURN_CABLE_ERR = 5
        LIMIT_V = 6
        OVER_V = 7
        CONST_CURR_ERR = 8
        AD_ERR = 9
        BATTERY_ERR = 10
        NO_MEAS = 11
        FORMAT_ERR = 12
    End Enum

    ' ===== Temp. Status
    Public Enum STATUS_TEMP
        ''' <summary>
        ''' Values 0 to 4 index StatusTempStr. FORMAT_ERR (5) falls to the empty-string case in
        ''' ConvertMeasureValue.
        ''' </summary>
        NORMAL = 0
        OVER = 1
        UNDER = 2
        DISP_OUT = 3
        NO_MEAS = 4
        FORMAT_ERR = 5
    End Enum

    ' ===== GPIB status
    Public Enum ESR
        ''' <summary>
        ''' Bit weights of the IEEE 488.2 standard event status register. CheckCommandErr masks the
        ''' reply with CME Or EXE, which is 32 + 16 = 48.
        ''' </summary>
        PON = 128
        URQ = 64
        CME = 32
        EXE = 16
        DDE = 8
        QYE = 4
        RQC = 2
        OPC = 1
    End Enum

#Region "IM7580"
    Public Enum _COM_SPEED
        ''' <summary>
        ''' Order matches ComSpeed, so SP_19200 = 1 selects 19200.
        ''' </summary>
        SP_9600 = 0
        SP_19200 = 1
        SP_38400 = 2
    End Enum


    Public Enum _LEVEL_IM7580
        ''' <summary>
        ''' Order matches levelStr_IM7580 and levelunitStr_IM7580.
        ''' </summary>
        P = 0
        V = 1
        I = 2
    End Enum

    Public Enum _RANGE_VAL
        ''' <summary>
        ''' Members are not in ascending order, because 30 mΩ comes after 100 mΩ.
        ''' rangeStr_JP_BT4560, rangeStr_US_BT4560, rangecmd and rangeval follow this same order,
        ''' and so do DotArr, AddDotArr and d_formats in ConvertExp2IsoExp. Reordering the members
        ''' means reordering every one of those arrays.
        ''' </summary>
        mohm_3 = 0
        mohm_10 = 1
        mohm_100 = 2
        mohm_30 = 3
        mohm_300 = 4
        ohm_3 = 5
        ohm_30 = 6
    End Enum

    Public Enum _VRANGE_VAL
        ''' <summary>
        ''' Order matches rangeVStr, rangeVcmd and rangeVval.
        ''' </summary>
        V_10 = 0
        V_100 = 1
    End Enum

    Public Enum _SWEEPNOMMODE
        START_STOP = 0
        CENTER_SPAN = 1
        START_STEP = 2
        INTERVAL = 3
        CUSTOM = 4
    End Enum


#End Region

#End Region

    ' File type
    Public Enum FILETYPE
        BMP = 0
        JPEG = 1
        GIF = 2
        PNG = 3
    End Enum

#Region "Enumerate for Basic Setup"
    ' ===============================================================
    '   ENUMERATE for Basic Setup
    ' ===============================================================

    Public Enum _IF
        RS232C = 0
        USB = 1
        LAN = 2
    End Enum

    ' ===== BIAS
    Public Enum AC_DC
        AC = 0
        DC = 1
        ACDC = 2
        OFF = 3
    End Enum
    ' ===== OSC
    Public Enum ONOFF
        ''' <summary>
        ''' Order matches onoffStr.
        ''' </summary>
        _OFF = 0
        _ON = 1
    End Enum
    Public Enum CONTINUOUS
        _OFF = 0
        _ON = 1
    End Enum
    ' ===== ACCURACY
    Public Enum ACCUR_PARAMETER
        R_X = 0
        Z_PH = 1
        V = 2
        T = 3
    End Enum
    Public Enum _LEVEL
        ''' <summary>
        ''' Order matches levelStr, levelunitStr and limitunitStr.
        ''' </summary>
        V = 0
        CV = 1
        CC = 2
    End Enum
    ' ===== RANGE
    Public Enum _RANGE
        HOLD = 0
        AUTO = 1
    End Enum

    Public Enum _RANGE_MODE
        NORMAL = 0
        STD_LAN = 1
        SP_10V = 2
        SP_20V = 3
        SP_100V = 4
        SP_100V_EXTR = 5
    End Enum
#End Region

#Region "Enumerate for Sweep Measure"
    ' ===============================================================
    '   ENUMERATE for Sweep Measure 
    ' ===============================================================

    Public Enum LOG_LIN
        ''' <summary>
        ''' Order matches log_linStr.
        ''' </summary>
        LOG = 0
        LINEAR = 1
    End Enum

    Public Enum OUTPUT_MODE
        EXCEL_new = 0
        EXCEL = 1
        CSV = 2
    End Enum

#End Region

#Region "Enumerate for new Measure function"
    Public Enum _SWEEPTRIG
        ''' <summary>
        ''' Order matches sweeptrigStr, where SSTEP shows as "STEP".
        ''' </summary>
        SEQUENTIAL = 0
        REPEAT = 1
        SSTEP = 2
    End Enum

    Public Enum _SEGMENT_SWEEP
        ''' <summary>
        ''' Order matches segmentsweepStr.
        ''' </summary>
        _OFF = 0
        _ON = 1
        _INTERVAL = 2
    End Enum
#End Region

#Region "Enum for Analyze"
    ' ===== Analyze Mode
    Public Enum _MODE_ANALYZE
        ''' <summary>
        ''' Order matches modeAnalStr, where NONE shows as an empty string.
        ''' </summary>
        NONE = 0
        PARAMETER = 1
        COLE2PLOT = 2
    End Enum

    Public Enum MEAS_SWEEP_MODE
        FREQ = 0
        V = 1
        CV = 2
        CC = 3
    End Enum
    Public Enum MEAS_SWEEP_MODE_IM7580
        FREQ = 0
        P = 1
        V = 2
        I = 3
    End Enum


    Public Enum PROGRESSBAR_STATE
        Normal = 0
        Pause = 1
        Err = 2
    End Enum
#End Region

    ' ===== Common Enumerator =====
    Public Enum _SWEEP_MAIN
        ''' <summary>
        ''' Order matches sweepmainStr and sweepmainunitStr.
        ''' </summary>
        FREQ = 0
    End Enum
    Public Enum _SWEEPPARA
        PARA1 = 0
        PARA2 = 1
        PARA3 = 2
        PARA4 = 3
        ''' <summary>
        ''' POINT = -1 is outside 0 to 3, so it never equals a PARA slot. The arrays para,
        ''' graphcolor and Sweep_IM7580 each have exactly four elements, one per slot.
        ''' </summary>
        POINT = -1
    End Enum

    Public Enum TIME_UNIT
        Second = 0
        Minute = 1
        Hour = 2
    End Enum

#Region "Public Constant Variable"
    ' ==================================================================
    '   Public Constant VARIABLE
    ' ==================================================================

    ' Language
    Public defaultlang As String
    Public aplilang As String
    Public cont As Integer
    Public Const MeasPointMax As Integer = 1050
    Public Const MinFreq_BT4560 As Double = 0.1
    Public Const MinFreq_BT4560_SP As Double = 0.01
    Public Const MaxFreq_BT4560 As Double = 1050.0
    Public Const MaxFreq_BT4560_SP As Double = 10000.0
    Public Const Round1000 As Double = 1000.0
    ''' <summary>
    ''' π/180 and 180/π, so multiplying an angle converts between degrees and radians.
    ''' </summary>
    Public Const DEG2RAD As Double = 0.017453292519943295
    Public Const RAD2DEG As Double = 57.29577951308232
    Public Const NI_NI4882 As String = "C:\Program Files\National Instruments\NI-488.2"
#End Region

#Region "Public Variable"

    ' ==================================================================
    '   PUBLIC VARIABLE
    ' ==================================================================
    ' ***** Flag
    Public flag_measure As Boolean = False
    ''' <summary>
    ''' SerialPort's receive functions set this to True when a read throws.
    ''' </summary>
    Public flag_cmd_stop As Boolean = False
    Public commtime As Boolean = False
    Public connect_instrument As Boolean = False

    ' ***** Sweep
    Public Sweep As STRUCTURE_SWEEP
    Public Sweep_IM7580(0 To 3) As STRUCTURE_SWEEP
    Public SweepMeas As New List(Of STRUCTURE_SWEEPMEAS)
    Public SweepMeasList As New List(Of List(Of STRUCTURE_SWEEPMEAS))
    Public ConfigurableFreq1000_BT4560 As New List(Of Integer)
    Public graphcolor(0 To 3) As Int16
#End Region

#Region "Public Structure Variable"
    Public repeat_count As Integer
    Public repeat_interval As Integer
    Public repeat_unit As TIME_UNIT
#End Region

#Region "Public Variable for Basic Setup in Command mode"
    ' ==================================================================
    '   PUBLIC VARIABLE for Basic Setup in Command mode
    ' ==================================================================

    ' Basic Setup
    'Model, Interface
    Public Model As Integer
    
#Region "RS232C"
    Public check_if As Integer
    Public IFPortName As String
    ''' <summary>
    ''' Positions follow _COM_SPEED.
    ''' </summary>
    Public ComSpeed() As Integer = {9600, 19200, 38400}
#End Region

    ' Mode
    Public mode As Integer
    Public mode_anal As Integer

    ' BIAS
    Public meas_val As Integer
    Public func As Integer
    Public freq As Double
    ''' <summary>
    ''' Read by ConvertExp2IsoExp to scale R, X and Z readings. It must be a _RANGE_VAL from 0 to 6
    ''' whenever a non-V, non-T, non-θ value is formatted, because it indexes DotArr, AddDotArr and
    ''' d_formats.
    ''' </summary>
    Public range As Integer
    Public vrange As Integer
    ' OSC
    Public trig As Integer
    Public speed_z As Integer
    Public speed_v As Integer
    Public ave_num As Integer
    Public sweep_config As Boolean
    Public range_mode As Integer
    Public dataout_enable As Integer
    Public data_out As Integer

    ' Measurement
    Public RMeasErrorCount As Integer


    ' =====
    Public avg_V As Double
    Public avg_T As Double
    Public sweepcount As Integer

    Public SweepMeas_Cbx_MEAS_set As Boolean
    Public SweepMeas_Cbx_OutputNo As Boolean

    Public para1_min As Double
    Public para1_max As Double
    Public para2_min As Double
    Public para2_max As Double
    Public para3_min As Double
    Public para3_max As Double
    Public para4_min As Double
    Public para4_max As Double

    Public segmentsweep As Integer

    Public strSaveAllPath As String
#End Region

#Region "Public Array Variable"
    ' ==================================================================
    '   PUBLIC ARRAY VARIABLE
    ' ==================================================================
    Public cmd_sp_query() As String = {"qpid"}  'Identify Query
    Public cmd_without_timeout() As String = {"read"}  'Not use timeout

    Public para_list As New List(Of Integer)
    Public para(0 To 3) As Integer

    ' =====
    Public modelStr() As String = {"BT4560"}

    ''' <summary>
    ''' Twelve entries indexed by STATUS_MEAS 0 to 11. The first and last entries are blank, so
    ''' NORMAL never picks text here and NO_MEAS shows as an empty cell.
    ''' </summary>
    Public StatusMeasStr() As String = { _
        "", _
        "OverRange", _
        "DRIFT VOLTAGE", _
        "CONTACT ERROR L", _
        "CONTACT ERROR H", _
        "RETURN CABLE ERROR", _
        "OVER V LIMIT", _
        "OVER VOLTAGE", _
        "------", _
        "A/D ERROR", _
        "VREF ERROR B", _
        "" _
    }

    ''' <summary>
    ''' Indexed by STATUS_TEMP 0 to 4. The blank last entry makes NO_MEAS show as empty.
    ''' </summary>
    Public StatusTempStr() As String = { _
        "", _
        "+Over", _
        "+Under", _
        "--.-", _
        "" _
    }

    ' Function String
    Public funcStr() As String = {"RV", "R", "ZV", "Z", "V"}
    ''' <summary>
    ''' funclabel_Cole2Plot keeps only the two functions that return R and X.
    ''' </summary>
    Public funclabelStr() As String = {"(RXVT)", "(RXT)", "(ZθVT)", "(ZθT)", "(VT)"}
    Public funclabel_Parameter() As String = {"(RXVT)", "(RXT)", "(ZθVT)", "(ZθT)", "(VT)"}
    Public funclabel_Cole2Plot() As String = {"(RXVT)", "(RXT)"}
    Public dataformatStr() As String = {"ASCII", "REAL"}
    Public modeStr() As String = {"LCR", "ANALYZER", "TRANSFORMER"}

    ' Analysis Mode String
    Public modeAnalStr() As String = {"", "Parameter", "Cole-Cole Plot"}

    ' Level unit String
    Public unitStr_JP() As String = {"", "Ω", "Ω", "Ω", "V", "°", "℃"}
    Public unitStr_US() As String = {"", "ohm", "ohm", "ohm", "V", "deg", "deg C"}
    Public unitStr2_JP() As String = {"", "(Ω)", "(Ω)", "(Ω)", "(V)", "(°)", "(℃)"}
    Public unitStr2_US() As String = {"", "(ohm)", "(ohm)", "(ohm)", "(V)", "(deg)", "(deg C)"}
    ''' <summary>
    ''' isoStr and expStr are paired by position, with exponents from -18 to +15 in steps of 3.
    ''' ConvertExp finds the exponent in expStr and takes the SI prefix at the same index, for
    ''' example "E-03" at 5 gives "m".
    ''' </summary>
    Public isoStr() As String = {"a", "f", "p", "n", "u", "m", "", "k", "M", "G", "T", "P"}
    Public expStr() As String = {"E-18", "E-15", "E-12", "E-09", "E-06", "E-03", "E+00", "E+03", "E+06", "E+09", "E+12", "E+15"}


    ' P/M label
    Public pmlabel_Cole2Plot() As String = {"", "", "", "-", "", "", ""}


    ' Set Data Format in Sweep Measure
    Public format_All() As String = {"G6", "+0.00000E+00;-0.00000E+00;0.00000E+00", "+0.00000E+00;-0.00000E+00;0.00000E+00", "+0.00000E+00;-0.00000E+00;0.00000E+00", "+0.00000E+00;-0.00000E+00;0.00000E+00", "+0.00000E+00;-0.00000E+00;0.00000E+00", "+0.00000E+00;-0.00000E+00;0.00000E+00"}

''' <summary>
''' The subsets list only the labels a function offers, so a position in them is not a PARAMETER
''' value. For example, V is at 3 in paralabel_ZV but PARAMETER.V is 4.
''' </summary>
Public paralabel_All() As String = {"OFF", "Z", "R", "X", "V", "θ", "T"}
Public paralabel_RV() As String = {"OFF", "R", "X", "V", "T"}
Public paralabel_R() As String = {"OFF", "R", "X", "T"}
Public paralabel_ZV() As String = {"OFF", "Z", "θ", "V", "T"}
Public paralabel_Z() As String = {"OFF", "Z", "θ", "T"}
Public paralabel_V() As String = {"OFF", "V", "T"}
Public paralabel_Cole2Plot() As String = {"R", "X"}
Public paracmd() As String = {"OFF", "Z", "R", "X", "V", "θ", "T"}
Public onoffStr() As String = {"OFF", "ON"}

    ' Level String
    Public levelStr() As String = {"V", "CV", "CC"}
    Public levelStr_IM7580() As String = {"P", "V", "I"}

    'Level Unit String
    Public levelunitStr() As String = {"V", "V", "A"}
    Public levelunitStr_IM7580() As String = {"dBm", "mV", "mA"}
    'Limit Unit String
    Public limitunitStr() As String = {"A", "A", "V"}

    ' Range String

    Public rangeStr_JP_BT4560 As String() = {"3mΩ", "10mΩ", "100mΩ", "30mΩ", "300mΩ", "3Ω", "30Ω"}
    Public rangeStr_US_BT4560 As String() = {"3mohm", "10mohm", "100mohm", "30mohm", "300mohm", "3ohm", "30ohm"}
    Public rangeVStr() As String = {"10V", "100V"}
    ''' <summary>
    ''' rangecmd and rangeval describe the same ranges in that order, so index 3 gives "30.0E-3" and
    ''' 0.03.
    ''' </summary>
    Public rangecmd() As String = {"3.0E-3", "10.0E-3", "100.0E-3", "30.0E-3", "300.0E-3", "3.0E+0", "30.0E+0"}
    Public rangeVcmd() As String = {"10", "100"}
    Public rangeval() As Double = {0.003, 0.01, 0.1, 0.03, 0.3, 3, 30}
    Public rangeVval() As Double = {10, 100}
    ' Trig
    Public trigStr() As String = {"IMMEDIATE", "EXTERNAL"}
    Public trigNoStr() As String = {"1", "2"}
    ' Speed
    Public speedVZ() As String = {"V", "Z"}
    Public speedStr() As String = {"FAST", "MEDIUM", "SLOW"}
    ' OSC Frequency
    Public LineFreqStr() As String = {"50Hz", "60Hz"}
    Public LineFreqCmdStr() As String = {"50", "60"}

    ' Sweep All Data
    Public log_linStr() As String = {"LOG", "LINEAR"}

    Public sweepmainStr() As String = {"FREQUENCY"}
    Public sweepmainunitStr() As String = {"Hz"}

    Public sweeptrigStr() As String = {"SEQUENTIAL", "REPEAT", "STEP"}

    Public sweepdrawStr() As String = {"REAL", "AFTER"}

    Public segmentsweepStr() As String = {"OFF", "ON", "INTERVAL"}

    Public startdelayStr() As String = {"0", "3", "5", "10"}

#End Region

#Region "Function"
    ''' <summary>
    ''' Turns one raw reply field into display text. A normal status passes the number through
    ''' ConvertExp, and an error status replaces the number with the status string. status must come
    ''' from GetValue2Status using the same T-or-not choice as para.
    ''' </summary>
    Public Function ConvertMeasureValue(ByVal status As Integer, ByVal value As String, ByVal para As Integer) As String
        ' Temperature has its own status set and table. OVER, UNDER, DISP_OUT and NO_MEAS show
        ' StatusTempStr text, and FORMAT_ERR or any unknown code gives "".
        If para = PARAMETER.T Then
            Select Case status
                Case STATUS_TEMP.NORMAL
                    value = ConvertExp(value, para)
                Case STATUS_TEMP.OVER
                    value = StatusTempStr(status)
                Case STATUS_TEMP.UNDER
                    value = StatusTempStr(status)
                Case STATUS_TEMP.DISP_OUT
                    value = StatusTempStr(status)
                Case STATUS_TEMP.NO_MEAS
                    value = StatusTempStr(status)
                Case Else
                    value = ""
            End Select
            Return value
        End If
        Select Case status
            Case STATUS_MEAS.NORMAL
                value = ConvertExp(value, para)
            Case STATUS_MEAS.OVER_RANGE
                ' On over-range the voltage is still shown as a number, while every other
                ' parameter shows "OverRange".
                If para = PARAMETER.V Then
                    value = ConvertExp(value, para)
                Else
                    value = StatusMeasStr(status)
                End If
            Case STATUS_MEAS.DRIFT_V
                value = StatusMeasStr(status)
            Case STATUS_MEAS.CONTACT_ERR_L
                value = StatusMeasStr(status)
            Case STATUS_MEAS.CONTACT_ERR_H
                value = StatusMeasStr(status)
            Case STATUS_MEAS.RETURN_CABLE_ERR
                value = StatusMeasStr(status)
            Case STATUS_MEAS.LIMIT_V
                value = StatusMeasStr(status)
            Case STATUS_MEAS.OVER_V
                value = StatusMeasStr(status)
            Case STATUS_MEAS.CONST_CURR_ERR
                value = StatusMeasStr(status)
            Case STATUS_MEAS.AD_ERR
                value = StatusMeasStr(status)
            Case STATUS_MEAS.BATTERY_ERR
                value = StatusMeasStr(status)
            Case STATUS_MEAS.NO_MEAS
                value = StatusMeasStr(status)
            ' Covers FORMAT_ERR (12) and any unknown code, which have no StatusMeasStr entry.
            Case Else
                value = ""
        End Select
        Return value
    End Function

    ''' <summary>
    ''' Gives the position of _param among the values that function _func returns. For example, RXVT
    ''' with PARAMETER.V gives 2, and a parameter the function does not return gives -1.
    ''' </summary>
    Public Function GetValueIndex(ByVal IsT As Boolean, ByVal _func As Integer, ByVal _param As Integer) As Integer
        If IsT = False Then
            Select Case _func
                Case _FUNCTION.RXVT
                    Select Case _param
                        Case PARAMETER.R
                            Return 0
                        Case PARAMETER.X
                            Return 1
                        Case PARAMETER.V
                            Return 2
                        Case Else
                            Return -1
                    End Select
                Case _FUNCTION.RXT
                    Select Case _param
                        Case PARAMETER.R
                            Return 0
                        Case PARAMETER.X
                            Return 1
                        Case Else
                            Return -1
                    End Select
                Case _FUNCTION.ZPVT
                    Select Case _param
                        Case PARAMETER.Z
                            Return 0
                        Case PARAMETER.PH
                            Return 1
                        Case PARAMETER.V
                            Return 2
                        Case Else
                            Return -1
                    End Select
                Case _FUNCTION.ZPT
                    Select Case _param
                        Case PARAMETER.Z
                            Return 0
                        Case PARAMETER.PH
                            Return 1
                        Case Else
                            Return -1
                    End Select
                Case _FUNCTION.VT
                    Select Case _param
                        Case PARAMETER.V
                            Return 0
                        Case Else
                            Return -1
                    End Select
            End Select
        Else
            ' A temperature value always maps to position 0, whatever _func is.
            Select Case IsT
                Case True
                    Return 0
            End Select
        End If
    End Function

    ''' <summary>
    ''' A finite set of exact magnitudes marks error states. IsT chooses between the measurement
    ''' table and the temperature table, and every other parseable number is a NORMAL reading. Text
    ''' that does not parse as invariant-culture floating point gives FORMAT_ERR from the chosen
    ''' enum.
    ''' </summary>
    Public Function GetValue2Status(ByRef IsT As Boolean, ByVal val As String) As Integer
        Dim x As Double
        ' Z2005の項目有

        If Double.TryParse(val, NumberStyles.Float, CultureInfo.InvariantCulture, x) = True Then
            If IsT = False Then
                ' Select Case on a Double compares for exact equality. "+1.00000E+08" parses to
                ' exactly 1e8 and gives OVER_RANGE, which ConvertMeasureValue then shows as
                ' "OverRange".
                Select Case x
                    Case 1.0E+08
                        Return STATUS_MEAS.OVER_RANGE
                    Case 2.0E+08
                        Return STATUS_MEAS.DRIFT_V
                    Case 3.0E+08
                        Return STATUS_MEAS.CONTACT_ERR_L
                    Case 4.0E+08
                        Return STATUS_MEAS.CONTACT_ERR_H
                    Case 5.0E+08
                        Return STATUS_MEAS.RETURN_CABLE_ERR
                    Case 6.0E+08
                        Return STATUS_MEAS.LIMIT_V
                    Case 7.0E+08
                        Return STATUS_MEAS.OVER_V
                    Case 8.0E+08
                        Return STATUS_MEAS.CONST_CURR_ERR
                    Case 9.0E+08
                        Return STATUS_MEAS.AD_ERR
                    Case 1.0E+09
                        Return STATUS_MEAS.BATTERY_ERR
                    Case 2.0E+09
                        Return STATUS_MEAS.NO_MEAS
                    Case Else
                        Return STATUS_MEAS.NORMAL
                End Select
            Else
                ' The plain numbers 1 to 4 equal STATUS_TEMP OVER, UNDER, DISP_OUT and NO_MEAS, so
                ' the result indexes StatusTempStr directly.
                Select Case x
                    Case 1.0E+08        'XAAADBCC OVERF
                        Return 1
                    Case 2.0E+08        'XAAADBCC LOWER UNDER SHOOT
                        Return 2
                    Case 3.0E+08        'XAAADBCC UPPER OVER SHOOT
                        Return 3
                    Case 4.0E+08        'XAAADBCC OVERR
                        Return 4
                    Case Else
                        Return STATUS_TEMP.NORMAL
                End Select
            End If
        Else
            If IsT = False Then
                Return STATUS_MEAS.FORMAT_ERR

            Else
                Return STATUS_TEMP.FORMAT_ERR

            End If
        End If
    End Function

    ''' <summary>
    ''' Returns True only when value is none of the status sentinels (1e8 to 9e8, 1e9 and 2e9) and
    ''' is not zero, so an exact zero reading is treated like an error.
    ''' </summary>
    Public Function CheckMeasError(value As Double) As Boolean
        Dim isValid As Boolean = False
        If value = 100000000.0 Or value = 200000000.0 Or value = 300000000.0 Or value = 4.0E+08 Or value = 5.0E+08 Or value = 6.0E+08 Or _
            value = 7.0E+08 Or value = 8.0E+08 Or value = 9.0E+08 Or value = 1.0E+09 Or value = 2.0E+09 Or value = 0 Then
            isValid = False
        Else
            isValid = True
        End If
        Return isValid
    End Function

    ''' <summary>
    ''' Text without "E" is returned unchanged. Otherwise ConvertExp2IsoExp rewrites the exponent as
    ''' "E+00" or "E-03", and that suffix becomes a space plus "" or "m". With range = mohm_3 and a
    ''' resistance value, "+1.23456E-03" becomes "  1.2346E-03" and then "  1.2346 m".
    ''' </summary>
    Public Function ConvertExp(ByVal value As String, ByVal _para As Integer) As String
        Dim exppos As Integer
        Dim exp As String = ""

        If value.IndexOf("E") >= 0 Then
            value = ConvertExp2IsoExp(value, _para)
            exp = Right(value, 4)
            exppos = Array.IndexOf(expStr, exp)
            value = value.Replace(exp, " " & isoStr(exppos))
        End If
        Return value

    End Function

    ''' <summary>
    ''' The input must have a fixed layout of sign, seven-character mantissa, "E", exponent sign and
    ''' two digits, as in "+1.23456E-03". The result keeps the sign only when it is negative,
    ''' left-pads so decimal points line up, and uses an exponent of E+00 or E-03.
    ''' </summary>
    Public Function ConvertExp2IsoExp(ByVal value As String, ByVal _para As Integer) As String

        Dim pre As String = ""
        Dim pos As String = ""
        Dim posdata As Integer = 0
        Dim m As String = ""
        Dim post As String = ""
        Dim dm As Double = 0.0
        Dim ITm As Integer = 0
        Dim DTm As Integer = 0
        Dim pm As String = "+"
        Dim dotstr As String = ""
        Dim con As Double = 1.0

        Dim d_formats() As String = {"D4", "D4", "D3", "D4", "D3", "D2", "D4"}
        Dim V_format As String = "F5"
        Dim T_format As String = "F1"
        Dim DotArr() As Integer = {10000, 10000, 1000, 10000, 1000, 100, 10000}
        Dim AddDotArr() As String = {"", "", " ", "", " ", " ", ""}

        ' For "+1.23456E-03" this gives m = "E-03", pos = "-03", post = "+1.23456", pm = "+" and
        ' pre = "1.23456". The mantissa is parsed without its sign, so dm and ITm are never
        ' negative.
        m = Right(value, 4)
        pos = Right(value, 3)
        post = Left(value, 8)
        pm = Left(value, 1)
        pre = Right(post, 7)

        ' Failed parses leave posdata and dm at 0, so a malformed value formats as zero.
        Integer.TryParse(pos, posdata)
        Double.TryParse(pre, NumberStyles.Float, CultureInfo.InvariantCulture, dm)

        ' V and T are scaled to plain units and later printed with F5 or F1. For example, V
        ' "+3.80123E+00" becomes " 3.80123E+00".
        If _para = PARAMETER.V Or _para = PARAMETER.T Then
            con = 10 ^ posdata
            dm = dm * con
            m = "E+00"
        ElseIf _para = PARAMETER.PH Then
            con = 10 ^ posdata
            m = "E+00"
            dm = dm * con
            ITm = CInt(Fix(dm)) ' drop the fraction
            DTm = CInt((dm - ITm) * DotArr(2))
            If 0 <= ITm And ITm < 10 Then dotstr = "  "
            If 10 <= ITm And ITm < 100 Then dotstr = " "
        Else
            ' The 30 Ω range prints in ohms with four decimals.
            If range = _RANGE_VAL.ohm_30 Then
                con = 10 ^ posdata
                m = "E+00"
                dm = dm * con
                ITm = CInt(Fix(dm))
                DTm = CInt((dm - ITm) * DotArr(range))
                If 0 <= ITm And ITm < 10 Then dotstr = AddDotArr(range) & " "
            ElseIf range = _RANGE_VAL.ohm_3 Then
                con = 10 ^ (posdata + 3)
                m = "E-03"
                dm = dm * con
                ITm = CInt(Fix(dm))
                DTm = CInt((dm - ITm) * DotArr(range))
                If 0 <= ITm And ITm < 10 Then dotstr = AddDotArr(range) & "  "
                If 10 <= ITm And ITm < 100 Then dotstr = AddDotArr(range) & " "
                If 100 <= ITm And ITm < 1000 Then dotstr = AddDotArr(range)
            Else
                con = 10 ^ (posdata + 3)
                m = "E-03"
                dm = dm * con
                ITm = CInt(Fix(dm))
                DTm = CInt((dm - ITm) * DotArr(range))
                If 0 <= ITm And ITm < 10 Then dotstr = AddDotArr(range) & " "
                If 10 <= ITm And ITm < 100 Then dotstr = AddDotArr(range)
            End If
        End If

        ' A fraction that rounds up to a whole unit carries into the integer part.
        If DTm >= DotArr(If(_para = PARAMETER.PH, 2, range)) Then ITm += 1 : DTm = 0
        If _para = PARAMETER.T Then
            post = dm.ToString(T_format, CultureInfo.InvariantCulture)
        ElseIf _para = PARAMETER.V Then
            post = dm.ToString(V_format, CultureInfo.InvariantCulture)
        ElseIf _para = PARAMETER.PH Then
            post = ITm.ToString() & "." & DTm.ToString(d_formats(2))
        Else
            post = ITm.ToString() & "." & DTm.ToString(d_formats(range))
        End If
        ' The formatted text is parsed again so that a value rounding to zero loses a "-" sign.
        ' "+" is also blanked, leaving only negatives signed.
        Double.TryParse(post, NumberStyles.Float, CultureInfo.InvariantCulture, dm)
        If dm = 0.0 Then pm = " "
        If pm = "+" Then pm = " "
        Return pm & dotstr & post & m
    End Function

    ''' <summary>
    ''' Sends "*ESR?" and keeps only the command-error and execution-error bits. A reply of "48" has
    ''' both bits set and gives False. A reply of "1" has only OPC set and gives True.
    ''' </summary>
    Public Function CheckCommandErr() As Boolean
        Dim val As Integer
        Dim sts As Boolean
        Dim ans As String = ""
        Dim noError As Boolean = False
        InterfaceLib.WriteReadData("*ESR?", ans, TimeoutDefault)

        val = Functions.StringToInteger(ans, sts) And (ESR.CME Or ESR.EXE)

        If val = 0 Then
            noError = True
        End If
        Return noError
    End Function

    ''' <summary>
    ''' Rounds half away from zero at iDigits decimals. For example, 1.25 with 1 digit gives
    ''' Floor(12.5 + 0.5) / 10 = 1.3, and -1.25 gives Ceiling(-13) / 10 = -1.3.
    ''' </summary>
    Public Function ToHalfAdjust(dValue As Double, iDigits As Integer) As Double
        Dim dCoef As Double = System.Math.Pow(10, iDigits)

        If dValue > 0 Then
            Return System.Math.Floor((dValue * dCoef) + 0.5) / dCoef
        Else
            Return System.Math.Ceiling((dValue * dCoef) - 0.5) / dCoef
        End If
    End Function

    ''' <summary>
    ''' Rounds away from zero at iDigits decimals. For example, 1.21 with 1 digit gives
    ''' Ceiling(12.1) / 10 = 1.3, and -1.21 gives -1.3. A negative iDigits rounds to tens, hundreds
    ''' and so on.
    ''' </summary>
    Public Function ToRoundUp(dValue As Double, iDigits As Integer) As Double
        Dim dCoef As Double = System.Math.Pow(10, iDigits)

        If dValue > 0 Then
            Return System.Math.Ceiling(dValue * dCoef) / dCoef
        Else
            Return System.Math.Floor(dValue * dCoef) / dCoef
        End If
    End Function

#End Region

End Module
''' <summary>
''' One sweep point: the point value and up to four parameter readings, all starting at 0. SweepMeas
''' holds one list of these, and SweepMeasList holds several such lists.
''' </summary>
Public Class STRUCTURE_SWEEPMEAS
    Public point As Double = 0.0
    Public para1 As Double = 0.0
    Public para2 As Double = 0.0
    Public para3 As Double = 0.0
    Public para4 As Double = 0.0
End Class
