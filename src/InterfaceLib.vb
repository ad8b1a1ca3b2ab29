Imports Microsoft.VisualBasic.DateAndTime
Imports System.Convert

Module InterfaceLib
    ''' <summary>
    ''' GP-IB書き込み処理
    ''' </summary>
    ''' <param name="snddata">書き込みデータ</param>
    ''' <returns>結果</returns>
    ''' <remarks></remarks>
    Public Function WriteData(ByVal snddata As String) As Boolean
        ' With no instrument the write is skipped and still reported as success.
        If connect_instrument = False Then
            Return True
        End If

        Return Form_Main.SendData(snddata)
    End Function

    ''' <summary>
    ''' GP-IB読み込み処理
    ''' </summary>
    ''' <param name="rcvdata">読み込みデータ</param>
    ''' <returns>結果</returns>
    ''' <remarks></remarks>
    Public Function ReadData(ByRef rcvdata As String) As Boolean
        ' With no instrument, rcvdata is empty and the call reports success.
        If connect_instrument = False Then
            rcvdata = ""
            Return True
        End If

        Return Form_Main.ReceiveData(rcvdata)
    End Function

    ''' <summary>
    ''' GP-IB書込み、読込処理
    ''' </summary>
    ''' <param name="snddata">書き込みデータ</param>
    ''' <param name="rcvdata">読み込みデータ</param>
    ''' <param name="timeout">タイムアウト時間(ms)</param>
    ''' <returns>結果</returns>
    ''' <remarks></remarks>
    Public Function WriteReadData(ByVal snddata As String, ByRef rcvdata As String, ByVal timeout As Long) As Boolean
        ' Only TimeoutDefault is short-circuited; any other timeout, e.g. 3000, still calls
        ' SendAndReceiveData with no instrument connected.
        If connect_instrument = False And timeout = TimeoutDefault Then
            rcvdata = ""
            Return True
        End If

        Return Form_Main.SendAndReceiveData(snddata, rcvdata, timeout)
    End Function

    ''' <summary>
    ''' GP-IB書込み、読込関数(Buffer Max over[4096 or 5000Byte]テスト用）：使用できない
    ''' </summary>
    ''' <param name="snddata">書込みデータ</param>
    ''' <param name="rcvdata">読込みデータ</param>
    ''' <param name="timeout">タイムアウト時間（msec）</param>
    ''' <returns>memo:ありえない</returns>
    ''' <remarks></remarks>
    Public Function WriteReadDataTest(ByVal snddata As String, ByRef rcvdata As String, ByVal timeout As Long) As Boolean
        ' No connection check here, unlike WriteReadData.
        Return Form_Main.Test_SendAndReceiveData(snddata, rcvdata, timeout)
    End Function

    ''' <summary>
    ''' 測定時、未接続の時メッセージ表示をする
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Check_Connect_forMeas() As Boolean
        ' Shows the not-connected and abort messages, then returns False.
        If connect_instrument = False Then
            MsgBox(My.Resources.ConnectErr1 & vbCrLf & My.Resources.ConnectErr2 & vbCrLf & My.Resources.AbortMeas)
            Return False
        End If

        Return True

    End Function

End Module
