' Holds a single NI-488.2 Device in a shared module field so the program can open, write to, read
' from and close one GPIB instrument. GPIBPort_Open must succeed before the send, receive and
' close functions are called, since they all use GpibDevice. Each function reports a failure by
' showing the exception message and returning False rather than throwing.
Imports NationalInstruments.NI4882

Module GPIB

    ''' <summary>
    ''' Replaced by each successful GPIBPort_Open and used by the other three functions.
    ''' </summary>
    Public GpibDevice As Device

    ''----------------------------------------------------------------------------------------
    '''<summary>GPIBデバイスのオープン</summary>
    '''<param name = "gpibid">GPIBデバイスのアドレス</param>
    ''----------------------------------------------------------------------------------------
    Public Function GPIBPort_Open(gpibid As String)
        Dim result As Boolean = False

        Try
            Dim boardIndex As Integer = 0
            Dim secondaryAddress As Integer = 0
            ' Board 0 and secondary address 0 are fixed, so only the primary address varies. CByte
            ' throws on non-numeric text or on values outside 0 to 255, which ends in the Catch
            ' and returns False.
            GpibDevice = New Device(boardIndex, CByte(gpibid), secondaryAddress)
            result = True

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            result = False
        End Try
        Return result
    End Function

    ''----------------------------------------------------------------------------------------
    '''<summary>GPIBデバイスのクローズ</summary>
    ''----------------------------------------------------------------------------------------
    Public Function GPIBPort_Close() As Boolean
        Dim result As Boolean = False

        Try

            ' If no device was ever opened, GpibDevice is Nothing, and the resulting
            ' NullReferenceException is shown and turned into False.
            GpibDevice.Dispose()
            result = True

        Catch ex As Exception
            MsgBox(ex.Message)
            result = False
        End Try
        Return result

    End Function

    ''----------------------------------------------------------------------------------------
    '''<summary>GPIBポートへのデータ送信</summary>
    '''<param name = "snddata">送信データ</param>
    ''----------------------------------------------------------------------------------------
    Public Function GPIBPort_SendData(snddata As String) As Boolean
        'snddata = デバイスに対するコマンド

        Dim result As Boolean = False

        Try
            'データ送信
            GpibDevice.Write(snddata)
            result = True

        Catch ex As Exception
            MsgBox(ex.Message)
            result = False
        End Try

        Return result
    End Function

    ''----------------------------------------------------------------------------------------
    '''<summary>GPIBポートからのデータ受信</summary>
    '''<param name = "rcvdata">受信データ</param>
    ''----------------------------------------------------------------------------------------
    Public Function GPIBPort_ReceiveData(ByRef rcvdata As String) As Boolean
        Dim result As Boolean = False
        Try
            ' Cleared first so that after a failed read the caller does not keep its earlier
            ' contents.
            rcvdata = ""
            'データ受信
            rcvdata = GpibDevice.ReadString()
            result = True

        Catch ex As Exception
            MsgBox(ex.Message)
            result = False
        End Try

        Return result
    End Function

End Module
