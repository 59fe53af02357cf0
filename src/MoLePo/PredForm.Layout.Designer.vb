Namespace MoLePo
Partial Class PredForm
    Inherits System.Windows.Forms.Form

    'HINWEIS: Die folgende Prozedur ist für den Windows Form-Designer erforderlich
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PredForm))
        Me.DataTabControl = New System.Windows.Forms.TabControl()
        Me.EnvTabPage = New System.Windows.Forms.TabPage()
        Me.NvarButton = New System.Windows.Forms.Button()
        Me.PVarButton = New System.Windows.Forms.Button()
        Me.LightVarButton = New System.Windows.Forms.Button()
        Me.TmpVarButton = New System.Windows.Forms.Button()
        Me.IrridationTextBox = New System.Windows.Forms.TextBox()
        Me.PhosphateTextBox = New System.Windows.Forms.TextBox()
        Me.NitrateTextBox = New System.Windows.Forms.TextBox()
        Me.NitrateLabel = New System.Windows.Forms.Label()
        Me.PhosphateLabel = New System.Windows.Forms.Label()
        Me.IrradiationLabel = New System.Windows.Forms.Label()
        Me.TemperatureTextBox = New System.Windows.Forms.TextBox()
        Me.TemperatureLabel = New System.Windows.Forms.Label()
        Me.InterPolCextComboBox = New System.Windows.Forms.ComboBox()
        Me.CextInterpolLabel = New System.Windows.Forms.Label()
        Me.ANzahlBlendsTextBox = New System.Windows.Forms.TextBox()
        Me.AnzahlBlendsLabel = New System.Windows.Forms.Label()
        Me.ScaleComboBox = New System.Windows.Forms.ComboBox()
        Me.UBTextBox = New System.Windows.Forms.TextBox()
        Me.LBTextBox = New System.Windows.Forms.TextBox()
        Me.StepLabel = New System.Windows.Forms.Label()
        Me.BisLabel = New System.Windows.Forms.Label()
        Me.MultiplicationFactorCheckBox = New System.Windows.Forms.CheckBox()
        Me.MultiplicationFactorTextBox = New System.Windows.Forms.TextBox()
        Me.ChooseInputFileButton = New System.Windows.Forms.Button()
        Me.CextLabel = New System.Windows.Forms.Label()
        Me.extConcTextBox = New System.Windows.Forms.TextBox()
        Me.NutrientFunctionComboBox = New System.Windows.Forms.ComboBox()
        Me.RespFactorCheckBox = New System.Windows.Forms.CheckBox()
        Me.PhotoFactorCheckBox = New System.Windows.Forms.CheckBox()
        Me.OptEnviroCheckBox = New System.Windows.Forms.CheckBox()
        Me.GrowthTab = New System.Windows.Forms.TabPage()
        Me.LogisticRadioButton = New System.Windows.Forms.RadioButton()
        Me.ExpoRadioButton = New System.Windows.Forms.RadioButton()
        Me.GrowthDataButton = New System.Windows.Forms.Button()
        Me.GrowthGrid = New System.Windows.Forms.DataGridView()
        Me.TKTDTab = New System.Windows.Forms.TabPage()
        Me.TKTDGroupBox = New System.Windows.Forms.GroupBox()
        Me.TKBlendsListBox = New System.Windows.Forms.ListBox()
        Me.HideCellPictureBox = New System.Windows.Forms.PictureBox()
        Me.TKDataGrid = New System.Windows.Forms.DataGridView()
        Me.KpwTextBox = New System.Windows.Forms.TextBox()
        Me.KpwLabel = New System.Windows.Forms.Label()
        Me.TimeCombo = New System.Windows.Forms.ComboBox()
        Me.DaysComboBox = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.CalculateKappaButton = New System.Windows.Forms.Button()
        Me.KappaLabel = New System.Windows.Forms.Label()
        Me.KappaTextBox = New System.Windows.Forms.TextBox()
        Me.DeltaDeviationODETextBox = New System.Windows.Forms.TextBox()
        Me.DamageCheckBox = New System.Windows.Forms.CheckBox()
        Me.MolweightTextBox = New System.Windows.Forms.TextBox()
        Me.MolLabel = New System.Windows.Forms.Label()
        Me.TempPermCheckBox = New System.Windows.Forms.CheckBox()
        Me.FeinheitLabel2 = New System.Windows.Forms.Label()
        Me.FeinheitLabel = New System.Windows.Forms.Label()
        Me.FeinheitNumericUpDown = New System.Windows.Forms.NumericUpDown()
        Me.TKDataButton = New System.Windows.Forms.Button()
        Me.OutputTabPage = New System.Windows.Forms.TabPage()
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
        Me.StartButton = New System.Windows.Forms.Button()
        Me.ExitButton = New System.Windows.Forms.Button()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.InsertDataMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DatabaseOfGrowthParametersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DatabaseMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AdditionalBlendToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.CalculationProgressBar = New System.Windows.Forms.ProgressBar()
        Me.DataTabControl.SuspendLayout()
        Me.EnvTabPage.SuspendLayout()
        Me.GrowthTab.SuspendLayout()
        CType(Me.GrowthGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TKTDTab.SuspendLayout()
        Me.TKTDGroupBox.SuspendLayout()
        CType(Me.HideCellPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TKDataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FeinheitNumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.OutputTabPage.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'DataTabControl
        '
        Me.DataTabControl.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataTabControl.Controls.Add(Me.EnvTabPage)
        Me.DataTabControl.Controls.Add(Me.GrowthTab)
        Me.DataTabControl.Controls.Add(Me.TKTDTab)
        Me.DataTabControl.Controls.Add(Me.OutputTabPage)
        Me.DataTabControl.Location = New System.Drawing.Point(12, 57)
        Me.DataTabControl.Name = "DataTabControl"
        Me.DataTabControl.SelectedIndex = 0
        Me.DataTabControl.Size = New System.Drawing.Size(613, 602)
        Me.DataTabControl.TabIndex = 14
        '
        'EnvTabPage
        '
        Me.EnvTabPage.BackColor = System.Drawing.SystemColors.Control
        Me.EnvTabPage.Controls.Add(Me.NvarButton)
        Me.EnvTabPage.Controls.Add(Me.PVarButton)
        Me.EnvTabPage.Controls.Add(Me.LightVarButton)
        Me.EnvTabPage.Controls.Add(Me.TmpVarButton)
        Me.EnvTabPage.Controls.Add(Me.IrridationTextBox)
        Me.EnvTabPage.Controls.Add(Me.PhosphateTextBox)
        Me.EnvTabPage.Controls.Add(Me.NitrateTextBox)
        Me.EnvTabPage.Controls.Add(Me.NitrateLabel)
        Me.EnvTabPage.Controls.Add(Me.PhosphateLabel)
        Me.EnvTabPage.Controls.Add(Me.IrradiationLabel)
        Me.EnvTabPage.Controls.Add(Me.TemperatureTextBox)
        Me.EnvTabPage.Controls.Add(Me.TemperatureLabel)
        Me.EnvTabPage.Controls.Add(Me.InterPolCextComboBox)
        Me.EnvTabPage.Controls.Add(Me.CextInterpolLabel)
        Me.EnvTabPage.Controls.Add(Me.ANzahlBlendsTextBox)
        Me.EnvTabPage.Controls.Add(Me.AnzahlBlendsLabel)
        Me.EnvTabPage.Controls.Add(Me.ScaleComboBox)
        Me.EnvTabPage.Controls.Add(Me.UBTextBox)
        Me.EnvTabPage.Controls.Add(Me.LBTextBox)
        Me.EnvTabPage.Controls.Add(Me.StepLabel)
        Me.EnvTabPage.Controls.Add(Me.BisLabel)
        Me.EnvTabPage.Controls.Add(Me.MultiplicationFactorCheckBox)
        Me.EnvTabPage.Controls.Add(Me.MultiplicationFactorTextBox)
        Me.EnvTabPage.Controls.Add(Me.ChooseInputFileButton)
        Me.EnvTabPage.Controls.Add(Me.CextLabel)
        Me.EnvTabPage.Controls.Add(Me.extConcTextBox)
        Me.EnvTabPage.Controls.Add(Me.NutrientFunctionComboBox)
        Me.EnvTabPage.Controls.Add(Me.RespFactorCheckBox)
        Me.EnvTabPage.Controls.Add(Me.PhotoFactorCheckBox)
        Me.EnvTabPage.Controls.Add(Me.OptEnviroCheckBox)
        Me.EnvTabPage.Location = New System.Drawing.Point(4, 25)
        Me.EnvTabPage.Name = "EnvTabPage"
        Me.EnvTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.EnvTabPage.Size = New System.Drawing.Size(605, 573)
        Me.EnvTabPage.TabIndex = 0
        Me.EnvTabPage.Text = "Environment"
        '
        'NvarButton
        '
        Me.NvarButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NvarButton.Location = New System.Drawing.Point(404, 300)
        Me.NvarButton.Margin = New System.Windows.Forms.Padding(4)
        Me.NvarButton.Name = "NvarButton"
        Me.NvarButton.Size = New System.Drawing.Size(41, 30)
        Me.NvarButton.TabIndex = 149
        Me.NvarButton.Text = "..."
        Me.NvarButton.UseVisualStyleBackColor = True
        '
        'PVarButton
        '
        Me.PVarButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PVarButton.Location = New System.Drawing.Point(404, 265)
        Me.PVarButton.Margin = New System.Windows.Forms.Padding(4)
        Me.PVarButton.Name = "PVarButton"
        Me.PVarButton.Size = New System.Drawing.Size(41, 30)
        Me.PVarButton.TabIndex = 148
        Me.PVarButton.Text = "..."
        Me.PVarButton.UseVisualStyleBackColor = True
        '
        'LightVarButton
        '
        Me.LightVarButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LightVarButton.Location = New System.Drawing.Point(404, 233)
        Me.LightVarButton.Margin = New System.Windows.Forms.Padding(4)
        Me.LightVarButton.Name = "LightVarButton"
        Me.LightVarButton.Size = New System.Drawing.Size(41, 30)
        Me.LightVarButton.TabIndex = 147
        Me.LightVarButton.Text = "..."
        Me.LightVarButton.UseVisualStyleBackColor = True
        '
        'TmpVarButton
        '
        Me.TmpVarButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TmpVarButton.Location = New System.Drawing.Point(404, 198)
        Me.TmpVarButton.Margin = New System.Windows.Forms.Padding(4)
        Me.TmpVarButton.Name = "TmpVarButton"
        Me.TmpVarButton.Size = New System.Drawing.Size(41, 30)
        Me.TmpVarButton.TabIndex = 146
        Me.TmpVarButton.Text = "..."
        Me.TmpVarButton.UseVisualStyleBackColor = True
        '
        'IrridationTextBox
        '
        Me.IrridationTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IrridationTextBox.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.FileSystem
        Me.IrridationTextBox.BackColor = System.Drawing.SystemColors.HighlightText
        Me.IrridationTextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IrridationTextBox.Location = New System.Drawing.Point(163, 232)
        Me.IrridationTextBox.Margin = New System.Windows.Forms.Padding(4)
        Me.IrridationTextBox.Name = "IrridationTextBox"
        Me.IrridationTextBox.Size = New System.Drawing.Size(221, 30)
        Me.IrridationTextBox.TabIndex = 145
        '
        'PhosphateTextBox
        '
        Me.PhosphateTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PhosphateTextBox.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.FileSystem
        Me.PhosphateTextBox.BackColor = System.Drawing.SystemColors.HighlightText
        Me.PhosphateTextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PhosphateTextBox.Location = New System.Drawing.Point(163, 265)
        Me.PhosphateTextBox.Margin = New System.Windows.Forms.Padding(4)
        Me.PhosphateTextBox.Name = "PhosphateTextBox"
        Me.PhosphateTextBox.Size = New System.Drawing.Size(221, 30)
        Me.PhosphateTextBox.TabIndex = 144
        '
        'NitrateTextBox
        '
        Me.NitrateTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NitrateTextBox.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.FileSystem
        Me.NitrateTextBox.BackColor = System.Drawing.SystemColors.HighlightText
        Me.NitrateTextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NitrateTextBox.Location = New System.Drawing.Point(163, 300)
        Me.NitrateTextBox.Margin = New System.Windows.Forms.Padding(4)
        Me.NitrateTextBox.Name = "NitrateTextBox"
        Me.NitrateTextBox.Size = New System.Drawing.Size(221, 30)
        Me.NitrateTextBox.TabIndex = 143
        '
        'NitrateLabel
        '
        Me.NitrateLabel.AutoSize = True
        Me.NitrateLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NitrateLabel.Location = New System.Drawing.Point(7, 296)
        Me.NitrateLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.NitrateLabel.Name = "NitrateLabel"
        Me.NitrateLabel.Size = New System.Drawing.Size(100, 17)
        Me.NitrateLabel.TabIndex = 142
        Me.NitrateLabel.Text = "Nitrate in mg/L"
        '
        'PhosphateLabel
        '
        Me.PhosphateLabel.AutoSize = True
        Me.PhosphateLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PhosphateLabel.Location = New System.Drawing.Point(7, 261)
        Me.PhosphateLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.PhosphateLabel.Name = "PhosphateLabel"
        Me.PhosphateLabel.Size = New System.Drawing.Size(126, 17)
        Me.PhosphateLabel.TabIndex = 141
        Me.PhosphateLabel.Text = "Phosphate in mg/L"
        '
        'IrradiationLabel
        '
        Me.IrradiationLabel.AutoSize = True
        Me.IrradiationLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IrradiationLabel.Location = New System.Drawing.Point(7, 228)
        Me.IrradiationLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IrradiationLabel.Name = "IrradiationLabel"
        Me.IrradiationLabel.Size = New System.Drawing.Size(142, 17)
        Me.IrradiationLabel.TabIndex = 140
        Me.IrradiationLabel.Text = "Irradiation in kJ/(m" & Global.Microsoft.VisualBasic.ChrW(178) & "d)"
        '
        'TemperatureTextBox
        '
        Me.TemperatureTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TemperatureTextBox.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.FileSystem
        Me.TemperatureTextBox.BackColor = System.Drawing.SystemColors.HighlightText
        Me.TemperatureTextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TemperatureTextBox.Location = New System.Drawing.Point(164, 198)
        Me.TemperatureTextBox.Margin = New System.Windows.Forms.Padding(4)
        Me.TemperatureTextBox.Name = "TemperatureTextBox"
        Me.TemperatureTextBox.Size = New System.Drawing.Size(221, 30)
        Me.TemperatureTextBox.TabIndex = 139
        '
        'TemperatureLabel
        '
        Me.TemperatureLabel.AutoSize = True
        Me.TemperatureLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TemperatureLabel.Location = New System.Drawing.Point(7, 198)
        Me.TemperatureLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.TemperatureLabel.Name = "TemperatureLabel"
        Me.TemperatureLabel.Size = New System.Drawing.Size(124, 17)
        Me.TemperatureLabel.TabIndex = 138
        Me.TemperatureLabel.Text = "Temperature in °C"
        '
        'InterPolCextComboBox
        '
        Me.InterPolCextComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.InterPolCextComboBox.FormattingEnabled = True
        Me.InterPolCextComboBox.Items.AddRange(New Object() {"linear", "exponential"})
        Me.InterPolCextComboBox.Location = New System.Drawing.Point(180, 144)
        Me.InterPolCextComboBox.Name = "InterPolCextComboBox"
        Me.InterPolCextComboBox.Size = New System.Drawing.Size(133, 24)
        Me.InterPolCextComboBox.TabIndex = 137
        '
        'CextInterpolLabel
        '
        Me.CextInterpolLabel.AutoSize = True
        Me.CextInterpolLabel.Location = New System.Drawing.Point(9, 147)
        Me.CextInterpolLabel.Name = "CextInterpolLabel"
        Me.CextInterpolLabel.Size = New System.Drawing.Size(156, 17)
        Me.CextInterpolLabel.TabIndex = 136
        Me.CextInterpolLabel.Text = "Interpolation Conc Data"
        '
        'ANzahlBlendsTextBox
        '
        Me.ANzahlBlendsTextBox.Location = New System.Drawing.Point(204, 60)
        Me.ANzahlBlendsTextBox.Name = "ANzahlBlendsTextBox"
        Me.ANzahlBlendsTextBox.ReadOnly = True
        Me.ANzahlBlendsTextBox.Size = New System.Drawing.Size(26, 22)
        Me.ANzahlBlendsTextBox.TabIndex = 135
        Me.ANzahlBlendsTextBox.Visible = False
        '
        'AnzahlBlendsLabel
        '
        Me.AnzahlBlendsLabel.AutoSize = True
        Me.AnzahlBlendsLabel.Location = New System.Drawing.Point(9, 63)
        Me.AnzahlBlendsLabel.Name = "AnzahlBlendsLabel"
        Me.AnzahlBlendsLabel.Size = New System.Drawing.Size(194, 17)
        Me.AnzahlBlendsLabel.TabIndex = 134
        Me.AnzahlBlendsLabel.Text = "Number of Active Substances"
        Me.AnzahlBlendsLabel.Visible = False
        '
        'ScaleComboBox
        '
        Me.ScaleComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ScaleComboBox.FormattingEnabled = True
        Me.ScaleComboBox.Location = New System.Drawing.Point(393, 93)
        Me.ScaleComboBox.Margin = New System.Windows.Forms.Padding(4)
        Me.ScaleComboBox.Name = "ScaleComboBox"
        Me.ScaleComboBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ScaleComboBox.Size = New System.Drawing.Size(55, 24)
        Me.ScaleComboBox.Sorted = True
        Me.ScaleComboBox.TabIndex = 133
        Me.ScaleComboBox.Visible = False
        '
        'UBTextBox
        '
        Me.UBTextBox.BackColor = System.Drawing.SystemColors.HighlightText
        Me.UBTextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UBTextBox.Location = New System.Drawing.Point(226, 92)
        Me.UBTextBox.Margin = New System.Windows.Forms.Padding(4)
        Me.UBTextBox.Name = "UBTextBox"
        Me.UBTextBox.Size = New System.Drawing.Size(40, 24)
        Me.UBTextBox.TabIndex = 132
        Me.UBTextBox.Visible = False
        '
        'LBTextBox
        '
        Me.LBTextBox.BackColor = System.Drawing.SystemColors.HighlightText
        Me.LBTextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBTextBox.Location = New System.Drawing.Point(163, 92)
        Me.LBTextBox.Margin = New System.Windows.Forms.Padding(4)
        Me.LBTextBox.Name = "LBTextBox"
        Me.LBTextBox.Size = New System.Drawing.Size(40, 24)
        Me.LBTextBox.TabIndex = 131
        Me.LBTextBox.Visible = False
        '
        'StepLabel
        '
        Me.StepLabel.AutoSize = True
        Me.StepLabel.Location = New System.Drawing.Point(270, 96)
        Me.StepLabel.Name = "StepLabel"
        Me.StepLabel.Size = New System.Drawing.Size(44, 17)
        Me.StepLabel.TabIndex = 130
        Me.StepLabel.Text = "Steps"
        Me.StepLabel.Visible = False
        '
        'BisLabel
        '
        Me.BisLabel.AutoSize = True
        Me.BisLabel.Location = New System.Drawing.Point(205, 94)
        Me.BisLabel.Name = "BisLabel"
        Me.BisLabel.Size = New System.Drawing.Size(21, 17)
        Me.BisLabel.TabIndex = 129
        Me.BisLabel.Text = " - "
        Me.BisLabel.Visible = False
        '
        'MultiplicationFactorCheckBox
        '
        Me.MultiplicationFactorCheckBox.AutoSize = True
        Me.MultiplicationFactorCheckBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MultiplicationFactorCheckBox.Location = New System.Drawing.Point(12, 94)
        Me.MultiplicationFactorCheckBox.Margin = New System.Windows.Forms.Padding(4)
        Me.MultiplicationFactorCheckBox.Name = "MultiplicationFactorCheckBox"
        Me.MultiplicationFactorCheckBox.Size = New System.Drawing.Size(162, 22)
        Me.MultiplicationFactorCheckBox.TabIndex = 128
        Me.MultiplicationFactorCheckBox.Text = "Multiplication Factor"
        Me.MultiplicationFactorCheckBox.UseVisualStyleBackColor = True
        '
        'MultiplicationFactorTextBox
        '
        Me.MultiplicationFactorTextBox.BackColor = System.Drawing.SystemColors.HighlightText
        Me.MultiplicationFactorTextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MultiplicationFactorTextBox.Location = New System.Drawing.Point(338, 93)
        Me.MultiplicationFactorTextBox.Margin = New System.Windows.Forms.Padding(4)
        Me.MultiplicationFactorTextBox.Name = "MultiplicationFactorTextBox"
        Me.MultiplicationFactorTextBox.Size = New System.Drawing.Size(40, 24)
        Me.MultiplicationFactorTextBox.TabIndex = 127
        Me.MultiplicationFactorTextBox.Visible = False
        '
        'ChooseInputFileButton
        '
        Me.ChooseInputFileButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ChooseInputFileButton.Location = New System.Drawing.Point(404, 20)
        Me.ChooseInputFileButton.Margin = New System.Windows.Forms.Padding(4)
        Me.ChooseInputFileButton.Name = "ChooseInputFileButton"
        Me.ChooseInputFileButton.Size = New System.Drawing.Size(41, 27)
        Me.ChooseInputFileButton.TabIndex = 126
        Me.ChooseInputFileButton.Text = "..."
        Me.ChooseInputFileButton.UseVisualStyleBackColor = True
        '
        'CextLabel
        '
        Me.CextLabel.AutoSize = True
        Me.CextLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CextLabel.Location = New System.Drawing.Point(7, 20)
        Me.CextLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.CextLabel.Name = "CextLabel"
        Me.CextLabel.Size = New System.Drawing.Size(114, 17)
        Me.CextLabel.TabIndex = 125
        Me.CextLabel.Text = "Exposure in µg/L"
        '
        'extConcTextBox
        '
        Me.extConcTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.extConcTextBox.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.FileSystem
        Me.extConcTextBox.BackColor = System.Drawing.SystemColors.HighlightText
        Me.extConcTextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.extConcTextBox.Location = New System.Drawing.Point(164, 20)
        Me.extConcTextBox.Margin = New System.Windows.Forms.Padding(4)
        Me.extConcTextBox.Name = "extConcTextBox"
        Me.extConcTextBox.Size = New System.Drawing.Size(221, 30)
        Me.extConcTextBox.TabIndex = 124
        '
        'NutrientFunctionComboBox
        '
        Me.NutrientFunctionComboBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.NutrientFunctionComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.NutrientFunctionComboBox.FormattingEnabled = True
        Me.NutrientFunctionComboBox.Items.AddRange(New Object() {"Paper", "R-Code"})
        Me.NutrientFunctionComboBox.Location = New System.Drawing.Point(337, 507)
        Me.NutrientFunctionComboBox.Name = "NutrientFunctionComboBox"
        Me.NutrientFunctionComboBox.Size = New System.Drawing.Size(70, 24)
        Me.NutrientFunctionComboBox.TabIndex = 123
        Me.NutrientFunctionComboBox.Visible = False
        '
        'RespFactorCheckBox
        '
        Me.RespFactorCheckBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RespFactorCheckBox.AutoSize = True
        Me.RespFactorCheckBox.Location = New System.Drawing.Point(12, 549)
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
        Me.PhotoFactorCheckBox.Location = New System.Drawing.Point(12, 521)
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
        Me.OptEnviroCheckBox.Location = New System.Drawing.Point(12, 494)
        Me.OptEnviroCheckBox.Name = "OptEnviroCheckBox"
        Me.OptEnviroCheckBox.Size = New System.Drawing.Size(242, 21)
        Me.OptEnviroCheckBox.TabIndex = 97
        Me.OptEnviroCheckBox.Text = "Optimal Environmental Conditions"
        Me.OptEnviroCheckBox.UseVisualStyleBackColor = False
        '
        'GrowthTab
        '
        Me.GrowthTab.BackColor = System.Drawing.SystemColors.Control
        Me.GrowthTab.Controls.Add(Me.LogisticRadioButton)
        Me.GrowthTab.Controls.Add(Me.ExpoRadioButton)
        Me.GrowthTab.Controls.Add(Me.GrowthDataButton)
        Me.GrowthTab.Controls.Add(Me.GrowthGrid)
        Me.GrowthTab.Location = New System.Drawing.Point(4, 25)
        Me.GrowthTab.Name = "GrowthTab"
        Me.GrowthTab.Padding = New System.Windows.Forms.Padding(3)
        Me.GrowthTab.Size = New System.Drawing.Size(605, 573)
        Me.GrowthTab.TabIndex = 2
        Me.GrowthTab.Text = "Growth Parameters"
        '
        'LogisticRadioButton
        '
        Me.LogisticRadioButton.AutoSize = True
        Me.LogisticRadioButton.Checked = True
        Me.LogisticRadioButton.Location = New System.Drawing.Point(22, 29)
        Me.LogisticRadioButton.Name = "LogisticRadioButton"
        Me.LogisticRadioButton.Size = New System.Drawing.Size(126, 21)
        Me.LogisticRadioButton.TabIndex = 81
        Me.LogisticRadioButton.TabStop = True
        Me.LogisticRadioButton.Text = "Logistic Growth"
        Me.LogisticRadioButton.UseVisualStyleBackColor = True
        '
        'ExpoRadioButton
        '
        Me.ExpoRadioButton.AutoSize = True
        Me.ExpoRadioButton.Location = New System.Drawing.Point(22, 6)
        Me.ExpoRadioButton.Name = "ExpoRadioButton"
        Me.ExpoRadioButton.Size = New System.Drawing.Size(151, 21)
        Me.ExpoRadioButton.TabIndex = 80
        Me.ExpoRadioButton.Text = "Exponential Growth"
        Me.ExpoRadioButton.UseVisualStyleBackColor = True
        '
        'GrowthDataButton
        '
        Me.GrowthDataButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GrowthDataButton.Location = New System.Drawing.Point(450, 17)
        Me.GrowthDataButton.Name = "GrowthDataButton"
        Me.GrowthDataButton.Size = New System.Drawing.Size(131, 27)
        Me.GrowthDataButton.TabIndex = 79
        Me.GrowthDataButton.Text = "Database"
        Me.GrowthDataButton.UseVisualStyleBackColor = True
        '
        'GrowthGrid
        '
        Me.GrowthGrid.AllowUserToAddRows = False
        Me.GrowthGrid.AllowUserToDeleteRows = False
        Me.GrowthGrid.AllowUserToResizeColumns = False
        Me.GrowthGrid.AllowUserToResizeRows = False
        Me.GrowthGrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GrowthGrid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.GrowthGrid.BackgroundColor = System.Drawing.SystemColors.Control
        Me.GrowthGrid.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.GrowthGrid.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableWithoutHeaderText
        Me.GrowthGrid.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.GrowthGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GrowthGrid.GridColor = System.Drawing.SystemColors.Control
        Me.GrowthGrid.Location = New System.Drawing.Point(7, 57)
        Me.GrowthGrid.Margin = New System.Windows.Forms.Padding(4)
        Me.GrowthGrid.Name = "GrowthGrid"
        Me.GrowthGrid.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle11.BackColor = System.Drawing.Color.Transparent
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        DataGridViewCellStyle11.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GrowthGrid.RowHeadersDefaultCellStyle = DataGridViewCellStyle11
        Me.GrowthGrid.RowHeadersVisible = False
        Me.GrowthGrid.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.GrowthGrid.Size = New System.Drawing.Size(382, 517)
        Me.GrowthGrid.StandardTab = True
        Me.GrowthGrid.TabIndex = 78
        '
        'TKTDTab
        '
        Me.TKTDTab.BackColor = System.Drawing.SystemColors.Control
        Me.TKTDTab.Controls.Add(Me.TKTDGroupBox)
        Me.TKTDTab.Controls.Add(Me.TimeCombo)
        Me.TKTDTab.Controls.Add(Me.DaysComboBox)
        Me.TKTDTab.Controls.Add(Me.Label11)
        Me.TKTDTab.Controls.Add(Me.CalculateKappaButton)
        Me.TKTDTab.Controls.Add(Me.KappaLabel)
        Me.TKTDTab.Controls.Add(Me.KappaTextBox)
        Me.TKTDTab.Controls.Add(Me.DeltaDeviationODETextBox)
        Me.TKTDTab.Controls.Add(Me.DamageCheckBox)
        Me.TKTDTab.Controls.Add(Me.MolweightTextBox)
        Me.TKTDTab.Controls.Add(Me.MolLabel)
        Me.TKTDTab.Controls.Add(Me.TempPermCheckBox)
        Me.TKTDTab.Controls.Add(Me.FeinheitLabel2)
        Me.TKTDTab.Controls.Add(Me.FeinheitLabel)
        Me.TKTDTab.Controls.Add(Me.FeinheitNumericUpDown)
        Me.TKTDTab.Controls.Add(Me.TKDataButton)
        Me.TKTDTab.Location = New System.Drawing.Point(4, 25)
        Me.TKTDTab.Name = "TKTDTab"
        Me.TKTDTab.Padding = New System.Windows.Forms.Padding(3)
        Me.TKTDTab.Size = New System.Drawing.Size(605, 573)
        Me.TKTDTab.TabIndex = 3
        Me.TKTDTab.Text = "TK-TD Parameters"
        '
        'TKTDGroupBox
        '
        Me.TKTDGroupBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TKTDGroupBox.Controls.Add(Me.TKBlendsListBox)
        Me.TKTDGroupBox.Controls.Add(Me.HideCellPictureBox)
        Me.TKTDGroupBox.Controls.Add(Me.TKDataGrid)
        Me.TKTDGroupBox.Controls.Add(Me.KpwTextBox)
        Me.TKTDGroupBox.Controls.Add(Me.KpwLabel)
        Me.TKTDGroupBox.Location = New System.Drawing.Point(6, 9)
        Me.TKTDGroupBox.Name = "TKTDGroupBox"
        Me.TKTDGroupBox.Size = New System.Drawing.Size(383, 259)
        Me.TKTDGroupBox.TabIndex = 138
        Me.TKTDGroupBox.TabStop = False
        Me.TKTDGroupBox.Text = "TK-TD Parameters"
        '
        'TKBlendsListBox
        '
        Me.TKBlendsListBox.FormattingEnabled = True
        Me.TKBlendsListBox.ItemHeight = 16
        Me.TKBlendsListBox.Location = New System.Drawing.Point(19, 0)
        Me.TKBlendsListBox.Name = "TKBlendsListBox"
        Me.TKBlendsListBox.Size = New System.Drawing.Size(380, 228)
        Me.TKBlendsListBox.TabIndex = 136
        Me.TKBlendsListBox.Visible = False
        '
        'HideCellPictureBox
        '
        Me.HideCellPictureBox.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.HideCellPictureBox.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.HideCellPictureBox.Location = New System.Drawing.Point(3, 226)
        Me.HideCellPictureBox.Name = "HideCellPictureBox"
        Me.HideCellPictureBox.Size = New System.Drawing.Size(377, 30)
        Me.HideCellPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.HideCellPictureBox.TabIndex = 137
        Me.HideCellPictureBox.TabStop = False
        '
        'TKDataGrid
        '
        Me.TKDataGrid.AllowUserToAddRows = False
        Me.TKDataGrid.AllowUserToDeleteRows = False
        Me.TKDataGrid.AllowUserToResizeColumns = False
        Me.TKDataGrid.AllowUserToResizeRows = False
        Me.TKDataGrid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.TKDataGrid.BackgroundColor = System.Drawing.SystemColors.Control
        Me.TKDataGrid.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TKDataGrid.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableWithoutHeaderText
        Me.TKDataGrid.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.TKDataGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.TKDataGrid.GridColor = System.Drawing.SystemColors.Control
        Me.TKDataGrid.Location = New System.Drawing.Point(3, 18)
        Me.TKDataGrid.Margin = New System.Windows.Forms.Padding(4)
        Me.TKDataGrid.Name = "TKDataGrid"
        Me.TKDataGrid.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle12.BackColor = System.Drawing.Color.Transparent
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        DataGridViewCellStyle12.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle12.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle12.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TKDataGrid.RowHeadersDefaultCellStyle = DataGridViewCellStyle12
        Me.TKDataGrid.RowHeadersVisible = False
        Me.TKDataGrid.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.TKDataGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.TKDataGrid.Size = New System.Drawing.Size(377, 241)
        Me.TKDataGrid.StandardTab = True
        Me.TKDataGrid.TabIndex = 71
        Me.TKDataGrid.Visible = False
        '
        'KpwTextBox
        '
        Me.KpwTextBox.Location = New System.Drawing.Point(114, 21)
        Me.KpwTextBox.Name = "KpwTextBox"
        Me.KpwTextBox.Size = New System.Drawing.Size(238, 22)
        Me.KpwTextBox.TabIndex = 70
        '
        'KpwLabel
        '
        Me.KpwLabel.AutoSize = True
        Me.KpwLabel.Location = New System.Drawing.Point(18, 18)
        Me.KpwLabel.Name = "KpwLabel"
        Me.KpwLabel.Size = New System.Drawing.Size(38, 17)
        Me.KpwLabel.TabIndex = 69
        Me.KpwLabel.Text = "Kp:w"
        '
        'TimeCombo
        '
        Me.TimeCombo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TimeCombo.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.TimeCombo.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.TimeCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TimeCombo.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TimeCombo.FormattingEnabled = True
        Me.TimeCombo.Location = New System.Drawing.Point(168, 516)
        Me.TimeCombo.Margin = New System.Windows.Forms.Padding(4)
        Me.TimeCombo.Name = "TimeCombo"
        Me.TimeCombo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TimeCombo.Size = New System.Drawing.Size(73, 28)
        Me.TimeCombo.TabIndex = 135
        '
        'DaysComboBox
        '
        Me.DaysComboBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DaysComboBox.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.DaysComboBox.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.DaysComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DaysComboBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DaysComboBox.FormattingEnabled = True
        Me.DaysComboBox.Location = New System.Drawing.Point(84, 516)
        Me.DaysComboBox.Margin = New System.Windows.Forms.Padding(4)
        Me.DaysComboBox.Name = "DaysComboBox"
        Me.DaysComboBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DaysComboBox.Size = New System.Drawing.Size(73, 28)
        Me.DaysComboBox.TabIndex = 134
        '
        'Label11
        '
        Me.Label11.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(20, 526)
        Me.Label11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(51, 17)
        Me.Label11.TabIndex = 133
        Me.Label11.Text = "Output"
        '
        'CalculateKappaButton
        '
        Me.CalculateKappaButton.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.CalculateKappaButton.Location = New System.Drawing.Point(137, 268)
        Me.CalculateKappaButton.Margin = New System.Windows.Forms.Padding(4)
        Me.CalculateKappaButton.Name = "CalculateKappaButton"
        Me.CalculateKappaButton.Size = New System.Drawing.Size(121, 30)
        Me.CalculateKappaButton.TabIndex = 132
        Me.CalculateKappaButton.Text = "Calculate Kappa"
        Me.CalculateKappaButton.UseVisualStyleBackColor = True
        '
        'KappaLabel
        '
        Me.KappaLabel.AutoSize = True
        Me.KappaLabel.Location = New System.Drawing.Point(24, 279)
        Me.KappaLabel.Name = "KappaLabel"
        Me.KappaLabel.Size = New System.Drawing.Size(49, 17)
        Me.KappaLabel.TabIndex = 131
        Me.KappaLabel.Text = "Kappa"
        Me.KappaLabel.Visible = False
        '
        'KappaTextBox
        '
        Me.KappaTextBox.BackColor = System.Drawing.SystemColors.HighlightText
        Me.KappaTextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KappaTextBox.Location = New System.Drawing.Point(80, 275)
        Me.KappaTextBox.Margin = New System.Windows.Forms.Padding(4)
        Me.KappaTextBox.Name = "KappaTextBox"
        Me.KappaTextBox.Size = New System.Drawing.Size(40, 24)
        Me.KappaTextBox.TabIndex = 130
        Me.KappaTextBox.Text = "0"
        Me.KappaTextBox.Visible = False
        '
        'DeltaDeviationODETextBox
        '
        Me.DeltaDeviationODETextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DeltaDeviationODETextBox.Location = New System.Drawing.Point(168, 326)
        Me.DeltaDeviationODETextBox.Name = "DeltaDeviationODETextBox"
        Me.DeltaDeviationODETextBox.Size = New System.Drawing.Size(44, 22)
        Me.DeltaDeviationODETextBox.TabIndex = 121
        Me.DeltaDeviationODETextBox.Text = "0.01"
        '
        'DamageCheckBox
        '
        Me.DamageCheckBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DamageCheckBox.AutoSize = True
        Me.DamageCheckBox.Location = New System.Drawing.Point(413, 165)
        Me.DamageCheckBox.Name = "DamageCheckBox"
        Me.DamageCheckBox.Size = New System.Drawing.Size(83, 21)
        Me.DamageCheckBox.TabIndex = 119
        Me.DamageCheckBox.Text = "Damage"
        Me.DamageCheckBox.UseVisualStyleBackColor = True
        Me.DamageCheckBox.Visible = False
        '
        'MolweightTextBox
        '
        Me.MolweightTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MolweightTextBox.Location = New System.Drawing.Point(530, 101)
        Me.MolweightTextBox.Name = "MolweightTextBox"
        Me.MolweightTextBox.Size = New System.Drawing.Size(44, 22)
        Me.MolweightTextBox.TabIndex = 118
        Me.MolweightTextBox.Visible = False
        '
        'MolLabel
        '
        Me.MolLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MolLabel.AutoSize = True
        Me.MolLabel.Location = New System.Drawing.Point(431, 105)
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
        Me.TempPermCheckBox.Location = New System.Drawing.Point(411, 64)
        Me.TempPermCheckBox.Name = "TempPermCheckBox"
        Me.TempPermCheckBox.Size = New System.Drawing.Size(186, 38)
        Me.TempPermCheckBox.TabIndex = 115
        Me.TempPermCheckBox.Text = "Temperature Dependent" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " Permeability "
        Me.TempPermCheckBox.UseVisualStyleBackColor = True
        Me.TempPermCheckBox.Visible = False
        '
        'FeinheitLabel2
        '
        Me.FeinheitLabel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.FeinheitLabel2.AutoSize = True
        Me.FeinheitLabel2.Location = New System.Drawing.Point(286, 329)
        Me.FeinheitLabel2.Name = "FeinheitLabel2"
        Me.FeinheitLabel2.Size = New System.Drawing.Size(103, 17)
        Me.FeinheitLabel2.TabIndex = 110
        Me.FeinheitLabel2.Text = "Time per Hour."
        Me.FeinheitLabel2.Visible = False
        '
        'FeinheitLabel
        '
        Me.FeinheitLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.FeinheitLabel.AutoSize = True
        Me.FeinheitLabel.Location = New System.Drawing.Point(20, 327)
        Me.FeinheitLabel.Name = "FeinheitLabel"
        Me.FeinheitLabel.Size = New System.Drawing.Size(118, 17)
        Me.FeinheitLabel.TabIndex = 109
        Me.FeinheitLabel.Text = "Max. Delta (ODE)"
        '
        'FeinheitNumericUpDown
        '
        Me.FeinheitNumericUpDown.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.FeinheitNumericUpDown.Location = New System.Drawing.Point(233, 327)
        Me.FeinheitNumericUpDown.Name = "FeinheitNumericUpDown"
        Me.FeinheitNumericUpDown.Size = New System.Drawing.Size(47, 22)
        Me.FeinheitNumericUpDown.TabIndex = 108
        Me.FeinheitNumericUpDown.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.FeinheitNumericUpDown.Visible = False
        '
        'TKDataButton
        '
        Me.TKDataButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TKDataButton.Location = New System.Drawing.Point(510, 18)
        Me.TKDataButton.Name = "TKDataButton"
        Me.TKDataButton.Size = New System.Drawing.Size(87, 27)
        Me.TKDataButton.TabIndex = 106
        Me.TKDataButton.Text = "Database"
        Me.TKDataButton.UseVisualStyleBackColor = True
        '
        'OutputTabPage
        '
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
        Me.OutputTabPage.Size = New System.Drawing.Size(605, 573)
        Me.OutputTabPage.TabIndex = 4
        Me.OutputTabPage.Text = "Report Options"
        Me.OutputTabPage.UseVisualStyleBackColor = True
        '
        'EffectCheckBox
        '
        Me.EffectCheckBox.AutoSize = True
        Me.EffectCheckBox.Checked = True
        Me.EffectCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.EffectCheckBox.Location = New System.Drawing.Point(9, 191)
        Me.EffectCheckBox.Name = "EffectCheckBox"
        Me.EffectCheckBox.Size = New System.Drawing.Size(128, 21)
        Me.EffectCheckBox.TabIndex = 9
        Me.EffectCheckBox.Text = "Calculate Effect"
        Me.EffectCheckBox.UseVisualStyleBackColor = True
        '
        'AktualisierenButton
        '
        Me.AktualisierenButton.Location = New System.Drawing.Point(9, 242)
        Me.AktualisierenButton.Name = "AktualisierenButton"
        Me.AktualisierenButton.Size = New System.Drawing.Size(113, 29)
        Me.AktualisierenButton.TabIndex = 8
        Me.AktualisierenButton.Text = "Reload"
        Me.AktualisierenButton.UseVisualStyleBackColor = True
        '
        'BindestrichLabel
        '
        Me.BindestrichLabel.AutoSize = True
        Me.BindestrichLabel.Location = New System.Drawing.Point(108, 149)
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
        Me.BisComboBox.Location = New System.Drawing.Point(137, 146)
        Me.BisComboBox.Name = "BisComboBox"
        Me.BisComboBox.Size = New System.Drawing.Size(42, 24)
        Me.BisComboBox.TabIndex = 6
        Me.BisComboBox.Visible = False
        '
        'VonComboBox
        '
        Me.VonComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.VonComboBox.FormattingEnabled = True
        Me.VonComboBox.Location = New System.Drawing.Point(51, 146)
        Me.VonComboBox.Name = "VonComboBox"
        Me.VonComboBox.Size = New System.Drawing.Size(42, 24)
        Me.VonComboBox.TabIndex = 5
        Me.VonComboBox.Visible = False
        '
        'YieldCheckBox
        '
        Me.YieldCheckBox.AutoSize = True
        Me.YieldCheckBox.Location = New System.Drawing.Point(9, 119)
        Me.YieldCheckBox.Name = "YieldCheckBox"
        Me.YieldCheckBox.Size = New System.Drawing.Size(291, 21)
        Me.YieldCheckBox.TabIndex = 4
        Me.YieldCheckBox.Text = "Calculate Yield and Average Growth Rate"
        Me.YieldCheckBox.UseVisualStyleBackColor = True
        Me.YieldCheckBox.Visible = False
        '
        'ReportTextBox
        '
        Me.ReportTextBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ReportTextBox.Font = New System.Drawing.Font("Courier New", 4.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ReportTextBox.Location = New System.Drawing.Point(9, 277)
        Me.ReportTextBox.Multiline = True
        Me.ReportTextBox.Name = "ReportTextBox"
        Me.ReportTextBox.ReadOnly = True
        Me.ReportTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.ReportTextBox.Size = New System.Drawing.Size(590, 297)
        Me.ReportTextBox.TabIndex = 3
        '
        'SeperatorCheckBox
        '
        Me.SeperatorCheckBox.AutoSize = True
        Me.SeperatorCheckBox.Location = New System.Drawing.Point(9, 80)
        Me.SeperatorCheckBox.Name = "SeperatorCheckBox"
        Me.SeperatorCheckBox.Size = New System.Drawing.Size(131, 21)
        Me.SeperatorCheckBox.TabIndex = 2
        Me.SeperatorCheckBox.Text = "Seperator Lines"
        Me.SeperatorCheckBox.UseVisualStyleBackColor = True
        Me.SeperatorCheckBox.Visible = False
        '
        'FormatComboBox
        '
        Me.FormatComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FormatComboBox.FormattingEnabled = True
        Me.FormatComboBox.Location = New System.Drawing.Point(111, 37)
        Me.FormatComboBox.Name = "FormatComboBox"
        Me.FormatComboBox.Size = New System.Drawing.Size(121, 24)
        Me.FormatComboBox.TabIndex = 1
        '
        'FormatLabel
        '
        Me.FormatLabel.AutoSize = True
        Me.FormatLabel.Location = New System.Drawing.Point(6, 37)
        Me.FormatLabel.Name = "FormatLabel"
        Me.FormatLabel.Size = New System.Drawing.Size(87, 17)
        Me.FormatLabel.TabIndex = 0
        Me.FormatLabel.Text = "Time Format"
        '
        'StartButton
        '
        Me.StartButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.StartButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StartButton.Location = New System.Drawing.Point(631, 549)
        Me.StartButton.Margin = New System.Windows.Forms.Padding(4)
        Me.StartButton.Name = "StartButton"
        Me.StartButton.Size = New System.Drawing.Size(147, 110)
        Me.StartButton.TabIndex = 15
        Me.StartButton.Text = "Start Application"
        Me.StartButton.UseVisualStyleBackColor = True
        '
        'ExitButton
        '
        Me.ExitButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ExitButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ExitButton.Location = New System.Drawing.Point(631, 667)
        Me.ExitButton.Margin = New System.Windows.Forms.Padding(4)
        Me.ExitButton.Name = "ExitButton"
        Me.ExitButton.Size = New System.Drawing.Size(147, 35)
        Me.ExitButton.TabIndex = 16
        Me.ExitButton.Text = "Cancel"
        Me.ExitButton.UseVisualStyleBackColor = True
        '
        'MenuStrip1
        '
        Me.MenuStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InsertDataMenuItem})
        Me.MenuStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Table
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Padding = New System.Windows.Forms.Padding(8, 2, 0, 2)
        Me.MenuStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.MenuStrip1.Size = New System.Drawing.Size(786, 28)
        Me.MenuStrip1.TabIndex = 33
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'InsertDataMenuItem
        '
        Me.InsertDataMenuItem.BackColor = System.Drawing.SystemColors.Control
        Me.InsertDataMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DatabaseOfGrowthParametersToolStripMenuItem, Me.DatabaseMenuItem, Me.AdditionalBlendToolStripMenuItem})
        Me.InsertDataMenuItem.Name = "InsertDataMenuItem"
        Me.InsertDataMenuItem.Size = New System.Drawing.Size(57, 24)
        Me.InsertDataMenuItem.Text = "Insert"
        '
        'DatabaseOfGrowthParametersToolStripMenuItem
        '
        Me.DatabaseOfGrowthParametersToolStripMenuItem.Name = "DatabaseOfGrowthParametersToolStripMenuItem"
        Me.DatabaseOfGrowthParametersToolStripMenuItem.Size = New System.Drawing.Size(295, 26)
        Me.DatabaseOfGrowthParametersToolStripMenuItem.Text = "Database of Growth Parameters"
        '
        'DatabaseMenuItem
        '
        Me.DatabaseMenuItem.Name = "DatabaseMenuItem"
        Me.DatabaseMenuItem.Size = New System.Drawing.Size(295, 26)
        Me.DatabaseMenuItem.Text = "Database of TK-TD-Parameters"
        '
        'AdditionalBlendToolStripMenuItem
        '
        Me.AdditionalBlendToolStripMenuItem.Name = "AdditionalBlendToolStripMenuItem"
        Me.AdditionalBlendToolStripMenuItem.Size = New System.Drawing.Size(295, 26)
        Me.AdditionalBlendToolStripMenuItem.Text = "Blend"
        '
        'CalculationProgressBar
        '
        Me.CalculationProgressBar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CalculationProgressBar.Location = New System.Drawing.Point(12, 671)
        Me.CalculationProgressBar.Maximum = 10000000
        Me.CalculationProgressBar.Name = "CalculationProgressBar"
        Me.CalculationProgressBar.Size = New System.Drawing.Size(613, 24)
        Me.CalculationProgressBar.TabIndex = 107
        Me.CalculationProgressBar.Visible = False
        '
        'PredForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(786, 707)
        Me.Controls.Add(Me.CalculationProgressBar)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.ExitButton)
        Me.Controls.Add(Me.StartButton)
        Me.Controls.Add(Me.DataTabControl)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "PredForm"
        Me.Text = "Application"
        Me.DataTabControl.ResumeLayout(False)
        Me.EnvTabPage.ResumeLayout(False)
        Me.EnvTabPage.PerformLayout()
        Me.GrowthTab.ResumeLayout(False)
        Me.GrowthTab.PerformLayout()
        CType(Me.GrowthGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TKTDTab.ResumeLayout(False)
        Me.TKTDTab.PerformLayout()
        Me.TKTDGroupBox.ResumeLayout(False)
        Me.TKTDGroupBox.PerformLayout()
        CType(Me.HideCellPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TKDataGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FeinheitNumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.OutputTabPage.ResumeLayout(False)
        Me.OutputTabPage.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
