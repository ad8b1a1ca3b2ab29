''' <summary>
''' Holds the SetupAPI and Configuration Manager declarations for listing devices, with no logic of
''' its own. A caller gets a device information set from SetupDiGetClassDevs, walks it with
''' SetupDiEnumDeviceInfo by rising index until that returns False, reads properties or node status
''' for each device, and must free the set with SetupDiDestroyDeviceInfoList.
''' </summary>
Public Class USB_Win32

#Region "P/Invoke consts"
    Public Const DIGCF_PRESENT As Integer = &H2
    ''' <summary>
    ''' With this flag SetupDiGetClassDevs ignores ClassGuid and returns devices of every class.
    ''' </summary>
    Public Const DIGCF_ALLCLASSES As Integer = &H4
    Public Const CM_PROB_PHANTOM As Integer = &H2D
#End Region

#Region "P/Invoke declarations for device enumeration"
    <Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential)>
    Public Structure SP_DEVINFO_DATA
        ''' <summary>
        ''' This must be set to the structure's marshalled size before the first
        ''' SetupDiEnumDeviceInfo call, or the call fails.
        ''' </summary>
        Public cbSize As Integer
        Public ClassGuid As Guid
        Public DevInst As Integer
        Public Reserved As IntPtr
    End Structure

    Public Declare Auto Function SetupDiGetClassDevs Lib "setupapi.dll" _
    (ByRef ClassGuid As Guid, ByVal Enumerator As String, ByVal hwndParent As IntPtr, ByVal Flags As Integer) As IntPtr

    Public Declare Auto Function SetupDiEnumDeviceInfo Lib "setupapi.dll" _
    (ByVal DeviceInfoSet As IntPtr, ByVal MemberIndex As Integer, ByRef DeviceInfoData As SP_DEVINFO_DATA) As Boolean

    Public Declare Auto Function SetupDiGetDeviceRegistryProperty Lib "setupapi.dll" _
    (ByVal DeviceInfoSet As IntPtr, ByRef DeviceInfoData As SP_DEVINFO_DATA, ByVal [Property] As Integer,
     ByRef PropertyRegDataType As Integer, ByVal PropertyBuffer As System.Text.StringBuilder, ByVal PropertyBufferSize As Integer,
     ByRef RequiredSize As Integer) As Boolean

    Public Declare Auto Function SetupDiDestroyDeviceInfoList Lib "setupapi.dll" _
    (ByVal DeviceInfoSet As IntPtr) As Boolean

    ''' <summary>
    ''' Returns a CONFIGRET code, where zero means success.
    ''' </summary>
    Public Declare Function CM_Get_DevNode_Status Lib "cfgmgr32.dll" _
    (ByRef pulStatus As UInt64, ByRef pulProblemNumber As UInt64, ByVal dnDevInst As Integer, ByVal ulFlags As Integer) As Integer
#End Region

End Class
