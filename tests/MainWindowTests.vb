''' <summary>
''' Checks the main window and the output module on the UI thread with no instrument link: the
''' interface panel as filled at start, the two ways to close the window, and CSV output. Each test
''' clears Ui's log and queues first. A queued SaveAs path answers the save dialog that OpenStream
''' shows; with none queued, Ui cancels that dialog.
''' </summary>
<Collection("UI")>
Public Class MainWindowTests
    <Fact>
    Public Sub StartFillsTheInterfacePanel()
        Ui.Reset()
        Ui.Run(Sub()
                   Dim main = StartMain()
                   ' 31 GPIB address entries, with the second one, index 1, selected at start.
                   Assert.Equal(31, main.Cbx_GPIB_address.Items.Count)
                   Assert.Equal(1, main.Cbx_GPIB_address.SelectedIndex)
                   ' No serial device is listed in the working directory: RS-232C and USB are off.
                   Assert.False(main.Rbtn_RS.Enabled)
                   Assert.False(main.Rbtn_USB.Enabled)
                   Assert.Equal("3500", main.Tbx_LAN_port.Text)
                   main.Close()
               End Sub)
        Assert.Empty(Ui.Messages)
    End Sub

    <Fact>
    Public Sub FileExitAndExitButtonCloseTheMainWindow()
        Ui.Reset()
        Ui.Run(Sub()
                   Dim main = StartMain()
                   main.終了ToolStripMenuItem.PerformClick()
                   Assert.True(main.IsDisposed)
                   main = StartMain()
                   main.Btn_LCR_meascancel.PerformClick()
                   Assert.True(main.IsDisposed)
               End Sub)
    End Sub

    <Fact>
    Public Sub CsvOutputWritesHeaderAndRows()
        Dim path = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".csv")
        Ui.Reset()
        Ui.SaveAs(path)
        Ui.Run(Sub()
                   Assert.True(OutputData.OpenStream(Variable.OUTPUT_MODE.CSV))
                   OutputData.OutputStreamLine("DATE,TIME,AC Status,Z")
                   OutputData.OutputStreamLine("2026-01-01,10:00:00,0, 1.00000E+02")
                   OutputData.CloseStream()
               End Sub)
        Assert.Equal({"DATE,TIME,AC Status,Z", "2026-01-01,10:00:00,0, 1.00000E+02"}, IO.File.ReadAllLines(path))
        IO.File.Delete(path)
    End Sub

    <Fact>
    Public Sub CancelledSaveDialogOpensNothing()
        Ui.Reset()
        ' No path was queued, so the save dialog is cancelled and OpenStream returns False.
        Ui.Run(Sub() Assert.False(OutputData.OpenStream(Variable.OUTPUT_MODE.CSV)))
    End Sub
End Class
