<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_LCR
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_LCR))
        Me.Gbx_LCR_set = New System.Windows.Forms.GroupBox
        Me.Tbx_LCR_DCBIAS = New System.Windows.Forms.TextBox
        Me.Tbx_LCR_DELAY = New System.Windows.Forms.TextBox
        Me.Tbx_LCR_AVG = New System.Windows.Forms.TextBox
        Me.Tbx_LCR_TRIG = New System.Windows.Forms.TextBox
        Me.Tbx_LCR_SPEED = New System.Windows.Forms.TextBox
        Me.Lbl_LCR_DCBIAS = New System.Windows.Forms.Label
        Me.Tbx_LCR_LOWZ = New System.Windows.Forms.TextBox
        Me.Lbl_LCR_DELAY = New System.Windows.Forms.Label
        Me.Tbx_LCR_RANGE = New System.Windows.Forms.TextBox
        Me.Tbx_LCR_LIMIT = New System.Windows.Forms.TextBox
        Me.Lbl_LCR_RANGE = New System.Windows.Forms.Label
        Me.Tbx_LCR_FREQ = New System.Windows.Forms.TextBox
        Me.Lbl_LCR_AVG = New System.Windows.Forms.Label
        Me.Tbx_LCR_LEVEL = New System.Windows.Forms.TextBox
        Me.Lbl_LCR_LEVEL = New System.Windows.Forms.Label
        Me.Lbl_LCR_FREQ = New System.Windows.Forms.Label
        Me.Lbl_LCR_TRIG = New System.Windows.Forms.Label
        Me.Lbl_LCR_LIMIT = New System.Windows.Forms.Label
        Me.Lbl_LCR_LOWZ = New System.Windows.Forms.Label
        Me.Lbl_LCR_SPEED = New System.Windows.Forms.Label
        Me.Btn_LCR_para1 = New System.Windows.Forms.Button
        Me.Btn_LCR_para2 = New System.Windows.Forms.Button
        Me.Btn_LCR_para4 = New System.Windows.Forms.Button
        Me.Btn_LCR_para3 = New System.Windows.Forms.Button
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.ファイルToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.LCRモードを終了ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.測定ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.周波数電圧電流特性ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.タイムインターバル測定ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.リターンキーを押した時に取り込みToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.テスト測定の開始ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Btn_LCR_mode = New System.Windows.Forms.Button
        Me.Btn_LCR_set = New System.Windows.Forms.Button
        Me.Tbx_LCR_para1 = New System.Windows.Forms.TextBox
        Me.Tbx_LCR_para2 = New System.Windows.Forms.TextBox
        Me.Tbx_LCR_para3 = New System.Windows.Forms.TextBox
        Me.Tbx_LCR_para4 = New System.Windows.Forms.TextBox
        Me.Tmr_meas = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Tbx_LCR_DC_DELAY = New System.Windows.Forms.TextBox
        Me.Tbx_LCR_DC_DCADJ = New System.Windows.Forms.TextBox
        Me.Tbx_LCR_DC_AVG = New System.Windows.Forms.TextBox
        Me.Tbx_LCR_DC_SPEED = New System.Windows.Forms.TextBox
        Me.Lbl_LCR_DC_DELAY = New System.Windows.Forms.Label
        Me.Tbx_LCR_DC_LOWZ = New System.Windows.Forms.TextBox
        Me.Lbl_LCR_DC_DCADJ = New System.Windows.Forms.Label
        Me.Tbx_LCR_DC_RANGE = New System.Windows.Forms.TextBox
        Me.Tbx_LCR_DC_LIMIT = New System.Windows.Forms.TextBox
        Me.Lbl_LCR_DC_RANGE = New System.Windows.Forms.Label
        Me.Lbl_LCR_DC_AVG = New System.Windows.Forms.Label
        Me.Tbx_LCR_DC_LEVEL = New System.Windows.Forms.TextBox
        Me.Lbl_LCR_DC_LEVEL = New System.Windows.Forms.Label
        Me.Lbl_LCR_DC_LIMIT = New System.Windows.Forms.Label
        Me.Lbl_LCR_DC_LOWZ = New System.Windows.Forms.Label
        Me.Lbl_LCR_DC_SPEED = New System.Windows.Forms.Label
        Me.Btn_LCR_trig = New System.Windows.Forms.Button
        Me.Gbx_LCR_set.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Gbx_LCR_set
        '
        Me.Gbx_LCR_set.Controls.Add(Me.Tbx_LCR_DCBIAS)
        Me.Gbx_LCR_set.Controls.Add(Me.Tbx_LCR_DELAY)
        Me.Gbx_LCR_set.Controls.Add(Me.Tbx_LCR_AVG)
        Me.Gbx_LCR_set.Controls.Add(Me.Tbx_LCR_TRIG)
        Me.Gbx_LCR_set.Controls.Add(Me.Tbx_LCR_SPEED)
        Me.Gbx_LCR_set.Controls.Add(Me.Lbl_LCR_DCBIAS)
        Me.Gbx_LCR_set.Controls.Add(Me.Tbx_LCR_LOWZ)
        Me.Gbx_LCR_set.Controls.Add(Me.Lbl_LCR_DELAY)
        Me.Gbx_LCR_set.Controls.Add(Me.Tbx_LCR_RANGE)
        Me.Gbx_LCR_set.Controls.Add(Me.Tbx_LCR_LIMIT)
        Me.Gbx_LCR_set.Controls.Add(Me.Lbl_LCR_RANGE)
        Me.Gbx_LCR_set.Controls.Add(Me.Tbx_LCR_FREQ)
        Me.Gbx_LCR_set.Controls.Add(Me.Lbl_LCR_AVG)
        Me.Gbx_LCR_set.Controls.Add(Me.Tbx_LCR_LEVEL)
        Me.Gbx_LCR_set.Controls.Add(Me.Lbl_LCR_LEVEL)
        Me.Gbx_LCR_set.Controls.Add(Me.Lbl_LCR_FREQ)
        Me.Gbx_LCR_set.Controls.Add(Me.Lbl_LCR_TRIG)
        Me.Gbx_LCR_set.Controls.Add(Me.Lbl_LCR_LIMIT)
        Me.Gbx_LCR_set.Controls.Add(Me.Lbl_LCR_LOWZ)
        Me.Gbx_LCR_set.Controls.Add(Me.Lbl_LCR_SPEED)
        resources.ApplyResources(Me.Gbx_LCR_set, "Gbx_LCR_set")
        Me.Gbx_LCR_set.Name = "Gbx_LCR_set"
        Me.Gbx_LCR_set.TabStop = False
        '
        'Tbx_LCR_DCBIAS
        '
        resources.ApplyResources(Me.Tbx_LCR_DCBIAS, "Tbx_LCR_DCBIAS")
        Me.Tbx_LCR_DCBIAS.Name = "Tbx_LCR_DCBIAS"
        Me.Tbx_LCR_DCBIAS.ReadOnly = True
        '
        'Tbx_LCR_DELAY
        '
        resources.ApplyResources(Me.Tbx_LCR_DELAY, "Tbx_LCR_DELAY")
        Me.Tbx_LCR_DELAY.Name = "Tbx_LCR_DELAY"
        Me.Tbx_LCR_DELAY.ReadOnly = True
        '
        'Tbx_LCR_AVG
        '
        resources.ApplyResources(Me.Tbx_LCR_AVG, "Tbx_LCR_AVG")
        Me.Tbx_LCR_AVG.Name = "Tbx_LCR_AVG"
        Me.Tbx_LCR_AVG.ReadOnly = True
        '
        'Tbx_LCR_TRIG
        '
        resources.ApplyResources(Me.Tbx_LCR_TRIG, "Tbx_LCR_TRIG")
        Me.Tbx_LCR_TRIG.Name = "Tbx_LCR_TRIG"
        Me.Tbx_LCR_TRIG.ReadOnly = True
        '
        'Tbx_LCR_SPEED
        '
        resources.ApplyResources(Me.Tbx_LCR_SPEED, "Tbx_LCR_SPEED")
        Me.Tbx_LCR_SPEED.Name = "Tbx_LCR_SPEED"
        Me.Tbx_LCR_SPEED.ReadOnly = True
        '
        'Lbl_LCR_DCBIAS
        '
        resources.ApplyResources(Me.Lbl_LCR_DCBIAS, "Lbl_LCR_DCBIAS")
        Me.Lbl_LCR_DCBIAS.Name = "Lbl_LCR_DCBIAS"
        '
        'Tbx_LCR_LOWZ
        '
        resources.ApplyResources(Me.Tbx_LCR_LOWZ, "Tbx_LCR_LOWZ")
        Me.Tbx_LCR_LOWZ.Name = "Tbx_LCR_LOWZ"
        Me.Tbx_LCR_LOWZ.ReadOnly = True
        '
        'Lbl_LCR_DELAY
        '
        resources.ApplyResources(Me.Lbl_LCR_DELAY, "Lbl_LCR_DELAY")
        Me.Lbl_LCR_DELAY.Name = "Lbl_LCR_DELAY"
        '
        'Tbx_LCR_RANGE
        '
        resources.ApplyResources(Me.Tbx_LCR_RANGE, "Tbx_LCR_RANGE")
        Me.Tbx_LCR_RANGE.Name = "Tbx_LCR_RANGE"
        Me.Tbx_LCR_RANGE.ReadOnly = True
        '
        'Tbx_LCR_LIMIT
        '
        resources.ApplyResources(Me.Tbx_LCR_LIMIT, "Tbx_LCR_LIMIT")
        Me.Tbx_LCR_LIMIT.Name = "Tbx_LCR_LIMIT"
        Me.Tbx_LCR_LIMIT.ReadOnly = True
        '
        'Lbl_LCR_RANGE
        '
        resources.ApplyResources(Me.Lbl_LCR_RANGE, "Lbl_LCR_RANGE")
        Me.Lbl_LCR_RANGE.Name = "Lbl_LCR_RANGE"
        '
        'Tbx_LCR_FREQ
        '
        resources.ApplyResources(Me.Tbx_LCR_FREQ, "Tbx_LCR_FREQ")
        Me.Tbx_LCR_FREQ.Name = "Tbx_LCR_FREQ"
        Me.Tbx_LCR_FREQ.ReadOnly = True
        '
        'Lbl_LCR_AVG
        '
        resources.ApplyResources(Me.Lbl_LCR_AVG, "Lbl_LCR_AVG")
        Me.Lbl_LCR_AVG.Name = "Lbl_LCR_AVG"
        '
        'Tbx_LCR_LEVEL
        '
        resources.ApplyResources(Me.Tbx_LCR_LEVEL, "Tbx_LCR_LEVEL")
        Me.Tbx_LCR_LEVEL.Name = "Tbx_LCR_LEVEL"
        Me.Tbx_LCR_LEVEL.ReadOnly = True
        '
        'Lbl_LCR_LEVEL
        '
        resources.ApplyResources(Me.Lbl_LCR_LEVEL, "Lbl_LCR_LEVEL")
        Me.Lbl_LCR_LEVEL.Name = "Lbl_LCR_LEVEL"
        '
        'Lbl_LCR_FREQ
        '
        resources.ApplyResources(Me.Lbl_LCR_FREQ, "Lbl_LCR_FREQ")
        Me.Lbl_LCR_FREQ.Name = "Lbl_LCR_FREQ"
        '
        'Lbl_LCR_TRIG
        '
        resources.ApplyResources(Me.Lbl_LCR_TRIG, "Lbl_LCR_TRIG")
        Me.Lbl_LCR_TRIG.Name = "Lbl_LCR_TRIG"
        '
        'Lbl_LCR_LIMIT
        '
        resources.ApplyResources(Me.Lbl_LCR_LIMIT, "Lbl_LCR_LIMIT")
        Me.Lbl_LCR_LIMIT.Name = "Lbl_LCR_LIMIT"
        '
        'Lbl_LCR_LOWZ
        '
        resources.ApplyResources(Me.Lbl_LCR_LOWZ, "Lbl_LCR_LOWZ")
        Me.Lbl_LCR_LOWZ.Name = "Lbl_LCR_LOWZ"
        '
        'Lbl_LCR_SPEED
        '
        resources.ApplyResources(Me.Lbl_LCR_SPEED, "Lbl_LCR_SPEED")
        Me.Lbl_LCR_SPEED.Name = "Lbl_LCR_SPEED"
        '
        'Btn_LCR_para1
        '
        resources.ApplyResources(Me.Btn_LCR_para1, "Btn_LCR_para1")
        Me.Btn_LCR_para1.Name = "Btn_LCR_para1"
        Me.Btn_LCR_para1.UseVisualStyleBackColor = True
        '
        'Btn_LCR_para2
        '
        resources.ApplyResources(Me.Btn_LCR_para2, "Btn_LCR_para2")
        Me.Btn_LCR_para2.Name = "Btn_LCR_para2"
        Me.Btn_LCR_para2.UseVisualStyleBackColor = True
        '
        'Btn_LCR_para4
        '
        resources.ApplyResources(Me.Btn_LCR_para4, "Btn_LCR_para4")
        Me.Btn_LCR_para4.Name = "Btn_LCR_para4"
        Me.Btn_LCR_para4.UseVisualStyleBackColor = True
        '
        'Btn_LCR_para3
        '
        resources.ApplyResources(Me.Btn_LCR_para3, "Btn_LCR_para3")
        Me.Btn_LCR_para3.Name = "Btn_LCR_para3"
        Me.Btn_LCR_para3.UseVisualStyleBackColor = True
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ファイルToolStripMenuItem, Me.測定ToolStripMenuItem})
        resources.ApplyResources(Me.MenuStrip1, "MenuStrip1")
        Me.MenuStrip1.Name = "MenuStrip1"
        '
        'ファイルToolStripMenuItem
        '
        Me.ファイルToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LCRモードを終了ToolStripMenuItem})
        Me.ファイルToolStripMenuItem.Name = "ファイルToolStripMenuItem"
        resources.ApplyResources(Me.ファイルToolStripMenuItem, "ファイルToolStripMenuItem")
        '
        'LCRモードを終了ToolStripMenuItem
        '
        Me.LCRモードを終了ToolStripMenuItem.Name = "LCRモードを終了ToolStripMenuItem"
        resources.ApplyResources(Me.LCRモードを終了ToolStripMenuItem, "LCRモードを終了ToolStripMenuItem")
        '
        '測定ToolStripMenuItem
        '
        Me.測定ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.周波数電圧電流特性ToolStripMenuItem, Me.タイムインターバル測定ToolStripMenuItem, Me.リターンキーを押した時に取り込みToolStripMenuItem, Me.ToolStripSeparator1, Me.テスト測定の開始ToolStripMenuItem})
        Me.測定ToolStripMenuItem.Name = "測定ToolStripMenuItem"
        resources.ApplyResources(Me.測定ToolStripMenuItem, "測定ToolStripMenuItem")
        '
        '周波数電圧電流特性ToolStripMenuItem
        '
        Me.周波数電圧電流特性ToolStripMenuItem.Name = "周波数電圧電流特性ToolStripMenuItem"
        resources.ApplyResources(Me.周波数電圧電流特性ToolStripMenuItem, "周波数電圧電流特性ToolStripMenuItem")
        '
        'タイムインターバル測定ToolStripMenuItem
        '
        Me.タイムインターバル測定ToolStripMenuItem.Name = "タイムインターバル測定ToolStripMenuItem"
        resources.ApplyResources(Me.タイムインターバル測定ToolStripMenuItem, "タイムインターバル測定ToolStripMenuItem")
        '
        'リターンキーを押した時に取り込みToolStripMenuItem
        '
        Me.リターンキーを押した時に取り込みToolStripMenuItem.Name = "リターンキーを押した時に取り込みToolStripMenuItem"
        resources.ApplyResources(Me.リターンキーを押した時に取り込みToolStripMenuItem, "リターンキーを押した時に取り込みToolStripMenuItem")
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'テスト測定の開始ToolStripMenuItem
        '
        Me.テスト測定の開始ToolStripMenuItem.Name = "テスト測定の開始ToolStripMenuItem"
        resources.ApplyResources(Me.テスト測定の開始ToolStripMenuItem, "テスト測定の開始ToolStripMenuItem")
        '
        'Btn_LCR_mode
        '
        resources.ApplyResources(Me.Btn_LCR_mode, "Btn_LCR_mode")
        Me.Btn_LCR_mode.Name = "Btn_LCR_mode"
        Me.Btn_LCR_mode.UseVisualStyleBackColor = True
        '
        'Btn_LCR_set
        '
        resources.ApplyResources(Me.Btn_LCR_set, "Btn_LCR_set")
        Me.Btn_LCR_set.Name = "Btn_LCR_set"
        Me.Btn_LCR_set.UseVisualStyleBackColor = True
        '
        'Tbx_LCR_para1
        '
        resources.ApplyResources(Me.Tbx_LCR_para1, "Tbx_LCR_para1")
        Me.Tbx_LCR_para1.Name = "Tbx_LCR_para1"
        '
        'Tbx_LCR_para2
        '
        resources.ApplyResources(Me.Tbx_LCR_para2, "Tbx_LCR_para2")
        Me.Tbx_LCR_para2.Name = "Tbx_LCR_para2"
        '
        'Tbx_LCR_para3
        '
        resources.ApplyResources(Me.Tbx_LCR_para3, "Tbx_LCR_para3")
        Me.Tbx_LCR_para3.Name = "Tbx_LCR_para3"
        '
        'Tbx_LCR_para4
        '
        resources.ApplyResources(Me.Tbx_LCR_para4, "Tbx_LCR_para4")
        Me.Tbx_LCR_para4.Name = "Tbx_LCR_para4"
        '
        'Tmr_meas
        '
        Me.Tmr_meas.Interval = 10
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Tbx_LCR_DC_DELAY)
        Me.GroupBox1.Controls.Add(Me.Tbx_LCR_DC_DCADJ)
        Me.GroupBox1.Controls.Add(Me.Tbx_LCR_DC_AVG)
        Me.GroupBox1.Controls.Add(Me.Tbx_LCR_DC_SPEED)
        Me.GroupBox1.Controls.Add(Me.Lbl_LCR_DC_DELAY)
        Me.GroupBox1.Controls.Add(Me.Tbx_LCR_DC_LOWZ)
        Me.GroupBox1.Controls.Add(Me.Lbl_LCR_DC_DCADJ)
        Me.GroupBox1.Controls.Add(Me.Tbx_LCR_DC_RANGE)
        Me.GroupBox1.Controls.Add(Me.Tbx_LCR_DC_LIMIT)
        Me.GroupBox1.Controls.Add(Me.Lbl_LCR_DC_RANGE)
        Me.GroupBox1.Controls.Add(Me.Lbl_LCR_DC_AVG)
        Me.GroupBox1.Controls.Add(Me.Tbx_LCR_DC_LEVEL)
        Me.GroupBox1.Controls.Add(Me.Lbl_LCR_DC_LEVEL)
        Me.GroupBox1.Controls.Add(Me.Lbl_LCR_DC_LIMIT)
        Me.GroupBox1.Controls.Add(Me.Lbl_LCR_DC_LOWZ)
        Me.GroupBox1.Controls.Add(Me.Lbl_LCR_DC_SPEED)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'Tbx_LCR_DC_DELAY
        '
        resources.ApplyResources(Me.Tbx_LCR_DC_DELAY, "Tbx_LCR_DC_DELAY")
        Me.Tbx_LCR_DC_DELAY.Name = "Tbx_LCR_DC_DELAY"
        Me.Tbx_LCR_DC_DELAY.ReadOnly = True
        '
        'Tbx_LCR_DC_DCADJ
        '
        resources.ApplyResources(Me.Tbx_LCR_DC_DCADJ, "Tbx_LCR_DC_DCADJ")
        Me.Tbx_LCR_DC_DCADJ.Name = "Tbx_LCR_DC_DCADJ"
        Me.Tbx_LCR_DC_DCADJ.ReadOnly = True
        '
        'Tbx_LCR_DC_AVG
        '
        resources.ApplyResources(Me.Tbx_LCR_DC_AVG, "Tbx_LCR_DC_AVG")
        Me.Tbx_LCR_DC_AVG.Name = "Tbx_LCR_DC_AVG"
        Me.Tbx_LCR_DC_AVG.ReadOnly = True
        '
        'Tbx_LCR_DC_SPEED
        '
        resources.ApplyResources(Me.Tbx_LCR_DC_SPEED, "Tbx_LCR_DC_SPEED")
        Me.Tbx_LCR_DC_SPEED.Name = "Tbx_LCR_DC_SPEED"
        Me.Tbx_LCR_DC_SPEED.ReadOnly = True
        '
        'Lbl_LCR_DC_DELAY
        '
        resources.ApplyResources(Me.Lbl_LCR_DC_DELAY, "Lbl_LCR_DC_DELAY")
        Me.Lbl_LCR_DC_DELAY.Name = "Lbl_LCR_DC_DELAY"
        '
        'Tbx_LCR_DC_LOWZ
        '
        resources.ApplyResources(Me.Tbx_LCR_DC_LOWZ, "Tbx_LCR_DC_LOWZ")
        Me.Tbx_LCR_DC_LOWZ.Name = "Tbx_LCR_DC_LOWZ"
        Me.Tbx_LCR_DC_LOWZ.ReadOnly = True
        '
        'Lbl_LCR_DC_DCADJ
        '
        resources.ApplyResources(Me.Lbl_LCR_DC_DCADJ, "Lbl_LCR_DC_DCADJ")
        Me.Lbl_LCR_DC_DCADJ.Name = "Lbl_LCR_DC_DCADJ"
        '
        'Tbx_LCR_DC_RANGE
        '
        resources.ApplyResources(Me.Tbx_LCR_DC_RANGE, "Tbx_LCR_DC_RANGE")
        Me.Tbx_LCR_DC_RANGE.Name = "Tbx_LCR_DC_RANGE"
        Me.Tbx_LCR_DC_RANGE.ReadOnly = True
        '
        'Tbx_LCR_DC_LIMIT
        '
        resources.ApplyResources(Me.Tbx_LCR_DC_LIMIT, "Tbx_LCR_DC_LIMIT")
        Me.Tbx_LCR_DC_LIMIT.Name = "Tbx_LCR_DC_LIMIT"
        Me.Tbx_LCR_DC_LIMIT.ReadOnly = True
        '
        'Lbl_LCR_DC_RANGE
        '
        resources.ApplyResources(Me.Lbl_LCR_DC_RANGE, "Lbl_LCR_DC_RANGE")
        Me.Lbl_LCR_DC_RANGE.Name = "Lbl_LCR_DC_RANGE"
        '
        'Lbl_LCR_DC_AVG
        '
        resources.ApplyResources(Me.Lbl_LCR_DC_AVG, "Lbl_LCR_DC_AVG")
        Me.Lbl_LCR_DC_AVG.Name = "Lbl_LCR_DC_AVG"
        '
        'Tbx_LCR_DC_LEVEL
        '
        resources.ApplyResources(Me.Tbx_LCR_DC_LEVEL, "Tbx_LCR_DC_LEVEL")
        Me.Tbx_LCR_DC_LEVEL.Name = "Tbx_LCR_DC_LEVEL"
        Me.Tbx_LCR_DC_LEVEL.ReadOnly = True
        '
        'Lbl_LCR_DC_LEVEL
        '
        resources.ApplyResources(Me.Lbl_LCR_DC_LEVEL, "Lbl_LCR_DC_LEVEL")
        Me.Lbl_LCR_DC_LEVEL.Name = "Lbl_LCR_DC_LEVEL"
        '
        'Lbl_LCR_DC_LIMIT
        '
        resources.ApplyResources(Me.Lbl_LCR_DC_LIMIT, "Lbl_LCR_DC_LIMIT")
        Me.Lbl_LCR_DC_LIMIT.Name = "Lbl_LCR_DC_LIMIT"
        '
        'Lbl_LCR_DC_LOWZ
        '
        resources.ApplyResources(Me.Lbl_LCR_DC_LOWZ, "Lbl_LCR_DC_LOWZ")
        Me.Lbl_LCR_DC_LOWZ.Name = "Lbl_LCR_DC_LOWZ"
        '
        'Lbl_LCR_DC_SPEED
        '
        resources.ApplyResources(Me.Lbl_LCR_DC_SPEED, "Lbl_LCR_DC_SPEED")
        Me.Lbl_LCR_DC_SPEED.Name = "Lbl_LCR_DC_SPEED"
        '
        'Btn_LCR_trig
        '
        Me.Btn_LCR_trig.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        resources.ApplyResources(Me.Btn_LCR_trig, "Btn_LCR_trig")
        Me.Btn_LCR_trig.Name = "Btn_LCR_trig"
        Me.Btn_LCR_trig.UseVisualStyleBackColor = False
        '
        'Form_LCR
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ControlBox = False
        Me.Controls.Add(Me.Btn_LCR_trig)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Tbx_LCR_para4)
        Me.Controls.Add(Me.Tbx_LCR_para3)
        Me.Controls.Add(Me.Tbx_LCR_para2)
        Me.Controls.Add(Me.Tbx_LCR_para1)
        Me.Controls.Add(Me.Btn_LCR_set)
        Me.Controls.Add(Me.Btn_LCR_mode)
        Me.Controls.Add(Me.Btn_LCR_para3)
        Me.Controls.Add(Me.Btn_LCR_para4)
        Me.Controls.Add(Me.Btn_LCR_para2)
        Me.Controls.Add(Me.Btn_LCR_para1)
        Me.Controls.Add(Me.Gbx_LCR_set)
        Me.Controls.Add(Me.MenuStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form_LCR"
        Me.Gbx_LCR_set.ResumeLayout(False)
        Me.Gbx_LCR_set.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Gbx_LCR_set As System.Windows.Forms.GroupBox
    Friend WithEvents Btn_LCR_para1 As System.Windows.Forms.Button
    Friend WithEvents Btn_LCR_para2 As System.Windows.Forms.Button
    Friend WithEvents Btn_LCR_para4 As System.Windows.Forms.Button
    Friend WithEvents Btn_LCR_para3 As System.Windows.Forms.Button
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents Btn_LCR_mode As System.Windows.Forms.Button
    Friend WithEvents Btn_LCR_set As System.Windows.Forms.Button
    Friend WithEvents Tbx_LCR_para1 As System.Windows.Forms.TextBox
    Friend WithEvents Tbx_LCR_para2 As System.Windows.Forms.TextBox
    Friend WithEvents Tbx_LCR_para3 As System.Windows.Forms.TextBox
    Friend WithEvents Tbx_LCR_para4 As System.Windows.Forms.TextBox
    Friend WithEvents Tmr_meas As System.Windows.Forms.Timer
    Friend WithEvents Lbl_LCR_DCBIAS As System.Windows.Forms.Label
    Friend WithEvents Lbl_LCR_DELAY As System.Windows.Forms.Label
    Friend WithEvents Lbl_LCR_AVG As System.Windows.Forms.Label
    Friend WithEvents Lbl_LCR_TRIG As System.Windows.Forms.Label
    Friend WithEvents Lbl_LCR_SPEED As System.Windows.Forms.Label
    Friend WithEvents Lbl_LCR_LOWZ As System.Windows.Forms.Label
    Friend WithEvents Lbl_LCR_LIMIT As System.Windows.Forms.Label
    Friend WithEvents Lbl_LCR_LEVEL As System.Windows.Forms.Label
    Friend WithEvents Lbl_LCR_FREQ As System.Windows.Forms.Label
    Friend WithEvents Tbx_LCR_FREQ As System.Windows.Forms.TextBox
    Friend WithEvents Lbl_LCR_RANGE As System.Windows.Forms.Label
    Friend WithEvents Tbx_LCR_LOWZ As System.Windows.Forms.TextBox
    Friend WithEvents Tbx_LCR_RANGE As System.Windows.Forms.TextBox
    Friend WithEvents Tbx_LCR_LIMIT As System.Windows.Forms.TextBox
    Friend WithEvents Tbx_LCR_LEVEL As System.Windows.Forms.TextBox
    Friend WithEvents Tbx_LCR_DCBIAS As System.Windows.Forms.TextBox
    Friend WithEvents Tbx_LCR_DELAY As System.Windows.Forms.TextBox
    Friend WithEvents Tbx_LCR_AVG As System.Windows.Forms.TextBox
    Friend WithEvents Tbx_LCR_TRIG As System.Windows.Forms.TextBox
    Friend WithEvents Tbx_LCR_SPEED As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Tbx_LCR_DC_DELAY As System.Windows.Forms.TextBox
    Friend WithEvents Tbx_LCR_DC_DCADJ As System.Windows.Forms.TextBox
    Friend WithEvents Tbx_LCR_DC_AVG As System.Windows.Forms.TextBox
    Friend WithEvents Tbx_LCR_DC_SPEED As System.Windows.Forms.TextBox
    Friend WithEvents Lbl_LCR_DC_DELAY As System.Windows.Forms.Label
    Friend WithEvents Tbx_LCR_DC_LOWZ As System.Windows.Forms.TextBox
    Friend WithEvents Lbl_LCR_DC_DCADJ As System.Windows.Forms.Label
    Friend WithEvents Tbx_LCR_DC_RANGE As System.Windows.Forms.TextBox
    Friend WithEvents Tbx_LCR_DC_LIMIT As System.Windows.Forms.TextBox
    Friend WithEvents Lbl_LCR_DC_RANGE As System.Windows.Forms.Label
    Friend WithEvents Lbl_LCR_DC_AVG As System.Windows.Forms.Label
    Friend WithEvents Tbx_LCR_DC_LEVEL As System.Windows.Forms.TextBox
    Friend WithEvents Lbl_LCR_DC_LEVEL As System.Windows.Forms.Label
    Friend WithEvents Lbl_LCR_DC_LIMIT As System.Windows.Forms.Label
    Friend WithEvents Lbl_LCR_DC_LOWZ As System.Windows.Forms.Label
    Friend WithEvents Lbl_LCR_DC_SPEED As System.Windows.Forms.Label
    Friend WithEvents Btn_LCR_trig As System.Windows.Forms.Button
    Friend WithEvents ファイルToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LCRモードを終了ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 測定ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents タイムインターバル測定ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents テスト測定の開始ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 周波数電圧電流特性ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents リターンキーを押した時に取り込みToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
End Class
