''' <summary>
''' Holds one shared TCP connection for the whole program. LANPort_Open connects to a parsed IPv4 or
''' IPv6 address and port. After that, LANPort_SendData and LANPort_ReceiveData write to and poll
''' that same objTcpClient, and LANPort_Close ends it. Open must succeed before the other calls,
''' because they use objTcpClient directly. Every method reports failure by showing a message box
''' and returning False instead of throwing.
''' </summary>
Module LAN
    Public objTcpClient As System.Net.Sockets.TcpClient
    Public objNetStream As System.Net.Sockets.NetworkStream

    Public Function LANPort_Open(ByVal ip As String, ByVal port As String) As Boolean
        Dim IsOpen As Boolean = False
        Dim ipAddr As Net.IPAddress
        Dim intPort As Integer
        Dim ipAddressParse As Boolean
        Dim intPortParse As Boolean

        objTcpClient = New System.Net.Sockets.TcpClient()
        ipAddr = New Net.IPAddress(0)
        ipAddressParse = System.Net.IPAddress.TryParse(ip, ipAddr)

        If (ipAddressParse) Then
            ' A port that parses as an integer but lies outside 0 to 65535 still passes this check
            ' and then fails inside Connect. It is reported through the exception message, not the
            ' invalid-port text.
            intPortParse = Integer.TryParse(port, intPort)

            If intPortParse Then
                Try
                    objTcpClient = New System.Net.Sockets.TcpClient
                    objTcpClient.ReceiveBufferSize = 65536
                    objTcpClient.Connect(ipAddr, intPort)
                    IsOpen = True
                Catch ex As Exception
                    IsOpen = False
                    MsgBox(ex.Message)
                End Try
            Else
                MessageBox.Show(My.Resources.Resources.LANInvalidPortNumber)
            End If
        Else
            MessageBox.Show(My.Resources.Resources.LANInvalidIPAddress)
        End If

        Return IsOpen
    End Function

    Public Function LANPort_Close() As Boolean
        Dim IsClose As Boolean = False

        Try
            objTcpClient.Close()
            IsClose = True
        Catch ex As Exception
            MsgBox(ex.Message)
            IsClose = False
        End Try

        Return IsClose
    End Function

    '送信部
    Public Function LANPort_SendData(ByVal snddata As String) As Boolean
        Dim isdone As Boolean = False
        Dim byte_send As Byte()

        Try
            ' Encoding.Default uses the system's default code page, so the receiving device must
            ' use the same one.
            byte_send = System.Text.Encoding.Default.GetBytes(snddata)
            objTcpClient.GetStream.Write(byte_send, 0, byte_send.Length)
            isdone = True
        Catch ex As Exception
            MsgBox(ex.Message)
            isdone = False
        End Try

        Return isdone
    End Function

    '受信部
    Public Function LANPort_ReceiveData(ByRef rcvdata As String) As Boolean
        Dim isdone As Boolean = False
        Dim byte_rcv(65536) As Byte
        Dim nBytes As Integer

        Try
            rcvdata = ""
            ' Bytes are read only when some are already waiting, so the call never blocks. With
            ' nothing pending it still returns True and rcvdata stays empty, so callers must poll.
            If objTcpClient.GetStream.DataAvailable Then
                nBytes = objTcpClient.GetStream.Read(byte_rcv, 0, byte_rcv.Length)
                rcvdata = System.Text.Encoding.Default.GetString(byte_rcv).Substring(0, nBytes)
            End If
            isdone = True

        Catch ex As Exception
            MsgBox(ex.Message)
            isdone = False
        End Try

        Return isdone
    End Function
End Module
