''' <summary>
''' Shows four combo boxes preset from Variable.para entries 0 to 3, and on OK hands their selected
''' indexes, in the same order, to SetParameter before closing.
''' </summary>
Public Class Form_LCR_Parameter

    Private Sub Form_LCR_Parameter_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.icon

        ' Each stored value must be -1 or a valid item index, or setting SelectedIndex throws.
        Cbx_LCR_Parameter1.SelectedIndex = Variable.para(0)
        Cbx_LCR_Parameter2.SelectedIndex = Variable.para(1)
        Cbx_LCR_Parameter3.SelectedIndex = Variable.para(2)
        Cbx_LCR_Parameter4.SelectedIndex = Variable.para(3)

    End Sub


    Private Sub Btn_LCR_para_OK_Click(sender As Object, e As EventArgs) Handles Btn_LCR_para_OK.Click
        SetParameter(Cbx_LCR_Parameter1.SelectedIndex, Cbx_LCR_Parameter2.SelectedIndex, Cbx_LCR_Parameter3.SelectedIndex, Cbx_LCR_Parameter4.SelectedIndex)

        Me.Close()
    End Sub

    Private Sub Btn_LCR_para_Cancel_Click(sender As Object, e As EventArgs) Handles Btn_LCR_para_Cancel.Click
        ' Closes without calling SetParameter, so the selections are discarded.
        Me.Close()
    End Sub
End Class
