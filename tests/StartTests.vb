Imports Lemna

''' <summary>The start form opens each screen as the program does.</summary>
Public Class StartTests

    ''' <summary>
    ''' Each screen is the shared default instance in My.MyProject.Forms, so the checks below read
    ''' the same Test and PredForm that the start buttons opened.
    ''' </summary>
    <Fact>
    Public Sub InfoscreenButtonsOpenTheirScreens()
        Dim start = My.MyProject.Forms.Infoscreen
        start.Show()
        start.CalibrationButton.PerformClick()
        Assert.Equal("Calibration", My.MyProject.Forms.Test.Text)
        Assert.True(My.MyProject.Forms.Test.Visible)
        ' Opening a screen hides the start form and closing that screen shows it again; the
        ' Verification and Application steps rely on it being visible.
        Assert.False(start.Visible)
        My.MyProject.Forms.Test.Close()
        Assert.True(start.Visible)

        start.VerificationButton.PerformClick()
        Assert.Equal("Verification", My.MyProject.Forms.Test.Text)
        My.MyProject.Forms.Test.Close()

        start.ApplicationButton.PerformClick()
        Assert.True(My.MyProject.Forms.PredForm.Visible)
        My.MyProject.Forms.PredForm.Close()
        Assert.True(start.Visible)
    End Sub

End Class
