Imports App = BatteryImpedanceMeterApplication

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the tests share: the program's default forms and settings, the instrument stand-in on a
''' free loopback port, the program's private members, and a watcher that answers the modal windows
''' a path opens.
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

    ''' <summary>The stand-in's own defaults, set before and after each test that uses the meter.</summary>
    Friend Const Defaults As String = ":FUNC RV;:FREQ 1000;:RANG 3.0E-3;:SAMP:RATE Z,MEDIUM;:SAMP:RATE V,MEDIUM;:TRIG:SOUR IMM;:INIT:CONT ON;CALC:AVER 1;SYST:HEAD OFF"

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

    ''' <summary>A field of o, private or not, declared by its type or a base type.</summary>
    Friend Function FieldOf(o As Object, name As String) As Object
        Dim t = o.GetType()
        Do Until t Is Nothing
            Dim field = t.GetField(name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public)
            If field IsNot Nothing Then Return field.GetValue(o)
            t = t.BaseType
        Loop
        Throw New MissingFieldException(o.GetType().Name, name)
    End Function

    ''' <summary>The text of a message box, else the title.</summary>
    Friend Function TextOf(f As Form) As String
        Dim field = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        Return If(field IsNot Nothing, CStr(field.GetValue(f)), f.Text)
    End Function

    ''' <summary>Runs act once, from the message loop, as soon as condition holds.</summary>
    Friend Sub Once(condition As Func(Of Boolean), act As Action)
        Dim timer As New Timer With {.Interval = 10}
        AddHandler timer.Tick, Sub()
                                   If Not condition() Then Return
                                   timer.Dispose()
                                   act()
                               End Sub
        timer.Start()
    End Sub

    ''' <summary>
    ''' Answers a file dialog of Mono (a DialogForm) as a user does: types the path into its file
    ''' name box and presses its Save or Open button. Returns False for other windows.
    ''' </summary>
    Friend Function SaveAs(f As Form, file As String) As Boolean
        If f.GetType().Name <> "DialogForm" Then Return False
        Dim owner = FieldOf(f, "owner")
        If Not TypeOf owner Is FileDialog Then Return False
        CType(FieldOf(owner, "fileNameComboBox"), ComboBox).Text = file
        CType(FieldOf(owner, "openSaveButton"), Button).PerformClick()
        Return True
    End Function

    ''' <summary>
    ''' Clicks button on main; once the screen TScreen has loaded, runs work on it and then calls
    ''' leave on it. Each other modal window goes to answer, and is closed if still open when answer
    ''' returns False (or there is none). Returns the texts of the modal windows, and rethrows a
    ''' failure of work or answer.
    ''' </summary>
    Friend Function OnScreen(Of TScreen As Form)(main As App.Form_Main, button As String, leave As String, work As Action(Of TScreen), Optional answer As Func(Of Form, Boolean) = Nothing) As List(Of String)
        Using watcher As New ModalWatcher(
            Sub(f)
                If TypeOf f Is TScreen Then
                    Try
                        work(CType(f, TScreen))
                    Finally
                        Invoke(f, leave, Nothing, EventArgs.Empty)
                    End Try
                ElseIf (answer Is Nothing OrElse Not answer(f)) AndAlso f.Visible Then
                    f.Close()
                End If
            End Sub)
            Invoke(main, button, Nothing, EventArgs.Empty)
            watcher.Rethrow()
            Return watcher.Texts
        End Using
    End Function

End Module

''' <summary>
''' While it lives, each showing of a modal window (a message box or a dialog, again when shown
''' again after its answer) keeps its text and goes to Answer, which by default closes it, so that
''' a path through MsgBox or ShowDialog runs to its end in a test. Answer runs from the message
''' loop, so that a modal window it opens is answered in turn; a window whose Answer fails is
''' closed, and Rethrow throws the first failure.
''' </summary>
Friend Class ModalWatcher
    Implements IDisposable

    Private WithEvents timer As New Timer With {.Interval = 50}
    Private ReadOnly showing As New HashSet(Of Form)     ' seen, and not hidden since their answer
    Private ReadOnly answering As New HashSet(Of Form)   ' their answer waiting or running
    Private failure As Exception
    Public ReadOnly Texts As New List(Of String)
    Public Answer As Action(Of Form)

    Public Sub New(Optional answer As Action(Of Form) = Nothing)
        Me.Answer = If(answer, Sub(f) f.Close())
        timer.Start()
    End Sub

    Private Sub Tick(sender As Object, e As EventArgs) Handles timer.Tick
        For Each f In Application.OpenForms.Cast(Of Form).ToList()
            If f.Visible AndAlso f.Modal AndAlso showing.Add(f) Then
                answering.Add(f)
                ' Hidden and shown again between two ticks, it is a new showing all the same; not
                ' while its answer runs (MEAS hides itself while its own dialogs show).
                AddHandler f.VisibleChanged, Sub() If Not f.Visible AndAlso Not answering.Contains(f) Then showing.Remove(f)
                Texts.Add(TextOf(f))
                Dim later As New Timer With {.Interval = 20}
                AddHandler later.Tick, Sub() Reply(f, later)
                later.Start()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Hands f to Answer once no form is inside its Load (a Load that waits on the meter pumps
    ''' messages, so a modal form is visible before its Load ends), unless the showing or the
    ''' watcher is over by then.
    ''' </summary>
    Private Sub Reply(f As Form, later As Timer)
        If New StackTrace().GetFrames().Any(Function(frame) frame.GetMethod().Name = "OnLoad") Then Return
        later.Dispose()
        Try
            If f.Visible AndAlso timer.Enabled Then Answer(f)
        Catch ex As Exception
            failure = If(failure, ex)
            If f.Visible Then f.Close()
        Finally
            answering.Remove(f)
            If Not f.Visible Then showing.Remove(f)
        End Try
    End Sub

    ''' <summary>Throws the first failure of Answer, if any.</summary>
    Public Sub Rethrow()
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        timer.Dispose()
    End Sub

End Class
