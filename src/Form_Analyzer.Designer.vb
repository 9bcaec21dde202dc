<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Analyzer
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim ChartArea1 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Legend1 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim Series1 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim Series2 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_Analyzer))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.名前を付けて結果を保存ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.アナライザモードを終了ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ツールToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.グラフオプションToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Btn_ANA_trig = New System.Windows.Forms.Button()
        Me.Btn_ANA_scale = New System.Windows.Forms.Button()
        Me.Tab_ANA = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Chart = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Dgv_ANA = New System.Windows.Forms.DataGridView()
        Me.No = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Source = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Parameter1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Parameter2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Btn_ANA_set = New System.Windows.Forms.Button()
        Me.Btn_ANA_mode = New System.Windows.Forms.Button()
        Me.SaveFileDialog = New System.Windows.Forms.SaveFileDialog()
        Me.Btn_ANA_save = New System.Windows.Forms.Button()
        Me.MenuStrip1.SuspendLayout()
        Me.Tab_ANA.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.Chart, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        CType(Me.Dgv_ANA, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.ツールToolStripMenuItem})
        resources.ApplyResources(Me.MenuStrip1, "MenuStrip1")
        Me.MenuStrip1.Name = "MenuStrip1"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.名前を付けて結果を保存ToolStripMenuItem, Me.アナライザモードを終了ToolStripMenuItem})
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        resources.ApplyResources(Me.ToolStripMenuItem1, "ToolStripMenuItem1")
        '
        '名前を付けて結果を保存ToolStripMenuItem
        '
        Me.名前を付けて結果を保存ToolStripMenuItem.Name = "名前を付けて結果を保存ToolStripMenuItem"
        resources.ApplyResources(Me.名前を付けて結果を保存ToolStripMenuItem, "名前を付けて結果を保存ToolStripMenuItem")
        '
        'アナライザモードを終了ToolStripMenuItem
        '
        Me.アナライザモードを終了ToolStripMenuItem.Name = "アナライザモードを終了ToolStripMenuItem"
        resources.ApplyResources(Me.アナライザモードを終了ToolStripMenuItem, "アナライザモードを終了ToolStripMenuItem")
        '
        'ツールToolStripMenuItem
        '
        Me.ツールToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.グラフオプションToolStripMenuItem})
        Me.ツールToolStripMenuItem.Name = "ツールToolStripMenuItem"
        resources.ApplyResources(Me.ツールToolStripMenuItem, "ツールToolStripMenuItem")
        '
        'グラフオプションToolStripMenuItem
        '
        Me.グラフオプションToolStripMenuItem.Name = "グラフオプションToolStripMenuItem"
        resources.ApplyResources(Me.グラフオプションToolStripMenuItem, "グラフオプションToolStripMenuItem")
        '
        'Btn_ANA_trig
        '
        Me.Btn_ANA_trig.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        resources.ApplyResources(Me.Btn_ANA_trig, "Btn_ANA_trig")
        Me.Btn_ANA_trig.Name = "Btn_ANA_trig"
        Me.Btn_ANA_trig.UseVisualStyleBackColor = False
        '
        'Btn_ANA_scale
        '
        resources.ApplyResources(Me.Btn_ANA_scale, "Btn_ANA_scale")
        Me.Btn_ANA_scale.Name = "Btn_ANA_scale"
        Me.Btn_ANA_scale.UseVisualStyleBackColor = True
        '
        'Tab_ANA
        '
        Me.Tab_ANA.Controls.Add(Me.TabPage1)
        Me.Tab_ANA.Controls.Add(Me.TabPage2)
        resources.ApplyResources(Me.Tab_ANA, "Tab_ANA")
        Me.Tab_ANA.Name = "Tab_ANA"
        Me.Tab_ANA.SelectedIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Chart)
        resources.ApplyResources(Me.TabPage1, "TabPage1")
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'Chart
        '
        ChartArea1.AxisX.Enabled = System.Windows.Forms.DataVisualization.Charting.AxisEnabled.[True]
        ChartArea1.AxisY.MajorGrid.LineDashStyle = System.Windows.Forms.DataVisualization.Charting.ChartDashStyle.Dot
        ChartArea1.AxisY2.MajorGrid.LineDashStyle = System.Windows.Forms.DataVisualization.Charting.ChartDashStyle.DashDot
        ChartArea1.CursorX.IsUserEnabled = True
        ChartArea1.CursorX.IsUserSelectionEnabled = True
        ChartArea1.Name = "ChartArea"
        Me.Chart.ChartAreas.Add(ChartArea1)
        Legend1.AutoFitMinFontSize = 10
        Legend1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Legend1.IsTextAutoFit = False
        Legend1.Name = "Legend1"
        Legend1.Position.Auto = False
        Legend1.Position.Height = 12.77778!
        Legend1.Position.Width = 21.34647!
        Legend1.Position.X = 75.65353!
        Legend1.Position.Y = 3.0!
        Me.Chart.Legends.Add(Legend1)
        resources.ApplyResources(Me.Chart, "Chart")
        Me.Chart.Name = "Chart"
        Me.Chart.Palette = System.Windows.Forms.DataVisualization.Charting.ChartColorPalette.None
        Me.Chart.PaletteCustomColors = New System.Drawing.Color() {System.Drawing.Color.Blue, System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))}
        Series1.ChartArea = "ChartArea"
        Series1.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Line
        Series1.Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Series1.Legend = "Legend1"
        Series1.Name = "Parameter1"
        Series2.ChartArea = "ChartArea"
        Series2.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Line
        Series2.Color = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Series2.Legend = "Legend1"
        Series2.Name = "Parameter2"
        Series2.YAxisType = System.Windows.Forms.DataVisualization.Charting.AxisType.Secondary
        Me.Chart.Series.Add(Series1)
        Me.Chart.Series.Add(Series2)
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Dgv_ANA)
        resources.ApplyResources(Me.TabPage2, "TabPage2")
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Dgv_ANA
        '
        Me.Dgv_ANA.AllowUserToAddRows = False
        Me.Dgv_ANA.AllowUserToDeleteRows = False
        Me.Dgv_ANA.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Dgv_ANA.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.No, Me.Source, Me.Parameter1, Me.Parameter2})
        resources.ApplyResources(Me.Dgv_ANA, "Dgv_ANA")
        Me.Dgv_ANA.Name = "Dgv_ANA"
        Me.Dgv_ANA.ReadOnly = True
        Me.Dgv_ANA.RowHeadersVisible = False
        Me.Dgv_ANA.RowTemplate.Height = 21
        Me.Dgv_ANA.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'No
        '
        resources.ApplyResources(Me.No, "No")
        Me.No.Name = "No"
        Me.No.ReadOnly = True
        Me.No.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'Source
        '
        resources.ApplyResources(Me.Source, "Source")
        Me.Source.Name = "Source"
        Me.Source.ReadOnly = True
        Me.Source.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'Parameter1
        '
        resources.ApplyResources(Me.Parameter1, "Parameter1")
        Me.Parameter1.Name = "Parameter1"
        Me.Parameter1.ReadOnly = True
        Me.Parameter1.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'Parameter2
        '
        resources.ApplyResources(Me.Parameter2, "Parameter2")
        Me.Parameter2.Name = "Parameter2"
        Me.Parameter2.ReadOnly = True
        Me.Parameter2.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'Btn_ANA_set
        '
        resources.ApplyResources(Me.Btn_ANA_set, "Btn_ANA_set")
        Me.Btn_ANA_set.Name = "Btn_ANA_set"
        Me.Btn_ANA_set.UseVisualStyleBackColor = True
        '
        'Btn_ANA_mode
        '
        resources.ApplyResources(Me.Btn_ANA_mode, "Btn_ANA_mode")
        Me.Btn_ANA_mode.Name = "Btn_ANA_mode"
        Me.Btn_ANA_mode.UseVisualStyleBackColor = True
        '
        'SaveFileDialog
        '
        resources.ApplyResources(Me.SaveFileDialog, "SaveFileDialog")
        '
        'Btn_ANA_save
        '
        resources.ApplyResources(Me.Btn_ANA_save, "Btn_ANA_save")
        Me.Btn_ANA_save.Name = "Btn_ANA_save"
        Me.Btn_ANA_save.UseVisualStyleBackColor = True
        '
        'Form_Analyzer
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ControlBox = False
        Me.Controls.Add(Me.Btn_ANA_save)
        Me.Controls.Add(Me.Btn_ANA_set)
        Me.Controls.Add(Me.Btn_ANA_mode)
        Me.Controls.Add(Me.Tab_ANA)
        Me.Controls.Add(Me.Btn_ANA_scale)
        Me.Controls.Add(Me.Btn_ANA_trig)
        Me.Controls.Add(Me.MenuStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form_Analyzer"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.Tab_ANA.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        CType(Me.Chart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        CType(Me.Dgv_ANA, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents Btn_ANA_trig As System.Windows.Forms.Button
    Friend WithEvents Btn_ANA_scale As System.Windows.Forms.Button
    Friend WithEvents Tab_ANA As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents Chart As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Dgv_ANA As System.Windows.Forms.DataGridView
    Friend WithEvents Btn_ANA_set As System.Windows.Forms.Button
    Friend WithEvents Btn_ANA_mode As System.Windows.Forms.Button
    Friend WithEvents SaveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Btn_ANA_save As System.Windows.Forms.Button
    Friend WithEvents No As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Source As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Parameter1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Parameter2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents ツールToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents グラフオプションToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents アナライザモードを終了ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 名前を付けて結果を保存ToolStripMenuItem As ToolStripMenuItem
End Class
