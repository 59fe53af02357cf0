Namespace MoLePo
Partial Class Test
    Inherits System.Windows.Forms.Form

    Friend WithEvents StudyNameListView As System.Windows.Forms.ListView
    Friend WithEvents CommentTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CommentLabel As System.Windows.Forms.Label
    Friend WithEvents StudyNameLabel As System.Windows.Forms.Label
    Friend WithEvents AddStudyButton As System.Windows.Forms.Button
    Friend WithEvents DataTabControl As System.Windows.Forms.TabControl
    Friend WithEvents EnvTabPage As System.Windows.Forms.TabPage
    Friend WithEvents EnvironmentDataGrid As System.Windows.Forms.DataGridView
    Friend WithEvents RespFactorCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents PhotoFactorCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents OptEnviroCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ExpDataTab As System.Windows.Forms.TabPage
    Friend WithEvents GrowthrateTextBox As System.Windows.Forms.TextBox
    Friend WithEvents GrowthRateLabel As System.Windows.Forms.Label
    Friend WithEvents MassPerFrondTextBox As System.Windows.Forms.TextBox
    Friend WithEvents MassperFrondLabelFactor As System.Windows.Forms.Label
    Friend WithEvents MassperfrondLabel2 As System.Windows.Forms.Label
    Friend WithEvents MassperFrondTextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents MassperFrondTextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents MassperFrondLabel As System.Windows.Forms.Label
    Friend WithEvents TreatmentLabel As System.Windows.Forms.Label
    Friend WithEvents TreatmentComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents ExpDataGrid As System.Windows.Forms.DataGridView
    Friend WithEvents GrowthTab As System.Windows.Forms.TabPage
    Friend WithEvents GrowthRateCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents AddButton As System.Windows.Forms.Button
    Friend WithEvents GrowthGrid As System.Windows.Forms.DataGridView
    Friend WithEvents TKTDTab As System.Windows.Forms.TabPage
    Friend WithEvents AllCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents StatisticsCheckedListBox As System.Windows.Forms.CheckedListBox
    Friend WithEvents ObjectiveGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents TKDataGrid As System.Windows.Forms.DataGridView
    Friend WithEvents KpwTextBox As System.Windows.Forms.TextBox
    Friend WithEvents KpwLabel As System.Windows.Forms.Label
    Friend WithEvents FitDataGrid As System.Windows.Forms.DataGridView
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents OutputTabPage As System.Windows.Forms.TabPage
    Friend WithEvents StatistikCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents EffectCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents AktualisierenButton As System.Windows.Forms.Button
    Friend WithEvents BindestrichLabel As System.Windows.Forms.Label
    Friend WithEvents BisComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents VonComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents YieldCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ReportTextBox As System.Windows.Forms.TextBox
    Friend WithEvents FormatComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents FormatLabel As System.Windows.Forms.Label
    Friend WithEvents StudyComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents StudyComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents CancelButton2 As System.Windows.Forms.Button
    Friend WithEvents StartButton As System.Windows.Forms.Button
    Friend WithEvents InfoPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents ZaehlerTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CaliProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents TKBlendsListBox As System.Windows.Forms.ListBox
End Class
End Namespace
