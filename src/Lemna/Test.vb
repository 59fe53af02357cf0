' Designer-managed half of a Windows Forms form, in a partial class whose other parts hold
' InitializeComponent and the event logic. It declares the form's controls and the class-level
' arrays, flags and buffers those other parts use. The constructor builds the controls, and
' Dispose releases the component container before handing off to the base form.
Imports System.Math
Imports System.Text
Imports System.ComponentModel
Imports Microsoft.SolverFoundation.Solvers

Namespace Lemna
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Test
    Inherits System.Windows.Forms.Form

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses in other parts of this partial class bind to these controls,
    ''' so replacing a field moves its handlers to the new object.
    ''' </summary>
    Friend WithEvents LimitDensityCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents NumParamUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumParametersLabel As System.Windows.Forms.Label
    Friend WithEvents LogCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ObjCheckedListBox As System.Windows.Forms.CheckedListBox
    Friend WithEvents PNormTextBox As System.Windows.Forms.TextBox
    Friend WithEvents MolLabel As System.Windows.Forms.Label
    Friend WithEvents TempPermCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents MolweightTextBox As System.Windows.Forms.TextBox
    Friend WithEvents NutrientFunctionComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents InterPolCextComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents CextInterpolLabel As System.Windows.Forms.Label
    Friend WithEvents DamageCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ExposureWeightTextBox As System.Windows.Forms.TextBox
    Friend WithEvents DeltaDeviationODETextBox As System.Windows.Forms.TextBox
    Friend WithEvents FeinheitLabel2 As System.Windows.Forms.Label
    Friend WithEvents FeinheitLabel As System.Windows.Forms.Label
    Friend WithEvents FeinheitNumericUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumInitialsTextBox As System.Windows.Forms.TextBox
    Friend WithEvents InitialsCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents KpwButton As System.Windows.Forms.Button
    Friend WithEvents ProposeButton As System.Windows.Forms.Button
    Friend WithEvents ProposeButtonMenuStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CalhbComboBox As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents InsertToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ScriptFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InfoStudyTextBox As System.Windows.Forms.TextBox
    Friend WithEvents DiffGrowthratesCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents SeperatorCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents TKTDGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents HideCellPictureBox As System.Windows.Forms.PictureBox

    '-------------- Variablen-Definition---------------
    Dim Quelle As String
    ''' <summary>
    ''' Solver Foundation's Nelder–Mead solver; the field stays Nothing until some code assigns it.
    ''' </summary>
    Dim test As NelderMeadSolver
    ''' <summary>
    ''' VB array bounds are upper bounds, so this holds 11 strings, indices 0 to 10.
    ''' </summary>
    Dim CommentString(10) As String
    Dim NumberTreatments(30) As Integer
    Dim NumberTimePoints(120) As Integer
    ''' <summary>
    ''' 121 rows by 14 columns, 1694 doubles in all.
    ''' </summary>
    Dim TimePointMatrix(120, 13) As Double
    ''' <summary>
    ''' With one As clause after several names, each name is declared as a Double array, here both
    ''' shaped 121 × 6 × 11.
    ''' </summary>
    Dim EnvrionmentalMatrix(120, 5, 10), CleanEnvrionmentalMatrix(120, 5, 10) As Double
    ''' <summary>
    ''' Each array holds 121 × 91 × 31 = 341,341 doubles, about 2.7 MB apiece.
    ''' </summary>
    Dim DataMatrix(120, 90, 30), CleanDataMatrix(120, 90, 30) As Double
    Dim Levelstring(30, 30) As String
    Dim KontrollMaxPhotoRate(30), InitialBiomassStudy(30), ControlLimitDensity(30) As Double
    Dim TestDurations(30) As Integer
    Dim stoppen As Boolean = False
    Dim sbcalidetails As New StringBuilder
    Dim InitialsRun As Boolean

    ''' <summary>
    ''' Control fields remain Nothing until InitializeComponent has run, so code reading them must
    ''' come after this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block still calls the base Dispose if components.Dispose throws.
        Try
            ' When disposing is False (finalizer path), managed components are left alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
End Namespace
