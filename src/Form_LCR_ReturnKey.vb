''' <summary>
''' Recording window. Start opens the chosen output and writes the header row, each Measure press
''' appends one row, and Stop closes the output. Cancel is disabled between Start and Stop.
''' </summary>
Public Class Form_LCR_ReturnKey

#Region "フォームロード時の処理"
    '------------------------------------------------------------------------
    ' 処理概要：フォームロード時の処理
    ' 返り値　：なし
    ' 変数　　：sender As System.Object　：呼び出し元の情報を格納する
    '           e As System.EventArgs　　：イベントデータを格納する
    '------------------------------------------------------------------------
    Private Sub Form_LCR_ReturnKey_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Icon作成
        Me.Icon = My.Resources.icon

    End Sub
#End Region

#Region "キャンセルボタンクリック処理"
    '------------------------------------------------------------------------
    ' 処理概要：キャンセルボタンクリック処理
    ' 返り値　：なし
    ' 変数　　：sender As System.Object　：呼び出し元の情報を格納する
    '           e As System.EventArgs　　：イベントデータを格納する
    '------------------------------------------------------------------------
    Private Sub Btn_LCR_meascancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_LCR_meascancel.Click

        '画面を閉じる
        Me.Close()

    End Sub
#End Region

#Region "測定開始ボタンクリック処理"
    '------------------------------------------------------------------------
    ' 処理概要：測定開始ボタンクリック処理
    ' 返り値　：なし
    ' 変数　　：sender As System.Object　：呼び出し元の情報を格納する
    '           e As System.EventArgs　　：イベントデータを格納する
    '------------------------------------------------------------------------
    Private Sub Btn_LCR_measstart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_LCR_measstart.Click

        ' Stays False if no output option is checked, which takes the failure path.
        Dim Stream_Result As Boolean = False

        'ボタンコントロール可否の設定
        BtnDisable()

        'File出力先を開く
        '新規EXCEL
        If Rbtn_LCR_excelnew.Checked = True Then
            Stream_Result = OutputData.OpenStream(OUTPUT_MODE.EXCEL_new)
            'EXCEL
        ElseIf Rbtn_LCR_excel.Checked = True Then
            Stream_Result = OutputData.OpenStream(OUTPUT_MODE.EXCEL)
            'CSV
        ElseIf Rbtn_LCR_csv.Checked = True Then
            Stream_Result = OutputData.OpenStream(OUTPUT_MODE.CSV)
        End If

        ' No header is written when the output could not be opened.
        If Stream_Result = True Then
            'File出力項目を出力
            SaveData()

            'フォーカスの設定
            Btn_LCR_meas.Focus()
        Else
            ' Undoes BtnDisable, so Stop and Measure are not left enabled when no output is open.
            Call BtnEnable()
        End If

    End Sub
#End Region

#Region "測定終了ボタンクリック処理"
    '------------------------------------------------------------------------
    ' 処理概要：測定終了ボタンクリック処理
    ' 返り値　：なし
    ' 変数　　：sender As System.Object　：呼び出し元の情報を格納する
    '           e As System.EventArgs　　：イベントデータを格納する
    '------------------------------------------------------------------------
    Private Sub Btn_LCR_measstop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_LCR_measstop.Click

        'File出力先を閉じる
        OutputData.CloseStream()

        'トリガをInternalに戻す
        Call SetTrig(_TRIG.EXT)

        ' MsgBox表示
        MsgBox(My.Resources.EndMeas)

        'ボタンコントロール可否の設定
        BtnEnable()

    End Sub
#End Region

