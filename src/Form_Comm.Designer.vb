<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Comm
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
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

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_Comm))
        Me.Cbx_COMM = New System.Windows.Forms.ComboBox()
        Me.Tbx_Data = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Btn_Stop = New System.Windows.Forms.Button()
        Me.Btn_Send = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Btn_Clear = New System.Windows.Forms.Button()
        Me.Btn_EXIT = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Cbx_COMM
        '
        resources.ApplyResources(Me.Cbx_COMM, "Cbx_COMM")
        Me.Cbx_COMM.FormattingEnabled = True
        Me.Cbx_COMM.Name = "Cbx_COMM"
        '
        'Tbx_Data
        '
        resources.ApplyResources(Me.Tbx_Data, "Tbx_Data")
        Me.Tbx_Data.Name = "Tbx_Data"
        Me.Tbx_Data.ReadOnly = True
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.Btn_Stop)
        Me.GroupBox1.Controls.Add(Me.Btn_Send)
        Me.GroupBox1.Controls.Add(Me.Cbx_COMM)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'Btn_Stop
        '
        resources.ApplyResources(Me.Btn_Stop, "Btn_Stop")
        Me.Btn_Stop.Name = "Btn_Stop"
        Me.Btn_Stop.UseVisualStyleBackColor = True
        '
        'Btn_Send
        '
        resources.ApplyResources(Me.Btn_Send, "Btn_Send")
        Me.Btn_Send.Name = "Btn_Send"
        Me.Btn_Send.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Controls.Add(Me.Btn_Clear)
        Me.GroupBox2.Controls.Add(Me.Tbx_Data)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'Btn_Clear
        '
        resources.ApplyResources(Me.Btn_Clear, "Btn_Clear")
        Me.Btn_Clear.Name = "Btn_Clear"
        Me.Btn_Clear.UseVisualStyleBackColor = True
        '
        'Btn_EXIT
        '
        resources.ApplyResources(Me.Btn_EXIT, "Btn_EXIT")
        Me.Btn_EXIT.Name = "Btn_EXIT"
        Me.Btn_EXIT.UseVisualStyleBackColor = True
        '
        'Form_Comm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ControlBox = False
        Me.Controls.Add(Me.Btn_EXIT)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "Form_Comm"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Cbx_COMM As System.Windows.Forms.ComboBox
    Friend WithEvents Tbx_Data As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Btn_Clear As System.Windows.Forms.Button
    Friend WithEvents Btn_EXIT As System.Windows.Forms.Button
    Friend WithEvents Btn_Send As System.Windows.Forms.Button
    Friend WithEvents Btn_Stop As System.Windows.Forms.Button
End Class
