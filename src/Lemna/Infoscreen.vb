Imports Lemna

''' <summary>
''' The start form. Each button opens one screen and hides this form; the screens show it again
''' when they close.
''' </summary>
Public Class Infoscreen

    Private Sub Infoscreen_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ApplicationTitle.Text = My.Application.Info.Title
        Version.Text = "Version " & My.Application.Info.Version.ToString(2)
        Copyright.Text = My.Application.Info.Copyright
    End Sub

    Private Sub CalibrationButton_Click(sender As Object, e As EventArgs) Handles CalibrationButton.Click
        CalibrationButtonClick = True
        ValidationButtonClick = False
        My.Forms.Test.Show()
        Me.Hide()
    End Sub

    Private Sub VerificationButton_Click(sender As Object, e As EventArgs) Handles VerificationButton.Click
        CalibrationButtonClick = False
        ValidationButtonClick = True
        My.Forms.Test.Show()
        Me.Hide()
    End Sub

    Private Sub ApplicationButton_Click(sender As Object, e As EventArgs) Handles ApplicationButton.Click
        ' Test closed by its window's close box keeps its mode; Calculate Kappa needs neither.
        CalibrationButtonClick = False
        ValidationButtonClick = False
        My.Forms.PredForm.Show()
        Me.Hide()
    End Sub

    Private Sub CalibrationForm1Button_Click(sender As Object, e As EventArgs) Handles CalibrationForm1Button.Click
        ' The older screens use none of Test's studies, nor its modes (left set by its close box).
        NumberStudies = 0
        CalibrationButtonClick = False
        ValidationButtonClick = False
        My.Forms.CalibrationForm1.Show()
        Me.Hide()
    End Sub

    Private Sub ValidationForm1Button_Click(sender As Object, e As EventArgs) Handles ValidationForm1Button.Click
        ' As for Calibration (old).
        NumberStudies = 0
        CalibrationButtonClick = False
        ValidationButtonClick = False
        My.Forms.ValidationForm1.Show()
        Me.Hide()
    End Sub

    Private Sub PredictionFormButton_Click(sender As Object, e As EventArgs) Handles PredictionFormButton.Click
        My.Forms.PredictionForm.Show()
        Me.Hide()
    End Sub

End Class
