''' <summary>
''' Provides a modal message dialog built on this form. Each ShowMsg overload creates a fresh
''' MsgBoxEx, fills in its title, label, optional text box and a single OK button, calls SizeForm to
''' fit the height, and shows it with ShowDialog. The Load and FormClosing handlers then run on that
''' new instance: they give focus to the accept button and map a window close to the accept button's
''' result. The ShowMsg overloads are instance members, so a caller needs some MsgBoxEx object to
''' reach them, but the dialog shown is always a separate one.
''' </summary>
Public Class MsgBoxEx

    'Button set values
    Enum ShowMsgButtons
        OkOnly = 0
        ContinueCancel = 1
        YesNo = 2
        YesNoCancel = 3
    End Enum

    'AcceptButton values (default Button)
    Enum ShowMsgDefaultButton
        Button1 = 0
        Button2 = 1
        Button3 = 2
    End Enum

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Me.Text = ""

    End Sub
    Private Sub ShowMsgForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        'When the 'X' Close button has been clicked, the DialogResult must match the Accept button:
        If e.CloseReason = CloseReason.UserClosing Then
            If Not Me.AcceptButton Is Nothing Then
                Me.DialogResult = CType(Me.AcceptButton, Button).DialogResult
            End If
        End If
    End Sub
    Private Sub ShowMsgForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Select and give the focus to the default Accept, if it's a Button and if it is visible
        Dim myAcceptButton As Button
        myAcceptButton = TryCast(Me.AcceptButton, Button)
        If Not myAcceptButton Is Nothing Then
            If myAcceptButton.Visible Then
                myAcceptButton.Select()
                Exit Sub
            End If
        End If

        'No visible Accept Button: select Button1
        Me.Button1.Select()
    End Sub
    Public Sub SizeForm()

        Dim mgn As Integer = 10
        Dim w As Integer = 0 'width
        Dim h As Integer = 0 'height

        w = Me.ClientSize.Width
        ' Height stacks six margins plus the label, text box and button. With heights 20, 60 and
        ' 25 this gives 60 + 105 = 165. The current width is kept.
        h = mgn + TextLabel.Height + mgn + TextEdit.Height + mgn + mgn + Button1.Height + mgn
        Me.SetClientSizeCore(w, h)

        TextLabel.Top = mgn
        TextEdit.Top = mgn + TextLabel.Height + mgn
    End Sub

    ' @@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@
    Overloads Function ShowMsg(ByVal Text As String, ByVal Title As String) As DialogResult
        Dim MessageForm As New MsgBoxEx

        MessageForm.Text = Title
        MessageForm.TextLabel.Text = Text
        MessageForm.Button1.Visible = True
        MessageForm.Button1.Text = "OK"
        MessageForm.Button1.DialogResult = Windows.Forms.DialogResult.OK
        MessageForm.SizeForm()
        MessageForm.StartPosition = FormStartPosition.CenterScreen

        ' No owner is passed here, so the dialog has no parent window. The other overloads pass
        ' owner to ShowDialog.
        Return MessageForm.ShowDialog
    End Function

    ' @@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@
    Overloads Function ShowMsg(ByVal owner As Form, ByVal Text As String, ByVal Title As String) As DialogResult
        Dim MessageForm As New MsgBoxEx

        MessageForm.Text = Title
        MessageForm.TextLabel.Text = Text
        MessageForm.Button1.Visible = True
        MessageForm.Button1.Text = "OK"
        MessageForm.Button1.DialogResult = Windows.Forms.DialogResult.OK
        MessageForm.SizeForm()
        MessageForm.StartPosition = FormStartPosition.CenterScreen

        Return MessageForm.ShowDialog(owner)
    End Function

    ' @@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@
    Overloads Function ShowMsg(ByVal owner As Form, ByVal Text As String, ByVal TextInfo As String, ByVal Title As String) As DialogResult
        Dim MessageForm As New MsgBoxEx

        MessageForm.Text = Title
        MessageForm.TextLabel.Text = Text
        MessageForm.Button1.Visible = True
        MessageForm.Button1.Text = "OK"
        MessageForm.Button1.DialogResult = Windows.Forms.DialogResult.OK
        MessageForm.TextEdit.Text = TextInfo
        MessageForm.SizeForm()
        MessageForm.StartPosition = FormStartPosition.CenterScreen

        Return MessageForm.ShowDialog(owner)
    End Function

End Class
