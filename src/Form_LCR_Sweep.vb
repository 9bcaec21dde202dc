' Runs a measurement sweep over the points typed in the sweep-point list and writes a header line
' plus one data line per point to an Excel or CSV output stream. Start disables the controls,
' Setpoint filters the list into the shared point array, and SaveData writes the header and
' repeats TrgMeas the requested number of times with a wait between repeats. The shared
' flag_meascheck field ends both loops early when the stop handler clears it. TrgMeas calls
' Application.DoEvents after each point, which lets a stop click run during the sweep.
Imports System.IO
Imports System.Reflection

Public Class Form_LCR_Sweep
    ''' <summary>
    ''' Set True once the header is written; the stop handler clears it, and SaveData and TrgMeas
    ''' then leave their loops at their next check.
    ''' </summary>
    Dim flag_meascheck As Boolean
    ''' <summary>
    ''' Holds only the non-empty lines of the point list after Setpoint runs; SaveData sizes the
    ''' progress bar from its count and TrgMeas steps through it.
    ''' </summary>
    Dim point() As String
    Dim meas_count As Integer

    Private Sub Form_LCR_Sweep_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.icon
    End Sub

    Private Sub Btn_LCR_sweeppoint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_LCR_sweeppoint.Click
        Form_LCR_SweepPoint.ShowDialog()
    End Sub

    Private Sub Btn_LCR_meascancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_LCR_meascancel.Click
        Call SyncLCRset()
        Me.Close()
    End Sub

    ''' <summary>
    ''' With none checked the Integer default 0, FREQ, is returned.
    ''' </summary>
    Public Function Get_LCR_Sweepmode() As Integer
        ' Each check runs in turn, so if more than one button were checked, the last match would
        ' win.
        If Rbtn_LCR_Freq.Checked = True Then
            Get_LCR_Sweepmode = LCR_SWEEP_MODE.FREQ
        End If
        If Rbtn_LCR_V.Checked = True Then
            Get_LCR_Sweepmode = LCR_SWEEP_MODE.V
        End If
        If Rbtn_LCR_CV.Checked = True Then
            Get_LCR_Sweepmode = LCR_SWEEP_MODE.CV
        End If
        If Rbtn_LCR_CC.Checked = True Then
            Get_LCR_Sweepmode = LCR_SWEEP_MODE.CC
        End If
    End Function

    Private Sub Btn_LCR_measstart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_LCR_measstart.Click
        Dim ret As Boolean = False
        ' Disabling comes first so the settings cannot change during the sweep; BtnEnable at the
        ' end runs on every path, including errors.
        Call BtnDisable()
        flag_meascheck = False
        If Setpoint() = True Then
            ' If no output option is checked, ret stays False, so nothing is opened or measured.
            If Rbtn_LCR_excelnew.Checked = True Then
                ret = OutputData.OpenStream(OUTPUT_MODE.EXCEL_new)
            ElseIf Rbtn_LCR_excel.Checked = True Then
                ret = OutputData.OpenStream(OUTPUT_MODE.EXCEL)
            ElseIf Rbtn_LCR_csv.Checked = True Then
                ret = OutputData.OpenStream(OUTPUT_MODE.CSV)
            End If
            ' The stream is closed only when OpenStream reported success.
            If ret = True Then
                Call SaveData()
                OutputData.CloseStream()
            End If
        Else
            MsgBox(My.Resources.PointErr)
        End If
        Call BtnEnable()
    End Sub

    Private Function Setpoint() As Boolean
        Dim i As Integer
        Dim arrayList As ArrayList
        Dim point_list As String
        'Setpoint =True 測定点が有効  Setpoint=Flase 測定ポイント無し
        Setpoint = False
        arrayList = New ArrayList

        point_list = Tbx_LCR_sweeppoint_list.Text & vbCrLf
        ' Cut at LF, which ends a typed line and a CR LF line alike; a piece can still carry a CR,
        ' so it is stripped below before empty pieces are dropped.
        point = point_list.Split(vbLf)
        ' For example, "10" CR LF CR LF "20" plus the appended CR LF splits into "10" CR, CR, "20"
        ' CR and "", and this loop leaves "10" and "20".
        For i = 0 To point.Count - 1
            point(i) = point(i).Replace(vbCr, "")
            point(i) = point(i).Replace(vbLf, "")
            If point(i) <> "" Then
                arrayList.Add(point(i))
            End If
        Next i
        Array.Clear(point, 0, point.Length)
        ' The filtered list replaces the raw pieces, so later loops never see blank entries.
        point = arrayList.ToArray(GetType(String))
        If point.Count > 0 Then
            Setpoint = True
        End If
    End Function

    Private Sub SaveData()
        Dim sd_format As String
        Dim i As Integer

        sd_format = ""
        ' The first header column names the swept quantity, and the V and CV modes share the
        ' voltage label.
        If Rbtn_LCR_Freq.Checked() = True Then
            sd_format = My.Resources.Frequency & "(" & "Hz" & ")"
        ElseIf Rbtn_LCR_V.Checked() = True Then
            sd_format = My.Resources.Voltage & "(" & "V" & ")"
        ElseIf Rbtn_LCR_CV.Checked() = True Then
            sd_format = My.Resources.Voltage & "(" & "V" & ")"
        ElseIf Rbtn_LCR_CC.Checked() = True Then
            sd_format = My.Resources.Current & "(" & "A" & ")"
        End If
        ' AC and DC status columns are added according to the current AC/DC state.
        Select Case Variable.IsACDC()
            Case AC_DC.AC
                sd_format = sd_format & ",AC Status"
            Case AC_DC.ACDC
                sd_format = sd_format & ",AC Status,DC Status"
            Case AC_DC.DC
                sd_format = sd_format & ",DC Status"
        End Select
        ' Labels are added in slot order for each of the four parameter slots not set to OFF.
        For i = 0 To 3
            If para(i) <> PARAMETER.OFF Then
                sd_format = sd_format & "," & paralabel(para(i))
            End If
        Next i
        If Cbx_LCR_moni.Checked = True Then
            sd_format = sd_format & ",AC Vmoni,AC Imoni,DC Vmoni,DC Imoni"
        End If
        'Save到Data
        OutputData.OutputStreamLine(sd_format)

        'Meas Start
        flag_meascheck = True
        i = 0
        ' Each point adds one step, so 3 repeats over 5 points give a maximum of 15.
        Pgb_LCR_meas.Maximum = Nbx_LCR_meascount.Value * point.Count
        Pgb_LCR_meas.Value = 0
        ' The flag is checked before each repeat, so a stop pressed during the wait prevents
        ' further repeats.
        For i = 1 To Nbx_LCR_meascount.Value
            If flag_meascheck = False Then
                Exit For
            End If
            Call TrgMeas()
            Lbl_LCR_meascounts.Text = i
            ' No wait follows the last repeat.
            If i < Nbx_LCR_meascount.Value Then
                Call TmrWaitMin(Nbx_LCR_time.Value)
            End If
        Next i
        ' The flag is still True only when every repeat ran without a stop.
        If flag_meascheck = True Then
            MsgBox(My.Resources.EndMeas)
        Else
            MsgBox(My.Resources.AbortMeas)
        End If
    End Sub

    Private Sub TrgMeas()
        Dim measstr As String = ""
        Dim i As Integer
        Dim data_outputbuf As String = ""

        i = 0
        ' The level source is chosen once per repeat. In frequency mode no level is set here, and
        ' each point is applied as a frequency.
        If Rbtn_LCR_V.Checked = True Then
            Call SetLevel(_LEVEL.V)
        ElseIf Rbtn_LCR_CV.Checked = True Then
            Call SetLevel(_LEVEL.CV)
        ElseIf Rbtn_LCR_CC.Checked = True Then
            Call SetLevel(_LEVEL.CC)
        End If
        For i = 0 To point.Count - 1
            If Rbtn_LCR_Freq.Checked = True Then
                Call SetFreq(point(i))
            ElseIf Rbtn_LCR_V.Checked = True Then
                Call SetLevelVal(point(i))
            ElseIf Rbtn_LCR_CV.Checked = True Then
                Call SetLevelVal(point(i))
            ElseIf Rbtn_LCR_CC.Checked = True Then
                Call SetLevelVal(point(i))
            End If
            ' Each row starts with the point value as typed, followed by the ":MEAS?" reply and,
            ' when the monitor option is checked, the ":MONI?" reply.
            data_outputbuf = point(i) & ","
            Call WriteData("*TRG;")
            ' The query waits with TimeoutForever for the triggered measurement.
            Call WriteReadData(":MEAS?", measstr, TimeoutForever)
            data_outputbuf = data_outputbuf & measstr
            If Cbx_LCR_moni.Checked = True Then
                Call WriteReadData(":MONI?", measstr, TimeoutDefault)
                data_outputbuf = data_outputbuf & "," & measstr
            End If
            ' The row is written before the stop check, so the point being measured when stop is
            ' clicked is still saved.
            Pgb_LCR_meas.Value += 1
            Call OutputData.OutputStreamLine(data_outputbuf)
            Application.DoEvents()
            If flag_meascheck = False Then
                Exit For
            End If
        Next i
    End Sub

    Private Sub Btn_LCR_measstop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_LCR_measstop.Click
        flag_meascheck = False
        ' Clearing the flag is enough to end both loops; TmrStop is also called here.
        Call TmrStop()
    End Sub

    Function GetAppPath() As String
        ' Returns the folder containing the running assembly.
        Return System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)
    End Function

    Private Sub BtnEnable()
        Gbx_LCR_save.Enabled = True
        Gbx_LCR_source.Enabled = True
        Gbx_LCR_output.Enabled = True
        Gbx_LCR_sweeppoint.Enabled = True
        Btn_LCR_measstart.Enabled = True
        Btn_LCR_measstart.Enabled = True
        ' Undoes BtnDisable. Stop is enabled only while a sweep runs.
        Btn_LCR_measstop.Enabled = False
        Btn_LCR_meascancel.Enabled = True
    End Sub

    Private Sub BtnDisable()
        Gbx_LCR_save.Enabled = False
        Gbx_LCR_source.Enabled = False
        Gbx_LCR_output.Enabled = False
        Gbx_LCR_sweeppoint.Enabled = False
        Btn_LCR_measstart.Enabled = False
        Btn_LCR_measstart.Enabled = False
        Btn_LCR_measstop.Enabled = True
        Btn_LCR_meascancel.Enabled = False
    End Sub
End Class
