''' <summary>
''' A settings dialog for the charts on Form_Analyzer. It changes series visibility, series colour
''' and major grid lines directly on Form_Analyzer.Chart1, and it behaves differently in two modes
''' picked by mode_anal: PARAMETER (two parameters) and COLE2PLOT (one X-Y plot). Load builds the
''' layout with InitFrame, copies the chart's current state into gParaOld with GetInitialGraphSet,
''' and then shows that state in the controls with InitGraphSet, in that order. After that, each
''' combo or colour button writes to the chart at once and redraws through RedrawGraph. OK only
''' closes, Reset applies gParaDefault, and Cancel restores gParaOld before closing.
''' </summary>
Public Class Form_Analyzer_Graph

    '****************************************************************************************
    ' 定数定義
    Public Enum _GRAPH_DISP As Integer
        ''' <summary>
        ''' These values are also used as combo SelectedIndex values, so each view and grid combo
        ''' must list its "on" entry first (index 0) and its "off" entry second (index 1).
        ''' </summary>
        _ON = 0
        _OFF
    End Enum
    Public Enum _GRAPH_PARA As Integer
        ''' <summary>
        ''' PARA1 and PARA2 are used as indices into Form_Analyzer.disp_para and into the paraStr
        ''' arrays below.
        ''' </summary>
        PARA1 = 0
        PARA2
    End Enum
    ''' <summary>
    ''' Both arrays are indexed by _GRAPH_PARA and must keep two entries each, because GetParaStr
    ''' accepts any index below 2.
    ''' </summary>
    Private paraStr_JP() As String = {"パラメータ1", "パラメータ2"}
    Private paraStr_En() As String = {"Parameter1", "Parameter2"}
    Private para_Cole2PlotStr_JP As String = "X-Y 軸"
    Private para_Cole2PlotStr_En As String = "X-Y Axis"

    ''' <summary>
    ''' Filled once at Load by GetInitialGraphSet, and read back by Cancel. In COLE2PLOT mode only
    ''' view1, col1 and grid1 are written.
    ''' </summary>
    Private gParaOld As New GraphParam
    ''' <summary>
    ''' Nothing in this form writes to this object, so Reset applies whatever a newly constructed
    ''' GraphParam holds.
    ''' </summary>
    Private gParaDefault As New GraphParam


    '****************************************************************************************
    ' パラメータの名称出力
    Public Function GetParaStr(ByVal index As Integer, ByVal md As Integer) As String
        ' An empty string is returned for any mode other than the two handled and for an index out
        ' of range. For example, index 2 in PARAMETER mode, or index 1 in COLE2PLOT mode, gives
        ' "".
        Dim str As String = ""
        Select Case md
            Case _MODE_ANALYZE.PARAMETER  ' 解析画面表示モード=「アドミタンス」
                '*************************************
                ' パラメータ名称
                If index < 2 Then
                    ' Any language other than "ja-JP" falls back to English. For example, index 1
                    ' with aplilang "fr-FR" gives "Parameter2". A negative index passes the "< 2"
                    ' check and fails on the array access.
                    Select Case aplilang
                        Case "ja-JP"
                            str = paraStr_JP(index)
                        Case "en-US"
                            str = paraStr_En(index)
                        Case Else
                            str = paraStr_En(index)
                    End Select
                End If
            Case _MODE_ANALYZE.COLE2PLOT
                ' COLE2PLOT has only one label, so only index 0 (PARA1) returns text here.
                If index < 1 Then
                    '*************************************
                    ' パラメータ名称
                    Select Case aplilang
                        Case "ja-JP"
                            str = para_Cole2PlotStr_JP
                        Case "en-US"
                            str = para_Cole2PlotStr_En
                        Case Else
                            str = para_Cole2PlotStr_En
                    End Select
                End If
        End Select
        Return str
    End Function

    '****************************************************************************************
    ' フォームロード
    Private Sub Form_Analyzer_Graph_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        '------------------------------------
        ' ウインドウアイコン変更
        Me.Icon = My.Resources.BatteryImpedanceMeter
        '----------------------------------------------------------------------------
        '表示の初期設定
        InitFrame()
        '----------------------------------------------------------------------------
        ' 現在のグラフ設定を読み取る
        GetInitialGraphSet()
        '----------------------------------------------------------------------------
        ' 現在のグラフ設定値を表示にセット
        InitGraphSet(gParaOld)

    End Sub

    '****************************************************************************************
    '表示の初期設定
    Private Sub InitFrame()
        ' In any mode other than these two, the designer layout is left unchanged.
        Select Case mode_anal
            Case _MODE_ANALYZE.PARAMETER
                ' para(0) and para(1) are used as Booleans that show or hide each whole group. A
                ' hidden or disabled group makes its child controls report Visible or Enabled as
                ' False, so Reset and Cancel skip those children and the CanFocus guards in the
                ' handlers exit early.
                Gbx_ANA_Graph_para1.Enabled = (para(0)) ' 有効/無効
                Gbx_ANA_Graph_para1.Visible = (para(0)) ' 表示/非表示
                Gbx_ANA_Graph_para1.Text = GetParaStr(_GRAPH_PARA.PARA1, mode_anal)
                Gbx_ANA_Graph_para2.Enabled = (para(1))
                Gbx_ANA_Graph_para2.Visible = (para(1))
                Gbx_ANA_Graph_para2.Text = GetParaStr(_GRAPH_PARA.PARA2, mode_anal)
                Lbl_ANA_Graph_y_para1_view.Visible = True
                Lbl_ANA_Graph_y_para2_view.Visible = True
                Cbx_ANA_Graph_y_para1_view.Visible = True
                Cbx_ANA_Graph_y_para2_view.Visible = True
            Case _MODE_ANALYZE.COLE2PLOT
                Gbx_ANA_Graph_para1.Enabled = True
                Gbx_ANA_Graph_para1.Visible = True
                Gbx_ANA_Graph_para1.Text = GetParaStr(_GRAPH_PARA.PARA1, mode_anal)
                Gbx_ANA_Graph_para2.Enabled = False
                Gbx_ANA_Graph_para2.Visible = False
                ' In COLE2PLOT mode the plot is always drawn, so the view combos are hidden and
                ' only colour and grid stay on screen.
                Lbl_ANA_Graph_y_para1_view.Visible = False
                Lbl_ANA_Graph_y_para2_view.Visible = False
                Cbx_ANA_Graph_y_para1_view.Visible = False
                Cbx_ANA_Graph_y_para2_view.Visible = False
        End Select
    End Sub

    '****************************************************************************************
    '現在のグラフ設定を読み取る
    Private Sub GetInitialGraphSet()
        ' This must run before InitGraphSet in Load, because InitGraphSet shows the gParaOld
        ' values it fills here.
        Select Case mode_anal
            Case _MODE_ANALYZE.PARAMETER
                ' グラフプロパティから、パラメータの描画状況、
                ' 表示色、グリッド表示の状態を読み取る
                ' setting[0] : param1
                gParaOld.view1 = If(Form_Analyzer.disp_para(_GRAPH_PARA.PARA1), _GRAPH_DISP._ON, _GRAPH_DISP._OFF)
                gParaOld.col1 = Form_Analyzer.Chart1.Series(Form_Analyzer.SER_PARA1).Color
                gParaOld.grid1 = If(Form_Analyzer.Chart1.ChartAreas(Form_Analyzer.AREA_PARAMETER).AxisY.MajorGrid.Enabled, _GRAPH_DISP._ON, _GRAPH_DISP._OFF)
                ' setting[1] : param2
                gParaOld.view2 = If(Form_Analyzer.disp_para(_GRAPH_PARA.PARA2), _GRAPH_DISP._ON, _GRAPH_DISP._OFF)
                gParaOld.col2 = Form_Analyzer.Chart1.Series(Form_Analyzer.SER_PARA2).Color
                gParaOld.grid2 = If(Form_Analyzer.Chart1.ChartAreas(Form_Analyzer.AREA_PARAMETER).AxisY2.MajorGrid.Enabled, _GRAPH_DISP._ON, _GRAPH_DISP._OFF)
            Case _MODE_ANALYZE.COLE2PLOT
                ' グラフプロパティから、
                ' 表示色、グリッド表示の状態を読み取る
                ' setting[0] : param1
                gParaOld.view1 = _GRAPH_DISP._ON
                gParaOld.col1 = Form_Analyzer.Chart1.Series(Form_Analyzer.SER_COLE2PLOT).Color
                ' Only the Y axis grid is read here, although the grid handler switches the X and
                ' Y grids together, so grid1 reflects the Y grid alone.
                gParaOld.grid1 = If(Form_Analyzer.Chart1.ChartAreas(Form_Analyzer.AREA_COLE2PLOT).AxisY.MajorGrid.Enabled, _GRAPH_DISP._ON, _GRAPH_DISP._OFF)
        End Select
    End Sub

    '****************************************************************************************
    '現在のグラフ設定値を表示にセット
    Private Sub InitGraphSet(ByVal _gPara As GraphParam)
        Select Case mode_anal
            Case _MODE_ANALYZE.PARAMETER
                ' グラフプロパティから、パラメータの描画状況、
                ' 表示色、グリッド表示の状態を設定
                ' setting[0] : param1
                Cbx_ANA_Graph_y_para1_view.SelectedIndex = _gPara.view1
                ' The button's BackColor serves as the colour swatch, and the colour click
                ' handlers keep it equal to the series colour.
                Btn_ANA_Graph_y_para1_color.BackColor = _gPara.col1
                Cbx_ANA_Graph_y_para1_grid.SelectedIndex = _gPara.grid1
                ' setting[1] : param2
                Cbx_ANA_Graph_y_para2_view.SelectedIndex = _gPara.view2
                Btn_ANA_Graph_y_para2_color.BackColor = _gPara.col2
                Cbx_ANA_Graph_y_para2_grid.SelectedIndex = _gPara.grid2
            Case _MODE_ANALYZE.COLE2PLOT
                ' グラフプロパティから、
                ' 表示色、グリッド表示の状態を設定
                ' setting[0] : param1
                Cbx_ANA_Graph_y_para1_view.SelectedIndex = _gPara.view1
                Btn_ANA_Graph_y_para1_color.BackColor = _gPara.col1
                Cbx_ANA_Graph_y_para1_grid.SelectedIndex = _gPara.grid1
        End Select
    End Sub

    '****************************************************************************************
    ' グラフの再描画
    Private Sub RedrawGraph()
        ' chk_enable_data records whether the data selector is visible, and the draw needs it to
        ' be True.
        Dim chk_enable_data As Boolean = True
        Dim index As Integer = 0

        ' The graph is redrawn only if the data selector on the analyzer form is visible, has items
        ' and has a selection. Otherwise the chart changes wait for the next draw.
        If Not Form_Analyzer.Cbx_Analyzer_DataNum.Visible Then chk_enable_data = False


        ' For example, with 3 items and item 2 selected, DrawGraph receives SweepMeasList(2). With
        ' no selection, SelectedIndex is -1 and nothing is drawn.
        If Form_Analyzer.Cbx_Analyzer_DataNum.Items.Count > 0 Then
            '-------------------------
            ' 表示インデックスを求める
            index = Form_Analyzer.Cbx_Analyzer_DataNum.SelectedIndex
            If index >= 0 Then
                If chk_enable_data Then
                    Call Form_Analyzer.DrawGraph(SweepMeasList(index))
                End If
            End If
        End If
    End Sub


    '****************************************************************************************
    '****************************************************************************************
    '****************************************************************************************
    Private Sub Cbx_ANA_Graph_y_para1_view_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Cbx_ANA_Graph_y_para1_view.SelectedIndexChanged
        ' While Load fills the combos through InitGraphSet the combo cannot take focus yet, so this
        ' guard stops those programmatic index changes from writing back to the chart or
        ' redrawing. After the form is shown, a programmatic change such as Reset does pass
        ' through, except on a combo whose group InitFrame hid.
        If Me.Cbx_ANA_Graph_y_para1_view.CanFocus = False Then Exit Sub

        Select Case mode_anal
            Case _MODE_ANALYZE.PARAMETER
                ' Index 0 (_ON) maps to True, and every other index, including -1, maps to False.
                If Me.Cbx_ANA_Graph_y_para1_view.SelectedIndex = _GRAPH_DISP._ON Then
                    Form_Analyzer.disp_para(_GRAPH_PARA.PARA1) = True
                Else
                    Form_Analyzer.disp_para(_GRAPH_PARA.PARA1) = False
                End If
            ' COLE2PLOT stores nothing for the view, but the code below still redraws.
            Case _MODE_ANALYZE.COLE2PLOT
        End Select
        '----------------------------------------------------------------------------
        ' グラフの再描画
        Call RedrawGraph()
    End Sub

    Private Sub Btn_ANA_Graph_y_para1_color_Click(sender As Object, e As EventArgs) Handles Btn_ANA_Graph_y_para1_color.Click
        ' AllowFullOpen lets the user open the custom-colour part of the dialog. If the dialog
        ' returns anything other than OK, the method exits before any colour is changed.
        ColorDialog.AllowFullOpen = True
        If ColorDialog.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Exit Sub

        Select Case mode_anal
            Case _MODE_ANALYZE.PARAMETER
                ' Parameter mode uses Series1 and Series2 on ChartArea1, and Cole-Cole mode uses
                ' Series7 on ChartArea4, named by the SER_* and AREA_* constants of Form_Analyzer.
                Form_Analyzer.Chart1.Series(Form_Analyzer.SER_PARA1).Color = ColorDialog.Color
                Btn_ANA_Graph_y_para1_color.BackColor = ColorDialog.Color
            Case _MODE_ANALYZE.COLE2PLOT
                ' In COLE2PLOT mode the first colour button recolours the Cole-Cole series instead
                ' of the first parameter series.
                Form_Analyzer.Chart1.Series(Form_Analyzer.SER_COLE2PLOT).Color = ColorDialog.Color
                Btn_ANA_Graph_y_para1_color.BackColor = ColorDialog.Color
        End Select

        '----------------------------------------------------------------------------
        ' グラフの再描画
        Call RedrawGraph()
    End Sub

    Private Sub Cbx_ANA_Graph_y_para1_grid_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Cbx_ANA_Graph_y_para1_grid.SelectedIndexChanged
        If Me.Cbx_ANA_Graph_y_para1_grid.CanFocus = False Then Exit Sub

        Select Case mode_anal
            Case _MODE_ANALYZE.PARAMETER
                If Me.Cbx_ANA_Graph_y_para1_grid.SelectedIndex = _GRAPH_DISP._ON Then
                    Form_Analyzer.Chart1.ChartAreas(Form_Analyzer.AREA_PARAMETER).AxisY.MajorGrid.Enabled = True
                Else
                    Form_Analyzer.Chart1.ChartAreas(Form_Analyzer.AREA_PARAMETER).AxisY.MajorGrid.Enabled = False
                End If
            Case _MODE_ANALYZE.COLE2PLOT
                ' In COLE2PLOT mode one combo controls the X and Y grids together, so both axes
                ' always match.
                If Me.Cbx_ANA_Graph_y_para1_grid.SelectedIndex = _GRAPH_DISP._ON Then
                    Form_Analyzer.Chart1.ChartAreas(Form_Analyzer.AREA_COLE2PLOT).AxisX.MajorGrid.Enabled = True
                    Form_Analyzer.Chart1.ChartAreas(Form_Analyzer.AREA_COLE2PLOT).AxisY.MajorGrid.Enabled = True
                Else
                    Form_Analyzer.Chart1.ChartAreas(Form_Analyzer.AREA_COLE2PLOT).AxisX.MajorGrid.Enabled = False
                    Form_Analyzer.Chart1.ChartAreas(Form_Analyzer.AREA_COLE2PLOT).AxisY.MajorGrid.Enabled = False
                End If
        End Select
        '----------------------------------------------------------------------------
        ' グラフの再描画
        Call RedrawGraph()
    End Sub

    Private Sub Cbx_ANA_Graph_y_para2_view_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Cbx_ANA_Graph_y_para2_view.SelectedIndexChanged
        ' This handler has no mode check. In COLE2PLOT mode the para2 group is hidden, so CanFocus
        ' is False and the handler exits.
        If Me.Cbx_ANA_Graph_y_para2_view.CanFocus = False Then Exit Sub

        If Me.Cbx_ANA_Graph_y_para2_view.SelectedIndex = _GRAPH_DISP._ON Then
            Form_Analyzer.disp_para(_GRAPH_PARA.PARA2) = True
        Else
            Form_Analyzer.disp_para(_GRAPH_PARA.PARA2) = False
        End If
        '----------------------------------------------------------------------------
        ' グラフの再描画
        Call RedrawGraph()
    End Sub

    Private Sub Btn_ANA_Graph_y_para2_color_Click(sender As Object, e As EventArgs) Handles Btn_ANA_Graph_y_para2_color.Click
        ColorDialog.AllowFullOpen = True
        If ColorDialog.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Exit Sub
        ' The second parameter's colour is only used in PARAMETER mode. In COLE2PLOT mode its
        ' button sits inside the hidden group.
        Form_Analyzer.Chart1.Series(Form_Analyzer.SER_PARA2).Color = ColorDialog.Color
        Btn_ANA_Graph_y_para2_color.BackColor = ColorDialog.Color
        '----------------------------------------------------------------------------
        ' グラフの再描画
        Call RedrawGraph()
    End Sub

    ''' <summary>
    ''' The second parameter's grid lines belong to the secondary Y axis (AxisY2) of the parameter
    ''' area.
    ''' </summary>
    Private Sub Cbx_ANA_Graph_y_para2_grid_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Cbx_ANA_Graph_y_para2_grid.SelectedIndexChanged
        If Me.Cbx_ANA_Graph_y_para2_grid.CanFocus = False Then Exit Sub
        If Me.Cbx_ANA_Graph_y_para2_grid.SelectedIndex = _GRAPH_DISP._ON Then
            Form_Analyzer.Chart1.ChartAreas(Form_Analyzer.AREA_PARAMETER).AxisY2.MajorGrid.Enabled = True
        Else
            Form_Analyzer.Chart1.ChartAreas(Form_Analyzer.AREA_PARAMETER).AxisY2.MajorGrid.Enabled = False
        End If
        '----------------------------------------------------------------------------
        ' グラフの再描画
        Call RedrawGraph()
    End Sub

    '****************************************************************************************
    ' 設定非表（閉じる）
    Private Sub Btn_ANA_set_OK_Click(sender As Object, e As EventArgs) Handles Btn_ANA_set_OK.Click
        ' Every change has already been applied to the chart by the handlers, so OK only closes
        ' the form.
        Me.Close()
    End Sub

    '****************************************************************************************
    ' 設定初期化
    Private Sub Btn_ANA_set_reset_Click(sender As Object, e As EventArgs) Handles Btn_ANA_set_reset.Click
        ' The defaults are written straight to the chart and to disp_para, then InitGraphSet
        ' updates the controls. No RedrawGraph is called here, so a redraw comes only from the
        ' handlers that a changed combo index triggers.
        Select Case mode_anal
            Case _MODE_ANALYZE.PARAMETER
                ' "And" evaluates both operands. A control counts only when it and its parent
                ' group are both enabled and visible, so settings in a hidden group are left as
                ' they are.
                If (Cbx_ANA_Graph_y_para1_view.Enabled And Cbx_ANA_Graph_y_para1_view.Visible) Then
                    Form_Analyzer.disp_para(_GRAPH_PARA.PARA1) = (gParaDefault.view1 = _GRAPH_DISP._ON)
                End If
                If (Btn_ANA_Graph_y_para1_color.Enabled And Btn_ANA_Graph_y_para1_color.Visible) Then
                    Form_Analyzer.Chart1.Series(Form_Analyzer.SER_PARA1).Color = gParaDefault.col1
                End If
                If (Cbx_ANA_Graph_y_para1_grid.Enabled And Cbx_ANA_Graph_y_para1_grid.Visible) Then
                    Form_Analyzer.Chart1.ChartAreas(Form_Analyzer.AREA_PARAMETER).AxisY.MajorGrid.Enabled = (gParaDefault.grid1 = _GRAPH_DISP._ON)
                End If
                If (Cbx_ANA_Graph_y_para2_view.Enabled And Cbx_ANA_Graph_y_para2_view.Visible) Then
                    Form_Analyzer.disp_para(_GRAPH_PARA.PARA2) = (gParaDefault.view2 = _GRAPH_DISP._ON)
                End If
                If (Btn_ANA_Graph_y_para2_color.Enabled And Btn_ANA_Graph_y_para2_color.Visible) Then
                    Form_Analyzer.Chart1.Series(Form_Analyzer.SER_PARA2).Color = gParaDefault.col2
                End If
                If (Cbx_ANA_Graph_y_para2_grid.Enabled And Cbx_ANA_Graph_y_para2_grid.Visible) Then
                    Form_Analyzer.Chart1.ChartAreas(Form_Analyzer.AREA_PARAMETER).AxisY2.MajorGrid.Enabled = (gParaDefault.grid2 = _GRAPH_DISP._ON)
                End If
            Case _MODE_ANALYZE.COLE2PLOT
                ' COLE2PLOT mode has no view combo, so the plot's display flag is forced to True.
                Form_Analyzer.disp_para(_GRAPH_PARA.PARA1) = True
                If (Btn_ANA_Graph_y_para1_color.Enabled And Btn_ANA_Graph_y_para1_color.Visible) Then
                    Form_Analyzer.Chart1.Series(Form_Analyzer.SER_COLE2PLOT).Color = gParaDefault.col1
                End If
                If (Cbx_ANA_Graph_y_para1_grid.Enabled And Cbx_ANA_Graph_y_para1_grid.Visible) Then
                    ' Both COLE2PLOT grids take the single grid1 value, which keeps them in step
                    ' as the grid handler does.
                    Form_Analyzer.Chart1.ChartAreas(Form_Analyzer.AREA_COLE2PLOT).AxisX.MajorGrid.Enabled = (gParaDefault.grid1 = _GRAPH_DISP._ON)
                    Form_Analyzer.Chart1.ChartAreas(Form_Analyzer.AREA_COLE2PLOT).AxisY.MajorGrid.Enabled = (gParaDefault.grid1 = _GRAPH_DISP._ON)
                End If
        End Select

        '----------------------------------------------------------------------------
        ' グラフパラメータを表示に反映
        Call InitGraphSet(gParaDefault)

    End Sub

    '****************************************************************************************
    ' キャンセル（グラフパラメータを選択前の状態に復帰）
    Private Sub Btn_GraphSet_Cancel_Click(sender As Object, e As EventArgs) Handles Btn_GraphSet_Cancel.Click
        ' Cancel restores the state that Load captured, using the same enabled-and-visible checks
        ' as Reset. It then redraws explicitly, because it does not touch the combos and so no
        ' handler runs.
        Select Case mode_anal
            Case _MODE_ANALYZE.PARAMETER
                If (Cbx_ANA_Graph_y_para1_view.Enabled And Cbx_ANA_Graph_y_para1_view.Visible) Then
                    Form_Analyzer.disp_para(_GRAPH_PARA.PARA1) = (gParaOld.view1 = _GRAPH_DISP._ON)
                End If
                If (Btn_ANA_Graph_y_para1_color.Enabled And Btn_ANA_Graph_y_para1_color.Visible) Then
                    Form_Analyzer.Chart1.Series(Form_Analyzer.SER_PARA1).Color = gParaOld.col1
                End If
                If (Cbx_ANA_Graph_y_para1_grid.Enabled And Cbx_ANA_Graph_y_para1_grid.Visible) Then
                    Form_Analyzer.Chart1.ChartAreas(Form_Analyzer.AREA_PARAMETER).AxisY.MajorGrid.Enabled = (gParaOld.grid1 = _GRAPH_DISP._ON)
                End If
                If (Cbx_ANA_Graph_y_para2_view.Enabled And Cbx_ANA_Graph_y_para2_view.Visible) Then
                    Form_Analyzer.disp_para(_GRAPH_PARA.PARA2) = (gParaOld.view2 = _GRAPH_DISP._ON)
                End If
                If (Btn_ANA_Graph_y_para2_color.Enabled And Btn_ANA_Graph_y_para2_color.Visible) Then
                    Form_Analyzer.Chart1.Series(Form_Analyzer.SER_PARA2).Color = gParaOld.col2
                End If
                If (Cbx_ANA_Graph_y_para2_grid.Enabled And Cbx_ANA_Graph_y_para2_grid.Visible) Then
                    Form_Analyzer.Chart1.ChartAreas(Form_Analyzer.AREA_PARAMETER).AxisY2.MajorGrid.Enabled = (gParaOld.grid2 = _GRAPH_DISP._ON)
                End If
            Case _MODE_ANALYZE.COLE2PLOT
                ' As in Reset, the single COLE2PLOT series is always marked as displayed.
                Form_Analyzer.disp_para(_GRAPH_PARA.PARA1) = True
                If (Btn_ANA_Graph_y_para1_color.Enabled And Btn_ANA_Graph_y_para1_color.Visible) Then
                    Form_Analyzer.Chart1.Series(Form_Analyzer.SER_COLE2PLOT).Color = gParaOld.col1
                End If
                If (Cbx_ANA_Graph_y_para1_grid.Enabled And Cbx_ANA_Graph_y_para1_grid.Visible) Then
                    Form_Analyzer.Chart1.ChartAreas(Form_Analyzer.AREA_COLE2PLOT).AxisX.MajorGrid.Enabled = (gParaOld.grid1 = _GRAPH_DISP._ON)
                    Form_Analyzer.Chart1.ChartAreas(Form_Analyzer.AREA_COLE2PLOT).AxisY.MajorGrid.Enabled = (gParaOld.grid1 = _GRAPH_DISP._ON)
                End If
        End Select

        '----------------------------------------------------------------------------
        ' グラフの再描画
        Call RedrawGraph()
        ' The form closes only after the redraw, so the analyzer chart already shows the restored
        ' settings.
        Me.Close()
    End Sub
End Class
