<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_MEAS_Interval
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_MEAS_Interval))
        Me.Gbx_MEAS_output = New System.Windows.Forms.GroupBox()
        Me.Rbtn_MEAS_excelnew = New System.Windows.Forms.RadioButton()
        Me.Rbtn_MEAS_excel = New System.Windows.Forms.RadioButton()
        Me.Rbtn_MEAS_csv = New System.Windows.Forms.RadioButton()
        Me.Gbx_MEAS_save = New System.Windows.Forms.GroupBox()
        Me.Cbx_MEAS_set = New System.Windows.Forms.CheckBox()
        Me.Lbl_MEAS_meascount = New System.Windows.Forms.Label()
        Me.Nbx_MEAS_meascount = New System.Windows.Forms.NumericUpDown()
        Me.Lbl_MEAS_meascount_range = New System.Windows.Forms.Label()
        Me.Lbl_MEAS_time = New System.Windows.Forms.Label()
        Me.Nbx_MEAS_time = New System.Windows.Forms.NumericUpDown()
        Me.Lbl_MEAS_time_unit = New System.Windows.Forms.Label()
        Me.Lbl_MEAS_startdelay = New System.Windows.Forms.Label()
        Me.Cbx_MEAS_startdelay = New ComboBoxExLib.ComboBoxEx()
        Me.Lbl_MEAS_startdelay_unit = New System.Windows.Forms.Label()
        Me.Pgb_MEAS_meas = New System.Windows.Forms.ProgressBar()
        Me.Lbl_MEAS_meascounts_title = New System.Windows.Forms.Label()
        Me.Lbl_MEAS_meascounts = New System.Windows.Forms.Label()
        Me.Btn_MEAS_measstart = New System.Windows.Forms.Button()
        Me.Btn_MEAS_measstop = New System.Windows.Forms.Button()
        Me.Btn_MEAS_meascancel = New System.Windows.Forms.Button()
        Me.Gbx_MEAS_output.SuspendLayout()
        Me.Gbx_MEAS_save.SuspendLayout()
        CType(Me.Nbx_MEAS_meascount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Nbx_MEAS_time, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Gbx_MEAS_output
        '
        resources.ApplyResources(Me.Gbx_MEAS_output, "Gbx_MEAS_output")
        Me.Gbx_MEAS_output.Controls.Add(Me.Rbtn_MEAS_excelnew)
        Me.Gbx_MEAS_output.Controls.Add(Me.Rbtn_MEAS_excel)
        Me.Gbx_MEAS_output.Controls.Add(Me.Rbtn_MEAS_csv)
        Me.Gbx_MEAS_output.Name = "Gbx_MEAS_output"
        Me.Gbx_MEAS_output.TabStop = False
        '
        'Rbtn_MEAS_excelnew
        '
        resources.ApplyResources(Me.Rbtn_MEAS_excelnew, "Rbtn_MEAS_excelnew")
        Me.Rbtn_MEAS_excelnew.Name = "Rbtn_MEAS_excelnew"
        Me.Rbtn_MEAS_excelnew.UseVisualStyleBackColor = True
        '
        'Rbtn_MEAS_excel
        '
        resources.ApplyResources(Me.Rbtn_MEAS_excel, "Rbtn_MEAS_excel")
        Me.Rbtn_MEAS_excel.Name = "Rbtn_MEAS_excel"
        Me.Rbtn_MEAS_excel.UseVisualStyleBackColor = True
        '
        'Rbtn_MEAS_csv
        '
        resources.ApplyResources(Me.Rbtn_MEAS_csv, "Rbtn_MEAS_csv")
        Me.Rbtn_MEAS_csv.Checked = True
        Me.Rbtn_MEAS_csv.Name = "Rbtn_MEAS_csv"
        Me.Rbtn_MEAS_csv.TabStop = True
        Me.Rbtn_MEAS_csv.UseVisualStyleBackColor = True
        '
        'Gbx_MEAS_save
        '
        resources.ApplyResources(Me.Gbx_MEAS_save, "Gbx_MEAS_save")
        Me.Gbx_MEAS_save.Controls.Add(Me.Cbx_MEAS_set)
        Me.Gbx_MEAS_save.Controls.Add(Me.Lbl_MEAS_meascount)
        Me.Gbx_MEAS_save.Controls.Add(Me.Nbx_MEAS_meascount)
        Me.Gbx_MEAS_save.Controls.Add(Me.Lbl_MEAS_meascount_range)
        Me.Gbx_MEAS_save.Controls.Add(Me.Lbl_MEAS_time)
        Me.Gbx_MEAS_save.Controls.Add(Me.Nbx_MEAS_time)
        Me.Gbx_MEAS_save.Controls.Add(Me.Lbl_MEAS_time_unit)
        Me.Gbx_MEAS_save.Controls.Add(Me.Lbl_MEAS_startdelay)
        Me.Gbx_MEAS_save.Controls.Add(Me.Cbx_MEAS_startdelay)
        Me.Gbx_MEAS_save.Controls.Add(Me.Lbl_MEAS_startdelay_unit)
        Me.Gbx_MEAS_save.Name = "Gbx_MEAS_save"
        Me.Gbx_MEAS_save.TabStop = False
        '
        'Cbx_MEAS_set
        '
        resources.ApplyResources(Me.Cbx_MEAS_set, "Cbx_MEAS_set")
        Me.Cbx_MEAS_set.Name = "Cbx_MEAS_set"
        Me.Cbx_MEAS_set.UseVisualStyleBackColor = True
        '
        'Lbl_MEAS_meascount
        '
        resources.ApplyResources(Me.Lbl_MEAS_meascount, "Lbl_MEAS_meascount")
        Me.Lbl_MEAS_meascount.Name = "Lbl_MEAS_meascount"
        '
        'Nbx_MEAS_meascount
        '
        resources.ApplyResources(Me.Nbx_MEAS_meascount, "Nbx_MEAS_meascount")
        Me.Nbx_MEAS_meascount.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.Nbx_MEAS_meascount.Name = "Nbx_MEAS_meascount"
        Me.Nbx_MEAS_meascount.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Lbl_MEAS_meascount_range
        '
        resources.ApplyResources(Me.Lbl_MEAS_meascount_range, "Lbl_MEAS_meascount_range")
        Me.Lbl_MEAS_meascount_range.Name = "Lbl_MEAS_meascount_range"
        '
        'Lbl_MEAS_time
        '
        resources.ApplyResources(Me.Lbl_MEAS_time, "Lbl_MEAS_time")
        Me.Lbl_MEAS_time.Name = "Lbl_MEAS_time"
        '
        'Nbx_MEAS_time
        '
        resources.ApplyResources(Me.Nbx_MEAS_time, "Nbx_MEAS_time")
        Me.Nbx_MEAS_time.Maximum = New Decimal(New Integer() {32000, 0, 0, 0})
        Me.Nbx_MEAS_time.Name = "Nbx_MEAS_time"
        Me.Nbx_MEAS_time.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Lbl_MEAS_time_unit
        '
        resources.ApplyResources(Me.Lbl_MEAS_time_unit, "Lbl_MEAS_time_unit")
        Me.Lbl_MEAS_time_unit.Name = "Lbl_MEAS_time_unit"
        '
        'Lbl_MEAS_startdelay
        '
        resources.ApplyResources(Me.Lbl_MEAS_startdelay, "Lbl_MEAS_startdelay")
        Me.Lbl_MEAS_startdelay.Name = "Lbl_MEAS_startdelay"
        '
        'Cbx_MEAS_startdelay
        '
        resources.ApplyResources(Me.Cbx_MEAS_startdelay, "Cbx_MEAS_startdelay")
        Me.Cbx_MEAS_startdelay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cbx_MEAS_startdelay.FormattingEnabled = True
        Me.Cbx_MEAS_startdelay.Name = "Cbx_MEAS_startdelay"
        Me.Cbx_MEAS_startdelay.SpinWheel = False
        '
        'Lbl_MEAS_startdelay_unit
        '
        resources.ApplyResources(Me.Lbl_MEAS_startdelay_unit, "Lbl_MEAS_startdelay_unit")
        Me.Lbl_MEAS_startdelay_unit.Name = "Lbl_MEAS_startdelay_unit"
        '
        'Pgb_MEAS_meas
        '
        resources.ApplyResources(Me.Pgb_MEAS_meas, "Pgb_MEAS_meas")
        Me.Pgb_MEAS_meas.Name = "Pgb_MEAS_meas"
        '
        'Lbl_MEAS_meascounts_title
        '
        resources.ApplyResources(Me.Lbl_MEAS_meascounts_title, "Lbl_MEAS_meascounts_title")
        Me.Lbl_MEAS_meascounts_title.Name = "Lbl_MEAS_meascounts_title"
        '
        'Lbl_MEAS_meascounts
        '
        resources.ApplyResources(Me.Lbl_MEAS_meascounts, "Lbl_MEAS_meascounts")
        Me.Lbl_MEAS_meascounts.Name = "Lbl_MEAS_meascounts"
        '
        'Btn_MEAS_measstart
        '
        resources.ApplyResources(Me.Btn_MEAS_measstart, "Btn_MEAS_measstart")
        Me.Btn_MEAS_measstart.Name = "Btn_MEAS_measstart"
        Me.Btn_MEAS_measstart.UseVisualStyleBackColor = True
        '
        'Btn_MEAS_measstop
        '
        resources.ApplyResources(Me.Btn_MEAS_measstop, "Btn_MEAS_measstop")
        Me.Btn_MEAS_measstop.Name = "Btn_MEAS_measstop"
        Me.Btn_MEAS_measstop.UseVisualStyleBackColor = True
        '
        'Btn_MEAS_meascancel
        '
        resources.ApplyResources(Me.Btn_MEAS_meascancel, "Btn_MEAS_meascancel")
        Me.Btn_MEAS_meascancel.Name = "Btn_MEAS_meascancel"
        Me.Btn_MEAS_meascancel.UseVisualStyleBackColor = True
        '
        'Form_MEAS_Interval
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ControlBox = False
        Me.Controls.Add(Me.Gbx_MEAS_output)
        Me.Controls.Add(Me.Gbx_MEAS_save)
        Me.Controls.Add(Me.Pgb_MEAS_meas)
        Me.Controls.Add(Me.Lbl_MEAS_meascounts_title)
        Me.Controls.Add(Me.Lbl_MEAS_meascounts)
        Me.Controls.Add(Me.Btn_MEAS_measstart)
        Me.Controls.Add(Me.Btn_MEAS_measstop)
        Me.Controls.Add(Me.Btn_MEAS_meascancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form_MEAS_Interval"
        Me.Gbx_MEAS_output.ResumeLayout(False)
        Me.Gbx_MEAS_output.PerformLayout()
        Me.Gbx_MEAS_save.ResumeLayout(False)
        Me.Gbx_MEAS_save.PerformLayout()
        CType(Me.Nbx_MEAS_meascount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Nbx_MEAS_time, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Gbx_MEAS_output As System.Windows.Forms.GroupBox
    Friend WithEvents Rbtn_MEAS_excelnew As System.Windows.Forms.RadioButton
    Friend WithEvents Rbtn_MEAS_excel As System.Windows.Forms.RadioButton
    Friend WithEvents Rbtn_MEAS_csv As System.Windows.Forms.RadioButton
    Friend WithEvents Gbx_MEAS_save As System.Windows.Forms.GroupBox
    Friend WithEvents Cbx_MEAS_set As System.Windows.Forms.CheckBox
    Friend WithEvents Lbl_MEAS_meascount As System.Windows.Forms.Label
    Friend WithEvents Nbx_MEAS_meascount As System.Windows.Forms.NumericUpDown
    Friend WithEvents Lbl_MEAS_meascount_range As System.Windows.Forms.Label
    Friend WithEvents Lbl_MEAS_time As System.Windows.Forms.Label
    Friend WithEvents Nbx_MEAS_time As System.Windows.Forms.NumericUpDown
    Friend WithEvents Lbl_MEAS_time_unit As System.Windows.Forms.Label
    Friend WithEvents Lbl_MEAS_startdelay As System.Windows.Forms.Label
    Friend WithEvents Cbx_MEAS_startdelay As ComboBoxExLib.ComboBoxEx
    Friend WithEvents Lbl_MEAS_startdelay_unit As System.Windows.Forms.Label
    Friend WithEvents Pgb_MEAS_meas As System.Windows.Forms.ProgressBar
    Friend WithEvents Lbl_MEAS_meascounts_title As System.Windows.Forms.Label
    Friend WithEvents Lbl_MEAS_meascounts As System.Windows.Forms.Label
    Friend WithEvents Btn_MEAS_measstart As System.Windows.Forms.Button
    Friend WithEvents Btn_MEAS_measstop As System.Windows.Forms.Button
    Friend WithEvents Btn_MEAS_meascancel As System.Windows.Forms.Button
End Class
