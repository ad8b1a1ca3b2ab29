<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_MEAS_Sweep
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_MEAS_Sweep))
        Me.Lbl_MEAS_time_range = New System.Windows.Forms.Label()
        Me.Rbtn_MEAS_excelnew = New System.Windows.Forms.RadioButton()
        Me.Lbl_MEAS_meascounts = New System.Windows.Forms.Label()
        Me.Gbx_MEAS_output = New System.Windows.Forms.GroupBox()
        Me.Rbtn_MEAS_zview = New System.Windows.Forms.RadioButton()
        Me.Rbtn_MEAS_csv = New System.Windows.Forms.RadioButton()
        Me.Rbtn_MEAS_excel = New System.Windows.Forms.RadioButton()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Nbx_MEAS_time = New System.Windows.Forms.NumericUpDown()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Btn_MEAS_measstop = New System.Windows.Forms.Button()
        Me.SaveFileDialog = New System.Windows.Forms.SaveFileDialog()
        Me.Pgb_MEAS_meas = New System.Windows.Forms.ProgressBar()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Lbl_MEAS_meascount_range = New System.Windows.Forms.Label()
        Me.Btn_MEAS_measstart = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Btn_MEAS_meascancel = New System.Windows.Forms.Button()
        Me.Lbl_MEAS_meascount = New System.Windows.Forms.Label()
        Me.Gbx_MEAS_save = New System.Windows.Forms.GroupBox()
        Me.Cbx_MEAS_set = New System.Windows.Forms.CheckBox()
        Me.Lbl_MEAS_time_point_range = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Nbx_MEAS_time_point = New System.Windows.Forms.NumericUpDown()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Gbx_MEAS_repeat = New System.Windows.Forms.GroupBox()
        Me.Nbx_MEAS_meascount = New System.Windows.Forms.NumericUpDown()
        Me.Tbx_MEAS_sweeppoint_list = New System.Windows.Forms.TextBox()
        Me.Gbx_MEAS_source = New System.Windows.Forms.GroupBox()
        Me.Rbtn_MEAS_Freq = New System.Windows.Forms.RadioButton()
        Me.Btn_MEAS_sweeppoint = New System.Windows.Forms.Button()
        Me.Gbx_MEAS_sweeppoint = New System.Windows.Forms.GroupBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Lbl_MEAS_startdelay = New System.Windows.Forms.Label()
        Me.Cbx_MEAS_startdelay = New ComboBoxExLib.ComboBoxEx()
        Me.Lbl_MEAS_startdelay_unit = New System.Windows.Forms.Label()
        Me.lblDelaying = New System.Windows.Forms.Label()
        Me.Gbx_MEAS_output.SuspendLayout()
        CType(Me.Nbx_MEAS_time, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Gbx_MEAS_save.SuspendLayout()
        CType(Me.Nbx_MEAS_time_point, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Gbx_MEAS_repeat.SuspendLayout()
        CType(Me.Nbx_MEAS_meascount, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Gbx_MEAS_source.SuspendLayout()
        Me.Gbx_MEAS_sweeppoint.SuspendLayout()
        Me.SuspendLayout()
        '
        'Lbl_MEAS_time_range
        '
        resources.ApplyResources(Me.Lbl_MEAS_time_range, "Lbl_MEAS_time_range")
        Me.Lbl_MEAS_time_range.Name = "Lbl_MEAS_time_range"
        '
        'Rbtn_MEAS_excelnew
        '
        resources.ApplyResources(Me.Rbtn_MEAS_excelnew, "Rbtn_MEAS_excelnew")
        Me.Rbtn_MEAS_excelnew.Name = "Rbtn_MEAS_excelnew"
        Me.Rbtn_MEAS_excelnew.UseVisualStyleBackColor = True
        '
        'Lbl_MEAS_meascounts
        '
        resources.ApplyResources(Me.Lbl_MEAS_meascounts, "Lbl_MEAS_meascounts")
        Me.Lbl_MEAS_meascounts.Name = "Lbl_MEAS_meascounts"
        '
        'Gbx_MEAS_output
        '
        resources.ApplyResources(Me.Gbx_MEAS_output, "Gbx_MEAS_output")
        Me.Gbx_MEAS_output.Controls.Add(Me.Rbtn_MEAS_zview)
        Me.Gbx_MEAS_output.Controls.Add(Me.Rbtn_MEAS_csv)
        Me.Gbx_MEAS_output.Controls.Add(Me.Rbtn_MEAS_excel)
        Me.Gbx_MEAS_output.Controls.Add(Me.Rbtn_MEAS_excelnew)
        Me.Gbx_MEAS_output.Name = "Gbx_MEAS_output"
        Me.Gbx_MEAS_output.TabStop = False
        '
        'Rbtn_MEAS_zview
        '
        resources.ApplyResources(Me.Rbtn_MEAS_zview, "Rbtn_MEAS_zview")
        Me.Rbtn_MEAS_zview.Name = "Rbtn_MEAS_zview"
        Me.Rbtn_MEAS_zview.TabStop = True
        Me.Rbtn_MEAS_zview.UseVisualStyleBackColor = True
        '
        'Rbtn_MEAS_csv
        '
        resources.ApplyResources(Me.Rbtn_MEAS_csv, "Rbtn_MEAS_csv")
        Me.Rbtn_MEAS_csv.Checked = True
        Me.Rbtn_MEAS_csv.Name = "Rbtn_MEAS_csv"
        Me.Rbtn_MEAS_csv.TabStop = True
        Me.Rbtn_MEAS_csv.UseVisualStyleBackColor = True
        '
        'Rbtn_MEAS_excel
        '
        resources.ApplyResources(Me.Rbtn_MEAS_excel, "Rbtn_MEAS_excel")
        Me.Rbtn_MEAS_excel.Name = "Rbtn_MEAS_excel"
        Me.Rbtn_MEAS_excel.UseVisualStyleBackColor = True
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'Nbx_MEAS_time
        '
        resources.ApplyResources(Me.Nbx_MEAS_time, "Nbx_MEAS_time")
        Me.Nbx_MEAS_time.Maximum = New Decimal(New Integer() {32000, 0, 0, 0})
        Me.Nbx_MEAS_time.Name = "Nbx_MEAS_time"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Btn_MEAS_measstop
        '
        resources.ApplyResources(Me.Btn_MEAS_measstop, "Btn_MEAS_measstop")
        Me.Btn_MEAS_measstop.Name = "Btn_MEAS_measstop"
        Me.Btn_MEAS_measstop.UseVisualStyleBackColor = True
        '
        'SaveFileDialog
        '
        resources.ApplyResources(Me.SaveFileDialog, "SaveFileDialog")
        '
        'Pgb_MEAS_meas
        '
        resources.ApplyResources(Me.Pgb_MEAS_meas, "Pgb_MEAS_meas")
        Me.Pgb_MEAS_meas.Name = "Pgb_MEAS_meas"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'Lbl_MEAS_meascount_range
        '
        resources.ApplyResources(Me.Lbl_MEAS_meascount_range, "Lbl_MEAS_meascount_range")
        Me.Lbl_MEAS_meascount_range.Name = "Lbl_MEAS_meascount_range"
        '
        'Btn_MEAS_measstart
        '
        resources.ApplyResources(Me.Btn_MEAS_measstart, "Btn_MEAS_measstart")
        Me.Btn_MEAS_measstart.Name = "Btn_MEAS_measstart"
        Me.Btn_MEAS_measstart.UseVisualStyleBackColor = True
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'Btn_MEAS_meascancel
        '
        resources.ApplyResources(Me.Btn_MEAS_meascancel, "Btn_MEAS_meascancel")
        Me.Btn_MEAS_meascancel.Name = "Btn_MEAS_meascancel"
        Me.Btn_MEAS_meascancel.UseVisualStyleBackColor = True
        '
        'Lbl_MEAS_meascount
        '
        resources.ApplyResources(Me.Lbl_MEAS_meascount, "Lbl_MEAS_meascount")
        Me.Lbl_MEAS_meascount.Name = "Lbl_MEAS_meascount"
        '
        'Gbx_MEAS_save
        '
        resources.ApplyResources(Me.Gbx_MEAS_save, "Gbx_MEAS_save")
        Me.Gbx_MEAS_save.Controls.Add(Me.Cbx_MEAS_set)
        Me.Gbx_MEAS_save.Controls.Add(Me.Lbl_MEAS_time_point_range)
        Me.Gbx_MEAS_save.Controls.Add(Me.Label9)
        Me.Gbx_MEAS_save.Controls.Add(Me.Nbx_MEAS_time_point)
        Me.Gbx_MEAS_save.Controls.Add(Me.Label8)
        Me.Gbx_MEAS_save.Controls.Add(Me.Gbx_MEAS_repeat)
        Me.Gbx_MEAS_save.Name = "Gbx_MEAS_save"
        Me.Gbx_MEAS_save.TabStop = False
        '
        'Cbx_MEAS_set
        '
        resources.ApplyResources(Me.Cbx_MEAS_set, "Cbx_MEAS_set")
        Me.Cbx_MEAS_set.Name = "Cbx_MEAS_set"
        Me.Cbx_MEAS_set.UseVisualStyleBackColor = True
        '
        'Lbl_MEAS_time_point_range
        '
        resources.ApplyResources(Me.Lbl_MEAS_time_point_range, "Lbl_MEAS_time_point_range")
        Me.Lbl_MEAS_time_point_range.Name = "Lbl_MEAS_time_point_range"
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        '
        'Nbx_MEAS_time_point
        '
        resources.ApplyResources(Me.Nbx_MEAS_time_point, "Nbx_MEAS_time_point")
        Me.Nbx_MEAS_time_point.Maximum = New Decimal(New Integer() {32000, 0, 0, 0})
        Me.Nbx_MEAS_time_point.Name = "Nbx_MEAS_time_point"
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'Gbx_MEAS_repeat
        '
        resources.ApplyResources(Me.Gbx_MEAS_repeat, "Gbx_MEAS_repeat")
        Me.Gbx_MEAS_repeat.Controls.Add(Me.Label3)
        Me.Gbx_MEAS_repeat.Controls.Add(Me.Nbx_MEAS_meascount)
        Me.Gbx_MEAS_repeat.Controls.Add(Me.Lbl_MEAS_time_range)
        Me.Gbx_MEAS_repeat.Controls.Add(Me.Lbl_MEAS_meascount)
        Me.Gbx_MEAS_repeat.Controls.Add(Me.Label5)
        Me.Gbx_MEAS_repeat.Controls.Add(Me.Lbl_MEAS_meascount_range)
        Me.Gbx_MEAS_repeat.Controls.Add(Me.Nbx_MEAS_time)
        Me.Gbx_MEAS_repeat.Controls.Add(Me.Label4)
        Me.Gbx_MEAS_repeat.Name = "Gbx_MEAS_repeat"
        Me.Gbx_MEAS_repeat.TabStop = False
        '
        'Nbx_MEAS_meascount
        '
        resources.ApplyResources(Me.Nbx_MEAS_meascount, "Nbx_MEAS_meascount")
        Me.Nbx_MEAS_meascount.Maximum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.Nbx_MEAS_meascount.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.Nbx_MEAS_meascount.Name = "Nbx_MEAS_meascount"
        Me.Nbx_MEAS_meascount.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Tbx_MEAS_sweeppoint_list
        '
        resources.ApplyResources(Me.Tbx_MEAS_sweeppoint_list, "Tbx_MEAS_sweeppoint_list")
        Me.Tbx_MEAS_sweeppoint_list.Name = "Tbx_MEAS_sweeppoint_list"
        '
        'Gbx_MEAS_source
        '
        resources.ApplyResources(Me.Gbx_MEAS_source, "Gbx_MEAS_source")
        Me.Gbx_MEAS_source.Controls.Add(Me.Rbtn_MEAS_Freq)
        Me.Gbx_MEAS_source.Name = "Gbx_MEAS_source"
        Me.Gbx_MEAS_source.TabStop = False
        '
        'Rbtn_MEAS_Freq
        '
        resources.ApplyResources(Me.Rbtn_MEAS_Freq, "Rbtn_MEAS_Freq")
        Me.Rbtn_MEAS_Freq.Checked = True
        Me.Rbtn_MEAS_Freq.Name = "Rbtn_MEAS_Freq"
        Me.Rbtn_MEAS_Freq.TabStop = True
        Me.Rbtn_MEAS_Freq.UseVisualStyleBackColor = True
        '
        'Btn_MEAS_sweeppoint
        '
        resources.ApplyResources(Me.Btn_MEAS_sweeppoint, "Btn_MEAS_sweeppoint")
        Me.Btn_MEAS_sweeppoint.Name = "Btn_MEAS_sweeppoint"
        Me.Btn_MEAS_sweeppoint.UseVisualStyleBackColor = True
        '
        'Gbx_MEAS_sweeppoint
        '
        resources.ApplyResources(Me.Gbx_MEAS_sweeppoint, "Gbx_MEAS_sweeppoint")
        Me.Gbx_MEAS_sweeppoint.Controls.Add(Me.Label7)
        Me.Gbx_MEAS_sweeppoint.Controls.Add(Me.Tbx_MEAS_sweeppoint_list)
        Me.Gbx_MEAS_sweeppoint.Controls.Add(Me.Btn_MEAS_sweeppoint)
        Me.Gbx_MEAS_sweeppoint.Name = "Gbx_MEAS_sweeppoint"
        Me.Gbx_MEAS_sweeppoint.TabStop = False
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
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
        'lblDelaying
        '
        resources.ApplyResources(Me.lblDelaying, "lblDelaying")
        Me.lblDelaying.ForeColor = System.Drawing.Color.Red
        Me.lblDelaying.Name = "lblDelaying"
        '
        'Form_MEAS_Sweep
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ControlBox = False
        Me.Controls.Add(Me.lblDelaying)
        Me.Controls.Add(Me.Lbl_MEAS_startdelay_unit)
        Me.Controls.Add(Me.Cbx_MEAS_startdelay)
        Me.Controls.Add(Me.Lbl_MEAS_startdelay)
        Me.Controls.Add(Me.Gbx_MEAS_sweeppoint)
        Me.Controls.Add(Me.Gbx_MEAS_source)
        Me.Controls.Add(Me.Lbl_MEAS_meascounts)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Btn_MEAS_measstop)
        Me.Controls.Add(Me.Pgb_MEAS_meas)
        Me.Controls.Add(Me.Btn_MEAS_measstart)
        Me.Controls.Add(Me.Btn_MEAS_meascancel)
        Me.Controls.Add(Me.Gbx_MEAS_save)
        Me.Controls.Add(Me.Gbx_MEAS_output)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form_MEAS_Sweep"
        Me.Gbx_MEAS_output.ResumeLayout(False)
        Me.Gbx_MEAS_output.PerformLayout()
        CType(Me.Nbx_MEAS_time, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Gbx_MEAS_save.ResumeLayout(False)
        Me.Gbx_MEAS_save.PerformLayout()
        CType(Me.Nbx_MEAS_time_point, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Gbx_MEAS_repeat.ResumeLayout(False)
        Me.Gbx_MEAS_repeat.PerformLayout()
        CType(Me.Nbx_MEAS_meascount, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Gbx_MEAS_source.ResumeLayout(False)
        Me.Gbx_MEAS_source.PerformLayout()
        Me.Gbx_MEAS_sweeppoint.ResumeLayout(False)
        Me.Gbx_MEAS_sweeppoint.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Lbl_MEAS_time_range As System.Windows.Forms.Label
    Friend WithEvents Rbtn_MEAS_excelnew As System.Windows.Forms.RadioButton
    Friend WithEvents Lbl_MEAS_meascounts As System.Windows.Forms.Label
    Friend WithEvents Gbx_MEAS_output As System.Windows.Forms.GroupBox
    Friend WithEvents Rbtn_MEAS_csv As System.Windows.Forms.RadioButton
    Friend WithEvents Rbtn_MEAS_excel As System.Windows.Forms.RadioButton
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Nbx_MEAS_time As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Btn_MEAS_measstop As System.Windows.Forms.Button
    Friend WithEvents SaveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Pgb_MEAS_meas As System.Windows.Forms.ProgressBar
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Lbl_MEAS_meascount_range As System.Windows.Forms.Label
    Friend WithEvents Btn_MEAS_measstart As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Btn_MEAS_meascancel As System.Windows.Forms.Button
    Friend WithEvents Lbl_MEAS_meascount As System.Windows.Forms.Label
    Friend WithEvents Gbx_MEAS_save As System.Windows.Forms.GroupBox
    Friend WithEvents Nbx_MEAS_meascount As System.Windows.Forms.NumericUpDown
    Friend WithEvents Tbx_MEAS_sweeppoint_list As System.Windows.Forms.TextBox
    Friend WithEvents Gbx_MEAS_source As System.Windows.Forms.GroupBox
    Friend WithEvents Rbtn_MEAS_Freq As System.Windows.Forms.RadioButton
    Friend WithEvents Btn_MEAS_sweeppoint As System.Windows.Forms.Button
    Friend WithEvents Gbx_MEAS_sweeppoint As System.Windows.Forms.GroupBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Gbx_MEAS_repeat As System.Windows.Forms.GroupBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Nbx_MEAS_time_point As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Lbl_MEAS_time_point_range As System.Windows.Forms.Label
    Friend WithEvents Cbx_MEAS_set As System.Windows.Forms.CheckBox
    Friend WithEvents Lbl_MEAS_startdelay As System.Windows.Forms.Label
    Friend WithEvents Cbx_MEAS_startdelay As ComboBoxExLib.ComboBoxEx
    Friend WithEvents Lbl_MEAS_startdelay_unit As System.Windows.Forms.Label
    Friend WithEvents lblDelaying As System.Windows.Forms.Label
    Friend WithEvents Rbtn_MEAS_zview As System.Windows.Forms.RadioButton
End Class
