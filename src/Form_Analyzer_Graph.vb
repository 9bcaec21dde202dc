''' <summary>
''' Lets the user adjust the main analyzer chart on Form_Analyzer: the X axis scale, and for each of
''' the two Y series its visibility, colour, axis scale and major grid. On load, InitGraphSet copies
''' the chart's current state into the combo boxes and colour buttons. Each control handler then
''' writes its choice straight back to Form_Analyzer.Chart and calls Form_Analyzer.DrawGraph, so
''' changes take effect at once rather than on OK. Series "Parameter1" is paired with AxisY and
''' "Parameter2" with AxisY2. In every combo box, index 0 means linear, shown or grid on, and index
''' 1 means logarithmic, hidden or grid off.
''' </summary>
Public Class Form_Analyzer_Graph
    Private Sub Form_Analyzer_Graph_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.icon
        '画面初期設定
        InitGraphSet()
    End Sub
#Region "グラフ設定画面処理"
    ''' <summary>
    ''' Reads the chart and sets each control to match it, using the index-0/index-1 convention.
    ''' Changing SelectedIndex raises that combo's SelectedIndexChanged handler, which writes the
    ''' same value back to the chart and redraws. One load or reset can therefore cause several
    ''' redraws. A log axis that the guards below reject would be switched back to linear.
    ''' </summary>
    Private Sub InitGraphSet()
        'x軸
        If Form_Analyzer.Chart.ChartAreas("ChartArea").AxisX.IsLogarithmic = False Then
            ' The X axis has no grid combo, so only its scale is read here.
            Cbx_ANA_Graph_x_scale.SelectedIndex = 0
        Else
            Cbx_ANA_Graph_x_scale.SelectedIndex = 1
        End If
        'y軸パラメータ1
        '表示or非表示
        If Form_Analyzer.Chart.Series("Parameter1").Enabled = True Then
            Cbx_ANA_Graph_y_para1_view.SelectedIndex = 0
        Else
            Cbx_ANA_Graph_y_para1_view.SelectedIndex = 1
        End If
        '表示色
        Me.Btn_ANA_Graph_y_para1_color.BackColor = Form_Analyzer.Chart.Series("Parameter1").Color
        '軸スケール
        If Form_Analyzer.Chart.ChartAreas("ChartArea").AxisY.IsLogarithmic = False Then
            Cbx_ANA_Graph_y_para1_scale.SelectedIndex = 0
        Else
            Cbx_ANA_Graph_y_para1_scale.SelectedIndex = 1
        End If
        'グリッド表示or非表示
        If Form_Analyzer.Chart.ChartAreas("ChartArea").AxisY.MajorGrid.Enabled = True Then
            Cbx_ANA_Graph_y_para1_grid.SelectedIndex = 0
        Else
            Cbx_ANA_Graph_y_para1_grid.SelectedIndex = 1
        End If

        'y軸パラメータ2
        '表示or非表示
        If Form_Analyzer.Chart.Series("Parameter2").Enabled = True Then
            Cbx_ANA_Graph_y_para2_view.SelectedIndex = 0
        Else
            Cbx_ANA_Graph_y_para2_view.SelectedIndex = 1
        End If
        '表示色
        Me.Btn_ANA_Graph_y_para2_color.BackColor = Form_Analyzer.Chart.Series("Parameter2").Color
        '軸スケール
        If Form_Analyzer.Chart.ChartAreas("ChartArea").AxisY2.IsLogarithmic = False Then
            Cbx_ANA_Graph_y_para2_scale.SelectedIndex = 0
        Else
            Cbx_ANA_Graph_y_para2_scale.SelectedIndex = 1
        End If
        'グリッド表示or非表示
        If Form_Analyzer.Chart.ChartAreas("ChartArea").AxisY2.MajorGrid.Enabled = True Then
            Cbx_ANA_Graph_y_para2_grid.SelectedIndex = 0
        Else
            Cbx_ANA_Graph_y_para2_grid.SelectedIndex = 1
        End If
    End Sub
    'ＯＫボタン
    Private Sub Btn_ANA_set_OK_Click(sender As Object, e As EventArgs) Handles Btn_ANA_set_OK.Click
        ' Closing only dismisses the form, because each handler has already changed the chart and
        ' redrawn it.
        Me.Close()
    End Sub
    ''' <summary>
    ''' Every handler goes through this helper, so all redraws use Form_Analyzer.DrawGraph.
    ''' </summary>
    Private Sub RedrawGraph()
        Call Form_Analyzer.DrawGraph()
    End Sub
