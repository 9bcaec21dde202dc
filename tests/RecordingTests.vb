Imports System.Text.RegularExpressions
Imports Res = IM3570SampleApplication.My.Resources.Resources

' The LCR window's three recorders (time interval, sweep with its point generator, Return-key
' capture), opened from its menus over LAN, writing to CSV and to the Excel stand-in.
<Collection("UI")>
Public Class RecordingTests
    Implements IDisposable
    ' A reading of the stand-in's default device (100 ohm, 1 mH, 1 uF) at 1 kHz: AC status, Z, PH; then :MONI?.
    Const Reading = "0, 182.674E+00,-56.8096E+00", Moni = ", 1.00000E+00, 5.47423E-03, 0.00000E+00, 0.00000E+00"
    ''' <summary>
    ''' Header starts every CSV file and sheet; a run with the monitor box checked adds MoniHeader
    ''' to it and Moni to each Reading row.
    ''' </summary>
    Const Header = "DATE,TIME,AC Status,Z,PH", MoniHeader = ",AC Vmoni,AC Imoni,DC Vmoni,DC Imoni"
    ''' <summary>
    ''' Each test gets a fresh directory named by a GUID, so CSV files never clash; Dispose deletes
    ''' it together with its contents.
    ''' </summary>
    Private ReadOnly dir As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' The workbook collection persists across tests, so each test notes Count first and looks at
    ''' books(before + 1), the one workbook its runs add.
    ''' </summary>
    Private ReadOnly books As Excel.Workbooks = Excel.Application.Books

    Public Sub New()
        Ui.Reset()
        StartInstrument()
        IO.Directory.CreateDirectory(dir)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        StopInstrument()
        IO.Directory.Delete(dir, True)
    End Sub

    ' Opens LCR mode over LAN (reset prompt: Yes), picks a menu item, runs body on the window it
    ' opens, closes that window and leaves LCR mode.
    Private Sub InLcr(Of T As Form)(menu As Func(Of Form_LCR, ToolStripMenuItem), body As Action(Of T))
        Ui.Answer(DialogResult.Yes)
        Ui.WhenShown(Of Form_LCR)(Sub(f) menu(f).PerformClick())
        ' The close part runs even when body fails: it closes the recorder and queues a
        ' Btn_LCR_mode click for when the LCR window is idle again, without which Btn_LCR would
        ' never return and Run would time out.
        Ui.WhenShown(Of T)(body, Sub(f)
                                     f.Close()
                                     Ui.WhenShown(Of Form_LCR)(Sub(l) l.Btn_LCR_mode.PerformClick())
                                 End Sub)
        Ui.Run(Sub()
                   Dim main = StartMainOnLan()
                   main.Btn_LCR.PerformClick()
                   main.Close()
               End Sub)
    End Sub

    Private Function Csv(name As String) As String
        ' Queues the path for the next save dialog; paths are used in queue order, one for each
        ' run that opens a CSV file.
        Ui.SaveAs(IO.Path.Combine(dir, name))
        Return IO.Path.Combine(dir, name)
    End Function

    ' The rows of an Excel stand-in sheet, cells joined by commas.
    Private Function Rows(sheet As Excel.Worksheet) As String()
        Dim lines As New List(Of String)
        ' Cells are 1-based; a row ends at its first empty cell, and the sheet ends at the first
        ' row whose first cell is empty, e.g. a five-cell header becomes "DATE,TIME,AC
        ' Status,Z,PH".
        While sheet.Cells(lines.Count + 1, 1).Value IsNot Nothing
            Dim cells As New List(Of String)
            While sheet.Cells(lines.Count + 1, cells.Count + 1).Value IsNot Nothing
                cells.Add(sheet.Cells(lines.Count + 1, cells.Count + 1).Value)
            End While
            lines.Add(String.Join(",", cells))
        End While
        Return lines.ToArray()
    End Function

    ' Rows after the header with their leading "yyyy-MM-dd,HH:mm:ss," checked and cut off.
    Private Function Body(lines As String()) As String()
        ' Only the header row is skipped; a row without the date and time prefix keeps it, so
        ' comparing it with Reading fails.
        Return lines.Skip(1).Select(Function(l) Regex.Replace(l, "^\d{4}-\d\d-\d\d,\d\d:\d\d:\d\d,", "")).ToArray()
    End Function

    <Fact>
    Public Sub IntervalWritesCountRowsToCsvNewAndRunningExcel()
        Dim path = Csv("i.csv"), before = books.Count
        InLcr(Of Form_LCR_Interval)(Function(l) l.タイムインターバル測定ToolStripMenuItem,
            Sub(f)
                f.Nbx_LCR_meascount.Value = 3 : f.Nbx_LCR_time.Value = 0 : f.Cbx_LCR_moni.Checked = False
                f.Rbtn_LCR_csv.Checked = True
                f.Btn_LCR_measstart.PerformClick()
                ' After a full run the progress value, its maximum and the count label all equal
                ' the 3 readings.
                Assert.Equal({3, 3, 3}, {f.Pgb_LCR_meas.Value, f.Pgb_LCR_meas.Maximum, CInt(f.Lbl_LCR_meascounts.Text)})
                ' The second run adds the monitor columns and writes to a new workbook, on its
                ' first sheet.
                f.Cbx_LCR_moni.Checked = True : f.Rbtn_LCR_excelnew.Checked = True
                f.Btn_LCR_measstart.PerformClick()
                ' The third run, with two readings, writes to the running Excel: its rows land on
                ' the second sheet of that same workbook, so only one workbook is added.
                f.Nbx_LCR_meascount.Value = 2 : f.Rbtn_LCR_excel.Checked = True
                f.Btn_LCR_measstart.PerformClick()
            End Sub)
        Dim lines = IO.File.ReadAllLines(path)
        Assert.Equal(Header, lines(0))
        Assert.Equal({Reading, Reading, Reading}, Body(lines))
        Assert.Equal(before + 1, books.Count)
        Dim made = Rows(books(before + 1).Worksheets(1)), added = Rows(books(before + 1).Worksheets(2))
        Assert.Equal({Header & MoniHeader, Header & MoniHeader}, {made(0), added(0)})
        Assert.Equal({Reading & Moni, Reading & Moni, Reading & Moni}, Body(made))
        Assert.Equal({Reading & Moni, Reading & Moni}, Body(added))
        Assert.Equal({Res.Reset_Question, Res.EndMeas, Res.EndMeas, Res.EndMeas}, Ui.Messages)
    End Sub

    <Fact>
    Public Sub IntervalStopEndsTheRunEarly()
        Dim path = Csv("s.csv")
        InLcr(Of Form_LCR_Interval)(Function(l) l.タイムインターバル測定ToolStripMenuItem,
            Sub(f)
                ' Stop is clicked through the message loop once the count shows 2, during the 1 s wait.
                Dim stopAtTwo As EventHandler = Sub() If f.Lbl_LCR_meascounts.Text = "2" Then f.BeginInvoke(Sub() f.Btn_LCR_measstop.PerformClick())
                f.Nbx_LCR_meascount.Value = 5 : f.Nbx_LCR_time.Value = 1 : f.Cbx_LCR_moni.Checked = False
                f.Rbtn_LCR_csv.Checked = True
                AddHandler f.Lbl_LCR_meascounts.TextChanged, stopAtTwo
                f.Btn_LCR_measstart.PerformClick()
                RemoveHandler f.Lbl_LCR_meascounts.TextChanged, stopAtTwo
                ' Stopped at 2 of 5: two rows are written and the bar keeps its maximum.
                Assert.Equal({2, 5}, {f.Pgb_LCR_meas.Value, f.Pgb_LCR_meas.Maximum})
                Assert.True(f.Btn_LCR_measstart.Enabled And Not f.Btn_LCR_measstop.Enabled)
            End Sub)
        Assert.Equal({Reading, Reading}, Body(IO.File.ReadAllLines(path)))
        ' A stopped run reports AbortMeas instead of EndMeas.
        Assert.Equal({Res.Reset_Question, Res.AbortMeas}, Ui.Messages)
    End Sub

    ' Runs the point generator from the sweep window with the given source, entries and scale (-1: as loaded); returns the list.
    Private Function Points(f As Form_LCR_Sweep, source As RadioButton, start As String, [stop] As String, n As Integer, Optional scale As Integer = -1) As String
        ' The source is chosen before the generator opens, since the sweep window's source sets
        ' the checks and rounding that the generator applies.
        source.Checked = True
        Ui.WhenShown(Of Form_LCR_SweepPoint)(Sub(p)
                                          p.Tbx_LCR_sweep_start.Text = start : p.Tbx_LCR_sweep_stop.Text = [stop] : p.Nbx_LCR_sweep_num.Value = n
                                          ' Index 0 gives a logarithmic list and index 1 a linear
                                          ' one, as the results below show.
                                          If scale >= 0 Then p.Cbx_LCR_sweep_scale.SelectedIndex = scale
                                          p.Btn_LCR_sweep_OK.PerformClick()
                                      End Sub)
        f.Btn_LCR_sweeppoint.PerformClick()
        Return f.Tbx_LCR_sweeppoint_list.Text.Replace(vbCrLf, " ").Trim()
    End Function

    <Fact>
    Public Sub SweepPointsListsAreRoundedPerSource()
        ' Frequency keeps five significant digits (two decimals below 1 kHz), V and CV three
        ' decimals, CC five; V, CV and CC are linear even after a log frequency list.
        Dim got As New List(Of String)
        InLcr(Of Form_LCR_Sweep)(Function(l) l.周波数電圧電流特性ToolStripMenuItem,
            Sub(f)
                ' Linear over 5 points: step (1234567.8 - 12.3456)/4 = 308638.86, so the third
                ' point, 617290.07, keeps five significant digits as 617290, and the first, below
                ' 1 kHz, keeps two decimals as 12.35.
                got.Add(Points(f, f.Rbtn_LCR_Freq, "12.3456", "1234567.8", 5, 1))
                ' Logarithmic over four decades with ratio 10: 12.3456, 123.456, 1234.56, 12345.6
                ' and 123456 become 12.35, 123.46, 1234.6, 12346 and 123460.
                got.Add(Points(f, f.Rbtn_LCR_Freq, "12.3456", "123456", 5, 0))
                ' The scale is left as loaded; the V list is still linear, with step 0.5.
                got.Add(Points(f, f.Rbtn_LCR_V, "0.01", "1.01", 3))
                ' Three decimals: 0.0051 becomes 0.005 and 1.2346 becomes 1.235.
                got.Add(Points(f, f.Rbtn_LCR_CV, "0.0051", "1.2346", 2))
                ' Five decimals: 0.000123456 becomes 0.00012 and 0.0123456 becomes 0.01235.
                got.Add(Points(f, f.Rbtn_LCR_CC, "0.000123456", "0.0123456", 2))
            End Sub)
        Assert.Equal({"12.35 308650 617290 925930 1234600", "12.35 123.46 1234.6 12346 123460",
                      "0.010 0.510 1.010", "0.005 1.235", "0.00012 0.01235"}, got)
    End Sub

    <Fact>
    Public Sub SweepPointsRefuseBadEntriesAndKeepTheList()
        Dim list As String = Nothing
        InLcr(Of Form_LCR_Sweep)(Function(l) l.周波数電圧電流特性ToolStripMenuItem,
            Sub(f)
                f.Tbx_LCR_sweeppoint_list.Text = "1000"
                f.Rbtn_LCR_Freq.Checked = True
                Ui.WhenShown(Of Form_LCR_SweepPoint)(
                    Sub(p)
                        ' Each entry is a source followed by a start and a stop value; each is
                        ' refused with the message at the same position in the assertion below.
                        For Each c In {"Freq 3 100", "Freq 4 5000001", "Freq abc 100", "Freq 100 x", "Freq 100 100", "Freq 200 100",
                                       "V 0.004 1", "V 0.1 5.1", "CV 0.004 1", "CV 0.1 5.1", "CC 0.000009 0.01", "CC 0.001 0.11"}
                            Dim w = c.Split(" "c)
                            ' The source is switched in the sweep window while the generator is
                            ' open, so the generator's check on OK follows the current source.
                            CType(f.Gbx_LCR_source.Controls("Rbtn_LCR_" & w(0)), RadioButton).Checked = True
                            p.Tbx_LCR_sweep_start.Text = w(1) : p.Tbx_LCR_sweep_stop.Text = w(2)
                            p.Btn_LCR_sweep_OK.PerformClick()
                        Next
                        p.Btn_LCR_sweep_Cancel.PerformClick()
                    End Sub)
                f.Btn_LCR_sweeppoint.PerformClick()
                list = f.Tbx_LCR_sweeppoint_list.Text
            End Sub)
        Assert.Equal("1000", list)
        Assert.Equal({Res.Reset_Question, Res.ErrFreq, Res.ErrFreq, Res.ErrStartvalue, Res.ErrStopvalue, Res.ErrStartStop, Res.ErrStartStop,
                      Res.ErrV, Res.ErrV, Res.ErrCV, Res.ErrCV, Res.ErrCC, Res.ErrCC}, Ui.Messages)
    End Sub

    <Fact>
    Public Sub SweepWritesOneRowPerPointForEachSource()
        ' Three paths are queued in order: f.csv for the frequency run, c.csv for the CC run, and
        ' n.csv for the empty list, which never opens a file; the Excel runs take no path.
        Dim path = Csv("f.csv"), cc = Csv("c.csv"), none = Csv("n.csv"), before = books.Count, counts As New List(Of Integer)
        InLcr(Of Form_LCR_Sweep)(Function(l) l.周波数電圧電流特性ToolStripMenuItem,
            Sub(f)
                f.Nbx_LCR_meascount.Value = 2 : f.Nbx_LCR_time.Value = 0 : f.Cbx_LCR_moni.Checked = False
                f.Rbtn_LCR_Freq.Checked = True : f.Rbtn_LCR_csv.Checked = True
                ' Two points with two readings each make four rows; the list ends with a line
                ' break.
                f.Tbx_LCR_sweeppoint_list.Text = "1000" & vbCrLf & "2000" & vbCrLf
                f.Btn_LCR_measstart.PerformClick()
                ' The progress value and maximum count all four rows, while the label ends at 2.
                counts.AddRange({f.Pgb_LCR_meas.Value, f.Pgb_LCR_meas.Maximum, CInt(f.Lbl_LCR_meascounts.Text)})
                f.Nbx_LCR_meascount.Value = 1 : f.Cbx_LCR_moni.Checked = True
                f.Rbtn_LCR_V.Checked = True : f.Rbtn_LCR_excelnew.Checked = True
                f.Tbx_LCR_sweeppoint_list.Text = "0.5" & vbLf & "2"
                f.Btn_LCR_measstart.PerformClick()
                counts.Add(Variable.level)
                ' CV reuses the V list and writes to the same workbook, so both sheets hold the
                ' same rows.
                f.Rbtn_LCR_CV.Checked = True : f.Rbtn_LCR_excel.Checked = True
                f.Btn_LCR_measstart.PerformClick()
                counts.Add(Variable.level)
                f.Rbtn_LCR_CC.Checked = True : f.Rbtn_LCR_csv.Checked = True
                f.Tbx_LCR_sweeppoint_list.Text = "0.001" & vbCrLf & "0.02"
                f.Btn_LCR_measstart.PerformClick()
                counts.Add(Variable.level)
                ' A list holding only a line break has no points: PointErr is shown and the queued
                ' n.csv is never created.
                f.Tbx_LCR_sweeppoint_list.Text = vbCrLf
                f.Btn_LCR_measstart.PerformClick()
            End Sub)
        ' r2 is the reading seen at 2000 Hz, and z is the zero DC monitor pair. The monitor values
        ' follow Z = 120.376 ohm: 0.5 V gives 0.5/120.376 = 4.15364E-03 A, and 0.001 A gives 0.001
        ' × 120.376 = 120.376E-03 V.
        Dim r2 = "0, 120.376E+00,-33.8265E+00", z = ", 0.00000E+00, 0.00000E+00"
        Assert.Equal({4, 4, 2, 0, 1, 2}, counts)
        Assert.Equal({Res.Frequency & "(Hz),AC Status,Z,PH", "1000," & Reading, "2000," & r2, "1000," & Reading, "2000," & r2}, IO.File.ReadAllLines(path))
        Dim v = {Res.Voltage & "(V),AC Status,Z,PH" & MoniHeader, "0.5," & r2 & ", 500.000E-03, 4.15364E-03" & z, "2," & r2 & ", 2.00000E+00, 16.6145E-03" & z}
        Assert.Equal(v, Rows(books(before + 1).Worksheets(1)))
        Assert.Equal(v, Rows(books(before + 1).Worksheets(2)))
        Assert.Equal({Res.Current & "(A),AC Status,Z,PH" & MoniHeader, "0.001," & r2 & ", 120.376E-03, 1.00000E-03" & z,
                      "0.02," & r2 & ", 2.40753E+00, 20.0000E-03" & z}, IO.File.ReadAllLines(cc))
        Assert.False(IO.File.Exists(none))
        Assert.Equal({Res.Reset_Question, Res.EndMeas, Res.EndMeas, Res.EndMeas, Res.EndMeas, Res.PointErr}, Ui.Messages)
    End Sub

    <Fact>
    Public Sub ReturnKeyWritesARowPerMeasureAndRestoresTheTrigger()
        Dim path = Csv("r.csv"), before = books.Count, seen As New List(Of Object)
        InLcr(Of Form_LCR_ReturnKey)(Function(l) l.リターンキーを押した時に取り込みToolStripMenuItem,
            Sub(f)
                seen.AddRange({f.Btn_LCR_meas.Enabled, f.Btn_LCR_measstop.Enabled})
                f.Cbx_LCR_moni.Checked = False : f.Rbtn_LCR_csv.Checked = True : f.LCR_Rbtn_int.Checked = True
                f.Btn_LCR_measstart.PerformClick()
                seen.AddRange({Variable.trig, f.ActiveControl Is f.Btn_LCR_meas})
                f.Btn_LCR_meas.PerformClick()
                f.Btn_LCR_meas.PerformClick()
                f.Btn_LCR_measstop.PerformClick()
                seen.AddRange({Variable.trig, f.Btn_LCR_meas.Enabled})
                ' Second session: monitor columns, a new workbook and the external trigger; its
                ' single Measure click gives one sheet row.
                f.Cbx_LCR_moni.Checked = True : f.Rbtn_LCR_excelnew.Checked = True : f.LCR_Rbtn_ext.Checked = True
                f.Btn_LCR_measstart.PerformClick()
                seen.Add(Variable.trig)
                f.Btn_LCR_meas.PerformClick()
                f.Btn_LCR_measstop.PerformClick()
                seen.Add(Variable.trig)
            End Sub)
        ' Measure and Stop off until Start; INTERNAL (0) while capturing with it, Measure focused for
        ' Enter; EXTERNAL (1), the LCR window's trigger, after Stop.
        Assert.Equal({False, False, 0, True, 1, False, 1, 1}, seen)
        Dim lines = IO.File.ReadAllLines(path), sheet = Rows(books(before + 1).Worksheets(1))
        Assert.Equal(Header, lines(0))
        Assert.Equal({Reading, Reading}, Body(lines))
        Assert.Equal({Header & MoniHeader, Reading & Moni}, {sheet(0), Body(sheet).Single()})
        Assert.Equal({Res.Reset_Question, Res.EndMeas, Res.EndMeas}, Ui.Messages)
    End Sub
End Class
