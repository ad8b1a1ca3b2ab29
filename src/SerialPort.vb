''' <summary>
''' All functions share the single port object k. Opening replaces k, and the other calls throw on a
''' Nothing k; those errors are reported by a message box and a False result.
''' </summary>
Module SerialPort

    ' ========================================================
    '   SERIAL PORT GLOBAL VARIABLE and constant part
    ' ========================================================
    Public k As System.IO.Ports.SerialPort

    ' ==========================================================================
    '   SERIAL PORT FUNCTION
    ' ==========================================================================

    ' *************************************
    '   SerialPor_Open for send and receive
    ' *************************************
    Function SerialPor_Open(ByRef port As String, speed As Integer) As Boolean

        Dim myportstatus As Boolean = False
        ' Each call replaces k with a new port object.
        k = New System.IO.Ports.SerialPort

        Try
            k.PortName = port
            k.BaudRate = speed
            k.RtsEnable = True
            k.WriteTimeout = 1000
            ' ReadBufferSize can only be set while the port is closed, so it must be set before
            ' Open.
            k.ReadBufferSize = 65536
        Catch ex As Exception
            myportstatus = False
            Return myportstatus
        End Try

        ' A failure to open is shown to the user. An invalid name or baud rate in the block above
        ' returns False without a message.
        Try
            k.Open()
            myportstatus = True
        Catch ex As Exception
            MsgBox(ex.Message)
            myportstatus = False
            Return myportstatus
        End Try

        Return myportstatus
    End Function

    ''' <summary>
    ''' Same as SerialPor_Open, but an open failure returns False silently, for probing ports.
    ''' </summary>
    Function Test_SerialPor_Open(ByRef port As String, speed As Integer) As Boolean

        Dim myportstatus As Boolean = False
        k = New System.IO.Ports.SerialPort

        Try
            k.PortName = port
            k.BaudRate = speed
            k.RtsEnable = True
            k.WriteTimeout = 1000
            k.ReadBufferSize = 65536
        Catch ex As Exception
            myportstatus = False
            Return myportstatus
        End Try

        Try
            k.Open()
            myportstatus = True
        Catch ex As Exception
            myportstatus = False
            Return myportstatus
        End Try

        Return myportstatus
    End Function

    ' *************************************
    '   SerialPort_Close for send and receive
    ' *************************************
    Function SerialPort_Close() As Boolean
        Dim myportstatus As Boolean = False
        Try
            k.Close()
            myportstatus = True
        Catch ex As Exception
            MsgBox(ex.Message)
            myportstatus = False
        End Try
        Return myportstatus
    End Function

    ' *************************************
    '   SerialPort_SendData for the only Send
    ' *************************************

    ' =====
    Function SerialPort_SendData(snddata As String) As Boolean
        Dim myportstatus As Boolean = False
        Try
            ' Unread input is discarded first, so the next read only sees the reply to this
            ' command.
            If k.BytesToRead > 0 Then
                k.ReadExisting()
            End If
            k.Write(snddata)
            myportstatus = True
        Catch ex As Exception
            MsgBox(ex.Message)
            myportstatus = False
        End Try
        Return myportstatus
    End Function

    ' *************************************
    '   SerialPort_ReceiveData for the only Receive
    ' *************************************
    Function SerialPort_ReceiveData(ByRef rcvdata As String) As Boolean
        Dim myportstatus As Boolean = False
        Try
            rcvdata = ""
            ' ReadExisting does not wait: it returns only what has arrived so far, which may be ""
            ' or part of a reply, so callers must keep reading.
            rcvdata = k.ReadExisting
            myportstatus = True
        Catch ex As Exception
            MsgBox(ex.Message)
            ' A read failure also requests that the running command stop.
            Variable.flag_cmd_stop = True
            myportstatus = False
        End Try
        Return myportstatus
    End Function

    Function Test_SerialPort_SendData(snddata As String) As Boolean
        Dim myportstatus As Boolean = False
        Try
            If k.BytesToRead > 0 Then
                k.ReadExisting()
            End If
            k.Write(snddata)
            myportstatus = True
        Catch ex As Exception
            MsgBox(ex.Message)
            myportstatus = False
            Return myportstatus
        End Try
        Return myportstatus
    End Function


    ' *************************************
    '   SerialPort_ReceiveData for the only Receive
    ' *************************************
    Function Test_SerialPort_ReceiveData(ByRef rcvdata As String) As Boolean
        Dim myportstatus As Boolean = False
        Try
            rcvdata = ""
            rcvdata = k.ReadExisting
            myportstatus = True
        Catch ex As Exception
            MsgBox(ex.Message)
            Variable.flag_cmd_stop = True
            myportstatus = False
            Return myportstatus
        End Try
        Return myportstatus
    End Function

End Module
