<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_MEAS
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_MEAS))
        Me.Gbx_BASIC_set = New System.Windows.Forms.GroupBox()
        Me.Tbx_MEAS_FUNC = New System.Windows.Forms.TextBox()
        Me.Lbl_MEAS_FUNC = New System.Windows.Forms.Label()
        Me.Tbx_MEAS_SPEED_Z = New System.Windows.Forms.TextBox()
        Me.Lbl_MEAS_SPEED_Z = New System.Windows.Forms.Label()
        Me.Tbx_MEAS_AVG = New System.Windows.Forms.TextBox()
        Me.Tbx_MEAS_SPEED_V = New System.Windows.Forms.TextBox()
        Me.Tbx_MEAS_RANGE_V = New System.Windows.Forms.TextBox()
        Me.Tbx_MEAS_RANGE = New System.Windows.Forms.TextBox()
        Me.Lbl_MEAS_RANGE_V = New System.Windows.Forms.Label()
        Me.Lbl_MEAS_RANGE = New System.Windows.Forms.Label()
        Me.Tbx_MEAS_FREQ = New System.Windows.Forms.TextBox()
        Me.Lbl_MEAS_AVG = New System.Windows.Forms.Label()
        Me.Lbl_MEAS_FREQ = New System.Windows.Forms.Label()
        Me.Lbl_MEAS_SPEED_V = New System.Windows.Forms.Label()
        Me.Btn_MEAS_para1 = New System.Windows.Forms.Button()
        Me.Btn_MEAS_para2 = New System.Windows.Forms.Button()
        Me.Btn_MEAS_para4 = New System.Windows.Forms.Button()
        Me.Btn_MEAS_para3 = New System.Windows.Forms.Button()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitLCRToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MeasureToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SweepMeasurementToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IntervalMeasurementToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AcquirePressingEnterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.StartTestMeasurementToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CommandToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SendArbitraryCommandToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Btn_MEAS_mode = New System.Windows.Forms.Button()
        Me.Btn_MEAS_set = New System.Windows.Forms.Button()
        Me.Tbx_MEAS_para1 = New System.Windows.Forms.TextBox()
        Me.Tbx_MEAS_para2 = New System.Windows.Forms.TextBox()
        Me.Tbx_MEAS_para3 = New System.Windows.Forms.TextBox()
        Me.Tbx_MEAS_para4 = New System.Windows.Forms.TextBox()
        Me.Tmr_meas = New System.Windows.Forms.Timer(Me.components)
        Me.Btn_MEAS_trig = New System.Windows.Forms.Button()
        Me.Lbl_MEAS_FUNC_Set = New System.Windows.Forms.Label()
        Me.Tmr_Abort = New System.Windows.Forms.Timer(Me.components)
        Me.Cbx_Meas_FUNC_Set = New ComboBoxExLib.ComboBoxEx()
        Me.Gbx_BASIC_set.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Gbx_BASIC_set
        '
        resources.ApplyResources(Me.Gbx_BASIC_set, "Gbx_BASIC_set")
        Me.Gbx_BASIC_set.Controls.Add(Me.Tbx_MEAS_FUNC)
        Me.Gbx_BASIC_set.Controls.Add(Me.Lbl_MEAS_FUNC)
        Me.Gbx_BASIC_set.Controls.Add(Me.Tbx_MEAS_SPEED_Z)
        Me.Gbx_BASIC_set.Controls.Add(Me.Lbl_MEAS_SPEED_Z)
        Me.Gbx_BASIC_set.Controls.Add(Me.Tbx_MEAS_AVG)
        Me.Gbx_BASIC_set.Controls.Add(Me.Tbx_MEAS_SPEED_V)
        Me.Gbx_BASIC_set.Controls.Add(Me.Tbx_MEAS_RANGE_V)
        Me.Gbx_BASIC_set.Controls.Add(Me.Tbx_MEAS_RANGE)
        Me.Gbx_BASIC_set.Controls.Add(Me.Lbl_MEAS_RANGE_V)
        Me.Gbx_BASIC_set.Controls.Add(Me.Lbl_MEAS_RANGE)
        Me.Gbx_BASIC_set.Controls.Add(Me.Tbx_MEAS_FREQ)
        Me.Gbx_BASIC_set.Controls.Add(Me.Lbl_MEAS_AVG)
        Me.Gbx_BASIC_set.Controls.Add(Me.Lbl_MEAS_FREQ)
        Me.Gbx_BASIC_set.Controls.Add(Me.Lbl_MEAS_SPEED_V)
        Me.Gbx_BASIC_set.Name = "Gbx_BASIC_set"
        Me.Gbx_BASIC_set.TabStop = False
        '
        'Tbx_MEAS_FUNC
        '
        resources.ApplyResources(Me.Tbx_MEAS_FUNC, "Tbx_MEAS_FUNC")
        Me.Tbx_MEAS_FUNC.Name = "Tbx_MEAS_FUNC"
        Me.Tbx_MEAS_FUNC.ReadOnly = True
        Me.Tbx_MEAS_FUNC.TabStop = False
        '
        'Lbl_MEAS_FUNC
        '
        resources.ApplyResources(Me.Lbl_MEAS_FUNC, "Lbl_MEAS_FUNC")
        Me.Lbl_MEAS_FUNC.Name = "Lbl_MEAS_FUNC"
        '
        'Tbx_MEAS_SPEED_Z
        '
        resources.ApplyResources(Me.Tbx_MEAS_SPEED_Z, "Tbx_MEAS_SPEED_Z")
        Me.Tbx_MEAS_SPEED_Z.Name = "Tbx_MEAS_SPEED_Z"
        Me.Tbx_MEAS_SPEED_Z.ReadOnly = True
        Me.Tbx_MEAS_SPEED_Z.TabStop = False
        '
        'Lbl_MEAS_SPEED_Z
        '
        resources.ApplyResources(Me.Lbl_MEAS_SPEED_Z, "Lbl_MEAS_SPEED_Z")
        Me.Lbl_MEAS_SPEED_Z.Name = "Lbl_MEAS_SPEED_Z"
        '
        'Tbx_MEAS_AVG
        '
        resources.ApplyResources(Me.Tbx_MEAS_AVG, "Tbx_MEAS_AVG")
        Me.Tbx_MEAS_AVG.Name = "Tbx_MEAS_AVG"
        Me.Tbx_MEAS_AVG.ReadOnly = True
        Me.Tbx_MEAS_AVG.TabStop = False
        '
        'Tbx_MEAS_SPEED_V
        '
        resources.ApplyResources(Me.Tbx_MEAS_SPEED_V, "Tbx_MEAS_SPEED_V")
        Me.Tbx_MEAS_SPEED_V.Name = "Tbx_MEAS_SPEED_V"
        Me.Tbx_MEAS_SPEED_V.ReadOnly = True
        Me.Tbx_MEAS_SPEED_V.TabStop = False
        '
        'Tbx_MEAS_RANGE_V
        '
        resources.ApplyResources(Me.Tbx_MEAS_RANGE_V, "Tbx_MEAS_RANGE_V")
        Me.Tbx_MEAS_RANGE_V.Name = "Tbx_MEAS_RANGE_V"
        Me.Tbx_MEAS_RANGE_V.ReadOnly = True
        Me.Tbx_MEAS_RANGE_V.TabStop = False
        '
        'Tbx_MEAS_RANGE
        '
        resources.ApplyResources(Me.Tbx_MEAS_RANGE, "Tbx_MEAS_RANGE")
        Me.Tbx_MEAS_RANGE.Name = "Tbx_MEAS_RANGE"
        Me.Tbx_MEAS_RANGE.ReadOnly = True
        Me.Tbx_MEAS_RANGE.TabStop = False
        '
        'Lbl_MEAS_RANGE_V
        '
        resources.ApplyResources(Me.Lbl_MEAS_RANGE_V, "Lbl_MEAS_RANGE_V")
        Me.Lbl_MEAS_RANGE_V.Name = "Lbl_MEAS_RANGE_V"
        '
        'Lbl_MEAS_RANGE
        '
        resources.ApplyResources(Me.Lbl_MEAS_RANGE, "Lbl_MEAS_RANGE")
        Me.Lbl_MEAS_RANGE.Name = "Lbl_MEAS_RANGE"
        '
        'Tbx_MEAS_FREQ
        '
        resources.ApplyResources(Me.Tbx_MEAS_FREQ, "Tbx_MEAS_FREQ")
        Me.Tbx_MEAS_FREQ.Name = "Tbx_MEAS_FREQ"
        Me.Tbx_MEAS_FREQ.ReadOnly = True
        Me.Tbx_MEAS_FREQ.TabStop = False
        '
        'Lbl_MEAS_AVG
        '
        resources.ApplyResources(Me.Lbl_MEAS_AVG, "Lbl_MEAS_AVG")
        Me.Lbl_MEAS_AVG.Name = "Lbl_MEAS_AVG"
        '
        'Lbl_MEAS_FREQ
        '
        resources.ApplyResources(Me.Lbl_MEAS_FREQ, "Lbl_MEAS_FREQ")
        Me.Lbl_MEAS_FREQ.Name = "Lbl_MEAS_FREQ"
        '
        'Lbl_MEAS_SPEED_V
        '
        resources.ApplyResources(Me.Lbl_MEAS_SPEED_V, "Lbl_MEAS_SPEED_V")
        Me.Lbl_MEAS_SPEED_V.Name = "Lbl_MEAS_SPEED_V"
        '
        'Btn_MEAS_para1
        '
        resources.ApplyResources(Me.Btn_MEAS_para1, "Btn_MEAS_para1")
        Me.Btn_MEAS_para1.Name = "Btn_MEAS_para1"
        Me.Btn_MEAS_para1.UseVisualStyleBackColor = True
        '
        'Btn_MEAS_para2
        '
        resources.ApplyResources(Me.Btn_MEAS_para2, "Btn_MEAS_para2")
        Me.Btn_MEAS_para2.Name = "Btn_MEAS_para2"
        Me.Btn_MEAS_para2.UseVisualStyleBackColor = True
        '
        'Btn_MEAS_para4
        '
        resources.ApplyResources(Me.Btn_MEAS_para4, "Btn_MEAS_para4")
        Me.Btn_MEAS_para4.Name = "Btn_MEAS_para4"
        Me.Btn_MEAS_para4.UseVisualStyleBackColor = True
        '
        'Btn_MEAS_para3
        '
        resources.ApplyResources(Me.Btn_MEAS_para3, "Btn_MEAS_para3")
        Me.Btn_MEAS_para3.Name = "Btn_MEAS_para3"
        Me.Btn_MEAS_para3.UseVisualStyleBackColor = True
        '
        'MenuStrip1
        '
        resources.ApplyResources(Me.MenuStrip1, "MenuStrip1")
        Me.MenuStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.MeasureToolStripMenuItem, Me.CommandToolStripMenuItem})
        Me.MenuStrip1.Name = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        resources.ApplyResources(Me.FileToolStripMenuItem, "FileToolStripMenuItem")
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExitLCRToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        '
        'ExitLCRToolStripMenuItem
        '
        resources.ApplyResources(Me.ExitLCRToolStripMenuItem, "ExitLCRToolStripMenuItem")
        Me.ExitLCRToolStripMenuItem.Name = "ExitLCRToolStripMenuItem"
        '
        'MeasureToolStripMenuItem
        '
        resources.ApplyResources(Me.MeasureToolStripMenuItem, "MeasureToolStripMenuItem")
        Me.MeasureToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SweepMeasurementToolStripMenuItem, Me.IntervalMeasurementToolStripMenuItem, Me.AcquirePressingEnterToolStripMenuItem, Me.ToolStripSeparator1, Me.StartTestMeasurementToolStripMenuItem})
        Me.MeasureToolStripMenuItem.Name = "MeasureToolStripMenuItem"
        '
        'SweepMeasurementToolStripMenuItem
        '
        resources.ApplyResources(Me.SweepMeasurementToolStripMenuItem, "SweepMeasurementToolStripMenuItem")
        Me.SweepMeasurementToolStripMenuItem.Name = "SweepMeasurementToolStripMenuItem"
        '
        'IntervalMeasurementToolStripMenuItem
        '
        resources.ApplyResources(Me.IntervalMeasurementToolStripMenuItem, "IntervalMeasurementToolStripMenuItem")
        Me.IntervalMeasurementToolStripMenuItem.Name = "IntervalMeasurementToolStripMenuItem"
        '
        'AcquirePressingEnterToolStripMenuItem
        '
        resources.ApplyResources(Me.AcquirePressingEnterToolStripMenuItem, "AcquirePressingEnterToolStripMenuItem")
        Me.AcquirePressingEnterToolStripMenuItem.Name = "AcquirePressingEnterToolStripMenuItem"
        '
        'ToolStripSeparator1
        '
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        '
        'StartTestMeasurementToolStripMenuItem
        '
        resources.ApplyResources(Me.StartTestMeasurementToolStripMenuItem, "StartTestMeasurementToolStripMenuItem")
        Me.StartTestMeasurementToolStripMenuItem.Name = "StartTestMeasurementToolStripMenuItem"
        '
        'CommandToolStripMenuItem
        '
        resources.ApplyResources(Me.CommandToolStripMenuItem, "CommandToolStripMenuItem")
        Me.CommandToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SendArbitraryCommandToolStripMenuItem})
        Me.CommandToolStripMenuItem.Name = "CommandToolStripMenuItem"
        '
        'SendArbitraryCommandToolStripMenuItem
        '
        resources.ApplyResources(Me.SendArbitraryCommandToolStripMenuItem, "SendArbitraryCommandToolStripMenuItem")
        Me.SendArbitraryCommandToolStripMenuItem.Name = "SendArbitraryCommandToolStripMenuItem"
        '
        'Btn_MEAS_mode
        '
        resources.ApplyResources(Me.Btn_MEAS_mode, "Btn_MEAS_mode")
        Me.Btn_MEAS_mode.Name = "Btn_MEAS_mode"
        Me.Btn_MEAS_mode.UseVisualStyleBackColor = True
        '
        'Btn_MEAS_set
        '
        resources.ApplyResources(Me.Btn_MEAS_set, "Btn_MEAS_set")
        Me.Btn_MEAS_set.Name = "Btn_MEAS_set"
        Me.Btn_MEAS_set.UseVisualStyleBackColor = True
        '
        'Tbx_MEAS_para1
        '
        resources.ApplyResources(Me.Tbx_MEAS_para1, "Tbx_MEAS_para1")
        Me.Tbx_MEAS_para1.Name = "Tbx_MEAS_para1"
        Me.Tbx_MEAS_para1.ReadOnly = True
        Me.Tbx_MEAS_para1.TabStop = False
        '
        'Tbx_MEAS_para2
        '
        resources.ApplyResources(Me.Tbx_MEAS_para2, "Tbx_MEAS_para2")
        Me.Tbx_MEAS_para2.Name = "Tbx_MEAS_para2"
        Me.Tbx_MEAS_para2.ReadOnly = True
        Me.Tbx_MEAS_para2.TabStop = False
        '
        'Tbx_MEAS_para3
        '
        resources.ApplyResources(Me.Tbx_MEAS_para3, "Tbx_MEAS_para3")
        Me.Tbx_MEAS_para3.Name = "Tbx_MEAS_para3"
        Me.Tbx_MEAS_para3.ReadOnly = True
        Me.Tbx_MEAS_para3.TabStop = False
        '
        'Tbx_MEAS_para4
        '
        resources.ApplyResources(Me.Tbx_MEAS_para4, "Tbx_MEAS_para4")
        Me.Tbx_MEAS_para4.Name = "Tbx_MEAS_para4"
        Me.Tbx_MEAS_para4.ReadOnly = True
        Me.Tbx_MEAS_para4.TabStop = False
        '
        'Tmr_meas
        '
        '
        'Btn_MEAS_trig
        '
        resources.ApplyResources(Me.Btn_MEAS_trig, "Btn_MEAS_trig")
        Me.Btn_MEAS_trig.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Btn_MEAS_trig.Name = "Btn_MEAS_trig"
        Me.Btn_MEAS_trig.UseVisualStyleBackColor = False
        '
        'Lbl_MEAS_FUNC_Set
        '
        resources.ApplyResources(Me.Lbl_MEAS_FUNC_Set, "Lbl_MEAS_FUNC_Set")
        Me.Lbl_MEAS_FUNC_Set.Name = "Lbl_MEAS_FUNC_Set"
        '
        'Tmr_Abort
        '
        Me.Tmr_Abort.Interval = 1
        '
        'Cbx_Meas_FUNC_Set
        '
        resources.ApplyResources(Me.Cbx_Meas_FUNC_Set, "Cbx_Meas_FUNC_Set")
        Me.Cbx_Meas_FUNC_Set.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cbx_Meas_FUNC_Set.FormattingEnabled = True
        Me.Cbx_Meas_FUNC_Set.Name = "Cbx_Meas_FUNC_Set"
        Me.Cbx_Meas_FUNC_Set.SpinWheel = False
        '
        'Form_MEAS
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ControlBox = False
        Me.Controls.Add(Me.Cbx_Meas_FUNC_Set)
        Me.Controls.Add(Me.Lbl_MEAS_FUNC_Set)
        Me.Controls.Add(Me.Btn_MEAS_trig)
        Me.Controls.Add(Me.Tbx_MEAS_para4)
        Me.Controls.Add(Me.Tbx_MEAS_para3)
        Me.Controls.Add(Me.Tbx_MEAS_para2)
        Me.Controls.Add(Me.Tbx_MEAS_para1)
        Me.Controls.Add(Me.Btn_MEAS_set)
        Me.Controls.Add(Me.Btn_MEAS_mode)
        Me.Controls.Add(Me.Btn_MEAS_para3)
        Me.Controls.Add(Me.Btn_MEAS_para4)
        Me.Controls.Add(Me.Btn_MEAS_para2)
        Me.Controls.Add(Me.Btn_MEAS_para1)
        Me.Controls.Add(Me.Gbx_BASIC_set)
        Me.Controls.Add(Me.MenuStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form_MEAS"
        Me.Gbx_BASIC_set.ResumeLayout(False)
        Me.Gbx_BASIC_set.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Gbx_BASIC_set As System.Windows.Forms.GroupBox
    Friend WithEvents Btn_MEAS_para1 As System.Windows.Forms.Button
    Friend WithEvents Btn_MEAS_para2 As System.Windows.Forms.Button
    Friend WithEvents Btn_MEAS_para4 As System.Windows.Forms.Button
    Friend WithEvents Btn_MEAS_para3 As System.Windows.Forms.Button
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents Btn_MEAS_mode As System.Windows.Forms.Button
    Friend WithEvents Btn_MEAS_set As System.Windows.Forms.Button
    Friend WithEvents Tbx_MEAS_para1 As System.Windows.Forms.TextBox
    Friend WithEvents Tbx_MEAS_para2 As System.Windows.Forms.TextBox
    Friend WithEvents Tbx_MEAS_para3 As System.Windows.Forms.TextBox
    Friend WithEvents Tbx_MEAS_para4 As System.Windows.Forms.TextBox
    Friend WithEvents Tmr_meas As System.Windows.Forms.Timer
    Friend WithEvents Lbl_MEAS_AVG As System.Windows.Forms.Label
    Friend WithEvents Lbl_MEAS_SPEED_V As System.Windows.Forms.Label
    Friend WithEvents Lbl_MEAS_FREQ As System.Windows.Forms.Label
    Friend WithEvents Tbx_MEAS_FREQ As System.Windows.Forms.TextBox
    Friend WithEvents Lbl_MEAS_RANGE As System.Windows.Forms.Label
    Friend WithEvents Tbx_MEAS_RANGE As System.Windows.Forms.TextBox
    Friend WithEvents Tbx_MEAS_AVG As System.Windows.Forms.TextBox
    Friend WithEvents Tbx_MEAS_SPEED_V As System.Windows.Forms.TextBox
    Friend WithEvents Btn_MEAS_trig As System.Windows.Forms.Button
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitLCRToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MeasureToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IntervalMeasurementToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StartTestMeasurementToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SweepMeasurementToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AcquirePressingEnterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CommandToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SendArbitraryCommandToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Tbx_MEAS_SPEED_Z As System.Windows.Forms.TextBox
    Friend WithEvents Lbl_MEAS_SPEED_Z As System.Windows.Forms.Label
    Friend WithEvents Tbx_MEAS_FUNC As System.Windows.Forms.TextBox
    Friend WithEvents Lbl_MEAS_FUNC As System.Windows.Forms.Label
    Friend WithEvents Lbl_MEAS_FUNC_Set As System.Windows.Forms.Label
    Friend WithEvents Tmr_Abort As System.Windows.Forms.Timer
    Friend WithEvents Cbx_Meas_FUNC_Set As ComboBoxExLib.ComboBoxEx
    Friend WithEvents Tbx_MEAS_RANGE_V As System.Windows.Forms.TextBox
    Friend WithEvents Lbl_MEAS_RANGE_V As System.Windows.Forms.Label
End Class
