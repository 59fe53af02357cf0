' Declares the controls of a Windows Forms window as fields and creates one ODE.Derivative object
' for each form instance. The Imports here apply only to this file. They bring SQL Server and
' SQLite data access, charting, the System.Math members and the Solver Foundation namespaces into
' scope by their short names. Each control field is Friend WithEvents, so any method of the class
' that names one of them in a Handles clause is wired to that control's events. The fields start
' as Nothing, so reading a property through one before a control is assigned throws a
' NullReferenceException.
Imports System.Data.SqlClient
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Math
Imports Microsoft.Solver.Foundation.Services
Imports Microsoft.Solver.Foundation.Solvers
Imports Microsoft.Solver.Foundation
Imports System.Data.SQLite

Namespace MoLePo
Partial Public Class PredictionForm
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' Because these fields are WithEvents, assigning a different control to one of them detaches
    ''' the Handles-clause handlers from the old control and attaches them to the new one. Setting a
    ''' field to Nothing detaches the handlers without disposing the control, so the old control
    ''' stays alive until it is disposed or no longer referenced.
    ''' </summary>
    Friend WithEvents StartButton As System.Windows.Forms.Button
    Friend WithEvents ExitButton As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents extConcTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CextLabel As System.Windows.Forms.Label
    ''' <summary>
    ''' While this field keeps the same dialog instance, properties such as FileName, Filter and
    ''' InitialDirectory keep their values between ShowDialog calls unless code resets them.
    ''' </summary>
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ChooseInputFileButton As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents MultiplicationFactorTextBox As System.Windows.Forms.TextBox
    Friend WithEvents MultiplicationFactorCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents DaysComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents InsertDataMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DatabaseMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ODEOptionsLabel As System.Windows.Forms.Label
    Friend WithEvents ODEComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents OptimalControlButton As System.Windows.Forms.Button
    Friend WithEvents MonteCarloButton As System.Windows.Forms.Button
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents InsertButton As System.Windows.Forms.Button
    Friend WithEvents SaveButton As System.Windows.Forms.Button
    Friend WithEvents RestoreButton As System.Windows.Forms.Button
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents SpeichernToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents DruckenToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolStripSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents KopierenToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents HilfeToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TemperatureLabel As System.Windows.Forms.Label
    Friend WithEvents TemperatureTextBox As System.Windows.Forms.TextBox
    Friend WithEvents IrradiationLabel As System.Windows.Forms.Label
    Friend WithEvents PhosphateLabel As System.Windows.Forms.Label
    Friend WithEvents NitrateLabel As System.Windows.Forms.Label
    Friend WithEvents NitrateTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PhosphateTextBox As System.Windows.Forms.TextBox
    Friend WithEvents IrridationTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents GrowthGrid As System.Windows.Forms.DataGridView
    Friend WithEvents TKDataGrid As System.Windows.Forms.DataGridView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents DatabaseLabel As System.Windows.Forms.Label
    Friend WithEvents AdditionalBlendToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BisLabel As System.Windows.Forms.Label
    Friend WithEvents StepLabel As System.Windows.Forms.Label
    Friend WithEvents OptEnviroCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents PhotoFactorCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents RespFactorCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents LBTextBox As System.Windows.Forms.TextBox
    Friend WithEvents UBTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ScaleComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents GrowthDataBaseGrid As System.Windows.Forms.DataGridView
    Friend WithEvents GrowthDataBaseListBox As System.Windows.Forms.ListBox
    Friend WithEvents DatabaseOfGrowthParametersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddButton As System.Windows.Forms.Button
    Friend WithEvents CopyButton As System.Windows.Forms.Button
    Friend WithEvents DeleteButton As System.Windows.Forms.Button
    Friend WithEvents EditButton As System.Windows.Forms.Button
    Friend WithEvents ClearButton As System.Windows.Forms.Button
    Friend WithEvents SaveDataButton As System.Windows.Forms.Button
    Friend WithEvents GrowthDataLabel As Label
    Friend WithEvents TKDataLabel As Label
    Friend WithEvents AnzahlBlendsLabel As Label
    Friend WithEvents ANzahlBlendsTextBox As TextBox
    Friend WithEvents TKBlendsListBox As ListBox
    Friend WithEvents KappaLabel As Label
    Friend WithEvents KappaTextBox As TextBox
    Friend WithEvents CalculateKappaButton As Button
    Friend WithEvents DensityCheckbox As CheckBox
    Friend WithEvents TimeCombo As ComboBox
    Friend WithEvents MolLabel As Label
    Friend WithEvents TempPermCheckBox As CheckBox
    Friend WithEvents MolweightTextBox As TextBox
    Friend WithEvents NutrientFunctionComboBox As ComboBox
    Friend WithEvents DamageCheckBox As CheckBox
    Friend WithEvents InterPolCextComboBox As ComboBox
    Friend WithEvents CextInterpolLabel As Label
    Friend WithEvents DeltaDeviationODETextBox As TextBox
    Friend WithEvents FeinheitLabel As Label

    ''' <summary>
    ''' Dim at class level declares a Private field, so df is visible only inside this class. Its
    ''' initializer runs each time the form is constructed, after the base Form constructor and
    ''' before the rest of the constructor's statements. The Derivative is therefore built from
    ''' whatever v refers to at that moment, and later changes to v do not rebuild it. One
    ''' Derivative exists for each form instance, and every method of that instance shares it, so
    ''' state it keeps carries over from one use to the next.
    ''' </summary>
    Dim df As New ODE.Derivative(v) 'Instance of a class to derive Stuff...


End Class
End Namespace
