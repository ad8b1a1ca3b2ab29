''' <summary>
''' Builds a list of sweep points from a start value, a stop value and a count, writes it into
''' Form_MEAS_Sweep's sweep point list one point per line, then closes. The OK handler parses and
''' checks the inputs and spaces the points evenly on a linear or logarithmic scale. It formats each
''' point through SetValueStep, which reads the sweep mode from Form_MEAS_Sweep.Get_MEAS_Sweepmode
''' and, in mode 0, calls SweepPoint.SetValueStepFreq. The scale can be chosen only in sweep mode 0;
''' in any other mode it is held at index 0.
''' </summary>
Public Class Form_MEAS_SweepPoint
    Private Sub Form_MEAS_SweepPoint_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Icon = My.Resources.BatteryImpedanceMeter
        ' Any index other than 0 or 1, including -1 when nothing is selected, is reset to 0, so
        ' the scale always holds one of the two entries the OK handler reads.
        If Me.Cbx_MEAS_sweep_scale.SelectedIndex <> 0 _
        And Me.Cbx_MEAS_sweep_scale.SelectedIndex <> 1 Then
            Me.Cbx_MEAS_sweep_scale.SelectedIndex = 0
        End If
        ' Only sweep mode 0 lets the user pick the scale; in every other mode the index is pinned
        ' to 0 and the box is disabled.
        Dim Sweepmode As Integer = Form_MEAS_Sweep.Get_MEAS_Sweepmode()
        Select Case Sweepmode
            Case 0
                Me.Cbx_MEAS_sweep_scale.Enabled = True
            Case Else
                Me.Cbx_MEAS_sweep_scale.SelectedIndex = 0
                Me.Cbx_MEAS_sweep_scale.Enabled = False
        End Select
    End Sub

    Private Sub Btn_MEAS_sweep_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_MEAS_sweep_Cancel.Click
        Me.Close()
    End Sub

    Private Sub Btn_MEAS_sweep_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_MEAS_sweep_OK.Click
        Dim START As Double
        Dim [STOP] As Double
        Dim NUM As Integer
        Dim FLG As Boolean

        ' FLG is reused for both parses, so it must be tested right after each call; a failed
        ' parse shows its own message and leaves the dialog open for correction.
        START = StringToDouble(Me.Tbx_MEAS_sweep_start.Text, FLG)
        If FLG = False Then
            MsgBox(My.Resources.ErrStartvalue)
            Exit Sub
        End If
        [STOP] = StringToDouble(Me.Tbx_MEAS_sweep_stop.Text, FLG)
        If FLG = False Then
            MsgBox(My.Resources.ErrStopvalue)
            Exit Sub
        End If
        Try
            ' A conversion failure on the count shows the count error and leaves the dialog open.
            NUM = Convert.ToInt32(Me.Nbx_MEAS_sweep_num.Value)
        Catch ex As Exception : MsgBox(My.Resources.ErrCountvalue) : Exit Sub
        End Try

        Dim msg As String

        Dim chk_start As Boolean = True
        Dim chk_stop As Boolean = True

        ' Start and stop are each checked before anything is written; on False the handler returns
        ' before the target list is cleared, so the dialog stays open with the entries as typed.
        If ValueCheck_StartStop(START) = False Then
            chk_start = False
            Exit Sub
        End If
        If ValueCheck_StartStop([STOP]) = False Then
            chk_stop = False
            Exit Sub
        End If

        If chk_start = False And chk_stop = True Then
            msg = String.Format(My.Resources.InvalidSweepPoint, My.Resources.SweepPointStart)
            MsgBox(msg)
        ElseIf chk_start = True And chk_stop = False Then
            msg = String.Format(My.Resources.InvalidSweepPoint, My.Resources.SweepPointStop)
            MsgBox(msg)
        ElseIf chk_start = False And chk_stop = False Then
            msg = String.Format(My.Resources.InvalidSweepPoint, My.Resources.SweepPointStart)
            msg = msg & String.Format(My.Resources.InvalidSweepPoint, My.Resources.SweepPointStop)
            MsgBox(msg)
        End If

        Dim Tmp_Step As Double
        Dim tmp_Start As Double
        Dim tmp_Stop As Double
        Dim StrTmp_Applied As String
        Dim Str_LIST As String
        Dim Tmp_Idx As Integer

        ' The target list is cleared only after every check has passed, so a rejected entry never
        ' wipes the previous list.
        Form_MEAS_Sweep.Tbx_MEAS_sweeppoint_list.Clear()

        ' A count of 1 gives a list holding only the start value; this branch also keeps NUM - 1,
        ' which would be zero, out of the step divisions below.
        If NUM = 1 Then
            Form_MEAS_Sweep.Tbx_MEAS_sweeppoint_list.Text = SetValueStep(START)
        Else
            Str_LIST = ""
            Select Case Me.Cbx_MEAS_sweep_scale.SelectedIndex
                Case LOG_LIN.LINEAR
                    ' The step is the span divided by the number of gaps, so the first point is
                    ' START and the last is STOP; e.g. START 100, STOP 1000, NUM 4 gives step 300
                    ' and points 100, 400, 700, 1000.
                    Tmp_Step = ([STOP] - START) / (NUM - 1)
                    For Tmp_Idx = 0 To NUM - 1
                        StrTmp_Applied = SetValueStep(START + Tmp_Step * Tmp_Idx)
                        ' CR LF goes before every point but the first, so the list has no trailing
                        ' line break.
                        If Tmp_Idx > 0 Then
                            Str_LIST = Str_LIST + vbCrLf
                        End If
                        Str_LIST = Str_LIST + StrTmp_Applied
                    Next
                Case LOG_LIN.LOG
                    ' Points are spaced evenly in natural log and mapped back with Math.Exp, so
                    ' each is a fixed ratio of the one before; e.g. START 10, STOP 1000, NUM 3
                    ' gives a log step of ln 10 and points close to 10, 100, 1000. Start and stop
                    ' must be above zero for the logarithms to be finite.
                    tmp_Start = Math.Log(START)
                    tmp_Stop = Math.Log([STOP])
                    Tmp_Step = (tmp_Stop - tmp_Start) / (NUM - 1)
                    For Tmp_Idx = 0 To NUM - 1
                        StrTmp_Applied = SetValueStep(Math.Exp(tmp_Start + Tmp_Step * Tmp_Idx))
                        If Tmp_Idx > 0 Then
                            Str_LIST = Str_LIST + vbCrLf
                        End If
                        Str_LIST = Str_LIST + StrTmp_Applied
                    Next
            End Select
            Form_MEAS_Sweep.Tbx_MEAS_sweeppoint_list.Text = Str_LIST
        End If
        ' The dialog closes only on this success path; every early exit above leaves it open.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Returns True only when the sweep mode is 0 and CheckFreq accepts the value for the current
    ''' Model; a rejected value shows the frequency error first, while any other sweep mode returns
    ''' False with no message.
    ''' </summary>
    Private Function ValueCheck_StartStop(ByVal val As Double) As Boolean
        Dim Ret_Freq As Boolean = False
        Dim Sweepmode As Integer = Form_MEAS_Sweep.Get_MEAS_Sweepmode()

        Select Case Sweepmode
            Case 0
                If CheckFreq(val, Model) = False Then
                    MsgBox(My.Resources.ErrFreq)
                    Exit Function
                Else
                    Ret_Freq = True
                End If
        End Select
        Return (Ret_Freq)
    End Function

    ''' <summary>
    ''' Formats one sweep point for the list; sweep mode 0 goes to SweepPoint.SetValueStepFreq, and
    ''' any other mode yields an empty string.
    ''' </summary>
    Private Function SetValueStep(ByVal val As Double) As String
        Dim Ret_value As String = ""
        Dim Sweepmode As Integer = Form_MEAS_Sweep.Get_MEAS_Sweepmode()

        Select Case Sweepmode
            Case 0
                Ret_value = SweepPoint.SetValueStepFreq(val)
        End Select
        Return (Ret_value)
    End Function

    ''' <summary>
    ''' Has the same branches, scaling and formats as SweepPoint.SetValueStepFreq, so a change to
    ''' the formatting rules has to be made in both to keep them in step.
    ''' </summary>
    Private Function SetValueStepFreq(ByVal val As Double) As String
        Dim Ret_value As String = ""
        Select Case Model
            Case _MODEL.BT4560
                If val < 1000 Then
                    '' 1000未満
                    val = ToHalfAdjust(val, 2)
                    ' The invariant culture keeps the decimal mark a point whatever the regional
                    ' settings.
                    Ret_value = val.ToString("0.00", System.Globalization.CultureInfo.InvariantCulture)
                ElseIf val < 10000 Then
                    '' 1000 < 10000
                    val = val / 1000 '' k
                    val = ToHalfAdjust(val, 4)
                    val = val * 1000 '' k
                    Ret_value = val.ToString("0.0", System.Globalization.CultureInfo.InvariantCulture)
                ElseIf val < 100000 Then
                    '' 10000 < 100000
                    val = val / 1000 '' k
                    val = ToHalfAdjust(val, 3)
                    val = val * 1000 '' k
                    Ret_value = val.ToString("0", System.Globalization.CultureInfo.InvariantCulture)
                ElseIf val < 1000000 Then
                    val = val / 1000 '' K
                    val = ToHalfAdjust(val, 2)
                    val = val * 1000 '' K
                    Ret_value = val.ToString("0", System.Globalization.CultureInfo.InvariantCulture)
                ElseIf val < 10000000 Then
                    ' Values from 1000000 to under 10000000 are scaled by a million instead;
                    ' 10000000 or more matches no branch and returns an empty string.
                    val = val / 1000000 '' M
                    val = ToHalfAdjust(val, 4)
                    val = val * 1000000 '' M
                    Ret_value = val.ToString("0", System.Globalization.CultureInfo.InvariantCulture)
                End If
            Case Else
                ' Other models add a three-decimal band below 100 and stop at 1000000, so any
                ' value of 1000000 or more yields an empty string.
                If val < 100 Then
                    '' 100未満
                    val = ToHalfAdjust(val, 3)
                    Ret_value = val.ToString("0.000", System.Globalization.CultureInfo.InvariantCulture)
                ElseIf val < 1000 Then
                    '' 1000未満
                    val = ToHalfAdjust(val, 2)
                    Ret_value = val.ToString("0.00", System.Globalization.CultureInfo.InvariantCulture)
                ElseIf val < 10000 Then
                    '' 1000 < 10000
                    val = val / 1000 '' k
                    val = ToHalfAdjust(val, 4)
                    val = val * 1000 '' k
                    Ret_value = val.ToString("0.0", System.Globalization.CultureInfo.InvariantCulture)
                ElseIf val < 100000 Then
                    '' 10000 < 100000
                    val = val / 1000 '' k
                    val = ToHalfAdjust(val, 3)
                    val = val * 1000 '' k
                    Ret_value = val.ToString("0", System.Globalization.CultureInfo.InvariantCulture)
                ElseIf val < 1000000 Then
                    val = val / 1000 '' K
                    val = ToHalfAdjust(val, 2)
                    val = val * 1000 '' K
                    Ret_value = val.ToString("0", System.Globalization.CultureInfo.InvariantCulture)
                End If
        End Select
        Return (Ret_value)
    End Function

End Class
