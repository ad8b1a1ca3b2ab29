<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Analyzer_Set
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_Analyzer_Set))
        Me.Btn_ANA_set_OK = New System.Windows.Forms.Button()
        Me.Btn_ANA_set_Cancel = New System.Windows.Forms.Button()
        Me.Lbl_ANA_SPEED_Z = New System.Windows.Forms.Label()
        Me.Lbl_ANA_AVG = New System.Windows.Forms.Label()
        Me.Lbl_ANA_RANGE = New System.Windows.Forms.Label()
        Me.Cbx_ANA_RANGE = New System.Windows.Forms.ComboBox()
        Me.Cbx_ANA_SPEED_Z = New System.Windows.Forms.ComboBox()
        Me.Nbx_ANA_AVG = New System.Windows.Forms.NumericUpDown()
        Me.Lbl_ANA_FREQ = New System.Windows.Forms.Label()
        Me.Tbx_ANA_FREQ = New System.Windows.Forms.TextBox()
        Me.Lbl_ANA_FREQ_unit = New System.Windows.Forms.Label()
        Me.Gbx_ANA_basicsetup = New System.Windows.Forms.GroupBox()
        Me.Tbx_ANA_FUNC = New System.Windows.Forms.TextBox()
        Me.Lbl_ANA_FUNC = New System.Windows.Forms.Label()
        Me.Cbx_ANA_SPEED_V = New System.Windows.Forms.ComboBox()
        Me.Lbl_ANA_SPEED_V = New System.Windows.Forms.Label()
        Me.Cbx_ANA_RANGE_V = New System.Windows.Forms.ComboBox()
        Me.Lbl_ANA_RANGE_V = New System.Windows.Forms.Label()
        Me.Tab_ANA_sweeppoint = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Lbl_ANA_point1_stop_unit = New System.Windows.Forms.Label()
        Me.Lbl_ANA_point1_start_unit = New System.Windows.Forms.Label()
        Me.Tbx_ANA_point1_start = New System.Windows.Forms.TextBox()
        Me.Cbx_ANA_point1_scale = New System.Windows.Forms.ComboBox()
        Me.Lbl_ANA_point1_scale = New System.Windows.Forms.Label()
        Me.Lbl_ANA_point1_start = New System.Windows.Forms.Label()
        Me.Tbx_ANA_point1_stop = New System.Windows.Forms.TextBox()
        Me.Nbx_ANA_point1_num = New System.Windows.Forms.NumericUpDown()
        Me.Lbx_ANA_point1_num = New System.Windows.Forms.Label()
        Me.Lbl_ANA_point1_stop = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Lbl_ANA_point2_span_unit = New System.Windows.Forms.Label()
        Me.Lbl_ANA_point2_center = New System.Windows.Forms.Label()
        Me.Lbl_ANA_point2_center_unit = New System.Windows.Forms.Label()
        Me.Lbl_ANA_point2_span = New System.Windows.Forms.Label()
        Me.Tbx_ANA_point2_center = New System.Windows.Forms.TextBox()
        Me.Lbl_ANA_point2_num = New System.Windows.Forms.Label()
        Me.Nbx_ANA_point2_num = New System.Windows.Forms.NumericUpDown()
        Me.Tbx_ANA_point2_span = New System.Windows.Forms.TextBox()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Lbl_ANA_point3_step_unit = New System.Windows.Forms.Label()
        Me.Nbx_ANA_point3_num = New System.Windows.Forms.NumericUpDown()
        Me.Lbl_ANA_point3_start = New System.Windows.Forms.Label()
        Me.Tbx_ANA_point3_step = New System.Windows.Forms.TextBox()
        Me.Lbl_ANA_point3_start_unit = New System.Windows.Forms.Label()
        Me.Lbl_ANA_point3_num = New System.Windows.Forms.Label()
        Me.Lbl_ANA_point3_step = New System.Windows.Forms.Label()
        Me.Tbx_ANA_point3_start = New System.Windows.Forms.TextBox()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.Cbx_ANA_point4_interval_unit = New ComboBoxExLib.ComboBoxEx()
        Me.Tbx_ANA_point4_interval = New System.Windows.Forms.NumericUpDown()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Lbl_ANA_point4_point = New System.Windows.Forms.Label()
        Me.Nbx_ANA_point4_num = New System.Windows.Forms.NumericUpDown()
        Me.Tbx_ANA_point4_point = New System.Windows.Forms.TextBox()
        Me.Lbl_ANA_point4_interval = New System.Windows.Forms.Label()
        Me.Lbl_ANA_point4_num = New System.Windows.Forms.Label()
        Me.Lbl_ANA_point4_point_unit = New System.Windows.Forms.Label()
        Me.Gbx_ANA_sweeppoint = New System.Windows.Forms.GroupBox()
        Me.Btn_ANA_updatetable = New System.Windows.Forms.Button()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Tbx_MEAS_sweeppoint_list = New System.Windows.Forms.TextBox()
        Me.Lbl_ANA_Para2 = New System.Windows.Forms.Label()
        Me.Cbx_ANA_Parameter1 = New System.Windows.Forms.ComboBox()
        Me.Cbx_ANA_Parameter2 = New System.Windows.Forms.ComboBox()
        Me.Lbl_ANA_Para1 = New System.Windows.Forms.Label()
        Me.Gbx_ANA_parameter = New System.Windows.Forms.GroupBox()
        Me.Cbx_ANA_Parameter4 = New System.Windows.Forms.ComboBox()
        Me.Lbl_ANA_Para4 = New System.Windows.Forms.Label()
        Me.Cbx_ANA_Parameter3 = New System.Windows.Forms.ComboBox()
        Me.Lbl_ANA_Para3 = New System.Windows.Forms.Label()
        Me.Gbx_ANA_CONT_SET = New System.Windows.Forms.GroupBox()
        Me.Cbx_ANA_Repeat_Unit = New ComboBoxExLib.ComboBoxEx()
        Me.Tbx_ANA_INTVL = New System.Windows.Forms.NumericUpDown()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Nbx_ANA_Repeat = New System.Windows.Forms.NumericUpDown()
        Me.Lbl_ANA_Repeat = New System.Windows.Forms.Label()
        Me.Lbl_ANA_INTVL = New System.Windows.Forms.Label()
        Me.Lbl_ANA_SOURCE = New System.Windows.Forms.Label()
        Me.Cbx_ANA_Source = New System.Windows.Forms.ComboBox()
        Me.Lbl_ANA_Draw = New System.Windows.Forms.Label()
        Me.Cbx_ANA_Draw = New System.Windows.Forms.ComboBox()
        Me.Gbx_ANA_sweepsetup = New System.Windows.Forms.GroupBox()
        Me.Cbx_ANA_DELAY = New ComboBoxExLib.ComboBoxEx()
        Me.Lbl_ANA_Delay = New System.Windows.Forms.Label()
        Me.Lbl_ANA_Delay_Unit = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Cbx_OutputNo = New System.Windows.Forms.CheckBox()
        Me.Cbx_MEAS_set = New System.Windows.Forms.CheckBox()
        CType(Me.Nbx_ANA_AVG, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Gbx_ANA_basicsetup.SuspendLayout()
        Me.Tab_ANA_sweeppoint.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.Nbx_ANA_point1_num, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        CType(Me.Nbx_ANA_point2_num, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        CType(Me.Nbx_ANA_point3_num, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage4.SuspendLayout()
        CType(Me.Tbx_ANA_point4_interval, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Nbx_ANA_point4_num, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Gbx_ANA_sweeppoint.SuspendLayout()
        Me.Gbx_ANA_parameter.SuspendLayout()
        Me.Gbx_ANA_CONT_SET.SuspendLayout()
        CType(Me.Tbx_ANA_INTVL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Nbx_ANA_Repeat, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Gbx_ANA_sweepsetup.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Btn_ANA_set_OK
        '
        resources.ApplyResources(Me.Btn_ANA_set_OK, "Btn_ANA_set_OK")
        Me.Btn_ANA_set_OK.Name = "Btn_ANA_set_OK"
        Me.Btn_ANA_set_OK.UseVisualStyleBackColor = True
        '
        'Btn_ANA_set_Cancel
        '
        Me.Btn_ANA_set_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.Btn_ANA_set_Cancel, "Btn_ANA_set_Cancel")
        Me.Btn_ANA_set_Cancel.Name = "Btn_ANA_set_Cancel"
        Me.Btn_ANA_set_Cancel.UseVisualStyleBackColor = True
        '
        'Lbl_ANA_SPEED_Z
        '
        resources.ApplyResources(Me.Lbl_ANA_SPEED_Z, "Lbl_ANA_SPEED_Z")
        Me.Lbl_ANA_SPEED_Z.Name = "Lbl_ANA_SPEED_Z"
        '
        'Lbl_ANA_AVG
        '
        resources.ApplyResources(Me.Lbl_ANA_AVG, "Lbl_ANA_AVG")
        Me.Lbl_ANA_AVG.Name = "Lbl_ANA_AVG"
        '
        'Lbl_ANA_RANGE
        '
        resources.ApplyResources(Me.Lbl_ANA_RANGE, "Lbl_ANA_RANGE")
        Me.Lbl_ANA_RANGE.Name = "Lbl_ANA_RANGE"
        '
        'Cbx_ANA_RANGE
        '
        Me.Cbx_ANA_RANGE.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.Cbx_ANA_RANGE, "Cbx_ANA_RANGE")
        Me.Cbx_ANA_RANGE.FormattingEnabled = True
        Me.Cbx_ANA_RANGE.Name = "Cbx_ANA_RANGE"
        '
        'Cbx_ANA_SPEED_Z
        '
        Me.Cbx_ANA_SPEED_Z.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cbx_ANA_SPEED_Z.FormattingEnabled = True
        resources.ApplyResources(Me.Cbx_ANA_SPEED_Z, "Cbx_ANA_SPEED_Z")
        Me.Cbx_ANA_SPEED_Z.Name = "Cbx_ANA_SPEED_Z"
        '
        'Nbx_ANA_AVG
        '
        resources.ApplyResources(Me.Nbx_ANA_AVG, "Nbx_ANA_AVG")
        Me.Nbx_ANA_AVG.Maximum = New Decimal(New Integer() {256, 0, 0, 0})
        Me.Nbx_ANA_AVG.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.Nbx_ANA_AVG.Name = "Nbx_ANA_AVG"
        Me.Nbx_ANA_AVG.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Lbl_ANA_FREQ
        '
        resources.ApplyResources(Me.Lbl_ANA_FREQ, "Lbl_ANA_FREQ")
        Me.Lbl_ANA_FREQ.Name = "Lbl_ANA_FREQ"
        '
        'Tbx_ANA_FREQ
        '
        resources.ApplyResources(Me.Tbx_ANA_FREQ, "Tbx_ANA_FREQ")
        Me.Tbx_ANA_FREQ.Name = "Tbx_ANA_FREQ"
        '
        'Lbl_ANA_FREQ_unit
        '
        resources.ApplyResources(Me.Lbl_ANA_FREQ_unit, "Lbl_ANA_FREQ_unit")
        Me.Lbl_ANA_FREQ_unit.Name = "Lbl_ANA_FREQ_unit"
        '
        'Gbx_ANA_basicsetup
        '
        Me.Gbx_ANA_basicsetup.Controls.Add(Me.Tbx_ANA_FUNC)
        Me.Gbx_ANA_basicsetup.Controls.Add(Me.Lbl_ANA_FUNC)
        Me.Gbx_ANA_basicsetup.Controls.Add(Me.Cbx_ANA_SPEED_V)
        Me.Gbx_ANA_basicsetup.Controls.Add(Me.Lbl_ANA_SPEED_V)
        Me.Gbx_ANA_basicsetup.Controls.Add(Me.Lbl_ANA_FREQ_unit)
        Me.Gbx_ANA_basicsetup.Controls.Add(Me.Tbx_ANA_FREQ)
        Me.Gbx_ANA_basicsetup.Controls.Add(Me.Lbl_ANA_FREQ)
        Me.Gbx_ANA_basicsetup.Controls.Add(Me.Nbx_ANA_AVG)
        Me.Gbx_ANA_basicsetup.Controls.Add(Me.Cbx_ANA_SPEED_Z)
        Me.Gbx_ANA_basicsetup.Controls.Add(Me.Cbx_ANA_RANGE_V)
        Me.Gbx_ANA_basicsetup.Controls.Add(Me.Cbx_ANA_RANGE)
        Me.Gbx_ANA_basicsetup.Controls.Add(Me.Lbl_ANA_RANGE_V)
        Me.Gbx_ANA_basicsetup.Controls.Add(Me.Lbl_ANA_RANGE)
        Me.Gbx_ANA_basicsetup.Controls.Add(Me.Lbl_ANA_AVG)
        Me.Gbx_ANA_basicsetup.Controls.Add(Me.Lbl_ANA_SPEED_Z)
        resources.ApplyResources(Me.Gbx_ANA_basicsetup, "Gbx_ANA_basicsetup")
        Me.Gbx_ANA_basicsetup.Name = "Gbx_ANA_basicsetup"
        Me.Gbx_ANA_basicsetup.TabStop = False
        '
        'Tbx_ANA_FUNC
        '
        resources.ApplyResources(Me.Tbx_ANA_FUNC, "Tbx_ANA_FUNC")
        Me.Tbx_ANA_FUNC.Name = "Tbx_ANA_FUNC"
        Me.Tbx_ANA_FUNC.ReadOnly = True
        '
        'Lbl_ANA_FUNC
        '
        resources.ApplyResources(Me.Lbl_ANA_FUNC, "Lbl_ANA_FUNC")
        Me.Lbl_ANA_FUNC.Name = "Lbl_ANA_FUNC"
        '
        'Cbx_ANA_SPEED_V
        '
        Me.Cbx_ANA_SPEED_V.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cbx_ANA_SPEED_V.FormattingEnabled = True
        resources.ApplyResources(Me.Cbx_ANA_SPEED_V, "Cbx_ANA_SPEED_V")
        Me.Cbx_ANA_SPEED_V.Name = "Cbx_ANA_SPEED_V"
        '
        'Lbl_ANA_SPEED_V
        '
        resources.ApplyResources(Me.Lbl_ANA_SPEED_V, "Lbl_ANA_SPEED_V")
        Me.Lbl_ANA_SPEED_V.Name = "Lbl_ANA_SPEED_V"
        '
        'Cbx_ANA_RANGE_V
        '
        Me.Cbx_ANA_RANGE_V.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.Cbx_ANA_RANGE_V, "Cbx_ANA_RANGE_V")
        Me.Cbx_ANA_RANGE_V.FormattingEnabled = True
        Me.Cbx_ANA_RANGE_V.Name = "Cbx_ANA_RANGE_V"
        '
        'Lbl_ANA_RANGE_V
        '
        resources.ApplyResources(Me.Lbl_ANA_RANGE_V, "Lbl_ANA_RANGE_V")
        Me.Lbl_ANA_RANGE_V.Name = "Lbl_ANA_RANGE_V"
        '
        'Tab_ANA_sweeppoint
        '
        Me.Tab_ANA_sweeppoint.Controls.Add(Me.TabPage1)
        Me.Tab_ANA_sweeppoint.Controls.Add(Me.TabPage2)
        Me.Tab_ANA_sweeppoint.Controls.Add(Me.TabPage3)
        Me.Tab_ANA_sweeppoint.Controls.Add(Me.TabPage4)
        resources.ApplyResources(Me.Tab_ANA_sweeppoint, "Tab_ANA_sweeppoint")
        Me.Tab_ANA_sweeppoint.Name = "Tab_ANA_sweeppoint"
        Me.Tab_ANA_sweeppoint.SelectedIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Label10)
        Me.TabPage1.Controls.Add(Me.Label11)
        Me.TabPage1.Controls.Add(Me.Label12)
        Me.TabPage1.Controls.Add(Me.Lbl_ANA_point1_stop_unit)
        Me.TabPage1.Controls.Add(Me.Lbl_ANA_point1_start_unit)
        Me.TabPage1.Controls.Add(Me.Tbx_ANA_point1_start)
        Me.TabPage1.Controls.Add(Me.Cbx_ANA_point1_scale)
        Me.TabPage1.Controls.Add(Me.Lbl_ANA_point1_scale)
        Me.TabPage1.Controls.Add(Me.Lbl_ANA_point1_start)
        Me.TabPage1.Controls.Add(Me.Tbx_ANA_point1_stop)
        Me.TabPage1.Controls.Add(Me.Nbx_ANA_point1_num)
        Me.TabPage1.Controls.Add(Me.Lbx_ANA_point1_num)
        Me.TabPage1.Controls.Add(Me.Lbl_ANA_point1_stop)
        resources.ApplyResources(Me.TabPage1, "TabPage1")
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.Name = "Label11"
        '
        'Label12
        '
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.Name = "Label12"
        '
        'Lbl_ANA_point1_stop_unit
        '
        resources.ApplyResources(Me.Lbl_ANA_point1_stop_unit, "Lbl_ANA_point1_stop_unit")
        Me.Lbl_ANA_point1_stop_unit.Name = "Lbl_ANA_point1_stop_unit"
        '
        'Lbl_ANA_point1_start_unit
        '
        resources.ApplyResources(Me.Lbl_ANA_point1_start_unit, "Lbl_ANA_point1_start_unit")
        Me.Lbl_ANA_point1_start_unit.Name = "Lbl_ANA_point1_start_unit"
        '
        'Tbx_ANA_point1_start
        '
        resources.ApplyResources(Me.Tbx_ANA_point1_start, "Tbx_ANA_point1_start")
        Me.Tbx_ANA_point1_start.Name = "Tbx_ANA_point1_start"
        '
        'Cbx_ANA_point1_scale
        '
        Me.Cbx_ANA_point1_scale.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cbx_ANA_point1_scale.FormattingEnabled = True
        resources.ApplyResources(Me.Cbx_ANA_point1_scale, "Cbx_ANA_point1_scale")
        Me.Cbx_ANA_point1_scale.Name = "Cbx_ANA_point1_scale"
        '
        'Lbl_ANA_point1_scale
        '
        resources.ApplyResources(Me.Lbl_ANA_point1_scale, "Lbl_ANA_point1_scale")
        Me.Lbl_ANA_point1_scale.Name = "Lbl_ANA_point1_scale"
        '
        'Lbl_ANA_point1_start
        '
        resources.ApplyResources(Me.Lbl_ANA_point1_start, "Lbl_ANA_point1_start")
        Me.Lbl_ANA_point1_start.Name = "Lbl_ANA_point1_start"
        '
        'Tbx_ANA_point1_stop
        '
        resources.ApplyResources(Me.Tbx_ANA_point1_stop, "Tbx_ANA_point1_stop")
        Me.Tbx_ANA_point1_stop.Name = "Tbx_ANA_point1_stop"
        '
        'Nbx_ANA_point1_num
        '
        resources.ApplyResources(Me.Nbx_ANA_point1_num, "Nbx_ANA_point1_num")
        Me.Nbx_ANA_point1_num.Maximum = New Decimal(New Integer() {1050, 0, 0, 0})
        Me.Nbx_ANA_point1_num.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.Nbx_ANA_point1_num.Name = "Nbx_ANA_point1_num"
        Me.Nbx_ANA_point1_num.Value = New Decimal(New Integer() {201, 0, 0, 0})
        '
        'Lbx_ANA_point1_num
        '
        resources.ApplyResources(Me.Lbx_ANA_point1_num, "Lbx_ANA_point1_num")
        Me.Lbx_ANA_point1_num.Name = "Lbx_ANA_point1_num"
        '
        'Lbl_ANA_point1_stop
        '
        resources.ApplyResources(Me.Lbl_ANA_point1_stop, "Lbl_ANA_point1_stop")
        Me.Lbl_ANA_point1_stop.Name = "Lbl_ANA_point1_stop"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Label7)
        Me.TabPage2.Controls.Add(Me.Label8)
        Me.TabPage2.Controls.Add(Me.Label9)
        Me.TabPage2.Controls.Add(Me.Lbl_ANA_point2_span_unit)
        Me.TabPage2.Controls.Add(Me.Lbl_ANA_point2_center)
        Me.TabPage2.Controls.Add(Me.Lbl_ANA_point2_center_unit)
        Me.TabPage2.Controls.Add(Me.Lbl_ANA_point2_span)
        Me.TabPage2.Controls.Add(Me.Tbx_ANA_point2_center)
        Me.TabPage2.Controls.Add(Me.Lbl_ANA_point2_num)
        Me.TabPage2.Controls.Add(Me.Nbx_ANA_point2_num)
        Me.TabPage2.Controls.Add(Me.Tbx_ANA_point2_span)
        resources.ApplyResources(Me.TabPage2, "TabPage2")
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        '
        'Lbl_ANA_point2_span_unit
        '
        resources.ApplyResources(Me.Lbl_ANA_point2_span_unit, "Lbl_ANA_point2_span_unit")
        Me.Lbl_ANA_point2_span_unit.Name = "Lbl_ANA_point2_span_unit"
        '
        'Lbl_ANA_point2_center
        '
        resources.ApplyResources(Me.Lbl_ANA_point2_center, "Lbl_ANA_point2_center")
        Me.Lbl_ANA_point2_center.Name = "Lbl_ANA_point2_center"
        '
        'Lbl_ANA_point2_center_unit
        '
        resources.ApplyResources(Me.Lbl_ANA_point2_center_unit, "Lbl_ANA_point2_center_unit")
        Me.Lbl_ANA_point2_center_unit.Name = "Lbl_ANA_point2_center_unit"
        '
        'Lbl_ANA_point2_span
        '
        resources.ApplyResources(Me.Lbl_ANA_point2_span, "Lbl_ANA_point2_span")
        Me.Lbl_ANA_point2_span.Name = "Lbl_ANA_point2_span"
        '
        'Tbx_ANA_point2_center
        '
        resources.ApplyResources(Me.Tbx_ANA_point2_center, "Tbx_ANA_point2_center")
        Me.Tbx_ANA_point2_center.Name = "Tbx_ANA_point2_center"
        '
        'Lbl_ANA_point2_num
        '
        resources.ApplyResources(Me.Lbl_ANA_point2_num, "Lbl_ANA_point2_num")
        Me.Lbl_ANA_point2_num.Name = "Lbl_ANA_point2_num"
        '
        'Nbx_ANA_point2_num
        '
        resources.ApplyResources(Me.Nbx_ANA_point2_num, "Nbx_ANA_point2_num")
        Me.Nbx_ANA_point2_num.Maximum = New Decimal(New Integer() {1050, 0, 0, 0})
        Me.Nbx_ANA_point2_num.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.Nbx_ANA_point2_num.Name = "Nbx_ANA_point2_num"
        Me.Nbx_ANA_point2_num.Value = New Decimal(New Integer() {201, 0, 0, 0})
        '
        'Tbx_ANA_point2_span
        '
        resources.ApplyResources(Me.Tbx_ANA_point2_span, "Tbx_ANA_point2_span")
        Me.Tbx_ANA_point2_span.Name = "Tbx_ANA_point2_span"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.Label6)
        Me.TabPage3.Controls.Add(Me.Label5)
        Me.TabPage3.Controls.Add(Me.Label4)
        Me.TabPage3.Controls.Add(Me.Lbl_ANA_point3_step_unit)
        Me.TabPage3.Controls.Add(Me.Nbx_ANA_point3_num)
        Me.TabPage3.Controls.Add(Me.Lbl_ANA_point3_start)
        Me.TabPage3.Controls.Add(Me.Tbx_ANA_point3_step)
        Me.TabPage3.Controls.Add(Me.Lbl_ANA_point3_start_unit)
        Me.TabPage3.Controls.Add(Me.Lbl_ANA_point3_num)
        Me.TabPage3.Controls.Add(Me.Lbl_ANA_point3_step)
        Me.TabPage3.Controls.Add(Me.Tbx_ANA_point3_start)
        resources.ApplyResources(Me.TabPage3, "TabPage3")
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'Lbl_ANA_point3_step_unit
        '
        resources.ApplyResources(Me.Lbl_ANA_point3_step_unit, "Lbl_ANA_point3_step_unit")
        Me.Lbl_ANA_point3_step_unit.Name = "Lbl_ANA_point3_step_unit"
        '
        'Nbx_ANA_point3_num
        '
        resources.ApplyResources(Me.Nbx_ANA_point3_num, "Nbx_ANA_point3_num")
        Me.Nbx_ANA_point3_num.Maximum = New Decimal(New Integer() {1050, 0, 0, 0})
        Me.Nbx_ANA_point3_num.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.Nbx_ANA_point3_num.Name = "Nbx_ANA_point3_num"
        Me.Nbx_ANA_point3_num.Value = New Decimal(New Integer() {201, 0, 0, 0})
        '
        'Lbl_ANA_point3_start
        '
        resources.ApplyResources(Me.Lbl_ANA_point3_start, "Lbl_ANA_point3_start")
        Me.Lbl_ANA_point3_start.Name = "Lbl_ANA_point3_start"
        '
        'Tbx_ANA_point3_step
        '
        resources.ApplyResources(Me.Tbx_ANA_point3_step, "Tbx_ANA_point3_step")
        Me.Tbx_ANA_point3_step.Name = "Tbx_ANA_point3_step"
        '
        'Lbl_ANA_point3_start_unit
        '
        resources.ApplyResources(Me.Lbl_ANA_point3_start_unit, "Lbl_ANA_point3_start_unit")
        Me.Lbl_ANA_point3_start_unit.Name = "Lbl_ANA_point3_start_unit"
        '
        'Lbl_ANA_point3_num
        '
        resources.ApplyResources(Me.Lbl_ANA_point3_num, "Lbl_ANA_point3_num")
        Me.Lbl_ANA_point3_num.Name = "Lbl_ANA_point3_num"
        '
        'Lbl_ANA_point3_step
        '
        resources.ApplyResources(Me.Lbl_ANA_point3_step, "Lbl_ANA_point3_step")
        Me.Lbl_ANA_point3_step.Name = "Lbl_ANA_point3_step"
        '
        'Tbx_ANA_point3_start
        '
        resources.ApplyResources(Me.Tbx_ANA_point3_start, "Tbx_ANA_point3_start")
        Me.Tbx_ANA_point3_start.Name = "Tbx_ANA_point3_start"
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.Cbx_ANA_point4_interval_unit)
        Me.TabPage4.Controls.Add(Me.Tbx_ANA_point4_interval)
        Me.TabPage4.Controls.Add(Me.Label3)
        Me.TabPage4.Controls.Add(Me.Label2)
        Me.TabPage4.Controls.Add(Me.Label1)
        Me.TabPage4.Controls.Add(Me.Lbl_ANA_point4_point)
        Me.TabPage4.Controls.Add(Me.Nbx_ANA_point4_num)
        Me.TabPage4.Controls.Add(Me.Tbx_ANA_point4_point)
        Me.TabPage4.Controls.Add(Me.Lbl_ANA_point4_interval)
        Me.TabPage4.Controls.Add(Me.Lbl_ANA_point4_num)
        Me.TabPage4.Controls.Add(Me.Lbl_ANA_point4_point_unit)
        resources.ApplyResources(Me.TabPage4, "TabPage4")
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'Cbx_ANA_point4_interval_unit
        '
        Me.Cbx_ANA_point4_interval_unit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cbx_ANA_point4_interval_unit.FormattingEnabled = True
        Me.Cbx_ANA_point4_interval_unit.Items.AddRange(New Object() {resources.GetString("Cbx_ANA_point4_interval_unit.Items"), resources.GetString("Cbx_ANA_point4_interval_unit.Items1"), resources.GetString("Cbx_ANA_point4_interval_unit.Items2")})
        resources.ApplyResources(Me.Cbx_ANA_point4_interval_unit, "Cbx_ANA_point4_interval_unit")
        Me.Cbx_ANA_point4_interval_unit.Name = "Cbx_ANA_point4_interval_unit"
        Me.Cbx_ANA_point4_interval_unit.SpinWheel = False
        '
        'Tbx_ANA_point4_interval
        '
        resources.ApplyResources(Me.Tbx_ANA_point4_interval, "Tbx_ANA_point4_interval")
        Me.Tbx_ANA_point4_interval.Maximum = New Decimal(New Integer() {60, 0, 0, 0})
        Me.Tbx_ANA_point4_interval.Name = "Tbx_ANA_point4_interval"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Lbl_ANA_point4_point
        '
        resources.ApplyResources(Me.Lbl_ANA_point4_point, "Lbl_ANA_point4_point")
        Me.Lbl_ANA_point4_point.Name = "Lbl_ANA_point4_point"
        '
        'Nbx_ANA_point4_num
        '
        resources.ApplyResources(Me.Nbx_ANA_point4_num, "Nbx_ANA_point4_num")
        Me.Nbx_ANA_point4_num.Maximum = New Decimal(New Integer() {1050, 0, 0, 0})
        Me.Nbx_ANA_point4_num.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.Nbx_ANA_point4_num.Name = "Nbx_ANA_point4_num"
        Me.Nbx_ANA_point4_num.Value = New Decimal(New Integer() {201, 0, 0, 0})
        '
        'Tbx_ANA_point4_point
        '
        resources.ApplyResources(Me.Tbx_ANA_point4_point, "Tbx_ANA_point4_point")
        Me.Tbx_ANA_point4_point.Name = "Tbx_ANA_point4_point"
        '
        'Lbl_ANA_point4_interval
        '
        resources.ApplyResources(Me.Lbl_ANA_point4_interval, "Lbl_ANA_point4_interval")
        Me.Lbl_ANA_point4_interval.Name = "Lbl_ANA_point4_interval"
        '
        'Lbl_ANA_point4_num
        '
        resources.ApplyResources(Me.Lbl_ANA_point4_num, "Lbl_ANA_point4_num")
        Me.Lbl_ANA_point4_num.Name = "Lbl_ANA_point4_num"
        '
        'Lbl_ANA_point4_point_unit
        '
        resources.ApplyResources(Me.Lbl_ANA_point4_point_unit, "Lbl_ANA_point4_point_unit")
        Me.Lbl_ANA_point4_point_unit.Name = "Lbl_ANA_point4_point_unit"
        '
        'Gbx_ANA_sweeppoint
        '
        Me.Gbx_ANA_sweeppoint.Controls.Add(Me.Btn_ANA_updatetable)
        Me.Gbx_ANA_sweeppoint.Controls.Add(Me.Label16)
        Me.Gbx_ANA_sweeppoint.Controls.Add(Me.Tbx_MEAS_sweeppoint_list)
        Me.Gbx_ANA_sweeppoint.Controls.Add(Me.Tab_ANA_sweeppoint)
        resources.ApplyResources(Me.Gbx_ANA_sweeppoint, "Gbx_ANA_sweeppoint")
        Me.Gbx_ANA_sweeppoint.Name = "Gbx_ANA_sweeppoint"
        Me.Gbx_ANA_sweeppoint.TabStop = False
        '
        'Btn_ANA_updatetable
        '
        resources.ApplyResources(Me.Btn_ANA_updatetable, "Btn_ANA_updatetable")
        Me.Btn_ANA_updatetable.Name = "Btn_ANA_updatetable"
        Me.Btn_ANA_updatetable.UseVisualStyleBackColor = True
        '
        'Label16
        '
        resources.ApplyResources(Me.Label16, "Label16")
        Me.Label16.Name = "Label16"
        '
        'Tbx_MEAS_sweeppoint_list
        '
        resources.ApplyResources(Me.Tbx_MEAS_sweeppoint_list, "Tbx_MEAS_sweeppoint_list")
        Me.Tbx_MEAS_sweeppoint_list.Name = "Tbx_MEAS_sweeppoint_list"
        '
        'Lbl_ANA_Para2
        '
        resources.ApplyResources(Me.Lbl_ANA_Para2, "Lbl_ANA_Para2")
        Me.Lbl_ANA_Para2.Name = "Lbl_ANA_Para2"
        '
        'Cbx_ANA_Parameter1
        '
        Me.Cbx_ANA_Parameter1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cbx_ANA_Parameter1.FormattingEnabled = True
        resources.ApplyResources(Me.Cbx_ANA_Parameter1, "Cbx_ANA_Parameter1")
        Me.Cbx_ANA_Parameter1.Name = "Cbx_ANA_Parameter1"
        '
        'Cbx_ANA_Parameter2
        '
        Me.Cbx_ANA_Parameter2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cbx_ANA_Parameter2.FormattingEnabled = True
        resources.ApplyResources(Me.Cbx_ANA_Parameter2, "Cbx_ANA_Parameter2")
        Me.Cbx_ANA_Parameter2.Name = "Cbx_ANA_Parameter2"
        '
        'Lbl_ANA_Para1
        '
        resources.ApplyResources(Me.Lbl_ANA_Para1, "Lbl_ANA_Para1")
        Me.Lbl_ANA_Para1.Name = "Lbl_ANA_Para1"
        '
        'Gbx_ANA_parameter
        '
        Me.Gbx_ANA_parameter.Controls.Add(Me.Cbx_ANA_Parameter4)
        Me.Gbx_ANA_parameter.Controls.Add(Me.Lbl_ANA_Para4)
        Me.Gbx_ANA_parameter.Controls.Add(Me.Cbx_ANA_Parameter3)
        Me.Gbx_ANA_parameter.Controls.Add(Me.Lbl_ANA_Para3)
        Me.Gbx_ANA_parameter.Controls.Add(Me.Lbl_ANA_Para1)
        Me.Gbx_ANA_parameter.Controls.Add(Me.Cbx_ANA_Parameter2)
        Me.Gbx_ANA_parameter.Controls.Add(Me.Cbx_ANA_Parameter1)
        Me.Gbx_ANA_parameter.Controls.Add(Me.Lbl_ANA_Para2)
        resources.ApplyResources(Me.Gbx_ANA_parameter, "Gbx_ANA_parameter")
        Me.Gbx_ANA_parameter.Name = "Gbx_ANA_parameter"
        Me.Gbx_ANA_parameter.TabStop = False
        '
        'Cbx_ANA_Parameter4
        '
        Me.Cbx_ANA_Parameter4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cbx_ANA_Parameter4.FormattingEnabled = True
        resources.ApplyResources(Me.Cbx_ANA_Parameter4, "Cbx_ANA_Parameter4")
        Me.Cbx_ANA_Parameter4.Name = "Cbx_ANA_Parameter4"
        '
        'Lbl_ANA_Para4
        '
        resources.ApplyResources(Me.Lbl_ANA_Para4, "Lbl_ANA_Para4")
        Me.Lbl_ANA_Para4.Name = "Lbl_ANA_Para4"
        '
        'Cbx_ANA_Parameter3
        '
        Me.Cbx_ANA_Parameter3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cbx_ANA_Parameter3.FormattingEnabled = True
        resources.ApplyResources(Me.Cbx_ANA_Parameter3, "Cbx_ANA_Parameter3")
        Me.Cbx_ANA_Parameter3.Name = "Cbx_ANA_Parameter3"
        '
        'Lbl_ANA_Para3
        '
        resources.ApplyResources(Me.Lbl_ANA_Para3, "Lbl_ANA_Para3")
        Me.Lbl_ANA_Para3.Name = "Lbl_ANA_Para3"
        '
        'Gbx_ANA_CONT_SET
        '
        Me.Gbx_ANA_CONT_SET.Controls.Add(Me.Cbx_ANA_Repeat_Unit)
        Me.Gbx_ANA_CONT_SET.Controls.Add(Me.Tbx_ANA_INTVL)
        Me.Gbx_ANA_CONT_SET.Controls.Add(Me.Label14)
        Me.Gbx_ANA_CONT_SET.Controls.Add(Me.Label15)
        Me.Gbx_ANA_CONT_SET.Controls.Add(Me.Nbx_ANA_Repeat)
        Me.Gbx_ANA_CONT_SET.Controls.Add(Me.Lbl_ANA_Repeat)
        Me.Gbx_ANA_CONT_SET.Controls.Add(Me.Lbl_ANA_INTVL)
        resources.ApplyResources(Me.Gbx_ANA_CONT_SET, "Gbx_ANA_CONT_SET")
        Me.Gbx_ANA_CONT_SET.Name = "Gbx_ANA_CONT_SET"
        Me.Gbx_ANA_CONT_SET.TabStop = False
        '
        'Cbx_ANA_Repeat_Unit
        '
        Me.Cbx_ANA_Repeat_Unit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cbx_ANA_Repeat_Unit.FormattingEnabled = True
        Me.Cbx_ANA_Repeat_Unit.Items.AddRange(New Object() {resources.GetString("Cbx_ANA_Repeat_Unit.Items"), resources.GetString("Cbx_ANA_Repeat_Unit.Items1"), resources.GetString("Cbx_ANA_Repeat_Unit.Items2")})
        resources.ApplyResources(Me.Cbx_ANA_Repeat_Unit, "Cbx_ANA_Repeat_Unit")
        Me.Cbx_ANA_Repeat_Unit.Name = "Cbx_ANA_Repeat_Unit"
        Me.Cbx_ANA_Repeat_Unit.SpinWheel = False
        '
        'Tbx_ANA_INTVL
        '
        resources.ApplyResources(Me.Tbx_ANA_INTVL, "Tbx_ANA_INTVL")
        Me.Tbx_ANA_INTVL.Maximum = New Decimal(New Integer() {60, 0, 0, 0})
        Me.Tbx_ANA_INTVL.Name = "Tbx_ANA_INTVL"
        '
        'Label14
        '
        resources.ApplyResources(Me.Label14, "Label14")
        Me.Label14.Name = "Label14"
        '
        'Label15
        '
        resources.ApplyResources(Me.Label15, "Label15")
        Me.Label15.Name = "Label15"
        '
        'Nbx_ANA_Repeat
        '
        resources.ApplyResources(Me.Nbx_ANA_Repeat, "Nbx_ANA_Repeat")
        Me.Nbx_ANA_Repeat.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.Nbx_ANA_Repeat.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.Nbx_ANA_Repeat.Name = "Nbx_ANA_Repeat"
        Me.Nbx_ANA_Repeat.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Lbl_ANA_Repeat
        '
        resources.ApplyResources(Me.Lbl_ANA_Repeat, "Lbl_ANA_Repeat")
        Me.Lbl_ANA_Repeat.Name = "Lbl_ANA_Repeat"
        '
        'Lbl_ANA_INTVL
        '
        resources.ApplyResources(Me.Lbl_ANA_INTVL, "Lbl_ANA_INTVL")
        Me.Lbl_ANA_INTVL.Name = "Lbl_ANA_INTVL"
        '
        'Lbl_ANA_SOURCE
        '
        resources.ApplyResources(Me.Lbl_ANA_SOURCE, "Lbl_ANA_SOURCE")
        Me.Lbl_ANA_SOURCE.Name = "Lbl_ANA_SOURCE"
        '
        'Cbx_ANA_Source
        '
        Me.Cbx_ANA_Source.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cbx_ANA_Source.FormattingEnabled = True
        resources.ApplyResources(Me.Cbx_ANA_Source, "Cbx_ANA_Source")
        Me.Cbx_ANA_Source.Name = "Cbx_ANA_Source"
        '
        'Lbl_ANA_Draw
        '
        resources.ApplyResources(Me.Lbl_ANA_Draw, "Lbl_ANA_Draw")
        Me.Lbl_ANA_Draw.Name = "Lbl_ANA_Draw"
        '
        'Cbx_ANA_Draw
        '
        Me.Cbx_ANA_Draw.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cbx_ANA_Draw.FormattingEnabled = True
        resources.ApplyResources(Me.Cbx_ANA_Draw, "Cbx_ANA_Draw")
        Me.Cbx_ANA_Draw.Name = "Cbx_ANA_Draw"
        '
        'Gbx_ANA_sweepsetup
        '
        Me.Gbx_ANA_sweepsetup.Controls.Add(Me.Cbx_ANA_Draw)
        Me.Gbx_ANA_sweepsetup.Controls.Add(Me.Lbl_ANA_Draw)
        Me.Gbx_ANA_sweepsetup.Controls.Add(Me.Cbx_ANA_Source)
        Me.Gbx_ANA_sweepsetup.Controls.Add(Me.Lbl_ANA_SOURCE)
        resources.ApplyResources(Me.Gbx_ANA_sweepsetup, "Gbx_ANA_sweepsetup")
        Me.Gbx_ANA_sweepsetup.Name = "Gbx_ANA_sweepsetup"
        Me.Gbx_ANA_sweepsetup.TabStop = False
        '
        'Cbx_ANA_DELAY
        '
        Me.Cbx_ANA_DELAY.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cbx_ANA_DELAY.FormattingEnabled = True
        Me.Cbx_ANA_DELAY.Items.AddRange(New Object() {resources.GetString("Cbx_ANA_DELAY.Items"), resources.GetString("Cbx_ANA_DELAY.Items1"), resources.GetString("Cbx_ANA_DELAY.Items2"), resources.GetString("Cbx_ANA_DELAY.Items3")})
        resources.ApplyResources(Me.Cbx_ANA_DELAY, "Cbx_ANA_DELAY")
        Me.Cbx_ANA_DELAY.Name = "Cbx_ANA_DELAY"
        Me.Cbx_ANA_DELAY.SpinWheel = False
        '
        'Lbl_ANA_Delay
        '
        resources.ApplyResources(Me.Lbl_ANA_Delay, "Lbl_ANA_Delay")
        Me.Lbl_ANA_Delay.Name = "Lbl_ANA_Delay"
        '
        'Lbl_ANA_Delay_Unit
        '
        resources.ApplyResources(Me.Lbl_ANA_Delay_Unit, "Lbl_ANA_Delay_Unit")
        Me.Lbl_ANA_Delay_Unit.Name = "Lbl_ANA_Delay_Unit"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Cbx_OutputNo)
        Me.GroupBox1.Controls.Add(Me.Cbx_MEAS_set)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'Cbx_OutputNo
        '
        resources.ApplyResources(Me.Cbx_OutputNo, "Cbx_OutputNo")
        Me.Cbx_OutputNo.Name = "Cbx_OutputNo"
        Me.Cbx_OutputNo.UseVisualStyleBackColor = True
        '
        'Cbx_MEAS_set
        '
        resources.ApplyResources(Me.Cbx_MEAS_set, "Cbx_MEAS_set")
        Me.Cbx_MEAS_set.Name = "Cbx_MEAS_set"
        Me.Cbx_MEAS_set.UseVisualStyleBackColor = True
        '
        'Form_Analyzer_Set
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Btn_ANA_set_Cancel
        Me.ControlBox = False
        Me.Controls.Add(Me.Cbx_ANA_DELAY)
        Me.Controls.Add(Me.Lbl_ANA_Delay)
        Me.Controls.Add(Me.Lbl_ANA_Delay_Unit)
        Me.Controls.Add(Me.Gbx_ANA_parameter)
        Me.Controls.Add(Me.Gbx_ANA_sweeppoint)
        Me.Controls.Add(Me.Gbx_ANA_basicsetup)
        Me.Controls.Add(Me.Gbx_ANA_sweepsetup)
        Me.Controls.Add(Me.Btn_ANA_set_OK)
        Me.Controls.Add(Me.Btn_ANA_set_Cancel)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Gbx_ANA_CONT_SET)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form_Analyzer_Set"
        Me.ShowInTaskbar = False
        CType(Me.Nbx_ANA_AVG, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Gbx_ANA_basicsetup.ResumeLayout(False)
        Me.Gbx_ANA_basicsetup.PerformLayout()
        Me.Tab_ANA_sweeppoint.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.Nbx_ANA_point1_num, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        CType(Me.Nbx_ANA_point2_num, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        CType(Me.Nbx_ANA_point3_num, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        CType(Me.Tbx_ANA_point4_interval, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Nbx_ANA_point4_num, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Gbx_ANA_sweeppoint.ResumeLayout(False)
        Me.Gbx_ANA_sweeppoint.PerformLayout()
        Me.Gbx_ANA_parameter.ResumeLayout(False)
        Me.Gbx_ANA_parameter.PerformLayout()
        Me.Gbx_ANA_CONT_SET.ResumeLayout(False)
        Me.Gbx_ANA_CONT_SET.PerformLayout()
        CType(Me.Tbx_ANA_INTVL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Nbx_ANA_Repeat, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Gbx_ANA_sweepsetup.ResumeLayout(False)
        Me.Gbx_ANA_sweepsetup.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Btn_ANA_set_OK As System.Windows.Forms.Button
    Friend WithEvents Btn_ANA_set_Cancel As System.Windows.Forms.Button
    Friend WithEvents Lbl_ANA_SPEED_Z As System.Windows.Forms.Label
    Friend WithEvents Lbl_ANA_AVG As System.Windows.Forms.Label
    Friend WithEvents Lbl_ANA_RANGE As System.Windows.Forms.Label
    Friend WithEvents Cbx_ANA_RANGE As System.Windows.Forms.ComboBox
    Friend WithEvents Cbx_ANA_SPEED_Z As System.Windows.Forms.ComboBox
    Friend WithEvents Nbx_ANA_AVG As System.Windows.Forms.NumericUpDown
    Friend WithEvents Lbl_ANA_FREQ As System.Windows.Forms.Label
    Friend WithEvents Tbx_ANA_FREQ As System.Windows.Forms.TextBox
    Friend WithEvents Lbl_ANA_FREQ_unit As System.Windows.Forms.Label
    Friend WithEvents Gbx_ANA_basicsetup As System.Windows.Forms.GroupBox
    Friend WithEvents Tab_ANA_sweeppoint As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents Lbl_ANA_point1_stop_unit As System.Windows.Forms.Label
    Friend WithEvents Lbl_ANA_point1_start_unit As System.Windows.Forms.Label
    Friend WithEvents Tbx_ANA_point1_start As System.Windows.Forms.TextBox
    Friend WithEvents Cbx_ANA_point1_scale As System.Windows.Forms.ComboBox
    Friend WithEvents Lbl_ANA_point1_scale As System.Windows.Forms.Label
    Friend WithEvents Lbl_ANA_point1_start As System.Windows.Forms.Label
    Friend WithEvents Tbx_ANA_point1_stop As System.Windows.Forms.TextBox
    Friend WithEvents Nbx_ANA_point1_num As System.Windows.Forms.NumericUpDown
    Friend WithEvents Lbx_ANA_point1_num As System.Windows.Forms.Label
    Friend WithEvents Lbl_ANA_point1_stop As System.Windows.Forms.Label
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Lbl_ANA_point2_span_unit As System.Windows.Forms.Label
    Friend WithEvents Lbl_ANA_point2_center As System.Windows.Forms.Label
    Friend WithEvents Lbl_ANA_point2_center_unit As System.Windows.Forms.Label
    Friend WithEvents Lbl_ANA_point2_span As System.Windows.Forms.Label
    Friend WithEvents Tbx_ANA_point2_center As System.Windows.Forms.TextBox
    Friend WithEvents Lbl_ANA_point2_num As System.Windows.Forms.Label
    Friend WithEvents Nbx_ANA_point2_num As System.Windows.Forms.NumericUpDown
    Friend WithEvents Tbx_ANA_point2_span As System.Windows.Forms.TextBox
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents Lbl_ANA_point3_step_unit As System.Windows.Forms.Label
    Friend WithEvents Nbx_ANA_point3_num As System.Windows.Forms.NumericUpDown
    Friend WithEvents Lbl_ANA_point3_start As System.Windows.Forms.Label
    Friend WithEvents Tbx_ANA_point3_step As System.Windows.Forms.TextBox
    Friend WithEvents Lbl_ANA_point3_start_unit As System.Windows.Forms.Label
    Friend WithEvents Lbl_ANA_point3_num As System.Windows.Forms.Label
    Friend WithEvents Lbl_ANA_point3_step As System.Windows.Forms.Label
    Friend WithEvents Tbx_ANA_point3_start As System.Windows.Forms.TextBox
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents Lbl_ANA_point4_point As System.Windows.Forms.Label
    Friend WithEvents Nbx_ANA_point4_num As System.Windows.Forms.NumericUpDown
    Friend WithEvents Tbx_ANA_point4_point As System.Windows.Forms.TextBox
    Friend WithEvents Lbl_ANA_point4_interval As System.Windows.Forms.Label
    Friend WithEvents Lbl_ANA_point4_num As System.Windows.Forms.Label
    Friend WithEvents Lbl_ANA_point4_point_unit As System.Windows.Forms.Label
    Friend WithEvents Gbx_ANA_sweeppoint As System.Windows.Forms.GroupBox
    Friend WithEvents Lbl_ANA_Para2 As System.Windows.Forms.Label
    Friend WithEvents Cbx_ANA_Parameter1 As System.Windows.Forms.ComboBox
    Friend WithEvents Cbx_ANA_Parameter2 As System.Windows.Forms.ComboBox
    Friend WithEvents Lbl_ANA_Para1 As System.Windows.Forms.Label
    Friend WithEvents Gbx_ANA_parameter As System.Windows.Forms.GroupBox
    Friend WithEvents Cbx_ANA_Parameter4 As System.Windows.Forms.ComboBox
    Friend WithEvents Lbl_ANA_Para4 As System.Windows.Forms.Label
    Friend WithEvents Cbx_ANA_Parameter3 As System.Windows.Forms.ComboBox
    Friend WithEvents Lbl_ANA_Para3 As System.Windows.Forms.Label
    Friend WithEvents Cbx_ANA_SPEED_V As System.Windows.Forms.ComboBox
    Friend WithEvents Lbl_ANA_SPEED_V As System.Windows.Forms.Label
    Friend WithEvents Gbx_ANA_CONT_SET As System.Windows.Forms.GroupBox
    Friend WithEvents Lbl_ANA_INTVL As System.Windows.Forms.Label
    Friend WithEvents Lbl_ANA_Repeat As System.Windows.Forms.Label
    Friend WithEvents Nbx_ANA_Repeat As System.Windows.Forms.NumericUpDown
    Friend WithEvents Tbx_ANA_FUNC As System.Windows.Forms.TextBox
    Friend WithEvents Lbl_ANA_FUNC As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Cbx_ANA_Repeat_Unit As ComboBoxExLib.ComboBoxEx
    Friend WithEvents Tbx_ANA_INTVL As System.Windows.Forms.NumericUpDown
    Friend WithEvents Cbx_ANA_point4_interval_unit As ComboBoxExLib.ComboBoxEx
    Friend WithEvents Tbx_ANA_point4_interval As System.Windows.Forms.NumericUpDown
    Friend WithEvents Lbl_ANA_SOURCE As System.Windows.Forms.Label
    Friend WithEvents Cbx_ANA_Source As System.Windows.Forms.ComboBox
    Friend WithEvents Lbl_ANA_Draw As System.Windows.Forms.Label
    Friend WithEvents Cbx_ANA_Draw As System.Windows.Forms.ComboBox
    Friend WithEvents Gbx_ANA_sweepsetup As System.Windows.Forms.GroupBox
    Friend WithEvents Cbx_ANA_DELAY As ComboBoxExLib.ComboBoxEx
    Friend WithEvents Lbl_ANA_Delay As System.Windows.Forms.Label
    Friend WithEvents Lbl_ANA_Delay_Unit As System.Windows.Forms.Label
    Friend WithEvents Btn_ANA_updatetable As System.Windows.Forms.Button
    Friend WithEvents Tbx_MEAS_sweeppoint_list As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Cbx_MEAS_set As System.Windows.Forms.CheckBox
    Friend WithEvents Cbx_OutputNo As System.Windows.Forms.CheckBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Cbx_ANA_RANGE_V As System.Windows.Forms.ComboBox
    Friend WithEvents Lbl_ANA_RANGE_V As System.Windows.Forms.Label
End Class
