Namespace MoLePo
Partial Class PredictionForm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PredictionForm))
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.StartButton = New System.Windows.Forms.Button()
        Me.ExitButton = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.extConcTextBox = New System.Windows.Forms.TextBox()
        Me.CextLabel = New System.Windows.Forms.Label()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.ChooseInputFileButton = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.MultiplicationFactorTextBox = New System.Windows.Forms.TextBox()
        Me.MultiplicationFactorCheckBox = New System.Windows.Forms.CheckBox()
        Me.DaysComboBox = New System.Windows.Forms.ComboBox()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.InsertDataMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DatabaseOfGrowthParametersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DatabaseMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AdditionalBlendToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ODEOptionsLabel = New System.Windows.Forms.Label()
        Me.ODEComboBox = New System.Windows.Forms.ComboBox()
        Me.OptimalControlButton = New System.Windows.Forms.Button()
        Me.MonteCarloButton = New System.Windows.Forms.Button()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.InsertButton = New System.Windows.Forms.Button()
        Me.SaveButton = New System.Windows.Forms.Button()
        Me.RestoreButton = New System.Windows.Forms.Button()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.SpeichernToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.DruckenToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.toolStripSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.KopierenToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.toolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.HilfeToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TemperatureLabel = New System.Windows.Forms.Label()
        Me.TemperatureTextBox = New System.Windows.Forms.TextBox()
        Me.IrradiationLabel = New System.Windows.Forms.Label()
        Me.PhosphateLabel = New System.Windows.Forms.Label()
        Me.NitrateLabel = New System.Windows.Forms.Label()
        Me.NitrateTextBox = New System.Windows.Forms.TextBox()
        Me.PhosphateTextBox = New System.Windows.Forms.TextBox()
        Me.IrridationTextBox = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.GrowthGrid = New System.Windows.Forms.DataGridView()
        Me.TKDataGrid = New System.Windows.Forms.DataGridView()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.DatabaseLabel = New System.Windows.Forms.Label()
        Me.BisLabel = New System.Windows.Forms.Label()
        Me.StepLabel = New System.Windows.Forms.Label()
        Me.OptEnviroCheckBox = New System.Windows.Forms.CheckBox()
        Me.PhotoFactorCheckBox = New System.Windows.Forms.CheckBox()
        Me.RespFactorCheckBox = New System.Windows.Forms.CheckBox()
        Me.LBTextBox = New System.Windows.Forms.TextBox()
        Me.UBTextBox = New System.Windows.Forms.TextBox()
        Me.ScaleComboBox = New System.Windows.Forms.ComboBox()
        Me.GrowthDataBaseGrid = New System.Windows.Forms.DataGridView()
        Me.GrowthDataBaseListBox = New System.Windows.Forms.ListBox()
        Me.AddButton = New System.Windows.Forms.Button()
        Me.CopyButton = New System.Windows.Forms.Button()
        Me.DeleteButton = New System.Windows.Forms.Button()
        Me.EditButton = New System.Windows.Forms.Button()
        Me.ClearButton = New System.Windows.Forms.Button()
        Me.SaveDataButton = New System.Windows.Forms.Button()
        Me.GrowthDataLabel = New System.Windows.Forms.Label()
        Me.TKDataLabel = New System.Windows.Forms.Label()
        Me.AnzahlBlendsLabel = New System.Windows.Forms.Label()
        Me.ANzahlBlendsTextBox = New System.Windows.Forms.TextBox()
        Me.TKBlendsListBox = New System.Windows.Forms.ListBox()
        Me.KappaLabel = New System.Windows.Forms.Label()
        Me.KappaTextBox = New System.Windows.Forms.TextBox()
        Me.CalculateKappaButton = New System.Windows.Forms.Button()
        Me.DensityCheckbox = New System.Windows.Forms.CheckBox()
        Me.TimeCombo = New System.Windows.Forms.ComboBox()
        Me.MolLabel = New System.Windows.Forms.Label()
        Me.TempPermCheckBox = New System.Windows.Forms.CheckBox()
        Me.MolweightTextBox = New System.Windows.Forms.TextBox()
        Me.NutrientFunctionComboBox = New System.Windows.Forms.ComboBox()
        Me.DamageCheckBox = New System.Windows.Forms.CheckBox()
        Me.InterPolCextComboBox = New System.Windows.Forms.ComboBox()
        Me.CextInterpolLabel = New System.Windows.Forms.Label()
        Me.DeltaDeviationODETextBox = New System.Windows.Forms.TextBox()
        Me.FeinheitLabel = New System.Windows.Forms.Label()
        Me.MenuStrip1.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.GrowthGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TKDataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrowthDataBaseGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'StartButton
        '
        Me.StartButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.StartButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StartButton.Location = New System.Drawing.Point(1380, 366)
        Me.StartButton.Margin = New System.Windows.Forms.Padding(4)
        Me.StartButton.Name = "StartButton"
        Me.StartButton.Size = New System.Drawing.Size(202, 110)
        Me.StartButton.TabIndex = 0
        Me.StartButton.Text = "START CALCULATION"
        Me.StartButton.UseVisualStyleBackColor = True
        '
        'ExitButton
        '
        Me.ExitButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ExitButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ExitButton.Location = New System.Drawing.Point(1374, 514)
        Me.ExitButton.Margin = New System.Windows.Forms.Padding(4)
        Me.ExitButton.Name = "ExitButton"
        Me.ExitButton.Size = New System.Drawing.Size(208, 35)
        Me.ExitButton.TabIndex = 2
        Me.ExitButton.Text = "EXIT"
        Me.ExitButton.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(613, 229)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(45, 17)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "C_0 ="
        Me.Label3.Visible = False
        '
        'extConcTextBox
        '
        Me.extConcTextBox.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.FileSystem
        Me.extConcTextBox.BackColor = System.Drawing.SystemColors.HighlightText
        Me.extConcTextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.extConcTextBox.Location = New System.Drawing.Point(159, 96)
        Me.extConcTextBox.Margin = New System.Windows.Forms.Padding(4)
        Me.extConcTextBox.Name = "extConcTextBox"
        Me.extConcTextBox.Size = New System.Drawing.Size(159, 30)
        Me.extConcTextBox.TabIndex = 1
        '
        'CextLabel
        '
        Me.CextLabel.AutoSize = True
        Me.CextLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CextLabel.Location = New System.Drawing.Point(29, 100)
        Me.CextLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.CextLabel.Name = "CextLabel"
        Me.CextLabel.Size = New System.Drawing.Size(95, 25)
        Me.CextLabel.TabIndex = 11
        Me.CextLabel.Text = "Exposure"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'ChooseInputFileButton
        '
        Me.ChooseInputFileButton.Location = New System.Drawing.Point(338, 100)
        Me.ChooseInputFileButton.Margin = New System.Windows.Forms.Padding(4)
        Me.ChooseInputFileButton.Name = "ChooseInputFileButton"
        Me.ChooseInputFileButton.Size = New System.Drawing.Size(41, 27)
        Me.ChooseInputFileButton.TabIndex = 25
        Me.ChooseInputFileButton.Text = "..."
        Me.ChooseInputFileButton.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(1401, 67)
        Me.Label11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(95, 25)
        Me.Label11.TabIndex = 26
        Me.Label11.Text = "OUTPUT"
        '
        'MultiplicationFactorTextBox
        '
        Me.MultiplicationFactorTextBox.BackColor = System.Drawing.SystemColors.HighlightText
        Me.MultiplicationFactorTextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MultiplicationFactorTextBox.Location = New System.Drawing.Point(360, 160)
        Me.MultiplicationFactorTextBox.Margin = New System.Windows.Forms.Padding(4)
        Me.MultiplicationFactorTextBox.Name = "MultiplicationFactorTextBox"
        Me.MultiplicationFactorTextBox.Size = New System.Drawing.Size(40, 24)
        Me.MultiplicationFactorTextBox.TabIndex = 28
        Me.MultiplicationFactorTextBox.Visible = False
        '
        'MultiplicationFactorCheckBox
        '
        Me.MultiplicationFactorCheckBox.AutoSize = True
        Me.MultiplicationFactorCheckBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MultiplicationFactorCheckBox.Location = New System.Drawing.Point(34, 161)
        Me.MultiplicationFactorCheckBox.Margin = New System.Windows.Forms.Padding(4)
        Me.MultiplicationFactorCheckBox.Name = "MultiplicationFactorCheckBox"
        Me.MultiplicationFactorCheckBox.Size = New System.Drawing.Size(157, 22)
        Me.MultiplicationFactorCheckBox.TabIndex = 29
        Me.MultiplicationFactorCheckBox.Text = "multiplication factor"
        Me.MultiplicationFactorCheckBox.UseVisualStyleBackColor = True
        '
        'DaysComboBox
        '
        Me.DaysComboBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DaysComboBox.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.DaysComboBox.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.DaysComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DaysComboBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DaysComboBox.FormattingEnabled = True
        Me.DaysComboBox.Location = New System.Drawing.Point(1406, 106)
        Me.DaysComboBox.Margin = New System.Windows.Forms.Padding(4)
        Me.DaysComboBox.Name = "DaysComboBox"
        Me.DaysComboBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DaysComboBox.Size = New System.Drawing.Size(73, 33)
        Me.DaysComboBox.TabIndex = 30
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
        Me.MenuStrip1.Size = New System.Drawing.Size(1595, 28)
        Me.MenuStrip1.TabIndex = 32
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
        Me.DatabaseMenuItem.Text = "Database of TKTD-Parameters"
        '
        'AdditionalBlendToolStripMenuItem
        '
        Me.AdditionalBlendToolStripMenuItem.Name = "AdditionalBlendToolStripMenuItem"
        Me.AdditionalBlendToolStripMenuItem.Size = New System.Drawing.Size(295, 26)
        Me.AdditionalBlendToolStripMenuItem.Text = "Blend"
        '
        'ODEOptionsLabel
        '
        Me.ODEOptionsLabel.AutoSize = True
        Me.ODEOptionsLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ODEOptionsLabel.Location = New System.Drawing.Point(36, 486)
        Me.ODEOptionsLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.ODEOptionsLabel.Name = "ODEOptionsLabel"
        Me.ODEOptionsLabel.Size = New System.Drawing.Size(151, 25)
        Me.ODEOptionsLabel.TabIndex = 33
        Me.ODEOptionsLabel.Text = "ODE OPTIONS"
        Me.ODEOptionsLabel.Visible = False
        '
        'ODEComboBox
        '
        Me.ODEComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ODEComboBox.FormattingEnabled = True
        Me.ODEComboBox.Location = New System.Drawing.Point(229, 485)
        Me.ODEComboBox.Margin = New System.Windows.Forms.Padding(4)
        Me.ODEComboBox.Name = "ODEComboBox"
        Me.ODEComboBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ODEComboBox.Size = New System.Drawing.Size(160, 24)
        Me.ODEComboBox.Sorted = True
        Me.ODEComboBox.TabIndex = 34
        Me.ODEComboBox.Visible = False
        '
        'OptimalControlButton
        '
        Me.OptimalControlButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OptimalControlButton.Location = New System.Drawing.Point(1364, 242)
        Me.OptimalControlButton.Margin = New System.Windows.Forms.Padding(4)
        Me.OptimalControlButton.Name = "OptimalControlButton"
        Me.OptimalControlButton.Size = New System.Drawing.Size(208, 34)
        Me.OptimalControlButton.TabIndex = 35
        Me.OptimalControlButton.Text = "OPTIMAL CONTROL"
        Me.OptimalControlButton.UseVisualStyleBackColor = True
        Me.OptimalControlButton.Visible = False
        '
        'MonteCarloButton
        '
        Me.MonteCarloButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MonteCarloButton.Location = New System.Drawing.Point(1364, 242)
        Me.MonteCarloButton.Margin = New System.Windows.Forms.Padding(4)
        Me.MonteCarloButton.Name = "MonteCarloButton"
        Me.MonteCarloButton.Size = New System.Drawing.Size(208, 34)
        Me.MonteCarloButton.TabIndex = 36
        Me.MonteCarloButton.Text = "MONTE CARLO"
        Me.MonteCarloButton.UseVisualStyleBackColor = True
        Me.MonteCarloButton.Visible = False
        '
        'DataGridView1
        '
        Me.DataGridView1.BackgroundColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.DefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridView1.GridColor = System.Drawing.SystemColors.Control
        Me.DataGridView1.Location = New System.Drawing.Point(22, 57)
        Me.DataGridView1.Margin = New System.Windows.Forms.Padding(4)
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(133, 35)
        Me.DataGridView1.TabIndex = 37
        Me.DataGridView1.Visible = False
        '
        'InsertButton
        '
        Me.InsertButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.InsertButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.InsertButton.Location = New System.Drawing.Point(1019, 568)
        Me.InsertButton.Margin = New System.Windows.Forms.Padding(4)
        Me.InsertButton.Name = "InsertButton"
        Me.InsertButton.Size = New System.Drawing.Size(208, 35)
        Me.InsertButton.TabIndex = 38
        Me.InsertButton.Text = "Insert Data"
        Me.InsertButton.UseVisualStyleBackColor = True
        Me.InsertButton.Visible = False
        '
        'SaveButton
        '
        Me.SaveButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SaveButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.SaveButton.Location = New System.Drawing.Point(338, 568)
        Me.SaveButton.Margin = New System.Windows.Forms.Padding(4)
        Me.SaveButton.Name = "SaveButton"
        Me.SaveButton.Size = New System.Drawing.Size(208, 36)
        Me.SaveButton.TabIndex = 39
        Me.SaveButton.Text = "Save changes"
        Me.SaveButton.UseVisualStyleBackColor = True
        Me.SaveButton.Visible = False
        '
        'RestoreButton
        '
        Me.RestoreButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RestoreButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RestoreButton.Location = New System.Drawing.Point(659, 567)
        Me.RestoreButton.Margin = New System.Windows.Forms.Padding(4)
        Me.RestoreButton.Name = "RestoreButton"
        Me.RestoreButton.Size = New System.Drawing.Size(208, 36)
        Me.RestoreButton.TabIndex = 40
        Me.RestoreButton.Text = "Restore database"
        Me.RestoreButton.UseVisualStyleBackColor = True
        Me.RestoreButton.Visible = False
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SpeichernToolStripButton, Me.DruckenToolStripButton, Me.toolStripSeparator, Me.KopierenToolStripButton, Me.toolStripSeparator1, Me.HilfeToolStripButton})
        Me.ToolStrip1.Location = New System.Drawing.Point(810, 28)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(120, 27)
        Me.ToolStrip1.TabIndex = 41
        Me.ToolStrip1.Text = "ToolStrip1"
        Me.ToolStrip1.Visible = False
        '
        'SpeichernToolStripButton
        '
        Me.SpeichernToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SpeichernToolStripButton.Image = CType(resources.GetObject("SpeichernToolStripButton.Image"), System.Drawing.Image)
        Me.SpeichernToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SpeichernToolStripButton.Name = "SpeichernToolStripButton"
        Me.SpeichernToolStripButton.Size = New System.Drawing.Size(24, 24)
        Me.SpeichernToolStripButton.Text = "&Speichern"
        '
        'DruckenToolStripButton
        '
        Me.DruckenToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.DruckenToolStripButton.Image = CType(resources.GetObject("DruckenToolStripButton.Image"), System.Drawing.Image)
        Me.DruckenToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.DruckenToolStripButton.Name = "DruckenToolStripButton"
        Me.DruckenToolStripButton.Size = New System.Drawing.Size(24, 24)
        Me.DruckenToolStripButton.Text = "&Drucken"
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
        Me.KopierenToolStripButton.Text = "&Kopieren"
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
        Me.HilfeToolStripButton.Text = "Hi&lfe"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(163, 67)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(124, 25)
        Me.Label2.TabIndex = 46
        Me.Label2.Text = "  - Scenario -"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(1137, 57)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(90, 25)
        Me.Label6.TabIndex = 50
        Me.Label6.Text = " - TKTD-"
        '
        'TemperatureLabel
        '
        Me.TemperatureLabel.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.TemperatureLabel.AutoSize = True
        Me.TemperatureLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TemperatureLabel.Location = New System.Drawing.Point(29, 287)
        Me.TemperatureLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.TemperatureLabel.Name = "TemperatureLabel"
        Me.TemperatureLabel.Size = New System.Drawing.Size(124, 25)
        Me.TemperatureLabel.TabIndex = 51
        Me.TemperatureLabel.Text = "Temperature"
        '
        'TemperatureTextBox
        '
        Me.TemperatureTextBox.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.TemperatureTextBox.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.FileSystem
        Me.TemperatureTextBox.BackColor = System.Drawing.SystemColors.HighlightText
        Me.TemperatureTextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TemperatureTextBox.Location = New System.Drawing.Point(160, 283)
        Me.TemperatureTextBox.Margin = New System.Windows.Forms.Padding(4)
        Me.TemperatureTextBox.Name = "TemperatureTextBox"
        Me.TemperatureTextBox.Size = New System.Drawing.Size(159, 30)
        Me.TemperatureTextBox.TabIndex = 52
        '
        'IrradiationLabel
        '
        Me.IrradiationLabel.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.IrradiationLabel.AutoSize = True
        Me.IrradiationLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IrradiationLabel.Location = New System.Drawing.Point(29, 317)
        Me.IrradiationLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IrradiationLabel.Name = "IrradiationLabel"
        Me.IrradiationLabel.Size = New System.Drawing.Size(97, 25)
        Me.IrradiationLabel.TabIndex = 53
        Me.IrradiationLabel.Text = "Irradiation"
        '
        'PhosphateLabel
        '
        Me.PhosphateLabel.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.PhosphateLabel.AutoSize = True
        Me.PhosphateLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PhosphateLabel.Location = New System.Drawing.Point(29, 350)
        Me.PhosphateLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.PhosphateLabel.Name = "PhosphateLabel"
        Me.PhosphateLabel.Size = New System.Drawing.Size(106, 25)
        Me.PhosphateLabel.TabIndex = 54
        Me.PhosphateLabel.Text = "Phosphate"
        '
        'NitrateLabel
        '
        Me.NitrateLabel.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.NitrateLabel.AutoSize = True
        Me.NitrateLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NitrateLabel.Location = New System.Drawing.Point(29, 385)
        Me.NitrateLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.NitrateLabel.Name = "NitrateLabel"
        Me.NitrateLabel.Size = New System.Drawing.Size(73, 25)
        Me.NitrateLabel.TabIndex = 55
        Me.NitrateLabel.Text = "Nitrate "
        '
        'NitrateTextBox
        '
        Me.NitrateTextBox.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.NitrateTextBox.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.FileSystem
        Me.NitrateTextBox.BackColor = System.Drawing.SystemColors.HighlightText
        Me.NitrateTextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NitrateTextBox.Location = New System.Drawing.Point(159, 385)
        Me.NitrateTextBox.Margin = New System.Windows.Forms.Padding(4)
        Me.NitrateTextBox.Name = "NitrateTextBox"
        Me.NitrateTextBox.Size = New System.Drawing.Size(159, 30)
        Me.NitrateTextBox.TabIndex = 56
        '
        'PhosphateTextBox
        '
        Me.PhosphateTextBox.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.PhosphateTextBox.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.FileSystem
        Me.PhosphateTextBox.BackColor = System.Drawing.SystemColors.HighlightText
        Me.PhosphateTextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PhosphateTextBox.Location = New System.Drawing.Point(159, 350)
        Me.PhosphateTextBox.Margin = New System.Windows.Forms.Padding(4)
        Me.PhosphateTextBox.Name = "PhosphateTextBox"
        Me.PhosphateTextBox.Size = New System.Drawing.Size(159, 30)
        Me.PhosphateTextBox.TabIndex = 57
        '
        'IrridationTextBox
        '
        Me.IrridationTextBox.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.IrridationTextBox.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.FileSystem
        Me.IrridationTextBox.BackColor = System.Drawing.SystemColors.HighlightText
        Me.IrridationTextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IrridationTextBox.Location = New System.Drawing.Point(159, 317)
        Me.IrridationTextBox.Margin = New System.Windows.Forms.Padding(4)
        Me.IrridationTextBox.Name = "IrridationTextBox"
        Me.IrridationTextBox.Size = New System.Drawing.Size(159, 30)
        Me.IrridationTextBox.TabIndex = 58
        '
        'Button1
        '
        Me.Button1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Button1.Location = New System.Drawing.Point(338, 283)
        Me.Button1.Margin = New System.Windows.Forms.Padding(4)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(41, 30)
        Me.Button1.TabIndex = 61
        Me.Button1.Text = "..."
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Button2.Location = New System.Drawing.Point(338, 318)
        Me.Button2.Margin = New System.Windows.Forms.Padding(4)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(41, 30)
        Me.Button2.TabIndex = 62
        Me.Button2.Text = "..."
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Button3.Location = New System.Drawing.Point(338, 350)
        Me.Button3.Margin = New System.Windows.Forms.Padding(4)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(41, 30)
        Me.Button3.TabIndex = 63
        Me.Button3.Text = "..."
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Button4.Location = New System.Drawing.Point(338, 385)
        Me.Button4.Margin = New System.Windows.Forms.Padding(4)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(41, 30)
        Me.Button4.TabIndex = 64
        Me.Button4.Text = "..."
        Me.Button4.UseVisualStyleBackColor = True
        '
        'GrowthGrid
        '
        Me.GrowthGrid.AllowUserToAddRows = False
        Me.GrowthGrid.AllowUserToDeleteRows = False
        Me.GrowthGrid.AllowUserToResizeColumns = False
        Me.GrowthGrid.AllowUserToResizeRows = False
        Me.GrowthGrid.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.GrowthGrid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.GrowthGrid.BackgroundColor = System.Drawing.SystemColors.Control
        Me.GrowthGrid.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.GrowthGrid.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableWithoutHeaderText
        Me.GrowthGrid.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.GrowthGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GrowthGrid.GridColor = System.Drawing.SystemColors.Control
        Me.GrowthGrid.Location = New System.Drawing.Point(590, 100)
        Me.GrowthGrid.Margin = New System.Windows.Forms.Padding(4)
        Me.GrowthGrid.Name = "GrowthGrid"
        Me.GrowthGrid.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.Transparent
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GrowthGrid.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.GrowthGrid.RowHeadersVisible = False
        Me.GrowthGrid.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.GrowthGrid.Size = New System.Drawing.Size(393, 463)
        Me.GrowthGrid.StandardTab = True
        Me.GrowthGrid.TabIndex = 47
        Me.GrowthGrid.Visible = False
        '
        'TKDataGrid
        '
        Me.TKDataGrid.AllowUserToAddRows = False
        Me.TKDataGrid.AllowUserToDeleteRows = False
        Me.TKDataGrid.AllowUserToResizeColumns = False
        Me.TKDataGrid.AllowUserToResizeRows = False
        Me.TKDataGrid.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TKDataGrid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.TKDataGrid.BackgroundColor = System.Drawing.SystemColors.Control
        Me.TKDataGrid.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TKDataGrid.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableWithoutHeaderText
        Me.TKDataGrid.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.TKDataGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.TKDataGrid.GridColor = System.Drawing.SystemColors.Control
        Me.TKDataGrid.Location = New System.Drawing.Point(1015, 86)
        Me.TKDataGrid.Margin = New System.Windows.Forms.Padding(4)
        Me.TKDataGrid.Name = "TKDataGrid"
        Me.TKDataGrid.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.Transparent
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TKDataGrid.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.TKDataGrid.RowHeadersVisible = False
        Me.TKDataGrid.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.TKDataGrid.Size = New System.Drawing.Size(341, 255)
        Me.TKDataGrid.StandardTab = True
        Me.TKDataGrid.TabIndex = 65
        Me.TKDataGrid.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(717, 57)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(108, 25)
        Me.Label1.TabIndex = 66
        Me.Label1.Text = "  - Growth -"
        '
        'DatabaseLabel
        '
        Me.DatabaseLabel.AutoSize = True
        Me.DatabaseLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.DatabaseLabel.Location = New System.Drawing.Point(20, 28)
        Me.DatabaseLabel.Name = "DatabaseLabel"
        Me.DatabaseLabel.Size = New System.Drawing.Size(443, 25)
        Me.DatabaseLabel.TabIndex = 67
        Me.DatabaseLabel.Text = "Database of substancespecific TKTD-Parameters"
        '
        'BisLabel
        '
        Me.BisLabel.AutoSize = True
        Me.BisLabel.Location = New System.Drawing.Point(227, 161)
        Me.BisLabel.Name = "BisLabel"
        Me.BisLabel.Size = New System.Drawing.Size(21, 17)
        Me.BisLabel.TabIndex = 80
        Me.BisLabel.Text = " - "
        Me.BisLabel.Visible = False
        '
        'StepLabel
        '
        Me.StepLabel.AutoSize = True
        Me.StepLabel.Location = New System.Drawing.Point(292, 163)
        Me.StepLabel.Name = "StepLabel"
        Me.StepLabel.Size = New System.Drawing.Size(44, 17)
        Me.StepLabel.TabIndex = 82
        Me.StepLabel.Text = "Steps"
        Me.StepLabel.Visible = False
        '
        'OptEnviroCheckBox
        '
        Me.OptEnviroCheckBox.AutoSize = True
        Me.OptEnviroCheckBox.Location = New System.Drawing.Point(25, 442)
        Me.OptEnviroCheckBox.Name = "OptEnviroCheckBox"
        Me.OptEnviroCheckBox.Size = New System.Drawing.Size(242, 21)
        Me.OptEnviroCheckBox.TabIndex = 83
        Me.OptEnviroCheckBox.Text = "Optimal Environmental Conditions"
        Me.OptEnviroCheckBox.UseVisualStyleBackColor = True
        '
        'PhotoFactorCheckBox
        '
        Me.PhotoFactorCheckBox.AutoSize = True
        Me.PhotoFactorCheckBox.Location = New System.Drawing.Point(25, 469)
        Me.PhotoFactorCheckBox.Name = "PhotoFactorCheckBox"
        Me.PhotoFactorCheckBox.Size = New System.Drawing.Size(191, 21)
        Me.PhotoFactorCheckBox.TabIndex = 84
        Me.PhotoFactorCheckBox.Text = "Fix Photosynthesis Factor"
        Me.PhotoFactorCheckBox.UseVisualStyleBackColor = True
        '
        'RespFactorCheckBox
        '
        Me.RespFactorCheckBox.AutoSize = True
        Me.RespFactorCheckBox.Location = New System.Drawing.Point(25, 496)
        Me.RespFactorCheckBox.Name = "RespFactorCheckBox"
        Me.RespFactorCheckBox.Size = New System.Drawing.Size(171, 21)
        Me.RespFactorCheckBox.TabIndex = 85
        Me.RespFactorCheckBox.Text = "Fix Respiration Factor "
        Me.RespFactorCheckBox.UseVisualStyleBackColor = True
        '
        'LBTextBox
        '
        Me.LBTextBox.BackColor = System.Drawing.SystemColors.HighlightText
        Me.LBTextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBTextBox.Location = New System.Drawing.Point(185, 159)
        Me.LBTextBox.Margin = New System.Windows.Forms.Padding(4)
        Me.LBTextBox.Name = "LBTextBox"
        Me.LBTextBox.Size = New System.Drawing.Size(40, 24)
        Me.LBTextBox.TabIndex = 86
        Me.LBTextBox.Visible = False
        '
        'UBTextBox
        '
        Me.UBTextBox.BackColor = System.Drawing.SystemColors.HighlightText
        Me.UBTextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UBTextBox.Location = New System.Drawing.Point(248, 159)
        Me.UBTextBox.Margin = New System.Windows.Forms.Padding(4)
        Me.UBTextBox.Name = "UBTextBox"
        Me.UBTextBox.Size = New System.Drawing.Size(40, 24)
        Me.UBTextBox.TabIndex = 87
        Me.UBTextBox.Visible = False
        '
        'ScaleComboBox
        '
        Me.ScaleComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ScaleComboBox.FormattingEnabled = True
        Me.ScaleComboBox.Location = New System.Drawing.Point(415, 160)
        Me.ScaleComboBox.Margin = New System.Windows.Forms.Padding(4)
        Me.ScaleComboBox.Name = "ScaleComboBox"
        Me.ScaleComboBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ScaleComboBox.Size = New System.Drawing.Size(55, 24)
        Me.ScaleComboBox.Sorted = True
        Me.ScaleComboBox.TabIndex = 88
        Me.ScaleComboBox.Visible = False
        '
        'GrowthDataBaseGrid
        '
        Me.GrowthDataBaseGrid.AllowUserToAddRows = False
        Me.GrowthDataBaseGrid.AllowUserToDeleteRows = False
        Me.GrowthDataBaseGrid.AllowUserToResizeColumns = False
        Me.GrowthDataBaseGrid.AllowUserToResizeRows = False
        Me.GrowthDataBaseGrid.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.GrowthDataBaseGrid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.GrowthDataBaseGrid.BackgroundColor = System.Drawing.SystemColors.Control
        Me.GrowthDataBaseGrid.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.GrowthDataBaseGrid.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableWithoutHeaderText
        Me.GrowthDataBaseGrid.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.GrowthDataBaseGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GrowthDataBaseGrid.GridColor = System.Drawing.SystemColors.Control
        Me.GrowthDataBaseGrid.Location = New System.Drawing.Point(549, 57)
        Me.GrowthDataBaseGrid.Margin = New System.Windows.Forms.Padding(4)
        Me.GrowthDataBaseGrid.Name = "GrowthDataBaseGrid"
        Me.GrowthDataBaseGrid.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.Transparent
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GrowthDataBaseGrid.RowHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.GrowthDataBaseGrid.RowHeadersVisible = False
        Me.GrowthDataBaseGrid.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.GrowthDataBaseGrid.Size = New System.Drawing.Size(189, 46)
        Me.GrowthDataBaseGrid.StandardTab = True
        Me.GrowthDataBaseGrid.TabIndex = 89
        Me.GrowthDataBaseGrid.Visible = False
        '
        'GrowthDataBaseListBox
        '
        Me.GrowthDataBaseListBox.FormattingEnabled = True
        Me.GrowthDataBaseListBox.ItemHeight = 16
        Me.GrowthDataBaseListBox.Location = New System.Drawing.Point(22, 57)
        Me.GrowthDataBaseListBox.Name = "GrowthDataBaseListBox"
        Me.GrowthDataBaseListBox.Size = New System.Drawing.Size(470, 36)
        Me.GrowthDataBaseListBox.TabIndex = 90
        Me.GrowthDataBaseListBox.Visible = False
        '
        'AddButton
        '
        Me.AddButton.Location = New System.Drawing.Point(22, 483)
        Me.AddButton.Name = "AddButton"
        Me.AddButton.Size = New System.Drawing.Size(63, 33)
        Me.AddButton.TabIndex = 91
        Me.AddButton.Text = "Add"
        Me.AddButton.UseVisualStyleBackColor = True
        Me.AddButton.Visible = False
        '
        'CopyButton
        '
        Me.CopyButton.Location = New System.Drawing.Point(91, 483)
        Me.CopyButton.Name = "CopyButton"
        Me.CopyButton.Size = New System.Drawing.Size(63, 33)
        Me.CopyButton.TabIndex = 92
        Me.CopyButton.Text = "Copy"
        Me.CopyButton.UseVisualStyleBackColor = True
        Me.CopyButton.Visible = False
        '
        'DeleteButton
        '
        Me.DeleteButton.Location = New System.Drawing.Point(229, 483)
        Me.DeleteButton.Name = "DeleteButton"
        Me.DeleteButton.Size = New System.Drawing.Size(63, 33)
        Me.DeleteButton.TabIndex = 93
        Me.DeleteButton.Text = "Delete"
        Me.DeleteButton.UseVisualStyleBackColor = True
        Me.DeleteButton.Visible = False
        '
        'EditButton
        '
        Me.EditButton.Location = New System.Drawing.Point(160, 483)
        Me.EditButton.Name = "EditButton"
        Me.EditButton.Size = New System.Drawing.Size(63, 33)
        Me.EditButton.TabIndex = 96
        Me.EditButton.Text = "Edit"
        Me.EditButton.UseVisualStyleBackColor = True
        Me.EditButton.Visible = False
        '
        'ClearButton
        '
        Me.ClearButton.Location = New System.Drawing.Point(856, 435)
        Me.ClearButton.Name = "ClearButton"
        Me.ClearButton.Size = New System.Drawing.Size(63, 33)
        Me.ClearButton.TabIndex = 97
        Me.ClearButton.Text = "Clear"
        Me.ClearButton.UseVisualStyleBackColor = True
        Me.ClearButton.Visible = False
        '
        'SaveDataButton
        '
        Me.SaveDataButton.Location = New System.Drawing.Point(936, 436)
        Me.SaveDataButton.Name = "SaveDataButton"
        Me.SaveDataButton.Size = New System.Drawing.Size(63, 33)
        Me.SaveDataButton.TabIndex = 98
        Me.SaveDataButton.Text = "Save"
        Me.SaveDataButton.UseVisualStyleBackColor = True
        Me.SaveDataButton.Visible = False
        '
        'GrowthDataLabel
        '
        Me.GrowthDataLabel.AutoSize = True
        Me.GrowthDataLabel.Location = New System.Drawing.Point(613, 82)
        Me.GrowthDataLabel.Name = "GrowthDataLabel"
        Me.GrowthDataLabel.Size = New System.Drawing.Size(118, 17)
        Me.GrowthDataLabel.TabIndex = 99
        Me.GrowthDataLabel.Text = "GrowthDataLabel"
        '
        'TKDataLabel
        '
        Me.TKDataLabel.AutoSize = True
        Me.TKDataLabel.Location = New System.Drawing.Point(1016, 324)
        Me.TKDataLabel.Name = "TKDataLabel"
        Me.TKDataLabel.Size = New System.Drawing.Size(91, 17)
        Me.TKDataLabel.TabIndex = 100
        Me.TKDataLabel.Text = "TKDataLabel"
        '
        'AnzahlBlendsLabel
        '
        Me.AnzahlBlendsLabel.AutoSize = True
        Me.AnzahlBlendsLabel.Location = New System.Drawing.Point(31, 130)
        Me.AnzahlBlendsLabel.Name = "AnzahlBlendsLabel"
        Me.AnzahlBlendsLabel.Size = New System.Drawing.Size(194, 17)
        Me.AnzahlBlendsLabel.TabIndex = 101
        Me.AnzahlBlendsLabel.Text = "Number of Active Substances"
        Me.AnzahlBlendsLabel.Visible = False
        '
        'ANzahlBlendsTextBox
        '
        Me.ANzahlBlendsTextBox.Location = New System.Drawing.Point(226, 127)
        Me.ANzahlBlendsTextBox.Name = "ANzahlBlendsTextBox"
        Me.ANzahlBlendsTextBox.ReadOnly = True
        Me.ANzahlBlendsTextBox.Size = New System.Drawing.Size(26, 22)
        Me.ANzahlBlendsTextBox.TabIndex = 102
        Me.ANzahlBlendsTextBox.Visible = False
        '
        'TKBlendsListBox
        '
        Me.TKBlendsListBox.FormattingEnabled = True
        Me.TKBlendsListBox.ItemHeight = 16
        Me.TKBlendsListBox.Location = New System.Drawing.Point(1016, 77)
        Me.TKBlendsListBox.Name = "TKBlendsListBox"
        Me.TKBlendsListBox.Size = New System.Drawing.Size(341, 244)
        Me.TKBlendsListBox.TabIndex = 103
        Me.TKBlendsListBox.Visible = False
        '
        'KappaLabel
        '
        Me.KappaLabel.AutoSize = True
        Me.KappaLabel.Location = New System.Drawing.Point(1016, 357)
        Me.KappaLabel.Name = "KappaLabel"
        Me.KappaLabel.Size = New System.Drawing.Size(49, 17)
        Me.KappaLabel.TabIndex = 105
        Me.KappaLabel.Text = "Kappa"
        Me.KappaLabel.Visible = False
        '
        'KappaTextBox
        '
        Me.KappaTextBox.BackColor = System.Drawing.SystemColors.HighlightText
        Me.KappaTextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KappaTextBox.Location = New System.Drawing.Point(1072, 357)
        Me.KappaTextBox.Margin = New System.Windows.Forms.Padding(4)
        Me.KappaTextBox.Name = "KappaTextBox"
        Me.KappaTextBox.Size = New System.Drawing.Size(40, 24)
        Me.KappaTextBox.TabIndex = 104
        Me.KappaTextBox.Visible = False
        '
        'CalculateKappaButton
        '
        Me.CalculateKappaButton.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.CalculateKappaButton.Location = New System.Drawing.Point(1142, 350)
        Me.CalculateKappaButton.Margin = New System.Windows.Forms.Padding(4)
        Me.CalculateKappaButton.Name = "CalculateKappaButton"
        Me.CalculateKappaButton.Size = New System.Drawing.Size(121, 30)
        Me.CalculateKappaButton.TabIndex = 106
        Me.CalculateKappaButton.Text = "Calculate Kappa"
        Me.CalculateKappaButton.UseVisualStyleBackColor = True
        '
        'DensityCheckbox
        '
        Me.DensityCheckbox.AutoSize = True
        Me.DensityCheckbox.Location = New System.Drawing.Point(221, 469)
        Me.DensityCheckbox.Name = "DensityCheckbox"
        Me.DensityCheckbox.Size = New System.Drawing.Size(218, 21)
        Me.DensityCheckbox.TabIndex = 114
        Me.DensityCheckbox.Text = "Including density dependence"
        Me.DensityCheckbox.UseVisualStyleBackColor = True
        Me.DensityCheckbox.Visible = False
        '
        'TimeCombo
        '
        Me.TimeCombo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TimeCombo.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.TimeCombo.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.TimeCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TimeCombo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TimeCombo.FormattingEnabled = True
        Me.TimeCombo.Location = New System.Drawing.Point(1493, 106)
        Me.TimeCombo.Margin = New System.Windows.Forms.Padding(4)
        Me.TimeCombo.Name = "TimeCombo"
        Me.TimeCombo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TimeCombo.Size = New System.Drawing.Size(73, 33)
        Me.TimeCombo.TabIndex = 115
        '
        'MolLabel
        '
        Me.MolLabel.AutoSize = True
        Me.MolLabel.Location = New System.Drawing.Point(1045, 456)
        Me.MolLabel.Name = "MolLabel"
        Me.MolLabel.Size = New System.Drawing.Size(70, 17)
        Me.MolLabel.TabIndex = 120
        Me.MolLabel.Text = "Molweight"
        Me.MolLabel.Visible = False
        '
        'TempPermCheckBox
        '
        Me.TempPermCheckBox.AutoSize = True
        Me.TempPermCheckBox.Location = New System.Drawing.Point(1027, 415)
        Me.TempPermCheckBox.Name = "TempPermCheckBox"
        Me.TempPermCheckBox.Size = New System.Drawing.Size(184, 38)
        Me.TempPermCheckBox.TabIndex = 118
        Me.TempPermCheckBox.Text = "Temperature dependent" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " permeability "
        Me.TempPermCheckBox.UseVisualStyleBackColor = True
        '
        'MolweightTextBox
        '
        Me.MolweightTextBox.Location = New System.Drawing.Point(1155, 453)
        Me.MolweightTextBox.Name = "MolweightTextBox"
        Me.MolweightTextBox.Size = New System.Drawing.Size(44, 22)
        Me.MolweightTextBox.TabIndex = 121
        Me.MolweightTextBox.Visible = False
        '
        'NutrientFunctionComboBox
        '
        Me.NutrientFunctionComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.NutrientFunctionComboBox.FormattingEnabled = True
        Me.NutrientFunctionComboBox.Items.AddRange(New Object() {"Paper", "R-Code"})
        Me.NutrientFunctionComboBox.Location = New System.Drawing.Point(399, 361)
        Me.NutrientFunctionComboBox.Name = "NutrientFunctionComboBox"
        Me.NutrientFunctionComboBox.Size = New System.Drawing.Size(70, 24)
        Me.NutrientFunctionComboBox.TabIndex = 122
        '
        'DamageCheckBox
        '
        Me.DamageCheckBox.AutoSize = True
        Me.DamageCheckBox.Location = New System.Drawing.Point(1243, 415)
        Me.DamageCheckBox.Name = "DamageCheckBox"
        Me.DamageCheckBox.Size = New System.Drawing.Size(83, 21)
        Me.DamageCheckBox.TabIndex = 123
        Me.DamageCheckBox.Text = "Damage"
        Me.DamageCheckBox.UseVisualStyleBackColor = True
        '
        'InterPolCextComboBox
        '
        Me.InterPolCextComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.InterPolCextComboBox.FormattingEnabled = True
        Me.InterPolCextComboBox.Items.AddRange(New Object() {"linear", "exponential"})
        Me.InterPolCextComboBox.Location = New System.Drawing.Point(202, 211)
        Me.InterPolCextComboBox.Name = "InterPolCextComboBox"
        Me.InterPolCextComboBox.Size = New System.Drawing.Size(133, 24)
        Me.InterPolCextComboBox.TabIndex = 126
        '
        'CextInterpolLabel
        '
        Me.CextInterpolLabel.AutoSize = True
        Me.CextInterpolLabel.Location = New System.Drawing.Point(31, 214)
        Me.CextInterpolLabel.Name = "CextInterpolLabel"
        Me.CextInterpolLabel.Size = New System.Drawing.Size(156, 17)
        Me.CextInterpolLabel.TabIndex = 125
        Me.CextInterpolLabel.Text = "Interpolation Conc Data"
        '
        'DeltaDeviationODETextBox
        '
        Me.DeltaDeviationODETextBox.Location = New System.Drawing.Point(1233, 496)
        Me.DeltaDeviationODETextBox.Name = "DeltaDeviationODETextBox"
        Me.DeltaDeviationODETextBox.Size = New System.Drawing.Size(44, 22)
        Me.DeltaDeviationODETextBox.TabIndex = 128
        Me.DeltaDeviationODETextBox.Text = "0.1"
        '
        'FeinheitLabel
        '
        Me.FeinheitLabel.AutoSize = True
        Me.FeinheitLabel.Location = New System.Drawing.Point(1085, 497)
        Me.FeinheitLabel.Name = "FeinheitLabel"
        Me.FeinheitLabel.Size = New System.Drawing.Size(116, 17)
        Me.FeinheitLabel.TabIndex = 127
        Me.FeinheitLabel.Text = "Max. delta (ODE)"
        '
        'PredictionForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(1595, 616)
        Me.Controls.Add(Me.DeltaDeviationODETextBox)
        Me.Controls.Add(Me.FeinheitLabel)
        Me.Controls.Add(Me.InterPolCextComboBox)
        Me.Controls.Add(Me.CextInterpolLabel)
        Me.Controls.Add(Me.DamageCheckBox)
        Me.Controls.Add(Me.NutrientFunctionComboBox)
        Me.Controls.Add(Me.MolweightTextBox)
        Me.Controls.Add(Me.MolLabel)
        Me.Controls.Add(Me.TempPermCheckBox)
        Me.Controls.Add(Me.TimeCombo)
        Me.Controls.Add(Me.DensityCheckbox)
        Me.Controls.Add(Me.CalculateKappaButton)
        Me.Controls.Add(Me.KappaLabel)
        Me.Controls.Add(Me.KappaTextBox)
        Me.Controls.Add(Me.TKBlendsListBox)
        Me.Controls.Add(Me.ANzahlBlendsTextBox)
        Me.Controls.Add(Me.AnzahlBlendsLabel)
        Me.Controls.Add(Me.TKDataLabel)
        Me.Controls.Add(Me.GrowthDataLabel)
        Me.Controls.Add(Me.SaveDataButton)
        Me.Controls.Add(Me.ClearButton)
        Me.Controls.Add(Me.EditButton)
        Me.Controls.Add(Me.DeleteButton)
        Me.Controls.Add(Me.CopyButton)
        Me.Controls.Add(Me.AddButton)
        Me.Controls.Add(Me.GrowthDataBaseListBox)
        Me.Controls.Add(Me.GrowthDataBaseGrid)
        Me.Controls.Add(Me.ScaleComboBox)
        Me.Controls.Add(Me.UBTextBox)
        Me.Controls.Add(Me.LBTextBox)
        Me.Controls.Add(Me.RespFactorCheckBox)
        Me.Controls.Add(Me.PhotoFactorCheckBox)
        Me.Controls.Add(Me.OptEnviroCheckBox)
        Me.Controls.Add(Me.StepLabel)
        Me.Controls.Add(Me.BisLabel)
        Me.Controls.Add(Me.DatabaseLabel)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TKDataGrid)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.IrridationTextBox)
        Me.Controls.Add(Me.PhosphateTextBox)
        Me.Controls.Add(Me.NitrateTextBox)
        Me.Controls.Add(Me.NitrateLabel)
        Me.Controls.Add(Me.PhosphateLabel)
        Me.Controls.Add(Me.IrradiationLabel)
        Me.Controls.Add(Me.TemperatureTextBox)
        Me.Controls.Add(Me.TemperatureLabel)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.GrowthGrid)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.RestoreButton)
        Me.Controls.Add(Me.SaveButton)
        Me.Controls.Add(Me.InsertButton)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.MonteCarloButton)
        Me.Controls.Add(Me.OptimalControlButton)
        Me.Controls.Add(Me.ODEComboBox)
        Me.Controls.Add(Me.ODEOptionsLabel)
        Me.Controls.Add(Me.DaysComboBox)
        Me.Controls.Add(Me.MultiplicationFactorCheckBox)
        Me.Controls.Add(Me.MultiplicationFactorTextBox)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.ChooseInputFileButton)
        Me.Controls.Add(Me.CextLabel)
        Me.Controls.Add(Me.extConcTextBox)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.ExitButton)
        Me.Controls.Add(Me.StartButton)
        Me.Controls.Add(Me.MenuStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "PredictionForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Prediction"
        Me.TransparencyKey = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.GrowthGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TKDataGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrowthDataBaseGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
