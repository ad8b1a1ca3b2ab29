Imports App = BatteryImpedanceMeterApplication

''' <summary>
''' xUnit makes one instance per test and disposes it afterwards, so CloseAll runs after each test.
''' </summary>
Public Class MainWindowTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseAll()
    End Sub

    <Fact>
    Public Sub StartRestoresTheConnectionAndInitialisesTheSetup()
        ' Values start-up never yields, so the asserts of 1 and 1000.0 prove opening the window
        ' wrote them.
        App.Variable.Model = -1
        App.Variable.freq = 0
        Dim main = MainWindow()
        Assert.True(main.Rbtn_LAN.Checked)
        Assert.Equal("127.0.0.1", main.Tbx_LAN_address.Text)
        Assert.Equal(Meter().Port.ToString(), main.Tbx_LAN_port.Text)
        Assert.NotNull(main.Icon)
        Assert.Equal(1, App.Variable.Model)
        Assert.Equal(1000.0, App.Variable.freq)
        Assert.Equal(41, App.Variable.Sweep.sweep_num)
    End Sub

End Class
