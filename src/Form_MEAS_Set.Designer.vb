<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_MEAS_Set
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_MEAS_Set))
        Me.Btn_MEAS_set_OK = New System.Windows.Forms.Button()
        Me.Btn_MEAS_set_Cancel = New System.Windows.Forms.Button()
        Me.Lbl_MEAS_SPEED_Z = New System.Windows.Forms.Label()
        Me.Lbl_MEAS_FREQ = New System.Windows.Forms.Label()
        Me.Lbl_MEAS_AVG = New System.Windows.Forms.Label()
        Me.Lbl_MEAS_RANGE = New System.Windows.Forms.Label()
        Me.Lbl_MEAS_FREQ_unit = New System.Windows.Forms.Label()
        Me.Cbx_MEAS_RANGE = New System.Windows.Forms.ComboBox()
        Me.Cbx_MEAS_SPEED_Z = New System.Windows.Forms.ComboBox()
        Me.Tbx_MEAS_FREQ = New System.Windows.Forms.TextBox()
        Me.Nbx_MEAS_AVG = New System.Windows.Forms.NumericUpDown()
        Me.Lbl_MEAS_SPEED_V = New System.Windows.Forms.Label()
        Me.Cbx_MEAS_SPEED_V = New System.Windows.Forms.ComboBox()
        Me.Lbl_MEAS_FUNC = New System.Windows.Forms.Label()
        Me.Tbx_MEAS_FUNC = New System.Windows.Forms.TextBox()
        Me.Gbx_MEAS_set = New System.Windows.Forms.GroupBox()
        Me.Cbx_MEAS_RANGE_V = New System.Windows.Forms.ComboBox()
        Me.Lbl_MEAS_RANGE_V = New System.Windows.Forms.Label()
        CType(Me.Nbx_MEAS_AVG, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Gbx_MEAS_set.SuspendLayout()
        Me.SuspendLayout()
        '
        'Btn_MEAS_set_OK
        '
        resources.ApplyResources(Me.Btn_MEAS_set_OK, "Btn_MEAS_set_OK")
        Me.Btn_MEAS_set_OK.Name = "Btn_MEAS_set_OK"
        Me.Btn_MEAS_set_OK.UseVisualStyleBackColor = True
        '
        'Btn_MEAS_set_Cancel
        '
        resources.ApplyResources(Me.Btn_MEAS_set_Cancel, "Btn_MEAS_set_Cancel")
        Me.Btn_MEAS_set_Cancel.Name = "Btn_MEAS_set_Cancel"
        Me.Btn_MEAS_set_Cancel.UseVisualStyleBackColor = True
        '
        'Lbl_MEAS_SPEED_Z
        '
        resources.ApplyResources(Me.Lbl_MEAS_SPEED_Z, "Lbl_MEAS_SPEED_Z")
        Me.Lbl_MEAS_SPEED_Z.Name = "Lbl_MEAS_SPEED_Z"
        '
        'Lbl_MEAS_FREQ
        '
        resources.ApplyResources(Me.Lbl_MEAS_FREQ, "Lbl_MEAS_FREQ")
        Me.Lbl_MEAS_FREQ.Name = "Lbl_MEAS_FREQ"
        '
        'Lbl_MEAS_AVG
        '
        resources.ApplyResources(Me.Lbl_MEAS_AVG, "Lbl_MEAS_AVG")
        Me.Lbl_MEAS_AVG.Name = "Lbl_MEAS_AVG"
        '
        'Lbl_MEAS_RANGE
        '
        resources.ApplyResources(Me.Lbl_MEAS_RANGE, "Lbl_MEAS_RANGE")
        Me.Lbl_MEAS_RANGE.Name = "Lbl_MEAS_RANGE"
        '
        'Lbl_MEAS_FREQ_unit
        '
        resources.ApplyResources(Me.Lbl_MEAS_FREQ_unit, "Lbl_MEAS_FREQ_unit")
        Me.Lbl_MEAS_FREQ_unit.Name = "Lbl_MEAS_FREQ_unit"
        '
        'Cbx_MEAS_RANGE
        '
        resources.ApplyResources(Me.Cbx_MEAS_RANGE, "Cbx_MEAS_RANGE")
        Me.Cbx_MEAS_RANGE.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cbx_MEAS_RANGE.FormattingEnabled = True
        Me.Cbx_MEAS_RANGE.Name = "Cbx_MEAS_RANGE"
        '
        'Cbx_MEAS_SPEED_Z
        '
        resources.ApplyResources(Me.Cbx_MEAS_SPEED_Z, "Cbx_MEAS_SPEED_Z")
        Me.Cbx_MEAS_SPEED_Z.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cbx_MEAS_SPEED_Z.FormattingEnabled = True
        Me.Cbx_MEAS_SPEED_Z.Name = "Cbx_MEAS_SPEED_Z"
        '
        'Tbx_MEAS_FREQ
        '
        resources.ApplyResources(Me.Tbx_MEAS_FREQ, "Tbx_MEAS_FREQ")
        Me.Tbx_MEAS_FREQ.Name = "Tbx_MEAS_FREQ"
        '
        'Nbx_MEAS_AVG
        '
        resources.ApplyResources(Me.Nbx_MEAS_AVG, "Nbx_MEAS_AVG")
        Me.Nbx_MEAS_AVG.Maximum = New Decimal(New Integer() {256, 0, 0, 0})
        Me.Nbx_MEAS_AVG.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.Nbx_MEAS_AVG.Name = "Nbx_MEAS_AVG"
        Me.Nbx_MEAS_AVG.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Lbl_MEAS_SPEED_V
        '
        resources.ApplyResources(Me.Lbl_MEAS_SPEED_V, "Lbl_MEAS_SPEED_V")
        Me.Lbl_MEAS_SPEED_V.Name = "Lbl_MEAS_SPEED_V"
        '
        'Cbx_MEAS_SPEED_V
        '
        resources.ApplyResources(Me.Cbx_MEAS_SPEED_V, "Cbx_MEAS_SPEED_V")
        Me.Cbx_MEAS_SPEED_V.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cbx_MEAS_SPEED_V.FormattingEnabled = True
        Me.Cbx_MEAS_SPEED_V.Name = "Cbx_MEAS_SPEED_V"
        '
        'Lbl_MEAS_FUNC
        '
        resources.ApplyResources(Me.Lbl_MEAS_FUNC, "Lbl_MEAS_FUNC")
        Me.Lbl_MEAS_FUNC.Name = "Lbl_MEAS_FUNC"
        '
        'Tbx_MEAS_FUNC
        '
        resources.ApplyResources(Me.Tbx_MEAS_FUNC, "Tbx_MEAS_FUNC")
        Me.Tbx_MEAS_FUNC.Name = "Tbx_MEAS_FUNC"
        Me.Tbx_MEAS_FUNC.ReadOnly = True
        '
        'Gbx_MEAS_set
        '
        resources.ApplyResources(Me.Gbx_MEAS_set, "Gbx_MEAS_set")
        Me.Gbx_MEAS_set.Controls.Add(Me.Tbx_MEAS_FUNC)
        Me.Gbx_MEAS_set.Controls.Add(Me.Lbl_MEAS_FUNC)
        Me.Gbx_MEAS_set.Controls.Add(Me.Cbx_MEAS_SPEED_V)
        Me.Gbx_MEAS_set.Controls.Add(Me.Lbl_MEAS_SPEED_V)
        Me.Gbx_MEAS_set.Controls.Add(Me.Nbx_MEAS_AVG)
        Me.Gbx_MEAS_set.Controls.Add(Me.Tbx_MEAS_FREQ)
        Me.Gbx_MEAS_set.Controls.Add(Me.Cbx_MEAS_SPEED_Z)
        Me.Gbx_MEAS_set.Controls.Add(Me.Cbx_MEAS_RANGE_V)
        Me.Gbx_MEAS_set.Controls.Add(Me.Cbx_MEAS_RANGE)
        Me.Gbx_MEAS_set.Controls.Add(Me.Lbl_MEAS_FREQ_unit)
        Me.Gbx_MEAS_set.Controls.Add(Me.Lbl_MEAS_RANGE_V)
        Me.Gbx_MEAS_set.Controls.Add(Me.Lbl_MEAS_RANGE)
        Me.Gbx_MEAS_set.Controls.Add(Me.Lbl_MEAS_AVG)
        Me.Gbx_MEAS_set.Controls.Add(Me.Lbl_MEAS_FREQ)
        Me.Gbx_MEAS_set.Controls.Add(Me.Lbl_MEAS_SPEED_Z)
        Me.Gbx_MEAS_set.Name = "Gbx_MEAS_set"
        Me.Gbx_MEAS_set.TabStop = False
        '
        'Cbx_MEAS_RANGE_V
        '
        resources.ApplyResources(Me.Cbx_MEAS_RANGE_V, "Cbx_MEAS_RANGE_V")
        Me.Cbx_MEAS_RANGE_V.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cbx_MEAS_RANGE_V.FormattingEnabled = True
        Me.Cbx_MEAS_RANGE_V.Name = "Cbx_MEAS_RANGE_V"
        '
        'Lbl_MEAS_RANGE_V
        '
        resources.ApplyResources(Me.Lbl_MEAS_RANGE_V, "Lbl_MEAS_RANGE_V")
        Me.Lbl_MEAS_RANGE_V.Name = "Lbl_MEAS_RANGE_V"
        '
        'Form_MEAS_Set
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ControlBox = False
        Me.Controls.Add(Me.Btn_MEAS_set_OK)
        Me.Controls.Add(Me.Btn_MEAS_set_Cancel)
        Me.Controls.Add(Me.Gbx_MEAS_set)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form_MEAS_Set"
        Me.ShowInTaskbar = False
        CType(Me.Nbx_MEAS_AVG, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Gbx_MEAS_set.ResumeLayout(False)
        Me.Gbx_MEAS_set.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Btn_MEAS_set_OK As System.Windows.Forms.Button
    Friend WithEvents Btn_MEAS_set_Cancel As System.Windows.Forms.Button
    Friend WithEvents Lbl_MEAS_SPEED_Z As System.Windows.Forms.Label
    Friend WithEvents Lbl_MEAS_FREQ As System.Windows.Forms.Label
    Friend WithEvents Lbl_MEAS_AVG As System.Windows.Forms.Label
    Friend WithEvents Lbl_MEAS_RANGE As System.Windows.Forms.Label
    Friend WithEvents Lbl_MEAS_FREQ_unit As System.Windows.Forms.Label
    Friend WithEvents Cbx_MEAS_RANGE As System.Windows.Forms.ComboBox
    Friend WithEvents Cbx_MEAS_SPEED_Z As System.Windows.Forms.ComboBox
    Friend WithEvents Tbx_MEAS_FREQ As System.Windows.Forms.TextBox
    Friend WithEvents Nbx_MEAS_AVG As System.Windows.Forms.NumericUpDown
    Friend WithEvents Lbl_MEAS_SPEED_V As System.Windows.Forms.Label
    Friend WithEvents Cbx_MEAS_SPEED_V As System.Windows.Forms.ComboBox
    Friend WithEvents Lbl_MEAS_FUNC As System.Windows.Forms.Label
    Friend WithEvents Tbx_MEAS_FUNC As System.Windows.Forms.TextBox
    Friend WithEvents Gbx_MEAS_set As System.Windows.Forms.GroupBox
    Friend WithEvents Lbl_MEAS_RANGE_V As System.Windows.Forms.Label
    Friend WithEvents Cbx_MEAS_RANGE_V As System.Windows.Forms.ComboBox

End Class
