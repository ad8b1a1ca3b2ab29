<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_MEAS_SweepPoint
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_MEAS_SweepPoint))
        Me.Lbl_MEAS_sweep_start = New System.Windows.Forms.Label
        Me.Lbl_MEAS_sweep_stop = New System.Windows.Forms.Label
        Me.Lbl_MEAS_sweep_num = New System.Windows.Forms.Label
        Me.Lbl_MEAS_sweep_scale = New System.Windows.Forms.Label
        Me.Cbx_MEAS_sweep_scale = New System.Windows.Forms.ComboBox
        Me.Tbx_MEAS_sweep_start = New System.Windows.Forms.TextBox
        Me.Tbx_MEAS_sweep_stop = New System.Windows.Forms.TextBox
        Me.Nbx_MEAS_sweep_num = New System.Windows.Forms.NumericUpDown
        Me.Btn_MEAS_sweep_OK = New System.Windows.Forms.Button
        Me.Btn_MEAS_sweep_Cancel = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        CType(Me.Nbx_MEAS_sweep_num, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Lbl_MEAS_sweep_start
        '
        resources.ApplyResources(Me.Lbl_MEAS_sweep_start, "Lbl_MEAS_sweep_start")
        Me.Lbl_MEAS_sweep_start.Name = "Lbl_MEAS_sweep_start"
        '
        'Lbl_MEAS_sweep_stop
        '
        resources.ApplyResources(Me.Lbl_MEAS_sweep_stop, "Lbl_MEAS_sweep_stop")
        Me.Lbl_MEAS_sweep_stop.Name = "Lbl_MEAS_sweep_stop"
        '
        'Lbl_MEAS_sweep_num
        '
        resources.ApplyResources(Me.Lbl_MEAS_sweep_num, "Lbl_MEAS_sweep_num")
        Me.Lbl_MEAS_sweep_num.Name = "Lbl_MEAS_sweep_num"
        '
        'Lbl_MEAS_sweep_scale
        '
        resources.ApplyResources(Me.Lbl_MEAS_sweep_scale, "Lbl_MEAS_sweep_scale")
        Me.Lbl_MEAS_sweep_scale.Name = "Lbl_MEAS_sweep_scale"
        '
        'Cbx_MEAS_sweep_scale
        '
        resources.ApplyResources(Me.Cbx_MEAS_sweep_scale, "Cbx_MEAS_sweep_scale")
        Me.Cbx_MEAS_sweep_scale.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cbx_MEAS_sweep_scale.FormattingEnabled = True
        Me.Cbx_MEAS_sweep_scale.Items.AddRange(New Object() {resources.GetString("Cbx_MEAS_sweep_scale.Items"), resources.GetString("Cbx_MEAS_sweep_scale.Items1")})
        Me.Cbx_MEAS_sweep_scale.Name = "Cbx_MEAS_sweep_scale"
        '
        'Tbx_MEAS_sweep_start
        '
        resources.ApplyResources(Me.Tbx_MEAS_sweep_start, "Tbx_MEAS_sweep_start")
        Me.Tbx_MEAS_sweep_start.Name = "Tbx_MEAS_sweep_start"
        '
        'Tbx_MEAS_sweep_stop
        '
        resources.ApplyResources(Me.Tbx_MEAS_sweep_stop, "Tbx_MEAS_sweep_stop")
        Me.Tbx_MEAS_sweep_stop.Name = "Tbx_MEAS_sweep_stop"
        '
        'Nbx_MEAS_sweep_num
        '
        resources.ApplyResources(Me.Nbx_MEAS_sweep_num, "Nbx_MEAS_sweep_num")
        Me.Nbx_MEAS_sweep_num.Maximum = New Decimal(New Integer() {5000, 0, 0, 0})
        Me.Nbx_MEAS_sweep_num.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.Nbx_MEAS_sweep_num.Name = "Nbx_MEAS_sweep_num"
        Me.Nbx_MEAS_sweep_num.Value = New Decimal(New Integer() {41, 0, 0, 0})
        '
        'Btn_MEAS_sweep_OK
        '
        resources.ApplyResources(Me.Btn_MEAS_sweep_OK, "Btn_MEAS_sweep_OK")
        Me.Btn_MEAS_sweep_OK.Name = "Btn_MEAS_sweep_OK"
        Me.Btn_MEAS_sweep_OK.UseVisualStyleBackColor = True
        '
        'Btn_MEAS_sweep_Cancel
        '
        resources.ApplyResources(Me.Btn_MEAS_sweep_Cancel, "Btn_MEAS_sweep_Cancel")
        Me.Btn_MEAS_sweep_Cancel.Name = "Btn_MEAS_sweep_Cancel"
        Me.Btn_MEAS_sweep_Cancel.UseVisualStyleBackColor = True
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Form_MEAS_SweepPoint
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ControlBox = False
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Btn_MEAS_sweep_Cancel)
        Me.Controls.Add(Me.Btn_MEAS_sweep_OK)
        Me.Controls.Add(Me.Nbx_MEAS_sweep_num)
        Me.Controls.Add(Me.Tbx_MEAS_sweep_stop)
        Me.Controls.Add(Me.Tbx_MEAS_sweep_start)
        Me.Controls.Add(Me.Cbx_MEAS_sweep_scale)
        Me.Controls.Add(Me.Lbl_MEAS_sweep_scale)
        Me.Controls.Add(Me.Lbl_MEAS_sweep_num)
        Me.Controls.Add(Me.Lbl_MEAS_sweep_stop)
        Me.Controls.Add(Me.Lbl_MEAS_sweep_start)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form_MEAS_SweepPoint"
        Me.ShowInTaskbar = False
        CType(Me.Nbx_MEAS_sweep_num, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Lbl_MEAS_sweep_start As System.Windows.Forms.Label
    Friend WithEvents Lbl_MEAS_sweep_stop As System.Windows.Forms.Label
    Friend WithEvents Lbl_MEAS_sweep_num As System.Windows.Forms.Label
    Friend WithEvents Lbl_MEAS_sweep_scale As System.Windows.Forms.Label
    Friend WithEvents Cbx_MEAS_sweep_scale As System.Windows.Forms.ComboBox
    Friend WithEvents Tbx_MEAS_sweep_start As System.Windows.Forms.TextBox
    Friend WithEvents Tbx_MEAS_sweep_stop As System.Windows.Forms.TextBox
    Friend WithEvents Nbx_MEAS_sweep_num As System.Windows.Forms.NumericUpDown
    Friend WithEvents Btn_MEAS_sweep_OK As System.Windows.Forms.Button
    Friend WithEvents Btn_MEAS_sweep_Cancel As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
