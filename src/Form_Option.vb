''' <summary>
''' Lets the user choose the interface language (automatic, Japanese or English), stored as a
''' culture string in My.Settings.Language. Loading checks the matching radio button, and any
''' unrecognized stored value is shown as automatic. OK maps the selection back to a string. It
''' shows the LangChange message and saves only when that string differs from the stored one. Cancel
''' just closes.
''' </summary>
Public Class Form_Option
    Private Sub Form_Option_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.BatteryImpedanceMeter

        If My.Settings.Language = "AUTO" Then
            Me.Rbtn_Lang_auto.Checked = True
        ElseIf My.Settings.Language = "ja-JP" Then
            Me.Rbtn_Lang_ja.Checked = True
        ElseIf My.Settings.Language = "en-US" Then
            Me.Rbtn_Lang_en.Checked = True
        Else
            Me.Rbtn_Lang_auto.Checked = True
        End If
    End Sub

    Private Sub Btn_Option_OK_Click(sender As System.Object, e As System.EventArgs) Handles Btn_Option_OK.Click
        Dim mCultures As String

        If Me.Rbtn_Lang_auto.Checked Then
            mCultures = "AUTO"
        ElseIf Me.Rbtn_Lang_ja.Checked Then
            mCultures = "ja-JP"
        ElseIf Me.Rbtn_Lang_en.Checked Then
            mCultures = "en-US"
        Else
            mCultures = "AUTO"
        End If

        If mCultures <> My.Settings.Language Then
            MsgBox(My.Resources.LangChange)
            My.Settings.Language = mCultures
            My.Settings.Save()
        End If

        Me.Close()
    End Sub

    Private Sub Btn_Option_Cancel_Click(sender As System.Object, e As System.EventArgs) Handles Btn_Option_Cancel.Click
        Me.Close()
    End Sub

End Class
