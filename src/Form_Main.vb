' Main window where the user picks how to reach the meter: RS-232 serial, GPIB, USB seen as a
' virtual COM port, or LAN. It opens that link, checks the instrument's identity reply, and then
' shows a measurement window modally. The checked interface radio button is the state every
' routing method shares: PortOpen, PortClose, SendData and ReceiveData each branch on it, so it
' has to stay the same from open to close. SendAndReceiveData adds CRLF to a command, sends it,
' and polls for a reply until a line feed arrives or a time limit passes. The serial choices come
' from a WMI query of COM devices, split into an RS list and a USB list, and the update button
' rebuilds them.
Imports NationalInstruments.NI4882

Public Class Form_Main

    Private Sub Form_Main_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.Resources.icon
        ' The culture is set before anything else so that resource strings read later, such as the
        ' connection and timeout messages, come out in the chosen language.
        Call LanguageSet()
        Me.Refresh()
        Me.Gbx_Interface.Refresh()
        ' Fills the port combo boxes and turns the RS and USB choices on or off depending on which
        ' COM devices WMI reports.
        Call InitInterface()
        '基本設定
        Variable_lib.InitBasicSetup()
        Variable_lib.InitDcrSetup()
    End Sub

    ''' <summary>
    ''' 言語設定
    ''' </summary>
    Private Sub LanguageSet()
        Dim lang As String
        ' "AUTO" falls back to Variable.defaultlang; any other setting goes straight to
        ' CreateSpecificCulture, so it must be a culture name .NET recognises.
        If My.Settings.Language = "AUTO" Then
            lang = Variable.defaultlang
        Else
            lang = My.Settings.Language
        End If
        System.Threading.Thread.CurrentThread.CurrentCulture = _
            System.Globalization.CultureInfo.CreateSpecificCulture(lang)
        ' The UI culture takes the same culture object, so resource lookup and number or date
        ' formatting agree.
        System.Threading.Thread.CurrentThread.CurrentUICulture = _
            System.Threading.Thread.CurrentThread.CurrentCulture
    End Sub

    ''' <summary>
    ''' LCR測定モード
    ''' </summary>
    Private Sub Btn_LCR_Click(sender As Object, e As EventArgs) Handles Btn_LCR.Click
        Dim IFresult As Boolean = False
        ' PortOpen both opens the selected link and checks the identity reply, so False can mean
        ' either no port or the wrong device.
        IFresult = PortOpen()
        If IFresult Then
            ' The main window is hidden while the modal measurement window runs and is shown again
            ' after that window closes.
            Me.Visible = False
            Form_LCR.ShowDialog()
            Form_LCR.Dispose()
            Me.Visible = True
        Else
            Call InterfaceNG()
        End If
        ' Close runs whether or not the open succeeded, so a port that opened but failed the
        ' identity check is still released; the result is ignored.
        IFresult = PortClose()
    End Sub

    ''' <summary>
    ''' インピーダンスアナライザーモード
    ''' </summary>
    Private Sub Btn_Analyzer_Click(sender As Object, e As EventArgs) Handles Btn_Analyzer.Click
        Dim IFresult As Boolean = False
        IFresult = PortOpen()
        If IFresult Then
            Me.Visible = False
            Form_Analyzer.ShowDialog()
            Me.Visible = True
        Else
            Call InterfaceNG()
        End If
        IFresult = PortClose()
    End Sub

    ''' <summary>
    ''' デバイス通信失敗メッセージ
    ''' </summary>
    Private Sub InterfaceNG()
        ' All hint lines are joined with CRLF into a single message box, covering every interface
        ' type whichever one was chosen.
        MsgBox(My.Resources.ConnectErr1 + vbCrLf + _
               My.Resources.ConnectErr2 + vbCrLf + _
               My.Resources.ConnectErr3 + vbCrLf + _
               My.Resources.ConnectErrRs + vbCrLf + _
               My.Resources.ConnectErrGPIB + vbCrLf + _
               My.Resources.ConnectErrUSB + vbCrLf + _
               My.Resources.ConnectErrLAN)
    End Sub

    ''' <summary>
    ''' 更新ボタン
    ''' </summary>
    Private Sub Btn_update_Click(sender As Object, e As EventArgs) Handles Btn_update.Click
        Call InitInterface()
    End Sub

    ''' <summary>
    ''' インタフェース初期化
    ''' </summary>
    Private Sub InitInterface()
        ' Serial lists are rebuilt first, then the GPIB address is reset; InitLAN currently does
        ' nothing.
        Call InitSerialPort()
        Call InitGPIB()
        Call InitLAN()
    End Sub

    ''' <summary>
    ''' ポートオープン
    ''' </summary>
    Private Function PortOpen() As Boolean
        Dim bResult As Boolean = False
        Dim rcvData As String = ""
        ' Only the first checked button in this order counts; if none is checked, bResult stays
        ' False and no identity query is sent.
        If Rbtn_RS.Checked Then
            bResult = RS_Open()
        ElseIf Rbtn_GPIB.Checked Then
            bResult = GPIB_Open()
        ElseIf Rbtn_USB.Checked Then
            bResult = USB_Open()
        ElseIf Rbtn_LAN.Checked Then
            bResult = LAN_Open()
        End If
        '通信確認
        If bResult Then
            ' The identity query has the default time limit, and only a reply containing
            ' "BRILAVEL,IM3570," counts as a good link.
            bResult = InterfaceLib.WriteReadData("*idn?", rcvData, TimeoutDefault)
            If bResult Then
                ' IndexOf gives -1 when the expected text is missing, so a reply from some other
                ' instrument fails the check even though the link itself works.
                If rcvData.IndexOf("BRILAVEL,IM3570,") < 0 Then
                    bResult = False
                End If
            End If
        End If
        Return bResult
    End Function

    ''' <summary>
    ''' ポートクローズ
    ''' </summary>
    Private Function PortClose()
        ' Mirrors PortOpen's branching so the same transport that was opened gets closed; with
        ' nothing checked it returns False.
        Dim bResult As Boolean = False
        If Rbtn_RS.Checked Then
            bResult = RS_Close()
        ElseIf Rbtn_GPIB.Checked Then
            bResult = GPIB_Close()
        ElseIf Rbtn_USB.Checked Then
            bResult = USB_Close()
        ElseIf Rbtn_LAN.Checked Then
            bResult = LAN_Close()
        End If
        Return bResult
    End Function

    ''' <summary>
    ''' デバイスデータ送信
    ''' </summary>
    Public Function SendData(ByVal snddata As String)
        Dim bResult As Boolean = False
        '通信フォーマットに変換
        snddata += vbCrLf
        If Rbtn_RS.Checked Then
            bResult = SerialPort.SerialPort_SendData(snddata)
        ElseIf Rbtn_GPIB.Checked Then
            bResult = GPIB_SendData(snddata)
        ElseIf Rbtn_USB.Checked Then
            ' USB uses the serial routines because the device appears as a COM port, opened by
            ' USB_Open.
            bResult = SerialPort.SerialPort_SendData(snddata)
        ElseIf Rbtn_LAN.Checked Then
            bResult = LAN_SendData(snddata)
        End If
        Return bResult
    End Function

    ''' <summary>
    ''' デバイスデータ受信
    ''' </summary>
    Public Function ReceiveData(ByRef rcvdata As String)
        Dim bResult As Boolean = False
        If Rbtn_RS.Checked Then
            ' rcvdata is filled by reference with whatever the selected transport returns for one
            ' read, which may be only part of a reply.
            bResult = SerialPort.SerialPort_ReceiveData(rcvdata)
        ElseIf Rbtn_GPIB.Checked Then
            bResult = GPIB_ReceiveData(rcvdata)
        ElseIf Rbtn_USB.Checked Then
            bResult = SerialPort.SerialPort_ReceiveData(rcvdata)
        ElseIf Rbtn_LAN.Checked Then
            bResult = LAN_ReceiveData(rcvdata)
        End If
        Return bResult
    End Function

    ''' <summary>
    ''' デバイス送受信
    ''' </summary>
    Public Function SendAndReceiveData(ByVal snddata As String, ByRef rcvdata As String, ByVal timeout As Integer)
        Dim bResult As Boolean = False
        Dim Idx As Integer = -1
        Dim retdata As String
        Dim watch As Stopwatch = New Stopwatch
        bResult = SendData(snddata)
        If bResult Then
            ' The reply is built by joining chunks, since one ReceiveData call may return only
            ' part of a line.
            rcvdata = ""
            watch.Start()
            Do
                retdata = ""
                ' A failed or empty read does not end the loop; only a line feed or the time limit
                ' does.
                bResult = ReceiveData(retdata)
                If (bResult And retdata <> "") Then
                    rcvdata += retdata
                    Idx = rcvdata.IndexOf(vbLf)
                    ' The test is Idx > 0, so a line feed at position 0 does not end the wait. For
                    ' example, chunks "1.23" then "4" & vbCrLf give "1.234" & vbCrLf; the LF is
                    ' found at 6, and stripping leaves "1.234". Every CR and LF is removed,
                    ' including any in the middle.
                    If Idx > 0 Then
                        '受信文字列から改行等を削除
                        rcvdata = rcvdata.Replace(vbCr, "")
                        rcvdata = rcvdata.Replace(vbLf, "")
                        Exit Do
                    End If
                End If
                ' TimeoutForever means wait with no limit; any other value ends with a
                ' message and False once that many ms pass.
                If timeout <> TimeoutForever Then
                    ' With timeout 1000, the first pass that sees 1000 ms or more elapsed shows
                    ' the message and returns False; rcvdata keeps any partial text already
                    ' joined.
                    If watch.ElapsedMilliseconds >= timeout Then
                        MsgBox(My.Resources.Timeout)
                        bResult = False
                        Exit Do
                    End If
                End If
                ' DoEvents keeps the window painting during the poll, which also means other UI
                ' events can run while a reply is awaited.
                Application.DoEvents()
            Loop
            watch.Stop()
        End If

        Return bResult
    End Function

#Region "RSのポート"

    ''' <summary>
    ''' RS_Open
    ''' </summary>
    Private Function RS_Open() As Boolean

        Dim bResult As Boolean = False
        Dim idx_st As Integer = 0
        Dim idx_ed As Integer = 0
        Dim portno As String = ""
        Dim speed As String = ""
        ' The port name is taken from after "(" up to the last ")". For "USB Serial Port (COM3)",
        ' idx_st is 16 and idx_ed is 21, so Substring(17, 4) gives "COM3".
        idx_st = Cbx_RS_port.Text.IndexOf("(COM")
        idx_ed = Cbx_RS_port.Text.LastIndexOf(")")
        portno = Cbx_RS_port.Text.Substring(idx_st + 1, idx_ed - idx_st - 1)
        ' The baud rate goes on as the combo box text; any conversion happens inside
        ' SerialPort_Open.
        speed = Cbx_RS_speed.Text

        bResult = SerialPort.SerialPort_Open(portno, speed)
        Return bResult
    End Function

    ''' <summary>
    ''' RS_Close
    ''' </summary>
    Private Function RS_Close() As Boolean
        Dim bResult As Boolean = False
        bResult = SerialPort.SerialPort_Close()
        Return bResult
    End Function

#End Region

#Region "GPIBのポート"

    ''' <summary>
    ''' GPIB初期化
    ''' </summary>
    Private Sub InitGPIB()
        ' Index 1 selects the second entry of the designer-filled address list on each refresh.
        Cbx_GPIB_address.SelectedIndex = 1
    End Sub

    ''' <summary>
    ''' GPIB_Open
    ''' </summary>
    Private Function GPIB_Open() As Boolean
        Dim bResult As Boolean = False
        ' The address is passed as the combo box text, without parsing here.
        bResult = GPIB.GPIBPort_Open(Cbx_GPIB_address.Text)
        Return bResult
    End Function

    ''' <summary>
    ''' GPIB_Close
    ''' </summary>
    Private Function GPIB_Close() As Boolean
        Dim bResult As Boolean = False
        bResult = GPIB.GPIBPort_Close()
        Return bResult
    End Function

    ''' <summary>
    ''' GPIB_SendData
    ''' </summary>
    Private Function GPIB_SendData(ByVal snddata As String) As Boolean
        Dim bResult As Boolean = False
        bResult = GPIB.GPIBPort_SendData(snddata)
        Return bResult
    End Function

    ''' <summary>
    ''' GPIB_ReceiveData
    ''' </summary>
    Private Function GPIB_ReceiveData(ByRef rcvdata As String) As Boolean
        Dim bResult As Boolean = False
        bResult = GPIB.GPIBPort_ReceiveData(rcvdata)
        Return bResult
    End Function

