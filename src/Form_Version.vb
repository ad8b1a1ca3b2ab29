''' <summary>
''' Loads the executing assembly's version into Lbl_Ver as "Version " plus a shortened string and
''' sets the form icon, then closes the form when Btn_OK is clicked.
''' </summary>
Public Class Form_Version
    Private Sub Form_Version_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim ver As Version = asm.GetName().Version

        ' Kept when the version string has fewer than four parts.
        Dim ret_ver As String = "X.XX"
        Dim sp() As String = Split(ver.ToString, ".")
        If sp.Count > 3 Then
            ret_ver = sp(0) & "." & sp(1) & sp(2)
            Dim ver4 As Integer = 0
            If Integer.TryParse(sp(3), ver4) Then
                If ver4 > 0 Then
                    ret_ver = ret_ver & "." & sp(3)
                End If
            End If
        End If

        Me.Icon = My.Resources.BatteryImpedanceMeter
        Lbl_Ver.Text = "Version " & ret_ver

    End Sub

    Private Sub Btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_OK.Click
        Close()
    End Sub
End Class
