<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_MEAS_Parameter
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_MEAS_Parameter))
        Me.Cbx_MEAS_Parameter1 = New System.Windows.Forms.ComboBox
        Me.Lbl_PARA1 = New System.Windows.Forms.Label
        Me.Lbl_PARA2 = New System.Windows.Forms.Label
        Me.Cbx_MEAS_Parameter2 = New System.Windows.Forms.ComboBox
        Me.Lbl_PARA3 = New System.Windows.Forms.Label
        Me.Cbx_MEAS_Parameter3 = New System.Windows.Forms.ComboBox
        Me.Cbx_MEAS_Parameter4 = New System.Windows.Forms.ComboBox
        Me.Lbl_PARA4 = New System.Windows.Forms.Label
        Me.Btn_MEAS_para_Cancel = New System.Windows.Forms.Button
        Me.Btn_MEAS_para_OK = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Cbx_MEAS_Parameter1
        '
        resources.ApplyResources(Me.Cbx_MEAS_Parameter1, "Cbx_MEAS_Parameter1")
        Me.Cbx_MEAS_Parameter1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cbx_MEAS_Parameter1.FormattingEnabled = True
        Me.Cbx_MEAS_Parameter1.Name = "Cbx_MEAS_Parameter1"
        '
        'Lbl_PARA1
        '
        resources.ApplyResources(Me.Lbl_PARA1, "Lbl_PARA1")
        Me.Lbl_PARA1.Name = "Lbl_PARA1"
        '
        'Lbl_PARA2
        '
        resources.ApplyResources(Me.Lbl_PARA2, "Lbl_PARA2")
        Me.Lbl_PARA2.Name = "Lbl_PARA2"
        '
        'Cbx_MEAS_Parameter2
        '
        resources.ApplyResources(Me.Cbx_MEAS_Parameter2, "Cbx_MEAS_Parameter2")
        Me.Cbx_MEAS_Parameter2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cbx_MEAS_Parameter2.FormattingEnabled = True
        Me.Cbx_MEAS_Parameter2.Name = "Cbx_MEAS_Parameter2"
        '
        'Lbl_PARA3
        '
        resources.ApplyResources(Me.Lbl_PARA3, "Lbl_PARA3")
        Me.Lbl_PARA3.Name = "Lbl_PARA3"
        '
        'Cbx_MEAS_Parameter3
        '
        resources.ApplyResources(Me.Cbx_MEAS_Parameter3, "Cbx_MEAS_Parameter3")
        Me.Cbx_MEAS_Parameter3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cbx_MEAS_Parameter3.FormattingEnabled = True
        Me.Cbx_MEAS_Parameter3.Name = "Cbx_MEAS_Parameter3"
        '
        'Cbx_MEAS_Parameter4
        '
        resources.ApplyResources(Me.Cbx_MEAS_Parameter4, "Cbx_MEAS_Parameter4")
        Me.Cbx_MEAS_Parameter4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cbx_MEAS_Parameter4.FormattingEnabled = True
        Me.Cbx_MEAS_Parameter4.Name = "Cbx_MEAS_Parameter4"
        '
        'Lbl_PARA4
        '
        resources.ApplyResources(Me.Lbl_PARA4, "Lbl_PARA4")
        Me.Lbl_PARA4.Name = "Lbl_PARA4"
        '
        'Btn_MEAS_para_Cancel
        '
        resources.ApplyResources(Me.Btn_MEAS_para_Cancel, "Btn_MEAS_para_Cancel")
        Me.Btn_MEAS_para_Cancel.Name = "Btn_MEAS_para_Cancel"
        Me.Btn_MEAS_para_Cancel.UseVisualStyleBackColor = True
        '
        'Btn_MEAS_para_OK
        '
        resources.ApplyResources(Me.Btn_MEAS_para_OK, "Btn_MEAS_para_OK")
        Me.Btn_MEAS_para_OK.Name = "Btn_MEAS_para_OK"
        Me.Btn_MEAS_para_OK.UseVisualStyleBackColor = True
        '
        'Form_MEAS_Parameter
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ControlBox = False
        Me.Controls.Add(Me.Btn_MEAS_para_OK)
        Me.Controls.Add(Me.Btn_MEAS_para_Cancel)
        Me.Controls.Add(Me.Lbl_PARA4)
        Me.Controls.Add(Me.Cbx_MEAS_Parameter4)
        Me.Controls.Add(Me.Cbx_MEAS_Parameter3)
        Me.Controls.Add(Me.Lbl_PARA3)
        Me.Controls.Add(Me.Cbx_MEAS_Parameter2)
        Me.Controls.Add(Me.Lbl_PARA2)
        Me.Controls.Add(Me.Lbl_PARA1)
        Me.Controls.Add(Me.Cbx_MEAS_Parameter1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form_MEAS_Parameter"
        Me.ShowInTaskbar = False
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Cbx_MEAS_Parameter1 As System.Windows.Forms.ComboBox
    Friend WithEvents Lbl_PARA1 As System.Windows.Forms.Label
    Friend WithEvents Lbl_PARA2 As System.Windows.Forms.Label
    Friend WithEvents Cbx_MEAS_Parameter2 As System.Windows.Forms.ComboBox
    Friend WithEvents Lbl_PARA3 As System.Windows.Forms.Label
    Friend WithEvents Cbx_MEAS_Parameter3 As System.Windows.Forms.ComboBox
    Friend WithEvents Cbx_MEAS_Parameter4 As System.Windows.Forms.ComboBox
    Friend WithEvents Lbl_PARA4 As System.Windows.Forms.Label
    Friend WithEvents Btn_MEAS_para_Cancel As System.Windows.Forms.Button
    Friend WithEvents Btn_MEAS_para_OK As System.Windows.Forms.Button
End Class
