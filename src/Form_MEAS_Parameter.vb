''' <summary>
''' A dialog for choosing four measurement parameters. On load, all four combo boxes get the same
''' list from Variable_lib.GetParaStr. Each box then preselects the combo index converted from its
''' stored Variable.para entry under the current Variable.func, and those indexes are remembered in
''' val1–val4. OK compares the current selections with these remembered indexes. It writes
''' parameters back only when at least one differs, while Cancel writes nothing.
''' </summary>
Public Class Form_MEAS_Parameter
    ' ParameterコンボボックスのIndexを保存
    Dim val1 As Integer
    Dim val2 As Integer
    Dim val3 As Integer
    Dim val4 As Integer

    Private Sub Form_MEAS_Parameter_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.BatteryImpedanceMeter

        InitPara()

        InitForm()

        UpdateLbl_Para()

        ' Must run after InitPara, because setting SelectedIndex on a box whose list is still
        ' empty throws for any index of zero or more.
        UpdateCbx_Para()

    End Sub

    Private Sub InitPara()

        ' Parameter
        Cbx_MEAS_Parameter1.Items.Clear()
        Cbx_MEAS_Parameter1.Items.AddRange(Variable_lib.GetParaStr)

        Cbx_MEAS_Parameter2.Items.Clear()
        Cbx_MEAS_Parameter2.Items.AddRange(Variable_lib.GetParaStr)

        Cbx_MEAS_Parameter3.Items.Clear()
        Cbx_MEAS_Parameter3.Items.AddRange(Variable_lib.GetParaStr)

        Cbx_MEAS_Parameter4.Items.Clear()
        Cbx_MEAS_Parameter4.Items.AddRange(Variable_lib.GetParaStr)

        Lbl_PARA1.Visible = True
        Cbx_MEAS_Parameter1.Visible = True

        Lbl_PARA2.Visible = True
        Cbx_MEAS_Parameter2.Visible = True

        Lbl_PARA3.Visible = True
        Cbx_MEAS_Parameter3.Visible = True

        Lbl_PARA4.Visible = True
        Cbx_MEAS_Parameter4.Visible = True

    End Sub

    Private Sub InitForm()

    End Sub

    Private Sub UpdateLbl_Para()

        Lbl_PARA1.Text = My.Resources.Parameter & "1"
        Lbl_PARA2.Text = My.Resources.Parameter & "2"
        Lbl_PARA3.Text = My.Resources.Parameter & "3"
        Lbl_PARA4.Text = My.Resources.Parameter & "4"

    End Sub

    ''' <summary>
    ''' The converted indexes are the baseline that the OK handler compares against, so they must be
    ''' taken before the user can change any box.
    ''' </summary>
    Private Sub UpdateCbx_Para()

        ' Pre val

        val1 = Variable_lib.ConvParaToComboIndex(Variable.func, Variable.para(0))
        val2 = Variable_lib.ConvParaToComboIndex(Variable.func, Variable.para(1))
        val3 = Variable_lib.ConvParaToComboIndex(Variable.func, Variable.para(2))
        val4 = Variable_lib.ConvParaToComboIndex(Variable.func, Variable.para(3))

        Cbx_MEAS_Parameter1.SelectedIndex = val1
        Cbx_MEAS_Parameter2.SelectedIndex = val2
        Cbx_MEAS_Parameter3.SelectedIndex = val3
        Cbx_MEAS_Parameter4.SelectedIndex = val4


    End Sub

    Private Sub Btn_MEAS_para_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_MEAS_para_OK.Click
        Dim nval1 As Integer
        Dim nval2 As Integer
        Dim nval3 As Integer
        Dim nval4 As Integer

        ' A box with nothing selected reports -1, and that value is compared and converted like
        ' any other index.
        nval1 = Cbx_MEAS_Parameter1.SelectedIndex
        nval2 = Cbx_MEAS_Parameter2.SelectedIndex
        nval3 = Cbx_MEAS_Parameter3.SelectedIndex
        nval4 = Cbx_MEAS_Parameter4.SelectedIndex

        ' val change check
        If (val1 <> nval1 Or _
            val2 <> nval2 Or _
            val3 <> nval3 Or _
            val4 <> nval4) Then

            ' All four parameters are written together, even if only one box changed, each
            ' converted back using the current Variable.func.
            Variable_lib.SetParameter(Variable_lib.ConvComboIndexToPara(Variable.func, nval1), _
                                      Variable_lib.ConvComboIndexToPara(Variable.func, nval2), _
                                      Variable_lib.ConvComboIndexToPara(Variable.func, nval3), _
                                      Variable_lib.ConvComboIndexToPara(Variable.func, nval4))

            ' Measurement values are cleared only in this branch, so confirming unchanged
            ' selections leaves them untouched.
            Form_MEAS.ClearMeasValue()
        End If

        ' close
        Me.Close()

    End Sub

    ''' <summary>
    ''' Closes without touching Variable, so any combo box edits are discarded.
    ''' </summary>
    Private Sub Btn_MEAS_para_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_MEAS_para_Cancel.Click
        ' close
        Me.Close()

    End Sub
End Class
