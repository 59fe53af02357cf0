Namespace MoLePo
Partial Class Test
    Inherits System.Windows.Forms.Form

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Test))
        Me.StudyNameListView = New System.Windows.Forms.ListView()
        Me.CommentTextBox = New System.Windows.Forms.TextBox()
        Me.CommentLabel = New System.Windows.Forms.Label()
        Me.StudyNameLabel = New System.Windows.Forms.Label()
        Me.AddStudyButton = New System.Windows.Forms.Button()
        Me.DataTabControl = New System.Windows.Forms.TabControl()
        Me.EnvTabPage = New System.Windows.Forms.TabPage()
        Me.NutrientFunctionComboBox = New System.Windows.Forms.ComboBox()
        Me.StudyComboBox = New System.Windows.Forms.ComboBox()
        Me.EnvironmentDataGrid = New System.Windows.Forms.DataGridView()
        Me.RespFactorCheckBox = New System.Windows.Forms.CheckBox()
        Me.PhotoFactorCheckBox = New System.Windows.Forms.CheckBox()
        Me.OptEnviroCheckBox = New System.Windows.Forms.CheckBox()
        Me.ExpDataTab = New System.Windows.Forms.TabPage()
        Me.DiffGrowthratesCheckBox = New System.Windows.Forms.CheckBox()
        Me.InfoStudyTextBox = New System.Windows.Forms.TextBox()
        Me.InterPolCextComboBox = New System.Windows.Forms.ComboBox()
        Me.CextInterpolLabel = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.StudyComboBox2 = New System.Windows.Forms.ComboBox()
        Me.GrowthrateTextBox = New System.Windows.Forms.TextBox()
        Me.GrowthRateLabel = New System.Windows.Forms.Label()
        Me.MassPerFrondTextBox = New System.Windows.Forms.TextBox()
        Me.MassperFrondLabelFactor = New System.Windows.Forms.Label()
        Me.MassperfrondLabel2 = New System.Windows.Forms.Label()
        Me.MassperFrondTextBox2 = New System.Windows.Forms.TextBox()
        Me.MassperFrondTextBox1 = New System.Windows.Forms.TextBox()
        Me.MassperFrondLabel = New System.Windows.Forms.Label()
        Me.TreatmentLabel = New System.Windows.Forms.Label()
        Me.TreatmentComboBox = New System.Windows.Forms.ComboBox()
        Me.ExpDataGrid = New System.Windows.Forms.DataGridView()
        Me.GrowthTab = New System.Windows.Forms.TabPage()
        Me.LimitDensityCheckBox = New System.Windows.Forms.CheckBox()
        Me.GrowthRateCheckBox = New System.Windows.Forms.CheckBox()
        Me.AddButton = New System.Windows.Forms.Button()
        Me.GrowthGrid = New System.Windows.Forms.DataGridView()
        Me.TKTDTab = New System.Windows.Forms.TabPage()
        Me.TKTDGroupBox = New System.Windows.Forms.GroupBox()
        Me.HideCellPictureBox = New System.Windows.Forms.PictureBox()
        Me.KpwTextBox = New System.Windows.Forms.TextBox()
        Me.KpwLabel = New System.Windows.Forms.Label()
        Me.TKDataGrid = New System.Windows.Forms.DataGridView()
        Me.FitDataGrid = New System.Windows.Forms.DataGridView()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.TKBlendsListBox = New System.Windows.Forms.ListBox()
        Me.ProposeButton = New System.Windows.Forms.Button()
        Me.ProposeButtonMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CalhbComboBox = New System.Windows.Forms.ToolStripComboBox()
        Me.NumInitialsTextBox = New System.Windows.Forms.TextBox()
        Me.AllCheckBox = New System.Windows.Forms.CheckBox()
        Me.DeltaDeviationODETextBox = New System.Windows.Forms.TextBox()
        Me.ExposureWeightTextBox = New System.Windows.Forms.TextBox()
        Me.NumParametersLabel = New System.Windows.Forms.Label()
        Me.InitialsCheckBox = New System.Windows.Forms.CheckBox()
        Me.DamageCheckBox = New System.Windows.Forms.CheckBox()
        Me.NumParamUpDown = New System.Windows.Forms.NumericUpDown()
        Me.MolweightTextBox = New System.Windows.Forms.TextBox()
        Me.MolLabel = New System.Windows.Forms.Label()
        Me.TempPermCheckBox = New System.Windows.Forms.CheckBox()
        Me.PNormTextBox = New System.Windows.Forms.TextBox()
        Me.LogCheckBox = New System.Windows.Forms.CheckBox()
        Me.FeinheitLabel2 = New System.Windows.Forms.Label()
        Me.FeinheitLabel = New System.Windows.Forms.Label()
        Me.FeinheitNumericUpDown = New System.Windows.Forms.NumericUpDown()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.KpwButton = New System.Windows.Forms.Button()
        Me.ObjectiveGroupBox = New System.Windows.Forms.GroupBox()
        Me.ObjCheckedListBox = New System.Windows.Forms.CheckedListBox()
        Me.StatisticsCheckedListBox = New System.Windows.Forms.CheckedListBox()
        Me.OutputTabPage = New System.Windows.Forms.TabPage()
        Me.StatistikCheckBox = New System.Windows.Forms.CheckBox()
        Me.EffectCheckBox = New System.Windows.Forms.CheckBox()
        Me.AktualisierenButton = New System.Windows.Forms.Button()
        Me.BindestrichLabel = New System.Windows.Forms.Label()
        Me.BisComboBox = New System.Windows.Forms.ComboBox()
        Me.VonComboBox = New System.Windows.Forms.ComboBox()
        Me.YieldCheckBox = New System.Windows.Forms.CheckBox()
        Me.ReportTextBox = New System.Windows.Forms.TextBox()
        Me.SeperatorCheckBox = New System.Windows.Forms.CheckBox()
        Me.FormatComboBox = New System.Windows.Forms.ComboBox()
        Me.FormatLabel = New System.Windows.Forms.Label()
        Me.CancelButton2 = New System.Windows.Forms.Button()
        Me.StartButton = New System.Windows.Forms.Button()
        Me.InfoPictureBox = New System.Windows.Forms.PictureBox()
        Me.ZaehlerTextBox = New System.Windows.Forms.TextBox()
        Me.CaliProgressBar = New System.Windows.Forms.ProgressBar()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.InsertToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ScriptFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DataTabControl.SuspendLayout()
        Me.EnvTabPage.SuspendLayout()
        CType(Me.EnvironmentDataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ExpDataTab.SuspendLayout()
        CType(Me.ExpDataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrowthTab.SuspendLayout()
        CType(Me.GrowthGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TKTDTab.SuspendLayout()
        Me.TKTDGroupBox.SuspendLayout()
        CType(Me.HideCellPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TKDataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FitDataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ProposeButtonMenuStrip.SuspendLayout()
        CType(Me.NumParamUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FeinheitNumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ObjectiveGroupBox.SuspendLayout()
        Me.OutputTabPage.SuspendLayout()
        CType(Me.InfoPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'StudyNameListView
        '
        Me.StudyNameListView.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.StudyNameListView.Location = New System.Drawing.Point(96, 31)
        Me.StudyNameListView.MultiSelect = False
        Me.StudyNameListView.Name = "StudyNameListView"
        Me.StudyNameListView.Size = New System.Drawing.Size(550, 73)
        Me.StudyNameListView.TabIndex = 11
        Me.StudyNameListView.UseCompatibleStateImageBehavior = False
        Me.StudyNameListView.View = System.Windows.Forms.View.Details
        '
        'CommentTextBox
        '
        Me.CommentTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CommentTextBox.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.CommentTextBox.Location = New System.Drawing.Point(96, 110)
        Me.CommentTextBox.Multiline = True
        Me.CommentTextBox.Name = "CommentTextBox"
        Me.CommentTextBox.ReadOnly = True
        Me.CommentTextBox.Size = New System.Drawing.Size(550, 46)
        Me.CommentTextBox.TabIndex = 10
        '
        'CommentLabel
        '
        Me.CommentLabel.AutoSize = True
        Me.CommentLabel.Location = New System.Drawing.Point(14, 110)
        Me.CommentLabel.Name = "CommentLabel"
        Me.CommentLabel.Size = New System.Drawing.Size(67, 17)
        Me.CommentLabel.TabIndex = 9
        Me.CommentLabel.Text = "Comment"
        '
        'StudyNameLabel
        '
        Me.StudyNameLabel.AutoSize = True
        Me.StudyNameLabel.Location = New System.Drawing.Point(14, 41)
        Me.StudyNameLabel.Name = "StudyNameLabel"
        Me.StudyNameLabel.Size = New System.Drawing.Size(85, 17)
        Me.StudyNameLabel.TabIndex = 8
        Me.StudyNameLabel.Text = "Study Name"
        '
        'AddStudyButton
        '
        Me.AddStudyButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AddStudyButton.Location = New System.Drawing.Point(657, 31)
        Me.AddStudyButton.Name = "AddStudyButton"
        Me.AddStudyButton.Size = New System.Drawing.Size(126, 60)
        Me.AddStudyButton.TabIndex = 12
        Me.AddStudyButton.Text = "Add"
        Me.AddStudyButton.UseVisualStyleBackColor = True
        '
        'DataTabControl
        '
        Me.DataTabControl.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.DataTabControl.Controls.Add(Me.EnvTabPage)
        Me.DataTabControl.Controls.Add(Me.ExpDataTab)
        Me.DataTabControl.Controls.Add(Me.GrowthTab)
        Me.DataTabControl.Controls.Add(Me.TKTDTab)
        Me.DataTabControl.Controls.Add(Me.OutputTabPage)
        Me.DataTabControl.Location = New System.Drawing.Point(17, 176)
        Me.DataTabControl.Name = "DataTabControl"
        Me.DataTabControl.SelectedIndex = 0
        Me.DataTabControl.Size = New System.Drawing.Size(626, 606)
        Me.DataTabControl.TabIndex = 13
        '
        'EnvTabPage
        '
        Me.EnvTabPage.BackColor = System.Drawing.SystemColors.Control
        Me.EnvTabPage.Controls.Add(Me.NutrientFunctionComboBox)
        Me.EnvTabPage.Controls.Add(Me.StudyComboBox)
        Me.EnvTabPage.Controls.Add(Me.EnvironmentDataGrid)
        Me.EnvTabPage.Controls.Add(Me.RespFactorCheckBox)
        Me.EnvTabPage.Controls.Add(Me.PhotoFactorCheckBox)
        Me.EnvTabPage.Controls.Add(Me.OptEnviroCheckBox)
        Me.EnvTabPage.Location = New System.Drawing.Point(4, 25)
        Me.EnvTabPage.Name = "EnvTabPage"
        Me.EnvTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.EnvTabPage.Size = New System.Drawing.Size(618, 577)
        Me.EnvTabPage.TabIndex = 0
        Me.EnvTabPage.Text = "Environment"
        '
        'NutrientFunctionComboBox
        '
        Me.NutrientFunctionComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.NutrientFunctionComboBox.FormattingEnabled = True
        Me.NutrientFunctionComboBox.Items.AddRange(New Object() {"Paper", "R-Code"})
        Me.NutrientFunctionComboBox.Location = New System.Drawing.Point(349, 543)
        Me.NutrientFunctionComboBox.Name = "NutrientFunctionComboBox"
        Me.NutrientFunctionComboBox.Size = New System.Drawing.Size(70, 24)
        Me.NutrientFunctionComboBox.TabIndex = 123
        Me.NutrientFunctionComboBox.Visible = False
        '
        'StudyComboBox
        '
        Me.StudyComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.StudyComboBox.FormattingEnabled = True
        Me.StudyComboBox.Location = New System.Drawing.Point(24, 15)
        Me.StudyComboBox.Name = "StudyComboBox"
        Me.StudyComboBox.Size = New System.Drawing.Size(121, 24)
        Me.StudyComboBox.TabIndex = 100
        '
        'EnvironmentDataGrid
        '
        Me.EnvironmentDataGrid.AllowUserToAddRows = False
        Me.EnvironmentDataGrid.AllowUserToDeleteRows = False
        Me.EnvironmentDataGrid.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.EnvironmentDataGrid.BackgroundColor = System.Drawing.SystemColors.Control
        Me.EnvironmentDataGrid.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.EnvironmentDataGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.EnvironmentDataGrid.Location = New System.Drawing.Point(24, 57)
        Me.EnvironmentDataGrid.Name = "EnvironmentDataGrid"
        Me.EnvironmentDataGrid.ReadOnly = True
        Me.EnvironmentDataGrid.RowTemplate.Height = 24
        Me.EnvironmentDataGrid.Size = New System.Drawing.Size(558, 328)
        Me.EnvironmentDataGrid.TabIndex = 0
        '
        'RespFactorCheckBox
        '
        Me.RespFactorCheckBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RespFactorCheckBox.AutoSize = True
        Me.RespFactorCheckBox.Location = New System.Drawing.Point(24, 540)
        Me.RespFactorCheckBox.Name = "RespFactorCheckBox"
        Me.RespFactorCheckBox.Size = New System.Drawing.Size(171, 21)
        Me.RespFactorCheckBox.TabIndex = 99
        Me.RespFactorCheckBox.Text = "Fix Respiration Factor "
        Me.RespFactorCheckBox.UseVisualStyleBackColor = True
        '
        'PhotoFactorCheckBox
        '
        Me.PhotoFactorCheckBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PhotoFactorCheckBox.AutoSize = True
        Me.PhotoFactorCheckBox.Location = New System.Drawing.Point(24, 512)
        Me.PhotoFactorCheckBox.Name = "PhotoFactorCheckBox"
        Me.PhotoFactorCheckBox.Size = New System.Drawing.Size(191, 21)
        Me.PhotoFactorCheckBox.TabIndex = 98
        Me.PhotoFactorCheckBox.Text = "Fix Photosynthesis Factor"
        Me.PhotoFactorCheckBox.UseVisualStyleBackColor = True
        '
        'OptEnviroCheckBox
        '
        Me.OptEnviroCheckBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.OptEnviroCheckBox.AutoSize = True
        Me.OptEnviroCheckBox.BackColor = System.Drawing.SystemColors.Control
        Me.OptEnviroCheckBox.Location = New System.Drawing.Point(24, 485)
        Me.OptEnviroCheckBox.Name = "OptEnviroCheckBox"
        Me.OptEnviroCheckBox.Size = New System.Drawing.Size(242, 21)
        Me.OptEnviroCheckBox.TabIndex = 97
        Me.OptEnviroCheckBox.Text = "Optimal Environmental Conditions"
        Me.OptEnviroCheckBox.UseVisualStyleBackColor = False
        '
        'ExpDataTab
        '
        Me.ExpDataTab.BackColor = System.Drawing.SystemColors.Control
        Me.ExpDataTab.Controls.Add(Me.DiffGrowthratesCheckBox)
        Me.ExpDataTab.Controls.Add(Me.InfoStudyTextBox)
        Me.ExpDataTab.Controls.Add(Me.InterPolCextComboBox)
        Me.ExpDataTab.Controls.Add(Me.CextInterpolLabel)
        Me.ExpDataTab.Controls.Add(Me.Label1)
        Me.ExpDataTab.Controls.Add(Me.StudyComboBox2)
        Me.ExpDataTab.Controls.Add(Me.GrowthrateTextBox)
        Me.ExpDataTab.Controls.Add(Me.GrowthRateLabel)
        Me.ExpDataTab.Controls.Add(Me.MassPerFrondTextBox)
        Me.ExpDataTab.Controls.Add(Me.MassperFrondLabelFactor)
        Me.ExpDataTab.Controls.Add(Me.MassperfrondLabel2)
        Me.ExpDataTab.Controls.Add(Me.MassperFrondTextBox2)
        Me.ExpDataTab.Controls.Add(Me.MassperFrondTextBox1)
        Me.ExpDataTab.Controls.Add(Me.MassperFrondLabel)
        Me.ExpDataTab.Controls.Add(Me.TreatmentLabel)
        Me.ExpDataTab.Controls.Add(Me.TreatmentComboBox)
        Me.ExpDataTab.Controls.Add(Me.ExpDataGrid)
        Me.ExpDataTab.Location = New System.Drawing.Point(4, 25)
        Me.ExpDataTab.Name = "ExpDataTab"
        Me.ExpDataTab.Padding = New System.Windows.Forms.Padding(3)
        Me.ExpDataTab.Size = New System.Drawing.Size(618, 577)
        Me.ExpDataTab.TabIndex = 1
        Me.ExpDataTab.Text = "Measured Data"
        '
        'DiffGrowthratesCheckBox
        '
        Me.DiffGrowthratesCheckBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DiffGrowthratesCheckBox.AutoSize = True
        Me.DiffGrowthratesCheckBox.BackColor = System.Drawing.SystemColors.Control
        Me.DiffGrowthratesCheckBox.Location = New System.Drawing.Point(9, 521)
        Me.DiffGrowthratesCheckBox.Name = "DiffGrowthratesCheckBox"
        Me.DiffGrowthratesCheckBox.Size = New System.Drawing.Size(345, 21)
        Me.DiffGrowthratesCheckBox.TabIndex = 126
        Me.DiffGrowthratesCheckBox.Text = "Use Different Exponential Growth Rates of Control"
        Me.DiffGrowthratesCheckBox.UseVisualStyleBackColor = False
        Me.DiffGrowthratesCheckBox.Visible = False
        '
        'InfoStudyTextBox
        '
        Me.InfoStudyTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.InfoStudyTextBox.BackColor = System.Drawing.SystemColors.Control
        Me.InfoStudyTextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.InfoStudyTextBox.Location = New System.Drawing.Point(9, 451)
        Me.InfoStudyTextBox.Multiline = True
        Me.InfoStudyTextBox.Name = "InfoStudyTextBox"
        Me.InfoStudyTextBox.ReadOnly = True
        Me.InfoStudyTextBox.Size = New System.Drawing.Size(588, 59)
        Me.InfoStudyTextBox.TabIndex = 125
        '
        'InterPolCextComboBox
        '
        Me.InterPolCextComboBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.InterPolCextComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.InterPolCextComboBox.FormattingEnabled = True
        Me.InterPolCextComboBox.Items.AddRange(New Object() {"linear", "exponential"})
        Me.InterPolCextComboBox.Location = New System.Drawing.Point(469, 543)
        Me.InterPolCextComboBox.Name = "InterPolCextComboBox"
        Me.InterPolCextComboBox.Size = New System.Drawing.Size(133, 24)
        Me.InterPolCextComboBox.TabIndex = 124
        '
        'CextInterpolLabel
        '
        Me.CextInterpolLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CextInterpolLabel.AutoSize = True
        Me.CextInterpolLabel.Location = New System.Drawing.Point(310, 546)
        Me.CextInterpolLabel.Name = "CextInterpolLabel"
        Me.CextInterpolLabel.Size = New System.Drawing.Size(156, 17)
        Me.CextInterpolLabel.TabIndex = 103
        Me.CextInterpolLabel.Text = "Interpolation Conc Data"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(44, 17)
        Me.Label1.TabIndex = 102
        Me.Label1.Text = "Study"
        '
        'StudyComboBox2
        '
        Me.StudyComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.StudyComboBox2.FormattingEnabled = True
        Me.StudyComboBox2.Location = New System.Drawing.Point(66, 6)
        Me.StudyComboBox2.Name = "StudyComboBox2"
        Me.StudyComboBox2.Size = New System.Drawing.Size(110, 24)
        Me.StudyComboBox2.TabIndex = 101
        '
        'GrowthrateTextBox
        '
        Me.GrowthrateTextBox.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.GrowthrateTextBox.Location = New System.Drawing.Point(542, 69)
        Me.GrowthrateTextBox.Multiline = True
        Me.GrowthrateTextBox.Name = "GrowthrateTextBox"
        Me.GrowthrateTextBox.ReadOnly = True
        Me.GrowthrateTextBox.Size = New System.Drawing.Size(42, 24)
        Me.GrowthrateTextBox.TabIndex = 17
        '
        'GrowthRateLabel
        '
        Me.GrowthRateLabel.AutoSize = True
        Me.GrowthRateLabel.Location = New System.Drawing.Point(246, 69)
        Me.GrowthRateLabel.Name = "GrowthRateLabel"
        Me.GrowthRateLabel.Size = New System.Drawing.Size(197, 17)
        Me.GrowthRateLabel.TabIndex = 16
        Me.GrowthRateLabel.Text = "Average Specific Growth Rate"
        '
        'MassPerFrondTextBox
        '
        Me.MassPerFrondTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.MassPerFrondTextBox.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.MassPerFrondTextBox.Location = New System.Drawing.Point(262, 543)
        Me.MassPerFrondTextBox.Multiline = True
        Me.MassPerFrondTextBox.Name = "MassPerFrondTextBox"
        Me.MassPerFrondTextBox.Size = New System.Drawing.Size(42, 24)
        Me.MassPerFrondTextBox.TabIndex = 15
        '
        'MassperFrondLabelFactor
        '
        Me.MassperFrondLabelFactor.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.MassperFrondLabelFactor.AutoSize = True
        Me.MassperFrondLabelFactor.Location = New System.Drawing.Point(6, 546)
        Me.MassperFrondLabelFactor.Name = "MassperFrondLabelFactor"
        Me.MassperFrondLabelFactor.Size = New System.Drawing.Size(255, 17)
        Me.MassperFrondLabelFactor.TabIndex = 14
        Me.MassperFrondLabelFactor.Text = "Mass per Frond Factor in mg/frond d.w."
        '
        'MassperfrondLabel2
        '
        Me.MassperfrondLabel2.AutoSize = True
        Me.MassperfrondLabel2.Location = New System.Drawing.Point(246, 39)
        Me.MassperfrondLabel2.Name = "MassperfrondLabel2"
        Me.MassperfrondLabel2.Size = New System.Drawing.Size(271, 17)
        Me.MassperfrondLabel2.TabIndex = 13
        Me.MassperfrondLabel2.Text = "Mass per Frond (BM/FN) End  in mg/frond"
        '
        'MassperFrondTextBox2
        '
        Me.MassperFrondTextBox2.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.MassperFrondTextBox2.Location = New System.Drawing.Point(542, 39)
        Me.MassperFrondTextBox2.Multiline = True
        Me.MassperFrondTextBox2.Name = "MassperFrondTextBox2"
        Me.MassperFrondTextBox2.ReadOnly = True
        Me.MassperFrondTextBox2.Size = New System.Drawing.Size(42, 24)
        Me.MassperFrondTextBox2.TabIndex = 12
        '
        'MassperFrondTextBox1
        '
        Me.MassperFrondTextBox1.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.MassperFrondTextBox1.Location = New System.Drawing.Point(542, 12)
        Me.MassperFrondTextBox1.Multiline = True
        Me.MassperFrondTextBox1.Name = "MassperFrondTextBox1"
        Me.MassperFrondTextBox1.ReadOnly = True
        Me.MassperFrondTextBox1.Size = New System.Drawing.Size(42, 24)
        Me.MassperFrondTextBox1.TabIndex = 8
        '
        'MassperFrondLabel
        '
        Me.MassperFrondLabel.AutoSize = True
        Me.MassperFrondLabel.Location = New System.Drawing.Point(246, 15)
        Me.MassperFrondLabel.Name = "MassperFrondLabel"
        Me.MassperFrondLabel.Size = New System.Drawing.Size(276, 17)
        Me.MassperFrondLabel.TabIndex = 11
        Me.MassperFrondLabel.Text = "Mass per Frond (BM/FN) Start  in mg/frond"
        '
        'TreatmentLabel
        '
        Me.TreatmentLabel.AutoSize = True
        Me.TreatmentLabel.Location = New System.Drawing.Point(8, 42)
        Me.TreatmentLabel.Name = "TreatmentLabel"
        Me.TreatmentLabel.Size = New System.Drawing.Size(42, 17)
        Me.TreatmentLabel.TabIndex = 10
        Me.TreatmentLabel.Text = "Level"
        '
        'TreatmentComboBox
        '
        Me.TreatmentComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TreatmentComboBox.FormattingEnabled = True
        Me.TreatmentComboBox.Location = New System.Drawing.Point(66, 39)
        Me.TreatmentComboBox.Name = "TreatmentComboBox"
        Me.TreatmentComboBox.Size = New System.Drawing.Size(110, 24)
        Me.TreatmentComboBox.TabIndex = 9
        '
        'ExpDataGrid
        '
        Me.ExpDataGrid.AllowUserToAddRows = False
        Me.ExpDataGrid.AllowUserToDeleteRows = False
        Me.ExpDataGrid.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.ExpDataGrid.BackgroundColor = System.Drawing.SystemColors.Control
        Me.ExpDataGrid.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ExpDataGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.ExpDataGrid.Location = New System.Drawing.Point(9, 118)
        Me.ExpDataGrid.Name = "ExpDataGrid"
        Me.ExpDataGrid.ReadOnly = True
        Me.ExpDataGrid.RowTemplate.Height = 24
        Me.ExpDataGrid.Size = New System.Drawing.Size(588, 327)
        Me.ExpDataGrid.TabIndex = 8
        '
        'GrowthTab
        '
        Me.GrowthTab.BackColor = System.Drawing.SystemColors.Control
        Me.GrowthTab.Controls.Add(Me.LimitDensityCheckBox)
        Me.GrowthTab.Controls.Add(Me.GrowthRateCheckBox)
        Me.GrowthTab.Controls.Add(Me.AddButton)
        Me.GrowthTab.Controls.Add(Me.GrowthGrid)
        Me.GrowthTab.Location = New System.Drawing.Point(4, 25)
        Me.GrowthTab.Name = "GrowthTab"
        Me.GrowthTab.Padding = New System.Windows.Forms.Padding(3)
        Me.GrowthTab.Size = New System.Drawing.Size(618, 577)
        Me.GrowthTab.TabIndex = 2
        Me.GrowthTab.Text = "Growth Parameters"
        '
        'LimitDensityCheckBox
        '
        Me.LimitDensityCheckBox.AutoSize = True
        Me.LimitDensityCheckBox.BackColor = System.Drawing.SystemColors.Control
        Me.LimitDensityCheckBox.Location = New System.Drawing.Point(17, 21)
        Me.LimitDensityCheckBox.Name = "LimitDensityCheckBox"
        Me.LimitDensityCheckBox.Size = New System.Drawing.Size(227, 21)
        Me.LimitDensityCheckBox.TabIndex = 105
        Me.LimitDensityCheckBox.Text = "Use Fitted Control Limit Density"
        Me.LimitDensityCheckBox.UseVisualStyleBackColor = False
        '
        'GrowthRateCheckBox
        '
        Me.GrowthRateCheckBox.AutoSize = True
        Me.GrowthRateCheckBox.BackColor = System.Drawing.SystemColors.Control
        Me.GrowthRateCheckBox.Location = New System.Drawing.Point(17, 3)
        Me.GrowthRateCheckBox.Name = "GrowthRateCheckBox"
        Me.GrowthRateCheckBox.Size = New System.Drawing.Size(280, 21)
        Me.GrowthRateCheckBox.TabIndex = 103
        Me.GrowthRateCheckBox.Text = "Use Exponential Growth Rate of Control"
        Me.GrowthRateCheckBox.UseVisualStyleBackColor = False
        '
        'AddButton
        '
        Me.AddButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AddButton.Location = New System.Drawing.Point(465, 6)
        Me.AddButton.Name = "AddButton"
        Me.AddButton.Size = New System.Drawing.Size(131, 27)
        Me.AddButton.TabIndex = 79
        Me.AddButton.Text = "Database"
        Me.AddButton.UseVisualStyleBackColor = True
        '
        'GrowthGrid
        '
        Me.GrowthGrid.AllowUserToAddRows = False
        Me.GrowthGrid.AllowUserToDeleteRows = False
        Me.GrowthGrid.AllowUserToResizeColumns = False
        Me.GrowthGrid.AllowUserToResizeRows = False
        Me.GrowthGrid.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.GrowthGrid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.GrowthGrid.BackgroundColor = System.Drawing.SystemColors.Control
        Me.GrowthGrid.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.GrowthGrid.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableWithoutHeaderText
        Me.GrowthGrid.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.GrowthGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GrowthGrid.GridColor = System.Drawing.SystemColors.Control
        Me.GrowthGrid.Location = New System.Drawing.Point(17, 49)
        Me.GrowthGrid.Margin = New System.Windows.Forms.Padding(4)
        Me.GrowthGrid.Name = "GrowthGrid"
        Me.GrowthGrid.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.Color.Transparent
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GrowthGrid.RowHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.GrowthGrid.RowHeadersVisible = False
        Me.GrowthGrid.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.GrowthGrid.Size = New System.Drawing.Size(375, 514)
        Me.GrowthGrid.StandardTab = True
        Me.GrowthGrid.TabIndex = 78
        '
        'TKTDTab
        '
        Me.TKTDTab.BackColor = System.Drawing.SystemColors.Control
        Me.TKTDTab.Controls.Add(Me.TKTDGroupBox)
        Me.TKTDTab.Controls.Add(Me.ProposeButton)
        Me.TKTDTab.Controls.Add(Me.NumInitialsTextBox)
        Me.TKTDTab.Controls.Add(Me.AllCheckBox)
        Me.TKTDTab.Controls.Add(Me.DeltaDeviationODETextBox)
        Me.TKTDTab.Controls.Add(Me.ExposureWeightTextBox)
        Me.TKTDTab.Controls.Add(Me.NumParametersLabel)
        Me.TKTDTab.Controls.Add(Me.InitialsCheckBox)
        Me.TKTDTab.Controls.Add(Me.DamageCheckBox)
        Me.TKTDTab.Controls.Add(Me.NumParamUpDown)
        Me.TKTDTab.Controls.Add(Me.MolweightTextBox)
        Me.TKTDTab.Controls.Add(Me.MolLabel)
        Me.TKTDTab.Controls.Add(Me.TempPermCheckBox)
        Me.TKTDTab.Controls.Add(Me.PNormTextBox)
        Me.TKTDTab.Controls.Add(Me.LogCheckBox)
        Me.TKTDTab.Controls.Add(Me.FeinheitLabel2)
        Me.TKTDTab.Controls.Add(Me.FeinheitLabel)
        Me.TKTDTab.Controls.Add(Me.FeinheitNumericUpDown)
        Me.TKTDTab.Controls.Add(Me.Button1)
        Me.TKTDTab.Controls.Add(Me.KpwButton)
        Me.TKTDTab.Controls.Add(Me.ObjectiveGroupBox)
        Me.TKTDTab.Location = New System.Drawing.Point(4, 25)
        Me.TKTDTab.Name = "TKTDTab"
        Me.TKTDTab.Padding = New System.Windows.Forms.Padding(3)
        Me.TKTDTab.Size = New System.Drawing.Size(618, 577)
        Me.TKTDTab.TabIndex = 3
        Me.TKTDTab.Text = "TK-TD Parameters"
        '
        'TKTDGroupBox
        '
        Me.TKTDGroupBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TKTDGroupBox.Controls.Add(Me.HideCellPictureBox)
        Me.TKTDGroupBox.Controls.Add(Me.KpwTextBox)
        Me.TKTDGroupBox.Controls.Add(Me.KpwLabel)
        Me.TKTDGroupBox.Controls.Add(Me.TKDataGrid)
        Me.TKTDGroupBox.Controls.Add(Me.FitDataGrid)
        Me.TKTDGroupBox.Controls.Add(Me.TKBlendsListBox)
        Me.TKTDGroupBox.Location = New System.Drawing.Point(3, 3)
        Me.TKTDGroupBox.Name = "TKTDGroupBox"
        Me.TKTDGroupBox.Size = New System.Drawing.Size(452, 248)
        Me.TKTDGroupBox.TabIndex = 139
        Me.TKTDGroupBox.TabStop = False
        Me.TKTDGroupBox.Text = "TK-TD Parameters"
        '
        'HideCellPictureBox
        '
        Me.HideCellPictureBox.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.HideCellPictureBox.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.HideCellPictureBox.Location = New System.Drawing.Point(3, 215)
        Me.HideCellPictureBox.Name = "HideCellPictureBox"
        Me.HideCellPictureBox.Size = New System.Drawing.Size(446, 30)
        Me.HideCellPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.HideCellPictureBox.TabIndex = 138
        Me.HideCellPictureBox.TabStop = False
        '
        'KpwTextBox
        '
        Me.KpwTextBox.Location = New System.Drawing.Point(82, 21)
        Me.KpwTextBox.Name = "KpwTextBox"
        Me.KpwTextBox.Size = New System.Drawing.Size(238, 22)
        Me.KpwTextBox.TabIndex = 70
        '
        'KpwLabel
        '
        Me.KpwLabel.AutoSize = True
        Me.KpwLabel.Location = New System.Drawing.Point(34, 26)
        Me.KpwLabel.Name = "KpwLabel"
        Me.KpwLabel.Size = New System.Drawing.Size(38, 17)
        Me.KpwLabel.TabIndex = 69
        Me.KpwLabel.Text = "Kp:w"
        '
        'TKDataGrid
        '
        Me.TKDataGrid.AllowUserToAddRows = False
        Me.TKDataGrid.AllowUserToDeleteRows = False
        Me.TKDataGrid.AllowUserToResizeColumns = False
        Me.TKDataGrid.AllowUserToResizeRows = False
        Me.TKDataGrid.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TKDataGrid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.TKDataGrid.BackgroundColor = System.Drawing.SystemColors.Control
        Me.TKDataGrid.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TKDataGrid.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableWithoutHeaderText
        Me.TKDataGrid.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.TKDataGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.TKDataGrid.GridColor = System.Drawing.SystemColors.Control
        Me.TKDataGrid.Location = New System.Drawing.Point(28, 22)
        Me.TKDataGrid.Margin = New System.Windows.Forms.Padding(4)
        Me.TKDataGrid.Name = "TKDataGrid"
        Me.TKDataGrid.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.Color.Transparent
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TKDataGrid.RowHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.TKDataGrid.RowHeadersVisible = False
        Me.TKDataGrid.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.TKDataGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.TKDataGrid.Size = New System.Drawing.Size(341, 244)
        Me.TKDataGrid.StandardTab = True
        Me.TKDataGrid.TabIndex = 71
        Me.TKDataGrid.Visible = False
        '
        'FitDataGrid
        '
        Me.FitDataGrid.AllowUserToAddRows = False
        Me.FitDataGrid.AllowUserToDeleteRows = False
        Me.FitDataGrid.AllowUserToResizeColumns = False
        Me.FitDataGrid.AllowUserToResizeRows = False
        Me.FitDataGrid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.FitDataGrid.BackgroundColor = System.Drawing.SystemColors.Control
        Me.FitDataGrid.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.FitDataGrid.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableWithoutHeaderText
        Me.FitDataGrid.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.FitDataGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.FitDataGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column5, Me.Column1, Me.Column2, Me.Column3, Me.Column4})
        Me.FitDataGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FitDataGrid.GridColor = System.Drawing.SystemColors.Control
        Me.FitDataGrid.Location = New System.Drawing.Point(3, 18)
        Me.FitDataGrid.Margin = New System.Windows.Forms.Padding(4)
        Me.FitDataGrid.Name = "FitDataGrid"
        Me.FitDataGrid.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.Color.Transparent
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FitDataGrid.RowHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.FitDataGrid.RowHeadersVisible = False
        Me.FitDataGrid.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.FitDataGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.FitDataGrid.Size = New System.Drawing.Size(446, 227)
        Me.FitDataGrid.StandardTab = True
        Me.FitDataGrid.TabIndex = 68
        Me.FitDataGrid.Visible = False
        '
        'Column5
        '
        Me.Column5.HeaderText = "Parameters"
        Me.Column5.Name = "Column5"
        Me.Column5.Width = 110
        '
        'Column1
        '
        Me.Column1.HeaderText = "Initials"
        Me.Column1.Name = "Column1"
        Me.Column1.Width = 76
        '
        'Column2
        '
        Me.Column2.HeaderText = "Lowers"
        Me.Column2.Name = "Column2"
        Me.Column2.Width = 82
        '
        'Column3
        '
        Me.Column3.HeaderText = "Uppers"
        Me.Column3.Name = "Column3"
        Me.Column3.Width = 83
        '
        'Column4
        '
        Me.Column4.HeaderText = "Fit"
        Me.Column4.Name = "Column4"
        Me.Column4.Width = 29
        '
        'TKBlendsListBox
        '
        Me.TKBlendsListBox.FormattingEnabled = True
        Me.TKBlendsListBox.ItemHeight = 16
        Me.TKBlendsListBox.Location = New System.Drawing.Point(17, 21)
        Me.TKBlendsListBox.Name = "TKBlendsListBox"
        Me.TKBlendsListBox.Size = New System.Drawing.Size(341, 164)
        Me.TKBlendsListBox.TabIndex = 107
        Me.TKBlendsListBox.Visible = False
        '
        'ProposeButton
        '
        Me.ProposeButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProposeButton.ContextMenuStrip = Me.ProposeButtonMenuStrip
        Me.ProposeButton.Location = New System.Drawing.Point(474, 96)
        Me.ProposeButton.Name = "ProposeButton"
        Me.ProposeButton.Size = New System.Drawing.Size(141, 45)
        Me.ProposeButton.TabIndex = 129
        Me.ProposeButton.Text = "Propose Values for EC50int and b"
        Me.ProposeButton.UseVisualStyleBackColor = True
        '
        'ProposeButtonMenuStrip
        '
        Me.ProposeButtonMenuStrip.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ProposeButtonMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CalhbComboBox})
        Me.ProposeButtonMenuStrip.Name = "hbButtonMenuStrip"
        Me.ProposeButtonMenuStrip.Size = New System.Drawing.Size(182, 36)
        '
        'CalhbComboBox
        '
        Me.CalhbComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CalhbComboBox.Items.AddRange(New Object() {"FN", "DW"})
        Me.CalhbComboBox.Name = "CalhbComboBox"
        Me.CalhbComboBox.Size = New System.Drawing.Size(121, 28)
        '
        'NumInitialsTextBox
        '
        Me.NumInitialsTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NumInitialsTextBox.Location = New System.Drawing.Point(206, 321)
        Me.NumInitialsTextBox.Name = "NumInitialsTextBox"
        Me.NumInitialsTextBox.Size = New System.Drawing.Size(29, 22)
        Me.NumInitialsTextBox.TabIndex = 123
        Me.NumInitialsTextBox.Text = "10"
        '
        'AllCheckBox
        '
        Me.AllCheckBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AllCheckBox.AutoSize = True
        Me.AllCheckBox.Location = New System.Drawing.Point(216, 388)
        Me.AllCheckBox.Name = "AllCheckBox"
        Me.AllCheckBox.Size = New System.Drawing.Size(87, 21)
        Me.AllCheckBox.TabIndex = 104
        Me.AllCheckBox.Text = "Select all"
        Me.AllCheckBox.UseVisualStyleBackColor = True
        '
        'DeltaDeviationODETextBox
        '
        Me.DeltaDeviationODETextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DeltaDeviationODETextBox.Location = New System.Drawing.Point(174, 348)
        Me.DeltaDeviationODETextBox.Name = "DeltaDeviationODETextBox"
        Me.DeltaDeviationODETextBox.Size = New System.Drawing.Size(44, 22)
        Me.DeltaDeviationODETextBox.TabIndex = 121
        Me.DeltaDeviationODETextBox.Text = "0.01"
        '
        'ExposureWeightTextBox
        '
        Me.ExposureWeightTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ExposureWeightTextBox.Location = New System.Drawing.Point(306, 523)
        Me.ExposureWeightTextBox.Name = "ExposureWeightTextBox"
        Me.ExposureWeightTextBox.Size = New System.Drawing.Size(44, 22)
        Me.ExposureWeightTextBox.TabIndex = 120
        Me.ExposureWeightTextBox.Visible = False
        '
        'NumParametersLabel
        '
        Me.NumParametersLabel.AutoSize = True
        Me.NumParametersLabel.Location = New System.Drawing.Point(28, 299)
        Me.NumParametersLabel.Name = "NumParametersLabel"
        Me.NumParametersLabel.Size = New System.Drawing.Size(190, 17)
        Me.NumParametersLabel.TabIndex = 111
        Me.NumParametersLabel.Text = "Number of Fitted Parameters"
        Me.NumParametersLabel.Visible = False
        '
        'InitialsCheckBox
        '
        Me.InitialsCheckBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.InitialsCheckBox.AutoSize = True
        Me.InitialsCheckBox.Location = New System.Drawing.Point(29, 321)
        Me.InitialsCheckBox.Name = "InitialsCheckBox"
        Me.InitialsCheckBox.Size = New System.Drawing.Size(171, 21)
        Me.InitialsCheckBox.TabIndex = 122
        Me.InitialsCheckBox.Text = "Preconditioning Initials"
        Me.InitialsCheckBox.UseVisualStyleBackColor = True
        '
        'DamageCheckBox
        '
        Me.DamageCheckBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DamageCheckBox.AutoSize = True
        Me.DamageCheckBox.Location = New System.Drawing.Point(428, 312)
        Me.DamageCheckBox.Name = "DamageCheckBox"
        Me.DamageCheckBox.Size = New System.Drawing.Size(83, 21)
        Me.DamageCheckBox.TabIndex = 119
        Me.DamageCheckBox.Text = "Damage"
        Me.DamageCheckBox.UseVisualStyleBackColor = True
        Me.DamageCheckBox.Visible = False
        '
        'NumParamUpDown
        '
        Me.NumParamUpDown.Location = New System.Drawing.Point(218, 299)
        Me.NumParamUpDown.Name = "NumParamUpDown"
        Me.NumParamUpDown.Size = New System.Drawing.Size(47, 22)
        Me.NumParamUpDown.TabIndex = 112
        Me.NumParamUpDown.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumParamUpDown.Visible = False
        '
        'MolweightTextBox
        '
        Me.MolweightTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MolweightTextBox.Location = New System.Drawing.Point(568, 285)
        Me.MolweightTextBox.Name = "MolweightTextBox"
        Me.MolweightTextBox.Size = New System.Drawing.Size(44, 22)
        Me.MolweightTextBox.TabIndex = 118
        Me.MolweightTextBox.Visible = False
        '
        'MolLabel
        '
        Me.MolLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MolLabel.AutoSize = True
        Me.MolLabel.Location = New System.Drawing.Point(455, 285)
        Me.MolLabel.Name = "MolLabel"
        Me.MolLabel.Size = New System.Drawing.Size(70, 17)
        Me.MolLabel.TabIndex = 117
        Me.MolLabel.Text = "Molweight"
        Me.MolLabel.Visible = False
        '
        'TempPermCheckBox
        '
        Me.TempPermCheckBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TempPermCheckBox.AutoSize = True
        Me.TempPermCheckBox.Location = New System.Drawing.Point(426, 241)
        Me.TempPermCheckBox.Name = "TempPermCheckBox"
        Me.TempPermCheckBox.Size = New System.Drawing.Size(186, 38)
        Me.TempPermCheckBox.TabIndex = 115
        Me.TempPermCheckBox.Text = "Temperature Dependent" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " Permeability "
        Me.TempPermCheckBox.UseVisualStyleBackColor = True
        Me.TempPermCheckBox.Visible = False
        '
        'PNormTextBox
        '
        Me.PNormTextBox.Location = New System.Drawing.Point(317, 446)
        Me.PNormTextBox.Name = "PNormTextBox"
        Me.PNormTextBox.Size = New System.Drawing.Size(19, 22)
        Me.PNormTextBox.TabIndex = 114
        Me.PNormTextBox.Text = "3"
        Me.PNormTextBox.Visible = False
        '
        'LogCheckBox
        '
        Me.LogCheckBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LogCheckBox.AutoSize = True
        Me.LogCheckBox.Location = New System.Drawing.Point(343, 550)
        Me.LogCheckBox.Name = "LogCheckBox"
        Me.LogCheckBox.Size = New System.Drawing.Size(254, 21)
        Me.LogCheckBox.TabIndex = 113
        Me.LogCheckBox.Text = "Logarithmize the Experimental Data"
        Me.LogCheckBox.UseVisualStyleBackColor = True
        '
        'FeinheitLabel2
        '
        Me.FeinheitLabel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.FeinheitLabel2.AutoSize = True
        Me.FeinheitLabel2.Location = New System.Drawing.Point(292, 351)
        Me.FeinheitLabel2.Name = "FeinheitLabel2"
        Me.FeinheitLabel2.Size = New System.Drawing.Size(96, 17)
        Me.FeinheitLabel2.TabIndex = 110
        Me.FeinheitLabel2.Text = "time per hour."
        Me.FeinheitLabel2.Visible = False
        '
        'FeinheitLabel
        '
        Me.FeinheitLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.FeinheitLabel.AutoSize = True
        Me.FeinheitLabel.Location = New System.Drawing.Point(26, 349)
        Me.FeinheitLabel.Name = "FeinheitLabel"
        Me.FeinheitLabel.Size = New System.Drawing.Size(118, 17)
        Me.FeinheitLabel.TabIndex = 109
        Me.FeinheitLabel.Text = "Max. Delta (ODE)"
        '
        'FeinheitNumericUpDown
        '
        Me.FeinheitNumericUpDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.FeinheitNumericUpDown.Location = New System.Drawing.Point(239, 349)
        Me.FeinheitNumericUpDown.Name = "FeinheitNumericUpDown"
        Me.FeinheitNumericUpDown.Size = New System.Drawing.Size(47, 22)
        Me.FeinheitNumericUpDown.TabIndex = 108
        Me.FeinheitNumericUpDown.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.FeinheitNumericUpDown.Visible = False
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.Location = New System.Drawing.Point(473, 27)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(139, 27)
        Me.Button1.TabIndex = 106
        Me.Button1.Text = "Database"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'KpwButton
        '
        Me.KpwButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KpwButton.Location = New System.Drawing.Point(473, 60)
        Me.KpwButton.Name = "KpwButton"
        Me.KpwButton.Size = New System.Drawing.Size(141, 30)
        Me.KpwButton.TabIndex = 105
        Me.KpwButton.Text = "Calculate Kp:w"
        Me.KpwButton.UseVisualStyleBackColor = True
        '
        'ObjectiveGroupBox
        '
        Me.ObjectiveGroupBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ObjectiveGroupBox.Controls.Add(Me.ObjCheckedListBox)
        Me.ObjectiveGroupBox.Controls.Add(Me.StatisticsCheckedListBox)
        Me.ObjectiveGroupBox.Location = New System.Drawing.Point(17, 397)
        Me.ObjectiveGroupBox.Name = "ObjectiveGroupBox"
        Me.ObjectiveGroupBox.Size = New System.Drawing.Size(286, 174)
        Me.ObjectiveGroupBox.TabIndex = 101
        Me.ObjectiveGroupBox.TabStop = False
        Me.ObjectiveGroupBox.Text = "Objectives"
        '
        'ObjCheckedListBox
        '
        Me.ObjCheckedListBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ObjCheckedListBox.FormattingEnabled = True
        Me.ObjCheckedListBox.Location = New System.Drawing.Point(3, 18)
        Me.ObjCheckedListBox.Name = "ObjCheckedListBox"
        Me.ObjCheckedListBox.Size = New System.Drawing.Size(280, 153)
        Me.ObjCheckedListBox.TabIndex = 114
        '
        'StatisticsCheckedListBox
        '
        Me.StatisticsCheckedListBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.StatisticsCheckedListBox.FormattingEnabled = True
        Me.StatisticsCheckedListBox.Location = New System.Drawing.Point(3, 18)
        Me.StatisticsCheckedListBox.Name = "StatisticsCheckedListBox"
        Me.StatisticsCheckedListBox.Size = New System.Drawing.Size(280, 153)
        Me.StatisticsCheckedListBox.TabIndex = 102
        '
        'OutputTabPage
        '
        Me.OutputTabPage.Controls.Add(Me.StatistikCheckBox)
        Me.OutputTabPage.Controls.Add(Me.EffectCheckBox)
        Me.OutputTabPage.Controls.Add(Me.AktualisierenButton)
        Me.OutputTabPage.Controls.Add(Me.BindestrichLabel)
        Me.OutputTabPage.Controls.Add(Me.BisComboBox)
        Me.OutputTabPage.Controls.Add(Me.VonComboBox)
        Me.OutputTabPage.Controls.Add(Me.YieldCheckBox)
        Me.OutputTabPage.Controls.Add(Me.ReportTextBox)
        Me.OutputTabPage.Controls.Add(Me.SeperatorCheckBox)
        Me.OutputTabPage.Controls.Add(Me.FormatComboBox)
        Me.OutputTabPage.Controls.Add(Me.FormatLabel)
        Me.OutputTabPage.Location = New System.Drawing.Point(4, 25)
        Me.OutputTabPage.Name = "OutputTabPage"
        Me.OutputTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.OutputTabPage.Size = New System.Drawing.Size(618, 577)
        Me.OutputTabPage.TabIndex = 4
        Me.OutputTabPage.Text = "Report Options"
        Me.OutputTabPage.UseVisualStyleBackColor = True
        '
        'StatistikCheckBox
        '
        Me.StatistikCheckBox.AutoSize = True
        Me.StatistikCheckBox.Checked = True
        Me.StatistikCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.StatistikCheckBox.Location = New System.Drawing.Point(11, 176)
        Me.StatistikCheckBox.Name = "StatistikCheckBox"
        Me.StatistikCheckBox.Size = New System.Drawing.Size(86, 21)
        Me.StatistikCheckBox.TabIndex = 10
        Me.StatistikCheckBox.Text = "Statistics"
        Me.StatistikCheckBox.UseVisualStyleBackColor = True
        '
        'EffectCheckBox
        '
        Me.EffectCheckBox.AutoSize = True
        Me.EffectCheckBox.Checked = True
        Me.EffectCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.EffectCheckBox.Location = New System.Drawing.Point(11, 149)
        Me.EffectCheckBox.Name = "EffectCheckBox"
        Me.EffectCheckBox.Size = New System.Drawing.Size(128, 21)
        Me.EffectCheckBox.TabIndex = 9
        Me.EffectCheckBox.Text = "Calculate Effect"
        Me.EffectCheckBox.UseVisualStyleBackColor = True
        '
        'AktualisierenButton
        '
        Me.AktualisierenButton.Location = New System.Drawing.Point(11, 225)
        Me.AktualisierenButton.Name = "AktualisierenButton"
        Me.AktualisierenButton.Size = New System.Drawing.Size(113, 29)
        Me.AktualisierenButton.TabIndex = 8
        Me.AktualisierenButton.Text = "Reload"
        Me.AktualisierenButton.UseVisualStyleBackColor = True
        '
        'BindestrichLabel
        '
        Me.BindestrichLabel.AutoSize = True
        Me.BindestrichLabel.Location = New System.Drawing.Point(110, 104)
        Me.BindestrichLabel.Name = "BindestrichLabel"
        Me.BindestrichLabel.Size = New System.Drawing.Size(13, 17)
        Me.BindestrichLabel.TabIndex = 7
        Me.BindestrichLabel.Text = "-"
        Me.BindestrichLabel.Visible = False
        '
        'BisComboBox
        '
        Me.BisComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.BisComboBox.FormattingEnabled = True
        Me.BisComboBox.Location = New System.Drawing.Point(139, 101)
        Me.BisComboBox.Name = "BisComboBox"
        Me.BisComboBox.Size = New System.Drawing.Size(42, 24)
        Me.BisComboBox.TabIndex = 6
        Me.BisComboBox.Visible = False
        '
        'VonComboBox
        '
        Me.VonComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.VonComboBox.FormattingEnabled = True
        Me.VonComboBox.Location = New System.Drawing.Point(53, 101)
        Me.VonComboBox.Name = "VonComboBox"
        Me.VonComboBox.Size = New System.Drawing.Size(42, 24)
        Me.VonComboBox.TabIndex = 5
        Me.VonComboBox.Visible = False
        '
        'YieldCheckBox
        '
        Me.YieldCheckBox.AutoSize = True
        Me.YieldCheckBox.Checked = True
        Me.YieldCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.YieldCheckBox.Location = New System.Drawing.Point(11, 74)
        Me.YieldCheckBox.Name = "YieldCheckBox"
        Me.YieldCheckBox.Size = New System.Drawing.Size(291, 21)
        Me.YieldCheckBox.TabIndex = 4
        Me.YieldCheckBox.Text = "Calculate Yield and Average Growth Rate"
        Me.YieldCheckBox.UseVisualStyleBackColor = True
        '
        'ReportTextBox
        '
        Me.ReportTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ReportTextBox.Font = New System.Drawing.Font("Courier New", 4.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ReportTextBox.Location = New System.Drawing.Point(9, 260)
        Me.ReportTextBox.Multiline = True
        Me.ReportTextBox.Name = "ReportTextBox"
        Me.ReportTextBox.ReadOnly = True
        Me.ReportTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.ReportTextBox.Size = New System.Drawing.Size(603, 311)
        Me.ReportTextBox.TabIndex = 3
        '
        'SeperatorCheckBox
        '
        Me.SeperatorCheckBox.AutoSize = True
        Me.SeperatorCheckBox.Location = New System.Drawing.Point(11, 47)
        Me.SeperatorCheckBox.Name = "SeperatorCheckBox"
        Me.SeperatorCheckBox.Size = New System.Drawing.Size(131, 21)
        Me.SeperatorCheckBox.TabIndex = 2
        Me.SeperatorCheckBox.Text = "Seperator Lines"
        Me.SeperatorCheckBox.UseVisualStyleBackColor = True
        '
        'FormatComboBox
        '
        Me.FormatComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FormatComboBox.FormattingEnabled = True
        Me.FormatComboBox.Location = New System.Drawing.Point(111, 17)
        Me.FormatComboBox.Name = "FormatComboBox"
        Me.FormatComboBox.Size = New System.Drawing.Size(121, 24)
        Me.FormatComboBox.TabIndex = 1
        '
        'FormatLabel
        '
        Me.FormatLabel.AutoSize = True
        Me.FormatLabel.Location = New System.Drawing.Point(8, 20)
        Me.FormatLabel.Name = "FormatLabel"
        Me.FormatLabel.Size = New System.Drawing.Size(87, 17)
        Me.FormatLabel.TabIndex = 0
        Me.FormatLabel.Text = "Time Format"
        '
        'CancelButton2
        '
        Me.CancelButton2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelButton2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.CancelButton2.Location = New System.Drawing.Point(657, 772)
        Me.CancelButton2.Margin = New System.Windows.Forms.Padding(4)
        Me.CancelButton2.Name = "CancelButton2"
        Me.CancelButton2.Size = New System.Drawing.Size(129, 40)
        Me.CancelButton2.TabIndex = 103
        Me.CancelButton2.Text = "Cancel"
        Me.CancelButton2.UseVisualStyleBackColor = True
        '
        'StartButton
        '
        Me.StartButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.StartButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StartButton.Location = New System.Drawing.Point(657, 700)
        Me.StartButton.Margin = New System.Windows.Forms.Padding(4)
        Me.StartButton.Name = "StartButton"
        Me.StartButton.Size = New System.Drawing.Size(129, 64)
        Me.StartButton.TabIndex = 102
        Me.StartButton.Text = "Start Calibration"
        Me.StartButton.UseVisualStyleBackColor = True
        '
        'InfoPictureBox
        '
        Me.InfoPictureBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.InfoPictureBox.BackgroundImage = CType(resources.GetObject("InfoPictureBox.BackgroundImage"), System.Drawing.Image)
        Me.InfoPictureBox.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.InfoPictureBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.InfoPictureBox.Location = New System.Drawing.Point(735, 31)
        Me.InfoPictureBox.Name = "InfoPictureBox"
        Me.InfoPictureBox.Size = New System.Drawing.Size(50, 40)
        Me.InfoPictureBox.TabIndex = 104
        Me.InfoPictureBox.TabStop = False
        Me.InfoPictureBox.Visible = False
        '
        'ZaehlerTextBox
        '
        Me.ZaehlerTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ZaehlerTextBox.Location = New System.Drawing.Point(657, 671)
        Me.ZaehlerTextBox.Name = "ZaehlerTextBox"
        Me.ZaehlerTextBox.ReadOnly = True
        Me.ZaehlerTextBox.Size = New System.Drawing.Size(126, 22)
        Me.ZaehlerTextBox.TabIndex = 105
        '
        'CaliProgressBar
        '
        Me.CaliProgressBar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CaliProgressBar.Location = New System.Drawing.Point(17, 788)
        Me.CaliProgressBar.Maximum = 10000
        Me.CaliProgressBar.Name = "CaliProgressBar"
        Me.CaliProgressBar.Size = New System.Drawing.Size(626, 24)
        Me.CaliProgressBar.TabIndex = 106
        Me.CaliProgressBar.Visible = False
        '
        'MenuStrip1
        '
        Me.MenuStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InsertToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(799, 28)
        Me.MenuStrip1.TabIndex = 107
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'InsertToolStripMenuItem
        '
        Me.InsertToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ScriptFileToolStripMenuItem})
        Me.InsertToolStripMenuItem.Name = "InsertToolStripMenuItem"
        Me.InsertToolStripMenuItem.Size = New System.Drawing.Size(54, 24)
        Me.InsertToolStripMenuItem.Text = "Load"
        '
        'ScriptFileToolStripMenuItem
        '
        Me.ScriptFileToolStripMenuItem.Name = "ScriptFileToolStripMenuItem"
        Me.ScriptFileToolStripMenuItem.Size = New System.Drawing.Size(147, 26)
        Me.ScriptFileToolStripMenuItem.Text = "Script file"
        '
        'Test
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(799, 815)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.CaliProgressBar)
        Me.Controls.Add(Me.ZaehlerTextBox)
        Me.Controls.Add(Me.InfoPictureBox)
        Me.Controls.Add(Me.CancelButton2)
        Me.Controls.Add(Me.StartButton)
        Me.Controls.Add(Me.DataTabControl)
        Me.Controls.Add(Me.AddStudyButton)
        Me.Controls.Add(Me.StudyNameListView)
        Me.Controls.Add(Me.CommentTextBox)
        Me.Controls.Add(Me.CommentLabel)
        Me.Controls.Add(Me.StudyNameLabel)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "Test"
        Me.Text = "Test"
        Me.DataTabControl.ResumeLayout(False)
        Me.EnvTabPage.ResumeLayout(False)
        Me.EnvTabPage.PerformLayout()
        CType(Me.EnvironmentDataGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ExpDataTab.ResumeLayout(False)
        Me.ExpDataTab.PerformLayout()
        CType(Me.ExpDataGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrowthTab.ResumeLayout(False)
        Me.GrowthTab.PerformLayout()
        CType(Me.GrowthGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TKTDTab.ResumeLayout(False)
        Me.TKTDTab.PerformLayout()
        Me.TKTDGroupBox.ResumeLayout(False)
        Me.TKTDGroupBox.PerformLayout()
        CType(Me.HideCellPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TKDataGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FitDataGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ProposeButtonMenuStrip.ResumeLayout(False)
        CType(Me.NumParamUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FeinheitNumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ObjectiveGroupBox.ResumeLayout(False)
        Me.OutputTabPage.ResumeLayout(False)
        Me.OutputTabPage.PerformLayout()
        CType(Me.InfoPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
