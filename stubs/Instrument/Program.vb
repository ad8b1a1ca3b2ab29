' Stand-in for the battery impedance meter, written for this program's tests and tries:
' `mono Instrument.exe <port>` serves the meter's commands on 127.0.0.1:<port> until killed.
Module Program
    Sub Main(args As String())
        Dim port As Integer = 5025
        If args.Length > 0 Then port = Integer.Parse(args(0), CultureInfo.InvariantCulture)
        Dim server As New InstrumentServer(port)
        server.Start()
        Console.WriteLine("Instrument stand-in listening on 127.0.0.1:" & server.Port)
        Thread.Sleep(Timeout.Infinite)
    End Sub
End Module
