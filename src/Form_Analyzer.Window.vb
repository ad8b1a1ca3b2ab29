' Keeps the form's client area at a fixed width-to-height ratio while the user drags a border or
' corner, by rewriting the proposed rectangle in WM_SIZING before default handling. On load it
' resets menu checks and the abnormal flag, sends :ABOR, saves the current trigger, sets
' continuous mode with external trigger, then starts Cole2Plot analysis.
Imports System.Math
Imports System.Runtime.InteropServices
Imports System.Threading.Thread
Imports System.Windows.Forms.DataVisualization.Charting
Partial Public Class Form_Analyzer
    Inherits System.Windows.Forms.Form

#Region "WndProc"

    'オーバーライド
    Protected Overrides Sub WndProc(ByRef m As Message)
        Select Case m.Msg
            Case WM_SIZING
                Dim rc1 = CType(Marshal.PtrToStructure(m.LParam, GetType(RECT)), RECT)
                'フォーム全体の幅と高さ
                Dim width As Integer = rc1.right - rc1.left - (Me.Size.Width - Me.ClientSize.Width)
                Dim height As Integer = rc1.bottom - rc1.top - (Me.Size.Height - Me.ClientSize.Height)

                '幅<->高さの変更幅
                Dim deltaWt As Integer = CInt(height * fixedRate + 0.5) - width
                Dim deltaHt As Integer = CInt(width / fixedRate + 0.5) - height
                Select Case m.WParam.ToInt32
                    ' Dragging a top or bottom edge sets the height, so width follows by moving
                    ' the right edge.
                    Case WMSZ_TOP
                        rc1.right += deltaWt
                    Case WMSZ_BOTTOM
                        rc1.right += deltaWt
                    Case WMSZ_LEFT
                        rc1.bottom += deltaHt
                    Case WMSZ_RIGHT
                        rc1.bottom += deltaHt
                    ' At a corner, a too-narrow window is widened; otherwise height changes. Left
                    ' and top edges move outward so the opposite corner stays fixed.
                    Case WMSZ_TOPLEFT
                        If deltaWt > 0 Then
                            rc1.left -= deltaWt
                        Else
                            rc1.top -= deltaHt
                        End If
                    Case WMSZ_TOPRIGHT
                        If deltaWt > 0 Then
                            rc1.right += deltaWt
                        Else
                            rc1.top -= deltaHt
                        End If
                    Case WMSZ_BOTTOMLEFT
                        If deltaWt > 0 Then
                            rc1.left -= deltaWt
                        Else
                            rc1.bottom += deltaHt
                        End If
                    Case WMSZ_BOTTOMRIGHT
                        If deltaWt > 0 Then
                            rc1.right += deltaWt
                        Else
                            rc1.bottom += deltaHt
                        End If
                End Select
                ' Writing back the rectangle makes Windows use the adjusted size.
                Marshal.StructureToPtr(rc1, m.LParam, False)

        End Select
        MyBase.WndProc(m)
    End Sub


#End Region

    Private Sub Form_Analyzer_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        FormNameAddIFPort.UpdateFormName()
        bAbnormal = False
        ParameterToolStripMenuItem.Checked = False
        Cole2PlotToolStripMenuItem.Checked = True


        InterfaceLib.WriteData(":ABOR")
        Variable_lib.GetTrig()
        ' Keeps the prior trigger before it is overridden with EXT.
        trigger = Variable.trig
        Variable_lib.SetContinuous(CONTINUOUS._ON)
        Variable_lib.SetTrig(_TRIG.EXT)


        btnImport.Visible = True
        Form_Analyzer_Init(_MODE_ANALYZE.COLE2PLOT)

    End Sub

End Class
