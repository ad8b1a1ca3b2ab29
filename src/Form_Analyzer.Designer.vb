Partial Public Class Form_Analyzer
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_Analyzer))
        Dim ChartArea3 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim ChartArea4 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Legend3 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim Series6 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim Series7 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim Series8 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim Series9 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim Series10 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Me.Btn_ANA_trig = New System.Windows.Forms.Button()
        Me.Btn_ANA_scale = New System.Windows.Forms.Button()
        Me.Tab_ANA = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Chart1 = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Dgv_ANA = New System.Windows.Forms.DataGridView()
        Me.No = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Source = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Parameter1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Parameter2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Parameter3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Parameter4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Btn_ANA_set = New System.Windows.Forms.Button()
        Me.Btn_ANA_mode = New System.Windows.Forms.Button()
        Me.SaveFileDialog = New System.Windows.Forms.SaveFileDialog()
        Me.Btn_ANA_save = New System.Windows.Forms.Button()
        Me.Lbx_ANALYZER_AVE_V = New System.Windows.Forms.Label()
        Me.Lbx_ANALYZER_AVE_T = New System.Windows.Forms.Label()
        Me.Tbx_ANALYZER_AVE_V = New System.Windows.Forms.TextBox()
        Me.Tbx_ANALYZER_AVE_T = New System.Windows.Forms.TextBox()
        Me.Btn_ANA_Stop = New System.Windows.Forms.Button()
        Me.Lbl_ANALYZER_FREQ = New System.Windows.Forms.Label()
        Me.Tbx_ANALYZER_FREQ = New System.Windows.Forms.TextBox()
        Me.Btn_ANA_saveall = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Tbx_Analyzer_Mode = New System.Windows.Forms.TextBox()
        Me.Cbx_Analyzer_DataNum = New ComboBoxExLib.ComboBoxEx()
        Me.Lbl_Analyzer_Mode = New System.Windows.Forms.Label()
        Me.Cbx_Analyzer_Func = New ComboBoxExLib.ComboBoxEx()
        Me.Lbl_Analyzer_Func = New System.Windows.Forms.Label()
        Me.Lbl_Analyzer_DataNum = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lblDelaying = New System.Windows.Forms.Label()
        Me.Lbx_ANALYZER_ERR_NUM = New System.Windows.Forms.Label()
        Me.Lbx_ANALYZER_ERR = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.btnImport = New System.Windows.Forms.Button()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveAsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveZViewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitAnalyzerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AnalyzeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Cole2PlotToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ParameterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GraphSetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.Tab_ANA.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.Chart1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        CType(Me.Dgv_ANA, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Btn_ANA_trig
        '
        resources.ApplyResources(Me.Btn_ANA_trig, "Btn_ANA_trig")
        Me.Btn_ANA_trig.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Btn_ANA_trig.Name = "Btn_ANA_trig"
        Me.Btn_ANA_trig.UseVisualStyleBackColor = False
        '
        'Btn_ANA_scale
        '
        resources.ApplyResources(Me.Btn_ANA_scale, "Btn_ANA_scale")
        Me.Btn_ANA_scale.Name = "Btn_ANA_scale"
        Me.Btn_ANA_scale.UseVisualStyleBackColor = True
        '
        'Tab_ANA
        '
        resources.ApplyResources(Me.Tab_ANA, "Tab_ANA")
        Me.Tab_ANA.Controls.Add(Me.TabPage1)
        Me.Tab_ANA.Controls.Add(Me.TabPage2)
        Me.Tab_ANA.Name = "Tab_ANA"
        Me.Tab_ANA.SelectedIndex = 0
        '
        'TabPage1
        '
        resources.ApplyResources(Me.TabPage1, "TabPage1")
        Me.TabPage1.Controls.Add(Me.Chart1)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'Chart1
        '
        resources.ApplyResources(Me.Chart1, "Chart1")
        ChartArea3.AlignmentOrientation = System.Windows.Forms.DataVisualization.Charting.AreaAlignmentOrientations.None
        ChartArea3.AxisX.Enabled = System.Windows.Forms.DataVisualization.Charting.AxisEnabled.[True]
        ChartArea3.AxisX.IsLabelAutoFit = False
        ChartArea3.AxisX.LabelStyle.Font = New System.Drawing.Font("MS UI Gothic", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ChartArea3.AxisX.MajorGrid.LineDashStyle = System.Windows.Forms.DataVisualization.Charting.ChartDashStyle.Dot
        ChartArea3.AxisX.ScrollBar.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        ChartArea3.AxisX.ScrollBar.ButtonColor = System.Drawing.Color.Silver
        ChartArea3.AxisX.ScrollBar.LineColor = System.Drawing.Color.Black
        ChartArea3.AxisX.TitleFont = New System.Drawing.Font("MS UI Gothic", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ChartArea3.AxisX2.Enabled = System.Windows.Forms.DataVisualization.Charting.AxisEnabled.[False]
        ChartArea3.AxisX2.IsLabelAutoFit = False
        ChartArea3.AxisX2.LabelStyle.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ChartArea3.AxisX2.TitleFont = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ChartArea3.AxisY.IsLabelAutoFit = False
        ChartArea3.AxisY.LabelStyle.Angle = -90
        ChartArea3.AxisY.LabelStyle.Font = New System.Drawing.Font("MS UI Gothic", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte), True)
        ChartArea3.AxisY.MajorGrid.LineDashStyle = System.Windows.Forms.DataVisualization.Charting.ChartDashStyle.Dot
        ChartArea3.AxisY.TitleFont = New System.Drawing.Font("MS UI Gothic", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ChartArea3.AxisY2.IsLabelAutoFit = False
        ChartArea3.AxisY2.LabelStyle.Angle = -90
        ChartArea3.AxisY2.LabelStyle.Font = New System.Drawing.Font("MS UI Gothic", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte), True)
        ChartArea3.AxisY2.MajorGrid.LineDashStyle = System.Windows.Forms.DataVisualization.Charting.ChartDashStyle.DashDot
        ChartArea3.AxisY2.TextOrientation = System.Windows.Forms.DataVisualization.Charting.TextOrientation.Rotated270
        ChartArea3.AxisY2.TitleFont = New System.Drawing.Font("MS UI Gothic", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ChartArea3.CursorX.IsUserEnabled = True
        ChartArea3.CursorX.IsUserSelectionEnabled = True
        ChartArea3.InnerPlotPosition.Auto = False
        ChartArea3.InnerPlotPosition.Height = 65.0!
        ChartArea3.InnerPlotPosition.Width = 85.0!
        ChartArea3.InnerPlotPosition.X = 7.0!
        ChartArea3.InnerPlotPosition.Y = 13.0!
        ChartArea3.Name = Me.AREA_PARAMETER
        ChartArea3.Position.Auto = False
        ChartArea3.Position.Height = 100.0!
        ChartArea3.Position.Width = 100.0!
        ChartArea4.AlignmentOrientation = System.Windows.Forms.DataVisualization.Charting.AreaAlignmentOrientations.None
        ChartArea4.AxisX.Crossing = 0.0R
        ChartArea4.AxisX.IntervalAutoMode = System.Windows.Forms.DataVisualization.Charting.IntervalAutoMode.VariableCount
        ChartArea4.AxisX.IsLabelAutoFit = False
        ChartArea4.AxisX.LabelStyle.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        ChartArea4.AxisX.LabelStyle.IsEndLabelVisible = False
        ChartArea4.AxisX.MajorGrid.LineDashStyle = System.Windows.Forms.DataVisualization.Charting.ChartDashStyle.Dot
        ChartArea4.AxisX.ScaleView.SmallScrollMinSize = 0.000001R
        ChartArea4.AxisX.TitleFont = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ChartArea4.AxisY.Crossing = 0.0R
        ChartArea4.AxisY.IntervalAutoMode = System.Windows.Forms.DataVisualization.Charting.IntervalAutoMode.VariableCount
        ChartArea4.AxisY.IsLabelAutoFit = False
        ChartArea4.AxisY.LabelStyle.Font = New System.Drawing.Font("MS UI Gothic", 8.0!, System.Drawing.FontStyle.Bold)
        ChartArea4.AxisY.MajorGrid.LineDashStyle = System.Windows.Forms.DataVisualization.Charting.ChartDashStyle.Dot
        ChartArea4.AxisY.ScaleView.SmallScrollMinSize = 0.000001R
        ChartArea4.AxisY.TitleFont = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ChartArea4.CursorX.IsUserEnabled = True
        ChartArea4.CursorX.IsUserSelectionEnabled = True
        ChartArea4.CursorY.IsUserEnabled = True
        ChartArea4.CursorY.IsUserSelectionEnabled = True
        ChartArea4.InnerPlotPosition.Auto = False
        ChartArea4.InnerPlotPosition.Height = 90.0!
        ChartArea4.InnerPlotPosition.Width = 78.6783!
        ChartArea4.InnerPlotPosition.X = 15.0!
        ChartArea4.InnerPlotPosition.Y = 3.0!
        ChartArea4.Name = Me.AREA_COLE2PLOT
        ChartArea4.Position.Auto = False
        ChartArea4.Position.Height = 100.0!
        ChartArea4.Position.Width = 100.0!
        Me.Chart1.ChartAreas.Add(ChartArea3)
        Me.Chart1.ChartAreas.Add(ChartArea4)
        Legend3.AutoFitMinFontSize = 10
        Legend3.Docking = System.Windows.Forms.DataVisualization.Charting.Docking.Bottom
        Legend3.Font = New System.Drawing.Font("MS UI Gothic", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Legend3.IsDockedInsideChartArea = False
        Legend3.IsTextAutoFit = False
        Legend3.Name = "Legend1"
        Legend3.TitleFont = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Chart1.Legends.Add(Legend3)
        Me.Chart1.Name = "Chart1"
        Me.Chart1.Palette = System.Windows.Forms.DataVisualization.Charting.ChartColorPalette.None
        Me.Chart1.PaletteCustomColors = New System.Drawing.Color() {System.Drawing.Color.Blue, System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))}
        Series6.ChartArea = Me.AREA_PARAMETER
        Series6.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Line
        Series6.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Series6.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Series6.Legend = "Legend1"
        Series6.Name = Me.SER_PARA1
        Series7.ChartArea = Me.AREA_PARAMETER
        Series7.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Line
        Series7.Color = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Series7.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Series7.Legend = "Legend1"
        Series7.Name = Me.SER_PARA2
        Series7.YAxisType = System.Windows.Forms.DataVisualization.Charting.AxisType.Secondary
        Series8.ChartArea = Me.AREA_PARAMETER
        Series8.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Line
        Series8.Color = System.Drawing.Color.Yellow
        Series8.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Series8.Legend = "Legend1"
        Series8.Name = Me.SER_PARA3
        Series9.ChartArea = Me.AREA_PARAMETER
        Series9.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Line
        Series9.Color = System.Drawing.Color.Cyan
        Series9.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Series9.Legend = "Legend1"
        Series9.Name = Me.SER_PARA4
        Series9.YAxisType = System.Windows.Forms.DataVisualization.Charting.AxisType.Secondary
        Series10.ChartArea = Me.AREA_COLE2PLOT
        Series10.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Point
        Series10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
        Series10.IsVisibleInLegend = False
        Series10.Legend = "Legend1"
        Series10.Name = Me.SER_COLE2PLOT
        Me.Chart1.Series.Add(Series6)
        Me.Chart1.Series.Add(Series7)
        Me.Chart1.Series.Add(Series8)
        Me.Chart1.Series.Add(Series9)
        Me.Chart1.Series.Add(Series10)
        '
        'TabPage2
        '
        resources.ApplyResources(Me.TabPage2, "TabPage2")
        Me.TabPage2.Controls.Add(Me.Dgv_ANA)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Dgv_ANA
        '
        resources.ApplyResources(Me.Dgv_ANA, "Dgv_ANA")
        Me.Dgv_ANA.AllowUserToAddRows = False
        Me.Dgv_ANA.AllowUserToDeleteRows = False
        Me.Dgv_ANA.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Dgv_ANA.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.No, Me.Source, Me.Parameter1, Me.Parameter2, Me.Parameter3, Me.Parameter4})
        Me.Dgv_ANA.Name = "Dgv_ANA"
        Me.Dgv_ANA.ReadOnly = True
        Me.Dgv_ANA.RowHeadersVisible = False
        Me.Dgv_ANA.RowTemplate.Height = 21
        Me.Dgv_ANA.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'No
        '
        resources.ApplyResources(Me.No, "No")
        Me.No.Name = "No"
        Me.No.ReadOnly = True
        Me.No.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'Source
        '
        resources.ApplyResources(Me.Source, "Source")
        Me.Source.Name = "Source"
        Me.Source.ReadOnly = True
        Me.Source.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'Parameter1
        '
        resources.ApplyResources(Me.Parameter1, "Parameter1")
        Me.Parameter1.Name = "Parameter1"
        Me.Parameter1.ReadOnly = True
        '
        'Parameter2
        '
        resources.ApplyResources(Me.Parameter2, "Parameter2")
        Me.Parameter2.Name = "Parameter2"
        Me.Parameter2.ReadOnly = True
        '
        'Parameter3
        '
        resources.ApplyResources(Me.Parameter3, "Parameter3")
        Me.Parameter3.Name = "Parameter3"
        Me.Parameter3.ReadOnly = True
        '
        'Parameter4
        '
        resources.ApplyResources(Me.Parameter4, "Parameter4")
        Me.Parameter4.Name = "Parameter4"
        Me.Parameter4.ReadOnly = True
        '
        'Btn_ANA_set
        '
        resources.ApplyResources(Me.Btn_ANA_set, "Btn_ANA_set")
        Me.Btn_ANA_set.Name = "Btn_ANA_set"
        Me.Btn_ANA_set.UseVisualStyleBackColor = True
        '
        'Btn_ANA_mode
        '
        resources.ApplyResources(Me.Btn_ANA_mode, "Btn_ANA_mode")
        Me.Btn_ANA_mode.Name = "Btn_ANA_mode"
        Me.Btn_ANA_mode.UseVisualStyleBackColor = True
        '
        'SaveFileDialog
        '
        resources.ApplyResources(Me.SaveFileDialog, "SaveFileDialog")
        '
        'Btn_ANA_save
        '
        resources.ApplyResources(Me.Btn_ANA_save, "Btn_ANA_save")
        Me.Btn_ANA_save.Name = "Btn_ANA_save"
        Me.Btn_ANA_save.UseVisualStyleBackColor = True
        '
        'Lbx_ANALYZER_AVE_V
        '
        resources.ApplyResources(Me.Lbx_ANALYZER_AVE_V, "Lbx_ANALYZER_AVE_V")
        Me.Lbx_ANALYZER_AVE_V.Name = "Lbx_ANALYZER_AVE_V"
        '
        'Lbx_ANALYZER_AVE_T
        '
        resources.ApplyResources(Me.Lbx_ANALYZER_AVE_T, "Lbx_ANALYZER_AVE_T")
        Me.Lbx_ANALYZER_AVE_T.Name = "Lbx_ANALYZER_AVE_T"
        '
        'Tbx_ANALYZER_AVE_V
        '
        resources.ApplyResources(Me.Tbx_ANALYZER_AVE_V, "Tbx_ANALYZER_AVE_V")
        Me.Tbx_ANALYZER_AVE_V.ForeColor = System.Drawing.Color.Blue
        Me.Tbx_ANALYZER_AVE_V.Name = "Tbx_ANALYZER_AVE_V"
        Me.Tbx_ANALYZER_AVE_V.ReadOnly = True
        '
        'Tbx_ANALYZER_AVE_T
        '
        resources.ApplyResources(Me.Tbx_ANALYZER_AVE_T, "Tbx_ANALYZER_AVE_T")
        Me.Tbx_ANALYZER_AVE_T.ForeColor = System.Drawing.Color.Blue
        Me.Tbx_ANALYZER_AVE_T.Name = "Tbx_ANALYZER_AVE_T"
        Me.Tbx_ANALYZER_AVE_T.ReadOnly = True
        '
        'Btn_ANA_Stop
        '
        resources.ApplyResources(Me.Btn_ANA_Stop, "Btn_ANA_Stop")
        Me.Btn_ANA_Stop.BackColor = System.Drawing.SystemColors.Control
        Me.Btn_ANA_Stop.ForeColor = System.Drawing.Color.Black
        Me.Btn_ANA_Stop.Name = "Btn_ANA_Stop"
        Me.Btn_ANA_Stop.UseVisualStyleBackColor = False
        '
        'Lbl_ANALYZER_FREQ
        '
        resources.ApplyResources(Me.Lbl_ANALYZER_FREQ, "Lbl_ANALYZER_FREQ")
        Me.Lbl_ANALYZER_FREQ.Name = "Lbl_ANALYZER_FREQ"
        '
        'Tbx_ANALYZER_FREQ
        '
        resources.ApplyResources(Me.Tbx_ANALYZER_FREQ, "Tbx_ANALYZER_FREQ")
        Me.Tbx_ANALYZER_FREQ.ForeColor = System.Drawing.Color.Blue
        Me.Tbx_ANALYZER_FREQ.Name = "Tbx_ANALYZER_FREQ"
        Me.Tbx_ANALYZER_FREQ.ReadOnly = True
        '
        'Btn_ANA_saveall
        '
        resources.ApplyResources(Me.Btn_ANA_saveall, "Btn_ANA_saveall")
        Me.Btn_ANA_saveall.Name = "Btn_ANA_saveall"
        Me.Btn_ANA_saveall.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Controls.Add(Me.Tbx_Analyzer_Mode)
        Me.Panel1.Controls.Add(Me.Cbx_Analyzer_DataNum)
        Me.Panel1.Controls.Add(Me.Lbl_Analyzer_Mode)
        Me.Panel1.Controls.Add(Me.Cbx_Analyzer_Func)
        Me.Panel1.Controls.Add(Me.Lbl_Analyzer_Func)
        Me.Panel1.Controls.Add(Me.Lbl_Analyzer_DataNum)
        Me.Panel1.Name = "Panel1"
        '
        'Tbx_Analyzer_Mode
        '
        resources.ApplyResources(Me.Tbx_Analyzer_Mode, "Tbx_Analyzer_Mode")
        Me.Tbx_Analyzer_Mode.Name = "Tbx_Analyzer_Mode"
        Me.Tbx_Analyzer_Mode.ReadOnly = True
        '
        'Cbx_Analyzer_DataNum
        '
        resources.ApplyResources(Me.Cbx_Analyzer_DataNum, "Cbx_Analyzer_DataNum")
        Me.Cbx_Analyzer_DataNum.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cbx_Analyzer_DataNum.FormattingEnabled = True
        Me.Cbx_Analyzer_DataNum.Name = "Cbx_Analyzer_DataNum"
        Me.Cbx_Analyzer_DataNum.SpinWheel = False
        '
        'Lbl_Analyzer_Mode
        '
        resources.ApplyResources(Me.Lbl_Analyzer_Mode, "Lbl_Analyzer_Mode")
        Me.Lbl_Analyzer_Mode.Name = "Lbl_Analyzer_Mode"
        '
        'Cbx_Analyzer_Func
        '
        resources.ApplyResources(Me.Cbx_Analyzer_Func, "Cbx_Analyzer_Func")
        Me.Cbx_Analyzer_Func.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cbx_Analyzer_Func.DropDownWidth = 150
        Me.Cbx_Analyzer_Func.FormattingEnabled = True
        Me.Cbx_Analyzer_Func.Name = "Cbx_Analyzer_Func"
        Me.Cbx_Analyzer_Func.SpinWheel = False
        '
        'Lbl_Analyzer_Func
        '
        resources.ApplyResources(Me.Lbl_Analyzer_Func, "Lbl_Analyzer_Func")
        Me.Lbl_Analyzer_Func.Name = "Lbl_Analyzer_Func"
        '
        'Lbl_Analyzer_DataNum
        '
        resources.ApplyResources(Me.Lbl_Analyzer_DataNum, "Lbl_Analyzer_DataNum")
        Me.Lbl_Analyzer_DataNum.Name = "Lbl_Analyzer_DataNum"
        '
        'Panel2
        '
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.Controls.Add(Me.lblDelaying)
        Me.Panel2.Controls.Add(Me.Btn_ANA_mode)
        Me.Panel2.Controls.Add(Me.Btn_ANA_set)
        Me.Panel2.Controls.Add(Me.Btn_ANA_trig)
        Me.Panel2.Controls.Add(Me.Btn_ANA_Stop)
        Me.Panel2.Controls.Add(Me.Tbx_ANALYZER_FREQ)
        Me.Panel2.Controls.Add(Me.Lbx_ANALYZER_ERR_NUM)
        Me.Panel2.Controls.Add(Me.Lbx_ANALYZER_ERR)
        Me.Panel2.Controls.Add(Me.Lbl_ANALYZER_FREQ)
        Me.Panel2.Controls.Add(Me.Lbx_ANALYZER_AVE_V)
        Me.Panel2.Controls.Add(Me.Tbx_ANALYZER_AVE_T)
        Me.Panel2.Controls.Add(Me.Lbx_ANALYZER_AVE_T)
        Me.Panel2.Controls.Add(Me.Tbx_ANALYZER_AVE_V)
        Me.Panel2.Name = "Panel2"
        '
        'lblDelaying
        '
        resources.ApplyResources(Me.lblDelaying, "lblDelaying")
        Me.lblDelaying.ForeColor = System.Drawing.Color.Red
        Me.lblDelaying.Name = "lblDelaying"
        '
        'Lbx_ANALYZER_ERR_NUM
        '
        resources.ApplyResources(Me.Lbx_ANALYZER_ERR_NUM, "Lbx_ANALYZER_ERR_NUM")
        Me.Lbx_ANALYZER_ERR_NUM.ForeColor = System.Drawing.Color.Red
        Me.Lbx_ANALYZER_ERR_NUM.Name = "Lbx_ANALYZER_ERR_NUM"
        '
        'Lbx_ANALYZER_ERR
        '
        resources.ApplyResources(Me.Lbx_ANALYZER_ERR, "Lbx_ANALYZER_ERR")
        Me.Lbx_ANALYZER_ERR.Name = "Lbx_ANALYZER_ERR"
        '
        'Panel3
        '
        resources.ApplyResources(Me.Panel3, "Panel3")
        Me.Panel3.Controls.Add(Me.btnImport)
        Me.Panel3.Controls.Add(Me.Btn_ANA_saveall)
        Me.Panel3.Controls.Add(Me.Btn_ANA_save)
        Me.Panel3.Controls.Add(Me.Btn_ANA_scale)
        Me.Panel3.Name = "Panel3"
        '
        'btnImport
        '
        resources.ApplyResources(Me.btnImport, "btnImport")
        Me.btnImport.Name = "btnImport"
        Me.btnImport.UseVisualStyleBackColor = True
        '
        'FileToolStripMenuItem
        '
        resources.ApplyResources(Me.FileToolStripMenuItem, "FileToolStripMenuItem")
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SaveAsToolStripMenuItem, Me.SaveZViewToolStripMenuItem, Me.SaveAllToolStripMenuItem, Me.ExitAnalyzerToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        '
        'SaveAsToolStripMenuItem
        '
        resources.ApplyResources(Me.SaveAsToolStripMenuItem, "SaveAsToolStripMenuItem")
        Me.SaveAsToolStripMenuItem.Name = "SaveAsToolStripMenuItem"
        '
        'SaveZViewToolStripMenuItem
        '
        resources.ApplyResources(Me.SaveZViewToolStripMenuItem, "SaveZViewToolStripMenuItem")
        Me.SaveZViewToolStripMenuItem.Name = "SaveZViewToolStripMenuItem"
        '
        'SaveAllToolStripMenuItem
        '
        resources.ApplyResources(Me.SaveAllToolStripMenuItem, "SaveAllToolStripMenuItem")
        Me.SaveAllToolStripMenuItem.Name = "SaveAllToolStripMenuItem"
        '
        'ExitAnalyzerToolStripMenuItem
        '
        resources.ApplyResources(Me.ExitAnalyzerToolStripMenuItem, "ExitAnalyzerToolStripMenuItem")
        Me.ExitAnalyzerToolStripMenuItem.Name = "ExitAnalyzerToolStripMenuItem"
        '
        'AnalyzeToolStripMenuItem
        '
        resources.ApplyResources(Me.AnalyzeToolStripMenuItem, "AnalyzeToolStripMenuItem")
        Me.AnalyzeToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Cole2PlotToolStripMenuItem, Me.ParameterToolStripMenuItem})
        Me.AnalyzeToolStripMenuItem.Name = "AnalyzeToolStripMenuItem"
        '
        'Cole2PlotToolStripMenuItem
        '
        resources.ApplyResources(Me.Cole2PlotToolStripMenuItem, "Cole2PlotToolStripMenuItem")
        Me.Cole2PlotToolStripMenuItem.Name = "Cole2PlotToolStripMenuItem"
        '
        'ParameterToolStripMenuItem
        '
        resources.ApplyResources(Me.ParameterToolStripMenuItem, "ParameterToolStripMenuItem")
        Me.ParameterToolStripMenuItem.Name = "ParameterToolStripMenuItem"
        '
        'ToolToolStripMenuItem
        '
        resources.ApplyResources(Me.ToolToolStripMenuItem, "ToolToolStripMenuItem")
        Me.ToolToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GraphSetToolStripMenuItem})
        Me.ToolToolStripMenuItem.Name = "ToolToolStripMenuItem"
        '
        'GraphSetToolStripMenuItem
        '
        resources.ApplyResources(Me.GraphSetToolStripMenuItem, "GraphSetToolStripMenuItem")
        Me.GraphSetToolStripMenuItem.Name = "GraphSetToolStripMenuItem"
        '
        'MenuStrip1
        '
        resources.ApplyResources(Me.MenuStrip1, "MenuStrip1")
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.AnalyzeToolStripMenuItem, Me.ToolToolStripMenuItem})
        Me.MenuStrip1.Name = "MenuStrip1"
        '
        'Form_Analyzer
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Tab_ANA)
        Me.Controls.Add(Me.MenuStrip1)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form_Analyzer"
        Me.Tab_ANA.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        CType(Me.Chart1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        CType(Me.Dgv_ANA, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
