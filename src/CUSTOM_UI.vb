''' <summary>
''' Constants and a user32 SendMessage declaration for changing a Windows progress bar's state;
''' PBM_SETSTATE is WM_USER + 16 (&amp;H410), and Functions.ChangeProgressBarState sends it with one
''' of the PBST values as wParam.
''' </summary>
Public Class CUSTOM_UI

#Region "P/Invoke consts"
    Public Const WM_USER As UInteger = &H400
    Public Const PBM_SETSTATE As UInteger = WM_USER + 16
    Public Const PBST_NORMAL As UInteger = &H1
    Public Const PBST_ERROR As UInteger = &H2
    Public Const PBST_PAUSED As UInteger = &H3
#End Region

#Region "P/Invoke declarations for progressbar"
    Public Declare Unicode Function SendMessage Lib "user32.dll" _
    Alias "SendMessage" (ByVal hWnd As Runtime.InteropServices.HandleRef, _
    ByVal Msg As UInteger, ByVal wParam As UInteger, ByVal lParam As IntPtr) As IntPtr
#End Region

End Class
