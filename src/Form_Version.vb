''' <summary>
''' Version dialog that takes the application icon on load and closes on OK.
''' </summary>
Public Class Form_Version
    Private Sub Form_Version_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.icon
    End Sub

    Private Sub Btn_OK_Click(sender As System.Object, e As System.EventArgs) Handles Btn_OK.Click
        Me.Close()
    End Sub
End Class
