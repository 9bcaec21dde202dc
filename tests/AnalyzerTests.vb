Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Windows.Forms.DataVisualization.Charting
Imports Texts = IM3570SampleApplication.My.Resources

' Analyzer mode opened by the main window's ANALYZER button over LAN; the instrument stand-in measures
' its default device (series R 100 Ω, L 1 mH, C 1 µF).
<Collection("UI")>
Public Class AnalyzerTests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets a new instance of this class, so every test starts from a cleared UI record
    ''' and a newly started instrument with its default settings.
    ''' </summary>
    Public Sub New()
        Ui.Reset()
        StartInstrument()
    End Sub

    ''' <summary>
    ''' Stopping the instrument here means the next test's constructor never sees settings that this
    ''' test left behind.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        StopInstrument()
    End Sub

    ''' <summary>
    ''' The test runs once per answer to the reset prompt. Yes resets the instrument and the
    ''' program's caches to their initial values; No keeps the instrument's settings and copies them
    ''' into the caches.
    ''' </summary>
    <Theory, InlineData(True), InlineData(False)>
    Public Sub OpeningSetsModeSweepTriggerAndItems(yes As Boolean)
        ' Before the window opens, the instrument gets non-default values: parameter 1 Rs, 2 kHz,
        ' and an 11-point linear list from 100 Hz to 10 kHz. An *ESR? reply of "0" shows that no
        ' command raised an error bit.
        Assert.Equal("0", Ask(":PAR1 RS;:FREQ 2000;:LIST:STAR:STOP 100,10000,11,LINEAR;*ESR?"))
        Dim header As String = Nothing
        ' The column-2 header shows parameter 1 and is read inside the body, because the window is
        ' closed by the time InAnalyzer returns.
        InAnalyzer(Sub(f) header = CStr(f.Dgv_ANA.Columns(2).HeaderCell.Value), If(yes, DialogResult.Yes, DialogResult.No))
        Assert.Equal({Texts.Reset_Question}, Ui.Messages)
        ' These three settings are sent on opening whatever the answer, so they are checked in
        ' both runs.
        Assert.Equal({"ANALYZER", "SEQUENTIAL", "6"}, {Ask(":MODE?"), Ask(":SWE:TRIG?"), Ask(":MEAS:VAL?")})
        If yes Then     ' *RST: the instrument and the caches hold the Init values
            Assert.Equal({"1000,1000000,201,LOG", "Z(Ω)", "201", "1000"}, {Ask(":LIST:STAR:STOP?"), header, CStr(Variable.Sweep.sweep_num), CStr(Variable.freq)})
        Else            ' No: the caches are read back from the instrument
            ' The cache keeps 1 as the scale for the instrument's LINEAR reply. The header follows
            ' the Rs set before opening.
            Assert.Equal({"100,10000,11,LINEAR", "Rs(Ω)", "11", "2000", "1"}, {Ask(":LIST:STAR:STOP?"), header, CStr(Variable.Sweep.sweep_num), CStr(Variable.freq), CStr(Variable.Sweep.sweep1_scale)})
        End If
    End Sub

    ''' <summary>
    ''' After a Yes reset the sweep has 201 points from 1 kHz to 1 MHz.
    ''' </summary>
    <Fact>
    Public Sub TriggerDrawsOneSweepAndListsItAndAutoscaleKeepsIt()
        InAnalyzer(Sub(f)
                       f.Btn_ANA_trig.PerformClick()
                       Dim p1 = f.Chart.Series("Parameter1"), p2 = f.Chart.Series("Parameter2")
                       ' Each sweep point becomes one point in both series and one table row.
                       Assert.Equal({201, 201, 201}, {p1.Points.Count, p2.Points.Count, f.Dgv_ANA.Rows.Count})
                       Assert.Equal(AxisType.Secondary, p2.YAxisType)
                       ' The X value of the last point is the stop frequency.
                       Near(1000000, p2.Points(200).XValue)
                       ' At 1 kHz the reactance is 6.283 − 159.155 = −152.87 Ω, so |Z| = √(100² +
                       ' 152.87²) ≈ 182.67 Ω.
                       Near(Z(1000), p1.Points(0).YValues(0))
                       ' At 1 MHz the reactance is about +6283 Ω, so the phase is about +89.09°.
                       Near(Phase(1000000), p2.Points(200).YValues(0))
                       ' Table column 1 holds the frequency, column 2 parameter 1 and column 3
                       ' parameter 2.
                       Assert.Equal(1000.0, CDbl(f.Dgv_ANA(1, 0).Value))
                       Near(Z(1000), CDbl(f.Dgv_ANA(2, 0).Value))
                       Near(Phase(1000000), CDbl(f.Dgv_ANA(3, 200).Value))
                       f.Btn_ANA_scale.PerformClick()
                       ' *ESR? covers every command since the instrument started, so "0" means
                       ' neither the sweep nor the autoscale caused an error.
                       Assert.Equal("0", Ask("*ESR?"))
                       Assert.Equal(201, p1.Points.Count)
                       Assert.True(f.Btn_ANA_trig.Enabled)
                   End Sub)
        ' The only message is the reset prompt.
        Assert.Single(Ui.Messages)
    End Sub

    ' Each sweep-point tab with its own source; every other setting of the dialog with it.
    <Theory>
    <InlineData(0, 0, "100", "1000", 3, 100.0, 1000.0)>     ' start/stop (linear), frequency sweep
    <InlineData(1, 1, "0.5", "0.2", 3, 0.4, 0.6)>           ' centre/span, V sweep
    <InlineData(2, 3, "0.01", "0.02", 4, 0.01, 0.07)>       ' start/step, CC sweep
    <InlineData(3, 2, "0.3", "0.05", 5, 0.0, 4.0)>          ' one point repeated: X is the point index
    Public Sub SettingsAreSentReadBackAndUsedByTheNextSweep(tab As Integer, source As Integer, a As String, b As String, n As Integer, first As Double, last As Double)
        ' The dialog's second parameter box is read back from the instrument's PAR3 and from
        ' para(2), not from PAR2.
        InAnalyzer(Sub(f)
                       Ui.WhenShown(Of Form_Analyzer_Set)(Sub(s)
                           s.Cbx_ANA_Parameter1.SelectedIndex = 9     ' X
                           s.Cbx_ANA_Parameter2.SelectedIndex = 3     ' Rs
                           s.Cbx_ANA_Source.SelectedIndex = source
                           s.Cbx_ANA_Draw.SelectedIndex = 1
                           s.Tbx_ANA_TrigDelay.Text = "0.2"
                           ' Each tab is one way to define the points. Starts, seconds and nums
                           ' are indexed by the tab, so only that tab's boxes get values. For
                           ' example, centre 0.5 with span 0.2 and 3 points gives 0.4, 0.5, 0.6,
                           ' and start 0.01 with step 0.02 and 4 points gives 0.01 up to 0.07.
                           s.Tab_ANA_sweeppoint.SelectedIndex = tab
                           Dim starts = {s.Tbx_ANA_point1_start, s.Tbx_ANA_point2_center, s.Tbx_ANA_point3_start, s.Tbx_ANA_point4_point}
                           Dim seconds = {s.Tbx_ANA_point1_stop, s.Tbx_ANA_point2_span, s.Tbx_ANA_point3_step, s.Tbx_ANA_point4_interval}
                           starts(tab).Text = a : seconds(tab).Text = b
                           Dim nums = {s.Nbx_ANA_point1_num, s.Nbx_ANA_point2_num, s.Nbx_ANA_point3_num, s.Nbx_ANA_point4_num}
                           nums(tab).Value = n
                           ' Only a frequency sweep takes a scale, level and DC bias here. Other
                           ' sources sweep at a fixed 2 kHz instead.
                           If source = 0 Then
                               s.Cbx_ANA_point1_scale.SelectedIndex = 1   ' LINEAR
                               s.Cbx_ANA_LEVEL.SelectedIndex = 1          ' CV
                               s.Tbx_ANA_LEVEL.Text = "0.5"
                               s.Cbx_ANA_DCBIAS.SelectedIndex = 1
                               s.Tbx_ANA_DCBIAS.Text = "1"
                           Else
                               s.Tbx_ANA_FREQ.Text = "2000"
                           End If
                           ' These indexes appear on the instrument as range auto OFF, range "6"
                           ' and speed SLOW.
                           s.Cbx_ANA_RANGE_auto.SelectedIndex = 0
                           s.Cbx_ANA_RANGE.SelectedIndex = 5
                           s.Cbx_ANA_SPEED.SelectedIndex = 2
                           s.Nbx_ANA_AVG.Value = 4
                           ' The point delay is not set on the repeated-point tab. It is checked
                           ' only in the frequency-sweep case.
                           If tab <> 3 Then s.Tbx_ANA_DELAY.Text = "0.1"
                       End Sub, Sub(s) s.Btn_ANA_set_OK.PerformClick())
                       ' Settings are applied with the dialog's OK, then one sweep uses them.
                       f.Btn_ANA_set.PerformClick()
                       f.Btn_ANA_trig.PerformClick()
                       Dim p1 = f.Chart.Series("Parameter1")
                       Assert.Equal({n, n}, {p1.Points.Count, f.Dgv_ANA.Rows.Count})
                       Near(first, p1.Points(0).XValue)
                       Near(last, p1.Points(n - 1).XValue)
                       ' Parameter 1 is X. For a frequency sweep it is taken at the first
                       ' frequency, e.g. at 100 Hz: 0.628 − 1591.55 ≈ −1590.9 Ω. Other sources
                       ' sweep at the fixed 2 kHz.
                       Near(Reactance(If(source = 0, first, 2000)), p1.Points(0).YValues(0))
                       ' Column 3 is Rs, which the series model gives as exactly 100 Ω.
                       Assert.Equal({"X(Ω)", "100"}, {CStr(f.Dgv_ANA.Columns(2).HeaderCell.Value), CStr(f.Dgv_ANA(3, 0).Value)})
                   End Sub)
        Assert.Single(Ui.Messages)
        ' The instrument is read back after the window has closed, so these are the settings it
        ' kept.
        Assert.Equal({"X", "RS", Variable.sweepmainStr(source), "AFTER", "0.2", "OFF", "6", "SLOW", "4"},
                     {Ask(":PAR1?"), Ask(":PAR3?"), Ask(":SWE:MAIN:SOUR?"), Ask(":SWE:DRAW?"), Ask(":TRIG:DELAY?"), Ask(":RANG:AUTO?"), Ask(":RANG?"), Ask(":SPEE?"), Ask(":AVER?")})
        ' The caches hold the dialog's indexes, not the instrument's replies: for example range 5
        ' where the instrument answers "6".
        Assert.Equal({9, 3, source, tab, n, 1, 0, 5, 2, 4}, {CInt(Variable.para(0)), CInt(Variable.para(2)), Variable.Sweep.main_source, Variable.Sweep.sweep_set_mode,
                     Variable.Sweep.sweep_num, Variable.Sweep.draw, Variable.range_auto, Variable.range, Variable.speed, Variable.ave_num})
        If source = 0 Then
            Assert.Equal({"CV", "0.5", "ON", "1", "0.1"}, {Ask(":LEV?"), Ask(":LEV:CVOLT?"), Ask(":DCB?"), Ask(":DCB:LEV?"), Ask(":SWE:PDEL?")})
            ' Boxed numbers compare by type as well as value, so each expected value is given with
            ' a matching type, such as CSng for the delay.
            Assert.Equal({1.0, 0.5, 1, 1, CSng(0.1)}, {Variable.level, Variable.level_cv, Variable.dc_bias, Variable.dc_bias_level, Variable.Sweep.delay_time})
        Else
            ' CObj makes the array an Object array, so the string reply and the Double cache sit
            ' in one comparison.
            Assert.Equal({"2000", 2000.0}, {Ask(":FREQ?"), CObj(Variable.freq)})
        End If
    End Sub

    <Fact>
    Public Sub GraphOptionsRefuseLogScalesAndApplyTheRest()
        InAnalyzer(Sub(f)
                       Dim area = f.Chart.ChartAreas("ChartArea"), p1 = f.Chart.Series("Parameter1"), p2 = f.Chart.Series("Parameter2")
                       Ui.WhenShown(Of Form_Analyzer_Graph)(Sub(g)
                           ' Before any sweep a log X scale is refused, and the box returns to
                           ' linear.
                           g.Cbx_ANA_Graph_x_scale.SelectedIndex = 1        ' no sweep yet: refused
                           Assert.Equal(0, g.Cbx_ANA_Graph_x_scale.SelectedIndex)
                           Assert.False(area.AxisX.IsLogarithmic)
                       End Sub, Sub(g) g.Btn_ANA_set_OK.PerformClick())
                       f.グラフオプションToolStripMenuItem.PerformClick()
                       ' A sweep supplies data, so the later log requests are checked against real
                       ' values.
                       f.Btn_ANA_trig.PerformClick()
                       Ui.WhenShown(Of Form_Analyzer_Graph)(Sub(g)
                           g.Cbx_ANA_Graph_x_scale.SelectedIndex = 1        ' allowed after a sweep
                           ' |Z| is always positive, so a log Y axis is accepted.
                           g.Cbx_ANA_Graph_y_para1_scale.SelectedIndex = 1  ' Z > 0: allowed
                           ' Resonance is at 1/(2π√(0.001·0.000001)) ≈ 5.03 kHz, so the phase from
                           ' 1 kHz upward starts negative. The log request is refused and the box
                           ' goes back to 0.
                           g.Cbx_ANA_Graph_y_para2_scale.SelectedIndex = 1  ' phase < 0 below resonance: refused
                           Assert.Equal({True, True, False, 0}, {area.AxisX.IsLogarithmic, area.AxisY.IsLogarithmic, area.AxisY2.IsLogarithmic, g.Cbx_ANA_Graph_y_para2_scale.SelectedIndex})
                           g.Cbx_ANA_Graph_y_para2_view.SelectedIndex = 1
                           g.Cbx_ANA_Graph_y_para1_grid.SelectedIndex = 1
                           ' The colour button applies the colour dialog's colour both to series 1
                           ' and to its own background.
                           g.ColorDialog.Color = Color.Red
                           g.Btn_ANA_Graph_y_para1_color.PerformClick()
                           Assert.Equal({False, False, True}, {p2.Enabled, area.AxisY.MajorGrid.Enabled, p1.Color = Color.Red AndAlso g.Btn_ANA_Graph_y_para1_color.BackColor = Color.Red})
                           ' Reset restores every graph option, including the boxes, to the
                           ' defaults.
                           g.Btn_ANA_set_reset.PerformClick()
                           Assert.Equal({False, False, True, True, True}, {area.AxisX.IsLogarithmic, area.AxisY.IsLogarithmic, p2.Enabled, area.AxisY.MajorGrid.Enabled, p1.Color = Color.LimeGreen})
                           Assert.Equal({0, 0, 0, 0}, {g.Cbx_ANA_Graph_x_scale.SelectedIndex, g.Cbx_ANA_Graph_y_para1_scale.SelectedIndex, g.Cbx_ANA_Graph_y_para2_view.SelectedIndex, g.Cbx_ANA_Graph_y_para1_grid.SelectedIndex})
                       End Sub, Sub(g) g.Btn_ANA_set_OK.PerformClick())
                       ' The second handler is registered before the menu is clicked again, so it
                       ' acts on the second opening of the dialog.
                       f.グラフオプションToolStripMenuItem.PerformClick()
                   End Sub)
        ' Each refused log scale adds its own message, in the order the refusals happened.
        Assert.Equal({Texts.Reset_Question, Texts.CantsetLog1, Texts.CantsetLog2}, Ui.Messages)
    End Sub

    <Fact>
    Public Sub SavesTheGraphInEachImageFormatAndTheTableWithItsHeader()
        ' A GUID-named folder keeps this test's files apart from other runs.
        Dim dir = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(dir)
        Dim names = {"g.bmp", "g.jpg", "g.gif", "g.png", "t.csv", "t.txt"}
        InAnalyzer(Sub(f)
                       f.Btn_ANA_trig.PerformClick()
                       For i = 0 To 5
                           f.Tab_ANA.SelectedIndex = If(i < 4, 0, 1)
                           ' The filter index chooses the format. Indexes 1–4 on the graph tab
                           ' give bmp, jpg, gif and png, and indexes 1–2 on the table tab give csv
                           ' and txt.
                           Ui.SaveAs(IO.Path.Combine(dir, names(i)), If(i < 4, i + 1, i - 3))
                           f.Btn_ANA_save.PerformClick()
                       Next
                       f.Tab_ANA.SelectedIndex = 0   ' as a fresh window: the next test shows it again
                   End Sub)
        Dim formats = {ImageFormat.Bmp, ImageFormat.Jpeg, ImageFormat.Gif, ImageFormat.Png}
        For i = 0 To 3
            ' The format is checked from the decoded image, not from the file extension.
            Using img = Image.FromFile(IO.Path.Combine(dir, names(i)))
                Assert.Equal(formats(i).Guid, img.RawFormat.Guid)
            End Using
        Next
        Dim csv = IO.File.ReadAllLines(IO.Path.Combine(dir, names(4)))
        Assert.Equal({"No.,FREQUENCY(Hz),Z,PH", "1,1000"}, {csv(0), csv(1).Substring(0, 6)})
        ' One header row plus one row per sweep point: 1 + 201 = 202.
        Assert.Equal(202, csv.Length)
        ' The text save has the same content as the CSV.
        Assert.Equal(csv, IO.File.ReadAllLines(IO.Path.Combine(dir, names(5))))
        IO.Directory.Delete(dir, True)
    End Sub

    ' Opens analyzer mode from the main window (reset prompt answered), runs body in it, leaves by its exit button.
    Private Sub InAnalyzer(body As Action(Of Form_Analyzer), Optional reset As DialogResult = DialogResult.Yes)
        ' The prompt answer and the window handlers are registered before the main window runs, so
        ' they are in place when analyzer mode opens.
        Ui.Answer(reset)
        Ui.WhenShown(Of Form_Analyzer)(body, Sub(f) f.Btn_ANA_mode.PerformClick())
        Ui.Run(Sub()
                   Dim main = StartMainOnLan()
                   ' The click runs analyzer mode with the body and the exit button. Afterwards
                   ' the main window must be visible again.
                   main.Btn_Analyzer.PerformClick()
                   Assert.True(main.Visible)
                   main.Close()
               End Sub)
    End Sub

    Private Shared Function Reactance(f As Double) As Double
        ' Reactance of the series 1 mH and 1 µF: ωL − 1/(ωC), with ω = 2πf.
        Return 2 * Math.PI * f * 0.001 - 1 / (2 * Math.PI * f * 0.000001)
    End Function
    Private Shared Function Z(f As Double) As Double
        ' |Z| with the series 100 Ω.
        Return Math.Sqrt(100 ^ 2 + Reactance(f) ^ 2)
    End Function
    Private Shared Function Phase(f As Double) As Double
        ' Atan2 keeps the sign of the reactance, so the phase is negative below resonance.
        Return Math.Atan2(Reactance(f), 100) * 180 / Math.PI
    End Function
    Private Shared Sub Near(expected As Double, actual As Double)
        ' Relative tolerance of 1e-5, e.g. ±0.0018 around 182.67. An expected 0 allows only an
        ' exact 0.
        Assert.InRange(actual, expected - Math.Abs(expected) * 0.00001, expected + Math.Abs(expected) * 0.00001)
    End Sub
End Class
