' Brings the Infoscreen form back into view whenever the Test form starts closing.
Imports Microsoft.SolverFoundation.Solvers
Imports Microsoft.SolverFoundation.Services
Imports System.Math
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Data.OleDb

Namespace Lemna
Partial Public Class Test
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' This handler leaves e.Cancel unset, so it never stops the close itself.
    ''' </summary>
    Private Sub Test_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Infoscreen.Show()
    End Sub

End Class
End Namespace
