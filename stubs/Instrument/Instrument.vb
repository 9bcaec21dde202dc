' Stand-in for the IM3570 impedance analyzer the program drives: a TCP server on 127.0.0.1 that keeps
' every setting the program sets, answers its queries in the words the program maps back, and
' computes readings from a series R-L-C device under test.
' Command line:  mono Instrument.exe [port] [R=ohms] [L=henry] [C=farad]
'   port 3500 when none is given; the device R=100 L=1E-3 C=1E-6 unless given; C=0 means no capacitor
'   (a DC path). Example: mono Instrument.exe 3501 R=50 L=0 C=1E-9
' From tests: New InstrumentServer(0, 100, 0.001, 0.000001), Start(), Port (the real one), [Stop]().
Imports System.Globalization
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Module Program
    Sub Main(args As String())
        Dim port As Integer = 3500, r As Double = 100, l As Double = 0.001, c As Double = 0.000001
        For Each a As String In args
            Dim v As Double = If(a.Contains("="), Double.Parse(a.Substring(a.IndexOf("=") + 1), CultureInfo.InvariantCulture), 0)
            Select Case a.Split("="c)(0).ToUpper()
                Case "R" : r = v
                Case "L" : l = v
                Case "C" : c = v
                Case Else : port = CInt(a)
            End Select
        Next
        Dim server As New InstrumentServer(port, r, l, c)
        server.Start()
        Console.WriteLine("Instrument stand-in on 127.0.0.1:" & server.Port & " R=" & r & " L=" & l & " C=" & c)
        Thread.Sleep(Timeout.Infinite)
    End Sub
End Module

