' Runs a counted series of LCR meter measurements and writes them as comma-separated rows to an
' output stream. The Start handler opens the stream in the mode chosen by the radio buttons.
' SaveData writes a header row, then loops the requested number of times, calling TrgMeas for each
' timestamped row and waiting between runs. The form-level flag_meascheck is shared with the Stop
' handler, which clears it so the loop ends at its next pass. Controls are disabled for the run
' and re-enabled afterwards.
Imports System.IO
Imports System.Windows.Forms.DataVisualization.Charting

Public Class Form_LCR_Interval
    ''**************************************************************
    ''
    ''  Common variable
    ''
    ''**************************************************************
    Dim flag_meascheck As Boolean
    Dim meas_count As Integer

    ''**************************************************************
    ''
    ''  form初期処理
    ''
    ''**************************************************************
    Private Sub Form_LCR_Interval_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.icon
    End Sub
    ''**************************************************************
    ''
    ''
    ''  測定開始
    ''
    ''
    ''**************************************************************
    Private Sub Btn_LCR_measstart_Click(sender As System.Object, e As System.EventArgs) Handles Btn_LCR_measstart.Click
        Dim res As Boolean
        res = False

        ' Disables Start, Cancel and both option groups and enables Stop, so settings cannot
        ' change mid-run.
        BtnDisable()
        flag_meascheck = False

        ' If no output radio button is checked, res stays False and nothing is written.
        If (Rbtn_LCR_excelnew.Checked = True) Then
            res = OutputData.OpenStream(OUTPUT_MODE.EXCEL_new)
        ElseIf (Rbtn_LCR_excel.Checked = True) Then
            res = OutputData.OpenStream(OUTPUT_MODE.EXCEL)
        ElseIf (Rbtn_LCR_csv.Checked = True) Then
            res = OutputData.OpenStream(OUTPUT_MODE.CSV)
        End If

        ' The header and rows are written, and the stream closed, only when the stream opened.
        If (res = True) Then
            SaveData()
            OutputData.CloseStream()
        End If

        ' Runs whether or not the stream opened, so the form is always usable again.
        BtnEnable()
    End Sub

    Private Sub SaveData()
        Dim i As Integer
        Dim acdc As Integer
        Dim data_outputbuf As String
        Dim count As Integer

        data_outputbuf = ""

        ''DATE,TIMEの書き込み
        data_outputbuf = "DATE,TIME"
        ' AC gives an AC column, DC a DC column and ACDC both. OFF adds no status column.
        acdc = Variable.IsACDC()
        ''AC or DCの判断
        If (acdc = AC_DC.AC) Then
            data_outputbuf = data_outputbuf + ",AC Status"
        ElseIf (acdc = AC_DC.ACDC) Then
            data_outputbuf = data_outputbuf + ",AC Status,DC Status"
        ElseIf (acdc = AC_DC.DC) Then
            data_outputbuf = data_outputbuf + ",DC Status"
        End If

        ''測定項目の書き込み
        For i = 0 To 3
            ' Each of the four slots that is not OFF adds one column, labelled by indexing
            ' paralabel with that slot's parameter value; slots {A, OFF, B, OFF} give two columns.
            If (Variable.para(i) <> PARAMETER.OFF) Then
                data_outputbuf = data_outputbuf + "," + Variable.paralabel(Variable.para(i))
            End If
        Next

        ''Monitorデータの書き込み
        If (Cbx_LCR_moni.Checked = True) Then
            ' TrgMeas reads the same checkbox to decide whether to append :MONI? data, so header
            ' and rows match.
            data_outputbuf = data_outputbuf + ",AC Vmoni,AC Imoni,DC Vmoni,DC Imoni"
        End If

        OutputData.OutputStreamLine(data_outputbuf)

        ' The loop checks this flag before each measurement; the Stop handler sets it False.
        flag_meascheck = True
        count = 0
        ''測定
        ''プログレスバー設定
        Pgb_LCR_meas.Maximum = Nbx_LCR_meascount.Value

        ' With a count of 3 this gives three rows and two waits, because no wait follows the last
        ' measurement.
        For count = 1 To Nbx_LCR_meascount.Value
            If (flag_meascheck = False) Then
                ''中断された場合はここでbreak
                Exit For
            End If

            Call TrgMeas()
            ''プログレスバー更新
            Pgb_LCR_meas.Value = count
            ''測定回数表示
            Lbl_LCR_meascounts.Text = count

            ''　測定間隔待ち
            If count < Nbx_LCR_meascount.Value Then
                ' Waits through TmrWaitMin, using the interval box value.
                TmrWaitMin(Nbx_LCR_time.Value)
            End If
        Next

        ' The flag is still True only if every pass ran; False means Stop interrupted the run.
        If (flag_meascheck = True) Then
            MsgBox(My.Resources.EndMeas)
        Else
            MsgBox(My.Resources.AbortMeas)
        End If
    End Sub
    ''**************************************************************
    ''
    ''  測定
    ''
    ''**************************************************************
    Private Sub TrgMeas()
        ''************************************************************
        ''   data変換
        ''************************************************************
        Dim data_outputbuf As String
        Dim data_measdata As String
        Dim data_buf As String
        Dim dt As DateTime

        data_outputbuf = ""
        data_measdata = ""
        data_buf = ""

        ''Date,Timeの出力
        dt = System.DateTime.Now
        ' The pattern yields the date and the time as two fields plus a trailing comma, filling
        ' the DATE and TIME columns.
        data_buf = dt.ToString("yyyy-MM-dd,HH:mm:ss,")
        data_outputbuf = data_buf

        ''メータにTrg発行
        Call WriteData("*TRG;")
        ' The trigger is sent before the query. TimeoutForever makes the read wait for the meter's
        ' reply, which is appended unchanged after the timestamp. Its fields therefore line up
        ' with the status and parameter header columns.
        Call WriteReadData(":MEAS?", data_measdata, TimeoutForever)

        ''AC Status,DC Status出力
        data_outputbuf = data_outputbuf + data_measdata

        ''Monitorデータの書き込み
        If (Cbx_LCR_moni.Checked = True) Then
            ''AC V,I / DC V,Iの読み込み
            Call WriteReadData(":MONI?", data_measdata, TimeoutDefault)
            ' Reuses data_measdata; the :MEAS? reply was already copied into data_outputbuf.
            data_outputbuf = data_outputbuf + "," + data_measdata
        End If

        Call OutputData.OutputStreamLine(data_outputbuf)
        ' The loop runs on the UI thread, so pending events, including a Stop click, are processed
        ' here between measurements.
        System.Windows.Forms.Application.DoEvents()
    End Sub
    ''**************************************************************
    ''
    ''  測定中断
    ''
    ''**************************************************************
    Private Sub Btn_LCR_measstop_Click(sender As System.Object, e As System.EventArgs) Handles Btn_LCR_measstop.Click
        ' Clearing the flag ends the loop at its next check; TmrStop is called as well.
        flag_meascheck = False
        Call TmrStop()
    End Sub
    ''**************************************************************
    ''
    ''  実行パス取得
    ''
    ''**************************************************************
    Function GetAppPath() As String
        ' Returns the folder containing the running assembly file.
        Return Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)
    End Function

    ''**************************************************************
    ''
    ''  ウィンドウを閉じる
    ''
    ''**************************************************************
    Private Sub Btn_LCR_meascancel_Click(sender As System.Object, e As System.EventArgs) Handles Btn_LCR_meascancel.Click
        Me.Close()
    End Sub

    ''**************************************************************
    ''
    ''  コントロールの有効化
    ''
    ''**************************************************************
    Private Sub BtnEnable()
        ' Restores the idle state, the reverse of BtnDisable.
        Gbx_LCR_save.Enabled = True
        Gbx_LCR_output.Enabled = True
        Btn_LCR_measstart.Enabled = True
        Btn_LCR_measstop.Enabled = False
        Btn_LCR_meascancel.Enabled = True
    End Sub

    ''**************************************************************
    ''
    ''  コントロールの無効化
    ''
    ''**************************************************************
    Private Sub BtnDisable()

        Gbx_LCR_save.Enabled = False
        Gbx_LCR_output.Enabled = False
        Btn_LCR_measstart.Enabled = False
        Btn_LCR_measstop.Enabled = True
        Btn_LCR_meascancel.Enabled = False

    End Sub
End Class
