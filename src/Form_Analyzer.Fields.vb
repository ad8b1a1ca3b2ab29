' Holds the state and event handlers of the analyzer form. The constructor attaches an
' interface-name adder and rebuilds the sweep measurement list when needed. An imported CSV flows
' from btnImport_Click through LoadFile into a list of STRUCTURE_SWEEPMEAS, which goes to
' DrawGraph and then to DrawList. A tab change calls UpdateControlNameByTabSelected, which uses
' RemoveAccelerator so that toolbar buttons show the save texts without their accelerator suffix.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.FileIO

Partial Public Class Form_Analyzer
    Inherits System.Windows.Forms.Form

    Private meas_check As Boolean = False
    Private TickOld As Double = 0
    Private Bairitsu As Double = 1
    Private originX As Double = 0
    Private originY As Double = 0
    ''' <summary>
    ''' The upper bound of 3 gives four flags, indexed 0 to 3 as in the note.
    ''' </summary>
    Public disp_para(3) As Boolean   '測定リスト表示項目 (0)インピーダンス、(1) 容量成分、(2)抵抗成分、(3) 位相　
    Public tooltip As New ToolTip    'ツールチップ
    ''' <summary>
    ''' Starts as NaN, which compares unequal to every value, so no saved X position can match at
    ''' first.
    ''' </summary>
    Public lastmousexval As Double = Double.NaN    'ツールチップのX座標のを保存

    Private fixedRate As Double = 1.0671936758893281

    Private bAbnormal As Boolean = False

    Public Enum AXIS_TYPE
        _X = 0
        _X2 = 1
        _Y = 2
        _Y2 = 3
    End Enum

    ''' <summary>
    ''' The frequency has no parameter slot of its own; it labels with the empty OFF slot.
    ''' </summary>
    Public Enum e_Parameter
        frequency = PARAMETER.OFF
    End Enum


    Public Structure RECT
        Dim left As Integer
        Dim top As Integer
        Dim right As Integer
        Dim bottom As Integer
    End Structure

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' The adder is given this form and must exist before AddIFName is called on it.
        FormNameAddIFPort = New FormIFNameAdder(Me)

        FormNameAddIFPort.AddIFName()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        ' 初期サイン値・初期範囲値の現在の保存値を取り込んではいけません。
        If Not sweep_config Or SweepMeas.Count = 0 Then
            ' Point calculation runs only after the list is created with MeasPointMax and
            ' initialised.
            CreateSweepMeas(MeasPointMax)
            InitSweepMeasEx()
            ' The points start from the stored sweep settings until the settings dialog sets a list.
            CalcSweepPoint(Sweep.sweep_set_mode, Sweep.sweep_num)

            SweepMeas_Cbx_MEAS_set = False
            SweepMeas_Cbx_OutputNo = True
        End If
    End Sub

    Private Sub btnImport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnImport.Click
        Dim ofdImport As New OpenFileDialog
        ofdImport.FileName = "default.csv"
        ofdImport.InitialDirectory = "C:\"
        ofdImport.Filter = "CSVファイル(*.csv)|*.csv|すべてのファイル(*.*)|*.*"
        ofdImport.FilterIndex = 0
        ofdImport.Title = "インポートするファイルを選択してください"
        ofdImport.RestoreDirectory = True

        ' The dialog refuses a missing file or path, so LoadFile only receives a chosen existing
        ' file; Cancel skips loading.
        ofdImport.CheckFileExists = True
        ofdImport.CheckPathExists = True

        If ofdImport.ShowDialog() = Windows.Forms.DialogResult.OK Then
            LoadFile(ofdImport.FileName)
        End If

    End Sub

    Private Sub LoadFile(ByVal strName As String)
        ' All rows are read before any parsing, decoded with code page 932 (Shift_JIS).
        Dim buf As New ArrayList
        '文字列を読み込んでいく
        Using parsedFile As New TextFieldParser( _
                strName, _
                System.Text.Encoding.GetEncoding(932))

            parsedFile.TextFieldType = FieldType.Delimited
            parsedFile.Delimiters = New String() {","}

            Do Until parsedFile.EndOfData

                Dim row As String() = parsedFile.ReadFields
                buf.Add(row)

            Loop
        End Using

        ' Row 0 is a header and is skipped: 11 rows give 10, so rows 1 to 10 are used; an empty or
        ' header-only file runs no loop and draws empty lists.
        Dim row_num As Integer = buf.Count - 1

        Dim measList As New List(Of STRUCTURE_SWEEPMEAS)

        For i As Integer = 1 To row_num
            Dim meas As New STRUCTURE_SWEEPMEAS

            ' Each data row needs at least eight fields; columns 3 to 7 hold the point and the
            ' four parameters, and columns 0 to 2 are ignored.
            Dim s As String() = CType(buf(i), String())
            meas.point = StringToDouble(s(3), False)
            meas.para1 = StringToDouble(s(4), False)
            meas.para2 = StringToDouble(s(5), False)
            meas.para3 = StringToDouble(s(6), False)
            meas.para4 = StringToDouble(s(7), False)
            measList.Add(meas)
        Next

        Call DrawGraph(measList)

        Call DrawList(measList)
    End Sub

    ''' <summary>
    ''' Update the control names on the Ribbon/Menu by selected tab index
    ''' </summary>
    ''' <param name="index">0: Graph tab / 1: List tab</param>
    ''' <remarks></remarks>
    Private Sub UpdateControlNameByTabSelected(ByVal index As Integer)
        Dim objFile As ToolStripItem = MenuStrip1.Items("FileToolStripMenuItem")
        Dim objSave As ToolStripItem = Nothing
        Dim objSaveAll As ToolStripItem = Nothing

        ' Each lookup is checked, so when the File menu or its save items are absent, only the
        ' buttons are relabelled.
        If Not IsNothing(objFile) Then
            Dim objFileMenu As ToolStripMenuItem = objFile

            If Not IsNothing(objFileMenu) Then
                objSave = objFileMenu.DropDownItems("SaveAsToolStripMenuItem")
                objSaveAll = objFileMenu.DropDownItems("SaveAllToolStripMenuItem")
            End If
        End If

        ' Any index other than 0 uses the list texts; the buttons get the text without its
        ' accelerator, while the menu items keep the full text.
        If index = 0 Then
            Btn_ANA_save.Text = RemoveAccelerator(My.Resources.CtrlTextSave_Graph)
            Btn_ANA_saveall.Text = RemoveAccelerator(My.Resources.CtrlTextSaveAll_Graph)

            If Not IsNothing(objSave) Then
                objSave.Text = My.Resources.CtrlTextSave_Graph
            End If

            If Not IsNothing(objSaveAll) Then
                objSaveAll.Text = My.Resources.CtrlTextSaveAll_Graph
            End If
        Else
            Btn_ANA_save.Text = RemoveAccelerator(My.Resources.CtrlTextSave_List)
            Btn_ANA_saveall.Text = RemoveAccelerator(My.Resources.CtrlTextSaveAll_List)

            If Not IsNothing(objSave) Then
                objSave.Text = My.Resources.CtrlTextSave_List
            End If

            If Not IsNothing(objSaveAll) Then
                objSaveAll.Text = My.Resources.CtrlTextSaveAll_List
            End If
        End If
    End Sub

    Private Sub Tab_ANA_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Tab_ANA.SelectedIndexChanged
        UpdateControlNameByTabSelected(Tab_ANA.SelectedIndex)
    End Sub

    ''' <summary>
    ''' 文字列からアクセラレータの情報を削除します(アクセラレータの情報はこの文字列"(&"の後に"X"という文字列で定義されている)
    ''' </summary>
    ''' <param name="str">文字列</param>
    ''' <returns>アクセラレータを削除された文字列</returns>
    ''' <remarks></remarks>
    Private Function RemoveAccelerator(ByVal str As String) As String
        Dim ret As String = ""
        Dim index As Integer = 0

        ret = str

        ' The last "(&" is used and everything from it to the end is cut, so "Save(&S)..." becomes
        ' "Save"; a string without it is returned unchanged.
        index = str.LastIndexOf("(&")

        If index > -1 Then
            ret = str.Remove(index)
        End If

        Return ret
    End Function

End Class