Public Class InstrumentServer
    Private Shared ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture
    Private Const P As String = "Z,Y,PHASE,RS,RP,CS,CP,D,G,X,LS,LP,Q,B,RDC,OFF"
    Private Const SP As String = "FAST,MEDIUM,SLOW,SLOW2"
    ' header|value after *RST (the Init routines of Variable_lib)|accepted words, or min:max of a number
    Private Shared ReadOnly Table() As String = {
        "MODE|LCR|LCR,ANALYZER,CONTINUOUS", "PAR1|Z|" & P, "PAR2|OFF|" & P, "PAR3|PHASE|" & P, "PAR4|OFF|" & P,
        "FREQ|1000|4:5E6", "LEV|V|V,CV,CC", "LEV:VOLT|1|0.005:5", "LEV:CVOLT|1|0.005:5", "LEV:CCURR|0.01|1E-5:0.1",
        "LIM|OFF|OFF,ON", "LIM:VOLT|5|0.005:5", "LIM:CURR|0.1|1E-5:0.1", "RANG:AUTO|ON|OFF,ON", "RANG|4|1:12",
        "RANG:LOWZ|OFF|OFF,ON", "SPEE|MEDIUM|" & SP, "TRIG|INTERNAL|INTERNAL,EXTERNAL", "AVER|1|1:256",
        "TRIG:DELAY|0|0:9999", "DCB|OFF|OFF,ON", "DCB:LEV|0|0:2.5",
        "DCR:LEV|V|V,CV,CC", "DCR:LEV:VOLT|1|0.005:5", "DCR:LEV:CVOLT|1|0.005:5", "DCR:LEV:CCURR|0.01|1E-5:0.1",
        "DCR:LIM|OFF|OFF,ON", "DCR:LIM:VOLT|2.5|0.005:5", "DCR:LIM:CURR|0.1|1E-5:0.1", "DCR:RANG:AUTO|ON|OFF,ON",
        "DCR:RANG|4|1:12", "DCR:RANG:LOWZ|OFF|OFF,ON", "DCR:SPEE|MEDIUM|" & SP, "DCR:AVER|1|1:256",
        "DCR:DEL|0.0003|0:9999", "DCR:ADJ|OFF|OFF,ON", "MEAS:VAL|0|0:255",
        "SWE:MAIN:SOUR|FREQUENCY|FREQUENCY,V,CV,CC", "SWE:TRIG|REPEAT|SEQUENTIAL,REPEAT,STEP",
        "SWE:DRAW|REAL|REAL,AFTER", "SWE:PDEL|0|0:9999", "LIST:STAR:STOP|1000,1000000|LIST",
        "LIST:CENT|500500,999000|LIST", "LIST:STAR:STEP|1000,4995|LIST", "LIST:INT|1000,0|LIST"}
    Private Shared ReadOnly Specs As Dictionary(Of String, String) = Table.ToDictionary(Function(t) t.Split("|"c)(0), Function(t) t.Split("|"c)(2))
    Private ReadOnly r, l, c As Double
    Private ReadOnly s As New Dictionary(Of String, String)
    Private ReadOnly clients As New List(Of TcpClient)
    Private listener As TcpListener
    Private esr As Integer

    Public ReadOnly Property Port As Integer

    Public Sub New(port As Integer, r As Double, l As Double, c As Double)
        _Port = port : Me.r = r : Me.l = l : Me.c = c
        Reset()
    End Sub

    Public Sub Start()
        listener = New TcpListener(IPAddress.Loopback, _Port)
        listener.Start()
        _Port = CType(listener.LocalEndpoint, IPEndPoint).Port
        Dim t As New Thread(AddressOf AcceptLoop) With {.IsBackground = True}
        t.Start()
    End Sub

    Public Sub [Stop]()
        listener.Stop()
        SyncLock clients
            For Each cl As TcpClient In clients
                cl.Close()
            Next
        End SyncLock
    End Sub

    Private Sub AcceptLoop()
        Try
            Do
                Dim cl As TcpClient = listener.AcceptTcpClient()
                SyncLock clients
                    clients.Add(cl)
                End SyncLock
                Dim t As New Thread(Sub() Serve(cl)) With {.IsBackground = True}
                t.Start()
            Loop
        Catch ex As Exception   ' the listener was stopped
        End Try
    End Sub

    ' One line (CR LF) may hold several commands split by ';'; each query is answered with one Write.
    Private Sub Serve(cl As TcpClient)
        Dim st As NetworkStream = cl.GetStream()
        Dim buf(4095) As Byte, line As String = "", n As Integer
        Try
            Do
                n = st.Read(buf, 0, buf.Length)
                If n = 0 Then Exit Do
                line &= Text.Encoding.ASCII.GetString(buf, 0, n)
                Dim k As Integer = line.IndexOf(vbLf)
                While k >= 0
                    For Each cmd As String In line.Substring(0, k).Replace(vbCr, "").Split(";"c)
                        Dim reply As String
                        SyncLock s
                            reply = Execute(cmd)
                        End SyncLock
                        If reply IsNot Nothing Then
                            Dim b() As Byte = Text.Encoding.ASCII.GetBytes(reply & vbCrLf)
                            st.Write(b, 0, b.Length)
                        End If
                    Next
                    line = line.Substring(k + 1)
                    k = line.IndexOf(vbLf)
                End While
            Loop
        Catch ex As Exception   ' the client went away or the server stopped
        End Try
        cl.Close()
        SyncLock clients
            clients.Remove(cl)
        End SyncLock
    End Sub

    Private Sub Reset()
        For Each t As String In Table
            s(t.Split("|"c)(0)) = t.Split("|"c)(1)
        Next
        s("n") = "201" : s("scale") = "LOG" : s("last") = "LIST:STAR:STOP"
    End Sub

    Private Function Execute(cmd As String) As String
        cmd = cmd.Trim()
        If cmd = "" Then Return Nothing
        Dim i As Integer = cmd.IndexOf(" "c)
        Dim h As String = If(i < 0, cmd, cmd.Substring(0, i)).ToUpper().TrimStart(":"c)
        Dim arg As String = If(i < 0, "", cmd.Substring(i + 1).Trim().ToUpper())
        Select Case h
            ' Always gives the same identity string. A real IEEE 488.2 instrument answers *IDN?
            ' with its own maker, model, serial number and firmware version.
            Case "*IDN?" : Return "BRILAVEL,IM3570,123456789,V1.00"
            Case "*RST" : Reset() : Return Nothing
            ' Accepted and ignored. On an IEEE 488.2 instrument *TRG fires a trigger, while here
            ' MEAS? computes a fresh reading on every query, whatever TRIG is set to.
            Case "*TRG", "GRAP:AUTO" : Return Nothing
            Case "*ESR?"
                i = esr : esr = 0
                Return i.ToString()
            Case "MEAS?" : Return If(s("MODE") = "ANALYZER", Sweep(), Reading())
            Case "MONI?" : Return Monitor()
        End Select
        Dim q As Boolean = h.EndsWith("?"), spec As String = Nothing
        h = h.TrimEnd("?"c)
        If Not Specs.TryGetValue(h, spec) OrElse q <> (arg = "") Then
            esr = esr Or 32
        ElseIf q Then
            Return s(h) & If(spec = "LIST", "," & s("n") & If(h = "LIST:STAR:STOP", "," & s("scale"), ""), "")
        ElseIf spec = "LIST" Then
            SetList(h, arg)
        ElseIf spec.Contains(":") Then
            Dim v As Double
            If Not Double.TryParse(arg, NumberStyles.Float, Inv, v) Then
                esr = esr Or 32
            ElseIf Not InRange(h, v) Then
                esr = esr Or 16
            Else
                s(h) = v.ToString(Inv)
            End If
        ElseIf spec.Split(","c).Contains(arg) Then
            s(h) = arg
        Else
            esr = esr Or 32
        End If
        Return Nothing
    End Function

    Private Function InRange(h As String, v As Double) As Boolean
        Dim m() As String = Specs(h).Split(":"c)
        Return v >= Double.Parse(m(0), Inv) AndAlso v <= Double.Parse(m(1), Inv)
    End Function

    ' :LIST:STAR:STOP a,b,n,LOG|LINEAR  :LIST:CENT c,span,n  :LIST:STAR:STEP a,step,n  :LIST:INT point,interval,n
    Private Sub SetList(h As String, arg As String)
        Dim f() As String = arg.Split(","c), v(2) As Double
        If f.Length <> If(h = "LIST:STAR:STOP", 4, 3) OrElse (f.Length = 4 AndAlso f(3) <> "LOG" AndAlso f(3) <> "LINEAR") Then esr = esr Or 32 : Return
        For i As Integer = 0 To 2
            If Not Double.TryParse(f(i), NumberStyles.Float, Inv, v(i)) Then esr = esr Or 32 : Return
        Next
        Dim src As String = {"FREQ", "LEV:VOLT", "LEV:CVOLT", "LEV:CCURR"}(Array.IndexOf({"FREQUENCY", "V", "CV", "CC"}, s("SWE:MAIN:SOUR")))
        If v(2) < 2 OrElse v(2) > 801 OrElse v(2) <> Math.Floor(v(2)) OrElse (h = "LIST:INT" AndAlso v(1) < 0) OrElse
            Not Points(h, v(0), v(1), CInt(v(2)), f.Last()).All(Function(x) InRange(src, x)) Then esr = esr Or 16 : Return
        s(h) = v(0).ToString(Inv) & "," & v(1).ToString(Inv)
        s("n") = v(2).ToString(Inv) : s("last") = h
        If f.Length = 4 Then s("scale") = f(3)
    End Sub

    Private Function Points(h As String, a As Double, b As Double, n As Integer, scale As String) As Double()
        Dim p(n - 1) As Double
        For i As Integer = 0 To n - 1
            Dim t As Double = i / (n - 1)
            Select Case h
                Case "LIST:STAR:STOP" : p(i) = If(scale = "LOG", a * (b / a) ^ t, a + (b - a) * t)
                Case "LIST:CENT" : p(i) = a + b * (t - 0.5)
                Case "LIST:STAR:STEP" : p(i) = a + b * i
                Case Else : p(i) = a
            End Select
        Next
        Return p
    End Function

    ' Readings of the series R-L-C device at frequency f; RDC is an open when there is a capacitor.
    Private Function Calc(p As String, f As Double) As Double
        Dim w As Double = 2 * Math.PI * f
        Dim x As Double = w * l - If(c > 0, 1 / (w * c), 0.0)
        Dim z2 As Double = r * r + x * x
        Select Case p
            Case "Z" : Return Math.Sqrt(z2)
            Case "Y" : Return 1 / Math.Sqrt(z2)
            Case "PHASE" : Return Math.Atan2(x, r) * 180 / Math.PI
            Case "RS" : Return r
            Case "RP" : Return z2 / r
            Case "CS" : Return -1 / (w * x)
            Case "CP" : Return -x / (w * z2)
            Case "D" : Return r / Math.Abs(x)
            Case "G" : Return r / z2
            Case "X" : Return x
            Case "LS" : Return x / w
            Case "LP" : Return z2 / (w * x)
            Case "Q" : Return Math.Abs(x) / r
            Case "B" : Return -x / z2
            Case Else : Return If(c > 0, Double.PositiveInfinity, r)
        End Select
    End Function

    ' LCR :MEAS?: AC status if an AC parameter is on, DC status if RDC is on (7 = overflow), then the
    ' values of PAR1..PAR4 that are not OFF.
    Private Function Reading() As String
        Dim ps As List(Of String) = {"PAR1", "PAR2", "PAR3", "PAR4"}.Select(Function(k) s(k)).Where(Function(p) p <> "OFF").ToList()
        Dim v As List(Of Double) = ps.Select(Function(p) Calc(p, Double.Parse(s("FREQ"), Inv))).ToList()
        Dim out As New List(Of String)
        For Each dc As Boolean In {False, True}
            Dim idx As IEnumerable(Of Integer) = Enumerable.Range(0, ps.Count).Where(Function(i) (ps(i) = "RDC") = dc).ToList()
            If idx.Any() Then out.Add(If(idx.Any(Function(i) Double.IsInfinity(v(i)) OrElse Double.IsNaN(v(i))), "7", "0"))
        Next
        Return String.Join(",", out.Concat(v.Select(AddressOf Eng)))
    End Function

    ' ANALYZER :MEAS?: per sweep point the source value, PAR1 unless OFF, PAR3 unless OFF.
    Private Function Sweep() As String
        Dim f() As String = s(s("last")).Split(","c), out As New List(Of String)
        For Each x As Double In Points(s("last"), Double.Parse(f(0), Inv), Double.Parse(f(1), Inv), CInt(s("n")), s("scale"))
            Dim fr As Double = If(s("SWE:MAIN:SOUR") = "FREQUENCY", x, Double.Parse(s("FREQ"), Inv))
            out.Add(Eng(x))
            If s("PAR1") <> "OFF" Then out.Add(Eng(Calc(s("PAR1"), fr)))
            If s("PAR3") <> "OFF" Then out.Add(Eng(Calc(s("PAR3"), fr)))
        Next
        Return String.Join(",", out)
    End Function

    ' :MONI?: AC V, AC I, DC V, DC I.
    Private Function Monitor() As String
        Dim z As Double = Calc("Z", Double.Parse(s("FREQ"), Inv)), vac, iac As Double
        If s("LEV") = "CC" Then
            iac = Double.Parse(s("LEV:CCURR"), Inv) : vac = iac * z
        Else
            vac = Double.Parse(s(If(s("LEV") = "V", "LEV:VOLT", "LEV:CVOLT")), Inv) : iac = vac / z
        End If
        Dim vdc As Double = If(s("DCB") = "ON", Double.Parse(s("DCB:LEV"), Inv), 0.0)
        Return String.Join(",", {vac, iac, vdc, If(c > 0, 0.0, vdc / r)}.Select(AddressOf Eng))
    End Function

    ' Engineering notation, 6 digits, a sign place and an exponent that is a multiple of 3 (E-18..E+15),
    ' e.g. " 1.59155E+03", "-89.9640E+00"; an overflow gives " 9999999E+28".
    Private Shared Function Eng(v As Double) As String
        If Double.IsNaN(v) OrElse Double.IsInfinity(v) Then Return " 9999999E+28"
        Dim t As String = Math.Abs(v).ToString("E5", Inv)
        Dim x As Integer = Integer.Parse(t.Substring(8), Inv)
        If x > 17 Then Return " 9999999E+28"
        If x < -18 Then Return " 0.00000E+00"
        Dim e As Integer = CInt(Math.Floor(x / 3.0)) * 3
        Return If(v < 0, "-", " ") & (t(0) & t.Substring(2, 5)).Insert(x - e + 1, ".") & "E" & If(e < 0, "-", "+") & Math.Abs(e).ToString("00")
    End Function
End Class
