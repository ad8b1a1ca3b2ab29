<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Form_Setting_Export
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_Setting_Export))
        Me.gbxCsvSettings = New System.Windows.Forms.GroupBox()
        Me.gbxSeparator = New System.Windows.Forms.GroupBox()
        Me.rbtnSeparatorSemiColon = New System.Windows.Forms.RadioButton()
        Me.rbtnSeparatorComma = New System.Windows.Forms.RadioButton()
        Me.gbxDecimal = New System.Windows.Forms.GroupBox()
        Me.rbtnDecimalComma = New System.Windows.Forms.RadioButton()
        Me.rbtnDecimalPeriod = New System.Windows.Forms.RadioButton()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.gbxCsvSettings.SuspendLayout()
        Me.gbxSeparator.SuspendLayout()
        Me.gbxDecimal.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbxCsvSettings
        '
        resources.ApplyResources(Me.gbxCsvSettings, "gbxCsvSettings")
        Me.gbxCsvSettings.Controls.Add(Me.gbxSeparator)
        Me.gbxCsvSettings.Controls.Add(Me.gbxDecimal)
        Me.gbxCsvSettings.Name = "gbxCsvSettings"
        Me.gbxCsvSettings.TabStop = False
        '
        'gbxSeparator
        '
        resources.ApplyResources(Me.gbxSeparator, "gbxSeparator")
        Me.gbxSeparator.Controls.Add(Me.rbtnSeparatorSemiColon)
        Me.gbxSeparator.Controls.Add(Me.rbtnSeparatorComma)
        Me.gbxSeparator.Name = "gbxSeparator"
        Me.gbxSeparator.TabStop = False
        '
        'rbtnSeparatorSemiColon
        '
        resources.ApplyResources(Me.rbtnSeparatorSemiColon, "rbtnSeparatorSemiColon")
        Me.rbtnSeparatorSemiColon.Name = "rbtnSeparatorSemiColon"
        Me.rbtnSeparatorSemiColon.TabStop = True
        Me.rbtnSeparatorSemiColon.UseVisualStyleBackColor = True
        '
        'rbtnSeparatorComma
        '
        resources.ApplyResources(Me.rbtnSeparatorComma, "rbtnSeparatorComma")
        Me.rbtnSeparatorComma.Name = "rbtnSeparatorComma"
        Me.rbtnSeparatorComma.TabStop = True
        Me.rbtnSeparatorComma.UseVisualStyleBackColor = True
        '
        'gbxDecimal
        '
        resources.ApplyResources(Me.gbxDecimal, "gbxDecimal")
        Me.gbxDecimal.Controls.Add(Me.rbtnDecimalComma)
        Me.gbxDecimal.Controls.Add(Me.rbtnDecimalPeriod)
        Me.gbxDecimal.Name = "gbxDecimal"
        Me.gbxDecimal.TabStop = False
        '
        'rbtnDecimalComma
        '
        resources.ApplyResources(Me.rbtnDecimalComma, "rbtnDecimalComma")
        Me.rbtnDecimalComma.Name = "rbtnDecimalComma"
        Me.rbtnDecimalComma.TabStop = True
        Me.rbtnDecimalComma.UseVisualStyleBackColor = True
        '
        'rbtnDecimalPeriod
        '
        resources.ApplyResources(Me.rbtnDecimalPeriod, "rbtnDecimalPeriod")
        Me.rbtnDecimalPeriod.Name = "rbtnDecimalPeriod"
        Me.rbtnDecimalPeriod.TabStop = True
        Me.rbtnDecimalPeriod.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Name = "btnOK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'Form_Setting_Export
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ControlBox = False
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.gbxCsvSettings)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "Form_Setting_Export"
        Me.ShowInTaskbar = False
        Me.gbxCsvSettings.ResumeLayout(False)
        Me.gbxSeparator.ResumeLayout(False)
        Me.gbxSeparator.PerformLayout()
        Me.gbxDecimal.ResumeLayout(False)
        Me.gbxDecimal.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gbxCsvSettings As GroupBox
    Friend WithEvents gbxSeparator As GroupBox
    Friend WithEvents rbtnSeparatorSemiColon As RadioButton
    Friend WithEvents rbtnSeparatorComma As RadioButton
    Friend WithEvents gbxDecimal As GroupBox
    Friend WithEvents rbtnDecimalComma As RadioButton
    Friend WithEvents rbtnDecimalPeriod As RadioButton
    Friend WithEvents btnCancel As Button
    Friend WithEvents btnOK As Button
End Class
