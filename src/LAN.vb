Imports System.Net.Sockets

''' <summary>
''' Manages a single TCP connection for exchanging text with a device over LAN. LANPort_Open must
''' run first, since it creates the shared client that the send, receive and close functions all
''' use. Sending and receiving convert text with the system default encoding. Receiving is a
''' non-blocking poll. Every function catches its own exceptions, shows the message in a dialog and
''' returns False instead of throwing.
''' </summary>
Module LAN

    ''' <summary>
    ''' Shared by all functions here and replaced with a new client on each call to LANPort_Open.
    ''' </summary>
    Public objTcpClient As TcpClient
    Public objNetStream As NetworkStream

    ''----------------------------------------------------------------------------------------
    '''<summary>LANポートのオープン</summary>
    '''<param name = "ip">IPアドレス</param>
    '''<param name = "port">ポート番号</param>
    ''----------------------------------------------------------------------------------------
    Public Function LANPort_Open(ip As String, port As String)

        Dim result As Boolean = False
        Dim ipaddr As Net.IPAddress
        Dim portno As Integer

        ' Because the client is created before any validation, objTcpClient is not Nothing after a
        ' failed open, and a later close does not throw.
        objTcpClient = New TcpClient()

        'String型の文字列→Netで使用できるIPAddress型に変換
        ipaddr = New Net.IPAddress(0L)
        ' TryParse overwrites ipaddr, so the zero address set above is only an initial value.
        result = Net.IPAddress.TryParse(ip, ipaddr)
        If result = True Then
            'String型の文字列→Int型に変換
            result = Integer.TryParse(port, portno)
            If result = True Then
                Try
                    ''ポートのオープン
                    ' This sets the socket buffer, while each receive call reads at most 256
                    ' bytes.
                    objTcpClient.ReceiveBufferSize = 1024
                    'ポートのオープン(Connect)
                    objTcpClient.Connect(ipaddr, portno)

                    ' Reached only when both parses succeed and Connect does not throw.
                    result = True

                Catch ex As Exception
                    result = False
                    MsgBox(ex.Message)
                End Try
            Else
                MessageBox.Show("PORT番号が不正です")
            End If
        Else
            MessageBox.Show("IPアドレスが不正です")
        End If

        ' Invalid IP or port text shows a message and returns False without attempting a
        ' connection.
        Return result

    End Function

    ''----------------------------------------------------------------------------------------
    '''<summary>LANポートのクローズ</summary>
    ''----------------------------------------------------------------------------------------
    Public Function LANPort_Close() As Boolean
        Dim result As Boolean = False

        Try

            ' If LANPort_Open was never called, objTcpClient is Nothing, and the resulting
            ' exception is caught and reported here.
            objTcpClient.Close()
            result = True

        Catch ex As Exception
            MsgBox(ex.Message)
            result = False
        End Try
        Return result

    End Function

    ''----------------------------------------------------------------------------------------
    '''<summary>LANポートへのデータ送信</summary>
    '''<param name = "snddata">送信データ</param>
    ''----------------------------------------------------------------------------------------
    Public Function LANPort_SendData(snddata As String) As Boolean
        'snddata = デバイスに対するコマンド

        Dim bytedata As Byte()
        Dim result As Boolean = False

        Try

            'String型の文字列→Netで使用できるByte型に変換
            bytedata = System.Text.Encoding.Default.GetBytes(snddata)

            'データ送信
            objTcpClient.GetStream().Write(bytedata, 0, bytedata.Length)

            result = True

        Catch ex As Exception
            MsgBox(ex.Message)
            result = False
        End Try

        Return result
    End Function

    ''----------------------------------------------------------------------------------------
    '''<summary>LANポートからのデータ受信</summary>
    '''<param name = "rcvdata">受信データ</param>
    ''----------------------------------------------------------------------------------------
    Public Function LANPort_ReceiveData(ByRef rcvdata As String) As Boolean
        ' VB array bounds are inclusive, so this holds 256 bytes (indexes 0 to 255).
        Dim bytedata(255) As Byte
        Dim length As Integer
        Dim result As Boolean = False

        Try
            ' Cleared first so the caller gets an empty string, with a True result, when nothing
            ' has arrived yet.
            rcvdata = ""
            'データの受信を確認
            If objTcpClient.GetStream().DataAvailable = True Then
                'データ受信
                length = objTcpClient.GetStream().Read(bytedata, 0, bytedata.Length)
                'Byte型→String型に変換
                rcvdata = System.Text.Encoding.Default.GetString(bytedata).Substring(0, length)
            End If

            result = True

        Catch ex As Exception
            MsgBox(ex.Message)
            result = False
        End Try

        Return result
    End Function

End Module
