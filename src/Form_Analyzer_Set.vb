''' <summary>
''' A settings dialog for the analyzer sweep. On load it binds each combo to a list from Variable,
''' then copies the stored settings from Variable into the controls. While the user edits, the
''' change handlers keep unit labels, default sweep values and enabled states consistent. OK sends
''' the measurement parameters to the instrument through InterfaceLib, then passes every other
''' setting to the Variable_lib setters in a fixed order and closes. Cancel only closes. Variable is
''' the shared state: the Init methods read it, and SetParameter and the OK handler compare against
''' it.
''' </summary>
Public Class Form_Analyzer_Set

    Private Sub Form_Analyzer_Set_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.icon
        Cbx_ANA_Source.DataSource = Variable.sweepmainStr
        Cbx_ANA_Draw.DataSource = Variable.sweepdrawStr
        Cbx_ANA_point1_scale.DataSource = Variable.log_linStr
        Cbx_ANA_LEVEL.DataSource = Variable.levelStr
        Cbx_ANA_RANGE_auto.DataSource = Variable.range_autoStr
        Cbx_ANA_RANGE.DataSource = Variable.rangeStr
        Cbx_ANA_SPEED.DataSource = Variable.speedStr
        ' New String(1) has two elements, so index 0 is OFF and 1 is ON. InitDcbias and the DC
        ' bias change handler rely on this order.
        Cbx_ANA_DCBIAS.DataSource = New String(1) {"OFF", "ON"}
        InitData()
    End Sub

    ''' <summary>
    ''' The order matters. Setting the source index in InitSource can raise
    ''' Cbx_ANA_Source_SelectedIndexChanged, which overwrites the sweep boxes with defaults. Running
    ''' InitSweepPoint afterwards puts the stored values back. Setting the tab index in
    ''' InitSweepmode can likewise run the tab handler, which reloads the sweep and delay fields.
    ''' </summary>
    Private Sub InitData()
        InitParameter()
        InitSource()
        InitDraw()
        InitDelay()
        InitSweepmode()
        InitSweepPoint()
        InitFreq()
        InitLevel()
        InitRange()
        InitSpeed()
        InitAvg()
        InitPointDelay()
        InitDcbias()
    End Sub

    Private Sub InitParameter()
        ' The combo holds 15 items, so its last index, 14, is OFF. A stored DC is rewritten to OFF,
        ' and OFF maps back to index 14, the same form SetParameter stores.
        Select Case Variable.para(0)
            Case PARAMETER.DC
                Variable.para(0) = PARAMETER.OFF
                Cbx_ANA_Parameter1.SelectedIndex = 14
            Case PARAMETER.OFF
                Cbx_ANA_Parameter1.SelectedIndex = 14
            Case Else
                ' Any other stored value is used directly as a combo position, because
                ' SetParameter stores the selected index itself.
                Cbx_ANA_Parameter1.SelectedIndex = Variable.para(0)
        End Select

        ' The second combo is backed by para(2), and SetParameter sends it as PAR3. para(1) is not
        ' touched in this form.
        Select Case Variable.para(2)
            Case PARAMETER.DC
                Variable.para(2) = PARAMETER.OFF
                Cbx_ANA_Parameter2.SelectedIndex = 14
            Case PARAMETER.OFF
                Cbx_ANA_Parameter2.SelectedIndex = 14
            Case Else
                Cbx_ANA_Parameter2.SelectedIndex = Variable.para(2)
        End Select

    End Sub

    Private Sub InitSource()
        Cbx_ANA_Source.SelectedIndex = Variable.Sweep.main_source
    End Sub

    Private Sub InitDraw()
        Cbx_ANA_Draw.SelectedIndex = Variable.Sweep.draw
    End Sub

    Private Sub InitDelay()
        Tbx_ANA_TrigDelay.Text = Variable.trig_delay_time
    End Sub

    Private Sub InitSweepmode()
        Tab_ANA_sweeppoint.SelectedIndex = Variable.Sweep.sweep_set_mode
    End Sub

    Private Sub InitSweepPoint()
        Tbx_ANA_point1_start.Text = Variable.Sweep.sweep1_start
        Tbx_ANA_point1_stop.Text = Variable.Sweep.sweep1_stop
        ' All four tabs share one stored point count, sweep_num. The OK handler sends only the
        ' count from the selected tab.
        Nbx_ANA_point1_num.Value = Variable.Sweep.sweep_num
        Cbx_ANA_point1_scale.SelectedIndex = Variable.Sweep.sweep1_scale

        Tbx_ANA_point2_center.Text = Variable.Sweep.sweep2_center
        Tbx_ANA_point2_span.Text = Variable.Sweep.sweep2_span
        Nbx_ANA_point2_num.Value = Variable.Sweep.sweep_num

        Tbx_ANA_point3_start.Text = Variable.Sweep.sweep3_start
        Tbx_ANA_point3_step.Text = Variable.Sweep.sweep3_step
        Nbx_ANA_point3_num.Value = Variable.Sweep.sweep_num

        Tbx_ANA_point4_point.Text = Variable.Sweep.sweep4_point
        ' The tab 3 interval shows Sweep.delay_time, the same field that InitPointDelay puts in
        ' Tbx_ANA_DELAY. This is why the tab handler disables the separate delay box on tab 3.
        Tbx_ANA_point4_interval.Text = Variable.Sweep.delay_time
        Nbx_ANA_point4_num.Value = Variable.Sweep.sweep_num
    End Sub

    Private Sub InitFreq()
        Tbx_ANA_FREQ.Text = Variable.freq
    End Sub

    Private Sub InitLevel()
        Cbx_ANA_LEVEL.SelectedIndex = Variable.level
        Lbl_ANA_LEVEL_unit.Text = Variable.levelunitStr(Variable.level)

        ' If the stored level matches none of the three cases, the text box keeps whatever text it
        ' already had.
        Select Case Variable.level
            Case _LEVEL.V
                Tbx_ANA_LEVEL.Text = Variable.level_v
            Case _LEVEL.CV
                Tbx_ANA_LEVEL.Text = Variable.level_cv
            Case _LEVEL.CC
                Tbx_ANA_LEVEL.Text = Variable.level_cc
        End Select
    End Sub

    Private Sub InitRange()
        Cbx_ANA_RANGE_auto.SelectedIndex = Variable.range_auto
        Cbx_ANA_RANGE.SelectedIndex = Variable.range
        Select Case Variable.range_auto
            Case _RANGE.HOLD
                Cbx_ANA_RANGE.Enabled = True
            Case _RANGE.AUTO
                Cbx_ANA_RANGE.Enabled = False
        End Select
    End Sub

    Private Sub InitSpeed()
        Cbx_ANA_SPEED.SelectedIndex = Variable.speed
    End Sub

    Private Sub InitAvg()
        Nbx_ANA_AVG.Value = Variable.ave_num
    End Sub

    Private Sub InitPointDelay()
        Tbx_ANA_DELAY.Text = Variable.Sweep.delay_time
    End Sub

    Private Sub InitDcbias()
        Cbx_ANA_DCBIAS.SelectedIndex = Variable.dc_bias
        Tbx_ANA_DCBIAS.Text = Variable.dc_bias_level
        ' Tests the combo after the assignment rather than Variable.dc_bias, so the text box
        ' follows the index the combo actually holds.
        Select Case Cbx_ANA_DCBIAS.SelectedIndex
            Case 0
                Tbx_ANA_DCBIAS.Enabled = False
            Case 1
                Tbx_ANA_DCBIAS.Enabled = True
        End Select
    End Sub

    Private Sub Btn_ANA_set_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_ANA_set_OK.Click
        ' The Boolean result is ignored. A rejected parameter is reported only by a message box,
        ' and the remaining settings are still applied.
        SetParameter()

        Variable_lib.SetSource(Cbx_ANA_Source.SelectedIndex)
        Variable_lib.SetDraw(Cbx_ANA_Draw.SelectedIndex)
        Variable_lib.SetTrigDelayTime(Tbx_ANA_TrigDelay.Text)

        ' Only the visible tab's fields are sent, and the tab index is passed as the sweep mode. A
        ' scale exists only on tab 0; the other tabs pass an empty string in its place.
        Select Case Tab_ANA_sweeppoint.SelectedIndex
            Case 0
                Variable_lib.SetSweepPoint(Tab_ANA_sweeppoint.SelectedIndex, Tbx_ANA_point1_start.Text, Tbx_ANA_point1_stop.Text, Nbx_ANA_point1_num.Value, Cbx_ANA_point1_scale.SelectedIndex)
            Case 1
                Variable_lib.SetSweepPoint(Tab_ANA_sweeppoint.SelectedIndex, Tbx_ANA_point2_center.Text, Tbx_ANA_point2_span.Text, Nbx_ANA_point2_num.Value, "")
            Case 2
                Variable_lib.SetSweepPoint(Tab_ANA_sweeppoint.SelectedIndex, Tbx_ANA_point3_start.Text, Tbx_ANA_point3_step.Text, Nbx_ANA_point3_num.Value, "")
            Case 3
                Variable_lib.SetSweepPoint(Tab_ANA_sweeppoint.SelectedIndex, Tbx_ANA_point4_point.Text, Tbx_ANA_point4_interval.Text, Nbx_ANA_point4_num.Value, "")
        End Select

        ' Source 0 sends the level type and value, and any other source sends the fixed frequency.
        ' This matches which of those controls the source handler enables.
        Select Case Cbx_ANA_Source.SelectedIndex
            Case 0
                Variable_lib.SetLevel(Cbx_ANA_LEVEL.SelectedIndex)
                Variable_lib.SetLevelVal(Tbx_ANA_LEVEL.Text)
            Case Else
                Variable_lib.SetFreq(Tbx_ANA_FREQ.Text)
        End Select

        Variable_lib.SetRangeAuto(Cbx_ANA_RANGE_auto.SelectedIndex)
        ' This tests the stored Variable.range_auto rather than the combo, so the manual range is
        ' sent only when the stored mode is HOLD after SetRangeAuto.
        If Variable.range_auto = _RANGE.HOLD Then
            Variable_lib.SetRange(Cbx_ANA_RANGE.SelectedIndex)
        End If
        Variable_lib.SetSpeed(Cbx_ANA_SPEED.SelectedIndex)
        Variable_lib.SetAveNum(Nbx_ANA_AVG.Value)
        Variable_lib.SetPointDelayTime(Tbx_ANA_DELAY.Text)
        Variable_lib.SetDcBias(Cbx_ANA_DCBIAS.SelectedIndex)
        ' As with the range, the stored dc_bias is tested after SetDcBias, so the bias level is
        ' sent only if ON was stored.
        If Variable.dc_bias = _ON Then
            Variable_lib.SetDcBiasLevel(Tbx_ANA_DCBIAS.Text)
        End If
        Me.Close()
    End Sub

    Private Sub Btn_ANA_set_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_ANA_set_Cancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Each combo is sent only when it differs from the stored value, using the text from
    ''' paracmdana at the selected index. A True from CheckCommandErr is the path that stores the
    ''' new value. The result is from the last check made: False if neither combo changed, and True
    ''' if only parameter 1 changed and was accepted.
    ''' </summary>
    Private Function SetParameter() As Boolean
        Dim err As Boolean = False
        If Cbx_ANA_Parameter1.SelectedIndex <> Variable.para(0) Then
            InterfaceLib.WriteData("PAR1 " + Variable.paracmdana(Cbx_ANA_Parameter1.SelectedIndex))
            err = Variable.CheckCommandErr()
            If err = True Then
                ' Index 14 is stored as OFF, the form that InitParameter maps back.
                If Cbx_ANA_Parameter1.SelectedIndex = 14 Then
                    Variable.para(0) = PARAMETER.OFF
                Else
                    Variable.para(0) = Cbx_ANA_Parameter1.SelectedIndex
                End If
            Else
                ' On failure the stored value stays as it was while the combo keeps the new
                ' choice. Pressing OK again resends the command.
                MsgBox(My.Resources.Cantsetpara1)
            End If
        End If

        If Cbx_ANA_Parameter2.SelectedIndex <> Variable.para(2) Then
            InterfaceLib.WriteData("PAR3 " + Variable.paracmdana(Cbx_ANA_Parameter2.SelectedIndex))
            err = Variable.CheckCommandErr()
            If err = True Then
                If Cbx_ANA_Parameter2.SelectedIndex = 14 Then
                    Variable.para(2) = PARAMETER.OFF
                Else
                    Variable.para(2) = Cbx_ANA_Parameter2.SelectedIndex
                End If
            Else
                MsgBox(My.Resources.Cantsetpara2)
            End If
        End If
        Return err
    End Function

    Private Sub Cbx_ANA_Source_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cbx_ANA_Source.SelectedIndexChanged
        ' Every sweep value label takes the same unit, indexed by the source. The point 4 interval
        ' label is not updated here.
        Lbl_ANA_point1_start_unit.Text = Variable.sweepmainunitStr(Cbx_ANA_Source.SelectedIndex)
        Lbl_ANA_point1_stop_unit.Text = Variable.sweepmainunitStr(Cbx_ANA_Source.SelectedIndex)
        Lbl_ANA_point2_center_unit.Text = Variable.sweepmainunitStr(Cbx_ANA_Source.SelectedIndex)
        Lbl_ANA_point2_span_unit.Text = Variable.sweepmainunitStr(Cbx_ANA_Source.SelectedIndex)
        Lbl_ANA_point3_start_unit.Text = Variable.sweepmainunitStr(Cbx_ANA_Source.SelectedIndex)
        Lbl_ANA_point3_step_unit.Text = Variable.sweepmainunitStr(Cbx_ANA_Source.SelectedIndex)
        Lbl_ANA_point4_point_unit.Text = Variable.sweepmainunitStr(Cbx_ANA_Source.SelectedIndex)

        ' The defaults are derived from each other. For source 0: start 1000 and stop 1000000 give
        ' center (1000+1000000)/2 = 500500 and span 999000. With 201 points the step is 999000/200
        ' = 4995. Only the tab 0 point count is reset.
        Select Case Cbx_ANA_Source.SelectedIndex
            Case 0
                Tbx_ANA_point1_start.Text = 1000
                Tbx_ANA_point1_stop.Text = 1000000
                Nbx_ANA_point1_num.Value = 201
                Tbx_ANA_point2_center.Text = 500500
                Tbx_ANA_point2_span.Text = 999000
                Tbx_ANA_point3_start.Text = 1000
                Tbx_ANA_point3_step.Text = 4995
                Tbx_ANA_point4_point.Text = 1000
            Case 1
                Tbx_ANA_point1_start.Text = 0.05
                Tbx_ANA_point1_stop.Text = 1.0
                Nbx_ANA_point1_num.Value = 50
                Tbx_ANA_point2_center.Text = 0.525
                Tbx_ANA_point2_span.Text = 0.95
                Tbx_ANA_point3_start.Text = 0.05
                Tbx_ANA_point3_step.Text = 0.019
                Tbx_ANA_point4_point.Text = 0.05
            Case 2
                Tbx_ANA_point1_start.Text = 0.05
                Tbx_ANA_point1_stop.Text = 1.0
                Nbx_ANA_point1_num.Value = 50
                Tbx_ANA_point2_center.Text = 0.525
                Tbx_ANA_point2_span.Text = 0.95
                Tbx_ANA_point3_start.Text = 0.05
                Tbx_ANA_point3_step.Text = 0.019
                Tbx_ANA_point4_point.Text = 0.05
            Case 3
                Tbx_ANA_point1_start.Text = 0.0005
                Tbx_ANA_point1_stop.Text = 0.01
                Nbx_ANA_point1_num.Value = 50
                Tbx_ANA_point2_center.Text = 0.00525
                Tbx_ANA_point2_span.Text = 0.0095
                Tbx_ANA_point3_start.Text = 0.0005
                Tbx_ANA_point3_step.Text = 0.00019
                Tbx_ANA_point4_point.Text = 0.0005
        End Select

        ' Source 0 enables the level, the log/lin scale and the DC bias controls, and disables the
        ' frequency. Any other source reverses this and also disables the bias text box.
        Select Case Cbx_ANA_Source.SelectedIndex
            Case 0
                Tbx_ANA_FREQ.Enabled = False
                Cbx_ANA_LEVEL.Enabled = True
                Tbx_ANA_LEVEL.Enabled = True
                Cbx_ANA_point1_scale.Enabled = True
                Cbx_ANA_DCBIAS.Enabled = True
                ' The bias text box is re-enabled only when ON is selected. Otherwise it keeps its
                ' current enabled state.
                If Cbx_ANA_DCBIAS.SelectedIndex = 1 Then
                    Tbx_ANA_DCBIAS.Enabled = True
                End If
            Case Else
                Tbx_ANA_FREQ.Enabled = True
                Cbx_ANA_LEVEL.Enabled = False
                Tbx_ANA_LEVEL.Enabled = False
                Cbx_ANA_point1_scale.Enabled = False
                Cbx_ANA_DCBIAS.Enabled = False
                Tbx_ANA_DCBIAS.Enabled = False
        End Select
    End Sub

    Private Sub Cbx_ANA_LEVEL_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cbx_ANA_LEVEL.SelectedIndexChanged
        ' Switching the level type reloads that type's stored value, so any unsent text typed into
        ' the box is lost.
        Lbl_ANA_LEVEL_unit.Text = Variable.levelunitStr(Cbx_ANA_LEVEL.SelectedIndex)
        Select Case Cbx_ANA_LEVEL.SelectedIndex
            Case 0
                Tbx_ANA_LEVEL.Text = Variable.level_v
            Case 1
                Tbx_ANA_LEVEL.Text = Variable.level_cv
            Case 2
                Tbx_ANA_LEVEL.Text = Variable.level_cc
        End Select
    End Sub

    Private Sub Cbx_ANA_RANGE_auto_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cbx_ANA_RANGE_auto.SelectedIndexChanged
        ' Mirrors InitRange: index 0 enables the manual range combo and index 1 disables it.
        Select Case Cbx_ANA_RANGE_auto.SelectedIndex
            Case 0
                Cbx_ANA_RANGE.Enabled = True
            Case 1
                Cbx_ANA_RANGE.Enabled = False
        End Select
    End Sub

    Private Sub Cbx_ANA_DCBIAS_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cbx_ANA_DCBIAS.SelectedIndexChanged
        Select Case Cbx_ANA_DCBIAS.SelectedIndex
            Case 0
                Tbx_ANA_DCBIAS.Enabled = False
            Case 1
                Tbx_ANA_DCBIAS.Enabled = True
        End Select
    End Sub

    Private Sub Tab_ANA_sweeppoint_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tab_ANA_sweeppoint.SelectedIndexChanged
        ' Changing tabs reloads every tab's fields from Variable. This discards unsent edits and
        ' any defaults written by the source handler.
        InitSweepPoint()
        Select Case Tab_ANA_sweeppoint.SelectedIndex
            Case 3
                ' Tab 3 edits delay_time through its own interval box, so the separate delay box
                ' is disabled there. The other tabs re-enable it and reload it from the same
                ' stored field.
                Tbx_ANA_DELAY.Enabled = False
            Case Else
                Tbx_ANA_DELAY.Enabled = True
                InitPointDelay()
        End Select

    End Sub
End Class
