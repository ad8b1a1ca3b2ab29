<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_MEAS_ReturnKey
    Inherits System.Windows.Forms.Form

    'Form は Dispose をオーバーライドしてコンポーネントの一覧をクリーンアップします。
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_MEAS_ReturnKey))
        Me.Rbtn_MEAS_excel = New System.Windows.Forms.RadioButton()
        Me.Gbx_MEAS_output = New System.Windows.Forms.GroupBox()
        Me.Rbtn_MEAS_csv = New System.Windows.Forms.RadioButton()
        Me.Rbtn_MEAS_excelnew = New System.Windows.Forms.RadioButton()
        Me.SaveFileDialog = New System.Windows.Forms.SaveFileDialog()
        Me.Btn_MEAS_measstop = New System.Windows.Forms.Button()
        Me.Btn_MEAS_measstart = New System.Windows.Forms.Button()
        Me.Btn_MEAS_meascancel = New System.Windows.Forms.Button()
        Me.Gbx_MEAS_save = New System.Windows.Forms.GroupBox()
        Me.Cbx_MEAS_set = New System.Windows.Forms.CheckBox()
        Me.MEAS_Rbtn_ext = New System.Windows.Forms.RadioButton()
        Me.MEAS_Rbtn_int = New System.Windows.Forms.RadioButton()
        Me.Btn_MEAS_meas = New System.Windows.Forms.Button()
        Me.Gbx_MEAS_output.SuspendLayout()
        Me.Gbx_MEAS_save.SuspendLayout()
        Me.SuspendLayout()
        '
        'Rbtn_MEAS_excel
        '
        resources.ApplyResources(Me.Rbtn_MEAS_excel, "Rbtn_MEAS_excel")
        Me.Rbtn_MEAS_excel.Name = "Rbtn_MEAS_excel"
        Me.Rbtn_MEAS_excel.UseVisualStyleBackColor = True
        '
        'Gbx_MEAS_output
        '
        resources.ApplyResources(Me.Gbx_MEAS_output, "Gbx_MEAS_output")
        Me.Gbx_MEAS_output.Controls.Add(Me.Rbtn_MEAS_csv)
        Me.Gbx_MEAS_output.Controls.Add(Me.Rbtn_MEAS_excel)
        Me.Gbx_MEAS_output.Controls.Add(Me.Rbtn_MEAS_excelnew)
        Me.Gbx_MEAS_output.Name = "Gbx_MEAS_output"
        Me.Gbx_MEAS_output.TabStop = False
        '
        'Rbtn_MEAS_csv
        '
        resources.ApplyResources(Me.Rbtn_MEAS_csv, "Rbtn_MEAS_csv")
        Me.Rbtn_MEAS_csv.Checked = True
        Me.Rbtn_MEAS_csv.Name = "Rbtn_MEAS_csv"
        Me.Rbtn_MEAS_csv.TabStop = True
        Me.Rbtn_MEAS_csv.UseVisualStyleBackColor = True
        '
        'Rbtn_MEAS_excelnew
        '
        resources.ApplyResources(Me.Rbtn_MEAS_excelnew, "Rbtn_MEAS_excelnew")
        Me.Rbtn_MEAS_excelnew.Name = "Rbtn_MEAS_excelnew"
        Me.Rbtn_MEAS_excelnew.UseVisualStyleBackColor = True
        '
        'SaveFileDialog
        '
        resources.ApplyResources(Me.SaveFileDialog, "SaveFileDialog")
        '
        'Btn_MEAS_measstop
        '
        resources.ApplyResources(Me.Btn_MEAS_measstop, "Btn_MEAS_measstop")
        Me.Btn_MEAS_measstop.Name = "Btn_MEAS_measstop"
        Me.Btn_MEAS_measstop.UseVisualStyleBackColor = True
        '
        'Btn_MEAS_measstart
        '
        resources.ApplyResources(Me.Btn_MEAS_measstart, "Btn_MEAS_measstart")
        Me.Btn_MEAS_measstart.Name = "Btn_MEAS_measstart"
        Me.Btn_MEAS_measstart.UseVisualStyleBackColor = True
        '
        'Btn_MEAS_meascancel
        '
        resources.ApplyResources(Me.Btn_MEAS_meascancel, "Btn_MEAS_meascancel")
        Me.Btn_MEAS_meascancel.Name = "Btn_MEAS_meascancel"
        Me.Btn_MEAS_meascancel.UseVisualStyleBackColor = True
        '
        'Gbx_MEAS_save
        '
        resources.ApplyResources(Me.Gbx_MEAS_save, "Gbx_MEAS_save")
        Me.Gbx_MEAS_save.Controls.Add(Me.Cbx_MEAS_set)
        Me.Gbx_MEAS_save.Controls.Add(Me.MEAS_Rbtn_ext)
        Me.Gbx_MEAS_save.Controls.Add(Me.MEAS_Rbtn_int)
        Me.Gbx_MEAS_save.Name = "Gbx_MEAS_save"
        Me.Gbx_MEAS_save.TabStop = False
        '
        'Cbx_MEAS_set
        '
        resources.ApplyResources(Me.Cbx_MEAS_set, "Cbx_MEAS_set")
        Me.Cbx_MEAS_set.Name = "Cbx_MEAS_set"
        Me.Cbx_MEAS_set.UseVisualStyleBackColor = True
        '
        'MEAS_Rbtn_ext
        '
        resources.ApplyResources(Me.MEAS_Rbtn_ext, "MEAS_Rbtn_ext")
        Me.MEAS_Rbtn_ext.Checked = True
        Me.MEAS_Rbtn_ext.Name = "MEAS_Rbtn_ext"
        Me.MEAS_Rbtn_ext.TabStop = True
        Me.MEAS_Rbtn_ext.UseVisualStyleBackColor = True
        '
        'MEAS_Rbtn_int
        '
        resources.ApplyResources(Me.MEAS_Rbtn_int, "MEAS_Rbtn_int")
        Me.MEAS_Rbtn_int.Name = "MEAS_Rbtn_int"
        Me.MEAS_Rbtn_int.UseVisualStyleBackColor = True
        '
        'Btn_MEAS_meas
        '
        resources.ApplyResources(Me.Btn_MEAS_meas, "Btn_MEAS_meas")
        Me.Btn_MEAS_meas.Name = "Btn_MEAS_meas"
        Me.Btn_MEAS_meas.UseVisualStyleBackColor = True
        '
        'Form_MEAS_ReturnKey
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ControlBox = False
        Me.Controls.Add(Me.Btn_MEAS_meas)
        Me.Controls.Add(Me.Gbx_MEAS_output)
        Me.Controls.Add(Me.Btn_MEAS_measstop)
        Me.Controls.Add(Me.Btn_MEAS_measstart)
        Me.Controls.Add(Me.Btn_MEAS_meascancel)
        Me.Controls.Add(Me.Gbx_MEAS_save)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form_MEAS_ReturnKey"
        Me.Gbx_MEAS_output.ResumeLayout(False)
        Me.Gbx_MEAS_output.PerformLayout()
        Me.Gbx_MEAS_save.ResumeLayout(False)
        Me.Gbx_MEAS_save.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Rbtn_MEAS_excel As System.Windows.Forms.RadioButton
    Friend WithEvents Gbx_MEAS_output As System.Windows.Forms.GroupBox
    Friend WithEvents Rbtn_MEAS_csv As System.Windows.Forms.RadioButton
    Friend WithEvents Rbtn_MEAS_excelnew As System.Windows.Forms.RadioButton
    Friend WithEvents SaveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Btn_MEAS_measstop As System.Windows.Forms.Button
    Friend WithEvents Btn_MEAS_measstart As System.Windows.Forms.Button
    Friend WithEvents Btn_MEAS_meascancel As System.Windows.Forms.Button
    Friend WithEvents Gbx_MEAS_save As System.Windows.Forms.GroupBox
    Friend WithEvents Btn_MEAS_meas As System.Windows.Forms.Button
    Friend WithEvents MEAS_Rbtn_ext As System.Windows.Forms.RadioButton
    Friend WithEvents MEAS_Rbtn_int As System.Windows.Forms.RadioButton
    Friend WithEvents Cbx_MEAS_set As System.Windows.Forms.CheckBox
End Class
