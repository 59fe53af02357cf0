Namespace Lemna
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PredForm
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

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

    Friend WithEvents DataTabControl As System.Windows.Forms.TabControl
    Friend WithEvents EnvTabPage As System.Windows.Forms.TabPage
    Friend WithEvents NutrientFunctionComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents RespFactorCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents PhotoFactorCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents OptEnviroCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents GrowthTab As System.Windows.Forms.TabPage
    Friend WithEvents GrowthDataButton As System.Windows.Forms.Button
    Friend WithEvents GrowthGrid As System.Windows.Forms.DataGridView
    Friend WithEvents TKTDTab As System.Windows.Forms.TabPage
    Friend WithEvents DeltaDeviationODETextBox As System.Windows.Forms.TextBox
    Friend WithEvents DamageCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents MolweightTextBox As System.Windows.Forms.TextBox
    Friend WithEvents MolLabel As System.Windows.Forms.Label
    Friend WithEvents TempPermCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents FeinheitLabel2 As System.Windows.Forms.Label
    Friend WithEvents FeinheitLabel As System.Windows.Forms.Label
    Friend WithEvents FeinheitNumericUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents TKDataButton As System.Windows.Forms.Button
    Friend WithEvents TKDataGrid As System.Windows.Forms.DataGridView
    Friend WithEvents KpwTextBox As System.Windows.Forms.TextBox
    Friend WithEvents KpwLabel As System.Windows.Forms.Label
    Friend WithEvents OutputTabPage As System.Windows.Forms.TabPage
    Friend WithEvents EffectCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents AktualisierenButton As System.Windows.Forms.Button
    Friend WithEvents BindestrichLabel As System.Windows.Forms.Label
    Friend WithEvents BisComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents VonComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents YieldCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ReportTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SeperatorCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents FormatComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents FormatLabel As System.Windows.Forms.Label
    Friend WithEvents StartButton As System.Windows.Forms.Button
    Friend WithEvents ExitButton As System.Windows.Forms.Button
    Friend WithEvents ChooseInputFileButton As System.Windows.Forms.Button
    Friend WithEvents CextLabel As System.Windows.Forms.Label
    Friend WithEvents extConcTextBox As System.Windows.Forms.TextBox
    Friend WithEvents InterPolCextComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents CextInterpolLabel As System.Windows.Forms.Label
    Friend WithEvents ANzahlBlendsTextBox As System.Windows.Forms.TextBox
    Friend WithEvents AnzahlBlendsLabel As System.Windows.Forms.Label
    Friend WithEvents ScaleComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents UBTextBox As System.Windows.Forms.TextBox
    Friend WithEvents LBTextBox As System.Windows.Forms.TextBox
    Friend WithEvents StepLabel As System.Windows.Forms.Label
    Friend WithEvents BisLabel As System.Windows.Forms.Label
    Friend WithEvents MultiplicationFactorCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents MultiplicationFactorTextBox As System.Windows.Forms.TextBox
    Friend WithEvents NvarButton As System.Windows.Forms.Button
    Friend WithEvents PVarButton As System.Windows.Forms.Button
    Friend WithEvents LightVarButton As System.Windows.Forms.Button
    Friend WithEvents TmpVarButton As System.Windows.Forms.Button
    Friend WithEvents IrridationTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PhosphateTextBox As System.Windows.Forms.TextBox
    Friend WithEvents NitrateTextBox As System.Windows.Forms.TextBox
    Friend WithEvents NitrateLabel As System.Windows.Forms.Label
    Friend WithEvents PhosphateLabel As System.Windows.Forms.Label
    Friend WithEvents IrradiationLabel As System.Windows.Forms.Label
    Friend WithEvents TemperatureTextBox As System.Windows.Forms.TextBox
    Friend WithEvents TemperatureLabel As System.Windows.Forms.Label
    Friend WithEvents CalculateKappaButton As System.Windows.Forms.Button
    Friend WithEvents KappaLabel As System.Windows.Forms.Label
    Friend WithEvents KappaTextBox As System.Windows.Forms.TextBox
    Friend WithEvents TimeCombo As System.Windows.Forms.ComboBox
    Friend WithEvents DaysComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents InsertDataMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DatabaseOfGrowthParametersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DatabaseMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AdditionalBlendToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TKBlendsListBox As System.Windows.Forms.ListBox
    Friend WithEvents LogisticRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents ExpoRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents HideCellPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents TKTDGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents CalculationProgressBar As System.Windows.Forms.ProgressBar

End Class
End Namespace
