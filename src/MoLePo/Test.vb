' Designer-generated part of a Windows Forms class: it releases the designer's component container
' on disposal and declares the form's event-bound controls. It also holds fixed-size arrays and a
' few flags as per-instance state for other members of the class. The constructor builds the
' controls through InitializeComponent before any of these fields are used from the form.
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.ComponentModel
Imports System.Windows.Forms.DataVisualization
Imports Microsoft.Win32
Imports Microsoft.SolverFoundation.Common
Imports Microsoft.SolverFoundation.Services
Imports Microsoft.SolverFoundation.Solvers
Imports System.Data.SQLite
Imports RDotNet
Imports RDotNet.NativeLibrary
Imports System.Windows.Shell


Namespace MoLePo
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Test
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Form disposal run even if disposing the component
        ' container throws.
        Try
            ' When disposing is False, managed components are not touched and only the base class
            ' cleanup runs.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses elsewhere in the class attach to these controls' events, and
    ''' rebinds them whenever a field is reassigned.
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

    ''' <summary>
    ''' Solver Foundation's derivative-free Nelder–Mead solver type; this field is declared but not
    ''' initialized here.
    ''' </summary>
    Dim test As NelderMeadSolver
    ''' <summary>
    ''' Visual Basic array bounds are inclusive upper indices, so CommentString(10) holds 11
    ''' strings, indexed 0 to 10.
    ''' </summary>
    Dim CommentString(10) As System.String
    Dim NumberTreatments(30) As Integer
    Dim NumberTimePoints(120) As Integer
    Dim TimePointMatrix(120, 13) As Double
    ''' <summary>
    ''' Holds 121 × 6 × 11 = 7,986 doubles; the Clean copy below has the same shape.
    ''' </summary>
    Dim EnvrionmentalMatrix(120, 5, 10) As Double
    Dim CleanEnvrionmentalMatrix(120, 5, 10) As Double
    ''' <summary>
    ''' Holds 121 × 91 × 31 = 341,341 doubles, about 2.7 MB, allocated per form instance;
    ''' CleanDataMatrix doubles that.
    ''' </summary>
    Dim DataMatrix(120, 90, 30) As Double
    Dim CleanDataMatrix(120, 90, 30) As Double
    Dim Levelstring(30, 30) As System.String
    Dim KontrollMaxPhotoRate(30) As Double
    Dim InitialBiomassStudy(30) As Double
    Dim ControlLimitDensity(30) As Double
    Dim TestDurations(30) As Integer
    ''' <summary>
    ''' Field initializers such as this one and the StringBuilder run before the constructor body,
    ''' so both are set before InitializeComponent.
    ''' </summary>
    Dim stoppen As Boolean = False
    Dim sbcalidetails As New Text.StringBuilder
    Dim InitialsRun As Boolean

    ''' <summary>
    ''' InitializeComponent must run first so the WithEvents fields reference live controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
End Namespace
