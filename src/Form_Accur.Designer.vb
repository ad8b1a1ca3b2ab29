<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Accur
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_Accur))
        Me.Gbx_Set = New System.Windows.Forms.GroupBox()
        Me.Cbx_Sensor = New System.Windows.Forms.ComboBox()
        Me.Lbl_Sensor = New System.Windows.Forms.Label()
        Me.UD_Temp = New System.Windows.Forms.NumericUpDown()
        Me.Lbl_Temp = New System.Windows.Forms.Label()
        Me.Cbx_Speed = New System.Windows.Forms.ComboBox()
        Me.Lbl_Speed = New System.Windows.Forms.Label()
        Me.Tbx_Freq = New System.Windows.Forms.TextBox()
        Me.Lbl_Freq = New System.Windows.Forms.Label()
        Me.Cbx_Para = New System.Windows.Forms.ComboBox()
        Me.Lbl_Para = New System.Windows.Forms.Label()
        Me.Cbx_Range = New System.Windows.Forms.ComboBox()
        Me.Lbl_Range = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Cbx_Model = New System.Windows.Forms.ComboBox()
        Me.Gbx_Meas = New System.Windows.Forms.GroupBox()
        Me.Lbl_Unit2_Meas = New System.Windows.Forms.Label()
        Me.Lbl_Unit1_Meas = New System.Windows.Forms.Label()
        Me.Tbx_Para2_Meas = New System.Windows.Forms.TextBox()
        Me.Lbl_Para2_Meas = New System.Windows.Forms.Label()
        Me.Tbx_Para1_Meas = New System.Windows.Forms.TextBox()
        Me.Lbl_Para1_Meas = New System.Windows.Forms.Label()
        Me.Gbx_Result = New System.Windows.Forms.GroupBox()
        Me.Lbl_PlusMinus2 = New System.Windows.Forms.Label()
        Me.Lbl_PlusMinus1 = New System.Windows.Forms.Label()
        Me.Lbl_Para2_Accu = New System.Windows.Forms.Label()
        Me.Lbl_Unit2_Accu = New System.Windows.Forms.Label()
        Me.Tbx_Para2_Accu = New System.Windows.Forms.RichTextBox()
        Me.Lbl_Para1_Accu = New System.Windows.Forms.Label()
        Me.Lbl_Unit1_Accu = New System.Windows.Forms.Label()
        Me.Tbx_Para1_Accu = New System.Windows.Forms.RichTextBox()
        Me.Btn_Calc = New System.Windows.Forms.Button()
        Me.Btn_Accur_Exit = New System.Windows.Forms.Button()
        Me.Gbx_Set.SuspendLayout()
        CType(Me.UD_Temp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Gbx_Meas.SuspendLayout()
        Me.Gbx_Result.SuspendLayout()
        Me.SuspendLayout()
        '
        'Gbx_Set
        '
        resources.ApplyResources(Me.Gbx_Set, "Gbx_Set")
        Me.Gbx_Set.Controls.Add(Me.Cbx_Sensor)
        Me.Gbx_Set.Controls.Add(Me.Lbl_Sensor)
        Me.Gbx_Set.Controls.Add(Me.UD_Temp)
        Me.Gbx_Set.Controls.Add(Me.Lbl_Temp)
        Me.Gbx_Set.Controls.Add(Me.Cbx_Speed)
        Me.Gbx_Set.Controls.Add(Me.Lbl_Speed)
        Me.Gbx_Set.Controls.Add(Me.Tbx_Freq)
        Me.Gbx_Set.Controls.Add(Me.Lbl_Freq)
        Me.Gbx_Set.Controls.Add(Me.Cbx_Para)
        Me.Gbx_Set.Controls.Add(Me.Lbl_Para)
        Me.Gbx_Set.Controls.Add(Me.Cbx_Range)
        Me.Gbx_Set.Controls.Add(Me.Lbl_Range)
        Me.Gbx_Set.Name = "Gbx_Set"
        Me.Gbx_Set.TabStop = False
        '
        'Cbx_Sensor
        '
        resources.ApplyResources(Me.Cbx_Sensor, "Cbx_Sensor")
        Me.Cbx_Sensor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cbx_Sensor.FormattingEnabled = True
        Me.Cbx_Sensor.Items.AddRange(New Object() {resources.GetString("Cbx_Sensor.Items"), resources.GetString("Cbx_Sensor.Items1"), resources.GetString("Cbx_Sensor.Items2")})
        Me.Cbx_Sensor.Name = "Cbx_Sensor"
        '
        'Lbl_Sensor
        '
        resources.ApplyResources(Me.Lbl_Sensor, "Lbl_Sensor")
        Me.Lbl_Sensor.Name = "Lbl_Sensor"
        '
        'UD_Temp
        '
        resources.ApplyResources(Me.UD_Temp, "UD_Temp")
        Me.UD_Temp.Maximum = New Decimal(New Integer() {40, 0, 0, 0})
        Me.UD_Temp.Name = "UD_Temp"
        Me.UD_Temp.Value = New Decimal(New Integer() {23, 0, 0, 0})
        '
        'Lbl_Temp
        '
        resources.ApplyResources(Me.Lbl_Temp, "Lbl_Temp")
        Me.Lbl_Temp.Name = "Lbl_Temp"
        '
        'Cbx_Speed
        '
        resources.ApplyResources(Me.Cbx_Speed, "Cbx_Speed")
        Me.Cbx_Speed.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cbx_Speed.FormattingEnabled = True
        Me.Cbx_Speed.Items.AddRange(New Object() {resources.GetString("Cbx_Speed.Items"), resources.GetString("Cbx_Speed.Items1"), resources.GetString("Cbx_Speed.Items2")})
        Me.Cbx_Speed.Name = "Cbx_Speed"
        '
        'Lbl_Speed
        '
        resources.ApplyResources(Me.Lbl_Speed, "Lbl_Speed")
        Me.Lbl_Speed.Name = "Lbl_Speed"
        '
        'Tbx_Freq
        '
        resources.ApplyResources(Me.Tbx_Freq, "Tbx_Freq")
        Me.Tbx_Freq.Name = "Tbx_Freq"
        '
        'Lbl_Freq
        '
        resources.ApplyResources(Me.Lbl_Freq, "Lbl_Freq")
        Me.Lbl_Freq.Name = "Lbl_Freq"
        '
        'Cbx_Para
        '
        resources.ApplyResources(Me.Cbx_Para, "Cbx_Para")
        Me.Cbx_Para.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cbx_Para.FormattingEnabled = True
        Me.Cbx_Para.Items.AddRange(New Object() {resources.GetString("Cbx_Para.Items"), resources.GetString("Cbx_Para.Items1"), resources.GetString("Cbx_Para.Items2"), resources.GetString("Cbx_Para.Items3")})
        Me.Cbx_Para.Name = "Cbx_Para"
        '
        'Lbl_Para
        '
        resources.ApplyResources(Me.Lbl_Para, "Lbl_Para")
        Me.Lbl_Para.Name = "Lbl_Para"
        '
        'Cbx_Range
        '
        resources.ApplyResources(Me.Cbx_Range, "Cbx_Range")
        Me.Cbx_Range.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cbx_Range.FormattingEnabled = True
        Me.Cbx_Range.Name = "Cbx_Range"
        '
        'Lbl_Range
        '
        resources.ApplyResources(Me.Lbl_Range, "Lbl_Range")
        Me.Lbl_Range.Name = "Lbl_Range"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Cbx_Model
        '
        resources.ApplyResources(Me.Cbx_Model, "Cbx_Model")
        Me.Cbx_Model.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cbx_Model.FormattingEnabled = True
        Me.Cbx_Model.Items.AddRange(New Object() {resources.GetString("Cbx_Model.Items")})
        Me.Cbx_Model.Name = "Cbx_Model"
        '
        'Gbx_Meas
        '
        resources.ApplyResources(Me.Gbx_Meas, "Gbx_Meas")
        Me.Gbx_Meas.Controls.Add(Me.Lbl_Unit2_Meas)
        Me.Gbx_Meas.Controls.Add(Me.Lbl_Unit1_Meas)
        Me.Gbx_Meas.Controls.Add(Me.Tbx_Para2_Meas)
        Me.Gbx_Meas.Controls.Add(Me.Lbl_Para2_Meas)
        Me.Gbx_Meas.Controls.Add(Me.Tbx_Para1_Meas)
        Me.Gbx_Meas.Controls.Add(Me.Lbl_Para1_Meas)
        Me.Gbx_Meas.Name = "Gbx_Meas"
        Me.Gbx_Meas.TabStop = False
        '
        'Lbl_Unit2_Meas
        '
        resources.ApplyResources(Me.Lbl_Unit2_Meas, "Lbl_Unit2_Meas")
        Me.Lbl_Unit2_Meas.Name = "Lbl_Unit2_Meas"
        '
        'Lbl_Unit1_Meas
        '
        resources.ApplyResources(Me.Lbl_Unit1_Meas, "Lbl_Unit1_Meas")
        Me.Lbl_Unit1_Meas.Name = "Lbl_Unit1_Meas"
        '
        'Tbx_Para2_Meas
        '
        resources.ApplyResources(Me.Tbx_Para2_Meas, "Tbx_Para2_Meas")
        Me.Tbx_Para2_Meas.Name = "Tbx_Para2_Meas"
        '
        'Lbl_Para2_Meas
        '
        resources.ApplyResources(Me.Lbl_Para2_Meas, "Lbl_Para2_Meas")
        Me.Lbl_Para2_Meas.Name = "Lbl_Para2_Meas"
        '
        'Tbx_Para1_Meas
        '
        resources.ApplyResources(Me.Tbx_Para1_Meas, "Tbx_Para1_Meas")
        Me.Tbx_Para1_Meas.Name = "Tbx_Para1_Meas"
        '
        'Lbl_Para1_Meas
        '
        resources.ApplyResources(Me.Lbl_Para1_Meas, "Lbl_Para1_Meas")
        Me.Lbl_Para1_Meas.Name = "Lbl_Para1_Meas"
        '
        'Gbx_Result
        '
        resources.ApplyResources(Me.Gbx_Result, "Gbx_Result")
        Me.Gbx_Result.Controls.Add(Me.Lbl_PlusMinus2)
        Me.Gbx_Result.Controls.Add(Me.Lbl_PlusMinus1)
        Me.Gbx_Result.Controls.Add(Me.Lbl_Para2_Accu)
        Me.Gbx_Result.Controls.Add(Me.Lbl_Unit2_Accu)
        Me.Gbx_Result.Controls.Add(Me.Tbx_Para2_Accu)
        Me.Gbx_Result.Controls.Add(Me.Lbl_Para1_Accu)
        Me.Gbx_Result.Controls.Add(Me.Lbl_Unit1_Accu)
        Me.Gbx_Result.Controls.Add(Me.Tbx_Para1_Accu)
        Me.Gbx_Result.Name = "Gbx_Result"
        Me.Gbx_Result.TabStop = False
        '
        'Lbl_PlusMinus2
        '
        resources.ApplyResources(Me.Lbl_PlusMinus2, "Lbl_PlusMinus2")
        Me.Lbl_PlusMinus2.Name = "Lbl_PlusMinus2"
        '
        'Lbl_PlusMinus1
        '
        resources.ApplyResources(Me.Lbl_PlusMinus1, "Lbl_PlusMinus1")
        Me.Lbl_PlusMinus1.Name = "Lbl_PlusMinus1"
        '
        'Lbl_Para2_Accu
        '
        resources.ApplyResources(Me.Lbl_Para2_Accu, "Lbl_Para2_Accu")
        Me.Lbl_Para2_Accu.Name = "Lbl_Para2_Accu"
        '
        'Lbl_Unit2_Accu
        '
        resources.ApplyResources(Me.Lbl_Unit2_Accu, "Lbl_Unit2_Accu")
        Me.Lbl_Unit2_Accu.Name = "Lbl_Unit2_Accu"
        '
        'Tbx_Para2_Accu
        '
        resources.ApplyResources(Me.Tbx_Para2_Accu, "Tbx_Para2_Accu")
        Me.Tbx_Para2_Accu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Tbx_Para2_Accu.ForeColor = System.Drawing.Color.Blue
        Me.Tbx_Para2_Accu.Name = "Tbx_Para2_Accu"
        Me.Tbx_Para2_Accu.ReadOnly = True
        '
        'Lbl_Para1_Accu
        '
        resources.ApplyResources(Me.Lbl_Para1_Accu, "Lbl_Para1_Accu")
        Me.Lbl_Para1_Accu.Name = "Lbl_Para1_Accu"
        '
        'Lbl_Unit1_Accu
        '
        resources.ApplyResources(Me.Lbl_Unit1_Accu, "Lbl_Unit1_Accu")
        Me.Lbl_Unit1_Accu.Name = "Lbl_Unit1_Accu"
        '
        'Tbx_Para1_Accu
        '
        resources.ApplyResources(Me.Tbx_Para1_Accu, "Tbx_Para1_Accu")
        Me.Tbx_Para1_Accu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Tbx_Para1_Accu.ForeColor = System.Drawing.Color.Blue
        Me.Tbx_Para1_Accu.Name = "Tbx_Para1_Accu"
        Me.Tbx_Para1_Accu.ReadOnly = True
        '
        'Btn_Calc
        '
        resources.ApplyResources(Me.Btn_Calc, "Btn_Calc")
        Me.Btn_Calc.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Btn_Calc.Name = "Btn_Calc"
        Me.Btn_Calc.UseVisualStyleBackColor = False
        '
        'Btn_Accur_Exit
        '
        resources.ApplyResources(Me.Btn_Accur_Exit, "Btn_Accur_Exit")
        Me.Btn_Accur_Exit.Name = "Btn_Accur_Exit"
        Me.Btn_Accur_Exit.UseVisualStyleBackColor = True
        '
        'Form_Accur
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ControlBox = False
        Me.Controls.Add(Me.Btn_Accur_Exit)
        Me.Controls.Add(Me.Btn_Calc)
        Me.Controls.Add(Me.Gbx_Result)
        Me.Controls.Add(Me.Gbx_Meas)
        Me.Controls.Add(Me.Gbx_Set)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Cbx_Model)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form_Accur"
        Me.Gbx_Set.ResumeLayout(False)
        Me.Gbx_Set.PerformLayout()
        CType(Me.UD_Temp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Gbx_Meas.ResumeLayout(False)
        Me.Gbx_Meas.PerformLayout()
        Me.Gbx_Result.ResumeLayout(False)
        Me.Gbx_Result.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Gbx_Set As System.Windows.Forms.GroupBox
    Friend WithEvents Gbx_Meas As System.Windows.Forms.GroupBox
    Friend WithEvents Gbx_Result As System.Windows.Forms.GroupBox
    Friend WithEvents UD_Temp As System.Windows.Forms.NumericUpDown
    Friend WithEvents Lbl_Temp As System.Windows.Forms.Label
    Friend WithEvents Cbx_Speed As System.Windows.Forms.ComboBox
    Friend WithEvents Lbl_Speed As System.Windows.Forms.Label
    Friend WithEvents Tbx_Freq As System.Windows.Forms.TextBox
    Friend WithEvents Lbl_Freq As System.Windows.Forms.Label
    Friend WithEvents Cbx_Para As System.Windows.Forms.ComboBox
    Friend WithEvents Lbl_Para As System.Windows.Forms.Label
    Friend WithEvents Cbx_Range As System.Windows.Forms.ComboBox
    Friend WithEvents Lbl_Range As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Cbx_Model As System.Windows.Forms.ComboBox
    Friend WithEvents Tbx_Para2_Meas As System.Windows.Forms.TextBox
    Friend WithEvents Lbl_Para2_Meas As System.Windows.Forms.Label
    Friend WithEvents Tbx_Para1_Meas As System.Windows.Forms.TextBox
    Friend WithEvents Lbl_Para1_Meas As System.Windows.Forms.Label
    Friend WithEvents Btn_Calc As System.Windows.Forms.Button
    Friend WithEvents Lbl_Unit1_Meas As System.Windows.Forms.Label
    Friend WithEvents Lbl_Unit2_Meas As System.Windows.Forms.Label
    Friend WithEvents Lbl_Unit1_Accu As System.Windows.Forms.Label
    Friend WithEvents Tbx_Para1_Accu As System.Windows.Forms.RichTextBox
    Friend WithEvents Lbl_Para2_Accu As System.Windows.Forms.Label
    Friend WithEvents Lbl_Unit2_Accu As System.Windows.Forms.Label
    Friend WithEvents Tbx_Para2_Accu As System.Windows.Forms.RichTextBox
    Friend WithEvents Lbl_Para1_Accu As System.Windows.Forms.Label
    Friend WithEvents Btn_Accur_Exit As System.Windows.Forms.Button
    Friend WithEvents Lbl_PlusMinus2 As System.Windows.Forms.Label
    Friend WithEvents Lbl_PlusMinus1 As System.Windows.Forms.Label
    Friend WithEvents Cbx_Sensor As System.Windows.Forms.ComboBox
    Friend WithEvents Lbl_Sensor As System.Windows.Forms.Label
End Class
