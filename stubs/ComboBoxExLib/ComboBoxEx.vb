' Stand-in for the ComboBoxExLib control library, written for this program: a ComboBox whose
' mouse wheel changes the selection only while SpinWheel is True.
Namespace ComboBoxExLib

    Public Class ComboBoxEx
        Inherits ComboBox

        Public Property SpinWheel As Boolean = True

        Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
            If SpinWheel Then
                MyBase.OnMouseWheel(e)
            ElseIf TypeOf e Is HandledMouseEventArgs Then
                DirectCast(e, HandledMouseEventArgs).Handled = True
            End If
        End Sub

    End Class

End Namespace
