''' <summary>
''' All functions share the single port object comPort. Opening replaces comPort, and the other calls throw on a
''' Nothing comPort; those errors are reported by a message box and a False result.
''' </summary>
Module SerialPort

    ' ========================================================
    '   SERIAL PORT GLOBAL VARIABLE and constant part
    ' ========================================================
    Public comPort As System.IO.Ports.SerialPort

    ' ==========================================================================
    '   SERIAL PORT FUNCTION
    ' ==========================================================================

    ' *************************************
    '   SerialPort_Open for send and receive
    ' *************************************
    Function SerialPort_Open(ByRef port As String, speed As Integer) As Boolean

        Dim myportstatus As Boolean = False
        ' Each call replaces comPort with a new port object.
        comPort = New System.IO.Ports.SerialPort

        ' Setting the properties is guarded on its own, so an invalid port name or baud rate
        ' returns False with no message box, unlike a failure in Open.
        Try
            comPort.PortName = port
            comPort.BaudRate = speed
            comPort.RtsEnable = True
            ' A Write that cannot finish within 1000 ms throws, and SerialPort_SendData catches it
            ' and reports it. The 65536-byte read buffer holds long replies until they are read.
            comPort.WriteTimeout = 1000
            comPort.ReadBufferSize = 65536
        Catch ex As Exception
            myportstatus = False
            Return myportstatus
        End Try

        Try
            comPort.Open()
            myportstatus = True
        Catch ex As Exception
            ' Open failures, for example a port that is missing or already in use, are shown to
            ' the user. Test_SerialPort_Open skips this message.
            MsgBox(ex.Message)
            myportstatus = False
            Return myportstatus
        End Try

        Return myportstatus
    End Function

    ''' <summary>
    ''' Same as SerialPort_Open, but an open failure returns False silently, for probing ports.
    ''' </summary>
    Function Test_SerialPort_Open(ByRef port As String, speed As Integer) As Boolean

        Dim myportstatus As Boolean = False
        comPort = New System.IO.Ports.SerialPort

        Try
            comPort.PortName = port
            comPort.BaudRate = speed
            comPort.RtsEnable = True
            comPort.WriteTimeout = 1000
            comPort.ReadBufferSize = 65536
        Catch ex As Exception
            myportstatus = False
            Return myportstatus
        End Try

        Try
            comPort.Open()
            myportstatus = True
        Catch ex As Exception
            ' Silent failure lets a caller try each port in turn without a dialog each time.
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
            comPort.Close()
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
            ' Unread bytes are discarded before writing, so the next read returns only what
            ' arrives after this command.
            If comPort.BytesToRead > 0 Then
                comPort.ReadExisting()
            End If
            comPort.Write(snddata)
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
            ' ReadExisting returns whatever is buffered at that moment without waiting, so a reply
            ' may come back partial or empty and the caller must read again to collect the rest.
            rcvdata = comPort.ReadExisting
            myportstatus = True
        Catch ex As Exception
            MsgBox(ex.Message)
            ' The shared stop flag is raised so that a running operation can end after a port
            ' error.
            Variable.flag_cmd_stop = True
            myportstatus = False
        End Try
        Return myportstatus
    End Function

    ''' <summary>
    ''' Behaves like SerialPort_SendData, including the message box on failure.
    ''' </summary>
    Function Test_SerialPort_SendData(snddata As String) As Boolean
        Dim myportstatus As Boolean = False
        Try
            If comPort.BytesToRead > 0 Then
                comPort.ReadExisting()
            End If
            comPort.Write(snddata)
            myportstatus = True
        Catch ex As Exception
            MsgBox(ex.Message)
            myportstatus = False
            Return myportstatus
        End Try
        Return myportstatus
    End Function


    ' *************************************
    '   Test_SerialPort_ReceiveData for the only Receive
    ' *************************************
    Function Test_SerialPort_ReceiveData(ByRef rcvdata As String) As Boolean
        Dim myportstatus As Boolean = False
        Try
            rcvdata = ""
            rcvdata = comPort.ReadExisting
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
