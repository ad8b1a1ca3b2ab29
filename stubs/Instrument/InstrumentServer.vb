' Stand-in for the battery impedance meter, written for this program's tests and tries. It serves
' on 127.0.0.1 only the commands the program sends, keeps each setting for its query, keeps the
' event status register for *ESR? and measures a simulated battery. It answers queries only.
Public Class InstrumentServer
    Private Const CME As Integer = 32, EXE As Integer = 16
    Private Const OverRange As String = "+1.00000E+08"
    Private Shared ReadOnly Ranges As Double() = {0.003, 0.01, 0.1, 0.03, 0.3, 3, 30}

    ' The simulated battery: Rs in series with Rp parallel to Cp (arc peak near 10.6 Hz), and a
    ' series inductance Ls that turns X positive above about 200 Hz. Ohm, farad, henry, volt, °C.
    Public Rs As Double = 0.001, Rp As Double = 0.0005, Cp As Double = 30, Ls As Double = 0.00000002
    Public Voltage As Double = 3.7, Temperature As Double = 25.0

    Private ReadOnly requested As Integer
    Private listener As TcpListener
    Private ReadOnly clients As New List(Of TcpClient)
    Private ReadOnly gate As New Object
    Private ReadOnly settings As New Dictionary(Of String, String) From {
        {"FUNC", "RV"}, {"FREQ", Num(1000)}, {"RANG", Num(0.003)}, {"VOLT:RANG", "10"},
        {"SAMP:RATE Z", "MEDIUM"}, {"SAMP:RATE V", "MEDIUM"}, {"TRIG:SOUR", "IMMEDIATE"},
        {"INIT:CONT", "ON"}, {"SYST:DATA", "OFF"}, {"SYST:HEAD", "OFF"}, {"MEAS:VAL", "1"}, {"CALC:AVER", "1"}}
    Private esr As Integer, count As Integer
    Private last As Double()   ' R, X, V of the last reading

    Public Sub New(port As Integer)
        requested = port
    End Sub

    ''' <summary>The bound port once started (pass 0 to New for a free one), else the one asked for.</summary>
    Public ReadOnly Property Port As Integer
        Get
            If listener Is Nothing Then Return requested
            Return CType(listener.LocalEndpoint, IPEndPoint).Port
        End Get
    End Property

    Public Sub Start()
        listener = New TcpListener(IPAddress.Loopback, requested)
        listener.Start()
        Dim t As New Thread(AddressOf AcceptLoop) With {.IsBackground = True}
        t.Start()
    End Sub

    Public Sub [Stop]()
        If listener IsNot Nothing Then listener.Stop()
        SyncLock clients
            For Each c In clients
                c.Close()
            Next
            clients.Clear()
        End SyncLock
    End Sub

    Private Sub AcceptLoop()
        Try
            Do
                Dim c = listener.AcceptTcpClient()
                SyncLock clients
                    clients.Add(c)
                End SyncLock
                Dim t As New Thread(AddressOf Serve) With {.IsBackground = True}
                t.Start(c)
            Loop
        Catch ex As Exception   ' the listener was stopped
        End Try
    End Sub

    ' One thread per client; lines end in LF (a CR before it is dropped), each reply in LF.
    Private Sub Serve(o As Object)
        Dim client = CType(o, TcpClient)
        Try
            Dim stream = client.GetStream()
            Dim reader As New StreamReader(stream, Encoding.ASCII)
            Dim line = reader.ReadLine()
            Do While line IsNot Nothing
                Dim reply = Execute(line)
                If reply IsNot Nothing Then
                    Dim bytes = Encoding.ASCII.GetBytes(reply & vbLf)
                    stream.Write(bytes, 0, bytes.Length)
                End If
                line = reader.ReadLine()
            Loop
        Catch ex As Exception   ' the client went away or Stop closed it
        Finally
            SyncLock clients
                clients.Remove(client)
            End SyncLock
            client.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Runs one line of ';'-joined commands and returns the replies of its queries joined with
    ''' ';', or Nothing when it holds no query that was answered.
    ''' </summary>
    Public Function Execute(line As String) As String
        Dim replies As New List(Of String)
        SyncLock gate
            For Each part In line.Split(";"c)
                If part.Trim() = "" Then Continue For
                Dim r = Command(part.Trim())
                If r IsNot Nothing Then replies.Add(r)
            Next
        End SyncLock
        Return If(replies.Count = 0, Nothing, String.Join(";", replies))
    End Function

    Private Function Command(text As String) As String
        Dim sp = text.IndexOfAny({" "c, ControlChars.Tab})
        Dim head = If(sp < 0, text, text.Substring(0, sp)).ToUpperInvariant().TrimStart(":"c)
        Dim arg = If(sp < 0, "", text.Substring(sp + 1)).Trim().ToUpperInvariant()
        Dim query = head.EndsWith("?")
        head = head.TrimEnd("?"c)
        Dim plain = arg = "" AndAlso Not query   ' a command without argument
        Dim ask = arg = "" AndAlso query         ' a query without argument

        Select Case head
            Case "QPID" : If plain Then Return "BT4560"
            Case "*IDN" : If ask Then Return "STANDIN,BT4560,000000001,V1.00"
            Case "*OPC" : If ask Then Return "1"
            Case "*ESR"
                If ask Then
                    Dim v = esr
                    esr = 0
                    Return v.ToString(CultureInfo.InvariantCulture)
                End If
            Case "*TRG" : If plain Then Measure() : Return Nothing
            Case "*WAI", "ABOR" : If plain Then Return Nothing
            Case "FETC"
                If ask Then
                    If last Is Nothing OrElse (settings("INIT:CONT") = "ON" AndAlso settings("TRIG:SOUR") = "IMMEDIATE") Then Measure()
                    Return Reading()
                End If
            Case "FETC:TEMP" : If ask Then Return Num(Temperature + 0.1 * ((count Mod 3) - 1))
            Case "FACT:ADD:RANG" : If ask Then Return "OFF"
            Case Else
                Dim key = head
                If head = "SAMP:RATE" Then   ' set "Z,FAST", query "Z"
                    Dim p = arg.Split(","c)
                    key = head & " " & p(0).Trim()
                    arg = If(p.Length > 1, p(1).Trim(), "")
                    If query AndAlso p.Length > 1 Then key = ""
                End If
                If settings.ContainsKey(key) Then
                    If query AndAlso arg = "" Then
                        Return If(settings("SYST:HEAD") = "ON", ":" & key & If(key.Contains(" "), ",", " "), "") & settings(key)
                    ElseIf Not query AndAlso arg <> "" Then
                        Dim v = Validate(key, arg)
                        If v Is Nothing Then esr = esr Or EXE Else settings(key) = v
                        Return Nothing
                    End If
                End If
        End Select
        esr = esr Or CME   ' unknown header, or wrong form of a known one
        Return Nothing
    End Function

    ' The stored form of a set value, or Nothing when the value is not allowed.
    Private Function Validate(key As String, arg As String) As String
        Dim d As Double
        Dim isNum = Double.TryParse(arg, NumberStyles.Float, CultureInfo.InvariantCulture, d)
        Select Case key
            Case "FUNC" : If Array.IndexOf({"RV", "R", "ZV", "Z", "V"}, arg) >= 0 Then Return arg
            Case "FREQ" : If isNum AndAlso d >= 0.01 AndAlso d <= 10000 Then Return Num(d)
            Case "RANG"
                For Each r In Ranges
                    If isNum AndAlso Math.Abs(d - r) <= r * 0.000001 Then Return Num(r)
                Next
            Case "VOLT:RANG" : If isNum AndAlso (d = 10 OrElse d = 100) Then Return CInt(d).ToString()
            Case "SAMP:RATE Z", "SAMP:RATE V" : If Array.IndexOf({"FAST", "MEDIUM", "SLOW"}, arg) >= 0 Then Return arg
            Case "TRIG:SOUR"
                If arg = "IMM" OrElse arg = "IMMEDIATE" Then Return "IMMEDIATE"
                If arg = "EXT" OrElse arg = "EXTERNAL" Then Return "EXTERNAL"
            Case "MEAS:VAL" : If isNum AndAlso d = Math.Floor(d) AndAlso d >= 0 AndAlso d <= 255 Then Return CInt(d).ToString()
            Case "CALC:AVER" : If isNum AndAlso d = Math.Floor(d) AndAlso d >= 1 AndAlso d <= 256 Then Return CInt(d).ToString()
            Case Else   ' INIT:CONT, SYST:DATA, SYST:HEAD
                If arg = "ON" OrElse arg = "1" Then Return "ON"
                If arg = "OFF" OrElse arg = "0" Then Return "OFF"
        End Select
        Return Nothing
    End Function

    ' Takes a reading at the set frequency, with a small deterministic spread from reading to reading.
    Private Sub Measure()
        count += 1
        Dim w = 2 * Math.PI * Double.Parse(settings("FREQ"), CultureInfo.InvariantCulture)
        Dim wt = w * Rp * Cp
        Dim k = 1 + 0.0002 * ((count Mod 5) - 2)
        last = {(Rs + Rp / (1 + wt * wt)) * k, (w * Ls - Rp * wt / (1 + wt * wt)) * k, Voltage + 0.00001 * ((count Mod 3) - 1)}
    End Sub

    ' FETC? fields by function: RV R,X,V; R R,X; ZV Z,θ,V; Z Z,θ; V V. Above the range: 1E8 for R,X or Z,θ.
    Private Function Reading() As String
        Dim r = last(0), x = last(1), z = Math.Sqrt(r * r + x * x)
        Dim f = settings("FUNC")
        Dim a As String, b As String
        If f.StartsWith("R") Then
            a = Num(r) : b = Num(x)
        Else
            a = Num(z) : b = Num(Math.Atan2(x, r) * 180 / Math.PI)
        End If
        If z > Double.Parse(settings("RANG"), CultureInfo.InvariantCulture) Then a = OverRange : b = OverRange
        Select Case f
            Case "V" : Return Num(last(2))
            Case "R", "Z" : Return a & "," & b
            Case Else : Return a & "," & b & "," & Num(last(2))
        End Select
    End Function

    ' Sign, d.ddddd, E, sign, two digits: +1.23456E-03.
    Private Shared Function Num(v As Double) As String
        Return v.ToString("+0.00000E+00;-0.00000E+00;+0.00000E+00", CultureInfo.InvariantCulture)
    End Function
End Class
