''' <summary>
''' Edits the CSV export format: a decimal symbol (period or comma) and a list separator (comma or
''' semicolon), held in two fields that mirror the radio buttons. Load reads both from My.Settings
''' and checks the matching buttons. Each CheckedChanged handler updates its own field and keeps the
''' two groups from both being comma: it switches the other group and disables that group's comma
''' button. OK copies the fields into My.Settings.
''' </summary>
Public Class Form_Setting_Export
    Private mDecimalSymbol As DecimalOption = DecimalOption.Period
    Private mSeparatorSymbol As ListSeparatorOption = ListSeparatorOption.Comma

    ''' <summary>
    ''' CSV設定のロード
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Form_Setting_Export_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ' If reading either setting throws, both fields fall back to period and comma.
        Try
            '小数点
            mDecimalSymbol = My.Settings.DecimalOption
            '区切り
            mSeparatorSymbol = My.Settings.ListSeparatorOption
        Catch ex As Exception
            mDecimalSymbol = DecimalOption.Period
            mSeparatorSymbol = ListSeparatorOption.Comma
        End Try

        ' Setting Checked here can raise the CheckedChanged handlers below, which reassign the
        ' fields and enable or disable buttons, so the shown pair may be adjusted from what was
        ' loaded.
        If mDecimalSymbol = DecimalOption.Period Then
            rbtnDecimalPeriod.Checked = True
        Else
            rbtnDecimalComma.Checked = True
        End If

        If mSeparatorSymbol = ListSeparatorOption.Comma Then
            rbtnSeparatorComma.Checked = True
        Else
            rbtnSeparatorSemiColon.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' 小数点のラジオボタン変更
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub rbtnDecimal_CheckedChanged(sender As Object, e As EventArgs) Handles rbtnDecimalComma.CheckedChanged, rbtnDecimalPeriod.CheckedChanged

        If rbtnDecimalPeriod.Checked Then
            '小数点がピリオドの場合のみ区切りを変更可能とする
            mDecimalSymbol = DecimalOption.Period
            rbtnSeparatorComma.Enabled = True
        Else
            mDecimalSymbol = DecimalOption.Comma
            '小数点がコンマの時に区切りがコンマの場合はセミコロンにする
            If rbtnSeparatorComma.Checked Then
                mSeparatorSymbol = ListSeparatorOption.SemiColon
                rbtnSeparatorSemiColon.Checked = True
            End If
            rbtnSeparatorComma.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' CSV区切り
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub rbtnSeparator_CheckedChanged(sender As Object, e As EventArgs) Handles rbtnSeparatorComma.CheckedChanged, rbtnSeparatorSemiColon.CheckedChanged
        If rbtnSeparatorComma.Checked Then
            mSeparatorSymbol = ListSeparatorOption.Comma
            '区切りがコンマの時に小数点がコンマの場合はピリオドにする
            If rbtnDecimalComma.Checked Then
                mDecimalSymbol = DecimalOption.Period
                rbtnDecimalPeriod.Checked = True
            End If
            rbtnDecimalComma.Enabled = False
        Else
            mSeparatorSymbol = ListSeparatorOption.SemiColon
            rbtnDecimalComma.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' OKボタンのクリック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        'ダイアログOKならば設定保存
        Try
            ' Only the in-memory settings are assigned here; this handler neither calls Save nor
            ' closes the form.
            My.Settings.DecimalOption = mDecimalSymbol
            My.Settings.ListSeparatorOption = mSeparatorSymbol
        Catch ex As Exception
            'ファイル出力が無いアプリケーション上では存在するわけがない
        End Try
    End Sub
End Class
