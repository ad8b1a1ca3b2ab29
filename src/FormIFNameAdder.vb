''' <summary>
''' Appends the current IFPortName in brackets to a form's title; AddIFName must run first to
''' capture the base title, after which each UpdateFormName call rebuilds the title from that saved
''' base, so repeated updates never stack brackets.
''' </summary>
Friend Class FormIFNameAdder
    Private TargetForm As Form
    Private FormNameText0 As String

    Public Sub New(ByVal setForm As Form)
        TargetForm = setForm
    End Sub

    Public Sub AddIFName()
        FormNameText0 = TargetForm.Text
        UpdateFormName()
    End Sub

    Public Sub UpdateFormName()
        TargetForm.Text = FormNameText0 & GetIFPortName()
    End Sub

    Private Function GetIFPortName() As String
        If IFPortName = "No Connect" Then
            Return " [" & IFPortName & "]"
        Else
            Return " [" & IFPortName & "]"
        End If

    End Function

End Class
