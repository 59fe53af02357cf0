Namespace Lemna
Partial Class ValidationForm2
    Inherits System.Windows.Forms.Form

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim ChartArea1 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Legend1 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim Series1 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ValidationForm2))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.CaliChart = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.HToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MajorgridToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AxisToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AxisYToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LogScaleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FormatAxisToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChangeColorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CancelButton3 = New System.Windows.Forms.Button()
        Me.OptionsComboBox = New System.Windows.Forms.ComboBox()
        Me.ConcListBox = New System.Windows.Forms.CheckedListBox()
        Me.ExpDataCheckedListBox = New System.Windows.Forms.CheckedListBox()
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
        Me.ReportButton = New System.Windows.Forms.Button()
        Me.GrowthGroupBox = New System.Windows.Forms.GroupBox()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.StudyNameTextBox = New System.Windows.Forms.TextBox()
        Me.StudyComboBox = New System.Windows.Forms.ComboBox()
        Me.StatistikStudyDataGrid = New System.Windows.Forms.DataGridView()
        Me.StatistikDataGrid = New System.Windows.Forms.DataGridView()
        Me.GrowthRateDataGrid = New System.Windows.Forms.DataGridView()
        Me.Button1 = New System.Windows.Forms.Button()
        CType(Me.CaliChart, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.GrowthGroupBox.SuspendLayout()
        CType(Me.StatistikStudyDataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatistikDataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrowthRateDataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CaliChart
        '
        Me.CaliChart.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.CaliChart.BorderlineWidth = 10
        ChartArea1.AxisX.IsStartedFromZero = False
        ChartArea1.AxisX.Minimum = 0.1R
        ChartArea1.AxisX2.Minimum = 0.1R
        ChartArea1.AxisY.IsStartedFromZero = False
        ChartArea1.AxisY.Minimum = 0.1R
        ChartArea1.AxisY2.IsStartedFromZero = False
        ChartArea1.AxisY2.Minimum = 0.1R
        ChartArea1.Name = "ChartArea1"
        Me.CaliChart.ChartAreas.Add(ChartArea1)
        Me.CaliChart.ContextMenuStrip = Me.ContextMenuStrip1
        Legend1.Font = New System.Drawing.Font("Arial", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Legend1.IsTextAutoFit = False
        Legend1.Name = "Legend1"
        Me.CaliChart.Legends.Add(Legend1)
        Me.CaliChart.Location = New System.Drawing.Point(13, 29)
        Me.CaliChart.Margin = New System.Windows.Forms.Padding(4)
        Me.CaliChart.Name = "CaliChart"
        Me.CaliChart.Palette = System.Windows.Forms.DataVisualization.Charting.ChartColorPalette.Bright
        Series1.BorderWidth = 10
        Series1.ChartArea = "ChartArea1"
        Series1.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Point
        Series1.Legend = "Legend1"
        Series1.MarkerBorderWidth = 5
        Series1.Name = "Series1"
        Series1.XValueMember = "{1,100}"
        Me.CaliChart.Series.Add(Series1)
        Me.CaliChart.Size = New System.Drawing.Size(901, 608)
        Me.CaliChart.TabIndex = 1
        Me.CaliChart.Text = "CaliChart"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HToolStripMenuItem, Me.MajorgridToolStripMenuItem, Me.LogScaleToolStripMenuItem, Me.FormatAxisToolStripMenuItem, Me.ChangeColorToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(169, 124)
        '
        'HToolStripMenuItem
        '
        Me.HToolStripMenuItem.Name = "HToolStripMenuItem"
        Me.HToolStripMenuItem.Size = New System.Drawing.Size(168, 24)
        Me.HToolStripMenuItem.Text = "Hide Legend"
        '
        'MajorgridToolStripMenuItem
        '
        Me.MajorgridToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AxisToolStripMenuItem, Me.AxisYToolStripMenuItem})
        Me.MajorgridToolStripMenuItem.Name = "MajorgridToolStripMenuItem"
        Me.MajorgridToolStripMenuItem.Size = New System.Drawing.Size(168, 24)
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
        'LogScaleToolStripMenuItem
        '
        Me.LogScaleToolStripMenuItem.Name = "LogScaleToolStripMenuItem"
        Me.LogScaleToolStripMenuItem.Size = New System.Drawing.Size(168, 24)
        Me.LogScaleToolStripMenuItem.Text = "Log Scale"
        '
        'FormatAxisToolStripMenuItem
        '
        Me.FormatAxisToolStripMenuItem.Name = "FormatAxisToolStripMenuItem"
        Me.FormatAxisToolStripMenuItem.Size = New System.Drawing.Size(168, 24)
        Me.FormatAxisToolStripMenuItem.Text = "Format Axis"
        '
        'ChangeColorToolStripMenuItem
        '
        Me.ChangeColorToolStripMenuItem.Name = "ChangeColorToolStripMenuItem"
        Me.ChangeColorToolStripMenuItem.Size = New System.Drawing.Size(168, 24)
        Me.ChangeColorToolStripMenuItem.Text = "Change Color"
        '
        'CancelButton3
        '
        Me.CancelButton3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelButton3.AutoSize = True
        Me.CancelButton3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.CancelButton3.Location = New System.Drawing.Point(970, 602)
        Me.CancelButton3.Margin = New System.Windows.Forms.Padding(4)
        Me.CancelButton3.Name = "CancelButton3"
        Me.CancelButton3.Size = New System.Drawing.Size(188, 35)
        Me.CancelButton3.TabIndex = 10
        Me.CancelButton3.Text = "Cancel"
        Me.CancelButton3.UseVisualStyleBackColor = True
        '
        'OptionsComboBox
        '
        Me.OptionsComboBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OptionsComboBox.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.OptionsComboBox.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.OptionsComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.OptionsComboBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.OptionsComboBox.FormattingEnabled = True
        Me.OptionsComboBox.Location = New System.Drawing.Point(970, 46)
        Me.OptionsComboBox.Name = "OptionsComboBox"
        Me.OptionsComboBox.Size = New System.Drawing.Size(189, 26)
        Me.OptionsComboBox.TabIndex = 11
        '
        'ConcListBox
        '
        Me.ConcListBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ConcListBox.CheckOnClick = True
        Me.ConcListBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.ConcListBox.FormattingEnabled = True
        Me.ConcListBox.HorizontalScrollbar = True
        Me.ConcListBox.Location = New System.Drawing.Point(970, 96)
        Me.ConcListBox.Name = "ConcListBox"
        Me.ConcListBox.Size = New System.Drawing.Size(190, 23)
        Me.ConcListBox.TabIndex = 12
        Me.ConcListBox.Visible = False
        '
        'ExpDataCheckedListBox
        '
        Me.ExpDataCheckedListBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ExpDataCheckedListBox.CheckOnClick = True
        Me.ExpDataCheckedListBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ExpDataCheckedListBox.FormattingEnabled = True
        Me.ExpDataCheckedListBox.Location = New System.Drawing.Point(970, 237)
        Me.ExpDataCheckedListBox.Name = "ExpDataCheckedListBox"
        Me.ExpDataCheckedListBox.Size = New System.Drawing.Size(188, 23)
        Me.ExpDataCheckedListBox.TabIndex = 14
        Me.ExpDataCheckedListBox.Visible = False
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SpeichernToolStripButton, Me.SaveAllToolStripButton1, Me.DruckenToolStripButton, Me.toolStripSeparator, Me.KopierenToolStripButton, Me.toolStripSeparator1, Me.HilfeToolStripButton})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1177, 27)
        Me.ToolStrip1.TabIndex = 36
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'SpeichernToolStripButton
        '
        Me.SpeichernToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SpeichernToolStripButton.Image = CType(resources.GetObject("SpeichernToolStripButton.Image"), System.Drawing.Image)
        Me.SpeichernToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SpeichernToolStripButton.Name = "SpeichernToolStripButton"
        Me.SpeichernToolStripButton.Size = New System.Drawing.Size(24, 24)
        Me.SpeichernToolStripButton.Text = "&Save"
        '
        'SaveAllToolStripButton1
        '
        Me.SaveAllToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SaveAllToolStripButton1.Image = CType(resources.GetObject("SaveAllToolStripButton1.Image"), System.Drawing.Image)
        Me.SaveAllToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SaveAllToolStripButton1.Name = "SaveAllToolStripButton1"
        Me.SaveAllToolStripButton1.Size = New System.Drawing.Size(24, 24)
        Me.SaveAllToolStripButton1.Text = "Save All"
        '
        'DruckenToolStripButton
        '
        Me.DruckenToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.DruckenToolStripButton.Image = CType(resources.GetObject("DruckenToolStripButton.Image"), System.Drawing.Image)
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
        Me.KopierenToolStripButton.Image = CType(resources.GetObject("KopierenToolStripButton.Image"), System.Drawing.Image)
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
        Me.HilfeToolStripButton.Image = CType(resources.GetObject("HilfeToolStripButton.Image"), System.Drawing.Image)
        Me.HilfeToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.HilfeToolStripButton.Name = "HilfeToolStripButton"
        Me.HilfeToolStripButton.Size = New System.Drawing.Size(24, 24)
        Me.HilfeToolStripButton.Text = "Help"
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'ReportButton
        '
        Me.ReportButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ReportButton.AutoSize = True
        Me.ReportButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.ReportButton.Location = New System.Drawing.Point(971, 525)
        Me.ReportButton.Margin = New System.Windows.Forms.Padding(4)
        Me.ReportButton.Name = "ReportButton"
        Me.ReportButton.Size = New System.Drawing.Size(188, 69)
        Me.ReportButton.TabIndex = 38
        Me.ReportButton.Text = "Report"
        Me.ReportButton.UseVisualStyleBackColor = True
        '
        'GrowthGroupBox
        '
        Me.GrowthGroupBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GrowthGroupBox.Controls.Add(Me.RadioButton3)
        Me.GrowthGroupBox.Controls.Add(Me.RadioButton2)
        Me.GrowthGroupBox.Controls.Add(Me.RadioButton1)
        Me.GrowthGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.GrowthGroupBox.Location = New System.Drawing.Point(970, 367)
        Me.GrowthGroupBox.Name = "GrowthGroupBox"
        Me.GrowthGroupBox.Size = New System.Drawing.Size(188, 100)
        Me.GrowthGroupBox.TabIndex = 39
        Me.GrowthGroupBox.TabStop = False
        Me.GrowthGroupBox.Text = "Output"
        Me.GrowthGroupBox.Visible = False
        '
        'RadioButton3
        '
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.RadioButton3.Location = New System.Drawing.Point(11, 75)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(102, 22)
        Me.RadioButton3.TabIndex = 2
        Me.RadioButton3.Text = "Frond Area"
        Me.RadioButton3.UseVisualStyleBackColor = True
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.RadioButton2.Location = New System.Drawing.Point(11, 47)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(125, 22)
        Me.RadioButton2.TabIndex = 1
        Me.RadioButton2.Text = "Biomass (Dry)"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Checked = True
        Me.RadioButton1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.RadioButton1.Location = New System.Drawing.Point(11, 21)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(150, 22)
        Me.RadioButton1.TabIndex = 0
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "Number of Fronds"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'StudyNameTextBox
        '
        Me.StudyNameTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.StudyNameTextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.StudyNameTextBox.Location = New System.Drawing.Point(13, 644)
        Me.StudyNameTextBox.Multiline = True
        Me.StudyNameTextBox.Name = "StudyNameTextBox"
        Me.StudyNameTextBox.ReadOnly = True
        Me.StudyNameTextBox.Size = New System.Drawing.Size(901, 22)
        Me.StudyNameTextBox.TabIndex = 40
        Me.StudyNameTextBox.Text = "StudyName"
        '
        'StudyComboBox
        '
        Me.StudyComboBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.StudyComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.StudyComboBox.FormattingEnabled = True
        Me.StudyComboBox.Location = New System.Drawing.Point(970, 16)
        Me.StudyComboBox.Name = "StudyComboBox"
        Me.StudyComboBox.Size = New System.Drawing.Size(188, 24)
        Me.StudyComboBox.TabIndex = 102
        Me.StudyComboBox.Visible = False
        '
        'StatistikStudyDataGrid
        '
        Me.StatistikStudyDataGrid.AllowUserToAddRows = False
        Me.StatistikStudyDataGrid.AllowUserToDeleteRows = False
        Me.StatistikStudyDataGrid.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.StatistikStudyDataGrid.BackgroundColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.StatistikStudyDataGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.StatistikStudyDataGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.StatistikStudyDataGrid.DefaultCellStyle = DataGridViewCellStyle2
        Me.StatistikStudyDataGrid.Location = New System.Drawing.Point(1032, 135)
        Me.StatistikStudyDataGrid.Name = "StatistikStudyDataGrid"
        Me.StatistikStudyDataGrid.ReadOnly = True
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.StatistikStudyDataGrid.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.StatistikStudyDataGrid.RowTemplate.Height = 24
        Me.StatistikStudyDataGrid.Size = New System.Drawing.Size(51, 53)
        Me.StatistikStudyDataGrid.TabIndex = 106
        Me.StatistikStudyDataGrid.Visible = False
        '
        'StatistikDataGrid
        '
        Me.StatistikDataGrid.AllowUserToAddRows = False
        Me.StatistikDataGrid.AllowUserToDeleteRows = False
        Me.StatistikDataGrid.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.StatistikDataGrid.BackgroundColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.StatistikDataGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.StatistikDataGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.StatistikDataGrid.DefaultCellStyle = DataGridViewCellStyle5
        Me.StatistikDataGrid.Location = New System.Drawing.Point(969, 135)
        Me.StatistikDataGrid.Name = "StatistikDataGrid"
        Me.StatistikDataGrid.ReadOnly = True
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.StatistikDataGrid.RowHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.StatistikDataGrid.RowTemplate.Height = 24
        Me.StatistikDataGrid.Size = New System.Drawing.Size(63, 53)
        Me.StatistikDataGrid.TabIndex = 105
        Me.StatistikDataGrid.Visible = False
        '
        'GrowthRateDataGrid
        '
        Me.GrowthRateDataGrid.AllowUserToAddRows = False
        Me.GrowthRateDataGrid.AllowUserToDeleteRows = False
        Me.GrowthRateDataGrid.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GrowthRateDataGrid.BackgroundColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GrowthRateDataGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.GrowthRateDataGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.GrowthRateDataGrid.DefaultCellStyle = DataGridViewCellStyle8
        Me.GrowthRateDataGrid.Location = New System.Drawing.Point(1082, 135)
        Me.GrowthRateDataGrid.Name = "GrowthRateDataGrid"
        Me.GrowthRateDataGrid.ReadOnly = True
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GrowthRateDataGrid.RowHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.GrowthRateDataGrid.RowTemplate.Height = 24
        Me.GrowthRateDataGrid.Size = New System.Drawing.Size(63, 53)
        Me.GrowthRateDataGrid.TabIndex = 107
        Me.GrowthRateDataGrid.Visible = False
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.AutoSize = True
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.Button1.Location = New System.Drawing.Point(969, 474)
        Me.Button1.Margin = New System.Windows.Forms.Padding(4)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(189, 43)
        Me.Button1.TabIndex = 108
        Me.Button1.Text = "Sensitivity Analysis"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = True
        '
        'ValidationForm2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1177, 665)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.StudyComboBox)
        Me.Controls.Add(Me.StudyNameTextBox)
        Me.Controls.Add(Me.GrowthGroupBox)
        Me.Controls.Add(Me.ReportButton)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.ExpDataCheckedListBox)
        Me.Controls.Add(Me.ConcListBox)
        Me.Controls.Add(Me.OptionsComboBox)
        Me.Controls.Add(Me.CancelButton3)
        Me.Controls.Add(Me.CaliChart)
        Me.Controls.Add(Me.StatistikDataGrid)
        Me.Controls.Add(Me.GrowthRateDataGrid)
        Me.Controls.Add(Me.StatistikStudyDataGrid)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "ValidationForm2"
        Me.Text = "Verification Result"
        CType(Me.CaliChart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.GrowthGroupBox.ResumeLayout(False)
        Me.GrowthGroupBox.PerformLayout()
        CType(Me.StatistikStudyDataGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatistikDataGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrowthRateDataGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
