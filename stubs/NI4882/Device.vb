' Stand-in for the GPIB board driver's Device class (NI-488.2), written from the program's callers in
' GPIB.vb. There is no GPIB board here: the "bus" is a TCP link to the instrument stand-in at the
' host:port given in the environment variable IM3570_GPIB (e.g. 127.0.0.1:3500). Without it the
' constructor fails as on a PC that has no GPIB board.
Imports System.Net.Sockets

Namespace NationalInstruments.NI4882
    Public Class Device
        Implements IDisposable

        Private client As TcpClient

        Public Sub New(boardNumber As Integer, primaryAddress As Byte, secondaryAddress As Byte)
            Dim target As String = Environment.GetEnvironmentVariable("IM3570_GPIB")
            If String.IsNullOrEmpty(target) Then
                Throw New InvalidOperationException("GPIB board " & boardNumber & " is not present.")
            End If
            Dim parts() As String = target.Split(":"c)
            client = New TcpClient(parts(0), Integer.Parse(parts(1)))
            client.ReceiveTimeout = 3000
        End Sub

        Public Sub Write(data As String)
            Dim bytes() As Byte = Text.Encoding.ASCII.GetBytes(data)
            client.GetStream().Write(bytes, 0, bytes.Length)
        End Sub

        ' Reads one reply up to and including its line feed (a timeout throws, as on the bus).
        Public Function ReadString() As String
            Dim reply As New Text.StringBuilder()
            Dim b As Integer
            Do
                b = client.GetStream().ReadByte()
                If b < 0 Then Exit Do
                reply.Append(ChrW(b))
            Loop Until b = 10
            Return reply.ToString()
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            client.Close()
        End Sub
    End Class
End Namespace