#Region "File出力項目の設定"
    '------------------------------------------------------------------------
    ' 処理概要：File出力項目の設定
    ' 返り値　：なし
    ' 変数　　：なし
    '------------------------------------------------------------------------
    Private Sub SaveData()

        Dim OutputItem As String
        OutputItem = ""

        ' OFF adds no status column.
        Dim Dc_Knd As Integer

        'File出力項目の設定
        '日付
        OutputItem = "DATE,TIME"

        ' Status
        Dc_Knd = IsACDC()

        ' AC/DC対応機種の場合
        If Dc_Knd = AC_DC.AC Then
            OutputItem += ",AC Status"
            ' DCバイアス対応機種の場合
        ElseIf Dc_Knd = AC_DC.ACDC Then
            OutputItem += ",AC Status,DC Status"
            ' AC機種の場合
        ElseIf Dc_Knd = AC_DC.DC Then
            OutputItem += ",DC Status"
        End If

        Dim Str_Num As Integer

        ' データの設定
        For Str_Num = 0 To 3
            ' No Select以外の場合
            If para(Str_Num) <> PARAMETER.OFF Then
                ' A para value of OFF marks an empty slot and adds no column, so the row has
                ' between zero and four parameter columns.
                OutputItem = OutputItem & "," & paralabel(para(Str_Num))
            End If
        Next

        'monitor値が出力するか？
        If Cbx_LCR_moni.Checked = True Then
            ' These columns are only filled when TrgMeas sees the same box checked, and the box
            ' cannot change while measuring.
            OutputItem += ",AC Vmoni,AC Imoni,DC Vmoni,DC Imoni"
        End If

        '５行目:File出力項目をファイルへ書き込む
        OutputData.OutputStreamLine(OutputItem)

        'Internalにチェックあれば
        If LCR_Rbtn_int.Checked = True Then

            Call SetTrig(_TRIG.INT)

            'Externalにチェックあれば
        ElseIf LCR_Rbtn_ext.Checked = True Then

            'トリガをInternalに戻す
            Call SetTrig(_TRIG.EXT)

        End If
    End Sub
#End Region

#Region "Triggerメジャー"
    '------------------------------------------------------------------------
    ' 処理概要：Triggerメジャー
    ' 返り値　：なし
    ' 変数　　：なし
    '------------------------------------------------------------------------
    Private Sub TrgMeas()

        Dim OutputLine As String
        Dim GetValue As String
        Dim SystemDate As String
        SystemDate = ""
        GetValue = ""

        OutputLine = ""
        ' Gives the date and time as two fields to match the DATE,TIME header columns. The
        ' trailing comma lets the reading be appended directly.
        SystemDate = Date.Now.ToString("yyyy-MM-dd,HH:mm:ss,")
        OutputLine = SystemDate

        'Externalにチェックあれば
        If LCR_Rbtn_ext.Checked = True Then

            'Trigger入力
            Call WriteData("*TRG;")

        End If

        'データの取得
        Call WriteReadData(":MEAS?", GetValue, TimeoutForever)

        ' The reply's fields must line up with the status and parameter columns that SaveData
        ' wrote in the header.
        OutputLine += GetValue

        If Cbx_LCR_moni.Checked = True Then

            'モニタ値取得
            Call WriteReadData(":MONI?", GetValue, TimeoutDefault)

            ' GetValue now holds the monitor reply, which fills the four monitor columns added to
            ' the header.
            OutputLine = OutputLine & "," & GetValue

        End If

        'File出力
        OutputStreamLine(OutputLine)

    End Sub
#End Region

#Region "ボタンコントロール可設定"
    '------------------------------------------------------------------------
    ' 処理概要：ボタンコントロール可設定
    ' 返り値　：なし
    ' 変数　　：なし
    '------------------------------------------------------------------------
    Private Sub BtnEnable()

        '結果出力
        Gbx_LCR_save.Enabled = True

        '測定開始ボタン
        Btn_LCR_measstart.Enabled = True

        '測定終了ボタン
        Btn_LCR_measstop.Enabled = False

        'キャンセルボタン
        Btn_LCR_meascancel.Enabled = True

        '測定ボタン
        Btn_LCR_meas.Enabled = False

        ' File出力先
        Gbx_LCR_output.Enabled = True

    End Sub
#End Region

#Region "ボタンコントロール不能設定"
    '------------------------------------------------------------------------
    ' 処理概要：ボタンコントロール不能設定
    ' 返り値　：なし
    ' 変数　　：なし
    '------------------------------------------------------------------------
    Private Sub BtnDisable()

        '結果出力
        Gbx_LCR_save.Enabled = False

        '測定開始ボタン
        Btn_LCR_measstart.Enabled = False

        '測定終了ボタン
        Btn_LCR_measstop.Enabled = True

        'キャンセルボタン
        Btn_LCR_meascancel.Enabled = False

        '測定ボタン
        Btn_LCR_meas.Enabled = True

        ' File出力先
        Gbx_LCR_output.Enabled = False

    End Sub
#End Region

#Region "測定ボタンクリック処理"
    '------------------------------------------------------------------------
    ' 処理概要：測定ボタンクリック処理
    ' 返り値　：なし
    ' 変数　　：sender As System.Object　：呼び出し元の情報を格納する
    '           e As System.EventArgs　　：イベントデータを格納する
    '------------------------------------------------------------------------
    Private Sub Btn_LCR_meas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_LCR_meas.Click

        ' Measure is only enabled between Start and Stop, so each click writes one row to the open
        ' output.
        TrgMeas()

    End Sub
#End Region

End Class
