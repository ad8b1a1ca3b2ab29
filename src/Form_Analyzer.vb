Option Explicit On
Imports System.Drawing.Drawing2D
Imports System.Threading.Thread
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Runtime.InteropServices


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form_Analyzer
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block means the base Form disposal runs even if disposing the designer
        ' container throws, so the window handle is still released.
        Try
            ' components may be Nothing when the designer has created no container-owned
            ' components. When disposing is False (the finalizer path), managed objects are left
            ' alone and only the base class cleans up.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Base disposal runs last, after the form's own components are released.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these fields are WithEvents, Handles clauses elsewhere in the class bind to them.
    ''' Assigning a new control to one of them unhooks its handlers from the old instance and hooks
    ''' them to the new one.
    ''' </summary>
    Friend WithEvents Btn_ANA_trig As System.Windows.Forms.Button
    Friend WithEvents Btn_ANA_scale As System.Windows.Forms.Button
    Friend WithEvents Tab_ANA As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents Chart1 As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Dgv_ANA As System.Windows.Forms.DataGridView
    Friend WithEvents Btn_ANA_set As System.Windows.Forms.Button
    Friend WithEvents Btn_ANA_mode As System.Windows.Forms.Button
    ''' <summary>
    ''' Inside this class the name SaveFileDialog refers to this field rather than the type, so the
    ''' type has to be written with its full namespace, as it is here.
    ''' </summary>
    Friend WithEvents SaveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Btn_ANA_save As System.Windows.Forms.Button
    ''' <summary>
    ''' The order of these six column fields does not set the grid's column order; that comes from
    ''' the order in which the columns are added to a DataGridView.
    ''' </summary>
    Friend WithEvents No As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Source As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Parameter1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Parameter2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Parameter3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Parameter4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Lbx_ANALYZER_AVE_V As System.Windows.Forms.Label
    Friend WithEvents Lbx_ANALYZER_AVE_T As System.Windows.Forms.Label
    Friend WithEvents Tbx_ANALYZER_AVE_V As System.Windows.Forms.TextBox
    Friend WithEvents Tbx_ANALYZER_AVE_T As System.Windows.Forms.TextBox
    Friend WithEvents Btn_ANA_Stop As System.Windows.Forms.Button
    Friend WithEvents Lbl_ANALYZER_FREQ As System.Windows.Forms.Label
    Friend WithEvents Tbx_ANALYZER_FREQ As System.Windows.Forms.TextBox
    Friend WithEvents Btn_ANA_saveall As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Tbx_Analyzer_Mode As System.Windows.Forms.TextBox
    ''' <summary>
    ''' ComboBoxEx comes from the separate ComboBoxExLib assembly, so that reference must be present
    ''' for the form to compile or to open in the designer.
    ''' </summary>
    Friend WithEvents Cbx_Analyzer_DataNum As ComboBoxExLib.ComboBoxEx
    Friend WithEvents Lbl_Analyzer_Mode As System.Windows.Forms.Label
    Friend WithEvents Cbx_Analyzer_Func As ComboBoxExLib.ComboBoxEx
    Friend WithEvents Lbl_Analyzer_Func As System.Windows.Forms.Label
    Friend WithEvents Lbl_Analyzer_DataNum As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveAsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitAnalyzerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AnalyzeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Cole2PlotToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ParameterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GraphSetToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnImport As System.Windows.Forms.Button
    Friend WithEvents lblDelaying As System.Windows.Forms.Label
    Friend WithEvents SaveZViewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Lbx_ANALYZER_ERR_NUM As System.Windows.Forms.Label
    Friend WithEvents Lbx_ANALYZER_ERR As System.Windows.Forms.Label

    ' 変数の定義
    Private trigger As Integer
    ''' <summary>
    ''' VB's ^ operator always yields a Double, so 10 ^ (-16) evaluates to 1E-16 and fits a Const
    ''' Double.
    ''' </summary>
    Private Const GRAPH_MINIMUM As Double = 10 ^ (-16)                ' 0とする値
    Private Const AUTOSCALE_MARGIN As Double = 0.4                      ' Autoscale時の余裕度
    ''' <summary>
    ''' These strings address chart areas and series by Name, so each must equal the Name of an
    ''' element in Chart1.
    ''' </summary>
    Public Const AREA_PARAMETER As String = "ChartArea1"
    ''' <summary>
    ''' A lookup by name with a string that no element in Chart1 carries fails, so renaming a chart
    ''' area or series means changing these strings to match.
    ''' </summary>
    Public Const AREA_COLE2PLOT As String = "ChartArea4"
    ''' <summary>
    ''' The series names are Public Const, so other forms and modules compile the literal text into
    ''' their own code and address these series by the same name.
    ''' </summary>
    Public Const SER_PARA1 As String = "Series1"
    Public Const SER_PARA2 As String = "Series2"
    Public Const SER_PARA3 As String = "Series3"
    Public Const SER_PARA4 As String = "Series4"
    Public Const SER_COLE2PLOT As String = "Series7"

    ''' <summary>
    ''' 532 is &amp;H214, the Windows WM_SIZING message sent while the user drags a window border;
    ''' its wParam carries one of the WMSZ_ edge codes below.
    ''' </summary>
    Private Const WM_SIZING As Int32 = 532
    ''' <summary>
    ''' The values 1 to 8 follow the Windows WMSZ_ definitions and must not be renumbered, since
    ''' they are compared with the wParam of WM_SIZING.
    ''' </summary>
    Private Const WMSZ_LEFT As Int32 = 1
    ''' <summary>
    ''' Codes 1 and 2 are the side edges, where only the width changes. Code 3 is the top edge.
    ''' </summary>
    Private Const WMSZ_RIGHT As Int32 = 2
    Private Const WMSZ_TOP As Int32 = 3
    ''' <summary>
    ''' Codes 4, 5, 7 and 8 are corners, where the width and the height both change during one drag.
    ''' </summary>
    Private Const WMSZ_TOPLEFT As Int32 = 4
    Private Const WMSZ_TOPRIGHT As Int32 = 5
    ''' <summary>
    ''' Code 6 is the bottom edge, where only the height changes.
    ''' </summary>
    Private Const WMSZ_BOTTOM As Int32 = 6
    Private Const WMSZ_BOTTOMLEFT As Int32 = 7
    Private Const WMSZ_BOTTOMRIGHT As Int32 = 8

    ''' <summary>
    ''' This field is declared without New, so it stays Nothing until some code in the class assigns
    ''' it; any use must come after that assignment.
    ''' </summary>
    Private FormNameAddIFPort As FormIFNameAdder

End Class
