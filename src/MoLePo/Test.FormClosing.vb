' When the Test form starts to close, its closing handler brings the Infoscreen form back into
' view, so the user lands on that screen again.
Imports MoLePo.GrowthFunctionsClass
Imports MoLePo.KeyMetabolicParameterClass
Imports Microsoft.Solver.Foundation.Expressions
Imports Microsoft.Solver.Foundation.Solvers
Imports Microsoft.Solver.Foundation.Services
Imports Microsoft.Solver.Foundation.Common
Imports Microsoft.Solver.Foundation.Modelling.Domain
Imports Microsoft.Solver.Foundation.Directives
Imports Microsoft.Solver.Foundation.Modelling
Imports Microsoft.Research.Science.Data
Imports Microsoft.Research.Science.Data.Imperative
Imports Microsoft.Research.Science.Data.CSV
Imports Accord.Math.Vector
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Math
Imports Microsoft.Solver.Foundation.Numerical.Ode
Imports MoLePo.Microsoft.Solver.Foundation.Numerical.Ode
Imports RDotNet
Imports System.Data.SQLite
Imports MoLePo.GidVisClass
Imports MoLePo.CorModClass

Namespace MoLePo
Partial Public Class Test
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs while the form is closing; because e.Cancel is left unset, the close always proceeds
    ''' after Infoscreen is shown.
    ''' </summary>
    Private Sub Test_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' My.Forms hands back the project's default Infoscreen instance, creating a new one if
        ' none exists or the old one was disposed.
        My.Forms.Infoscreen.Show()

    End Sub
End Class
End Namespace
