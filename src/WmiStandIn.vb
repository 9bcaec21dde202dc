#If NOT_WINDOWS Then
' Stand-in for the WMI service that Form_Main.GetUseComNo reaches through GetObject("winmgmts:..."):
' Mono's runtime cannot bind a moniker, so this GetObject answers "winmgmts:" itself and hands every
' other call on to Interaction.GetObject (with "" for an omitted path: Mono's GetObject(Nothing, class)
' always fails, GetObject("", class) finds the running object). Its ExecQuery lists the serial devices that the serial-line
' script (stubs/serial-lines.sh) wrote to serial-devices.txt in the working directory, one
' "Name<TAB>PNPDeviceID" a line; no file means no serial device.
Module WmiStandIn
    Public Function GetObject(Optional PathName As String = "", Optional [Class] As String = Nothing) As Object
        If PathName IsNot Nothing AndAlso PathName.StartsWith("winmgmts:") Then
            Return New WmiService()
        End If
        Return Interaction.GetObject(PathName, [Class])
    End Function
End Module

Public Class WmiService
    Public Function ExecQuery(query As String) As Object
        Dim items As New List(Of WmiSerialDevice)
        If IO.File.Exists("serial-devices.txt") Then
            For Each line As String In IO.File.ReadAllLines("serial-devices.txt")
                Dim fields() As String = line.Split(ControlChars.Tab)
                If fields.Length = 2 Then items.Add(New WmiSerialDevice With {.Name = fields(0), .PNPDeviceID = fields(1)})
            Next
        End If
        Return items
    End Function
End Class

Public Class WmiSerialDevice
    Public Property Name As String
    Public Property PNPDeviceID As String
End Class
#End If
