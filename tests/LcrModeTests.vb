Imports System.Globalization
Imports R = IM3570SampleApplication.My.Resources

' LCR mode (Form_LCR, Form_LCR_Parameter, Form_LCR_Set) opened from the main window over LAN, with
' the instrument stand-in's default device under test: series R 100 Ω, L 1 mH, C 1 µF.
<Collection("UI")>
Public Class LcrModeTests
    Implements IDisposable

    ''' <summary>
    ''' Invariant culture keeps "." as the decimal point whatever the machine's culture.
    ''' </summary>
    Private Shared ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture
    ' The device at 1 kHz: reactance, then Z and phase as the window shows them (6 digits, no prefix)
    Private Shared ReadOnly W As Double = 2 * Math.PI * 1000, X As Double = W * 0.001 - 1 / (W * 0.000001)
    ''' <summary>
    ''' |Z| at 1 kHz is about 182.67 Ω. The window shows it with a leading space and three decimals.
    ''' </summary>
    Private Shared ReadOnly Z As String = " " & Math.Sqrt(100 ^ 2 + X ^ 2).ToString("0.000", Inv) & "Ω"
    ''' <summary>
    ''' The phase at 1 kHz is atan2(−152.87, 100) ≈ −56.81°, shown with four decimals.
    ''' </summary>
    Private Shared ReadOnly Phase As String = (Math.Atan2(X, 100) * 180 / Math.PI).ToString("0.0000", Inv) & "°"

    ' Every AC and DC setting away from its *RST value
    Private Const Changed As String = ":PAR1 CS;:PAR2 Y;:PAR3 OFF;:PAR4 RDC;:FREQ 2000;:LEV CC;:LEV:CCURR 0.02;:LIM ON;" &
        ":LIM:VOLT 2;:RANG:AUTO OFF;:RANG 6;:RANG:LOWZ ON;:SPEE SLOW2;:AVER 16;:TRIG:DELAY 0.5;:DCB ON;:DCB:LEV 1.2;" &
        ":DCR:LEV CV;:DCR:LEV:CVOLT 2;:DCR:LIM ON;:DCR:LIM:CURR 0.05;:DCR:RANG:AUTO OFF;:DCR:RANG 2;" &
        ":DCR:RANG:LOWZ ON;:DCR:SPEE SLOW;:DCR:AVER 32;:DCR:DEL 0.2;:DCR:ADJ ON;*ESR?"

    ''' <summary>
    ''' Each test gets a fresh UI record and an instrument started with its defaults.
    ''' </summary>
    Public Sub New()
        Ui.Reset()
        StartInstrument()
    End Sub

    ''' <summary>
    ''' Stopping the instrument keeps the Changed settings from reaching other tests.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        StopInstrument()
    End Sub

    ' Opens LCR mode with the main window's LCR button, answers the reset prompt, runs body in the open
    ' window, leaves it by the exit menu (or the exit button) and checks the main window is back. With
    ' first, an earlier session in the same main window answers the prompt with it and exits by the button.
    Private Shared Sub InLcr(reset As DialogResult, body As Action(Of Form_LCR), Optional byButton As Boolean = False,
                             Optional first As DialogResult = DialogResult.None)
        ' The handlers set these flags. They are checked only after the main window has closed.
        Dim closed, mainBack As Boolean
        ' With first, the earlier session's answer and exit are registered before the main
        ' session's.
        If first <> DialogResult.None Then
            Ui.Answer(first)
            Ui.WhenShown(Of Form_LCR)(Sub(f) f.Btn_LCR_mode.PerformClick())
        End If
        Ui.Answer(reset)
        Ui.WhenShown(Of Form_LCR)(Sub(f)
                                       ' Recording FormClosing shows that the chosen exit really
                                       ' closed the window.
                                       AddHandler f.FormClosing, Sub() closed = True
                                       body(f)
                                   End Sub,
                                  Sub(f)
                                      If byButton Then f.Btn_LCR_mode.PerformClick() Else f.LCRモードを終了ToolStripMenuItem.PerformClick()
                                      ' If the exit left the window open, it is closed here so the
                                      ' main window's click can return.
                                      If Not closed Then f.Close()
                                  End Sub)
        Ui.Run(Sub()
                   Dim main = StartMainOnLan()
                   ' The extra click opens the earlier session in the same main window before the
                   ' session under test.
                   If first <> DialogResult.None Then main.Btn_LCR.PerformClick()
                   main.Btn_LCR.PerformClick()
                   ' Visibility is captured before Close, which would change it.
                   mainBack = main.Visible
                   main.Close()
               End Sub)
        Assert.True(closed AndAlso mainBack, "exit " & If(byButton, "button", "menu") & " returns to the main window")
    End Sub

    ' Everything the LCR window shows of the settings: the four parameter buttons, the AC side, the DC side.
    Private Shared Function Shown(f As Form_LCR) As String
        ' Gives 24 texts in a fixed order (4 parameter buttons, 11 AC, 9 DC), so the expected
        ' strings compare field by field.
        Return String.Join("|", {f.Btn_LCR_para1, f.Btn_LCR_para2, f.Btn_LCR_para3, f.Btn_LCR_para4,
            f.Tbx_LCR_FREQ, f.Lbl_LCR_LEVEL, f.Tbx_LCR_LEVEL, f.Tbx_LCR_LIMIT, f.Tbx_LCR_RANGE, f.Tbx_LCR_LOWZ,
            f.Tbx_LCR_SPEED, f.Tbx_LCR_TRIG, f.Tbx_LCR_AVG, f.Tbx_LCR_DELAY, f.Tbx_LCR_DCBIAS,
            f.Lbl_LCR_DC_LEVEL, f.Tbx_LCR_DC_LEVEL, f.Tbx_LCR_DC_LIMIT, f.Tbx_LCR_DC_RANGE, f.Tbx_LCR_DC_LOWZ,
            f.Tbx_LCR_DC_SPEED, f.Tbx_LCR_DC_AVG, f.Tbx_LCR_DC_DELAY, f.Tbx_LCR_DC_DCADJ}.Select(Function(c As Control) c.Text))
    End Function

    Private Shared Function Readings(f As Form_LCR) As String()
        ' Parameters set to OFF leave their box empty.
        Return {f.Tbx_LCR_para1.Text, f.Tbx_LCR_para2.Text, f.Tbx_LCR_para3.Text, f.Tbx_LCR_para4.Text}
    End Function

    <Fact>
    Public Sub ResetNoReadsEveryAcAndDcSettingBack()
        ' "0" from *ESR? shows that every command in Changed was accepted.
        Assert.Equal("0", Ask(Changed))
        Dim s As String = Nothing
        ' With No, the window shows what it read back, e.g. the held range as "HOLD 3kΩ" and the
        ' DC bias as 1.2V.
        InLcr(DialogResult.No, Sub(f) s = Shown(f))
        Assert.Equal("Cs|Y|OFF|Rdc|2000Hz|CC|0.02A|2V|HOLD 3kΩ|ON|SLOW2|EXTERNAL|16|0.5s|1.2V|CV|2V|0.05A|HOLD 1Ω|ON|SLOW|32|0.2s|ON", s)
        Assert.Equal({R.Reset_Question}, Ui.Messages)
    End Sub

    ' A first session (No) takes the changed settings into the program; the second (Yes) must reset both.
    <Fact>
    Public Sub ResetYesResetsTheInstrumentAndShowsTheInitValues()
        Assert.Equal("0", Ask(Changed))
        Dim s As String = Nothing
        ' The first session (No) puts the changed values into the caches. The second (Yes) must
        ' reset both the instrument and those caches.
        InLcr(DialogResult.Yes, Sub(f) s = Shown(f), first:=DialogResult.No)
        ' The instrument itself must be back at its initial frequency.
        Assert.Equal("1000", Ask(":FREQ?"))
        Assert.Equal("Z|OFF|PH|OFF|1000Hz|V|1V|OFF|AUTO|OFF|MEDIUM|EXTERNAL|1|0s|OFF|V|1V|OFF|AUTO|OFF|MEDIUM|1|0.0003s|OFF", s)
        ' Each session shows its own prompt.
        Assert.Equal({R.Reset_Question, R.Reset_Question}, Ui.Messages)
    End Sub

    <Fact>
    Public Sub TriggerShowsZAndPhaseWithUnitsAndOffBoxesEmpty()
        Dim v() As String = Nothing
        InLcr(DialogResult.Yes, Sub(f)
                                    f.Btn_LCR_trig.PerformClick()
                                    v = Readings(f)
                                End Sub)
        ' Parameters 2 and 4 are OFF after the reset, so their boxes stay empty.
        Assert.Equal({Z, "", Phase, ""}, v)
    End Sub

    ' RDC with AC parameters: the reply holds both statuses; each box must still get its own value.
    <Fact>
    Public Sub ParameterDialogRelabelsButtonsAndReadingsLineUpWithRdc()
        Dim labels As String = Nothing, v() As String = Nothing
        InLcr(DialogResult.Yes, Sub(f)
                                    Ui.WhenShown(Of Form_LCR_Parameter)(Sub(p)
                                                                             p.Cbx_LCR_Parameter2.SelectedIndex = Variable.PARAMETER.CS
                                                                             p.Cbx_LCR_Parameter3.SelectedIndex = Variable.PARAMETER.DC
                                                                             p.Cbx_LCR_Parameter4.SelectedIndex = Variable.PARAMETER.D
                                                                             p.Btn_LCR_para_OK.PerformClick()
                                                                         End Sub)
                                    ' The handler registered above fills the parameter dialog that
                                    ' this button opens.
                                    f.Btn_LCR_para2.PerformClick()
                                    labels = String.Join("|", f.Btn_LCR_para1.Text, f.Btn_LCR_para2.Text, f.Btn_LCR_para3.Text, f.Btn_LCR_para4.Text)
                                    f.Btn_LCR_trig.PerformClick()
                                    v = Readings(f)
                                End Sub)
        Assert.Equal("Z|Cs|Rdc|D", labels)
        ' Cs = −1/(ωX) ≈ 1.0411 µF and D = R/|X| ≈ 0.654, shown as about 654.15m. Rdc reads
        ' OVERFLOW because the series capacitor passes no DC.
        Assert.Equal({Z, " " & (-1 / (W * X) * 1000000.0).ToString("0.00000", Inv) & "uF", "OVERFLOW",
            " " & (100 / Math.Abs(X) * 1000.0).ToString("0.000", Inv) & "m"}, v)
        Assert.Equal({R.Reset_Question}, Ui.Messages)
    End Sub

    <Fact>
    Public Sub SettingsDialogSendsReadsBackAndShowsAcAndDc()
        Dim s As String = Nothing
        InLcr(DialogResult.Yes, Sub(f)
                                    Ui.WhenShown(Of Form_LCR_Set)(Sub(d)
                                                                       d.Tbx_LCR_FREQ.Text = "10000"
                                                                       d.Cbx_LCR_LEVEL.SelectedIndex = 1 : d.Tbx_LCR_LEVEL.Text = "0.5"
                                                                       d.Cbx_LCR_LIMIT.SelectedIndex = 1 : d.Tbx_LCR_LIMIT.Text = "0.05"
                                                                       d.Cbx_LCR_RANGE_auto.SelectedIndex = 0 : d.Cbx_LCR_RANGE.SelectedIndex = 5
                                                                       d.Cbx_LCR_LOWZ.SelectedIndex = 1 : d.Cbx_LCR_SPEED.SelectedIndex = 2
                                                                       d.Nbx_LCR_AVG.Value = 8 : d.Tbx_LCR_DELAY.Text = "0.1"
                                                                       d.Cbx_LCR_DCBIAS.SelectedIndex = 1 : d.Tbx_LCR_DCBIAS.Text = "1.5"
                                                                       d.Cbx_LCR_LEVEL_dc.SelectedIndex = 2 : d.Tbx_LCR_LEVEL_dc.Text = "0.005"
                                                                       d.Cbx_LCR_LIMIT_dc.SelectedIndex = 1 : d.Tbx_LCR_LIMIT_dc.Text = "2"
                                                                       d.Cbx_LCR_RANGE_auto_dc.SelectedIndex = 0 : d.Cbx_LCR_RANGE_dc.SelectedIndex = 6
                                                                       d.Cbx_LCR_LOWZ_dc.SelectedIndex = 1 : d.Cbx_LCR_DCAdj_dc.SelectedIndex = 1
                                                                       d.Cbx_LCR_SPEED_dc.SelectedIndex = 0 : d.Nbx_LCR_AVG_dc.Value = 4
                                                                       d.Tbx_LCR_DELAY_dc.Text = "0.01"
                                                                       d.Btn_LCR_set_OK.PerformClick()
                                                                   End Sub)
                                    ' OK in the dialog sends the settings. The window then shows
                                    ' what it read back.
                                    f.Btn_LCR_set.PerformClick()
                                    s = Shown(f)
                                End Sub)
        ' Index 1 of the AC level shows as CV and index 2 of the DC level as CC, each with its own
        ' unit.
        Assert.Equal("Z|OFF|PH|OFF|10000Hz|CV|0.5V|0.05A|HOLD 3kΩ|ON|SLOW|EXTERNAL|8|0.1s|1.5V|CC|0.005A|2V|HOLD 10kΩ|ON|FAST|4|0.01s|ON", s)
        Assert.Equal({R.Reset_Question}, Ui.Messages)
    End Sub

    <Fact>
    Public Sub RefusedSettingsShowTheirErrorsAndKeepTheShownValues()
        Dim s As String = Nothing
        InLcr(DialogResult.Yes, Sub(f)
                                    Ui.WhenShown(Of Form_LCR_Set)(Sub(d)
                                                                       ' The frequency 0 and the AC level 10 are both
                                                                       ' refused.
                                                                       d.Tbx_LCR_FREQ.Text = "0"
                                                                       d.Tbx_LCR_LEVEL.Text = "10"
                                                                       d.Btn_LCR_set_OK.PerformClick()
                                                                   End Sub)
                                    f.Btn_LCR_set.PerformClick()
                                    s = f.Tbx_LCR_FREQ.Text & "|" & f.Tbx_LCR_LEVEL.Text
                                End Sub)
        ' The window keeps its earlier values rather than the refused input.
        Assert.Equal("1000Hz|1V", s)
        ' One error per refused setting, frequency first.
        Assert.Equal({R.Reset_Question, R.ErrSetfreq, R.ErrSetacv}, Ui.Messages)
        ' The instrument keeps 1 kHz, so the refused frequency never took effect.
        Assert.Equal("1000", Ask(":FREQ?"))
    End Sub

    ' Menu start: every control off and readings repeat; menu stop: controls back, no more readings;
    ' then the exit button (enabled again) leaves LCR mode.
    <Fact>
    Public Sub ContinuousMeasurementRepeatsUntilStopped()
        Dim whileOn As String = Nothing, afterOff As String = Nothing, late As String = Nothing, readings As Integer
        ' Runs the message loop until a reading appears or the time runs out, so readings that
        ' arrive through window events can land.
        Dim pump = Sub(f As Form_LCR, ms As Integer)
                       Dim t = Date.Now
                       While f.Tbx_LCR_para1.Text = "" AndAlso (Date.Now - t).TotalMilliseconds < ms
                           Application.DoEvents()
                       End While
                   End Sub
        InLcr(DialogResult.Yes, Sub(f)
                                    Dim menu = f.テスト測定の開始ToolStripMenuItem
                                    ' The list mixes buttons and menu items, which share no base
                                    ' type with Enabled. CallByName reads it late-bound. The
                                    ' menu's text is appended because it changes with the state.
                                    Dim states = Function() String.Concat(New Object() {f.Btn_LCR_trig, f.Btn_LCR_set, f.Btn_LCR_mode,
                                        f.Btn_LCR_para1, f.Btn_LCR_para2, f.Btn_LCR_para3, f.Btn_LCR_para4, f.タイムインターバル測定ToolStripMenuItem,
                                        f.周波数電圧電流特性ToolStripMenuItem, f.リターンキーを押した時に取り込みToolStripMenuItem,
                                        f.LCRモードを終了ToolStripMenuItem}.Select(Function(c) If(CBool(CallByName(c, "Enabled", CallType.Get)), "1", "0"))) & menu.Text
                                    menu.PerformClick()
                                    whileOn = states()
                                    For i = 1 To 3
                                        ' The box is cleared before each wait, so only a new
                                        ' reading counts. Each wait is up to 10 s.
                                        f.Tbx_LCR_para1.Text = ""
                                        pump(f, 10000)
                                        If f.Tbx_LCR_para1.Text = Z Then readings += 1
                                    Next
                                    menu.PerformClick()
                                    afterOff = states()
                                    f.Tbx_LCR_para1.Text = ""
                                    ' With the box cleared and 300 ms allowed, an empty box shows
                                    ' that readings stopped.
                                    pump(f, 300)
                                    late = f.Tbx_LCR_para1.Text
                                End Sub, byButton:=True)
        ' While measuring, all 11 controls are disabled and the menu offers stop.
        Assert.Equal("00000000000" & R.StopMeas, whileOn)
        Assert.Equal(3, readings)
        ' After stopping, all 11 are enabled again, including the exit button that InLcr then
        ' uses.
        Assert.Equal("11111111111" & R.StartMeas, afterOff)
        Assert.Equal("", late)
    End Sub
End Class
