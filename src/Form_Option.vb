''' <summary>
''' Lets the user pick the UI language. On load, it checks the radio button that matches the saved
''' Language setting, and any unknown value falls back to the automatic choice. OK maps the checked
''' button back to a setting string and saves it only if it differs from the stored one.
''' </summary>
Public Class Form_Option
    Private Sub Form_Option_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.icon

        If My.Settings.Language = "AUTO" Then
            Me.Rbtn_Lang_auto.Checked = True
        ElseIf My.Settings.Language = "ja-JP" Then
            Me.Rbtn_Lang_ja.Checked = True
        ElseIf My.Settings.Language = "en-US" Then
            Me.Rbtn_Lang_en.Checked = True
        Else
            ' Any unrecognised saved value is shown as automatic, so the form never opens with no
            ' language selected.
            Me.Rbtn_Lang_auto.Checked = True
        End If
    End Sub

    Private Sub Btn_Option_OK_Click(sender As System.Object, e As System.EventArgs) Handles Btn_Option_OK.Click
        Dim language As String = ""

        If Me.Rbtn_Lang_auto.Checked = True Then
            language = "AUTO"
        ElseIf Me.Rbtn_Lang_ja.Checked = True Then
            language = "ja-JP"
        ElseIf Me.Rbtn_Lang_en.Checked = True Then
            language = "en-US"
        Else
            language = "AUTO"
        End If

        ' Only a changed choice shows the LangChange message and is saved; confirming the current
        ' choice just closes the form.
        If (language <> My.Settings.Language) Then
            MsgBox(My.Resources.LangChange)
            My.Settings.Language = language
            My.Settings.Save()
        End If

        Me.Close()
    End Sub

    Private Sub Btn_Option_Cancel_Click(sender As System.Object, e As System.EventArgs) Handles Btn_Option_Cancel.Click
        ' Cancel discards any radio change because nothing is written to the settings.
        Me.Close()
    End Sub
End Class
