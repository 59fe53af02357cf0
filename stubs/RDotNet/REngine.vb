' Stand-in for the R.NET library (not served on NuGet). Only Test.UsingRdotNEt, which nothing
' calls, uses REngine: it compiles and has no R behind it.
Namespace RDotNet
    Public Class REngine
        Implements IDisposable

        Public Shared Function CreateInstance(id As String, dll As String) As REngine
            Return New REngine()
        End Function

        Public Sub Initialize(parameter As Object, device As Object)
        End Sub

        Public Function Evaluate(statement As String) As Object
            Throw New NotSupportedException("R is not available.")
        End Function

        Public Sub Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class
End Namespace
