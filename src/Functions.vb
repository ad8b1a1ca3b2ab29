' Shared helper routines for the rest of the program, kept in a class that cannot be instantiated.
' Three routines list COM ports by parsing the "(COMn)" suffix of device names. Two of them use
' WMI Win32_PNPEntity queries and one uses the SetupAPI wrappers in USB_Win32. Each fills a
' caller-supplied dictionary and returns its count. Number helpers format values with the
' invariant culture and then swap in the character chosen from DecimalOptionString, which
' GetCsvFormat uses together with ListSeparatorOptionString. The remaining routines cover range
' checks, rounding, chart lookups, list copies and progress bar state through
' CUSTOM_UI.SendMessage.
Imports System.IO
Imports System.Management
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Xml.Serialization
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Drawing.Imaging
Imports System.Globalization
Imports System.Text.RegularExpressions

Public Class Functions

    ''' <summary>小数点オプション選択の文字列可 Key:DecimalOption Value:文字列 </summary>
    Public Shared DecimalOptionString As Dictionary(Of DecimalOption, String) =
        New Dictionary(Of DecimalOption, String) From {{DecimalOption.Period, "."}, {DecimalOption.Comma, ","}}

    ''' <summary>区切り文字オプション選択の文字列可 Key:ListSeparatorOption Value:文字列 </summary>
    Public Shared ListSeparatorOptionString As Dictionary(Of ListSeparatorOption, String) =
        New Dictionary(Of ListSeparatorOption, String) From {{ListSeparatorOption.Comma, ","}, {ListSeparatorOption.SemiColon, ";"}}

    ''' <summary>グラフカラー色番号表番号をキーにColor値を返す場合に使用します。</summary>
    Private Shared GraphColorNoRGBColorList As List(Of Color) =
        New List(Of Color) From {Color.FromArgb(0, 0, 0), Color.FromArgb(132, 0, 0), Color.FromArgb(0, 130, 0),
                                 Color.FromArgb(0, 0, 255), Color.FromArgb(206, 101, 82), Color.FromArgb(132, 0, 132),
                                 Color.FromArgb(132, 130, 0), Color.FromArgb(254, 40, 0), Color.FromArgb(0, 255, 0),
                                 Color.FromArgb(0, 255, 255), Color.FromArgb(255, 125, 33), Color.FromArgb(250, 0, 255),
                                 Color.FromArgb(255, 247, 0), Color.FromArgb(255, 125, 123), Color.FromArgb(49, 162, 107),
                                 Color.FromArgb(123, 125, 255), Color.FromArgb(255, 154, 123), Color.FromArgb(132, 65, 132),
                                 Color.FromArgb(255, 255, 123), Color.FromArgb(255, 170, 165), Color.FromArgb(165, 255, 165),
                                 Color.FromArgb(165, 170, 255), Color.FromArgb(255, 203, 165), Color.FromArgb(132, 101, 132),
                                 Color.FromArgb(255, 255, 165), Color.FromArgb(255, 255, 255)}

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Frequency units in Hz.
    ''' </summary>
    Public Class Val
        ''' <summary>
        ''' Multipliers from the named unit to Hz, e.g. 2.4 * MHz = 2400000.0.
        ''' </summary>
        Public Const kHz As Double = 1000.0
        Public Const MHz As Double = 1000000.0
    End Class


    ''' <summary>
    ''' シリアルポートを列挙する
    ''' </summary>
    ''' <param name="SerialPortsDictionary">COM番号をキー、NameをvalueとしたDictionary</param>
    ''' <returns>デバイス数</returns>
    ''' <remarks></remarks>
    Public Shared Function EnumSerialPorts(ByRef SerialPortsDictionary As Dictionary(Of String, String)) As Integer
        ' Every Plug and Play device is read, and only those whose Name contains "(COM" end up in
        ' the dictionary.
        Dim myQuery = New ManagementClass("Win32_PNPEntity")
        Dim name As String = ""
        Dim cno As String = ""
        Dim iIndex As Integer
        Dim myManagementObject As ManagementObject

        ' Cleared first, so the returned count and contents reflect this scan only.
        SerialPortsDictionary.Clear()
        For Each myManagementObject In myQuery.GetInstances
            name = CType(myManagementObject.GetPropertyValue("Name"), String)
            ' A VB string compared with Nothing is also equal when empty, so devices with a
            ' missing or empty Name are both skipped.
            If name = Nothing Then
            Else
                ' Names containing "Prolific" are left out here; EnumUSBDevices and UpdateComList
                ' collect those instead.
                If name.IndexOf("Prolific") >= 0 Then
                    Continue For
                End If
                iIndex = name.IndexOf("(COM")
                If iIndex >= 0 Then
                    ' Mid is 1-based while IndexOf is 0-based, so iIndex + 5 starts just past
                    ' "(COM": for "USB Serial Port (COM12)" IndexOf gives 16, Mid(name, 21) gives
                    ' "12)", and the Replace leaves "12".
                    cno = Microsoft.VisualBasic.Mid(name, iIndex + 5)
                    cno = cno.Replace(")", "")
                    ' Keyed by "COM" plus the number, so two devices reporting the same COM number
                    ' make Add throw ArgumentException.
                    SerialPortsDictionary.Add("COM" & cno, name)
                End If
            End If
        Next

        Return SerialPortsDictionary.Count
    End Function

    ''' <summary>
    ''' USBデバイス(Prolific(Serial)デバイス)を列挙する
    ''' </summary>
    ''' <param name="USBDevicesDictionary">Nameをキー、COM番号をvalueとしたDictionary</param>
    ''' <returns>デバイス数</returns>
    ''' <remarks></remarks>
    Public Shared Function EnumUSBDevices(ByRef USBDevicesDictionary As Dictionary(Of String, Integer)) As Integer
        ' Unlike EnumSerialPorts, the dictionary is not cleared, so earlier entries stay and are
        ' counted, and a name already present makes Add throw.
        Dim myQuery As New ManagementClass("Win32_PNPEntity")
        Dim myManagementObject As ManagementObject

        For Each myManagementObject In myQuery.GetInstances
            Dim name As String = ""
            Dim com_no As Integer = 0

            ' A device is kept only when its ClassGuid is the Ports (COM & LPT) setup class and
            ' its Manufacturer is "Prolific", both compared case-insensitively; a missing property
            ' compares unequal to the string and is skipped, and VB Or evaluates both comparisons.
            If String.Compare(CType(myManagementObject.GetPropertyValue("ClassGuid"), String),
                              "{4D36E978-E325-11CE-BFC1-08002BE10318}", True) <> 0 Or
               String.Compare(CType(myManagementObject.GetPropertyValue("Manufacturer"), String),
                              "Prolific", True) <> 0 Then
            Else
                name = CType(myManagementObject.GetPropertyValue("Name"), String)

                Dim index As Integer = name.IndexOf("(COM")
                If index >= 0 Then
                    Dim str As String = Microsoft.VisualBasic.Mid(name, index + 5)
                    str = str.Replace(")", "")
                    ' If the text after "(COM" is not an integer, TryParse leaves com_no at 0, so
                    ' 0 in the dictionary means the number could not be read.
                    Integer.TryParse(str, com_no)
                    ' This second, case-sensitive check on the name applies on top of the
                    ' Manufacturer match above.
                    If name.IndexOf("Prolific") >= 0 Then
                        USBDevicesDictionary.Add(name, com_no)
                    End If
                End If
            End If
        Next

        Return USBDevicesDictionary.Count
    End Function

    ''' <summary>
    ''' USBデバイス(Prolificデバイス)を列挙する
    ''' </summary>
    ''' <param name="ComDictionary">Nameをキー、COM番号をvalueとしたDictionary</param>
    ''' <returns>デバイス数</returns>
    Public Shared Function UpdateComList(ByRef ComDictionary As Dictionary(Of String, Integer)) As Integer
        ' Walks the SetupAPI device list instead of WMI; a device ends up in the dictionary only
        ' if its class name contains "Ports", its status query succeeds without the phantom
        ' problem code, and its friendly name contains both "(COM" and "Prolific".
        Dim device_number As Integer = 0
        Dim hDevInfo As IntPtr
        Dim DeviceInformation As New System.Text.StringBuilder(512)
        Dim DeviceInformationSize As Int32
        Dim guid As New Guid

        Dim DeviceInfo As New USB_Win32.SP_DEVINFO_DATA
        ' SetupAPI requires cbSize to hold the structure size before SetupDiEnumDeviceInfo fills
        ' it.
        DeviceInfo.cbSize = Marshal.SizeOf(DeviceInfo)

        ComDictionary.Clear()
        ' With the all-classes flag the empty Guid acts as no filter, and the present flag limits
        ' the list to devices currently attached.
        hDevInfo = USB_Win32.SetupDiGetClassDevs(guid, Nothing, Nothing, USB_Win32.DIGCF_ALLCLASSES Or USB_Win32.DIGCF_PRESENT)
        ' Indexes run from 0 upward; the loop ends at the first index for which the enumeration
        ' call returns False.
        While USB_Win32.SetupDiEnumDeviceInfo(hDevInfo, device_number, DeviceInfo)

            ' Cleared so that a device without a class does not keep the previous device's text.
            DeviceInformation.Clear()
            ' The return value is ignored; because the builder was cleared just before, a failed
            ' read leaves dispstr empty and the Ports test fails.
            USB_Win32.SetupDiGetDeviceRegistryProperty(hDevInfo, DeviceInfo, 7, 0, DeviceInformation, 512, DeviceInformationSize) 'SPDRP_CLASS
            Dim dispstr As String = DeviceInformation.ToString()

            ' A substring test, so any class name containing "Ports" passes.
            If Not (dispstr.IndexOf("Ports") < 0) Then
                Dim ulStatus As UInt64 = 0
                Dim ulProblemNumber As UInt64 = 0
                ' Zero is success; on any other result the problem number is not trusted and the
                ' device is skipped.
                Dim result As Integer = USB_Win32.CM_Get_DevNode_Status(ulStatus, ulProblemNumber, DeviceInfo.DevInst, 0)
                If result = 0 Then
                    ' 永続的ダイアログの原因になるコードをスキップする
                    ' Skip the code which causes the permanent dialog
                    If Not ulProblemNumber = USB_Win32.CM_PROB_PHANTOM Then


                        Dim str_no As String = ""
                        Dim com_no As Integer = 0
                        ' The friendly name is read into the same 512-character builder and parsed
                        ' exactly as in EnumSerialPorts.
                        USB_Win32.SetupDiGetDeviceRegistryProperty(hDevInfo, DeviceInfo, 12, 0, DeviceInformation, 512, DeviceInformationSize) 'SPDRP_FRIENDLYNAME
                        dispstr = DeviceInformation.ToString()

                        Dim index As Integer = dispstr.IndexOf("(COM")
                        If index >= 0 Then
                            str_no = Microsoft.VisualBasic.Mid(dispstr, index + 5)
                            str_no = str_no.Replace(")", "")
                            ' A failed parse leaves com_no at 0.
                            Integer.TryParse(str_no, com_no)
                            If Not (dispstr.IndexOf("Prolific") < 0) Then
                                ' Keyed by friendly name, so two devices with the same friendly
                                ' name make Add throw ArgumentException.
                                ComDictionary.Add(dispstr, com_no)
                            End If
                        End If
                    End If
                End If
            End If

            ' Advanced on every pass, whatever was skipped, so each device index is visited once.
            device_number += 1
        End While
        ' Frees the device list handle that SetupDiGetClassDevs returned.
        USB_Win32.SetupDiDestroyDeviceInfoList(hDevInfo)

        Return ComDictionary.Count


    End Function

    ''' <summary>
    ''' Doubleを文字列に変換する
    ''' </summary>
    ''' <param name="DoubleValue">Double 処理対象値</param>
    ''' <param name="Format">String フォーマット</param>
    ''' <param name="DecimalOption">DecimalOption 小数点文字数</param>
    ''' <returns>obtain string value</returns>
    ''' <remarks></remarks>
    Public Shared Function DoubleToString(ByVal DoubleValue As Double, ByVal Format As String, ByVal DecimalOption As DecimalOption) As String
        ' Formatting with the invariant culture fixes the decimal point as "." before the regex
        ' replaces it, e.g. 1234.5 with "F2" and DecimalOption.Comma becomes "1234.50" and then
        ' "1234,50".
        Dim tmpString As String = DoubleValue.ToString(Format, CultureInfo.InvariantCulture) '日本語対応
        tmpString = Regex.Replace(tmpString, "(\d*)\.(\d*)", String.Format("$1{0}$2", DecimalOptionString(DecimalOption)))
        Return tmpString
    End Function

    ''' <summary>
    ''' 文字列をShortに変換する
    ''' </summary>
    ''' <param name="StringValue">String 処理対象値</param>
    ''' <param name="Result">Boolean 判定結果</param>
    ''' <returns>Short Short値</returns>
    ''' <remarks></remarks>
    Public Shared Function StringToShort(ByVal StringValue As String, Optional ByRef Result As Boolean = False) As Short
        Dim retShort As Short = 0
        ' Parses with the current culture; on failure Result is False and 0 is returned, e.g.
        ' "40000" exceeds the Short range and gives 0; Result may be omitted by the caller.
        Result = Short.TryParse(StringValue, retShort)
        Return retShort
    End Function

    ''' <summary>
    ''' 文字列をIntegerに変換する
    ''' </summary>
    ''' <param name="StringValue">String 処理対象値</param>
    ''' <param name="Result">Boolean 判定結果</param>
    ''' <returns>Integer Integer値</returns>
    ''' <remarks></remarks>
    Public Shared Function StringToInteger(ByVal StringValue As String, Optional ByRef Result As Boolean = False) As Integer
        Dim retInteger As Integer = 0
        ' Same pattern as StringToShort; the return value alone cannot tell a parsed "0" from a
        ' failure, only Result can.
        Result = Integer.TryParse(StringValue, retInteger)
        Return retInteger
    End Function

    ''' <summary>
    ''' 文字列をLongに変換する
    ''' </summary>
    ''' <param name="StringValue">String 処理対象値</param>
    ''' <param name="Result">Boolean 判定結果</param>
    ''' <returns>Long Long値</returns>
    ''' <remarks></remarks>
    Public Shared Function StringToLong(ByVal StringValue As String, Optional ByRef Result As Boolean = False) As Long
        Dim retLong As Long = 0
        ' Same pattern as StringToShort, for the Long range.
        Result = Long.TryParse(StringValue, retLong)
        Return retLong
    End Function

    ''' <summary>
    ''' 文字列をSingleに変換する
    ''' </summary>
    ''' <param name="StringValue">String 処理対象値</param>
    ''' <param name="Result">Boolean 判定結果</param>
    ''' <returns>Single Single値</returns>
    ''' <remarks></remarks>
    Public Shared Function StringToSingle(ByVal StringValue As String, Optional ByRef Result As Boolean = False) As Single
        Dim retSingle As Single = 0
        ' Parses with the current culture, unlike StringToDouble, which uses the invariant
        ' culture.
        Result = Single.TryParse(StringValue, retSingle)
        Return retSingle
    End Function

    ''' <summary>
    ''' 文字列をDoubleに変換する
    ''' </summary>
    ''' <param name="StringValue">String 処理対象値</param>
    ''' <param name="Result">Boolean 判定結果</param>
    ''' <returns>Double Double値</returns>
    ''' <remarks></remarks>
    Public Shared Function StringToDouble(ByVal StringValue As String, Optional ByRef Result As Boolean = False) As Double
        ' Float allows a sign, a "." decimal point and an exponent but no thousands separator, so
        ' "1.5e3" gives 1500 while "1,5" fails and returns 0 with Result False.
        Dim retDouble As Double = 0
        ' 日本語対応
        Result = Double.TryParse(StringValue, System.Globalization.NumberStyles.Float, CultureInfo.InvariantCulture, retDouble)
        Return retDouble
    End Function

    ''' <summary>
    ''' 指定した数値が範囲内か調べる
    ''' </summary>
    ''' <param name="Value">Double 処理対象値</param>
    ''' <param name="Minimum">Double 最小値</param>
    ''' <param name="Maximum">Double 最大値</param>
    ''' <returns>Boolean 判定結果(True:範囲内、False:範囲外)</returns>
    ''' <remarks></remarks>
    Public Shared Function IsInsideRange(ByVal Value As Double, ByVal Minimum As Double, ByVal Maximum As Double) As Boolean
        ' Both bounds are inclusive; at ordinary magnitudes adding 1e-16 does not change a Double
        ' at all, so Value = 5 with Minimum = 5 is inside, and a NaN Value is reported as inside
        ' because both comparisons are False.
        If Value + 1.0E-16 < Minimum Or Value - 1.0E-16 > Maximum Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' 指定した数値が範囲内か調べる
    ''' </summary>
    ''' <param name="Value">Single 処理対象値</param>
    ''' <param name="Minimum">Single 最小値</param>
    ''' <param name="Maximum">Single 最大値</param>
    ''' <returns>Boolean 判定結果(True:範囲内、False:範囲外)</returns>
    ''' <remarks></remarks>
    Public Shared Function IsInsideRange(ByVal Value As Single, ByVal Minimum As Single, ByVal Maximum As Single) As Boolean
        ' The Single tolerance is far below Single precision for ordinary values, so this behaves
        ' as an inclusive range test.
        If Value + 1.0E-16F < Minimum Or Value - 1.0E-16F > Maximum Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' 実行パスを返す
    ''' </summary>
    ''' <returns>実行パス文字列</returns>
    ''' <remarks></remarks>
    Public Shared Function GetAppPath() As String
        ' Gives the folder of the assembly that contains this code, not the process's current
        ' directory.
        GetAppPath = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)
    End Function

    ''' <summary>
    ''' Linear scan for the point whose XValue is closest to XPosition; on a tie the earlier point
    ''' wins, and an empty collection or a NaN XPosition returns Nothing.
    ''' </summary>
    Public Shared Function SearchNearestDataPoint(ByRef DataPointList As DataPointCollection, XPosition As Double) As DataPoint
        Dim minDiff As Double = Double.MaxValue
        Dim retDataPoint As DataPoint = Nothing

        For Each HitPoint As DataPoint In DataPointList
            Dim newDiff As Double = Math.Abs(XPosition - HitPoint.XValue)
            If newDiff < minDiff Then
                retDataPoint = HitPoint
                minDiff = newDiff
            End If
        Next

        Return retDataPoint
    End Function

    ''' <summary>
    ''' グラフカラー色番号からColor値を返す
    ''' </summary>
    ''' <param name="GraphColorNo">色番号</param>
    ''' <returns>Color値</returns>
    ''' <remarks></remarks>
    Public Shared Function GraphColorToColor(ByVal GraphColorNo As Integer) As Color
        Dim retColor As Color

        ' Any number outside 0 to 25, e.g. -1 or 26, falls back to black at index 0.
        If GraphColorNo >= 0 And GraphColorNo < GraphColorNoRGBColorList.Count Then
            retColor = GraphColorNoRGBColorList(GraphColorNo)
        Else
            retColor = GraphColorNoRGBColorList(0)
        End If

        Return retColor
    End Function

    ''' <summary>
    ''' 数値を切り上げする
    ''' </summary>
    ''' <param name="dValue">切り上げしたい数値</param>
    ''' <param name="iDigits">切り上げしたい桁</param>
    ''' <returns>実行後数値</returns>
    ''' <remarks></remarks>
    Public Shared Function ToRoundUp(ByVal dValue As Double, ByVal iDigits As Integer) As Double
        ' iDigits counts decimal places and may be negative; positive values go up and other
        ' values go away from zero, e.g. (1.231, 2) gives Ceiling(123.1) / 100 = 1.24 and (-1.231,
        ' 2) gives -1.24.
        Dim dCoef As Double = System.Math.Pow(10, iDigits)

        If dValue > 0 Then
            Return System.Math.Ceiling(dValue * dCoef) / dCoef
        Else
            Return System.Math.Floor(dValue * dCoef) / dCoef
        End If
    End Function

    ''' <summary>
    ''' 数値を切り下げする
    ''' </summary>
    ''' <param name="dValue">切り下げしたい数値</param>
    ''' <param name="iDigits">切り下げしたい桁</param>
    ''' <returns>実行後数値</returns>
    ''' <remarks></remarks>
    Public Shared Function ToRoundDown(ByVal dValue As Double, ByVal iDigits As Integer) As Double
        ' Rounds toward zero: (1.239, 2) gives Floor(123.9) / 100 = 1.23, and (-1.239, 2) gives
        ' Ceiling(-123.9) / 100 = -1.23.
        Dim dCoef As Double = System.Math.Pow(10, iDigits)

        If dValue > 0 Then
            Return System.Math.Floor(dValue * dCoef) / dCoef
        Else
            Return System.Math.Ceiling(dValue * dCoef) / dCoef
        End If
    End Function

    ''' <summary>
    ''' 桁数取得
    ''' </summary>
    ''' <param name="val">取得したい値</param>
    ''' <returns>指数部</returns>
    ''' <remarks></remarks>
    Public Shared Function GetPow(ByVal val As Decimal) As Integer
        Dim retPower As Integer = 0

        ' The "E" format writes six fractional digits and a signed exponent, e.g. 1234 gives
        ' "1.234000E+003" and 0.05 gives "5.000000E-002", so the text after "E" parses to 3 and
        ' -2; zero gives 0.
        Dim tmpString As String = val.ToString("E", System.Globalization.CultureInfo.InvariantCulture)
        Dim eindex As Integer = tmpString.IndexOf("E"c) '1.000000e+003
        If eindex = -1 Then '指数部が見つからなければ
            Return 0
        End If
        Dim spow = tmpString.Substring(eindex + 1)
        Integer.TryParse(spow, retPower)
        Return retPower
    End Function

    ''' <summary>
    ''' CSV/TXT向けのフォーマットへ変換します
    ''' </summary>
    ''' <param name="val_input">文字数</param>
    ''' <param name="decimal_option">出力する小数点オプション番号</param>
    ''' <param name="separator_option">出力する区切り文字オプション番号</param>
    ''' <returns>CSV/TXT用文字列値</returns>
    ''' <remarks></remarks>
    Public Shared Function GetCsvFormat(val_input As String, decimal_option As DecimalOption, separator_option As ListSeparatorOption) As String

        Dim retAns As String = val_input

        ' The input is taken as comma-separated invariant text; only fields that parse as numbers
        ' get their "." replaced, so "Freq,1.5" with Comma and SemiColon options becomes
        ' "Freq;1,5".
        Dim valList As List(Of String) = val_input.Split(CChar(",")).ToList
        If valList.Count = 0 Then
            Return retAns
        End If

        '小数点文字を変換
        For i = 0 To valList.Count - 1
            Dim val As Double = 0
            ' NumberStyles.Float rejects thousands separators, so such a field is left unchanged.
            If Double.TryParse(valList(i), NumberStyles.Float,
                               CultureInfo.InvariantCulture,
                               val) Then
                valList(i) = valList(i).Replace(".", DecimalOptionString(decimal_option))
            End If
        Next

        '区切り文字を変換
        retAns = String.Join(ListSeparatorOptionString(separator_option), valList)
        ' Joined with the separator looked up from ListSeparatorOptionString.
        Return retAns
    End Function

    ''' <summary>
    ''' 比較データを返す
    ''' </summary>
    ''' <param name="val1"></param>
    ''' <param name="val2"></param>
    ''' <param name="bAbs">絶対値比較なら True</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetCompareDouble(val1 As Double, val2 As Double, bAbs As Boolean) As Double

        Dim retVal As Double

        ' Returns the larger value, or with bAbs the larger magnitude as a non-negative number,
        ' e.g. -5 and 3 give 5 with bAbs and 3 without; equal values take val1, and a NaN makes
        ' every test False so val2 is returned.
        Select Case (bAbs)
            Case True
                If System.Math.Abs(val1) >= System.Math.Abs(val2) Then
                    retVal = System.Math.Abs(val1)
                Else
                    retVal = System.Math.Abs(val2)
                End If

            Case Else
                If val1 >= val2 Then
                    retVal = val1
                Else
                    retVal = val2
                End If

        End Select

        Return retVal

    End Function

    ''' <summary>
    ''' Each value is formatted with the invariant culture, so the decimal point stays "." because
    ''' no DecimalOption substitution is done here.
    ''' </summary>
    Shared Function ListConvertDoubleToString(arys As List(Of Double), format As String) As List(Of String)
        Dim retAns As New List(Of String)
        For Each data In arys
            retAns.Add(data.ToString(format, CultureInfo.InvariantCulture))
        Next
        Return retAns
    End Function

    ''' <summary>
    ''' Degree から Radianへ変換します
    ''' </summary>
    ''' <param name="Degrees">Degree</param>
    ''' <returns>Radian</returns>
    ''' <remarks></remarks>
    Public Shared Function ToRadian(ByVal Degrees As Double) As Double
        Return DEG2RAD * Degrees
    End Function

    ''' <summary>
    ''' リストデータのコピーを作成します。
    ''' XMLで 一旦シリアライズしデシリアライズ
    ''' </summary>
    ''' <typeparam name="T"></typeparam>
    ''' <param name="oldList"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function CopyList(Of T)(ByVal oldList As List(Of T)) As List(Of T)
        ' Deep copy through an XML round trip: T must be XML-serializable, only public read/write
        ' members survive, and reference-type elements come back as new objects.
        Dim sw As New StringWriter()
        Dim serializer As New XmlSerializer(GetType(List(Of T)))
        serializer.Serialize(sw, oldList)
        Dim sr As New StringReader(sw.ToString())
        Dim retList As List(Of T) = CType(serializer.Deserialize(sr), List(Of T))
        sr.Close()

        Return retList
    End Function

    ''' <summary>
    ''' Always returns True, whether or not a message was sent; a state value that matches none of
    ''' the three cases leaves the bar unchanged.
    ''' </summary>
    Public Shared Function ChangeProgressBarState(ProgressbarState As Integer, ByRef Progress_bar As ProgressBar) As Boolean

        Dim retresult As Boolean = True

        ' Reading Handle would force the control to create its window, so nothing is sent until
        ' the handle already exists.
        If Progress_bar.IsHandleCreated Then
            Select Case ProgressbarState
                Case PROGRESSBAR_STATE.Normal
                    CUSTOM_UI.SendMessage(New Runtime.InteropServices.HandleRef(Progress_bar, Progress_bar.Handle),
                                          CUSTOM_UI.PBM_SETSTATE, CUSTOM_UI.PBST_NORMAL, IntPtr.Zero)

                Case PROGRESSBAR_STATE.Pause
                    CUSTOM_UI.SendMessage(New Runtime.InteropServices.HandleRef(Progress_bar, Progress_bar.Handle),
                                          CUSTOM_UI.PBM_SETSTATE, CUSTOM_UI.PBST_PAUSED, IntPtr.Zero)

                Case PROGRESSBAR_STATE.Err
                    CUSTOM_UI.SendMessage(New Runtime.InteropServices.HandleRef(Progress_bar, Progress_bar.Handle),
                                          CUSTOM_UI.PBM_SETSTATE, CUSTOM_UI.PBST_ERROR, IntPtr.Zero)

                Case Else 'do nothing

            End Select
        Else
        End If
        Return retresult
    End Function

End Class
