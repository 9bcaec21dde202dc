' Drives the analyzer screen. On load it puts the instrument into analyzer mode, syncs the sweep
' settings when Reset returns False, sets a sequential sweep trigger and the measured parameter,
' then prepares the chart and the value grid. Each trigger press runs a fixed chain: it triggers,
' parses one comma-separated reply into SweepMeas, then redraws the chart and the grid from that
' array. The parse, the chart and the grid all walk Sweep.sweep_num rows and follow para(0) and
' para(2), dropping a series or CSV field, or storing 0, when that entry is OFF. Saving writes
' either the chart image or a CSV of SweepMeas, chosen by the selected tab.
Imports System.IO
Imports Microsoft.VisualBasic
Imports System.Windows.Forms.DataVisualization.Charting

''' <summary>
''' Measurements, sweep settings and parameter choices come from shared members (SweepMeas, Sweep,
''' para, sweepcount) rather than being passed between methods, so each method relies on the ones
''' before it having updated them.
''' </summary>
Public Class Form_Analyzer
    '---------------------------------------------------------------------------
    '   各フォームロード処理
    '   外部から呼ばれる関数

    '   In  : なし
    '   Out : なし

    '   Note : FORMロード時に起動
    '---------------------------------------------------------------------------
    Private Sub Form_Analyzer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '初期設定
        Icon = My.Resources.icon
        Call CheckCommandErr()

        '計測モードセット
        SetMode(modeStr(_MODE.ANALYZER))

        'ANA SETUP同期処理
        If Reset() = False Then
            ' SyncANAset and SetSweepPoint run only when Reset returns False, and SetSweepPoint
            ' always gets the sweep1 start, stop, count and scale in START_STOP form.
            Call SyncANAset()
            Call SetSweepPoint(_SWEEPNOMMODE.START_STOP, Sweep.sweep1_start, Sweep.sweep1_stop, Sweep.sweep_num, Sweep.sweep1_scale)
        End If

        'メイントリガー設定
        SetMode(modeStr(_MODE.ANALYZER))            'トリガーの設定はSYSTEM画面（PARAMETER画面）でのみ設定可能
        SetSweepTrig(_SWEEPTRIG.SEQUENTIAL)         '計測ポイントに同期してメイントリガーを設定

        'MEASのPARAMETERを強制設定 Cs-Rs限定 （下位に2つ表示）
        SetMeasVal("6")

        ' Axis and series setup runs first, so the series already match para when InitGraph sets
        ' their legends and clears their points. InitList then builds the grid headers from the
        ' same para values.
        Call ResetGraphset()
        Call InitGraph()
        Call InitList()

        ' A zero count sends the next DrawGraph into its branch that only turns a logarithmic X
        ' axis back to linear, because no parsed rows exist yet to check.
        sweepcount = 0

    End Sub

    '---------------------------------------------------------------------------
    '   各ボタンの設定
    '   内部のみ

    '   In  : なし
    '   Out : なし

    '   Note :
    '---------------------------------------------------------------------------
    Private Sub Btn_ANA_trig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_ANA_trig.Click
        'TRIG
        Call ExecTrg()

        'GUI連打抑止
        Call EnabledMeas()

        '測定データの取得
        Call GetMeasureData()

        'グラフの表示
        Call DrawGraph()

        '測定値TABの表示
        Call DrawList()

        'GUI連打抑止
        Call EnabledIdle()

    End Sub
    ''' <summary>
    ''' ExecAutoscale runs first, and the chart recalculation only refits the axes to points already
    ''' plotted. It adds no data.
    ''' </summary>
    Private Sub Btn_ANA_scale_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_ANA_scale.Click
        'オートスケール
        Call ExecAutoscale()

        'グラフタブの横縦スケールの再計算
        Chart.ChartAreas("ChartArea").RecalculateAxesScale()

    End Sub

    '---------------------------------------------------------------------------
    '   測定値を取得して表示データを上書き
    '   内部のみ

    '   In  : なし
    '   Out : なし

    '   Note :
    '---------------------------------------------------------------------------
    Private Sub GetMeasureData()
        ' point is the read cursor into vals. It moves apart from readrow because each row uses
        ' one to three tokens.
        Dim point As Integer
        Dim val As String = ""

        '測定値の取得（TRIG後数秒でGetMeasureを実行するとReady表示なし）
        Call GetMeasure(val)
        ' The reply is split on commas into one flat list. Each sweep point takes one token for
        ' the source value, then one for para1 and one for para2, but only while that parameter is
        ' not OFF. With 3 points and both parameters on, 9 tokens are read; with para2 off, 6. A
        ' shorter reply makes vals(point) throw IndexOutOfRangeException.
        Dim vals As String() = val.Split(","c)

        '測定値を配列に格納
        Dim Colmax As Integer = Sweep.sweep_num
        ' sweepcount is reset and then counted up per parsed row, so after a full parse it equals
        ' Sweep.sweep_num. DrawGraph uses it to tell whether parsed values exist.
        sweepcount = 0
        point = 0
        ' Trace with para(0) on and para(2) off: row 0 reads vals(0) as the source and vals(1) as
        ' para1, and row 1 reads vals(2) and vals(3). Row r therefore starts at index 2*r.
        For readrow = 0 To Colmax - 1

            'source
            SweepMeas(readrow).point = vals(point)
            point = point + 1

            '内部カウント
            sweepcount = sweepcount + 1

            'para1
            If (para(0) <> PARAMETER.OFF) Then
                ' Only entries 0 and 2 of para are consulted. The read order of source, para1 and
                ' para2 decides which field each token lands in.
                SweepMeas(readrow).para1 = vals(point)
                point = point + 1
            Else
                ' A parameter set to OFF consumes no token and is stored as 0, so the table still
                ' shows a value in its column.
                SweepMeas(readrow).para1 = 0
            End If

            'para2
            If (para(2) <> PARAMETER.OFF) Then
                SweepMeas(readrow).para2 = vals(point)
                point = point + 1
            Else
                SweepMeas(readrow).para2 = 0
            End If
        Next
    End Sub


    '---------------------------------------------------------------------------
    '   グラフTABの表示
    '   内部のみ

    '   In  : なし
    '   Out : なし

    '   Note :
    '---------------------------------------------------------------------------
    Public Sub InitGraph()
        'グラフの線数分だけ設定
        Chart.Series("Parameter1").LegendText = paralabel(para(0))
        ' DrawGraph calls this before plotting, so the legends always follow the current para
        ' values.
        Chart.Series("Parameter2").LegendText = paralabel(para(2))

        'グラフデータクリア
        Chart.Series("Parameter1").Points.Clear()
        ' Both series are cleared, even a disabled one, so each draw starts from an empty chart
        ' instead of adding to the previous sweep.
        Chart.Series("Parameter2").Points.Clear()

    End Sub
    ''' <summary>
    ''' Forces all three axes back to linear and shows a series only when its parameter is not OFF.
    ''' Only the left Y axis keeps major grid lines, so a single grid is drawn.
    ''' </summary>
    Public Sub ResetGraphset()
        '横軸設定
        Chart.ChartAreas("ChartArea").AxisX.IsLogarithmic = False

        'noneをcheck
        '左軸
        If (para(0) <> PARAMETER.OFF) Then
            '左軸
            Chart.Series("Parameter1").Enabled = True
        Else
            Chart.Series("Parameter1").Enabled = False
        End If
        Chart.Series("Parameter1").Color = Color.LimeGreen
        '左軸
        Chart.ChartAreas("ChartArea").AxisY.IsLogarithmic = False
        Chart.ChartAreas("ChartArea").AxisY.MajorGrid.Enabled = True

        '右軸
        If (para(2) <> PARAMETER.OFF) Then
            Chart.Series("Parameter2").Enabled = True
        Else
            Chart.Series("Parameter2").Enabled = False
        End If
        Chart.Series("Parameter2").Color = Color.Orange
        '右軸
        Chart.ChartAreas("ChartArea").AxisY2.IsLogarithmic = False
        Chart.ChartAreas("ChartArea").AxisY2.MajorGrid.Enabled = False

    End Sub

    '---------------------------------------------------------------------------
    '   グラフ表示
    '   内部のみ

    '   In  : なし
    '   Out : なし

    '   Note :
    '---------------------------------------------------------------------------
    Public Sub DrawGraph()

        '測定中に強制的にモードが変わる場合の対応
        Call InitGraph()

        'Log対応
        If sweepcount > 0 Then
            '依存チェック(SWP数>0）
            '  para0=off以外 かつ　Yx軸がLogの場合
            If (Variable.para(0) <> PARAMETER.OFF) AndAlso (Chart.ChartAreas("ChartArea").AxisY.IsLogarithmic = True) Then
                'Check用の計測値をチェック(0)
                If CheckMinus(0) = False Then
                    '依存性を解除(SWP数>0）
                    MsgBox(My.Resources.ChangeLinear1)
                    ' When CheckMinus(0) returns False, the message box is shown first and the
                    ' left axis is then set linear, before any point is added.
                    Chart.ChartAreas("ChartArea").AxisY.IsLogarithmic = False
                End If
            End If
            '  para2=off以外 かつ　Y2x軸がLogの場合
            If (Variable.para(2) <> PARAMETER.OFF) Then
                If (Chart.ChartAreas("ChartArea").AxisY2.IsLogarithmic = True) Then
                    'Check用の計測値をチェック(1)
                    If CheckMinus(1) = False Then
                        '依存性を解除(SWP数>0）
                        MsgBox(My.Resources.ChangeLinear2)
                        ' This check runs only while para(2) is on, so a logarithmic Y2 axis stays
                        ' logarithmic while Parameter2 is OFF.
                        Chart.ChartAreas("ChartArea").AxisY2.IsLogarithmic = False
                    End If
                End If
            End If
        Else
            '全解除。SWP数=0→負表示の解除
            If (Chart.ChartAreas("ChartArea").AxisX.IsLogarithmic = True) Then
                MsgBox(My.Resources.ChangeLinear3)
                ' With no parsed rows, only the X axis is forced linear. Y and Y2 keep their
                ' setting until data arrives.
                Chart.ChartAreas("ChartArea").AxisX.IsLogarithmic = False
            End If
        End If

        'min/maxの初期化
        para1_min = 0
        para2_min = 0
        para1_max = 0
        para2_max = 0

        '横軸の範囲設定
        If (Variable.Sweep.sweep_set_mode = _SWEEPNOMMODE.INTERVAL) Then
            '等間隔の場合はポイント数
            Chart.ChartAreas("ChartArea").AxisX.Minimum = 0
            ' In the INTERVAL sweep_set_mode the X axis is the point index. 201 points give a range of 0 to
            ' 200.
            Chart.ChartAreas("ChartArea").AxisX.Maximum = Variable.Sweep.sweep_num - 1
        Else
            '等間隔以外の場合はは測定値の範囲
            Chart.ChartAreas("ChartArea").AxisX.Minimum = Variable.SweepMeas(0).point
            ' Outside INTERVAL mode, the X range runs from the first row's source value to the
            ' last row's. For example, source values from 100 to 1000 give an axis from 100 to
            ' 1000.
            Chart.ChartAreas("ChartArea").AxisX.Maximum = Variable.SweepMeas(Variable.Sweep.sweep_num - 1).point
        End If

        'minmax設定とグラフ表示
        For readrow = 0 To Sweep.sweep_num - 1
            'para1
            If (CheckMeasError(SweepMeas(readrow).para1) = True) Then
                ' A row whose para1 fails CheckMeasError is skipped for both plotting and min/max.
                ' In INTERVAL mode the X value is the row index, matching the 0 to sweep_num-1
                ' range set above; otherwise it is the row's source value.
                If (Variable.Sweep.sweep_set_mode = _SWEEPNOMMODE.INTERVAL) Then
                    '等間隔の場合はポイント数
                    Chart.Series("Parameter1").Points.Add(New DataPoint(readrow, SweepMeas(readrow).para1))
                Else
                    '等間隔以外の場合はは測定値の範囲
                    Chart.Series("Parameter1").Points.Add(New DataPoint(SweepMeas(readrow).point, SweepMeas(readrow).para1))
                End If
                'minmax設定
                If (para1_min > SweepMeas(readrow).para1) Then
                    ' Because min and max start at 0, the range always includes zero. Values 5 and
                    ' 8 leave para1_min at 0 and para1_max at 8, and values -3 and -1 give -3 and
                    ' 0.
                    para1_min = SweepMeas(readrow).para1
                End If
                If (para1_max < SweepMeas(readrow).para1) Then
                    para1_max = SweepMeas(readrow).para1
                End If
            End If
            'para2
            If (CheckMeasError(SweepMeas(readrow).para2) = True) Then
                ' Follows the same rules as para1, applied to para2 and Parameter2. Points are
                ' added even when that series is disabled.
                If (Variable.Sweep.sweep_set_mode = _SWEEPNOMMODE.INTERVAL) Then
                    '等間隔の場合はポイント数
                    Chart.Series("Parameter2").Points.Add(New DataPoint(readrow, SweepMeas(readrow).para2))
                Else
                    '等間隔以外の場合はは測定値の範囲
                    Chart.Series("Parameter2").Points.Add(New DataPoint(SweepMeas(readrow).point, SweepMeas(readrow).para2))
                End If
                'minmax設定
                If (para2_min > SweepMeas(readrow).para2) Then
                    para2_min = SweepMeas(readrow).para2
                End If
                If (para2_max < SweepMeas(readrow).para2) Then
                    para2_max = SweepMeas(readrow).para2
                End If
            End If
        Next

        '横縦スケールの再計算
        Chart.ChartAreas("ChartArea").RecalculateAxesScale()

    End Sub

    '---------------------------------------------------------------------------
    '   測定値TABの表示
    '   内部のみ

    '   In  : なし
    '   Out : なし

    '   Note :
    '---------------------------------------------------------------------------
    Public Sub InitList()
        '列ヘッダー
        Dgv_ANA.Columns(1).HeaderCell.Value = sweepmainStr(Sweep.main_source) & "(" & sweepmainunitStr(Sweep.main_source) & ")"
        ' Columns 2 and 3 get labels even when their parameter is OFF, because the grid always
        ' shows both columns and GetMeasureData stores 0 there.
        Dgv_ANA.Columns(2).HeaderCell.Value = paralabel(para(0)) & unitStr2(para(0))
        Dgv_ANA.Columns(3).HeaderCell.Value = paralabel(para(2)) & unitStr2(para(2))
        'データクリア
        Dgv_ANA.Rows.Clear()

    End Sub
    Private Sub DrawList()
        '測定値TABの表示
        Call InitList()

        For readrow = 0 To Sweep.sweep_num - 1
            ' InitList has just cleared the rows, so the new row's index equals readrow and the
            ' cell writes can address it directly.
            Dgv_ANA.Rows.Add()
            ' Column 0 is a one-based row number, so readrow 0 shows 1.
            Dgv_ANA(0, readrow).Value = readrow + 1
            Dgv_ANA(1, readrow).Value = SweepMeas(readrow).point
            Dgv_ANA(2, readrow).Value = SweepMeas(readrow).para1
            Dgv_ANA(3, readrow).Value = SweepMeas(readrow).para2
        Next

    End Sub

    '---------------------------------------------------------------------------
    '   アナライザーを終了
    '   内部のみ

    '   In  : なし
    '   Out : なし

    '   Note :
    '---------------------------------------------------------------------------
    Private Sub Btn_ANA_mode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_ANA_mode.Click
        Call Me.Close()

    End Sub

    '---------------------------------------------------------------------------
    '   SET UP画面にて設定
    '   内部のみ

    '   In  : なし
    '   Out : なし

    '   Note :
    '---------------------------------------------------------------------------
    Private Sub Btn_ANA_set_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_ANA_set.Click
        ' ShowDialog blocks until the setup dialog closes. The chart and grid are not redrawn
        ' here.
        Call Form_Analyzer_Set.ShowDialog()

    End Sub

    '---------------------------------------------------------------------------
    '   グラフの保存
    '   内部のみ

    '   In  : なし
    '   Out : なし

    '   Note :
    '---------------------------------------------------------------------------
    Private Sub Btn_ANA_save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_ANA_save.Click

        'アナライザ（Graph TAB）
        If (Tab_ANA.SelectedIndex = 0) Then
            ' Tab index 0 is the graph tab, and any other tab saves the measurement list.
            Call saveGraph()
        Else
            Call SaveList()
        End If

    End Sub
    Private Sub SaveList()

        'ファイル名と場所の指定
        Dim filepath As String = ""
        Dim date_now As DateTime = DateTime.Now
        ' The default file name is the current local time in yyyy-MM-dd_HH-mm-ss form, with no
        ' extension. The dialog adds the extension from the chosen filter.
        Dim file_name As String = date_now.ToString("yyyy-MM-dd_HH-mm-ss")

        'リストの保存（Text）
        SaveFileDialog.Filter = "CSV (*.csv)|*.csv|Text (*.txt)|*.txt"
        SaveFileDialog.Title = My.Resources.Saveas
        SaveFileDialog.FileName = file_name

        'リストファイルのパスを取得
        If SaveFileDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Both filter choices produce the same comma-separated text. The file is overwritten,
            ' not appended, and encoded as Shift_JIS.
            filepath = SaveFileDialog.FileName

            'csvファイルに保存
            Dim writer As System.IO.StreamWriter = New System.IO.StreamWriter(filepath, False, System.Text.Encoding.GetEncoding("shift_jis"))

            'ヘッダー
            writer.Write("No.")
            ' The source header matches the grid's column 1 header. The parameter headers here
            ' carry only the label, without the unit the grid adds.
            writer.Write("," & sweepmainStr(Sweep.main_source) & "(" & sweepmainunitStr(Sweep.main_source) & ")")
            ' Columns for parameters set to OFF are skipped here and in every data row, so the
            ' header and the rows keep the same column count.
            If (para(0) <> PARAMETER.OFF) Then
                writer.Write("," & paralabel(para(0)))
            End If
            If (para(2) <> PARAMETER.OFF) Then
                writer.Write("," & paralabel(para(2)))
            End If
            ' vbCrLf ends each line, giving Windows line endings.
            writer.Write(vbCrLf)

            'データ出力
            For readrow = 0 To Sweep.sweep_num - 1
                ' Rows are numbered from 1 as in the grid, so the third sweep point is written as
                ' row 3.
                writer.Write(Convert.ToString(readrow + 1))
                writer.Write("," & Convert.ToString(SweepMeas(readrow).point))
                If (para(0) <> PARAMETER.OFF) Then
                    writer.Write("," & Convert.ToString(SweepMeas(readrow).para1))
                End If
                If (para(2) <> PARAMETER.OFF) Then
                    writer.Write("," & Convert.ToString(SweepMeas(readrow).para2))
                End If
                writer.Write(vbCrLf)
            Next

            'ファイルを閉じる
            writer.Close()

        End If

    End Sub
    Private Sub saveGraph()

        'ファイル名と場所の指定
        Dim filepath As String = ""
        Dim file_name As String = DateTime.Now.ToString("yyyy-MM-dd_HH-mm-ss")

        ' FilterIndex is one-based, so the order of this filter string fixes the mapping below.
        ' For example, the second entry, JPEG, gives index 2.
        SaveFileDialog.Filter = "BMP (*.bmp)|*.bmp|JPEG (*.jpg)|*.jpg|GIF (*.gif)|*.gif|PNG (*.png)|*.png"
        SaveFileDialog.Title = My.Resources.Saveas
        SaveFileDialog.FileName = file_name

        'ファイルのパスを取得
        If SaveFileDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' The image is written only while tab 0 is selected. From the list tab the dialog
            ' still opens, but nothing is saved.
            filepath = SaveFileDialog.FileName

            'アナライザ（Graph TAB）
            If (Tab_ANA.SelectedIndex = 0) Then

                ' The format follows the chosen filter, not the extension typed in the file name.
                Dim imageFormat As ChartImageFormat
                Select Case SaveFileDialog.FilterIndex
                    Case 1
                        imageFormat = ChartImageFormat.Bmp
                    Case 2
                        imageFormat = ChartImageFormat.Jpeg
                    Case 3
                        imageFormat = ChartImageFormat.Gif
                    Case 4
                        imageFormat = ChartImageFormat.Png

                End Select
                ' SaveImage renders the chart as it stands, including any axes DrawGraph switched
                ' to linear.
                Chart.SaveImage(filepath, imageFormat)
            End If

        End If

    End Sub
    Private Sub 名前を付けて測定値を保存ToolStripMenuItem_Click(sender As Object, e As EventArgs)
        Call SaveList()

    End Sub
    Private Sub 名前を付けてグラフを保存ToolStripMenuItem_Click(sender As Object, e As EventArgs)
        Call saveGraph()

    End Sub
    Private Sub アナライザモードを終了ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles アナライザモードを終了ToolStripMenuItem.Click
        Call Me.Close()

    End Sub
    ''' <summary>
    ''' Opens the graph options dialog modally. The chart is not redrawn when it closes.
    ''' </summary>
    Private Sub グラフオプションToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles グラフオプションToolStripMenuItem.Click
        '画面を開く
        Call Form_Analyzer_Graph.ShowDialog()

    End Sub


    '---------------------------------------------------------------------------
    '   GUI連打抑止
    '   内部のみ

    '   In  : なし
    '   Out : なし

    '   Note :
    '---------------------------------------------------------------------------
    Private Sub EnabledIdle()
        'アナライザTAB
        Btn_ANA_mode.Enabled = True
        ' Re-enables exactly the five buttons and two menu items that EnabledMeas disables, so the
        ' two lists must change together.
        Btn_ANA_set.Enabled = True
        Btn_ANA_scale.Enabled = True
        Btn_ANA_save.Enabled = True
        Btn_ANA_trig.Enabled = True

        '上部メニューバー
        アナライザモードを終了ToolStripMenuItem.Enabled = True
        名前を付けて結果を保存ToolStripMenuItem.Enabled = True

    End Sub
    ''' <summary>
    ''' Disables every control that could start another trigger, close the form, open setup or save
    ''' while a measurement is being read and drawn.
    ''' </summary>
    Private Sub EnabledMeas()
        'アナライザTAB
        Btn_ANA_mode.Enabled = False
        Btn_ANA_set.Enabled = False
        Btn_ANA_scale.Enabled = False
        Btn_ANA_save.Enabled = False
        Btn_ANA_trig.Enabled = False

        '上部メニューバー
        アナライザモードを終了ToolStripMenuItem.Enabled = False
        名前を付けて結果を保存ToolStripMenuItem.Enabled = False

    End Sub

    ''' <summary>
    ''' Makes the same tab-based choice as Btn_ANA_save.
    ''' </summary>
    Private Sub 名前を付けて結果を保存ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 名前を付けて結果を保存ToolStripMenuItem.Click
        'アナライザ（Graph TAB）
        If (Tab_ANA.SelectedIndex = 0) Then
            Call saveGraph()
        Else
            Call SaveList()
        End If
    End Sub
End Class
