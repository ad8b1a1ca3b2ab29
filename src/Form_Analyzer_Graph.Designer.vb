<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Analyzer_Graph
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_Analyzer_Graph))
        Me.Btn_ANA_set_OK = New System.Windows.Forms.Button()
        Me.Gbx_ANA_Graph_para2 = New System.Windows.Forms.GroupBox()
        Me.Cbx_ANA_Graph_y_para2_view = New System.Windows.Forms.ComboBox()
        Me.Lbl_ANA_Graph_y_para2_grid = New System.Windows.Forms.Label()
        Me.Lbl_ANA_Graph_y_para2_color = New System.Windows.Forms.Label()
        Me.Lbl_ANA_Graph_y_para2_view = New System.Windows.Forms.Label()
        Me.Cbx_ANA_Graph_y_para2_grid = New System.Windows.Forms.ComboBox()
        Me.Btn_ANA_Graph_y_para2_color = New System.Windows.Forms.Button()
        Me.Gbx_ANA_Graph_para1 = New System.Windows.Forms.GroupBox()
        Me.Cbx_ANA_Graph_y_para1_view = New System.Windows.Forms.ComboBox()
        Me.Lbl_ANA_Graph_y_para1_grid = New System.Windows.Forms.Label()
        Me.Lbl_ANA_Graph_y_para1_color = New System.Windows.Forms.Label()
        Me.Lbl_ANA_Graph_y_para1_view = New System.Windows.Forms.Label()
        Me.Cbx_ANA_Graph_y_para1_grid = New System.Windows.Forms.ComboBox()
        Me.Btn_ANA_Graph_y_para1_color = New System.Windows.Forms.Button()
        Me.ColorDialog = New System.Windows.Forms.ColorDialog()
        Me.Btn_ANA_set_reset = New System.Windows.Forms.Button()
        Me.Btn_GraphSet_Cancel = New System.Windows.Forms.Button()
        Me.Gbx_ANA_Graph_para2.SuspendLayout()
        Me.Gbx_ANA_Graph_para1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Btn_ANA_set_OK
        '
        resources.ApplyResources(Me.Btn_ANA_set_OK, "Btn_ANA_set_OK")
        Me.Btn_ANA_set_OK.Name = "Btn_ANA_set_OK"
        Me.Btn_ANA_set_OK.UseVisualStyleBackColor = True
        '
        'Gbx_ANA_Graph_para2
        '
        resources.ApplyResources(Me.Gbx_ANA_Graph_para2, "Gbx_ANA_Graph_para2")
        Me.Gbx_ANA_Graph_para2.Controls.Add(Me.Cbx_ANA_Graph_y_para2_view)
        Me.Gbx_ANA_Graph_para2.Controls.Add(Me.Lbl_ANA_Graph_y_para2_grid)
        Me.Gbx_ANA_Graph_para2.Controls.Add(Me.Lbl_ANA_Graph_y_para2_color)
        Me.Gbx_ANA_Graph_para2.Controls.Add(Me.Lbl_ANA_Graph_y_para2_view)
        Me.Gbx_ANA_Graph_para2.Controls.Add(Me.Cbx_ANA_Graph_y_para2_grid)
        Me.Gbx_ANA_Graph_para2.Controls.Add(Me.Btn_ANA_Graph_y_para2_color)
        Me.Gbx_ANA_Graph_para2.Name = "Gbx_ANA_Graph_para2"
        Me.Gbx_ANA_Graph_para2.TabStop = False
        '
        'Cbx_ANA_Graph_y_para2_view
        '
        resources.ApplyResources(Me.Cbx_ANA_Graph_y_para2_view, "Cbx_ANA_Graph_y_para2_view")
        Me.Cbx_ANA_Graph_y_para2_view.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cbx_ANA_Graph_y_para2_view.FormattingEnabled = True
        Me.Cbx_ANA_Graph_y_para2_view.Items.AddRange(New Object() {resources.GetString("Cbx_ANA_Graph_y_para2_view.Items"), resources.GetString("Cbx_ANA_Graph_y_para2_view.Items1")})
        Me.Cbx_ANA_Graph_y_para2_view.Name = "Cbx_ANA_Graph_y_para2_view"
        '
        'Lbl_ANA_Graph_y_para2_grid
        '
        resources.ApplyResources(Me.Lbl_ANA_Graph_y_para2_grid, "Lbl_ANA_Graph_y_para2_grid")
        Me.Lbl_ANA_Graph_y_para2_grid.Name = "Lbl_ANA_Graph_y_para2_grid"
        '
        'Lbl_ANA_Graph_y_para2_color
        '
        resources.ApplyResources(Me.Lbl_ANA_Graph_y_para2_color, "Lbl_ANA_Graph_y_para2_color")
        Me.Lbl_ANA_Graph_y_para2_color.Name = "Lbl_ANA_Graph_y_para2_color"
        '
        'Lbl_ANA_Graph_y_para2_view
        '
        resources.ApplyResources(Me.Lbl_ANA_Graph_y_para2_view, "Lbl_ANA_Graph_y_para2_view")
        Me.Lbl_ANA_Graph_y_para2_view.Name = "Lbl_ANA_Graph_y_para2_view"
        '
        'Cbx_ANA_Graph_y_para2_grid
        '
        resources.ApplyResources(Me.Cbx_ANA_Graph_y_para2_grid, "Cbx_ANA_Graph_y_para2_grid")
        Me.Cbx_ANA_Graph_y_para2_grid.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cbx_ANA_Graph_y_para2_grid.FormattingEnabled = True
        Me.Cbx_ANA_Graph_y_para2_grid.Items.AddRange(New Object() {resources.GetString("Cbx_ANA_Graph_y_para2_grid.Items"), resources.GetString("Cbx_ANA_Graph_y_para2_grid.Items1")})
        Me.Cbx_ANA_Graph_y_para2_grid.Name = "Cbx_ANA_Graph_y_para2_grid"
        '
        'Btn_ANA_Graph_y_para2_color
        '
        resources.ApplyResources(Me.Btn_ANA_Graph_y_para2_color, "Btn_ANA_Graph_y_para2_color")
        Me.Btn_ANA_Graph_y_para2_color.Name = "Btn_ANA_Graph_y_para2_color"
        Me.Btn_ANA_Graph_y_para2_color.UseVisualStyleBackColor = True
        '
        'Gbx_ANA_Graph_para1
        '
        resources.ApplyResources(Me.Gbx_ANA_Graph_para1, "Gbx_ANA_Graph_para1")
        Me.Gbx_ANA_Graph_para1.Controls.Add(Me.Cbx_ANA_Graph_y_para1_view)
        Me.Gbx_ANA_Graph_para1.Controls.Add(Me.Lbl_ANA_Graph_y_para1_grid)
        Me.Gbx_ANA_Graph_para1.Controls.Add(Me.Lbl_ANA_Graph_y_para1_color)
        Me.Gbx_ANA_Graph_para1.Controls.Add(Me.Lbl_ANA_Graph_y_para1_view)
        Me.Gbx_ANA_Graph_para1.Controls.Add(Me.Cbx_ANA_Graph_y_para1_grid)
        Me.Gbx_ANA_Graph_para1.Controls.Add(Me.Btn_ANA_Graph_y_para1_color)
        Me.Gbx_ANA_Graph_para1.Name = "Gbx_ANA_Graph_para1"
        Me.Gbx_ANA_Graph_para1.TabStop = False
        '
        'Cbx_ANA_Graph_y_para1_view
        '
        resources.ApplyResources(Me.Cbx_ANA_Graph_y_para1_view, "Cbx_ANA_Graph_y_para1_view")
        Me.Cbx_ANA_Graph_y_para1_view.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cbx_ANA_Graph_y_para1_view.FormattingEnabled = True
        Me.Cbx_ANA_Graph_y_para1_view.Items.AddRange(New Object() {resources.GetString("Cbx_ANA_Graph_y_para1_view.Items"), resources.GetString("Cbx_ANA_Graph_y_para1_view.Items1")})
        Me.Cbx_ANA_Graph_y_para1_view.Name = "Cbx_ANA_Graph_y_para1_view"
        '
        'Lbl_ANA_Graph_y_para1_grid
        '
        resources.ApplyResources(Me.Lbl_ANA_Graph_y_para1_grid, "Lbl_ANA_Graph_y_para1_grid")
        Me.Lbl_ANA_Graph_y_para1_grid.Name = "Lbl_ANA_Graph_y_para1_grid"
        '
        'Lbl_ANA_Graph_y_para1_color
        '
        resources.ApplyResources(Me.Lbl_ANA_Graph_y_para1_color, "Lbl_ANA_Graph_y_para1_color")
        Me.Lbl_ANA_Graph_y_para1_color.Name = "Lbl_ANA_Graph_y_para1_color"
        '
        'Lbl_ANA_Graph_y_para1_view
        '
        resources.ApplyResources(Me.Lbl_ANA_Graph_y_para1_view, "Lbl_ANA_Graph_y_para1_view")
        Me.Lbl_ANA_Graph_y_para1_view.Name = "Lbl_ANA_Graph_y_para1_view"
        '
        'Cbx_ANA_Graph_y_para1_grid
        '
        resources.ApplyResources(Me.Cbx_ANA_Graph_y_para1_grid, "Cbx_ANA_Graph_y_para1_grid")
        Me.Cbx_ANA_Graph_y_para1_grid.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cbx_ANA_Graph_y_para1_grid.FormattingEnabled = True
        Me.Cbx_ANA_Graph_y_para1_grid.Items.AddRange(New Object() {resources.GetString("Cbx_ANA_Graph_y_para1_grid.Items"), resources.GetString("Cbx_ANA_Graph_y_para1_grid.Items1")})
        Me.Cbx_ANA_Graph_y_para1_grid.Name = "Cbx_ANA_Graph_y_para1_grid"
        '
        'Btn_ANA_Graph_y_para1_color
        '
        resources.ApplyResources(Me.Btn_ANA_Graph_y_para1_color, "Btn_ANA_Graph_y_para1_color")
        Me.Btn_ANA_Graph_y_para1_color.Name = "Btn_ANA_Graph_y_para1_color"
        Me.Btn_ANA_Graph_y_para1_color.UseVisualStyleBackColor = True
        '
        'Btn_ANA_set_reset
        '
        resources.ApplyResources(Me.Btn_ANA_set_reset, "Btn_ANA_set_reset")
        Me.Btn_ANA_set_reset.Name = "Btn_ANA_set_reset"
        Me.Btn_ANA_set_reset.UseVisualStyleBackColor = True
        '
        'Btn_GraphSet_Cancel
        '
        resources.ApplyResources(Me.Btn_GraphSet_Cancel, "Btn_GraphSet_Cancel")
        Me.Btn_GraphSet_Cancel.Name = "Btn_GraphSet_Cancel"
        Me.Btn_GraphSet_Cancel.UseVisualStyleBackColor = True
        '
        'Form_Analyzer_Graph
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ControlBox = False
        Me.Controls.Add(Me.Btn_GraphSet_Cancel)
        Me.Controls.Add(Me.Btn_ANA_set_reset)
        Me.Controls.Add(Me.Gbx_ANA_Graph_para2)
        Me.Controls.Add(Me.Btn_ANA_set_OK)
        Me.Controls.Add(Me.Gbx_ANA_Graph_para1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form_Analyzer_Graph"
        Me.ShowInTaskbar = False
        Me.Gbx_ANA_Graph_para2.ResumeLayout(False)
        Me.Gbx_ANA_Graph_para2.PerformLayout()
        Me.Gbx_ANA_Graph_para1.ResumeLayout(False)
        Me.Gbx_ANA_Graph_para1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Btn_ANA_set_OK As System.Windows.Forms.Button
    Friend WithEvents Gbx_ANA_Graph_para1 As System.Windows.Forms.GroupBox
    Friend WithEvents Btn_ANA_Graph_y_para1_color As System.Windows.Forms.Button
    Friend WithEvents ColorDialog As System.Windows.Forms.ColorDialog
    Friend WithEvents Lbl_ANA_Graph_y_para1_color As System.Windows.Forms.Label
    Friend WithEvents Gbx_ANA_Graph_para2 As System.Windows.Forms.GroupBox
    Friend WithEvents Lbl_ANA_Graph_y_para2_color As System.Windows.Forms.Label
    Friend WithEvents Btn_ANA_Graph_y_para2_color As System.Windows.Forms.Button
    Friend WithEvents Btn_ANA_set_reset As System.Windows.Forms.Button
    Friend WithEvents Cbx_ANA_Graph_y_para2_view As System.Windows.Forms.ComboBox
    Friend WithEvents Lbl_ANA_Graph_y_para2_grid As System.Windows.Forms.Label
    Friend WithEvents Lbl_ANA_Graph_y_para2_view As System.Windows.Forms.Label
    Friend WithEvents Cbx_ANA_Graph_y_para2_grid As System.Windows.Forms.ComboBox
    Friend WithEvents Cbx_ANA_Graph_y_para1_view As System.Windows.Forms.ComboBox
    Friend WithEvents Lbl_ANA_Graph_y_para1_grid As System.Windows.Forms.Label
    Friend WithEvents Lbl_ANA_Graph_y_para1_view As System.Windows.Forms.Label
    Friend WithEvents Cbx_ANA_Graph_y_para1_grid As System.Windows.Forms.ComboBox
    Friend WithEvents Btn_GraphSet_Cancel As System.Windows.Forms.Button
End Class
