Namespace Lemna
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NeueCaliForm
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
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(NeueCaliForm))
        Me.StudyNameLabel = New System.Windows.Forms.Label()
        Me.CommentLabel = New System.Windows.Forms.Label()
        Me.CommentTextBox = New System.Windows.Forms.TextBox()
        Me.DataTabControl = New System.Windows.Forms.TabControl()
        Me.EnvTabPage = New System.Windows.Forms.TabPage()
        Me.EnvironmentDataGrid = New System.Windows.Forms.DataGridView()
        Me.RespFactorCheckBox = New System.Windows.Forms.CheckBox()
        Me.PhotoFactorCheckBox = New System.Windows.Forms.CheckBox()
        Me.OptEnviroCheckBox = New System.Windows.Forms.CheckBox()
        Me.ExpDataTab = New System.Windows.Forms.TabPage()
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
        Me.GrowthRateCheckBox = New System.Windows.Forms.CheckBox()
        Me.AddButton = New System.Windows.Forms.Button()
        Me.GrowthGrid = New System.Windows.Forms.DataGridView()
        Me.TKTDTab = New System.Windows.Forms.TabPage()
        Me.KpwButton = New System.Windows.Forms.Button()
        Me.AllCheckBox = New System.Windows.Forms.CheckBox()
        Me.OptionsLabel = New System.Windows.Forms.Label()
        Me.StatisticsCheckedListBox = New System.Windows.Forms.CheckedListBox()
        Me.ObjectiveGroupBox = New System.Windows.Forms.GroupBox()
        Me.MeanAbsolutDeviationRadioButton = New System.Windows.Forms.RadioButton()
        Me.AbsolutDeviationRadioButton = New System.Windows.Forms.RadioButton()
        Me.RootMeanRadioButton = New System.Windows.Forms.RadioButton()
        Me.LeastMeanSquareRadioButton = New System.Windows.Forms.RadioButton()
        Me.LeastRadioButton = New System.Windows.Forms.RadioButton()
        Me.TKDataGrid = New System.Windows.Forms.DataGridView()
        Me.KpwTextBox = New System.Windows.Forms.TextBox()
        Me.KpwLabel = New System.Windows.Forms.Label()
        Me.FitDataGrid = New System.Windows.Forms.DataGridView()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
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
        Me.InfoPictureBox = New System.Windows.Forms.PictureBox()
        Me.StudyNameListView = New System.Windows.Forms.ListView()
        Me.StartButton = New System.Windows.Forms.Button()
        Me.CancelButton2 = New System.Windows.Forms.Button()
        Me.CaliProgressBar = New System.Windows.Forms.ProgressBar()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ZaehlerTextBox = New System.Windows.Forms.TextBox()
        Me.DataTabControl.SuspendLayout()
        Me.EnvTabPage.SuspendLayout()
        CType(Me.EnvironmentDataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ExpDataTab.SuspendLayout()
        CType(Me.ExpDataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrowthTab.SuspendLayout()
        CType(Me.GrowthGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TKTDTab.SuspendLayout()
        Me.ObjectiveGroupBox.SuspendLayout()
        CType(Me.TKDataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FitDataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.OutputTabPage.SuspendLayout()
        CType(Me.InfoPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'StudyNameLabel
        '
        Me.StudyNameLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.StudyNameLabel.AutoSize = True
        Me.StudyNameLabel.Location = New System.Drawing.Point(21, 23)
        Me.StudyNameLabel.Name = "StudyNameLabel"
        Me.StudyNameLabel.Size = New System.Drawing.Size(83, 17)
        Me.StudyNameLabel.TabIndex = 0
        Me.StudyNameLabel.Text = "Study name"
        '
        'CommentLabel
        '
        Me.CommentLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CommentLabel.AutoSize = True
        Me.CommentLabel.Location = New System.Drawing.Point(21, 78)
        Me.CommentLabel.Name = "CommentLabel"
        Me.CommentLabel.Size = New System.Drawing.Size(67, 17)
        Me.CommentLabel.TabIndex = 2
        Me.CommentLabel.Text = "Comment"
        '
        'CommentTextBox
        '
        Me.CommentTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CommentTextBox.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.CommentTextBox.Location = New System.Drawing.Point(105, 78)
        Me.CommentTextBox.Multiline = True
        Me.CommentTextBox.Name = "CommentTextBox"
        Me.CommentTextBox.ReadOnly = True
        Me.CommentTextBox.Size = New System.Drawing.Size(495, 46)
        Me.CommentTextBox.TabIndex = 3
        '
        'DataTabControl
        '
        Me.DataTabControl.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataTabControl.Controls.Add(Me.EnvTabPage)
        Me.DataTabControl.Controls.Add(Me.ExpDataTab)
        Me.DataTabControl.Controls.Add(Me.GrowthTab)
        Me.DataTabControl.Controls.Add(Me.TKTDTab)
        Me.DataTabControl.Controls.Add(Me.OutputTabPage)
        Me.DataTabControl.Location = New System.Drawing.Point(24, 141)
        Me.DataTabControl.Name = "DataTabControl"
        Me.DataTabControl.SelectedIndex = 0
        Me.DataTabControl.Size = New System.Drawing.Size(578, 573)
        Me.DataTabControl.TabIndex = 4
        '
        'EnvTabPage
        '
        Me.EnvTabPage.BackColor = System.Drawing.SystemColors.Control
        Me.EnvTabPage.Controls.Add(Me.EnvironmentDataGrid)
        Me.EnvTabPage.Controls.Add(Me.RespFactorCheckBox)
        Me.EnvTabPage.Controls.Add(Me.PhotoFactorCheckBox)
        Me.EnvTabPage.Controls.Add(Me.OptEnviroCheckBox)
        Me.EnvTabPage.Location = New System.Drawing.Point(4, 25)
        Me.EnvTabPage.Name = "EnvTabPage"
        Me.EnvTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.EnvTabPage.Size = New System.Drawing.Size(570, 544)
        Me.EnvTabPage.TabIndex = 0
        Me.EnvTabPage.Text = "Environment"
        '
        'EnvironmentDataGrid
        '
        Me.EnvironmentDataGrid.AllowUserToAddRows = False
        Me.EnvironmentDataGrid.AllowUserToDeleteRows = False
        Me.EnvironmentDataGrid.BackgroundColor = System.Drawing.SystemColors.Control
        Me.EnvironmentDataGrid.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.EnvironmentDataGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.EnvironmentDataGrid.Location = New System.Drawing.Point(15, 26)
        Me.EnvironmentDataGrid.Name = "EnvironmentDataGrid"
        Me.EnvironmentDataGrid.ReadOnly = True
        Me.EnvironmentDataGrid.RowTemplate.Height = 24
        Me.EnvironmentDataGrid.Size = New System.Drawing.Size(562, 401)
        Me.EnvironmentDataGrid.TabIndex = 0
        '
        'RespFactorCheckBox
        '
        Me.RespFactorCheckBox.AutoSize = True
        Me.RespFactorCheckBox.Location = New System.Drawing.Point(6, 512)
        Me.RespFactorCheckBox.Name = "RespFactorCheckBox"
        Me.RespFactorCheckBox.Size = New System.Drawing.Size(171, 21)
        Me.RespFactorCheckBox.TabIndex = 99
        Me.RespFactorCheckBox.Text = "Fix Respiration Factor "
        Me.RespFactorCheckBox.UseVisualStyleBackColor = True
        '
        'PhotoFactorCheckBox
        '
        Me.PhotoFactorCheckBox.AutoSize = True
        Me.PhotoFactorCheckBox.Location = New System.Drawing.Point(6, 484)
        Me.PhotoFactorCheckBox.Name = "PhotoFactorCheckBox"
        Me.PhotoFactorCheckBox.Size = New System.Drawing.Size(191, 21)
        Me.PhotoFactorCheckBox.TabIndex = 98
        Me.PhotoFactorCheckBox.Text = "Fix Photosynthesis Factor"
        Me.PhotoFactorCheckBox.UseVisualStyleBackColor = True
        '
        'OptEnviroCheckBox
        '
        Me.OptEnviroCheckBox.AutoSize = True
        Me.OptEnviroCheckBox.BackColor = System.Drawing.SystemColors.Control
        Me.OptEnviroCheckBox.Location = New System.Drawing.Point(6, 457)
        Me.OptEnviroCheckBox.Name = "OptEnviroCheckBox"
        Me.OptEnviroCheckBox.Size = New System.Drawing.Size(242, 21)
        Me.OptEnviroCheckBox.TabIndex = 97
        Me.OptEnviroCheckBox.Text = "Optimal Environmental Conditions"
        Me.OptEnviroCheckBox.UseVisualStyleBackColor = False
        '
        'ExpDataTab
        '
        Me.ExpDataTab.BackColor = System.Drawing.SystemColors.Control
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
        Me.ExpDataTab.Size = New System.Drawing.Size(600, 544)
        Me.ExpDataTab.TabIndex = 1
        Me.ExpDataTab.Text = "Measured Data"
        '
        'GrowthrateTextBox
        '
        Me.GrowthrateTextBox.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.GrowthrateTextBox.Location = New System.Drawing.Point(487, 66)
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
        Me.MassPerFrondTextBox.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.MassPerFrondTextBox.Location = New System.Drawing.Point(191, 504)
        Me.MassPerFrondTextBox.Multiline = True
        Me.MassPerFrondTextBox.Name = "MassPerFrondTextBox"
        Me.MassPerFrondTextBox.Size = New System.Drawing.Size(42, 24)
        Me.MassPerFrondTextBox.TabIndex = 15
        '
        'MassperFrondLabelFactor
        '
        Me.MassperFrondLabelFactor.AutoSize = True
        Me.MassperFrondLabelFactor.Location = New System.Drawing.Point(25, 504)
        Me.MassperFrondLabelFactor.Name = "MassperFrondLabelFactor"
        Me.MassperFrondLabelFactor.Size = New System.Drawing.Size(151, 17)
        Me.MassperFrondLabelFactor.TabIndex = 14
        Me.MassperFrondLabelFactor.Text = "Mass per Frond Factor"
        '
        'MassperfrondLabel2
        '
        Me.MassperfrondLabel2.AutoSize = True
        Me.MassperfrondLabel2.Location = New System.Drawing.Point(246, 39)
        Me.MassperfrondLabel2.Name = "MassperfrondLabel2"
        Me.MassperfrondLabel2.Size = New System.Drawing.Size(187, 17)
        Me.MassperfrondLabel2.TabIndex = 13
        Me.MassperfrondLabel2.Text = "Mass per frond (BM/FN) end"
        '
        'MassperFrondTextBox2
        '
        Me.MassperFrondTextBox2.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.MassperFrondTextBox2.Location = New System.Drawing.Point(487, 36)
        Me.MassperFrondTextBox2.Multiline = True
        Me.MassperFrondTextBox2.Name = "MassperFrondTextBox2"
        Me.MassperFrondTextBox2.ReadOnly = True
        Me.MassperFrondTextBox2.Size = New System.Drawing.Size(42, 24)
        Me.MassperFrondTextBox2.TabIndex = 12
        '
        'MassperFrondTextBox1
        '
        Me.MassperFrondTextBox1.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.MassperFrondTextBox1.Location = New System.Drawing.Point(487, 12)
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
        Me.MassperFrondLabel.Size = New System.Drawing.Size(191, 17)
        Me.MassperFrondLabel.TabIndex = 11
        Me.MassperFrondLabel.Text = "Mass per frond (BM/FN) start"
        '
        'TreatmentLabel
        '
        Me.TreatmentLabel.AutoSize = True
        Me.TreatmentLabel.Location = New System.Drawing.Point(6, 18)
        Me.TreatmentLabel.Name = "TreatmentLabel"
        Me.TreatmentLabel.Size = New System.Drawing.Size(42, 17)
        Me.TreatmentLabel.TabIndex = 10
        Me.TreatmentLabel.Text = "Level"
        '
        'TreatmentComboBox
        '
        Me.TreatmentComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TreatmentComboBox.FormattingEnabled = True
        Me.TreatmentComboBox.Location = New System.Drawing.Point(66, 15)
        Me.TreatmentComboBox.Name = "TreatmentComboBox"
        Me.TreatmentComboBox.Size = New System.Drawing.Size(110, 24)
        Me.TreatmentComboBox.TabIndex = 9
        '
        'ExpDataGrid
        '
        Me.ExpDataGrid.AllowUserToAddRows = False
        Me.ExpDataGrid.AllowUserToDeleteRows = False
        Me.ExpDataGrid.BackgroundColor = System.Drawing.SystemColors.Control
        Me.ExpDataGrid.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ExpDataGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.ExpDataGrid.Location = New System.Drawing.Point(66, 129)
        Me.ExpDataGrid.Name = "ExpDataGrid"
        Me.ExpDataGrid.ReadOnly = True
        Me.ExpDataGrid.RowTemplate.Height = 24
        Me.ExpDataGrid.Size = New System.Drawing.Size(472, 392)
        Me.ExpDataGrid.TabIndex = 8
        '
        'GrowthTab
        '
        Me.GrowthTab.BackColor = System.Drawing.SystemColors.Control
        Me.GrowthTab.Controls.Add(Me.GrowthRateCheckBox)
        Me.GrowthTab.Controls.Add(Me.AddButton)
        Me.GrowthTab.Controls.Add(Me.GrowthGrid)
        Me.GrowthTab.Location = New System.Drawing.Point(4, 25)
        Me.GrowthTab.Name = "GrowthTab"
        Me.GrowthTab.Padding = New System.Windows.Forms.Padding(3)
        Me.GrowthTab.Size = New System.Drawing.Size(600, 544)
        Me.GrowthTab.TabIndex = 2
        Me.GrowthTab.Text = "Growth parameters"
        '
        'GrowthRateCheckBox
        '
        Me.GrowthRateCheckBox.AutoSize = True
        Me.GrowthRateCheckBox.BackColor = System.Drawing.SystemColors.Control
        Me.GrowthRateCheckBox.Location = New System.Drawing.Point(17, 6)
        Me.GrowthRateCheckBox.Name = "GrowthRateCheckBox"
        Me.GrowthRateCheckBox.Size = New System.Drawing.Size(280, 21)
        Me.GrowthRateCheckBox.TabIndex = 103
        Me.GrowthRateCheckBox.Text = "Use Exponential Growth Rate of Control"
        Me.GrowthRateCheckBox.UseVisualStyleBackColor = False
        '
        'AddButton
        '
        Me.AddButton.Location = New System.Drawing.Point(450, 17)
        Me.AddButton.Name = "AddButton"
        Me.AddButton.Size = New System.Drawing.Size(131, 27)
        Me.AddButton.TabIndex = 79
        Me.AddButton.Text = "Add"
        Me.AddButton.UseVisualStyleBackColor = True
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
        Me.GrowthGrid.Location = New System.Drawing.Point(17, 52)
        Me.GrowthGrid.Margin = New System.Windows.Forms.Padding(4)
        Me.GrowthGrid.Name = "GrowthGrid"
        Me.GrowthGrid.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.Transparent
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GrowthGrid.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.GrowthGrid.RowHeadersVisible = False
        Me.GrowthGrid.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.GrowthGrid.Size = New System.Drawing.Size(375, 515)
        Me.GrowthGrid.StandardTab = True
        Me.GrowthGrid.TabIndex = 78
        '
        'TKTDTab
        '
        Me.TKTDTab.BackColor = System.Drawing.SystemColors.Control
        Me.TKTDTab.Controls.Add(Me.KpwButton)
        Me.TKTDTab.Controls.Add(Me.AllCheckBox)
        Me.TKTDTab.Controls.Add(Me.OptionsLabel)
        Me.TKTDTab.Controls.Add(Me.StatisticsCheckedListBox)
        Me.TKTDTab.Controls.Add(Me.ObjectiveGroupBox)
        Me.TKTDTab.Controls.Add(Me.TKDataGrid)
        Me.TKTDTab.Controls.Add(Me.KpwTextBox)
        Me.TKTDTab.Controls.Add(Me.KpwLabel)
        Me.TKTDTab.Controls.Add(Me.FitDataGrid)
        Me.TKTDTab.Location = New System.Drawing.Point(4, 25)
        Me.TKTDTab.Name = "TKTDTab"
        Me.TKTDTab.Padding = New System.Windows.Forms.Padding(3)
        Me.TKTDTab.Size = New System.Drawing.Size(600, 544)
        Me.TKTDTab.TabIndex = 3
        Me.TKTDTab.Text = "TKTD parameters"
        '
        'KpwButton
        '
        Me.KpwButton.Location = New System.Drawing.Point(357, 38)
        Me.KpwButton.Name = "KpwButton"
        Me.KpwButton.Size = New System.Drawing.Size(85, 30)
        Me.KpwButton.TabIndex = 105
        Me.KpwButton.Text = "Calculate"
        Me.KpwButton.UseVisualStyleBackColor = True
        '
        'AllCheckBox
        '
        Me.AllCheckBox.AutoSize = True
        Me.AllCheckBox.Location = New System.Drawing.Point(497, 360)
        Me.AllCheckBox.Name = "AllCheckBox"
        Me.AllCheckBox.Size = New System.Drawing.Size(87, 21)
        Me.AllCheckBox.TabIndex = 104
        Me.AllCheckBox.Text = "Select all"
        Me.AllCheckBox.UseVisualStyleBackColor = True
        '
        'OptionsLabel
        '
        Me.OptionsLabel.AutoSize = True
        Me.OptionsLabel.Location = New System.Drawing.Point(279, 360)
        Me.OptionsLabel.Name = "OptionsLabel"
        Me.OptionsLabel.Size = New System.Drawing.Size(57, 17)
        Me.OptionsLabel.TabIndex = 103
        Me.OptionsLabel.Text = "Options"
        '
        'StatisticsCheckedListBox
        '
        Me.StatisticsCheckedListBox.FormattingEnabled = True
        Me.StatisticsCheckedListBox.Location = New System.Drawing.Point(282, 387)
        Me.StatisticsCheckedListBox.Name = "StatisticsCheckedListBox"
        Me.StatisticsCheckedListBox.Size = New System.Drawing.Size(302, 38)
        Me.StatisticsCheckedListBox.TabIndex = 102
        '
        'ObjectiveGroupBox
        '
        Me.ObjectiveGroupBox.Controls.Add(Me.MeanAbsolutDeviationRadioButton)
        Me.ObjectiveGroupBox.Controls.Add(Me.AbsolutDeviationRadioButton)
        Me.ObjectiveGroupBox.Controls.Add(Me.RootMeanRadioButton)
        Me.ObjectiveGroupBox.Controls.Add(Me.LeastMeanSquareRadioButton)
        Me.ObjectiveGroupBox.Controls.Add(Me.LeastRadioButton)
        Me.ObjectiveGroupBox.Location = New System.Drawing.Point(17, 360)
        Me.ObjectiveGroupBox.Name = "ObjectiveGroupBox"
        Me.ObjectiveGroupBox.Size = New System.Drawing.Size(254, 169)
        Me.ObjectiveGroupBox.TabIndex = 101
        Me.ObjectiveGroupBox.TabStop = False
        Me.ObjectiveGroupBox.Text = "Objectives"
        '
        'MeanAbsolutDeviationRadioButton
        '
        Me.MeanAbsolutDeviationRadioButton.AutoSize = True
        Me.MeanAbsolutDeviationRadioButton.Location = New System.Drawing.Point(6, 131)
        Me.MeanAbsolutDeviationRadioButton.Name = "MeanAbsolutDeviationRadioButton"
        Me.MeanAbsolutDeviationRadioButton.Size = New System.Drawing.Size(178, 21)
        Me.MeanAbsolutDeviationRadioButton.TabIndex = 4
        Me.MeanAbsolutDeviationRadioButton.TabStop = True
        Me.MeanAbsolutDeviationRadioButton.Text = "Mean Absolut Deviation"
        Me.MeanAbsolutDeviationRadioButton.UseVisualStyleBackColor = True
        '
        'AbsolutDeviationRadioButton
        '
        Me.AbsolutDeviationRadioButton.AutoSize = True
        Me.AbsolutDeviationRadioButton.Location = New System.Drawing.Point(6, 105)
        Me.AbsolutDeviationRadioButton.Name = "AbsolutDeviationRadioButton"
        Me.AbsolutDeviationRadioButton.Size = New System.Drawing.Size(139, 21)
        Me.AbsolutDeviationRadioButton.TabIndex = 3
        Me.AbsolutDeviationRadioButton.TabStop = True
        Me.AbsolutDeviationRadioButton.Text = "Absolut Deviation"
        Me.AbsolutDeviationRadioButton.UseVisualStyleBackColor = True
        '
        'RootMeanRadioButton
        '
        Me.RootMeanRadioButton.AutoSize = True
        Me.RootMeanRadioButton.Location = New System.Drawing.Point(6, 80)
        Me.RootMeanRadioButton.Name = "RootMeanRadioButton"
        Me.RootMeanRadioButton.Size = New System.Drawing.Size(140, 21)
        Me.RootMeanRadioButton.TabIndex = 2
        Me.RootMeanRadioButton.TabStop = True
        Me.RootMeanRadioButton.Text = "RootMeanSquare"
        Me.RootMeanRadioButton.UseVisualStyleBackColor = True
        '
        'LeastMeanSquareRadioButton
        '
        Me.LeastMeanSquareRadioButton.AutoSize = True
        Me.LeastMeanSquareRadioButton.Location = New System.Drawing.Point(6, 54)
        Me.LeastMeanSquareRadioButton.Name = "LeastMeanSquareRadioButton"
        Me.LeastMeanSquareRadioButton.Size = New System.Drawing.Size(153, 21)
        Me.LeastMeanSquareRadioButton.TabIndex = 1
        Me.LeastMeanSquareRadioButton.TabStop = True
        Me.LeastMeanSquareRadioButton.Text = "Least Mean Square"
        Me.LeastMeanSquareRadioButton.UseVisualStyleBackColor = True
        '
        'LeastRadioButton
        '
        Me.LeastRadioButton.AutoSize = True
        Me.LeastRadioButton.Location = New System.Drawing.Point(6, 29)
        Me.LeastRadioButton.Name = "LeastRadioButton"
        Me.LeastRadioButton.Size = New System.Drawing.Size(114, 21)
        Me.LeastRadioButton.TabIndex = 0
        Me.LeastRadioButton.TabStop = True
        Me.LeastRadioButton.Text = "Least Square"
        Me.LeastRadioButton.UseVisualStyleBackColor = True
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
        Me.TKDataGrid.Location = New System.Drawing.Point(17, 74)
        Me.TKDataGrid.Margin = New System.Windows.Forms.Padding(4)
        Me.TKDataGrid.Name = "TKDataGrid"
        Me.TKDataGrid.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.Transparent
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TKDataGrid.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.TKDataGrid.RowHeadersVisible = False
        Me.TKDataGrid.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.TKDataGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.TKDataGrid.Size = New System.Drawing.Size(341, 177)
        Me.TKDataGrid.StandardTab = True
        Me.TKDataGrid.TabIndex = 71
        Me.TKDataGrid.Visible = False
        '
        'KpwTextBox
        '
        Me.KpwTextBox.Location = New System.Drawing.Point(98, 38)
        Me.KpwTextBox.Name = "KpwTextBox"
        Me.KpwTextBox.Size = New System.Drawing.Size(238, 22)
        Me.KpwTextBox.TabIndex = 70
        '
        'KpwLabel
        '
        Me.KpwLabel.AutoSize = True
        Me.KpwLabel.Location = New System.Drawing.Point(38, 41)
        Me.KpwLabel.Name = "KpwLabel"
        Me.KpwLabel.Size = New System.Drawing.Size(38, 17)
        Me.KpwLabel.TabIndex = 69
        Me.KpwLabel.Text = "Kp:w"
        '
        'FitDataGrid
        '
        Me.FitDataGrid.AllowUserToAddRows = False
        Me.FitDataGrid.AllowUserToDeleteRows = False
        Me.FitDataGrid.AllowUserToResizeColumns = False
        Me.FitDataGrid.AllowUserToResizeRows = False
        Me.FitDataGrid.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.FitDataGrid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.FitDataGrid.BackgroundColor = System.Drawing.SystemColors.Control
        Me.FitDataGrid.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.FitDataGrid.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableWithoutHeaderText
        Me.FitDataGrid.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.FitDataGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.FitDataGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column5, Me.Column1, Me.Column2, Me.Column3, Me.Column4})
        Me.FitDataGrid.GridColor = System.Drawing.SystemColors.Control
        Me.FitDataGrid.Location = New System.Drawing.Point(17, 71)
        Me.FitDataGrid.Margin = New System.Windows.Forms.Padding(4)
        Me.FitDataGrid.Name = "FitDataGrid"
        Me.FitDataGrid.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.Color.Transparent
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FitDataGrid.RowHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.FitDataGrid.RowHeadersVisible = False
        Me.FitDataGrid.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.FitDataGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.FitDataGrid.Size = New System.Drawing.Size(576, 177)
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
        Me.OutputTabPage.Size = New System.Drawing.Size(600, 544)
        Me.OutputTabPage.TabIndex = 4
        Me.OutputTabPage.Text = "Report Options"
        Me.OutputTabPage.UseVisualStyleBackColor = True
        '
        'StatistikCheckBox
        '
        Me.StatistikCheckBox.AutoSize = True
        Me.StatistikCheckBox.Checked = True
        Me.StatistikCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.StatistikCheckBox.Location = New System.Drawing.Point(9, 237)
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
        Me.EffectCheckBox.Location = New System.Drawing.Point(9, 201)
        Me.EffectCheckBox.Name = "EffectCheckBox"
        Me.EffectCheckBox.Size = New System.Drawing.Size(128, 21)
        Me.EffectCheckBox.TabIndex = 9
        Me.EffectCheckBox.Text = "Calculate Effect"
        Me.EffectCheckBox.UseVisualStyleBackColor = True
        '
        'AktualisierenButton
        '
        Me.AktualisierenButton.Location = New System.Drawing.Point(24, 279)
        Me.AktualisierenButton.Name = "AktualisierenButton"
        Me.AktualisierenButton.Size = New System.Drawing.Size(113, 29)
        Me.AktualisierenButton.TabIndex = 8
        Me.AktualisierenButton.Text = "Reload"
        Me.AktualisierenButton.UseVisualStyleBackColor = True
        '
        'BindestrichLabel
        '
        Me.BindestrichLabel.AutoSize = True
        Me.BindestrichLabel.Location = New System.Drawing.Point(108, 163)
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
        Me.BisComboBox.Location = New System.Drawing.Point(137, 160)
        Me.BisComboBox.Name = "BisComboBox"
        Me.BisComboBox.Size = New System.Drawing.Size(42, 24)
        Me.BisComboBox.TabIndex = 6
        Me.BisComboBox.Visible = False
        '
        'VonComboBox
        '
        Me.VonComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.VonComboBox.FormattingEnabled = True
        Me.VonComboBox.Location = New System.Drawing.Point(51, 160)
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
        Me.YieldCheckBox.Location = New System.Drawing.Point(9, 133)
        Me.YieldCheckBox.Name = "YieldCheckBox"
        Me.YieldCheckBox.Size = New System.Drawing.Size(291, 21)
        Me.YieldCheckBox.TabIndex = 4
        Me.YieldCheckBox.Text = "Calculate Yield and Average Growth Rate"
        Me.YieldCheckBox.UseVisualStyleBackColor = True
        '
        'ReportTextBox
        '
        Me.ReportTextBox.Font = New System.Drawing.Font("Courier New", 4.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ReportTextBox.Location = New System.Drawing.Point(24, 324)
        Me.ReportTextBox.Multiline = True
        Me.ReportTextBox.Name = "ReportTextBox"
        Me.ReportTextBox.ReadOnly = True
        Me.ReportTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.ReportTextBox.Size = New System.Drawing.Size(555, 195)
        Me.ReportTextBox.TabIndex = 3
        '
        'SeperatorCheckBox
        '
        Me.SeperatorCheckBox.AutoSize = True
        Me.SeperatorCheckBox.Location = New System.Drawing.Point(9, 87)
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
        'InfoPictureBox
        '
        Me.InfoPictureBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.InfoPictureBox.BackgroundImage = CType(resources.GetObject("InfoPictureBox.BackgroundImage"), System.Drawing.Image)
        Me.InfoPictureBox.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.InfoPictureBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.InfoPictureBox.Location = New System.Drawing.Point(705, 12)
        Me.InfoPictureBox.Name = "InfoPictureBox"
        Me.InfoPictureBox.Size = New System.Drawing.Size(43, 40)
        Me.InfoPictureBox.TabIndex = 90
        Me.InfoPictureBox.TabStop = False
        Me.InfoPictureBox.Visible = False
        '
        'StudyNameListView
        '
        Me.StudyNameListView.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.StudyNameListView.FullRowSelect = True
        Me.StudyNameListView.Location = New System.Drawing.Point(105, 12)
        Me.StudyNameListView.Name = "StudyNameListView"
        Me.StudyNameListView.Size = New System.Drawing.Size(495, 60)
        Me.StudyNameListView.TabIndex = 7
        Me.StudyNameListView.UseCompatibleStateImageBehavior = False
        Me.StudyNameListView.View = System.Windows.Forms.View.Details
        '
        'StartButton
        '
        Me.StartButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.StartButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StartButton.Location = New System.Drawing.Point(618, 632)
        Me.StartButton.Margin = New System.Windows.Forms.Padding(4)
        Me.StartButton.Name = "StartButton"
        Me.StartButton.Size = New System.Drawing.Size(130, 64)
        Me.StartButton.TabIndex = 100
        Me.StartButton.Text = "Start Calibration"
        Me.StartButton.UseVisualStyleBackColor = True
        '
        'CancelButton2
        '
        Me.CancelButton2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelButton2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.CancelButton2.Location = New System.Drawing.Point(615, 704)
        Me.CancelButton2.Margin = New System.Windows.Forms.Padding(4)
        Me.CancelButton2.Name = "CancelButton2"
        Me.CancelButton2.Size = New System.Drawing.Size(133, 40)
        Me.CancelButton2.TabIndex = 101
        Me.CancelButton2.Text = "Cancel"
        Me.CancelButton2.UseVisualStyleBackColor = True
        '
        'CaliProgressBar
        '
        Me.CaliProgressBar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CaliProgressBar.Location = New System.Drawing.Point(24, 720)
        Me.CaliProgressBar.Maximum = 10000
        Me.CaliProgressBar.Name = "CaliProgressBar"
        Me.CaliProgressBar.Size = New System.Drawing.Size(578, 24)
        Me.CaliProgressBar.TabIndex = 102
        Me.CaliProgressBar.Visible = False
        '
        'Timer1
        '
        '
        'ZaehlerTextBox
        '
        Me.ZaehlerTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ZaehlerTextBox.Location = New System.Drawing.Point(618, 603)
        Me.ZaehlerTextBox.Name = "ZaehlerTextBox"
        Me.ZaehlerTextBox.ReadOnly = True
        Me.ZaehlerTextBox.Size = New System.Drawing.Size(130, 22)
        Me.ZaehlerTextBox.TabIndex = 103
        '
        'NeueCaliForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(761, 750)
        Me.Controls.Add(Me.ZaehlerTextBox)
        Me.Controls.Add(Me.CaliProgressBar)
        Me.Controls.Add(Me.InfoPictureBox)
        Me.Controls.Add(Me.CancelButton2)
        Me.Controls.Add(Me.StartButton)
        Me.Controls.Add(Me.StudyNameListView)
        Me.Controls.Add(Me.DataTabControl)
        Me.Controls.Add(Me.CommentTextBox)
        Me.Controls.Add(Me.CommentLabel)
        Me.Controls.Add(Me.StudyNameLabel)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "NeueCaliForm"
        Me.Text = "Data"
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
        Me.ObjectiveGroupBox.ResumeLayout(False)
        Me.ObjectiveGroupBox.PerformLayout()
        CType(Me.TKDataGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FitDataGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.OutputTabPage.ResumeLayout(False)
        Me.OutputTabPage.PerformLayout()
        CType(Me.InfoPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents StudyNameLabel As System.Windows.Forms.Label
    Friend WithEvents CommentLabel As System.Windows.Forms.Label
    Friend WithEvents CommentTextBox As System.Windows.Forms.TextBox
    Friend WithEvents DataTabControl As System.Windows.Forms.TabControl
    Friend WithEvents EnvTabPage As System.Windows.Forms.TabPage
    Friend WithEvents ExpDataTab As System.Windows.Forms.TabPage
    Friend WithEvents StudyNameListView As System.Windows.Forms.ListView
    Friend WithEvents EnvironmentDataGrid As System.Windows.Forms.DataGridView
    Friend WithEvents ExpDataGrid As System.Windows.Forms.DataGridView
    Friend WithEvents TreatmentLabel As System.Windows.Forms.Label
    Friend WithEvents TreatmentComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents MassperFrondTextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents MassperFrondTextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents MassperFrondLabel As System.Windows.Forms.Label
    Friend WithEvents MassperfrondLabel2 As System.Windows.Forms.Label
    Friend WithEvents GrowthTab As System.Windows.Forms.TabPage
    Friend WithEvents GrowthGrid As System.Windows.Forms.DataGridView
    Friend WithEvents InfoPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents TKTDTab As System.Windows.Forms.TabPage
    Friend WithEvents RespFactorCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents PhotoFactorCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents OptEnviroCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents KpwTextBox As System.Windows.Forms.TextBox
    Friend WithEvents KpwLabel As System.Windows.Forms.Label
    Friend WithEvents FitDataGrid As System.Windows.Forms.DataGridView
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents TKDataGrid As System.Windows.Forms.DataGridView
    Friend WithEvents StartButton As System.Windows.Forms.Button
    Friend WithEvents MassPerFrondTextBox As System.Windows.Forms.TextBox
    Friend WithEvents MassperFrondLabelFactor As System.Windows.Forms.Label
    Friend WithEvents GrowthrateTextBox As System.Windows.Forms.TextBox
    Friend WithEvents GrowthRateLabel As System.Windows.Forms.Label
    Friend WithEvents ObjectiveGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents MeanAbsolutDeviationRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents AbsolutDeviationRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents RootMeanRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents LeastMeanSquareRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents LeastRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents CancelButton2 As System.Windows.Forms.Button
    Friend WithEvents AllCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents OptionsLabel As System.Windows.Forms.Label
    Friend WithEvents StatisticsCheckedListBox As System.Windows.Forms.CheckedListBox
    Friend WithEvents AddButton As System.Windows.Forms.Button
    Friend WithEvents CaliProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents KpwButton As System.Windows.Forms.Button
    Friend WithEvents GrowthRateCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents OutputTabPage As System.Windows.Forms.TabPage
    Friend WithEvents FormatComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents FormatLabel As System.Windows.Forms.Label
    Friend WithEvents ReportTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SeperatorCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents YieldCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents BindestrichLabel As System.Windows.Forms.Label
    Friend WithEvents BisComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents VonComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents AktualisierenButton As System.Windows.Forms.Button
    Friend WithEvents EffectCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents StatistikCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ZaehlerTextBox As System.Windows.Forms.TextBox
End Class
End Namespace
