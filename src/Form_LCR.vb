''' <summary>
''' Runs the instrument's LCR measurement mode. On load it prepares the instrument through shared
''' helper routines, then fills the display from shared settings such as freq, level and para.
''' TrgMeas takes each measurement: the trigger button calls it once, and the timer calls it
''' repeatedly while continuous measurement is on. TrgMeas reads one comma-separated reply and fills
''' the four result boxes in the order set by para. The parameter, setup and sub-measurement dialogs
''' are modal, and after each one closes the labels or setup panels are redrawn from the shared
''' settings. EnabledMeas and EnabledIdle switch the controls off and on around measuring.
''' </summary>
Public Class Form_LCR

    Private flag_meas As Boolean = False        'LCR測定実行中フラグ
    Private flag_measbutton As Boolean = False  'LCR連続測定フラグ

    'LCRモードの初期化
    Private Sub Init_LCR()

        ' Pending command errors are checked before the mode change and reset, so the instrument
        ' is prepared in a fixed order: error check, LCR mode, reset, trigger, then the display.
        Call CheckCommandErr()      'コマンドエラーチェック

        Call SetMode(modeStr(_MODE.LCR))    'モードをLCR測定にする

        'まず全体のコマンドをリセットしてエラーならば設定を同期する
        If Not Reset() Then
            ' SyncLCRset runs only when Reset returns False; a successful reset skips it.
            Call SyncLCRset()
        End If

        Call SetTrig(_TRIG.EXT)     'トリガー設定
        Call SetMeasVal("18")


        ' The display is filled last so the panels and parameter labels are drawn from the shared
        ' settings as they stand after initialization.
        Call UpdateBasicSetup()     '設定条件の更新
        Call UpdateDcrSetup()
        Call UpdateParameter()      'パラメータ設定条件を更新 
    End Sub

    'LCR測定モードロード
    Private Sub Form_LCR_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.icon                 'アイコン
        Call Init_LCR()                             '初期化

    End Sub

    'パラメータ設定１
    Private Sub Btn_LCR_para1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_LCR_para1.Click
        ' All four parameter buttons open the same dialog, which edits the whole para array, so
        ' the button clicked does not pick an entry.
        Call ChangeParameter()                      'パラメータの変更とラベルの更新
    End Sub

    'パラメータ設定２
    Private Sub Btn_LCR_para2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_LCR_para2.Click
        Call ChangeParameter()                      'パラメータの変更とラベルの更新
        
    End Sub

    'パラメータ設定３
    Private Sub Btn_LCR_para3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_LCR_para3.Click
        Call ChangeParameter()                      'パラメータの変更とラベルの更新
        
    End Sub

    'パラメータ設定４
    Private Sub Btn_LCR_para4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_LCR_para4.Click
        Call ChangeParameter()                      'パラメータの変更とラベルの更新
        
    End Sub

    'トリガーボタン
    Private Sub Btn_LCR_trig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_LCR_trig.Click
        ' Controls are disabled for the whole of the single measurement and re-enabled only after
        ' TrgMeas returns.
        Call EnabledMeas()                          '無効にする部分
        Me.タイムインターバル測定ToolStripMenuItem.Enabled = False
        Call TrgMeas()                              'トリガーボタンの制御と測定
        Call EnabledIdle()                          '再び有効にする部分
        Me.タイムインターバル測定ToolStripMenuItem.Enabled = True
        ' Focus goes back to the trigger button, so a following Enter or Space press on the
        ' focused button triggers the next measurement.
        Me.Btn_LCR_trig.Select()
    End Sub

    'パラメータ設定
    Private Sub ChangeParameter()
        Form_LCR_Parameter.ShowDialog()             'パラメータ設定の変更
        ' The labels are redrawn after the modal dialog closes because the dialog may have changed
        ' para.
        Call UpdateParameter()                      'パラメータの更新
    End Sub

    'パラメータ更新
    Private Sub UpdateParameter()

        ' Each entry of para indexes paralabel.
        Btn_LCR_para1.Text = paralabel(para(0))     'パラメータの更新
        Btn_LCR_para2.Text = paralabel(para(1))
        Btn_LCR_para3.Text = paralabel(para(2))
        Btn_LCR_para4.Text = paralabel(para(3))

    End Sub

    'トリガーボタンの制御と測定
    Private Sub Tmr_meas_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tmr_meas.Tick

        ' A tick that finds flag_measure already set is skipped, so TrgMeas is not entered a
        ' second time while a measurement is still running.
        If flag_measure = False Then                'トリガー発生してない

            flag_measure = True                     'フラグを立てる
            Call TrgMeas()                          '実測定ルーチンへ
            flag_measure = False                    'フラグを降ろす

        End If

    End Sub

    'トリガーボタンの制御と測定
    Private Sub TrgMeas()
        Dim str As String = ""
        Dim strVal As String()
        Dim measure_array(3) As String

        Dim meas_mode As Integer                    '測定モード
        Dim itemnum As Integer                      '測定データの位置
        Dim i As Integer

        ' The measurement is executed first and its reply read afterwards; the reply is a
        ' comma-separated list of status fields followed by the values.
        Call ExecTrg()                              '測定をおこなう

        Call GetMeasure(str)                        '測定データ読み込み
        strVal = Split(str, ",")                    '測定モードとデータを分解

        '測定モード読み込み
        meas_mode = IsACDC()

        'AC/DCで取り出すデータの位置を変更する
        
        Select Case meas_mode
            ' The starting value field depends on the mode. AC and DC replies carry one status
            ' field, so values begin at index 1. DCR replies carry two status fields (index 0 and
            ' index 1), so values begin at index 2.
            Case AC_DC.AC                           'AC測定
                itemnum = 1
            Case AC_DC.ACDC                         'DCR測定
                itemnum = 2
            Case AC_DC.DC                           'DC測定
                itemnum = 1
        End Select
        
       
        ' Each of the four display slots maps to para(i) by index, and a value field is taken only
        ' for enabled slots.
        For i = 0 To 3                              '測定項目の数だけ

            If para(i) = PARAMETER.OFF Then         '測定値OFFの時

                measure_array(i) = ""
            Else
                ' A DCR parameter in DCR mode is judged by the second status field. Every
                ' other case is judged by the first.
                If para(i) = PARAMETER.DC And meas_mode = AC_DC.ACDC Then  'DCRの時

                    ' For example, in DCR mode with para = {DC, x, OFF, OFF}, box 1 is converted
                    ' from status strVal(1) and value strVal(2), and box 2 from status strVal(0)
                    ' and value strVal(3).
                    measure_array(i) = ConvertMeasureValue(strVal(1), strVal(itemnum))

                    'DCRの測定状態が正常な値のとき
                    If (strVal(1) = NO_ERR) Or (strVal(1) = REFERR) Or (strVal(1) = DSPOUT) Or (strVal(1) = LEVERR) Or (strVal(1) = HIZERR) Then
                        ' The unit is appended only for the five listed status codes; any other
                        ' status leaves the converted text without a unit.
                        measure_array(i) += unitStr(para(i))
                    End If

                Else                                '通常の時

                    ' ConvertMeasureValue receives the status and the raw value, so the text shown
                    ' depends on both.
                    measure_array(i) = ConvertMeasureValue(strVal(0), strVal(itemnum))
                    '測定状態が正常な値のとき
                    If (strVal(0) = NO_ERR) Or (strVal(0) = REFERR) Or (strVal(0) = DSPOUT) Or (strVal(0) = LEVERR) Or (strVal(0) = HIZERR) Then
                        measure_array(i) += unitStr(para(i))
                    End If

                End If

                ' Only parameters that are not OFF consume a field, so the values are packed in
                ' display order. For example, in AC mode with para = {a, OFF, b, c}, box 1 gets
                ' strVal(1), box 3 gets strVal(2) and box 4 gets strVal(3).
                itemnum += 1                        '取り出す測定データの位置をずらす

            End If

        Next

        ' The boxes are written together after the loop, and OFF slots are cleared to an empty
        ' string.
        Tbx_LCR_para1.Text = measure_array(0)       'データをテキストボックスに
        Tbx_LCR_para2.Text = measure_array(1)
        Tbx_LCR_para3.Text = measure_array(2)
        Tbx_LCR_para4.Text = measure_array(3)


    End Sub

    'LCR測定メニューの終了
    Private Sub Btn_LCR_mode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_LCR_mode.Click


        Me.Close()                                  'LCR測定モードを終了し、自分をクローズへ


    End Sub

    '条件設定画面への移動
    Private Sub Btn_LCR_set_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_LCR_set.Click

        ' Only the two setup panels are redrawn after this dialog; the parameter button labels are
        ' left as they were.
        Call Form_LCR_Set.ShowDialog()          '初期測定条件設定へ
        Call UpdateBasicSetup()                 '設定条件の更新
        Call UpdateDcrSetup()

    End Sub

    '設定条件の更新
    Private Sub UpdateBasicSetup()

        '周波数設定値更新
        Tbx_LCR_FREQ.Text = Convert.ToString(freq) + "Hz"

        '測定信号モード
        Lbl_LCR_LEVEL.Text = levelStr(level)        'モードを表示

        ' Each signal mode has its own level variable: level_v, level_cv or level_cc. The unit
        ' comes from levelunitStr for the same mode. A level value outside these three leaves the
        ' box text unchanged.
        Select Case level                           '選択されてる測定モードによってセット
            Case _LEVEL.V
                '測定信号レベルセット
                Tbx_LCR_LEVEL.Text = (Convert.ToString(level_v) + levelunitStr(level))
            Case _LEVEL.CV
                '測定信号レベルセット
                Tbx_LCR_LEVEL.Text = (Convert.ToString(level_cv) + levelunitStr(level))
            Case _LEVEL.CC
                '測定信号レベルセット
                Tbx_LCR_LEVEL.Text = (Convert.ToString(level_cc) + levelunitStr(level))
        End Select

        'リミット
        Select Case limit
            ' Limit OFF shows only the on/off text. Limit ON shows a value chosen by the signal
            ' mode: the current limit for modes V and CV, the voltage limit for mode CC.
            Case _OFF
                Tbx_LCR_LIMIT.Text = onoffStr(limit)
            Case _ON
                Select Case level
                    Case _LEVEL.V
                        Tbx_LCR_LIMIT.Text = (Convert.ToString(limit_i) + limitunitStr(level))
                    Case _LEVEL.CV
                        Tbx_LCR_LIMIT.Text = (Convert.ToString(limit_i) + limitunitStr(level))
                    Case _LEVEL.CC
                        Tbx_LCR_LIMIT.Text = (Convert.ToString(limit_v) + limitunitStr(level))
                End Select
        End Select

        'レンジ設定値更新
        Select Case range_auto
            ' In AUTO only the range mode text is shown. In HOLD the held range name from
            ' rangeStr(range) is appended after a space.
            Case _RANGE.AUTO
                Tbx_LCR_RANGE.Text = (range_autoStr(range_auto))
            Case _RANGE.HOLD
                Tbx_LCR_RANGE.Text = (range_autoStr(range_auto) + " " + rangeStr(range))
        End Select
        '低インピオン
        Tbx_LCR_LOWZ.Text = (onoffStr(lo0))
        '速度
        Tbx_LCR_SPEED.Text = (speedStr(speed))
        'トリガー設定値更新
        Tbx_LCR_TRIG.Text = (trigStr(trig))

        '平均化設定値更新
        Tbx_LCR_AVG.Text = CStr(ave_num)
        'ディレイ
        Tbx_LCR_DELAY.Text = (Convert.ToString(trig_delay_time) + "s")
        'DCバイアス
        Select Case dc_bias
            ' With DC bias OFF only the on/off text is shown; with it ON the bias level is shown
            ' in volts.
            Case _OFF
                Tbx_LCR_DCBIAS.Text = (onoffStr(dc_bias))
            Case _ON
                Tbx_LCR_DCBIAS.Text = (Convert.ToString(dc_bias_level) + "V")
        End Select
    End Sub

    ''' <summary>
    ''' Mirrors UpdateBasicSetup for the DC resistance settings, reading the _dc variables and
    ''' filling the Tbx_LCR_DC_ boxes. This panel has no trigger or DC bias box but shows the offset
    ''' setting instead.
    ''' </summary>
    Private Sub UpdateDcrSetup()
        Lbl_LCR_DC_LEVEL.Text = levelStr(level_dc)          'モードを表示
        Select Case level_dc                           '選択されてる測定モードによってセット
            Case _LEVEL.V
                '測定信号レベルセット
                Tbx_LCR_DC_LEVEL.Text = (Convert.ToString(level_v_dc) + levelunitStr(level_dc))
            Case _LEVEL.CV
                '測定信号レベルセット
                Tbx_LCR_DC_LEVEL.Text = (Convert.ToString(level_cv_dc) + levelunitStr(level_dc))
            Case _LEVEL.CC
                '測定信号レベルセット
                Tbx_LCR_DC_LEVEL.Text = (Convert.ToString(level_cc_dc) + levelunitStr(level_dc))
        End Select
        'リミット
        Select Case limit_dc
            ' As in the basic panel, OFF shows only the on/off text. Modes V and CV show the
            ' current limit limit_i_dc, and mode CC shows the voltage limit limit_v_dc.
            Case _OFF
                Tbx_LCR_DC_LIMIT.Text = onoffStr(limit_dc)
            Case _ON
                Select Case level_dc
                    Case _LEVEL.V
                        Tbx_LCR_DC_LIMIT.Text = (Convert.ToString(limit_i_dc) + limitunitStr(level_dc))
                    Case _LEVEL.CV
                        Tbx_LCR_DC_LIMIT.Text = (Convert.ToString(limit_i_dc) + limitunitStr(level_dc))
                    Case _LEVEL.CC
                        Tbx_LCR_DC_LIMIT.Text = (Convert.ToString(limit_v_dc) + limitunitStr(level_dc))
                End Select
        End Select


        'レンジ設定値更新
        Select Case range_auto_dc
            ' AUTO shows only the mode text; HOLD appends the held range name for range_dc.
            Case _RANGE.AUTO
                Tbx_LCR_DC_RANGE.Text = (range_autoStr(range_auto_dc))
            Case _RANGE.HOLD
                Tbx_LCR_DC_RANGE.Text = (range_autoStr(range_auto_dc) + " " + rangeStr(range_dc))
        End Select
        '低インピオン
        Tbx_LCR_DC_LOWZ.Text = (onoffStr(lo0_dc))
        '速度
        Tbx_LCR_DC_SPEED.Text = (speedStr(speed_dc))
        '平均化設定値更新
        Tbx_LCR_DC_AVG.Text = CStr(ave_num_dc)
        'ディレイ
        Tbx_LCR_DC_DELAY.Text = (Convert.ToString(trig_delay_time_dc) + "s")
        'オフセット
        Tbx_LCR_DC_DCADJ.Text = (onoffStr(meas_offset_dc))
    End Sub

    'メニューから終了
    Private Sub LCRモードを終了ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LCRモードを終了ToolStripMenuItem.Click
        ' Closing through the menu does the same as the mode button.
        Me.Close()
    End Sub

    'メニューからタイムインターバル測定画面への移動
    Private Sub タイムインターバル測定ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles タイムインターバル測定ToolStripMenuItem.Click
        ' The interval screen is refused when all four parameters are OFF, since no value would be
        ' measured.
        If (para(0) = PARAMETER.OFF And para(1) = PARAMETER.OFF And para(2) = PARAMETER.OFF And para(3) = PARAMETER.OFF) Then
            MsgBox(My.Resources.Allparaoff)
        Else
            ' This form is hidden while the modal screen is open and shown again when it closes.
            ' Both setup panels are then redrawn from the shared settings, but the parameter
            ' labels are not.
            Me.Visible = False
            Form_LCR_Interval.ShowDialog()
            Me.Visible = True
            Call UpdateBasicSetup()
            Call UpdateDcrSetup()

        End If

    End Sub


    'メニューから連続測定
    Private Sub テスト測定の開始ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles テスト測定の開始ToolStripMenuItem.Click

        ' The one menu item toggles continuous measurement, and flag_measbutton records which
        ' state it is in. EnabledMeas does not disable this item, so it stays clickable and can
        ' stop the run.
        If flag_measbutton = True Then                              '連続測定フラグが立ってたら
            ' The timer is stopped before the flag is cleared and the controls are re-enabled, so
            ' no further tick starts a measurement once the controls are usable again.
            Tmr_meas.Stop()                                         'トリガーボタンを制御するタイマーストップ

            flag_measbutton = False                                 'フラグを降ろす
            テスト測定の開始ToolStripMenuItem.Text = My.Resources.StartMeas      '測定の停止を測定の開始へ
            Call EnabledIdle()                                      'コントロールを有効にする

        Else
            テスト測定の開始ToolStripMenuItem.Text = My.Resources.StopMeas       '測定の開始を測定の停止へ
            flag_measbutton = True                                  'フラグを立てる
            Call EnabledMeas()                                      'コントロールを無効にする
            ' The timer is started only after the controls are disabled, so the first tick's
            ' measurement runs with settings locked.
            Tmr_meas.Start()                                        'トリガーボタンを制御するタイマースタート

        End If


    End Sub

    'コントロール有効
    Private Sub EnabledIdle()
        ' Reverses EnabledMeas control for control.
        Btn_LCR_para1.Enabled = True                    'パラメータ設定ボタン１
        Btn_LCR_para2.Enabled = True                    'パラメータ設定ボタン２
        Btn_LCR_para3.Enabled = True                    'パラメータ設定ボタン３
        Btn_LCR_para4.Enabled = True                    'パラメータ設定ボタン４

        Btn_LCR_mode.Enabled = True                     '測定モード終了ボタン

        Btn_LCR_set.Enabled = True                      '初期設定ボタン

        Btn_LCR_trig.Enabled = True                     'トリガーボタン
        Me.周波数電圧電流特性ToolStripMenuItem.Enabled = True
        Me.タイムインターバル測定ToolStripMenuItem.Enabled = True
        Me.リターンキーを押した時に取り込みToolStripMenuItem.Enabled = True
        Me.LCRモードを終了ToolStripMenuItem.Enabled = True
    End Sub
    'コントロール無効（画面操作は各々のルーティンのみ）
    Private Sub EnabledMeas()
        ' The menu item that toggles continuous measurement is left out of this list so a running
        ' measurement can still be stopped.
        Btn_LCR_para1.Enabled = False                    'パラメータ設定ボタン１
        Btn_LCR_para2.Enabled = False                    'パラメータ設定ボタン２
        Btn_LCR_para3.Enabled = False                    'パラメータ設定ボタン３
        Btn_LCR_para4.Enabled = False                    'パラメータ設定ボタン４

        Btn_LCR_mode.Enabled = False                     '測定モード終了ボタン

        Btn_LCR_set.Enabled = False                      '初期設定ボタン

        Btn_LCR_trig.Enabled = False                     'トリガーボタン
        Me.周波数電圧電流特性ToolStripMenuItem.Enabled = False
        Me.タイムインターバル測定ToolStripMenuItem.Enabled = False
        Me.リターンキーを押した時に取り込みToolStripMenuItem.Enabled = False
        Me.LCRモードを終了ToolStripMenuItem.Enabled = False
    End Sub

    Private Sub 周波数電圧電流特性ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 周波数電圧電流特性ToolStripMenuItem.Click
        ' Same guard and flow as the interval screen: the sweep screen needs at least one
        ' parameter that is not OFF.
        If (para(0) = PARAMETER.OFF And para(1) = PARAMETER.OFF And para(2) = PARAMETER.OFF And para(3) = PARAMETER.OFF) Then
            MsgBox(My.Resources.Allparaoff)
        Else
            Me.Visible = False
            Form_LCR_Sweep.ShowDialog()
            Me.Visible = True
            Call UpdateBasicSetup()
            Call UpdateDcrSetup()

        End If
    End Sub

    Private Sub リターンキーを押した時に取り込みToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles リターンキーを押した時に取り込みToolStripMenuItem.Click
        ' Same guard and flow as the interval screen, this time for the return-key capture screen.
        If (para(0) = PARAMETER.OFF And para(1) = PARAMETER.OFF And para(2) = PARAMETER.OFF And para(3) = PARAMETER.OFF) Then
            MsgBox(My.Resources.Allparaoff)
        Else
            Me.Visible = False
            Form_LCR_ReturnKey.ShowDialog()
            Me.Visible = True
            Call UpdateBasicSetup()
            Call UpdateDcrSetup()
        End If
    End Sub
End Class
