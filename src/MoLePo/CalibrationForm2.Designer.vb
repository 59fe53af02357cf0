Namespace MoLePo
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CalibrationForm2
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CalibrationForm2))
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.ExperimentelleDataGrid = New System.Windows.Forms.DataGridView()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.InfoPictureBox = New System.Windows.Forms.PictureBox()
        Me.RespFactorCheckBox = New System.Windows.Forms.CheckBox()
        Me.PhotoFactorCheckBox = New System.Windows.Forms.CheckBox()
        Me.OptEnviroCheckBox = New System.Windows.Forms.CheckBox()
        Me.GrowthGrid = New System.Windows.Forms.DataGridView()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.IrridationTextBox = New System.Windows.Forms.TextBox()
        Me.PhosphateTextBox = New System.Windows.Forms.TextBox()
        Me.NitrateTextBox = New System.Windows.Forms.TextBox()
        Me.NitrateLabel = New System.Windows.Forms.Label()
        Me.PhosphateLabel = New System.Windows.Forms.Label()
        Me.IrradiationLabel = New System.Windows.Forms.Label()
        Me.TemperatureTextBox = New System.Windows.Forms.TextBox()
        Me.TemperatureLabel = New System.Windows.Forms.Label()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.ObjectiveGroupBox = New System.Windows.Forms.GroupBox()
        Me.MeanAbsolutDeviationRadioButton = New System.Windows.Forms.RadioButton()
        Me.AbsolutDeviationRadioButton = New System.Windows.Forms.RadioButton()
        Me.RootMeanRadioButton = New System.Windows.Forms.RadioButton()
        Me.LeastMeanSquareRadioButton = New System.Windows.Forms.RadioButton()
        Me.LeastRadioButton = New System.Windows.Forms.RadioButton()
        Me.ZaehlerTextBox = New System.Windows.Forms.TextBox()
        Me.StartButton = New System.Windows.Forms.Button()
        Me.FitDataGrid = New System.Windows.Forms.DataGridView()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.TKDataGrid = New System.Windows.Forms.DataGridView()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.CancelButton2 = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.AddButton = New System.Windows.Forms.Button()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.ExperimentelleDataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.InfoPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrowthGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        Me.ObjectiveGroupBox.SuspendLayout()
        CType(Me.FitDataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TKDataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.TabControl1.Location = New System.Drawing.Point(12, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1279, 478)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.ExperimentelleDataGrid)
        Me.TabPage1.Location = New System.Drawing.Point(4, 34)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(1271, 440)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "TabPage1"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'ExperimentelleDataGrid
        '
        Me.ExperimentelleDataGrid.AllowUserToResizeColumns = False
        Me.ExperimentelleDataGrid.AllowUserToResizeRows = False
        Me.ExperimentelleDataGrid.BackgroundColor = System.Drawing.SystemColors.Control
        Me.ExperimentelleDataGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.ExperimentelleDataGrid.ContextMenuStrip = Me.ContextMenuStrip1
        Me.ExperimentelleDataGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ExperimentelleDataGrid.Location = New System.Drawing.Point(3, 3)
        Me.ExperimentelleDataGrid.Name = "ExperimentelleDataGrid"
        Me.ExperimentelleDataGrid.RowTemplate.Height = 24
        Me.ExperimentelleDataGrid.Size = New System.Drawing.Size(1265, 434)
        Me.ExperimentelleDataGrid.TabIndex = 1
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.ToolStripMenuItem2})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(114, 52)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(113, 24)
        Me.ToolStripMenuItem1.Text = "Copy"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(113, 24)
        Me.ToolStripMenuItem2.Text = "Paste"
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage2.Controls.Add(Me.AddButton)
        Me.TabPage2.Controls.Add(Me.InfoPictureBox)
        Me.TabPage2.Controls.Add(Me.RespFactorCheckBox)
        Me.TabPage2.Controls.Add(Me.PhotoFactorCheckBox)
        Me.TabPage2.Controls.Add(Me.OptEnviroCheckBox)
        Me.TabPage2.Controls.Add(Me.GrowthGrid)
        Me.TabPage2.Controls.Add(Me.Button4)
        Me.TabPage2.Controls.Add(Me.Button3)
        Me.TabPage2.Controls.Add(Me.Button2)
        Me.TabPage2.Controls.Add(Me.Button1)
        Me.TabPage2.Controls.Add(Me.IrridationTextBox)
        Me.TabPage2.Controls.Add(Me.PhosphateTextBox)
        Me.TabPage2.Controls.Add(Me.NitrateTextBox)
        Me.TabPage2.Controls.Add(Me.NitrateLabel)
        Me.TabPage2.Controls.Add(Me.PhosphateLabel)
        Me.TabPage2.Controls.Add(Me.IrradiationLabel)
        Me.TabPage2.Controls.Add(Me.TemperatureTextBox)
        Me.TabPage2.Controls.Add(Me.TemperatureLabel)
        Me.TabPage2.Location = New System.Drawing.Point(4, 34)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(1271, 440)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "TabPage2"
        '
        'InfoPictureBox
        '
        Me.InfoPictureBox.BackgroundImage = CType(resources.GetObject("InfoPictureBox.BackgroundImage"), System.Drawing.Image)
        Me.InfoPictureBox.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.InfoPictureBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.InfoPictureBox.Location = New System.Drawing.Point(1202, 16)
        Me.InfoPictureBox.Name = "InfoPictureBox"
        Me.InfoPictureBox.Size = New System.Drawing.Size(50, 40)
        Me.InfoPictureBox.TabIndex = 89
        Me.InfoPictureBox.TabStop = False
        '
        'RespFactorCheckBox
        '
        Me.RespFactorCheckBox.AutoSize = True
        Me.RespFactorCheckBox.Location = New System.Drawing.Point(56, 348)
        Me.RespFactorCheckBox.Name = "RespFactorCheckBox"
        Me.RespFactorCheckBox.Size = New System.Drawing.Size(227, 29)
        Me.RespFactorCheckBox.TabIndex = 88
        Me.RespFactorCheckBox.Text = "Fix Respiration Factor "
        Me.RespFactorCheckBox.UseVisualStyleBackColor = True
        '
        'PhotoFactorCheckBox
        '
        Me.PhotoFactorCheckBox.AutoSize = True
        Me.PhotoFactorCheckBox.Location = New System.Drawing.Point(56, 320)
        Me.PhotoFactorCheckBox.Name = "PhotoFactorCheckBox"
        Me.PhotoFactorCheckBox.Size = New System.Drawing.Size(258, 29)
        Me.PhotoFactorCheckBox.TabIndex = 87
        Me.PhotoFactorCheckBox.Text = "Fix Photosynthesis Factor"
        Me.PhotoFactorCheckBox.UseVisualStyleBackColor = True
        '
        'OptEnviroCheckBox
        '
        Me.OptEnviroCheckBox.AutoSize = True
        Me.OptEnviroCheckBox.BackColor = System.Drawing.SystemColors.Control
        Me.OptEnviroCheckBox.Location = New System.Drawing.Point(56, 293)
        Me.OptEnviroCheckBox.Name = "OptEnviroCheckBox"
        Me.OptEnviroCheckBox.Size = New System.Drawing.Size(328, 29)
        Me.OptEnviroCheckBox.TabIndex = 86
        Me.OptEnviroCheckBox.Text = "Optimal Environmental Conditions"
        Me.OptEnviroCheckBox.UseVisualStyleBackColor = False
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
        Me.GrowthGrid.Location = New System.Drawing.Point(754, 34)
        Me.GrowthGrid.Margin = New System.Windows.Forms.Padding(4)
        Me.GrowthGrid.Name = "GrowthGrid"
        Me.GrowthGrid.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle14.BackColor = System.Drawing.Color.Transparent
        DataGridViewCellStyle14.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        DataGridViewCellStyle14.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle14.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle14.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle14.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GrowthGrid.RowHeadersDefaultCellStyle = DataGridViewCellStyle14
        Me.GrowthGrid.RowHeadersVisible = False
        Me.GrowthGrid.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.GrowthGrid.Size = New System.Drawing.Size(393, 388)
        Me.GrowthGrid.StandardTab = True
        Me.GrowthGrid.TabIndex = 77
        '
        'Button4
        '
        Me.Button4.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Button4.Location = New System.Drawing.Point(360, 193)
        Me.Button4.Margin = New System.Windows.Forms.Padding(4)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(41, 30)
        Me.Button4.TabIndex = 76
        Me.Button4.Text = "..."
        Me.Button4.UseVisualStyleBackColor = True
        Me.Button4.Visible = False
        '
        'Button3
        '
        Me.Button3.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Button3.Location = New System.Drawing.Point(360, 158)
        Me.Button3.Margin = New System.Windows.Forms.Padding(4)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(41, 30)
        Me.Button3.TabIndex = 75
        Me.Button3.Text = "..."
        Me.Button3.UseVisualStyleBackColor = True
        Me.Button3.Visible = False
        '
        'Button2
        '
        Me.Button2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Button2.Location = New System.Drawing.Point(360, 125)
        Me.Button2.Margin = New System.Windows.Forms.Padding(4)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(41, 30)
        Me.Button2.TabIndex = 74
        Me.Button2.Text = "..."
        Me.Button2.UseVisualStyleBackColor = True
        Me.Button2.Visible = False
        '
        'Button1
        '
        Me.Button1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Button1.Location = New System.Drawing.Point(360, 91)
        Me.Button1.Margin = New System.Windows.Forms.Padding(4)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(41, 29)
        Me.Button1.TabIndex = 73
        Me.Button1.Text = "..."
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'IrridationTextBox
        '
        Me.IrridationTextBox.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.IrridationTextBox.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.FileSystem
        Me.IrridationTextBox.BackColor = System.Drawing.SystemColors.HighlightText
        Me.IrridationTextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IrridationTextBox.Location = New System.Drawing.Point(181, 125)
        Me.IrridationTextBox.Margin = New System.Windows.Forms.Padding(4)
        Me.IrridationTextBox.Name = "IrridationTextBox"
        Me.IrridationTextBox.Size = New System.Drawing.Size(159, 30)
        Me.IrridationTextBox.TabIndex = 72
        '
        'PhosphateTextBox
        '
        Me.PhosphateTextBox.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.PhosphateTextBox.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.FileSystem
        Me.PhosphateTextBox.BackColor = System.Drawing.SystemColors.HighlightText
        Me.PhosphateTextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PhosphateTextBox.Location = New System.Drawing.Point(181, 158)
        Me.PhosphateTextBox.Margin = New System.Windows.Forms.Padding(4)
        Me.PhosphateTextBox.Name = "PhosphateTextBox"
        Me.PhosphateTextBox.Size = New System.Drawing.Size(159, 30)
        Me.PhosphateTextBox.TabIndex = 71
        '
        'NitrateTextBox
        '
        Me.NitrateTextBox.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.NitrateTextBox.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.FileSystem
        Me.NitrateTextBox.BackColor = System.Drawing.SystemColors.HighlightText
        Me.NitrateTextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NitrateTextBox.Location = New System.Drawing.Point(181, 193)
        Me.NitrateTextBox.Margin = New System.Windows.Forms.Padding(4)
        Me.NitrateTextBox.Name = "NitrateTextBox"
        Me.NitrateTextBox.Size = New System.Drawing.Size(159, 30)
        Me.NitrateTextBox.TabIndex = 70
        '
        'NitrateLabel
        '
        Me.NitrateLabel.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.NitrateLabel.AutoSize = True
        Me.NitrateLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NitrateLabel.Location = New System.Drawing.Point(51, 193)
        Me.NitrateLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.NitrateLabel.Name = "NitrateLabel"
        Me.NitrateLabel.Size = New System.Drawing.Size(73, 25)
        Me.NitrateLabel.TabIndex = 69
        Me.NitrateLabel.Text = "Nitrate "
        '
        'PhosphateLabel
        '
        Me.PhosphateLabel.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.PhosphateLabel.AutoSize = True
        Me.PhosphateLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PhosphateLabel.Location = New System.Drawing.Point(51, 158)
        Me.PhosphateLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.PhosphateLabel.Name = "PhosphateLabel"
        Me.PhosphateLabel.Size = New System.Drawing.Size(106, 25)
        Me.PhosphateLabel.TabIndex = 68
        Me.PhosphateLabel.Text = "Phosphate"
        '
        'IrradiationLabel
        '
        Me.IrradiationLabel.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.IrradiationLabel.AutoSize = True
        Me.IrradiationLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IrradiationLabel.Location = New System.Drawing.Point(51, 125)
        Me.IrradiationLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IrradiationLabel.Name = "IrradiationLabel"
        Me.IrradiationLabel.Size = New System.Drawing.Size(97, 25)
        Me.IrradiationLabel.TabIndex = 67
        Me.IrradiationLabel.Text = "Irradiation"
        '
        'TemperatureTextBox
        '
        Me.TemperatureTextBox.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.TemperatureTextBox.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.FileSystem
        Me.TemperatureTextBox.BackColor = System.Drawing.SystemColors.HighlightText
        Me.TemperatureTextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TemperatureTextBox.Location = New System.Drawing.Point(182, 91)
        Me.TemperatureTextBox.Margin = New System.Windows.Forms.Padding(4)
        Me.TemperatureTextBox.Name = "TemperatureTextBox"
        Me.TemperatureTextBox.Size = New System.Drawing.Size(159, 30)
        Me.TemperatureTextBox.TabIndex = 66
        '
        'TemperatureLabel
        '
        Me.TemperatureLabel.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.TemperatureLabel.AutoSize = True
        Me.TemperatureLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TemperatureLabel.Location = New System.Drawing.Point(51, 95)
        Me.TemperatureLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.TemperatureLabel.Name = "TemperatureLabel"
        Me.TemperatureLabel.Size = New System.Drawing.Size(124, 25)
        Me.TemperatureLabel.TabIndex = 65
        Me.TemperatureLabel.Text = "Temperature"
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage3.Controls.Add(Me.ObjectiveGroupBox)
        Me.TabPage3.Controls.Add(Me.ZaehlerTextBox)
        Me.TabPage3.Controls.Add(Me.StartButton)
        Me.TabPage3.Controls.Add(Me.FitDataGrid)
        Me.TabPage3.Controls.Add(Me.TKDataGrid)
        Me.TabPage3.Location = New System.Drawing.Point(4, 34)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(1271, 440)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "TabPage3"
        '
        'ObjectiveGroupBox
        '
        Me.ObjectiveGroupBox.Controls.Add(Me.MeanAbsolutDeviationRadioButton)
        Me.ObjectiveGroupBox.Controls.Add(Me.AbsolutDeviationRadioButton)
        Me.ObjectiveGroupBox.Controls.Add(Me.RootMeanRadioButton)
        Me.ObjectiveGroupBox.Controls.Add(Me.LeastMeanSquareRadioButton)
        Me.ObjectiveGroupBox.Controls.Add(Me.LeastRadioButton)
        Me.ObjectiveGroupBox.Location = New System.Drawing.Point(841, 24)
        Me.ObjectiveGroupBox.Name = "ObjectiveGroupBox"
        Me.ObjectiveGroupBox.Size = New System.Drawing.Size(254, 169)
        Me.ObjectiveGroupBox.TabIndex = 70
        Me.ObjectiveGroupBox.TabStop = False
        Me.ObjectiveGroupBox.Text = "Objectives"
        '
        'MeanAbsolutDeviationRadioButton
        '
        Me.MeanAbsolutDeviationRadioButton.AutoSize = True
        Me.MeanAbsolutDeviationRadioButton.Location = New System.Drawing.Point(6, 131)
        Me.MeanAbsolutDeviationRadioButton.Name = "MeanAbsolutDeviationRadioButton"
        Me.MeanAbsolutDeviationRadioButton.Size = New System.Drawing.Size(240, 29)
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
        Me.AbsolutDeviationRadioButton.Size = New System.Drawing.Size(185, 29)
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
        Me.RootMeanRadioButton.Size = New System.Drawing.Size(187, 29)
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
        Me.LeastMeanSquareRadioButton.Size = New System.Drawing.Size(205, 29)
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
        Me.LeastRadioButton.Size = New System.Drawing.Size(150, 29)
        Me.LeastRadioButton.TabIndex = 0
        Me.LeastRadioButton.TabStop = True
        Me.LeastRadioButton.Text = "Least Square"
        Me.LeastRadioButton.UseVisualStyleBackColor = True
        '
        'ZaehlerTextBox
        '
        Me.ZaehlerTextBox.Location = New System.Drawing.Point(929, 363)
        Me.ZaehlerTextBox.Margin = New System.Windows.Forms.Padding(4)
        Me.ZaehlerTextBox.Name = "ZaehlerTextBox"
        Me.ZaehlerTextBox.Size = New System.Drawing.Size(100, 30)
        Me.ZaehlerTextBox.TabIndex = 69
        '
        'StartButton
        '
        Me.StartButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.StartButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StartButton.Location = New System.Drawing.Point(1065, 323)
        Me.StartButton.Margin = New System.Windows.Forms.Padding(4)
        Me.StartButton.Name = "StartButton"
        Me.StartButton.Size = New System.Drawing.Size(202, 110)
        Me.StartButton.TabIndex = 68
        Me.StartButton.Text = "START CALIBRATION"
        Me.StartButton.UseVisualStyleBackColor = True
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
        Me.FitDataGrid.Location = New System.Drawing.Point(21, 256)
        Me.FitDataGrid.Margin = New System.Windows.Forms.Padding(4)
        Me.FitDataGrid.Name = "FitDataGrid"
        Me.FitDataGrid.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle15.BackColor = System.Drawing.Color.Transparent
        DataGridViewCellStyle15.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        DataGridViewCellStyle15.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle15.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle15.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle15.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FitDataGrid.RowHeadersDefaultCellStyle = DataGridViewCellStyle15
        Me.FitDataGrid.RowHeadersVisible = False
        Me.FitDataGrid.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.FitDataGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.FitDataGrid.Size = New System.Drawing.Size(556, 177)
        Me.FitDataGrid.StandardTab = True
        Me.FitDataGrid.TabIndex = 67
        Me.FitDataGrid.Visible = False
        '
        'Column5
        '
        Me.Column5.HeaderText = "Parameters"
        Me.Column5.Name = "Column5"
        Me.Column5.Width = 137
        '
        'Column1
        '
        Me.Column1.HeaderText = "Initials"
        Me.Column1.Name = "Column1"
        Me.Column1.Width = 91
        '
        'Column2
        '
        Me.Column2.HeaderText = "Lowers"
        Me.Column2.Name = "Column2"
        '
        'Column3
        '
        Me.Column3.HeaderText = "Uppers"
        Me.Column3.Name = "Column3"
        '
        'Column4
        '
        Me.Column4.HeaderText = "Fit"
        Me.Column4.Name = "Column4"
        Me.Column4.Width = 39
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
        Me.TKDataGrid.Location = New System.Drawing.Point(21, 24)
        Me.TKDataGrid.Margin = New System.Windows.Forms.Padding(4)
        Me.TKDataGrid.Name = "TKDataGrid"
        Me.TKDataGrid.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle16.BackColor = System.Drawing.Color.Transparent
        DataGridViewCellStyle16.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        DataGridViewCellStyle16.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle16.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle16.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle16.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TKDataGrid.RowHeadersDefaultCellStyle = DataGridViewCellStyle16
        Me.TKDataGrid.RowHeadersVisible = False
        Me.TKDataGrid.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.TKDataGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.TKDataGrid.Size = New System.Drawing.Size(341, 177)
        Me.TKDataGrid.StandardTab = True
        Me.TKDataGrid.TabIndex = 66
        Me.TKDataGrid.Visible = False
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(12, 535)
        Me.ProgressBar1.Maximum = 1000
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(1290, 28)
        Me.ProgressBar1.TabIndex = 70
        Me.ProgressBar1.Visible = False
        '
        'CancelButton2
        '
        Me.CancelButton2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.CancelButton2.Location = New System.Drawing.Point(1081, 493)
        Me.CancelButton2.Margin = New System.Windows.Forms.Padding(4)
        Me.CancelButton2.Name = "CancelButton2"
        Me.CancelButton2.Size = New System.Drawing.Size(205, 40)
        Me.CancelButton2.TabIndex = 4
        Me.CancelButton2.Text = "CANCEL"
        Me.CancelButton2.UseVisualStyleBackColor = True
        '
        'BackgroundWorker1
        '
        Me.BackgroundWorker1.WorkerReportsProgress = True
        Me.BackgroundWorker1.WorkerSupportsCancellation = True
        '
        'AddButton
        '
        Me.AddButton.Location = New System.Drawing.Point(1174, 138)
        Me.AddButton.Name = "AddButton"
        Me.AddButton.Size = New System.Drawing.Size(60, 30)
        Me.AddButton.TabIndex = 90
        Me.AddButton.Text = "Add"
        Me.AddButton.UseVisualStyleBackColor = True
        '
        'CalibrationForm2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1303, 565)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.CancelButton2)
        Me.Controls.Add(Me.TabControl1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "CalibrationForm2"
        Me.Text = "CALIBRATION"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        CType(Me.ExperimentelleDataGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        CType(Me.InfoPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrowthGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.ObjectiveGroupBox.ResumeLayout(False)
        Me.ObjectiveGroupBox.PerformLayout()
        CType(Me.FitDataGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TKDataGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents ExperimentelleDataGrid As System.Windows.Forms.DataGridView
    Friend WithEvents CancelButton2 As System.Windows.Forms.Button
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents IrridationTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PhosphateTextBox As System.Windows.Forms.TextBox
    Friend WithEvents NitrateTextBox As System.Windows.Forms.TextBox
    Friend WithEvents NitrateLabel As System.Windows.Forms.Label
    Friend WithEvents PhosphateLabel As System.Windows.Forms.Label
    Friend WithEvents IrradiationLabel As System.Windows.Forms.Label
    Friend WithEvents TemperatureTextBox As System.Windows.Forms.TextBox
    Friend WithEvents TemperatureLabel As System.Windows.Forms.Label
    Friend WithEvents GrowthGrid As System.Windows.Forms.DataGridView
    Friend WithEvents TKDataGrid As System.Windows.Forms.DataGridView
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents FitDataGrid As System.Windows.Forms.DataGridView
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents StartButton As System.Windows.Forms.Button
    Friend WithEvents ZaehlerTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents Timer1 As Timer
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents ToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As ToolStripMenuItem
    Friend WithEvents RespFactorCheckBox As CheckBox
    Friend WithEvents PhotoFactorCheckBox As CheckBox
    Friend WithEvents OptEnviroCheckBox As CheckBox
    Friend WithEvents ObjectiveGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents MeanAbsolutDeviationRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents AbsolutDeviationRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents RootMeanRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents LeastMeanSquareRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents LeastRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents InfoPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents AddButton As System.Windows.Forms.Button
End Class
End Namespace
