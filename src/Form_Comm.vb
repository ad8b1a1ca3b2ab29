' Provides a manual command console. A command typed or picked in the combo box goes to the
' instrument through WriteData or WriteReadData, and any reply is appended to the data box. The
' Send button and the Enter key share one path. That path shows a wait cursor and swaps the Send
' and Stop button states until the call returns. On close, the form sends an abort, an external
' trigger source and an *opc? query through Form_Main, calling CheckCommandErr before and after.
Imports System
Imports System.IO.Ports
Imports System.Threading
Imports System.Threading.Timer
Imports System.Text.RegularExpressions

Public Class Form_Comm
    Private Sub Form_Comm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.BatteryImpedanceMeter
        CheckCommandErr()
        Cbx_COMM.Items.Clear()      '清除Combobox的内容
        Tbx_Data.Clear()            '清除TextBox的内容
    End Sub

    Private Sub Btn_Send_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_Send.Click
        Dim matchQuestion As New Regex("[?]")   '是否是查询指令
        Dim str_data_rec As String = ""         '返回的数据
        Dim timeout As Long                     '超时时长
        Dim cursor_old As System.Windows.Forms.Cursor   '旧的鼠标
        cursor_old = Me.Cursor                  '记录旧的鼠标样式
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor '设置鼠标为Wait状态
        Btn_Send.Enabled = False
        Btn_Stop.Enabled = True
        '先判断是否是查询指令，需要等待电池测试仪返回数据
        If matchQuestion.IsMatch(Cbx_COMM.Text) Or cmd_sp_query.Contains(Cbx_COMM.Text.ToLower) Then
            ' Queries listed in cmd_without_timeout get TimeoutDefault, and every other query gets
            ' TimeoutForever.
            If cmd_without_timeout.Contains(Cbx_COMM.Text.ToLower) Then    '不需要超时判断
                timeout = TimeoutDefault
            Else                                    '设置超时时间
                timeout = TimeoutForever
            End If
            '发送指令
            WriteReadData(Cbx_COMM.Text, str_data_rec, timeout)
            Tbx_Data.Text += str_data_rec + vbCrLf  '显示返回的字符串
        Else                                            '不需要读取返回值
            WriteData(Cbx_COMM.Text)                    '发送指令
        End If
        ' Every sent command is added, so repeated commands appear as duplicate entries.
        Cbx_COMM.Items.Add(Cbx_COMM.Text)               '添加到Combobox中
        Btn_Stop.Enabled = False
        Btn_Send.Enabled = True
        Me.Cursor = cursor_old  '恢复鼠标样式
    End Sub

    Private Sub Cbx_COMM_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Cbx_COMM.KeyDown
        Dim matchQuestion As New Regex("[?]")   '是否是查询指令
        Dim str_data_rec As String = ""         '返回的数据
        If e.KeyCode = Keys.Enter Then          '按下“回车键”
            ' Passing the KeyEventArgs on works because the click handler never reads e.
            Btn_Send_Click(sender, e)
        End If
    End Sub

    Private Sub Tbx_Data_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tbx_Data.TextChanged
        ' Moving the caret to the end before ScrollToCaret keeps the newest reply in view.
        Tbx_Data.SelectionStart = Tbx_Data.TextLength   '设置文本结尾
        Tbx_Data.ScrollToCaret()                        '滚动到当前行
    End Sub

    Private Sub Btn_Clear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_Clear.Click
        Tbx_Data.Clear()    '清除数据框
    End Sub

    Private Sub Btn_EXIT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_EXIT.Click
        Me.Close()          '关闭窗口
    End Sub

    Private Sub Btn_Stop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_Stop.Click
        ' This only sets the shared flag, and the send handler here never reads it.
        flag_cmd_stop = True
    End Sub

    Private Sub Form_Comm_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The three commands are sent as one CRLF-joined string. The *opc? query supplies the
        ' reply that is waited for with TimeoutDefault.
        Dim commands As String = ":abor" + vbCrLf + ":trig:sour ext" + vbCrLf + "*opc?"
        Dim str_receive_data As String = ""
        CheckCommandErr()
        Form_Main.Test_SendAndReceiveData(commands, str_receive_data, TimeoutDefault)
        CheckCommandErr()
    End Sub
End Class