#Region "x軸"
    ''スケール
    Private Sub Cbx_ANA_Graph_x_scale_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Cbx_ANA_Graph_x_scale.SelectedIndexChanged
        If Cbx_ANA_Graph_x_scale.SelectedIndex = 0 Then
            Form_Analyzer.Chart.ChartAreas("ChartArea").AxisX.IsLogarithmic = False
        Else
            ' A logarithmic X axis is allowed only when Variable.sweepcount is above 0. Otherwise
            ' a message is shown and the combo is set back to linear.
            If Variable.sweepcount > 0 Then
                Form_Analyzer.Chart.ChartAreas("ChartArea").AxisX.IsLogarithmic = True
            Else
                MsgBox(My.Resources.CantsetLog1)
                ' Setting the index back to 0 runs this handler again, which sets the axis to
                ' linear and redraws. The outer call then redraws a second time.
                Cbx_ANA_Graph_x_scale.SelectedIndex = 0
            End If
        End If
        Call RedrawGraph()
    End Sub
#End Region
#Region "y軸パラメータ1"
#Region "表示or非表示"
    Private Sub Cbx_ANA_Graph_y_para1_view_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Cbx_ANA_Graph_y_para1_view.SelectedIndexChanged
        If Cbx_ANA_Graph_y_para1_view.SelectedIndex = 0 Then
            Form_Analyzer.Chart.Series("Parameter1").Enabled = True
        Else
            Form_Analyzer.Chart.Series("Parameter1").Enabled = False
        End If
        Call RedrawGraph()
    End Sub
    'y軸パラメータ1表示色
    Private Sub Btn_ANA_Graph_y_para1_color_Click(sender As Object, e As EventArgs) Handles Btn_ANA_Graph_y_para1_color.Click
        ' AllowFullOpen lets the dialog's custom-colour section be opened.
        ColorDialog.AllowFullOpen = True

        'ダイアログを表示する
        If ColorDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            ' The chart series and the button change only when the dialog returns OK. On cancel
            ' both keep their old colour.
            Form_Analyzer.Chart.Series("Parameter1").Color = ColorDialog.Color
            Btn_ANA_Graph_y_para1_color.BackColor = ColorDialog.Color
        End If
        ' The redraw runs whether or not the dialog was confirmed.
        Call RedrawGraph()
    End Sub
#End Region
#Region "軸スケール"
    Private Sub Cbx_ANA_Graph_y_para1_scale_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Cbx_ANA_Graph_y_para1_scale.SelectedIndexChanged
        If Cbx_ANA_Graph_y_para1_scale.SelectedIndex = 0 Then
            Form_Analyzer.Chart.ChartAreas("ChartArea").AxisY.IsLogarithmic = False
        Else
            ' For Parameter1 (AxisY), log scale also needs Variable_lib.CheckMinus(0) to return
            ' True. Because `And` is used, CheckMinus is called even when sweepcount is 0. If
            ' either test fails, CantsetLog2 is shown and the combo returns to linear.
            If Variable.sweepcount > 0 And Variable_lib.CheckMinus(0) = True Then
                Form_Analyzer.Chart.ChartAreas("ChartArea").AxisY.IsLogarithmic = True
            Else
                MsgBox(My.Resources.CantsetLog2)
                Cbx_ANA_Graph_y_para1_scale.SelectedIndex = 0
            End If
        End If
        Call RedrawGraph()
    End Sub
