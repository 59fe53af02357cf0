<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Infoscreen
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ApplicationTitle = New System.Windows.Forms.Label()
        Me.Version = New System.Windows.Forms.Label()
        Me.Copyright = New System.Windows.Forms.Label()
        Me.CalibrationButton = New System.Windows.Forms.Button()
        Me.VerificationButton = New System.Windows.Forms.Button()
        Me.ApplicationButton = New System.Windows.Forms.Button()
        Me.CalibrationForm1Button = New System.Windows.Forms.Button()
        Me.ValidationForm1Button = New System.Windows.Forms.Button()
        Me.PredictionFormButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'ApplicationTitle
        '
        Me.ApplicationTitle.Font = New System.Drawing.Font("Arial", 16.0!, System.Drawing.FontStyle.Bold)
        Me.ApplicationTitle.Location = New System.Drawing.Point(12, 12)
        Me.ApplicationTitle.Name = "ApplicationTitle"
        Me.ApplicationTitle.Size = New System.Drawing.Size(460, 30)
        Me.ApplicationTitle.Text = "TK-TD Model of Lemna Populations"
        '
        'Version
        '
        Me.Version.Location = New System.Drawing.Point(12, 48)
        Me.Version.Name = "Version"
        Me.Version.Size = New System.Drawing.Size(460, 20)
        Me.Version.Text = "Version 1.0"
        '
        'Copyright
        '
        Me.Copyright.Location = New System.Drawing.Point(12, 72)
        Me.Copyright.Name = "Copyright"
        Me.Copyright.Size = New System.Drawing.Size(460, 20)
        Me.Copyright.Text = "Copyright"
        '
        'CalibrationButton
        '
        Me.CalibrationButton.Location = New System.Drawing.Point(12, 110)
        Me.CalibrationButton.Name = "CalibrationButton"
        Me.CalibrationButton.Size = New System.Drawing.Size(150, 40)
        Me.CalibrationButton.Text = "Calibration"
        '
        'VerificationButton
        '
        Me.VerificationButton.Location = New System.Drawing.Point(167, 110)
        Me.VerificationButton.Name = "VerificationButton"
        Me.VerificationButton.Size = New System.Drawing.Size(150, 40)
        Me.VerificationButton.Text = "Verification"
        '
        'ApplicationButton
        '
        Me.ApplicationButton.Location = New System.Drawing.Point(322, 110)
        Me.ApplicationButton.Name = "ApplicationButton"
        Me.ApplicationButton.Size = New System.Drawing.Size(150, 40)
        Me.ApplicationButton.Text = "Application"
        '
        'CalibrationForm1Button
        '
        Me.CalibrationForm1Button.Location = New System.Drawing.Point(12, 160)
        Me.CalibrationForm1Button.Name = "CalibrationForm1Button"
        Me.CalibrationForm1Button.Size = New System.Drawing.Size(150, 30)
        Me.CalibrationForm1Button.Text = "Calibration (old)"
        '
        'ValidationForm1Button
        '
        Me.ValidationForm1Button.Location = New System.Drawing.Point(167, 160)
        Me.ValidationForm1Button.Name = "ValidationForm1Button"
        Me.ValidationForm1Button.Size = New System.Drawing.Size(150, 30)
        Me.ValidationForm1Button.Text = "Validation (old)"
        '
        'PredictionFormButton
        '
        Me.PredictionFormButton.Location = New System.Drawing.Point(322, 160)
        Me.PredictionFormButton.Name = "PredictionFormButton"
        Me.PredictionFormButton.Size = New System.Drawing.Size(150, 30)
        Me.PredictionFormButton.Text = "Prediction (old)"
        '
        'Infoscreen
        '
        Me.ClientSize = New System.Drawing.Size(484, 202)
        Me.Controls.Add(Me.ApplicationTitle)
        Me.Controls.Add(Me.Version)
        Me.Controls.Add(Me.Copyright)
        Me.Controls.Add(Me.CalibrationButton)
        Me.Controls.Add(Me.VerificationButton)
        Me.Controls.Add(Me.ApplicationButton)
        Me.Controls.Add(Me.CalibrationForm1Button)
        Me.Controls.Add(Me.ValidationForm1Button)
        Me.Controls.Add(Me.PredictionFormButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "Infoscreen"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "TK-TD Model of Lemna Populations"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ApplicationTitle As System.Windows.Forms.Label
    Friend WithEvents Version As System.Windows.Forms.Label
    Friend WithEvents Copyright As System.Windows.Forms.Label
    Friend WithEvents CalibrationButton As System.Windows.Forms.Button
    Friend WithEvents VerificationButton As System.Windows.Forms.Button
    Friend WithEvents ApplicationButton As System.Windows.Forms.Button
    Friend WithEvents CalibrationForm1Button As System.Windows.Forms.Button
    Friend WithEvents ValidationForm1Button As System.Windows.Forms.Button
    Friend WithEvents PredictionFormButton As System.Windows.Forms.Button
End Class
