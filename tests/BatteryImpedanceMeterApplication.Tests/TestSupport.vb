Imports App = BatteryImpedanceMeterApplication

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the tests share: the program's default forms and settings, the instrument stand-in on a
''' free loopback port, and a watcher that answers the modal windows a path opens.
''' </summary>
Friend Module TestSupport

    Private instrument As Instrument.InstrumentServer

    Friend ReadOnly Property Forms As App.My.MyProject.MyForms
        Get
            Return App.My.MyProject.Forms
        End Get
    End Property

    Friend ReadOnly Property Settings As App.My.MySettings
        Get
            Return App.My.MySettings.Default
        End Get
    End Property

    ''' <summary>The stand-in, started once on a free port of 127.0.0.1.</summary>
    Friend Function Meter() As Instrument.InstrumentServer
        If instrument Is Nothing Then
            instrument = New Instrument.InstrumentServer(0)
            instrument.Start()
        End If
        Return instrument
    End Function

    ''' <summary>
    ''' Opens the main window as the program does, with LAN pointed at the stand-in, or at a port
    ''' where nothing listens when offline is True.
    ''' </summary>
    Friend Function MainWindow(Optional offline As Boolean = False) As App.Form_Main
        ' As the start-up does before the main window: the system's culture stands for AUTO.
        If App.Variable.defaultlang Is Nothing Then App.Variable.defaultlang = Threading.Thread.CurrentThread.CurrentCulture.ToString()
        ' Not the first start, whose Upgrade() reloads the settings file.
        Settings.UpgradeRequired = False
        Settings.SerialPort = 2

        Settings.IPaddress = "127.0.0.1"
        Settings.LANPort = If(offline, 1, Meter().Port)
        Dim main = Forms.Form_Main
        main.Show()
        Application.DoEvents()
        Return main
    End Function

    ''' <summary>Closes the main window and forgets the default instances.</summary>
    Friend Sub CloseAll()
        For Each f In Application.OpenForms.Cast(Of Form).ToList()
            f.Dispose()
        Next
        Forms.Form_Main = Nothing
        App.Variable.connect_instrument = False
    End Sub

    ''' <summary>Calls a private member of the program, as a click or a handler would.</summary>
    Friend Function Invoke(target As Object, name As String, ParamArray args() As Object) As Object
        Dim m = target.GetType().GetMethod(name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public)
        Return m.Invoke(target, args)
    End Function

End Module

''' <summary>
''' While it lives, each modal window that opens (a message box or a dialog) is handed to Answer,
''' which by default keeps its text and closes it, so that a path through MsgBox or ShowDialog
''' runs to its end in a test.
''' </summary>
Friend Class ModalWatcher
    Implements IDisposable

    Private WithEvents timer As New Timer With {.Interval = 100}
    Private ReadOnly seen As New HashSet(Of Form)
    Public ReadOnly Texts As New List(Of String)
    Public Answer As Action(Of Form)

    Public Sub New(Optional answer As Action(Of Form) = Nothing)
        Me.Answer = If(answer, Sub(f) f.Close())
        For Each f In Application.OpenForms.Cast(Of Form)
            seen.Add(f)
        Next
        timer.Start()
    End Sub

    Private Sub Tick(sender As Object, e As EventArgs) Handles timer.Tick
        For Each f In Application.OpenForms.Cast(Of Form).ToList()
            If f.Visible AndAlso f.Modal AndAlso seen.Add(f) Then
                Dim field = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                Texts.Add(If(field IsNot Nothing, CStr(field.GetValue(f)), f.Text))
                Answer(f)
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        timer.Dispose()
    End Sub

End Class
