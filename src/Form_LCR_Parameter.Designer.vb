<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_LCR_Parameter
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_LCR_Parameter))
        Me.Cbx_LCR_Parameter1 = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Cbx_LCR_Parameter2 = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Cbx_LCR_Parameter3 = New System.Windows.Forms.ComboBox()
        Me.Cbx_LCR_Parameter4 = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Btn_LCR_para_Cancel = New System.Windows.Forms.Button()
        Me.Btn_LCR_para_OK = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Cbx_LCR_Parameter1
        '
        resources.ApplyResources(Me.Cbx_LCR_Parameter1, "Cbx_LCR_Parameter1")
        Me.Cbx_LCR_Parameter1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cbx_LCR_Parameter1.FormattingEnabled = True
        Me.Cbx_LCR_Parameter1.Items.AddRange(New Object() {resources.GetString("Cbx_LCR_Parameter1.Items"), resources.GetString("Cbx_LCR_Parameter1.Items1"), resources.GetString("Cbx_LCR_Parameter1.Items2"), resources.GetString("Cbx_LCR_Parameter1.Items3"), resources.GetString("Cbx_LCR_Parameter1.Items4"), resources.GetString("Cbx_LCR_Parameter1.Items5"), resources.GetString("Cbx_LCR_Parameter1.Items6"), resources.GetString("Cbx_LCR_Parameter1.Items7"), resources.GetString("Cbx_LCR_Parameter1.Items8"), resources.GetString("Cbx_LCR_Parameter1.Items9"), resources.GetString("Cbx_LCR_Parameter1.Items10"), resources.GetString("Cbx_LCR_Parameter1.Items11"), resources.GetString("Cbx_LCR_Parameter1.Items12"), resources.GetString("Cbx_LCR_Parameter1.Items13"), resources.GetString("Cbx_LCR_Parameter1.Items14"), resources.GetString("Cbx_LCR_Parameter1.Items15")})
        Me.Cbx_LCR_Parameter1.Name = "Cbx_LCR_Parameter1"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Cbx_LCR_Parameter2
        '
        resources.ApplyResources(Me.Cbx_LCR_Parameter2, "Cbx_LCR_Parameter2")
        Me.Cbx_LCR_Parameter2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cbx_LCR_Parameter2.FormattingEnabled = True
        Me.Cbx_LCR_Parameter2.Items.AddRange(New Object() {resources.GetString("Cbx_LCR_Parameter2.Items"), resources.GetString("Cbx_LCR_Parameter2.Items1"), resources.GetString("Cbx_LCR_Parameter2.Items2"), resources.GetString("Cbx_LCR_Parameter2.Items3"), resources.GetString("Cbx_LCR_Parameter2.Items4"), resources.GetString("Cbx_LCR_Parameter2.Items5"), resources.GetString("Cbx_LCR_Parameter2.Items6"), resources.GetString("Cbx_LCR_Parameter2.Items7"), resources.GetString("Cbx_LCR_Parameter2.Items8"), resources.GetString("Cbx_LCR_Parameter2.Items9"), resources.GetString("Cbx_LCR_Parameter2.Items10"), resources.GetString("Cbx_LCR_Parameter2.Items11"), resources.GetString("Cbx_LCR_Parameter2.Items12"), resources.GetString("Cbx_LCR_Parameter2.Items13"), resources.GetString("Cbx_LCR_Parameter2.Items14"), resources.GetString("Cbx_LCR_Parameter2.Items15")})
        Me.Cbx_LCR_Parameter2.Name = "Cbx_LCR_Parameter2"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'Cbx_LCR_Parameter3
        '
        resources.ApplyResources(Me.Cbx_LCR_Parameter3, "Cbx_LCR_Parameter3")
        Me.Cbx_LCR_Parameter3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cbx_LCR_Parameter3.FormattingEnabled = True
        Me.Cbx_LCR_Parameter3.Items.AddRange(New Object() {resources.GetString("Cbx_LCR_Parameter3.Items"), resources.GetString("Cbx_LCR_Parameter3.Items1"), resources.GetString("Cbx_LCR_Parameter3.Items2"), resources.GetString("Cbx_LCR_Parameter3.Items3"), resources.GetString("Cbx_LCR_Parameter3.Items4"), resources.GetString("Cbx_LCR_Parameter3.Items5"), resources.GetString("Cbx_LCR_Parameter3.Items6"), resources.GetString("Cbx_LCR_Parameter3.Items7"), resources.GetString("Cbx_LCR_Parameter3.Items8"), resources.GetString("Cbx_LCR_Parameter3.Items9"), resources.GetString("Cbx_LCR_Parameter3.Items10"), resources.GetString("Cbx_LCR_Parameter3.Items11"), resources.GetString("Cbx_LCR_Parameter3.Items12"), resources.GetString("Cbx_LCR_Parameter3.Items13"), resources.GetString("Cbx_LCR_Parameter3.Items14"), resources.GetString("Cbx_LCR_Parameter3.Items15")})
        Me.Cbx_LCR_Parameter3.Name = "Cbx_LCR_Parameter3"
        '
        'Cbx_LCR_Parameter4
        '
        resources.ApplyResources(Me.Cbx_LCR_Parameter4, "Cbx_LCR_Parameter4")
        Me.Cbx_LCR_Parameter4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cbx_LCR_Parameter4.FormattingEnabled = True
        Me.Cbx_LCR_Parameter4.Items.AddRange(New Object() {resources.GetString("Cbx_LCR_Parameter4.Items"), resources.GetString("Cbx_LCR_Parameter4.Items1"), resources.GetString("Cbx_LCR_Parameter4.Items2"), resources.GetString("Cbx_LCR_Parameter4.Items3"), resources.GetString("Cbx_LCR_Parameter4.Items4"), resources.GetString("Cbx_LCR_Parameter4.Items5"), resources.GetString("Cbx_LCR_Parameter4.Items6"), resources.GetString("Cbx_LCR_Parameter4.Items7"), resources.GetString("Cbx_LCR_Parameter4.Items8"), resources.GetString("Cbx_LCR_Parameter4.Items9"), resources.GetString("Cbx_LCR_Parameter4.Items10"), resources.GetString("Cbx_LCR_Parameter4.Items11"), resources.GetString("Cbx_LCR_Parameter4.Items12"), resources.GetString("Cbx_LCR_Parameter4.Items13"), resources.GetString("Cbx_LCR_Parameter4.Items14"), resources.GetString("Cbx_LCR_Parameter4.Items15")})
        Me.Cbx_LCR_Parameter4.Name = "Cbx_LCR_Parameter4"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'Btn_LCR_para_Cancel
        '
        resources.ApplyResources(Me.Btn_LCR_para_Cancel, "Btn_LCR_para_Cancel")
        Me.Btn_LCR_para_Cancel.Name = "Btn_LCR_para_Cancel"
        Me.Btn_LCR_para_Cancel.UseVisualStyleBackColor = True
        '
        'Btn_LCR_para_OK
        '
        resources.ApplyResources(Me.Btn_LCR_para_OK, "Btn_LCR_para_OK")
        Me.Btn_LCR_para_OK.Name = "Btn_LCR_para_OK"
        Me.Btn_LCR_para_OK.UseVisualStyleBackColor = True
        '
        'Form_LCR_Parameter
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ControlBox = False
        Me.Controls.Add(Me.Btn_LCR_para_OK)
        Me.Controls.Add(Me.Btn_LCR_para_Cancel)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Cbx_LCR_Parameter4)
        Me.Controls.Add(Me.Cbx_LCR_Parameter3)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Cbx_LCR_Parameter2)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Cbx_LCR_Parameter1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form_LCR_Parameter"
        Me.ShowInTaskbar = False
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Cbx_LCR_Parameter1 As ComboBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Cbx_LCR_Parameter2 As ComboBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Cbx_LCR_Parameter3 As ComboBox
    Friend WithEvents Cbx_LCR_Parameter4 As ComboBox
    Friend WithEvents Label4 As Label
    Friend WithEvents Btn_LCR_para_Cancel As Button
    Friend WithEvents Btn_LCR_para_OK As Button
End Class
