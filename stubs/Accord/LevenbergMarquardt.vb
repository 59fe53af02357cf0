' Stand-in for the Accord.NET library (not served on NuGet). Only Test.TestAccordOptimization,
' which nothing calls, creates this class: it compiles and holds nothing more.
Namespace Accord.Math.Optimization
    Public Class LevenbergMarquardt
        Public Sub New(numberOfParameters As Integer)
        End Sub
    End Class
End Namespace
