''' <summary>
''' Gives callers interface-neutral send, receive and combined send-receive functions. They forward
''' straight to Form_Main's SendData, ReceiveData and SendAndReceiveData and return their Boolean
''' result unchanged. Form_Main decides whether GPIB or another link carries the data, so callers
''' need not know which interface is open. ReadData and WriteReadData pass rcvdata by reference, so
''' the reply Form_Main writes lands in the caller's variable. The timeout argument is passed on
''' untouched, and its meaning and units are set by SendAndReceiveData.
''' </summary>
Module InterfaceLib
    ''----------------------------------------------------------------------------------------
    '''<summary>インターフェース(GPIBもしくはLAN)へ送信</summary>
    '''<param name = "snddata">送信データ</param>
    '''<return>True:送信成功,False:送信失敗</return>
    ''----------------------------------------------------------------------------------------
    Public Function WriteData(ByVal snddata As String)
        'True：データの送信成功時、False：データの送信失敗時
        Dim result As Boolean = False

        result = Form_Main.SendData(snddata)

        Return result
    End Function

    ''----------------------------------------------------------------------------------------
    '''<summary>インターフェース(GPIBもしくはLAN)から受信</summary>
    '''<param name = "rcvdata">受信データ</param>
    '''<return>True:受信成功,False:受信失敗</return>
    ''----------------------------------------------------------------------------------------
    Public Function ReadData(ByRef rcvdata As String)
        'True:データの受信成功時, False：データの受信失敗時
        Dim result As Boolean = False

        result = Form_Main.ReceiveData(rcvdata)

        Return result
    End Function

    ''----------------------------------------------------------------------------------------
    '''<summary>インターフェース(GPIBもしくはLAN)への送受信</summary>
    '''<param name = "snddata">送信データ</param>
    '''<param name = "rcvdata">受信データ</param>
    '''<param name = "timeout">送受信処理遅延</param>
    '''<return>True:受信成功,False:受信失敗</return>
    ''----------------------------------------------------------------------------------------
    Public Function WriteReadData(ByVal snddata As String, ByRef rcvdata As String, timeout As Integer)
        'True:データの受信成功時, False：データの受信失敗時
        Dim result As Boolean = False

        result = Form_Main.SendAndReceiveData(snddata, rcvdata, timeout)

        Return result
    End Function
End Module
