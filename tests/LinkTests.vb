Imports System.Net
Imports System.Net.Sockets

''' <summary>
''' Tests in the same xUnit collection never run in parallel, which the single UI thread and the
''' shared message log and answer queues in Ui require.
''' </summary>
<Collection("UI")>
Public Class LinkTests
    Implements IDisposable

    ''' <summary>
    ''' Each test starts with an empty message log and empty answer queues, and a fresh instrument
    ''' server on a free loopback port.
    ''' </summary>
    Public Sub New()
        Ui.Reset()
        StartInstrument()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        StopInstrument()
    End Sub

    ''' <summary>Presses LCR mode with the chosen link; the LCR window exits at once. True when it opened.</summary>
    Private Function OpenLcrMode(choose As Action(Of Form_Main)) As Boolean
        ' Only the Form_LCR action sets this, so a link that fails before the LCR window is shown
        ' leaves it False.
        Dim opened As Boolean
        ' Yes goes to the first message box, the reset prompt; later boxes get OK because the
        ' queue is then empty.
        Ui.Answer(DialogResult.Yes)
        ' Clicking Btn_LCR_mode as soon as the LCR window is idle leaves LCR mode at once and
        ' hands control back to the main window.
        Ui.WhenShown(Of Form_LCR)(Sub(f)
                                       opened = True
                                       f.Btn_LCR_mode.PerformClick()
                                   End Sub)
        Ui.Run(Sub()
                   Dim main = StartMain()
                   choose(main)
                   main.Btn_LCR.PerformClick()
                   ' Whether or not the link opened, the main window stays visible after the LCR
                   ' button returns.
                   Assert.True(main.Visible)
                   main.Close()
               End Sub)
        Return opened
    End Function

    Private ReadOnly ConnectionError As String = Global.IM3570SampleApplication.My.Resources.ConnectErr1

    <Fact>
    Public Sub LanOpensLcrModeAndExitClosesTheLink()
        Assert.True(OpenLcrMode(Sub(main)
                                    main.Rbtn_LAN.Checked = True
                                    main.Tbx_LAN_address.Text = "127.0.0.1"
                                    main.Tbx_LAN_port.Text = CStr(Instrument.Port)
                                End Sub))
        Assert.Equal({Global.IM3570SampleApplication.My.Resources.Reset_Question}, Ui.Messages)
        ' Leaving LCR mode must also close the TCP client held by the LAN module.
        Assert.False(LAN.objTcpClient.Connected)
    End Sub

    <Fact>
    Public Sub GpibOpensLcrMode()
        Environment.SetEnvironmentVariable("IM3570_GPIB", "127.0.0.1:" & Instrument.Port)
        Try
            Assert.True(OpenLcrMode(Sub(main) main.Rbtn_GPIB.Checked = True))
        Finally
            Environment.SetEnvironmentVariable("IM3570_GPIB", Nothing)
        End Try
        Assert.Single(Ui.Messages)
    End Sub

    <Fact>
    Public Sub GpibWithoutBoardShowsTheConnectionError()
        ' With IM3570_GPIB unset, the GPIB link fails before the LCR window appears.
        Assert.False(OpenLcrMode(Sub(main) main.Rbtn_GPIB.Checked = True))
        Assert.Contains(Ui.Messages, Function(m) m.StartsWith(ConnectionError))
    End Sub

    <Fact>
    Public Sub SerialLinesOpenLcrModeOverRs232cAndUsb()
        Dim script = IO.Path.GetFullPath("../../../../stubs/serial-lines.sh")
        ' The script gets the server port and the working directory; the matching "stop" call in
        ' Finally runs even when an assertion fails.
        Process.Start("bash", $"""{script}"" {Instrument.Port} .").WaitForExit()
        Try
            Assert.True(OpenLcrMode(Sub(main)
                                        ' Btn_update rereads the ports so the RS-232C list shows
                                        ' the port the script made.
                                        main.Btn_update.PerformClick()
                                        Assert.Equal("Communications Port (COM3)", main.Cbx_RS_port.Text)
                                        main.Rbtn_RS.Checked = True
                                    End Sub))
            Assert.True(OpenLcrMode(Sub(main)
                                        Assert.Equal("BRILAVEL IM3570 (COM4) 123456789", main.Cbx_USB_port.Text)
                                        main.Rbtn_USB.Checked = True
                                    End Sub))
        Finally
            Process.Start("bash", $"""{script}"" stop .").WaitForExit()
        End Try
        Assert.Equal(2, Ui.Messages.Count)
    End Sub

    <Fact>
    Public Sub OtherInstrumentIsRefused()
        Dim other As New TcpListener(IPAddress.Loopback, 0)
        other.Start()
        ' A second server answers the first command with another model's identification line, then
        ' waits for one more read, so the program must refuse it on that reply.
        Dim answer = Threading.Tasks.Task.Run(Sub()
                                                   Using client = other.AcceptTcpClient()
                                                       Dim buffer(255) As Byte
                                                       client.GetStream().Read(buffer, 0, buffer.Length)
                                                       Dim reply = Text.Encoding.ASCII.GetBytes("OTHER,MODEL,0,1.00" & vbCrLf)
                                                       client.GetStream().Write(reply, 0, reply.Length)
                                                       client.GetStream().Read(buffer, 0, buffer.Length)
                                                   End Using
                                               End Sub)
        Assert.False(OpenLcrMode(Sub(main)
                                     main.Rbtn_LAN.Checked = True
                                     main.Tbx_LAN_address.Text = "127.0.0.1"
                                     main.Tbx_LAN_port.Text = CStr(CType(other.LocalEndpoint, IPEndPoint).Port)
                                 End Sub))
        other.Stop()
        ' The refusal gives only the connection error: there is no reset prompt, since the LCR
        ' window never opens.
        Assert.Equal(1, Ui.Messages.Count)
        Assert.StartsWith(ConnectionError, Ui.Messages(0))
    End Sub

    <Fact>
    Public Sub LanErrorsAreShown()
        ' A port where nothing listens: the socket error, then the connection-error message.
        Dim closedPort = Instrument.Port
        ' The port number is kept before the server stops, so the connection targets a port where
        ' nothing listens.
        StopInstrument()
        Assert.False(OpenLcrMode(Sub(main)
                                     main.Rbtn_LAN.Checked = True
                                     main.Tbx_LAN_address.Text = "127.0.0.1"
                                     main.Tbx_LAN_port.Text = CStr(closedPort)
                                 End Sub))
        ' Two messages: the socket error first, then the connection error.
        Assert.Equal(2, Ui.Messages.Count)
        Assert.StartsWith(ConnectionError, Ui.Messages(1))
        ' An address that is not an IP address: the LAN module's own message.
        Ui.Reset()
        Assert.False(OpenLcrMode(Sub(main)
                                     main.Rbtn_LAN.Checked = True
                                     main.Tbx_LAN_address.Text = "instrument"
                                 End Sub))
        Assert.Equal("IPアドレスが不正です", Ui.Messages(0))
    End Sub
End Class
