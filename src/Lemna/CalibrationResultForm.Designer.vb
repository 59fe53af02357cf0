Namespace Lemna
Partial Class CalibrationResultForm
    Inherits System.Windows.Forms.Form

    'HINWEIS: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim ChartArea1 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Legend2 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim Series2 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim ComponentResourceManager As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CalibrationResultForm))
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim ChartArea3 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Legend1 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim Series1 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.CaliChart = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.HToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MajorgridToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AxisToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AxisYToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyDataIntoClipboarcToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LogScaleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FormatAxisToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChangeColorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CalibrationLabel = New System.Windows.Forms.Label()
        Me.k_dTextBox = New System.Windows.Forms.TextBox()
        Me.k_kTextBox = New System.Windows.Forms.TextBox()
        Me.zTextBox = New System.Windows.Forms.TextBox()
        Me.kdLabel = New System.Windows.Forms.Label()
        Me.k_kLabel = New System.Windows.Forms.Label()
        Me.zLabel = New System.Windows.Forms.Label()
        Me.ChangeParameterButton = New System.Windows.Forms.Button()
        Me.CancelButton3 = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.InsertButton = New System.Windows.Forms.Button()
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.SpeichernToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.SaveAllToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.DruckenToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.toolStripSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.KopierenToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.toolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.HilfeToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.ObjFunVal = New System.Windows.Forms.Label()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.WorsePictureBox = New System.Windows.Forms.PictureBox()
        Me.EqualPictureBox = New System.Windows.Forms.PictureBox()
        Me.BetterPictureBox = New System.Windows.Forms.PictureBox()
        Me.TKDataGrid = New System.Windows.Forms.DataGridView()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.PredictedMeasuredChart = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.StatistikStudyDataGrid = New System.Windows.Forms.DataGridView()
        Me.StatistikDataGrid = New System.Windows.Forms.DataGridView()
        Me.StatisticsTreeView = New System.Windows.Forms.TreeView()
        Me.LoglikelihoodLabel = New System.Windows.Forms.Label()
        Me.LoglikelihoodTextBox = New System.Windows.Forms.RichTextBox()
        Me.R2Label = New System.Windows.Forms.Label()
        Me.RichTextBox2 = New System.Windows.Forms.RichTextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.ReportRTB = New System.Windows.Forms.RichTextBox()
        Me.FittingLLCheckbox = New System.Windows.Forms.CheckBox()
        Me.CIButton = New System.Windows.Forms.Button()
        Me.StudyNameTextBox = New System.Windows.Forms.TextBox()
        Me.StudyComboBox = New System.Windows.Forms.ComboBox()
        Me.GrowthRateDataGrid = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TKTDGroupBox = New System.Windows.Forms.GroupBox()
        Me.HideCellPictureBox = New System.Windows.Forms.PictureBox()
        CType(Me.CaliChart, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.WorsePictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EqualPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BetterPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TKDataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        CType(Me.PredictedMeasuredChart, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        CType(Me.StatistikStudyDataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatistikDataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage4.SuspendLayout()
        CType(Me.GrowthRateDataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TKTDGroupBox.SuspendLayout()
        CType(Me.HideCellPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CaliChart
        '
        Me.CaliChart.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CaliChart.BorderlineWidth = 10
        ChartArea1.Name = "ChartArea1"
        Me.CaliChart.ChartAreas.Add(ChartArea1)
        Me.CaliChart.ContextMenuStrip = Me.ContextMenuStrip1
        Legend2.Font = New System.Drawing.Font("Arial", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Legend2.IsTextAutoFit = False
        Legend2.Name = "Legend1"
        Me.CaliChart.Legends.Add(Legend2)
        Me.CaliChart.Location = New System.Drawing.Point(-3, 7)
        Me.CaliChart.Margin = New System.Windows.Forms.Padding(4)
        Me.CaliChart.Name = "CaliChart"
        Me.CaliChart.Palette = System.Windows.Forms.DataVisualization.Charting.ChartColorPalette.Bright
        Series2.BorderWidth = 10
        Series2.ChartArea = "ChartArea1"
        Series2.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Point
        Series2.Legend = "Legend1"
        Series2.Name = "Series1"
        Me.CaliChart.Series.Add(Series2)
        Me.CaliChart.Size = New System.Drawing.Size(1032, 562)
        Me.CaliChart.TabIndex = 0
        Me.CaliChart.Text = "CaliChart"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HToolStripMenuItem, Me.MajorgridToolStripMenuItem, Me.CopyDataIntoClipboarcToolStripMenuItem, Me.LogScaleToolStripMenuItem, Me.FormatAxisToolStripMenuItem, Me.ChangeColorToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(249, 148)
        '
        'HToolStripMenuItem
        '
        Me.HToolStripMenuItem.Name = "HToolStripMenuItem"
        Me.HToolStripMenuItem.Size = New System.Drawing.Size(248, 24)
        Me.HToolStripMenuItem.Text = "Hide Legend"
        '
        'MajorgridToolStripMenuItem
        '
        Me.MajorgridToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AxisToolStripMenuItem, Me.AxisYToolStripMenuItem})
        Me.MajorgridToolStripMenuItem.Name = "MajorgridToolStripMenuItem"
        Me.MajorgridToolStripMenuItem.Size = New System.Drawing.Size(248, 24)
        Me.MajorgridToolStripMenuItem.Text = "Major grid"
        '
        'AxisToolStripMenuItem
        '
        Me.AxisToolStripMenuItem.Name = "AxisToolStripMenuItem"
        Me.AxisToolStripMenuItem.Size = New System.Drawing.Size(124, 26)
        Me.AxisToolStripMenuItem.Text = "Axis X"
        '
        'AxisYToolStripMenuItem
        '
        Me.AxisYToolStripMenuItem.Name = "AxisYToolStripMenuItem"
        Me.AxisYToolStripMenuItem.Size = New System.Drawing.Size(124, 26)
        Me.AxisYToolStripMenuItem.Text = "Axis Y"
        '
        'CopyDataIntoClipboarcToolStripMenuItem
        '
        Me.CopyDataIntoClipboarcToolStripMenuItem.Name = "CopyDataIntoClipboarcToolStripMenuItem"
        Me.CopyDataIntoClipboarcToolStripMenuItem.Size = New System.Drawing.Size(248, 24)
        Me.CopyDataIntoClipboarcToolStripMenuItem.Text = "Copy Data into Clipboard"
        '
        'LogScaleToolStripMenuItem
        '
        Me.LogScaleToolStripMenuItem.Name = "LogScaleToolStripMenuItem"
        Me.LogScaleToolStripMenuItem.Size = New System.Drawing.Size(248, 24)
        Me.LogScaleToolStripMenuItem.Text = "Log Scale"
        Me.LogScaleToolStripMenuItem.Visible = False
        '
        'FormatAxisToolStripMenuItem
        '
        Me.FormatAxisToolStripMenuItem.Name = "FormatAxisToolStripMenuItem"
        Me.FormatAxisToolStripMenuItem.Size = New System.Drawing.Size(248, 24)
        Me.FormatAxisToolStripMenuItem.Text = "Format Axis"
        '
        'ChangeColorToolStripMenuItem
        '
        Me.ChangeColorToolStripMenuItem.Name = "ChangeColorToolStripMenuItem"
        Me.ChangeColorToolStripMenuItem.Size = New System.Drawing.Size(248, 24)
        Me.ChangeColorToolStripMenuItem.Text = "Change Color"
        '
        'CalibrationLabel
        '
        Me.CalibrationLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CalibrationLabel.AutoSize = True
        Me.CalibrationLabel.BackColor = System.Drawing.SystemColors.HighlightText
        Me.CalibrationLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CalibrationLabel.Location = New System.Drawing.Point(1037, 245)
        Me.CalibrationLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.CalibrationLabel.Name = "CalibrationLabel"
        Me.CalibrationLabel.Size = New System.Drawing.Size(112, 19)
        Me.CalibrationLabel.TabIndex = 1
        Me.CalibrationLabel.Text = "CalibrationLabel"
        Me.CalibrationLabel.Visible = False
        '
        'k_dTextBox
        '
        Me.k_dTextBox.Location = New System.Drawing.Point(90, 96)
        Me.k_dTextBox.Margin = New System.Windows.Forms.Padding(4)
        Me.k_dTextBox.Name = "k_dTextBox"
        Me.k_dTextBox.Size = New System.Drawing.Size(100, 22)
        Me.k_dTextBox.TabIndex = 2
        '
        'k_kTextBox
        '
        Me.k_kTextBox.Location = New System.Drawing.Point(90, 131)
        Me.k_kTextBox.Margin = New System.Windows.Forms.Padding(4)
        Me.k_kTextBox.Name = "k_kTextBox"
        Me.k_kTextBox.Size = New System.Drawing.Size(100, 22)
        Me.k_kTextBox.TabIndex = 3
        '
        'zTextBox
        '
        Me.zTextBox.Location = New System.Drawing.Point(90, 161)
        Me.zTextBox.Margin = New System.Windows.Forms.Padding(4)
        Me.zTextBox.Name = "zTextBox"
        Me.zTextBox.Size = New System.Drawing.Size(100, 22)
        Me.zTextBox.TabIndex = 4
        '
        'kdLabel
        '
        Me.kdLabel.AutoSize = True
        Me.kdLabel.BackColor = System.Drawing.SystemColors.HighlightText
        Me.kdLabel.Location = New System.Drawing.Point(40, 96)
        Me.kdLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.kdLabel.Name = "kdLabel"
        Me.kdLabel.Size = New System.Drawing.Size(35, 17)
        Me.kdLabel.TabIndex = 5
        Me.kdLabel.Text = "k_d "
        '
        'k_kLabel
        '
        Me.k_kLabel.AutoSize = True
        Me.k_kLabel.BackColor = System.Drawing.SystemColors.HighlightText
        Me.k_kLabel.Location = New System.Drawing.Point(40, 131)
        Me.k_kLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.k_kLabel.Name = "k_kLabel"
        Me.k_kLabel.Size = New System.Drawing.Size(34, 17)
        Me.k_kLabel.TabIndex = 6
        Me.k_kLabel.Text = "k_k "
        '
        'zLabel
        '
        Me.zLabel.AutoSize = True
        Me.zLabel.BackColor = System.Drawing.SystemColors.HighlightText
        Me.zLabel.Location = New System.Drawing.Point(41, 161)
        Me.zLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.zLabel.Name = "zLabel"
        Me.zLabel.Size = New System.Drawing.Size(15, 17)
        Me.zLabel.TabIndex = 7
        Me.zLabel.Text = "z"
        '
        'ChangeParameterButton
        '
        Me.ChangeParameterButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ChangeParameterButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.ChangeParameterButton.Location = New System.Drawing.Point(1055, 467)
        Me.ChangeParameterButton.Margin = New System.Windows.Forms.Padding(4)
        Me.ChangeParameterButton.Name = "ChangeParameterButton"
        Me.ChangeParameterButton.Size = New System.Drawing.Size(132, 71)
        Me.ChangeParameterButton.TabIndex = 8
        Me.ChangeParameterButton.Text = "Change Parameters"
        Me.ChangeParameterButton.UseVisualStyleBackColor = True
        Me.ChangeParameterButton.Visible = True
        '
        'CancelButton3
        '
        Me.CancelButton3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelButton3.AutoSize = True
        Me.CancelButton3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.CancelButton3.Location = New System.Drawing.Point(1254, 555)
        Me.CancelButton3.Margin = New System.Windows.Forms.Padding(4)
        Me.CancelButton3.Name = "CancelButton3"
        Me.CancelButton3.Size = New System.Drawing.Size(132, 68)
        Me.CancelButton3.TabIndex = 9
        Me.CancelButton3.Text = "Cancel"
        Me.CancelButton3.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.SystemColors.Info
        Me.Label5.Location = New System.Drawing.Point(1194, 482)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(0, 17)
        Me.Label5.TabIndex = 10
        '
        'InsertButton
        '
        Me.InsertButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.InsertButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.InsertButton.Location = New System.Drawing.Point(1254, 454)
        Me.InsertButton.Margin = New System.Windows.Forms.Padding(4)
        Me.InsertButton.Name = "InsertButton"
        Me.InsertButton.Size = New System.Drawing.Size(132, 92)
        Me.InsertButton.TabIndex = 11
        Me.InsertButton.Text = "Save Calibrated Parameters"
        Me.InsertButton.UseVisualStyleBackColor = True
        '
        'RichTextBox1
        '
        Me.RichTextBox1.AcceptsTab = True
        Me.RichTextBox1.BackColor = System.Drawing.Color.White
        Me.RichTextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.RichTextBox1.Location = New System.Drawing.Point(25, 185)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.ReadOnly = True
        Me.RichTextBox1.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.RichTextBox1.Size = New System.Drawing.Size(183, 27)
        Me.RichTextBox1.TabIndex = 14
        Me.RichTextBox1.Text = "RichTextBox1"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SpeichernToolStripButton, Me.SaveAllToolStripButton1, Me.DruckenToolStripButton, Me.toolStripSeparator, Me.KopierenToolStripButton, Me.toolStripSeparator1, Me.HilfeToolStripButton})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1393, 27)
        Me.ToolStrip1.TabIndex = 16
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'SpeichernToolStripButton
        '
        Me.SpeichernToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SpeichernToolStripButton.Image = CType(ComponentResourceManager.GetObject("SpeichernToolStripButton.Image"), System.Drawing.Image)
        Me.SpeichernToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SpeichernToolStripButton.Name = "SpeichernToolStripButton"
        Me.SpeichernToolStripButton.Size = New System.Drawing.Size(24, 24)
        Me.SpeichernToolStripButton.Text = "&Save"
        '
        'SaveAllToolStripButton1
        '
        Me.SaveAllToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SaveAllToolStripButton1.Image = CType(ComponentResourceManager.GetObject("SaveAllToolStripButton1.Image"), System.Drawing.Image)
        Me.SaveAllToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SaveAllToolStripButton1.Name = "SaveAllToolStripButton1"
        Me.SaveAllToolStripButton1.Size = New System.Drawing.Size(24, 24)
        Me.SaveAllToolStripButton1.Text = "Save All"
        '
        'DruckenToolStripButton
        '
        Me.DruckenToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.DruckenToolStripButton.Image = CType(ComponentResourceManager.GetObject("DruckenToolStripButton.Image"), System.Drawing.Image)
        Me.DruckenToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.DruckenToolStripButton.Name = "DruckenToolStripButton"
        Me.DruckenToolStripButton.Size = New System.Drawing.Size(24, 24)
        Me.DruckenToolStripButton.Text = "&Print"
        '
        'toolStripSeparator
        '
        Me.toolStripSeparator.Name = "toolStripSeparator"
        Me.toolStripSeparator.Size = New System.Drawing.Size(6, 27)
        '
        'KopierenToolStripButton
        '
        Me.KopierenToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.KopierenToolStripButton.Image = CType(ComponentResourceManager.GetObject("KopierenToolStripButton.Image"), System.Drawing.Image)
        Me.KopierenToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.KopierenToolStripButton.Name = "KopierenToolStripButton"
        Me.KopierenToolStripButton.Size = New System.Drawing.Size(24, 24)
        Me.KopierenToolStripButton.Text = "&Copy"
        '
        'toolStripSeparator1
        '
        Me.toolStripSeparator1.Name = "toolStripSeparator1"
        Me.toolStripSeparator1.Size = New System.Drawing.Size(6, 27)
        '
        'HilfeToolStripButton
        '
        Me.HilfeToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.HilfeToolStripButton.Image = CType(ComponentResourceManager.GetObject("HilfeToolStripButton.Image"), System.Drawing.Image)
        Me.HilfeToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.HilfeToolStripButton.Name = "HilfeToolStripButton"
        Me.HilfeToolStripButton.Size = New System.Drawing.Size(24, 24)
        Me.HilfeToolStripButton.Text = "Help"
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'ObjFunVal
        '
        Me.ObjFunVal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ObjFunVal.AutoSize = True
        Me.ObjFunVal.Location = New System.Drawing.Point(1034, 281)
        Me.ObjFunVal.Name = "ObjFunVal"
        Me.ObjFunVal.Size = New System.Drawing.Size(165, 17)
        Me.ObjFunVal.TabIndex = 18
        Me.ObjFunVal.Text = "Objective Function Value"
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Location = New System.Drawing.Point(12, 26)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1233, 590)
        Me.TabControl1.TabIndex = 23
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.TKTDGroupBox)
        Me.TabPage1.Controls.Add(Me.WorsePictureBox)
        Me.TabPage1.Controls.Add(Me.EqualPictureBox)
        Me.TabPage1.Controls.Add(Me.BetterPictureBox)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.CaliChart)
        Me.TabPage1.Controls.Add(Me.CalibrationLabel)
        Me.TabPage1.Controls.Add(Me.ObjFunVal)
        Me.TabPage1.Controls.Add(Me.ChangeParameterButton)
        Me.TabPage1.Location = New System.Drawing.Point(4, 25)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(1225, 561)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "TabPage1"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'WorsePictureBox
        '
        Me.WorsePictureBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WorsePictureBox.BackgroundImage = CType(ComponentResourceManager.GetObject("WorsePictureBox.BackgroundImage"), System.Drawing.Image)
        Me.WorsePictureBox.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.WorsePictureBox.Location = New System.Drawing.Point(1146, 406)
        Me.WorsePictureBox.Name = "WorsePictureBox"
        Me.WorsePictureBox.Size = New System.Drawing.Size(48, 41)
        Me.WorsePictureBox.TabIndex = 71
        Me.WorsePictureBox.TabStop = False
        Me.WorsePictureBox.Visible = False
        '
        'EqualPictureBox
        '
        Me.EqualPictureBox.BackgroundImage = CType(ComponentResourceManager.GetObject("EqualPictureBox.BackgroundImage"), System.Drawing.Image)
        Me.EqualPictureBox.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.EqualPictureBox.Location = New System.Drawing.Point(1146, 407)
        Me.EqualPictureBox.Name = "EqualPictureBox"
        Me.EqualPictureBox.Size = New System.Drawing.Size(48, 41)
        Me.EqualPictureBox.TabIndex = 70
        Me.EqualPictureBox.TabStop = False
        Me.EqualPictureBox.Visible = False
        '
        'BetterPictureBox
        '
        Me.BetterPictureBox.BackgroundImage = CType(ComponentResourceManager.GetObject("BetterPictureBox.BackgroundImage"), System.Drawing.Image)
        Me.BetterPictureBox.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.BetterPictureBox.Location = New System.Drawing.Point(1146, 406)
        Me.BetterPictureBox.Name = "BetterPictureBox"
        Me.BetterPictureBox.Size = New System.Drawing.Size(48, 41)
        Me.BetterPictureBox.TabIndex = 69
        Me.BetterPictureBox.TabStop = False
        Me.BetterPictureBox.Visible = False
        '
        'TKDataGrid
        '
        Me.TKDataGrid.AllowUserToAddRows = False
        Me.TKDataGrid.AllowUserToDeleteRows = False
        Me.TKDataGrid.AllowUserToResizeColumns = False
        Me.TKDataGrid.AllowUserToResizeRows = False
        Me.TKDataGrid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.TKDataGrid.BackgroundColor = System.Drawing.SystemColors.ButtonHighlight
        Me.TKDataGrid.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TKDataGrid.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableWithoutHeaderText
        Me.TKDataGrid.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle12.BackColor = System.Drawing.SystemColors.ButtonHighlight
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle12.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle12.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle12.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TKDataGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle12
        Me.TKDataGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.TKDataGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2})
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle13.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle13.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle13.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.TKDataGrid.DefaultCellStyle = DataGridViewCellStyle13
        Me.TKDataGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TKDataGrid.EnableHeadersVisualStyles = False
        Me.TKDataGrid.GridColor = System.Drawing.SystemColors.Control
        Me.TKDataGrid.Location = New System.Drawing.Point(3, 18)
        Me.TKDataGrid.Margin = New System.Windows.Forms.Padding(4)
        Me.TKDataGrid.Name = "TKDataGrid"
        Me.TKDataGrid.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle14.BackColor = System.Drawing.Color.Transparent
        DataGridViewCellStyle14.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        DataGridViewCellStyle14.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle14.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle14.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle14.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TKDataGrid.RowHeadersDefaultCellStyle = DataGridViewCellStyle14
        Me.TKDataGrid.RowHeadersVisible = False
        Me.TKDataGrid.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.TKDataGrid.Size = New System.Drawing.Size(202, 197)
        Me.TKDataGrid.StandardTab = True
        Me.TKDataGrid.TabIndex = 68
        Me.TKDataGrid.Visible = False
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(1036, 264)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(165, 17)
        Me.Label1.TabIndex = 19
        Me.Label1.Text = "Objective Function Value"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.PredictedMeasuredChart)
        Me.TabPage2.Location = New System.Drawing.Point(4, 25)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(1225, 561)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "TabPage2"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'PredictedMeasuredChart
        '
        Me.PredictedMeasuredChart.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PredictedMeasuredChart.BorderlineWidth = 10
        ChartArea3.Name = "ChartArea1"
        Me.PredictedMeasuredChart.ChartAreas.Add(ChartArea3)
        Me.PredictedMeasuredChart.ContextMenuStrip = Me.ContextMenuStrip1
        Legend1.Font = New System.Drawing.Font("Arial", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Legend1.IsTextAutoFit = False
        Legend1.Name = "Legend1"
        Me.PredictedMeasuredChart.Legends.Add(Legend1)
        Me.PredictedMeasuredChart.Location = New System.Drawing.Point(7, 7)
        Me.PredictedMeasuredChart.Margin = New System.Windows.Forms.Padding(4)
        Me.PredictedMeasuredChart.Name = "PredictedMeasuredChart"
        Me.PredictedMeasuredChart.Palette = System.Windows.Forms.DataVisualization.Charting.ChartColorPalette.Bright
        Series1.BorderWidth = 10
        Series1.ChartArea = "ChartArea1"
        Series1.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Point
        Series1.Legend = "Legend1"
        Series1.Name = "Series1"
        Me.PredictedMeasuredChart.Series.Add(Series1)
        Me.PredictedMeasuredChart.Size = New System.Drawing.Size(1032, 566)
        Me.PredictedMeasuredChart.TabIndex = 1
        Me.PredictedMeasuredChart.Text = "Chart1"
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.TabPage3.Controls.Add(Me.StatistikStudyDataGrid)
        Me.TabPage3.Controls.Add(Me.StatistikDataGrid)
        Me.TabPage3.Controls.Add(Me.StatisticsTreeView)
        Me.TabPage3.Controls.Add(Me.LoglikelihoodLabel)
        Me.TabPage3.Controls.Add(Me.LoglikelihoodTextBox)
        Me.TabPage3.Controls.Add(Me.R2Label)
        Me.TabPage3.Controls.Add(Me.RichTextBox2)
        Me.TabPage3.Controls.Add(Me.Label6)
        Me.TabPage3.Location = New System.Drawing.Point(4, 25)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(1225, 561)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "TabPage3"
        '
        'StatistikStudyDataGrid
        '
        Me.StatistikStudyDataGrid.AllowUserToAddRows = False
        Me.StatistikStudyDataGrid.AllowUserToDeleteRows = False
        Me.StatistikStudyDataGrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.StatistikStudyDataGrid.BackgroundColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.StatistikStudyDataGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.StatistikStudyDataGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.StatistikStudyDataGrid.DefaultCellStyle = DataGridViewCellStyle4
        Me.StatistikStudyDataGrid.Location = New System.Drawing.Point(3, 287)
        Me.StatistikStudyDataGrid.Name = "StatistikStudyDataGrid"
        Me.StatistikStudyDataGrid.ReadOnly = True
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.StatistikStudyDataGrid.RowHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.StatistikStudyDataGrid.RowTemplate.Height = 24
        Me.StatistikStudyDataGrid.Size = New System.Drawing.Size(1219, 271)
        Me.StatistikStudyDataGrid.TabIndex = 31
        '
        'StatistikDataGrid
        '
        Me.StatistikDataGrid.AllowUserToAddRows = False
        Me.StatistikDataGrid.AllowUserToDeleteRows = False
        Me.StatistikDataGrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.StatistikDataGrid.BackgroundColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.StatistikDataGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.StatistikDataGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.StatistikDataGrid.DefaultCellStyle = DataGridViewCellStyle7
        Me.StatistikDataGrid.Location = New System.Drawing.Point(3, 3)
        Me.StatistikDataGrid.Name = "StatistikDataGrid"
        Me.StatistikDataGrid.ReadOnly = True
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.StatistikDataGrid.RowHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.StatistikDataGrid.RowTemplate.Height = 24
        Me.StatistikDataGrid.Size = New System.Drawing.Size(1219, 278)
        Me.StatistikDataGrid.TabIndex = 30
        '
        'StatisticsTreeView
        '
        Me.StatisticsTreeView.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.StatisticsTreeView.Location = New System.Drawing.Point(253, 17)
        Me.StatisticsTreeView.Name = "StatisticsTreeView"
        Me.StatisticsTreeView.Size = New System.Drawing.Size(120, 147)
        Me.StatisticsTreeView.TabIndex = 29
        '
        'LoglikelihoodLabel
        '
        Me.LoglikelihoodLabel.AutoSize = True
        Me.LoglikelihoodLabel.BackColor = System.Drawing.SystemColors.HighlightText
        Me.LoglikelihoodLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LoglikelihoodLabel.Location = New System.Drawing.Point(24, 45)
        Me.LoglikelihoodLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LoglikelihoodLabel.Name = "LoglikelihoodLabel"
        Me.LoglikelihoodLabel.Size = New System.Drawing.Size(128, 19)
        Me.LoglikelihoodLabel.TabIndex = 28
        Me.LoglikelihoodLabel.Text = "LoglikelihoodLabel"
        Me.LoglikelihoodLabel.Visible = False
        '
        'LoglikelihoodTextBox
        '
        Me.LoglikelihoodTextBox.AcceptsTab = True
        Me.LoglikelihoodTextBox.BackColor = System.Drawing.Color.White
        Me.LoglikelihoodTextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.LoglikelihoodTextBox.Location = New System.Drawing.Point(59, 17)
        Me.LoglikelihoodTextBox.Name = "LoglikelihoodTextBox"
        Me.LoglikelihoodTextBox.ReadOnly = True
        Me.LoglikelihoodTextBox.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.LoglikelihoodTextBox.Size = New System.Drawing.Size(156, 175)
        Me.LoglikelihoodTextBox.TabIndex = 27
        Me.LoglikelihoodTextBox.Text = "Log Likelihood Value"
        '
        'R2Label
        '
        Me.R2Label.AutoSize = True
        Me.R2Label.BackColor = System.Drawing.SystemColors.HighlightText
        Me.R2Label.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.R2Label.Location = New System.Drawing.Point(831, 5)
        Me.R2Label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.R2Label.Name = "R2Label"
        Me.R2Label.Size = New System.Drawing.Size(63, 19)
        Me.R2Label.TabIndex = 24
        Me.R2Label.Text = "R2Label"
        Me.R2Label.Visible = False
        '
        'RichTextBox2
        '
        Me.RichTextBox2.AcceptsTab = True
        Me.RichTextBox2.BackColor = System.Drawing.Color.White
        Me.RichTextBox2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.RichTextBox2.Location = New System.Drawing.Point(24, 17)
        Me.RichTextBox2.Name = "RichTextBox2"
        Me.RichTextBox2.ReadOnly = True
        Me.RichTextBox2.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.RichTextBox2.Size = New System.Drawing.Size(156, 174)
        Me.RichTextBox2.TabIndex = 25
        Me.RichTextBox2.Text = "r^2"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(567, 85)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(165, 17)
        Me.Label6.TabIndex = 26
        Me.Label6.Text = "Objective Function Value"
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.ReportRTB)
        Me.TabPage4.Location = New System.Drawing.Point(4, 25)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(1225, 561)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "TabPage4"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'ReportRTB
        '
        Me.ReportRTB.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ReportRTB.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.ReportRTB.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ReportRTB.BulletIndent = 4
        Me.ReportRTB.Font = New System.Drawing.Font("Courier New", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ReportRTB.Location = New System.Drawing.Point(3, 3)
        Me.ReportRTB.Name = "ReportRTB"
        Me.ReportRTB.ReadOnly = True
        Me.ReportRTB.Size = New System.Drawing.Size(1219, 555)
        Me.ReportRTB.TabIndex = 1
        Me.ReportRTB.Text = ""
        '
        'FittingLLCheckbox
        '
        Me.FittingLLCheckbox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FittingLLCheckbox.AutoSize = True
        Me.FittingLLCheckbox.Location = New System.Drawing.Point(1254, 333)
        Me.FittingLLCheckbox.Name = "FittingLLCheckbox"
        Me.FittingLLCheckbox.Size = New System.Drawing.Size(65, 21)
        Me.FittingLLCheckbox.TabIndex = 73
        Me.FittingLLCheckbox.Text = "Fit LL"
        Me.FittingLLCheckbox.UseVisualStyleBackColor = True
        '
        'CIButton
        '
        Me.CIButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CIButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CIButton.Location = New System.Drawing.Point(1254, 255)
        Me.CIButton.Margin = New System.Windows.Forms.Padding(4)
        Me.CIButton.Name = "CIButton"
        Me.CIButton.Size = New System.Drawing.Size(132, 71)
        Me.CIButton.TabIndex = 72
        Me.CIButton.Text = "Calculate Confidence Intervals"
        Me.CIButton.UseVisualStyleBackColor = True
        '
        'StudyNameTextBox
        '
        Me.StudyNameTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.StudyNameTextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.StudyNameTextBox.Location = New System.Drawing.Point(12, 622)
        Me.StudyNameTextBox.Multiline = True
        Me.StudyNameTextBox.Name = "StudyNameTextBox"
        Me.StudyNameTextBox.ReadOnly = True
        Me.StudyNameTextBox.Size = New System.Drawing.Size(1229, 22)
        Me.StudyNameTextBox.TabIndex = 24
        Me.StudyNameTextBox.Text = "StudyName"
        '
        'StudyComboBox
        '
        Me.StudyComboBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.StudyComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.StudyComboBox.FormattingEnabled = True
        Me.StudyComboBox.Location = New System.Drawing.Point(1265, 26)
        Me.StudyComboBox.Name = "StudyComboBox"
        Me.StudyComboBox.Size = New System.Drawing.Size(121, 24)
        Me.StudyComboBox.TabIndex = 101
        Me.StudyComboBox.Visible = False
        '
        'GrowthRateDataGrid
        '
        Me.GrowthRateDataGrid.AllowUserToAddRows = False
        Me.GrowthRateDataGrid.AllowUserToDeleteRows = False
        Me.GrowthRateDataGrid.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GrowthRateDataGrid.BackgroundColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GrowthRateDataGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.GrowthRateDataGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle10.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.GrowthRateDataGrid.DefaultCellStyle = DataGridViewCellStyle10
        Me.GrowthRateDataGrid.Location = New System.Drawing.Point(1292, 67)
        Me.GrowthRateDataGrid.Name = "GrowthRateDataGrid"
        Me.GrowthRateDataGrid.ReadOnly = True
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle11.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle11.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GrowthRateDataGrid.RowHeadersDefaultCellStyle = DataGridViewCellStyle11
        Me.GrowthRateDataGrid.RowTemplate.Height = 24
        Me.GrowthRateDataGrid.Size = New System.Drawing.Size(63, 56)
        Me.GrowthRateDataGrid.TabIndex = 106
        Me.GrowthRateDataGrid.Visible = False
        '
        'Column1
        '
        Me.Column1.HeaderText = "Parameter"
        Me.Column1.Name = "Column1"
        Me.Column1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column2
        '
        Me.Column2.HeaderText = "Value"
        Me.Column2.Name = "Column2"
        Me.Column2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'TKTDGroupBox
        '
        Me.TKTDGroupBox.Controls.Add(Me.HideCellPictureBox)
        Me.TKTDGroupBox.Controls.Add(Me.TKDataGrid)
        Me.TKTDGroupBox.Controls.Add(Me.k_kLabel)
        Me.TKTDGroupBox.Controls.Add(Me.zLabel)
        Me.TKTDGroupBox.Controls.Add(Me.k_dTextBox)
        Me.TKTDGroupBox.Controls.Add(Me.k_kTextBox)
        Me.TKTDGroupBox.Controls.Add(Me.zTextBox)
        Me.TKTDGroupBox.Controls.Add(Me.RichTextBox1)
        Me.TKTDGroupBox.Controls.Add(Me.kdLabel)
        Me.TKTDGroupBox.Location = New System.Drawing.Point(1011, 7)
        Me.TKTDGroupBox.Name = "TKTDGroupBox"
        Me.TKTDGroupBox.Size = New System.Drawing.Size(208, 218)
        Me.TKTDGroupBox.TabIndex = 72
        Me.TKTDGroupBox.TabStop = False
        Me.TKTDGroupBox.Text = "TK-TD Parameters"
        '
        'HideCellPictureBox
        '
        Me.HideCellPictureBox.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.HideCellPictureBox.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.HideCellPictureBox.Location = New System.Drawing.Point(3, 185)
        Me.HideCellPictureBox.Name = "HideCellPictureBox"
        Me.HideCellPictureBox.Size = New System.Drawing.Size(202, 30)
        Me.HideCellPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.HideCellPictureBox.TabIndex = 138
        Me.HideCellPictureBox.TabStop = False
        '
        'CalibrationResultForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(1393, 656)
        Me.Controls.Add(Me.FittingLLCheckbox)
        Me.Controls.Add(Me.CIButton)
        Me.Controls.Add(Me.GrowthRateDataGrid)
        Me.Controls.Add(Me.StudyComboBox)
        Me.Controls.Add(Me.StudyNameTextBox)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.CancelButton3)
        Me.Controls.Add(Me.InsertButton)
        Me.Icon = CType(ComponentResourceManager.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "CalibrationResultForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text = "Calibration Result"
        CType(Me.CaliChart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.WorsePictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EqualPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BetterPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TKDataGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        CType(Me.PredictedMeasuredChart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        CType(Me.StatistikStudyDataGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatistikDataGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage4.ResumeLayout(False)
        CType(Me.GrowthRateDataGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TKTDGroupBox.ResumeLayout(False)
        Me.TKTDGroupBox.PerformLayout()
        CType(Me.HideCellPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
