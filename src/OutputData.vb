''' <summary>
''' Sends lines of comma-separated text to one of three outputs: a new Excel workbook, a new sheet
''' in a running Excel, or a Shift_JIS CSV file chosen in a save dialog. The caller opens with
''' OpenStream, writes with OutputStreamLine and ends with CloseStream. The module fields
''' outputKind, xlSheet, xlRow and csvWriter carry the chosen output between these calls, so only
''' one output can be open at a time. Excel is reached by late binding through Object, and errors go
''' to a message box rather than to the caller.
''' </summary>
Module OutputData

    ' 出力先(0:新規Excelブック,1:起動中のExcel,2:CSVファイル)
    Private outputKind As Integer
    Private xlSheet As Object
    Private xlRow As Integer
    Private csvWriter As System.IO.StreamWriter

    ''----------------------------------------------------------------------------------------
    '''<summary>出力先のオープン</summary>
    '''<param name = "kind">0:新規Excelブック,1:起動中のExcel,2:CSVファイル</param>
    '''<return>True:オープン成功,False:オープン失敗またはキャンセル</return>
    ''----------------------------------------------------------------------------------------
    Public Function OpenStream(ByVal kind As Integer) As Boolean
        Dim result As Boolean = False
        Dim xlApp As Object

        ' Stored before the Try, so it holds even when the open fails or is cancelled, and later
        ' OutputStreamLine and CloseStream calls follow this kind.
        outputKind = kind
        Try
            Select Case kind
                Case OUTPUT_MODE.EXCEL_new
                    'Excelを起動して新しいブックを作成
                    xlApp = CreateObject("Excel.Application")
                    xlApp.Visible = True
                    xlSheet = xlApp.Workbooks.Add().Worksheets(1)
                    xlRow = 1
                    result = True
                Case OUTPUT_MODE.EXCEL
                    '起動中のExcelの開いているブックに新しいシートを追加
                    xlApp = GetObject(, "Excel.Application")
                    ' Needs Excel running with a workbook open; otherwise GetObject or the
                    ' late-bound ActiveWorkbook call throws, and the Catch shows the message and
                    ' returns False.
                    xlSheet = xlApp.ActiveWorkbook.Worksheets.Add()
                    xlRow = 1
                    result = True
                Case OUTPUT_MODE.CSV
                    'ファイル名と場所の指定
                    Dim dialog As New SaveFileDialog()
                    dialog.Filter = "CSV (*.csv)|*.csv"
                    dialog.Title = My.Resources.Saveas
                    ' The suggested name is the current time, with dashes and an underscore in
                    ' place of characters that a file name cannot hold.
                    dialog.FileName = DateTime.Now.ToString("yyyy-MM-dd_HH-mm-ss")
                    If dialog.ShowDialog() = DialogResult.OK Then
                        ' False overwrites a file that already exists instead of appending to it.
                        csvWriter = New System.IO.StreamWriter(dialog.FileName, False, System.Text.Encoding.GetEncoding("shift_jis"))
                        result = True
                    End If
                    dialog.Dispose()
            End Select

        Catch ex As Exception
            MsgBox(ex.Message)
            result = False
        End Try

        Return result
    End Function

    ''----------------------------------------------------------------------------------------
    '''<summary>1行の出力(Excelではカンマ区切りの各項目を1セルずつ)</summary>
    '''<param name = "line">出力データ</param>
    ''----------------------------------------------------------------------------------------
    Public Sub OutputStreamLine(ByVal line As String)
        Try
            If outputKind = OUTPUT_MODE.CSV Then
                csvWriter.WriteLine(line)
            Else
                ' Each item goes into the current row as a string, from column 1, and the row then
                ' advances. An empty line still splits into one empty item and uses up a row.
                Dim items() As String = line.Split(","c)
                For col As Integer = 0 To items.Length - 1
                    xlSheet.Cells(xlRow, col + 1).Value = items(col)
                Next
                xlRow += 1
            End If

        Catch ex As Exception
            ' An exception inside the loop skips xlRow += 1, so the next line is written over the
            ' same row.
            MsgBox(ex.Message)
        End Try
    End Sub

    ''----------------------------------------------------------------------------------------
    '''<summary>出力先のクローズ(Excelは開いたまま残す)</summary>
    ''----------------------------------------------------------------------------------------
    Public Sub CloseStream()
        If outputKind = OUTPUT_MODE.CSV Then
            If csvWriter IsNot Nothing Then
                csvWriter.Close()
                csvWriter = Nothing
            End If
        Else
            ' Only the reference is dropped; Excel and its workbook stay open and unsaved for the
            ' user.
            xlSheet = Nothing
        End If
    End Sub

End Module
