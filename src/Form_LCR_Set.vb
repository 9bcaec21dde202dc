''' <summary>
''' Loads the instrument's AC and DC measurement settings from the shared Variable fields into a
''' dialog, lets the user edit them, and on OK writes each one back through a matching Variable_lib
''' setter before closing. On load every combo box is bound to its item list first, and only then
''' does InitData assign stored indices and texts, because a SelectedIndex needs the items to be
''' present. SelectedIndexChanged handlers keep dependent controls in step: the level mode swaps
''' unit labels and which stored level and limit values are shown, the range mode enables or
''' disables the manual range, and the DC bias state enables its level box. Cancel closes without
''' calling any setter, so stored settings change only through OK.
''' </summary>
Public Class Form_LCR_Set
    '-----------------------------------------------
    '通信設定フォーム 'フォーム生成時'
    '-----------------------------------------------
    Private Sub Form_LCR_Set_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Iconセット
        Me.Icon = My.Resources.icon

        'コンボボックスリスト初期化
        'AC-自動
        Cbx_LCR_LEVEL.DataSource = Variable.levelStr
        ' The OFF/ON arrays put OFF at index 0 and ON at index 1, and OK passes SelectedIndex
        ' straight to the setters, so this order is part of the stored value.
        Cbx_LCR_LIMIT.DataSource = New String() {"OFF", "ON"}
        Cbx_LCR_RANGE_auto.DataSource = Variable.range_autoStr
        Cbx_LCR_RANGE.DataSource = Variable.rangeStr
        Cbx_LCR_LOWZ.DataSource = New String() {"OFF", "ON"}
        Cbx_LCR_SPEED.DataSource = Variable.speedStr
        Cbx_LCR_TRIG.DataSource = Variable.trigStr
        Cbx_LCR_DCBIAS.DataSource = New String() {"OFF", "ON"}

        'DC-自動
        Cbx_LCR_LEVEL_dc.DataSource = Variable.levelStr_dc
        ' The DC lists mirror the AC ones, except that DC has no frequency, trigger or bias lists
        ' and gains the DC adjust OFF/ON list.
        Cbx_LCR_LIMIT_dc.DataSource = New String() {"OFF", "ON"}
        Cbx_LCR_RANGE_auto_dc.DataSource = Variable.range_autoStr_dc
        Cbx_LCR_RANGE_dc.DataSource = Variable.rangeStr_dc
        Cbx_LCR_LOWZ_dc.DataSource = New String() {"OFF", "ON"}
        Cbx_LCR_SPEED_dc.DataSource = Variable.speedStr_dc
        Cbx_LCR_DCAdj_dc.DataSource = New String() {"OFF", "ON"}

        'データ初期化
        InitData()


    End Sub

    '-----------------------------------------------
    '通信設定フォーム　'OKボタン押下時'
    '-----------------------------------------------
    Private Sub Btn_LCR_set_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_LCR_set_OK.Click

        Dim ret As Boolean = False

        '設定の反映
        ret = Variable_lib.SetFreq(Tbx_LCR_FREQ.Text)
        ' Each setter gets the raw SelectedIndex or the unconverted text box contents, so any
        ' parsing or range checking happens inside Variable_lib.
        ret = Variable_lib.SetLowZ(Cbx_LCR_LOWZ.SelectedIndex)

        ' The level mode is stored before its value text, and the limit switch before the limit
        ' text, keeping each mode paired with the value entered for it.
        ret = Variable_lib.SetLevel(Cbx_LCR_LEVEL.SelectedIndex)
        ret = Variable_lib.SetLevelVal(Tbx_LCR_LEVEL.Text)

        ret = Variable_lib.SetLimit(Cbx_LCR_LIMIT.SelectedIndex)
        ret = Variable_lib.SetLimitVal(Tbx_LCR_LIMIT.Text)

        ret = Variable_lib.SetRangeAuto(Cbx_LCR_RANGE_auto.SelectedIndex)
        ' Variable.range_auto is read after SetRangeAuto has run, so the test sees whatever that
        ' call left there. The manual range is stored only when it is HOLD; moving SetRange above
        ' SetRangeAuto would test the previous setting.
        If Variable.range_auto = _RANGE.HOLD Then
            ret = Variable_lib.SetRange(Cbx_LCR_RANGE.SelectedIndex)
        End If

        ret = Variable_lib.SetSpeed(Cbx_LCR_SPEED.SelectedIndex)
        ' The trigger combo is disabled by InitTrig, so this passes back the index that was
        ' loaded.
        ret = Variable_lib.SetTrig(Cbx_LCR_TRIG.SelectedIndex)

        ret = Variable_lib.SetAveNum(Nbx_LCR_AVG.Value)
        ret = Variable_lib.SetTrigDelayTime(Tbx_LCR_DELAY.Text)

        ret = Variable_lib.SetDcBias(Cbx_LCR_DCBIAS.SelectedIndex)
        ' Same order rule for the DC bias: the level text is stored only when Variable.dc_bias is
        ' ON after SetDcBias, so a level typed while the bias is OFF is dropped.
        If Variable.dc_bias = _ON Then
            ret = Variable_lib.SetDcBiasLevel(Tbx_LCR_DCBIAS.Text)
        End If

        '設定の反映(DC)
        ret = Variable_lib.SetLowZ_dc(Cbx_LCR_LOWZ_dc.SelectedIndex)

        ' The DC block repeats the AC order and has the same HOLD rule for the manual range below.
        ret = Variable_lib.SetLevel_dc(Cbx_LCR_LEVEL_dc.SelectedIndex)
        ret = Variable_lib.SetLevelVal_dc(Tbx_LCR_LEVEL_dc.Text)

        ret = Variable_lib.SetLimit_dc(Cbx_LCR_LIMIT_dc.SelectedIndex)
        ret = Variable_lib.SetLimitVal_dc(Tbx_LCR_LIMIT_dc.Text)

        ret = Variable_lib.SetRangeAuto_dc(Cbx_LCR_RANGE_auto_dc.SelectedIndex)
        If Variable.range_auto_dc = _RANGE.HOLD Then
            ret = Variable_lib.SetRange_dc(Cbx_LCR_RANGE_dc.SelectedIndex)
        End If

        ret = Variable_lib.SetDCAdj_dc(Cbx_LCR_DCAdj_dc.SelectedIndex)
        ret = Variable_lib.SetSpeed_dc(Cbx_LCR_SPEED_dc.SelectedIndex)

        ret = Variable_lib.SetAveNum_dc(Nbx_LCR_AVG_dc.Value)
        ret = Variable_lib.SetTrigDelayTime_dc(Tbx_LCR_DELAY_dc.Text)

        ' The form closes only after every setter has been called.
        Me.Close()
    End Sub

    '-----------------------------------------------
    '通信設定フォーム　'Cancelボタン押下時'
    '-----------------------------------------------
    Private Sub Btn_LCR_set_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_LCR_set_Cancel.Click
        ' No setter runs here, so edits are discarded, and the next load reinitializes from
        ' Variable.
        Me.Close()
    End Sub

    '-----------------------------------------------
    '通信設定フォーム　'データ初期化'
    '-----------------------------------------------
    Private Sub InitData()
        ' Level is initialized before limit, but InitLimit reads Variable.level rather than the
        ' combo, so the limit text does not depend on this order.
        InitFreq()
        InitLevel()
        InitLimit()
        InitRange()
        InitLowz()
        InitSpeed()
        InitTrig()
        InitAvg()
        InitDelay()
        InitDcbias()

        InitLevel_dc()
        InitLimit_dc()
        InitRange_dc()
        InitLowz_dc()
        InitDCAdjust()
        InitSpeed_dc()
        InitAvg_dc()
        InitDelay_dc()

    End Sub


    '*FREQ
    Private Sub InitFreq()
        ' Only the AC side has a frequency, and it is shown as text and sent back as text by
        ' SetFreq.
        Tbx_LCR_FREQ.Text = Variable.freq
    End Sub
    '*LEVItudE
    '*VOLTage:LEVel <volt>
    '*VOLTage:LEVel:CV <volt>
    '*CURRent:LEVel:CV <current>
    '*CURRent:LEVel <current>
    '*VOLTage:LEVel:CC <volt>
    '*CURRent:LEVel:CC <current>
    Private Sub InitLevel()
        ' Variable.level serves as an index both into the combo's list and into levelunitStr, so
        ' both lists must follow the same order. Only the level unit label is set here; the limit
        ' unit label is written only by the level combo's SelectedIndexChanged handler.
        Cbx_LCR_LEVEL.SelectedIndex = Variable.level
        '単位定数 level_constant
        Lbl_LCR_LEVEL_unit.Text = Variable.levelunitStr(Variable.level)

        ' Level modes V, CV and CC show level_v, level_cv and level_cc. Any other value leaves the
        ' text box as it was.
        Select Case Variable.level
            Case _LEVEL.V
                Tbx_LCR_LEVEL.Text = Variable.level_v
            Case _LEVEL.CV
                Tbx_LCR_LEVEL.Text = Variable.level_cv
            Case _LEVEL.CC
                Tbx_LCR_LEVEL.Text = Variable.level_cc
            Case Else
        End Select

    End Sub

    ''' <summary>
    ''' The DC unit label is looked up in the same levelunitStr table as the AC side, using level_dc
    ''' as the index.
    ''' </summary>
    Private Sub InitLevel_dc()
        Cbx_LCR_LEVEL_dc.SelectedIndex = Variable.level_dc
        '単位定数 level_constant
        Lbl_LCR_LEVEL_unit_dc.Text = Variable.levelunitStr(Variable.level_dc)

        Select Case Variable.level_dc
            Case _LEVEL.V
                Tbx_LCR_LEVEL_dc.Text = Variable.level_v_dc
            Case _LEVEL.CV
                Tbx_LCR_LEVEL_dc.Text = Variable.level_cv_dc
            Case _LEVEL.CC
                Tbx_LCR_LEVEL_dc.Text = Variable.level_cc_dc
            Case Else
        End Select

    End Sub

    ''' <summary>
    ''' Switching modes relabels the units and loads the stored value for the new mode, replacing
    ''' any unsaved text in the boxes. For example, index 2 shows level_cc with limit_v, while
    ''' indices 0 and 1 both show limit_i. The literal indices 0, 1 and 2 take the roles InitLevel
    ''' gives _LEVEL.V, CV and CC, so the two agree only while those enum values follow the combo
    ''' order.
    ''' </summary>
    Private Sub Cbx_LCR_LEVEL_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cbx_LCR_LEVEL.SelectedIndexChanged
        '単位定数 level_constant
        Lbl_LCR_LEVEL_unit.Text = Variable.levelunitStr(Cbx_LCR_LEVEL.SelectedIndex)
        Lbl_LCR_LIMIT_unit.Text = Variable.limitunitStr(Cbx_LCR_LEVEL.SelectedIndex)

        Select Case Cbx_LCR_LEVEL.SelectedIndex
            Case 0
                Tbx_LCR_LEVEL.Text = Variable.level_v
                Tbx_LCR_LIMIT.Text = Variable.limit_i

            Case 1
                Tbx_LCR_LEVEL.Text = Variable.level_cv
                Tbx_LCR_LIMIT.Text = Variable.limit_i
            Case 2
                Tbx_LCR_LEVEL.Text = Variable.level_cc
                Tbx_LCR_LIMIT.Text = Variable.limit_v
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' This is the DC twin of the AC handler, with the same index mapping and shared unit tables
    ''' but the _dc stored values.
    ''' </summary>
    Private Sub Cbx_LCR_LEVEL_dc_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cbx_LCR_LEVEL_dc.SelectedIndexChanged
        '単位定数 level_constant
        Lbl_LCR_LEVEL_unit_dc.Text = Variable.levelunitStr(Cbx_LCR_LEVEL_dc.SelectedIndex)
        Lbl_LCR_LIMIT_unit_dc.Text = Variable.limitunitStr(Cbx_LCR_LEVEL_dc.SelectedIndex)

        Select Case Cbx_LCR_LEVEL_dc.SelectedIndex
            Case 0
                Tbx_LCR_LEVEL_dc.Text = Variable.level_v_dc
                Tbx_LCR_LIMIT_dc.Text = Variable.limit_i_dc
            Case 1
                Tbx_LCR_LEVEL_dc.Text = Variable.level_cv_dc
                Tbx_LCR_LIMIT_dc.Text = Variable.limit_i_dc
            Case 2
                Tbx_LCR_LEVEL_dc.Text = Variable.level_cc_dc
                Tbx_LCR_LIMIT_dc.Text = Variable.limit_v_dc
            Case Else
        End Select
    End Sub

    '*LIMit
    '*VOLTage:LIMit <volt>
    '*CURRent:LIMit <current>
    '
    Private Sub InitLimit()
        ' The limit text follows the stored level mode with the handler's mapping: V and CV show
        ' the current limit, and CC shows the voltage limit.
        Cbx_LCR_LIMIT.SelectedIndex = Variable.limit
        Select Case Variable.level
            Case _LEVEL.V
                Tbx_LCR_LIMIT.Text = Variable.limit_i
            Case _LEVEL.CV
                Tbx_LCR_LIMIT.Text = Variable.limit_i
            Case _LEVEL.CC
                Tbx_LCR_LIMIT.Text = Variable.limit_v
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Same mapping on the DC side, driven by Variable.level_dc.
    ''' </summary>
    Private Sub InitLimit_dc()
        Cbx_LCR_LIMIT_dc.SelectedIndex = Variable.limit_dc
        Select Case Variable.level_dc
            Case _LEVEL.V
                Tbx_LCR_LIMIT_dc.Text = Variable.limit_i_dc
            Case _LEVEL.CV
                Tbx_LCR_LIMIT_dc.Text = Variable.limit_i_dc
            Case _LEVEL.CC
                Tbx_LCR_LIMIT_dc.Text = Variable.limit_v_dc
            Case Else
        End Select
    End Sub

    '*RANGe:AUTO <function>
    'コンボボックス設定 rangetable_auto_cb( n ) = func_range_auto_OFF, func_range_auto_ON
    '*RANGe <integer>
    '--2020.1.30追加--
    Private Sub InitRange()
        '自動レンジ取得
        Cbx_LCR_RANGE_auto.SelectedIndex = Variable.range_auto

        '手動時のみ、自動にて遷移した値からレンジを取得
        Cbx_LCR_RANGE.SelectedIndex = Variable.range
        ' The manual range combo is filled from Variable.range in either mode, so in AUTO it stays
        ' disabled but still shows the last stored range.
        Select Case Variable.range_auto
            Case _RANGE.HOLD
                Cbx_LCR_RANGE.Enabled = True
            Case _RANGE.AUTO
                Cbx_LCR_RANGE.Enabled = False
            Case Else
        End Select
    End Sub

    Private Sub InitRange_dc()
        '自動レンジ取得
        Cbx_LCR_RANGE_auto_dc.SelectedIndex = Variable.range_auto_dc

        '手動時のみ、自動にて遷移した値からレンジを取得
        Cbx_LCR_RANGE_dc.SelectedIndex = Variable.range_dc
        Select Case Variable.range_auto_dc
            Case _RANGE.HOLD
                Cbx_LCR_RANGE_dc.Enabled = True
            Case _RANGE.AUTO
                Cbx_LCR_RANGE_dc.Enabled = False
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Index 0 enables the manual range and index 1 disables it, the same roles InitRange gives
    ''' HOLD and AUTO, so range_autoStr must list HOLD first for the two to agree.
    ''' </summary>
    Private Sub Cbx_LCR_RANGE_auto_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cbx_LCR_RANGE_auto.SelectedIndexChanged
        '手動時のみ、自動にて遷移した値からレンジを取得
        Select Case Cbx_LCR_RANGE_auto.SelectedIndex
            Case 0
                Cbx_LCR_RANGE.Enabled = True
            Case 1
                Cbx_LCR_RANGE.Enabled = False
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' DC counterpart, with the same index-0-is-HOLD assumption for range_autoStr_dc.
    ''' </summary>
    Private Sub Cbx_LCR_RANGE_auto_dc_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cbx_LCR_RANGE_auto_dc.SelectedIndexChanged
        '手動時のみ、自動にて遷移した値からレンジを取得
        Select Case Cbx_LCR_RANGE_auto_dc.SelectedIndex
            Case 0
                Cbx_LCR_RANGE_dc.Enabled = True
            Case 1
                Cbx_LCR_RANGE_dc.Enabled = False
            Case Else
        End Select
    End Sub

    '*ZMODe
    Private Sub InitLowz()
        ' lo0 is used directly as the OFF/ON index, and OK sends the selection back through
        ' SetLowZ.
        Cbx_LCR_LOWZ.SelectedIndex = Variable.lo0
    End Sub
    Private Sub InitLowz_dc()
        Cbx_LCR_LOWZ_dc.SelectedIndex = Variable.lo0_dc
    End Sub

    '*SPEeD
    Private Sub InitSpeed()
        Cbx_LCR_SPEED.SelectedIndex = Variable.speed
    End Sub
    Private Sub InitSpeed_dc()
        Cbx_LCR_SPEED_dc.SelectedIndex = Variable.speed_dc
    End Sub

    '*TRIG
    Private Sub InitTrig()
        Cbx_LCR_TRIG.SelectedIndex = Variable.trig
        ' The combo stays disabled after loading, so the user sees the trigger setting but cannot
        ' change it here.
        Cbx_LCR_TRIG.Enabled = False
    End Sub

    '*AVERage <integer>
    Private Sub InitAvg()
        Nbx_LCR_AVG.Value = Variable.ave_num
    End Sub
    Private Sub InitAvg_dc()
        Nbx_LCR_AVG_dc.Value = Variable.ave_num_dc
    End Sub

    '*DELay <time>
    Private Sub InitDelay()
        ' The delay is kept and returned as text, with no conversion in this form.
        Tbx_LCR_DELAY.Text = Variable.trig_delay_time
    End Sub
    Private Sub InitDelay_dc()
        Tbx_LCR_DELAY_dc.Text = Variable.trig_delay_time_dc
    End Sub

    Private Sub InitDcbias()
        ' The level text is filled even when the bias is OFF, so the stored value stays visible in
        ' the disabled box.
        Cbx_LCR_DCBIAS.SelectedIndex = Variable.dc_bias
        Tbx_LCR_DCBIAS.Text = Variable.dc_bias_level
        ' The switch reads the combo's index just assigned, with 0 (OFF) disabling the level box
        ' and 1 (ON) enabling it.
        Select Case Cbx_LCR_DCBIAS.SelectedIndex
            Case 0
                Tbx_LCR_DCBIAS.Enabled = False
            Case 1
                Tbx_LCR_DCBIAS.Enabled = True
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' This repeats the enable rule in InitDcbias, so the two must change together.
    ''' </summary>
    Private Sub Cbx_LCR_DCBIAS_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cbx_LCR_DCBIAS.SelectedIndexChanged

        Select Case Cbx_LCR_DCBIAS.SelectedIndex
            Case 0
                Tbx_LCR_DCBIAS.Enabled = False
            Case 1
                Tbx_LCR_DCBIAS.Enabled = True
            Case Else
        End Select

    End Sub

    Private Sub InitDCAdjust()
        ' meas_offset_dc is used as the OFF/ON index for the DC adjust combo, and OK writes the
        ' selection back through SetDCAdj_dc.
        Cbx_LCR_DCAdj_dc.SelectedIndex = Variable.meas_offset_dc
    End Sub
End Class
