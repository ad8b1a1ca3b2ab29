' Chooses the culture for the running thread at startup, from the saved Language setting or, when
' that is "AUTO", from the culture the process started with. If reading the settings raises a
' configuration exception, the user may delete the corrupt settings file, and startup is cancelled
' either way, so a later launch starts with fresh settings.
Namespace My
    Partial Class MyApplication
        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
            '言語設定
            'PC設定による言語を設定
            defaultlang = System.Threading.Thread.CurrentThread.CurrentCulture.ToString
            'Application.Exeの起動に使われたプロセスの既定ロケール
            Dim lng As String = defaultlang
            Try
                'ユーザー設定に基づき言語設定を行なう
                If My.Settings.Language = "AUTO" Then
                    lng = defaultlang
                Else
                    lng = My.Settings.Language
                End If
            Catch ex As System.Configuration.ConfigurationException
                ' The path is read from the inner exception, which names the settings file that
                ' failed to load.
                Dim filename As String = CType(ex.InnerException, System.Configuration.ConfigurationException).Filename

                Dim msg As String = String.Format(My.Resources.ErrSettingCorruption, My.Application.Info.Title, My.Application.Info.Title, filename)
                Dim result As DialogResult = MessageBox.Show(msg, "Corrupt user settings", MessageBoxButtons.YesNo, MessageBoxIcon.Error)

                If result = Windows.Forms.DialogResult.Yes Then
                    ' Deletes the file only if it exists; otherwise the user is told it cannot be
                    ' restored.
                    If System.IO.File.Exists(filename) Then
                        System.IO.File.Delete(filename)
                    Else
                        MsgBox(My.Resources.ErrCannotRestoreFile)
                    End If
                    ' Quit and have user restart application
                    e.Cancel = True
                    Exit Sub
                Else
                    ' Quit application
                    e.Cancel = True
                    Exit Sub
                End If
            End Try
            'アプリケーションのカレントまたはアクティブスレッド(現在動作している処理)の言語設定
            System.Threading.Thread.CurrentThread.CurrentCulture = System.Globalization.CultureInfo.CreateSpecificCulture(lng)
            'アプリケーションのデフォルトスレッド(プロセス全体の言語設定)に現在の設定を適用する
            System.Threading.Thread.CurrentThread.CurrentUICulture = System.Threading.Thread.CurrentThread.CurrentCulture
        End Sub
    End Class

End Namespace