#End Region

#Region "USBのポート"

    ''' <summary>
    ''' USB_Open 
    ''' </summary>
    Private Function USB_Open() As Boolean
        Dim bResult As Boolean = True
        Dim idx_st As Integer = 0
        Dim idx_ed As Integer = 0
        Dim portno As String = ""
        Dim speed As String = ""
        idx_st = Cbx_USB_port.Text.IndexOf("(COM")
        idx_ed = Cbx_USB_port.Text.LastIndexOf(")")
        ' Same extraction as RS_Open, but USB entries carry the ID suffix from GetUseComNo after
        ' the name, so the last ")" in the text sets the end of the port name.
        portno = Cbx_USB_port.Text.Substring(idx_st + 1, idx_ed - idx_st - 1)
        ' The speed is fixed at 9600 for USB rather than taken from a combo box.
        speed = 9600
        bResult = SerialPort.SerialPort_Open(portno, speed)
        Return bResult
    End Function

    ''' <summary>
    ''' USB_Close 
    ''' </summary>
    Private Function USB_Close() As Boolean
        Dim bResult As Boolean = False
        bResult = SerialPort.SerialPort_Close()
        Return bResult
    End Function

#End Region

#Region "LANのポート"

    ''' <summary>
    ''' LAN初期化
    ''' </summary>
    Private Sub InitLAN()

    End Sub

    ''' <summary>
    ''' LAN_Open
    ''' </summary>
    Private Function LAN_Open() As Boolean
        Dim bResult As Boolean = False
        ' The host and port are passed as raw text box text; any validation or conversion is left
        ' to the LAN module.
        bResult = LAN.LANPort_Open(Tbx_LAN_address.Text, Tbx_LAN_port.Text)
        Return bResult
    End Function

    ''' <summary>
    ''' LAN_Close
    ''' </summary>
    Private Function LAN_Close() As Boolean
        Dim bResult As Boolean = False
        bResult = LAN.LANPort_Close()
        Return bResult
    End Function

    ''' <summary>
    ''' LAN_SendData
    ''' </summary>
    Private Function LAN_SendData(ByVal snddata As String) As Boolean
        Dim bResult As Boolean = False
        bResult = LAN.LANPort_SendData(snddata)
        Return bResult
    End Function

    ''' <summary>
    ''' LAN_ReceiveData
    ''' </summary>
    Private Function LAN_ReceiveData(ByRef rcvdata As String) As Boolean
        Dim bResult As Boolean = False
        bResult = LAN.LANPort_ReceiveData(rcvdata)
        Return bResult
    End Function

#End Region

    ''' <summary>
    ''' コボックスIniSerialPort初期化
    ''' </summary>
    Private Sub InitSerialPort()
        ' These starting arrays are replaced by reference in GetUseComNo, so their contents never
        ' reach the combo boxes.
        Dim ary_rs() As String = {""}
        Dim ary_usb() As String = {""}
        ' 使用シリアル番号取得
        GetUseComNo(ary_rs, ary_usb)

        ' An empty list disables that interface so it cannot be selected or opened.
        If ary_rs.Count = 0 Then
            Rbtn_RS.Enabled = False
            Cbx_RS_port.Enabled = False
            Cbx_RS_speed.Enabled = False
        Else
            Rbtn_RS.Enabled = True
            Cbx_RS_port.Enabled = True
            Cbx_RS_speed.Enabled = True
            ' Binding the array replaces the items, and index 0 picks the first port found; the
            ' speed also resets to its first entry on every refresh.
            Cbx_RS_port.DataSource = ary_rs
            Cbx_RS_port.SelectedIndex = 0
            Cbx_RS_speed.SelectedIndex = 0
        End If

        If ary_usb.Count = 0 Then
            Rbtn_USB.Enabled = False
            Cbx_USB_port.Enabled = False
        Else
            Rbtn_USB.Enabled = True
            Cbx_USB_port.Enabled = True
            Cbx_USB_port.DataSource = ary_usb
            Cbx_USB_port.SelectedIndex = 0
        End If
    End Sub

    Private Sub GetUseComNo(ByRef Rs_ary As String(), ByRef USB_ary As String())
        Dim objWMIService As Object
        Dim colItems As Object
        Dim objItem As Object
        Dim strComputer As String

        Dim deviceName As String
        Dim deviceId As String
        Dim VID As String

        Dim Rs_alist As New ArrayList
        Dim USB_alist As New ArrayList

        strComputer = "."

        'WMの検索オブジェクトを作成
        objWMIService = GetObject(("winmgmts:\\" & strComputer & "\root\cimv2"))
        'ポート検索
        colItems = objWMIService.ExecQuery("Select * from Win32_PNPEntity Where (ClassGuid = '{4D36E978-E325-11CE-BFC1-08002BE10318}') and (Name like '%(COM%)')")

        For Each objItem In colItems
            '管理名取得
            deviceName = objItem.Name
            ' Devices whose name contains "BRILAVEL" go to the USB list; all other COM ports go to
            ' the RS list.
            If deviceName.IndexOf("BRILAVEL") < 0 Then
                Rs_alist.Add(deviceName)
            Else
                deviceId = objItem.PNPDeviceID
                ' The last nine characters of PNPDeviceID are appended to the USB entry's name, so
                ' an ID fragment shows beside each such port.
                VID = deviceId.Substring(deviceId.Length - 9, 9)
                deviceName += " " + VID
                USB_alist.Add(deviceName)
            End If
        Next

        ' ToArray with GetType(String) yields a String array that replaces the caller's array; an
        ' empty ArrayList gives Count 0, which InitSerialPort checks.
        Rs_ary = Rs_alist.ToArray(GetType(String))
        USB_ary = USB_alist.ToArray(GetType(String))
    End Sub

    Private Sub 終了ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 終了ToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub バージョン情報ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles バージョン情報ToolStripMenuItem.Click
        Form_Version.ShowDialog()
        ' Disposing the default instance means the next ShowDialog builds a fresh version window.
        Form_Version.Dispose()
    End Sub

    ''' <summary>
    ''' This cancel button closes the main window, as the exit menu does.
    ''' </summary>
    Private Sub Btn_LCR_meascancel_Click(sender As System.Object, e As System.EventArgs) Handles Btn_LCR_meascancel.Click
        Me.Close()
    End Sub

    Private Sub OptionToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles OptionToolStripMenuItem.Click
        Form_Option.ShowDialog()
        Form_Option.Dispose()
        ' The language is applied again because the options dialog may have changed the setting;
        ' it affects resource text read from this point on.
        Call LanguageSet()
        Me.Refresh()
    End Sub

    Private Sub ToolToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ToolToolStripMenuItem.Click

    End Sub
End Class
