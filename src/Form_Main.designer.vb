<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Main
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_Main))
        Me.Gbx_Interface = New System.Windows.Forms.GroupBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Btn_update = New System.Windows.Forms.Button()
        Me.Tbx_LAN_port = New System.Windows.Forms.TextBox()
        Me.Tbx_LAN_address = New System.Windows.Forms.TextBox()
        Me.Cbx_USB_port = New System.Windows.Forms.ComboBox()
        Me.Cbx_GPIB_address = New System.Windows.Forms.ComboBox()
        Me.Cbx_RS_speed = New System.Windows.Forms.ComboBox()
        Me.Cbx_RS_port = New System.Windows.Forms.ComboBox()
        Me.Rbtn_USB = New System.Windows.Forms.RadioButton()
        Me.Rbtn_LAN = New System.Windows.Forms.RadioButton()
        Me.Rbtn_GPIB = New System.Windows.Forms.RadioButton()
        Me.Rbtn_RS = New System.Windows.Forms.RadioButton()
        Me.Btn_LCR = New System.Windows.Forms.Button()
        Me.Btn_Analyzer = New System.Windows.Forms.Button()
        Me.Gbx_mode = New System.Windows.Forms.GroupBox()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ファイルToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.終了ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OptionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ヘルプToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.バージョン情報ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Btn_LCR_meascancel = New System.Windows.Forms.Button()
        Me.Gbx_Interface.SuspendLayout()
        Me.Gbx_mode.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Gbx_Interface
        '
        resources.ApplyResources(Me.Gbx_Interface, "Gbx_Interface")
        Me.Gbx_Interface.Controls.Add(Me.Label6)
        Me.Gbx_Interface.Controls.Add(Me.Label5)
        Me.Gbx_Interface.Controls.Add(Me.Label4)
        Me.Gbx_Interface.Controls.Add(Me.Label3)
        Me.Gbx_Interface.Controls.Add(Me.Label2)
        Me.Gbx_Interface.Controls.Add(Me.Label1)
        Me.Gbx_Interface.Controls.Add(Me.Btn_update)
        Me.Gbx_Interface.Controls.Add(Me.Tbx_LAN_port)
        Me.Gbx_Interface.Controls.Add(Me.Tbx_LAN_address)
        Me.Gbx_Interface.Controls.Add(Me.Cbx_USB_port)
        Me.Gbx_Interface.Controls.Add(Me.Cbx_GPIB_address)
        Me.Gbx_Interface.Controls.Add(Me.Cbx_RS_speed)
        Me.Gbx_Interface.Controls.Add(Me.Cbx_RS_port)
        Me.Gbx_Interface.Controls.Add(Me.Rbtn_USB)
        Me.Gbx_Interface.Controls.Add(Me.Rbtn_LAN)
        Me.Gbx_Interface.Controls.Add(Me.Rbtn_GPIB)
        Me.Gbx_Interface.Controls.Add(Me.Rbtn_RS)
        Me.Gbx_Interface.Name = "Gbx_Interface"
        Me.Gbx_Interface.TabStop = False
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Btn_update
        '
        resources.ApplyResources(Me.Btn_update, "Btn_update")
        Me.Btn_update.Name = "Btn_update"
        Me.Btn_update.UseVisualStyleBackColor = True
        '
        'Tbx_LAN_port
        '
        resources.ApplyResources(Me.Tbx_LAN_port, "Tbx_LAN_port")
        Me.Tbx_LAN_port.Name = "Tbx_LAN_port"
        '
        'Tbx_LAN_address
        '
        resources.ApplyResources(Me.Tbx_LAN_address, "Tbx_LAN_address")
        Me.Tbx_LAN_address.Name = "Tbx_LAN_address"
        '
        'Cbx_USB_port
        '
        resources.ApplyResources(Me.Cbx_USB_port, "Cbx_USB_port")
        Me.Cbx_USB_port.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cbx_USB_port.FormattingEnabled = True
        Me.Cbx_USB_port.Name = "Cbx_USB_port"
        '
        'Cbx_GPIB_address
        '
        resources.ApplyResources(Me.Cbx_GPIB_address, "Cbx_GPIB_address")
        Me.Cbx_GPIB_address.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cbx_GPIB_address.FormattingEnabled = True
        Me.Cbx_GPIB_address.Items.AddRange(New Object() {resources.GetString("Cbx_GPIB_address.Items"), resources.GetString("Cbx_GPIB_address.Items1"), resources.GetString("Cbx_GPIB_address.Items2"), resources.GetString("Cbx_GPIB_address.Items3"), resources.GetString("Cbx_GPIB_address.Items4"), resources.GetString("Cbx_GPIB_address.Items5"), resources.GetString("Cbx_GPIB_address.Items6"), resources.GetString("Cbx_GPIB_address.Items7"), resources.GetString("Cbx_GPIB_address.Items8"), resources.GetString("Cbx_GPIB_address.Items9"), resources.GetString("Cbx_GPIB_address.Items10"), resources.GetString("Cbx_GPIB_address.Items11"), resources.GetString("Cbx_GPIB_address.Items12"), resources.GetString("Cbx_GPIB_address.Items13"), resources.GetString("Cbx_GPIB_address.Items14"), resources.GetString("Cbx_GPIB_address.Items15"), resources.GetString("Cbx_GPIB_address.Items16"), resources.GetString("Cbx_GPIB_address.Items17"), resources.GetString("Cbx_GPIB_address.Items18"), resources.GetString("Cbx_GPIB_address.Items19"), resources.GetString("Cbx_GPIB_address.Items20"), resources.GetString("Cbx_GPIB_address.Items21"), resources.GetString("Cbx_GPIB_address.Items22"), resources.GetString("Cbx_GPIB_address.Items23"), resources.GetString("Cbx_GPIB_address.Items24"), resources.GetString("Cbx_GPIB_address.Items25"), resources.GetString("Cbx_GPIB_address.Items26"), resources.GetString("Cbx_GPIB_address.Items27"), resources.GetString("Cbx_GPIB_address.Items28"), resources.GetString("Cbx_GPIB_address.Items29"), resources.GetString("Cbx_GPIB_address.Items30")})
        Me.Cbx_GPIB_address.Name = "Cbx_GPIB_address"
        '
        'Cbx_RS_speed
        '
        resources.ApplyResources(Me.Cbx_RS_speed, "Cbx_RS_speed")
        Me.Cbx_RS_speed.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cbx_RS_speed.FormattingEnabled = True
        Me.Cbx_RS_speed.Items.AddRange(New Object() {resources.GetString("Cbx_RS_speed.Items"), resources.GetString("Cbx_RS_speed.Items1"), resources.GetString("Cbx_RS_speed.Items2"), resources.GetString("Cbx_RS_speed.Items3")})
        Me.Cbx_RS_speed.Name = "Cbx_RS_speed"
        '
        'Cbx_RS_port
        '
        resources.ApplyResources(Me.Cbx_RS_port, "Cbx_RS_port")
        Me.Cbx_RS_port.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cbx_RS_port.FormattingEnabled = True
        Me.Cbx_RS_port.Name = "Cbx_RS_port"
        '
        'Rbtn_USB
        '
        resources.ApplyResources(Me.Rbtn_USB, "Rbtn_USB")
        Me.Rbtn_USB.Name = "Rbtn_USB"
        Me.Rbtn_USB.TabStop = True
        Me.Rbtn_USB.UseVisualStyleBackColor = True
        '
        'Rbtn_LAN
        '
        resources.ApplyResources(Me.Rbtn_LAN, "Rbtn_LAN")
        Me.Rbtn_LAN.Name = "Rbtn_LAN"
        Me.Rbtn_LAN.TabStop = True
        Me.Rbtn_LAN.UseVisualStyleBackColor = True
        '
        'Rbtn_GPIB
        '
        resources.ApplyResources(Me.Rbtn_GPIB, "Rbtn_GPIB")
        Me.Rbtn_GPIB.Name = "Rbtn_GPIB"
        Me.Rbtn_GPIB.TabStop = True
        Me.Rbtn_GPIB.UseVisualStyleBackColor = True
        '
        'Rbtn_RS
        '
        resources.ApplyResources(Me.Rbtn_RS, "Rbtn_RS")
        Me.Rbtn_RS.Name = "Rbtn_RS"
        Me.Rbtn_RS.TabStop = True
        Me.Rbtn_RS.UseVisualStyleBackColor = True
        '
        'Btn_LCR
        '
        resources.ApplyResources(Me.Btn_LCR, "Btn_LCR")
        Me.Btn_LCR.Name = "Btn_LCR"
        Me.Btn_LCR.UseVisualStyleBackColor = True
        '
        'Btn_Analyzer
        '
        resources.ApplyResources(Me.Btn_Analyzer, "Btn_Analyzer")
        Me.Btn_Analyzer.Name = "Btn_Analyzer"
        Me.Btn_Analyzer.UseVisualStyleBackColor = True
        '
        'Gbx_mode
        '
        resources.ApplyResources(Me.Gbx_mode, "Gbx_mode")
        Me.Gbx_mode.Controls.Add(Me.Btn_Analyzer)
        Me.Gbx_mode.Controls.Add(Me.Btn_LCR)
        Me.Gbx_mode.Name = "Gbx_mode"
        Me.Gbx_mode.TabStop = False
        '
        'MenuStrip1
        '
        resources.ApplyResources(Me.MenuStrip1, "MenuStrip1")
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ファイルToolStripMenuItem, Me.ToolToolStripMenuItem, Me.ヘルプToolStripMenuItem})
        Me.MenuStrip1.Name = "MenuStrip1"
        '
        'ファイルToolStripMenuItem
        '
        resources.ApplyResources(Me.ファイルToolStripMenuItem, "ファイルToolStripMenuItem")
        Me.ファイルToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.終了ToolStripMenuItem})
        Me.ファイルToolStripMenuItem.Name = "ファイルToolStripMenuItem"
        '
        '終了ToolStripMenuItem
        '
        resources.ApplyResources(Me.終了ToolStripMenuItem, "終了ToolStripMenuItem")
        Me.終了ToolStripMenuItem.Name = "終了ToolStripMenuItem"
        '
        'ToolToolStripMenuItem
        '
        resources.ApplyResources(Me.ToolToolStripMenuItem, "ToolToolStripMenuItem")
        Me.ToolToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OptionToolStripMenuItem})
        Me.ToolToolStripMenuItem.Name = "ToolToolStripMenuItem"
        '
        'OptionToolStripMenuItem
        '
        resources.ApplyResources(Me.OptionToolStripMenuItem, "OptionToolStripMenuItem")
        Me.OptionToolStripMenuItem.Name = "OptionToolStripMenuItem"
        '
        'ヘルプToolStripMenuItem
        '
        resources.ApplyResources(Me.ヘルプToolStripMenuItem, "ヘルプToolStripMenuItem")
        Me.ヘルプToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.バージョン情報ToolStripMenuItem})
        Me.ヘルプToolStripMenuItem.Name = "ヘルプToolStripMenuItem"
        '
        'バージョン情報ToolStripMenuItem
        '
        resources.ApplyResources(Me.バージョン情報ToolStripMenuItem, "バージョン情報ToolStripMenuItem")
        Me.バージョン情報ToolStripMenuItem.Name = "バージョン情報ToolStripMenuItem"
        '
        'Btn_LCR_meascancel
        '
        resources.ApplyResources(Me.Btn_LCR_meascancel, "Btn_LCR_meascancel")
        Me.Btn_LCR_meascancel.Name = "Btn_LCR_meascancel"
        Me.Btn_LCR_meascancel.UseVisualStyleBackColor = True
        '
        'Form_Main
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Btn_LCR_meascancel)
        Me.Controls.Add(Me.Gbx_mode)
        Me.Controls.Add(Me.Gbx_Interface)
        Me.Controls.Add(Me.MenuStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form_Main"
        Me.Gbx_Interface.ResumeLayout(False)
        Me.Gbx_Interface.PerformLayout()
        Me.Gbx_mode.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Gbx_Interface As System.Windows.Forms.GroupBox
    Friend WithEvents Rbtn_USB As System.Windows.Forms.RadioButton
    Friend WithEvents Rbtn_LAN As System.Windows.Forms.RadioButton
    Friend WithEvents Rbtn_GPIB As System.Windows.Forms.RadioButton
    Friend WithEvents Rbtn_RS As System.Windows.Forms.RadioButton
    Friend WithEvents Btn_LCR As System.Windows.Forms.Button
    Friend WithEvents Btn_Analyzer As System.Windows.Forms.Button
    Friend WithEvents Cbx_USB_port As System.Windows.Forms.ComboBox
    Friend WithEvents Cbx_GPIB_address As System.Windows.Forms.ComboBox
    Friend WithEvents Cbx_RS_speed As System.Windows.Forms.ComboBox
    Friend WithEvents Cbx_RS_port As System.Windows.Forms.ComboBox
    Friend WithEvents Tbx_LAN_port As System.Windows.Forms.TextBox
    Friend WithEvents Tbx_LAN_address As System.Windows.Forms.TextBox
    Friend WithEvents Gbx_mode As System.Windows.Forms.GroupBox
    Friend WithEvents Btn_update As System.Windows.Forms.Button
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents 終了ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ヘルプToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents バージョン情報ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Btn_LCR_meascancel As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ToolToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OptionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ファイルToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
