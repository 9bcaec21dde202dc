''' <summary>
''' Wraps one System.IO.Ports.SerialPort, kept in the public objSerialPort. SerialPort_Open creates
''' and opens it with 8 data bits, no parity and one stop bit; SerialPort_SendData and
''' SerialPort_ReceiveData then use it, and SerialPort_Close closes it. Each function reports
''' success as a Boolean and shows any exception in a message box instead of passing it on.
''' Receiving does not wait for data: it returns whatever has already arrived, which may be nothing.
''' </summary>
Module SerialPort

    Public objSerialPort As IO.Ports.SerialPort

    ''----------------------------------------------------------------------------------------
    '''<summary>シリアルポートのオープン</summary>
    '''<param name = "portno">ポート名(COM3など)</param>
    '''<param name = "speed">通信速度</param>
    ''----------------------------------------------------------------------------------------
    Public Function SerialPort_Open(portno As String, speed As String) As Boolean

        Dim result As Boolean = False
        Dim baudrate As Integer

        'String型の文字列→Int型に変換
        result = Integer.TryParse(speed, baudrate)
        ' A speed that does not parse as an integer, such as "9600bps", ends here with a message,
        ' and no port is created.
        If result = True Then
            Try
                ''ポートのオープン(8bit,パリティなし,ストップビット1)
                objSerialPort = New IO.Ports.SerialPort(portno, baudrate, IO.Ports.Parity.None, 8, IO.Ports.StopBits.One)
                ' Open throws if the port does not exist or is in use. In that case objSerialPort
                ' still refers to the new port, which stays unopened.
                objSerialPort.Open()

                result = True

            Catch ex As Exception
                result = False
                MsgBox(ex.Message)
            End Try
        Else
            MessageBox.Show("通信速度が不正です")
        End If

        Return result

    End Function

    ''----------------------------------------------------------------------------------------
    '''<summary>シリアルポートのクローズ</summary>
    ''----------------------------------------------------------------------------------------
    Public Function SerialPort_Close() As Boolean
        Dim result As Boolean = False

        Try

            ' Before any SerialPort_Open, objSerialPort is Nothing, so this call throws and the
            ' function returns False after showing the message.
            objSerialPort.Close()
            result = True

        Catch ex As Exception
            MsgBox(ex.Message)
            result = False
        End Try
        Return result

    End Function

    ''----------------------------------------------------------------------------------------
    '''<summary>シリアルポートへのデータ送信</summary>
    '''<param name = "snddata">送信データ</param>
    ''----------------------------------------------------------------------------------------
    Public Function SerialPort_SendData(snddata As String) As Boolean
        'snddata = デバイスに対するコマンド

        Dim result As Boolean = False

        ' Write encodes the string with the port's encoding (ASCII by default) and adds no line
        ' ending, so the caller must include any terminator the device expects.
        Try
            'データ送信
            objSerialPort.Write(snddata)

            result = True

        Catch ex As Exception
            MsgBox(ex.Message)
            result = False
        End Try

        Return result
    End Function

    ''----------------------------------------------------------------------------------------
    '''<summary>シリアルポートからのデータ受信</summary>
    '''<param name = "rcvdata">受信データ</param>
    ''----------------------------------------------------------------------------------------
    Public Function SerialPort_ReceiveData(ByRef rcvdata As String) As Boolean
        Dim result As Boolean = False

        Try
            ' Cleared first, so the caller gets "" both when nothing is waiting and when the check
            ' throws.
            rcvdata = ""
            'データの受信を確認
            If objSerialPort.BytesToRead > 0 Then
                'データ受信
                rcvdata = objSerialPort.ReadExisting()
            End If

            ' ReadExisting returns only what is buffered at this moment, so one reply may arrive
            ' over several calls and the caller has to join the pieces.
            result = True

        Catch ex As Exception
            MsgBox(ex.Message)
            result = False
        End Try

        Return result
    End Function

End Module
