Imports System.Reflection

' Starts the program as Global.IM3570SampleApplication.My.MyApplication does (its Startup handler, then the default Form_Main),
' with the instrument stand-in on a free loopback port.
Public Module TestProgram
    Public Instrument As Instrument.InstrumentServer

    Public Function StartInstrument(Optional r As Double = 100, Optional l As Double = 0.001, Optional c As Double = 0.000001) As Integer
        Instrument = New Instrument.InstrumentServer(0, r, l, c)
        Instrument.Start()
        Return Instrument.Port
    End Function

    Public Sub StopInstrument()
        If Instrument IsNot Nothing Then Instrument.Stop()
        Instrument = Nothing
    End Sub

    ''' <summary>Sends a line to the instrument stand-in on a link of its own; returns the reply when it ends in a query.</summary>
    Public Function Ask(line As String) As String
        Using client As New Net.Sockets.TcpClient("127.0.0.1", Instrument.Port), reader As New IO.StreamReader(client.GetStream())
            Dim bytes = Text.Encoding.ASCII.GetBytes(line & vbCrLf)
            client.GetStream().Write(bytes, 0, bytes.Length)
            Return If(line.EndsWith("?"), reader.ReadLine(), Nothing)
        End Using
    End Function

    ''' <summary>The program's start on the UI thread: Startup handler, then the main window shown.</summary>
    Public Function StartMain() As Form_Main
        Dim app As New Global.IM3570SampleApplication.My.MyApplication()
        GetType(Global.IM3570SampleApplication.My.MyApplication).GetMethod("MyApplication_Startup", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(app, {app, Nothing})
        Dim main As Form_Main = Global.IM3570SampleApplication.My.MyProject.Forms.Form_Main
        main.Show()
        Application.DoEvents()
        Return main
    End Function

    ''' <summary>Chooses LAN in the main window, pointed at the instrument stand-in.</summary>
    Public Function StartMainOnLan() As Form_Main
        Dim main = StartMain()
        main.Rbtn_LAN.Checked = True
        main.Tbx_LAN_address.Text = "127.0.0.1"
        main.Tbx_LAN_port.Text = CStr(Instrument.Port)
        Return main
    End Function

    ''' <summary>Calls a form's private member (a handler or routine) by name.</summary>
    Public Function CallPrivate(target As Object, name As String, ParamArray args() As Object) As Object
        Return target.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.Public).Invoke(target, args)
    End Function
End Module