#End Region
#Region "グリッド表示"
    Private Sub Cbx_ANA_Graph_y_para1_grid_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Cbx_ANA_Graph_y_para1_grid.SelectedIndexChanged
        If Cbx_ANA_Graph_y_para1_grid.SelectedIndex = 0 Then
            Form_Analyzer.Chart.ChartAreas("ChartArea").AxisY.MajorGrid.Enabled = True
        Else
            Form_Analyzer.Chart.ChartAreas("ChartArea").AxisY.MajorGrid.Enabled = False
        End If
        Call RedrawGraph()
    End Sub
#End Region
#End Region
#Region "y軸パラメータ2"
#Region "表示or非表示"
    Private Sub Cbx_ANA_Graph_y_para2_view_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Cbx_ANA_Graph_y_para2_view.SelectedIndexChanged
        If Cbx_ANA_Graph_y_para2_view.SelectedIndex = 0 Then
            Form_Analyzer.Chart.Series("Parameter2").Enabled = True
        Else
            Form_Analyzer.Chart.Series("Parameter2").Enabled = False
        End If
        Call RedrawGraph()
    End Sub
    'y軸パラメータ2表示色
    Private Sub Btn_ANA_Graph_y_para2_color_Click(sender As Object, e As EventArgs) Handles Btn_ANA_Graph_y_para2_color.Click
        ColorDialog.AllowFullOpen = True

        'ダイアログを表示する
        If ColorDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Form_Analyzer.Chart.Series("Parameter2").Color = ColorDialog.Color
            Btn_ANA_Graph_y_para2_color.BackColor = ColorDialog.Color
        End If
        Call RedrawGraph()
    End Sub
#End Region
#Region "軸スケール"
    Private Sub Cbx_ANA_Graph_y_para2_scale_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Cbx_ANA_Graph_y_para2_scale.SelectedIndexChanged
        If Cbx_ANA_Graph_y_para2_scale.SelectedIndex = 0 Then
            Form_Analyzer.Chart.ChartAreas("ChartArea").AxisY2.IsLogarithmic = False
        Else
            ' Same rule as the Parameter1 scale handler, but CheckMinus(1) is used for Parameter2
            ' and AxisY2.
            If Variable.sweepcount > 0 And Variable_lib.CheckMinus(1) = True Then
                Form_Analyzer.Chart.ChartAreas("ChartArea").AxisY2.IsLogarithmic = True
            Else
                MsgBox(My.Resources.CantsetLog2)
                Cbx_ANA_Graph_y_para2_scale.SelectedIndex = 0
            End If
        End If
        Call RedrawGraph()
    End Sub
#End Region
#Region "グリッド表示"
    Private Sub Cbx_ANA_Graph_y_para2_grid_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Cbx_ANA_Graph_y_para2_grid.SelectedIndexChanged
        If Cbx_ANA_Graph_y_para2_grid.SelectedIndex = 0 Then
            Form_Analyzer.Chart.ChartAreas("ChartArea").AxisY2.MajorGrid.Enabled = True
        Else
            Form_Analyzer.Chart.ChartAreas("ChartArea").AxisY2.MajorGrid.Enabled = False
        End If
        Call RedrawGraph()
    End Sub
#End Region
#End Region
    Private Sub Btn_ANA_set_reset_Click(sender As Object, e As EventArgs) Handles Btn_ANA_set_reset.Click
        ' ResetGraphset changes the chart on Form_Analyzer, and then InitGraphSet brings the
        ' controls back in line with it. This order matters: the other way round, the controls
        ' would show the settings from before the reset.
        Form_Analyzer.ResetGraphset()
        Call InitGraphSet()
    End Sub
#End Region
End Class
