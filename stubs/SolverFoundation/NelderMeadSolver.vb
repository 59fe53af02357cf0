' Stand-in for Microsoft Solver Foundation (not served on NuGet): only the members that the
' program calls. NelderMeadSolver.Solve minimises for real by the Nelder-Mead simplex method
' inside box bounds. The instance members of NelderMeadSolver and CompactQuasiNewtonSolver are
' used only by code that nothing calls (NeueCaliForm.NelderMeadNew, CalibrationForm1.RosenbrockTest)
' and stay plain.
Namespace Microsoft.SolverFoundation.Services
    Public Enum NonlinearResult
        Invalid = 0
        LocalOptimal = 1
        Feasible = 2
        Interrupted = 3
    End Enum

    Public Interface INonlinearSolution
        ReadOnly Property Result As NonlinearResult
        Function GetValue(vid As Integer) As Double
        Function GetSolutionValue(goalIndex As Integer) As Double
    End Interface

    Public Interface INonlinearModel
    End Interface

    ''' <summary>Values of a model's variables and rows, by their ids.</summary>
    Public Class ValuesByIndex
        Private ReadOnly values As New Dictionary(Of Integer, Double)

        Default Public Property Item(vid As Integer) As Double
            Get
                Dim v As Double
                values.TryGetValue(vid, v)
                Return v
            End Get
            Set(value As Double)
                values(vid) = value
            End Set
        End Property
    End Class
End Namespace

Namespace Microsoft.SolverFoundation.Solvers
    Public Class NelderMeadSolver
        Private Const MaxEvaluations As Integer = 20000
        Private Const Tolerance As Double = 0.0000000001
        Private variableCount As Integer

        ''' <summary>Minimises f from start, keeping each variable inside [lower, upper].</summary>
        Public Shared Function Solve(f As Func(Of Double(), Double), start As Double(), lower As Double(), upper As Double()) As Microsoft.SolverFoundation.Services.INonlinearSolution
            Dim n As Integer = start.Length
            Dim free As New List(Of Integer)
            Dim x0(n - 1) As Double
            For i As Integer = 0 To n - 1
                x0(i) = Clamp(start(i), lower(i), upper(i))
                If lower(i) < upper(i) Then free.Add(i)
            Next
            Dim m As Integer = free.Count
            Dim evaluations As Integer = 0
            Dim evaluate = Function(p As Double()) As Double
                               evaluations += 1
                               Dim v As Double = f(CType(p.Clone(), Double()))
                               If Double.IsNaN(v) Then v = Double.PositiveInfinity
                               Return v
                           End Function
            Dim simplex As New List(Of Double())
            Dim fx As New List(Of Double)
            simplex.Add(x0)
            fx.Add(evaluate(x0))
            For j As Integer = 0 To m - 1
                Dim k As Integer = free(j)
                Dim p As Double() = CType(x0.Clone(), Double())
                Dim stepSize As Double = If(x0(k) <> 0, 0.05 * x0(k), 0.00025)
                If p(k) + stepSize > upper(k) Then stepSize = -stepSize
                p(k) = Clamp(p(k) + stepSize, lower(k), upper(k))
                If p(k) = x0(k) Then p(k) = Clamp(x0(k) + 0.05 * (upper(k) - lower(k)), lower(k), upper(k))
                simplex.Add(p)
                fx.Add(evaluate(p))
            Next
            Dim result As Services.NonlinearResult = Services.NonlinearResult.LocalOptimal
            Do While m > 0
                ' Order the simplex from best to worst.
                Dim order = Enumerable.Range(0, m + 1).OrderBy(Function(i) fx(i)).ToList()
                simplex = order.Select(Function(i) simplex(i)).ToList()
                fx = order.Select(Function(i) fx(i)).ToList()
                If Math.Abs(fx(m) - fx(0)) <= Tolerance * (Math.Abs(fx(0)) + Math.Abs(fx(m))) + 1.0E-300 OrElse
                   SimplexSize(simplex, free) < Tolerance Then Exit Do
                If evaluations >= MaxEvaluations Then
                    result = Services.NonlinearResult.Interrupted
                    Exit Do
                End If
                Dim centroid(n - 1) As Double
                For i As Integer = 0 To n - 1
                    For j As Integer = 0 To m - 1
                        centroid(i) += simplex(j)(i) / m
                    Next
                Next
                Dim reflected = Toward(centroid, simplex(m), -1.0, lower, upper)
                Dim fr As Double = evaluate(reflected)
                If fr < fx(0) Then
                    Dim expanded = Toward(centroid, simplex(m), -2.0, lower, upper)
                    Dim fe As Double = evaluate(expanded)
                    If fe < fr Then
                        simplex(m) = expanded : fx(m) = fe
                    Else
                        simplex(m) = reflected : fx(m) = fr
                    End If
                ElseIf fr < fx(m - 1) Then
                    simplex(m) = reflected : fx(m) = fr
                Else
                    Dim contracted As Double()
                    If fr < fx(m) Then
                        contracted = Toward(centroid, simplex(m), -0.5, lower, upper)
                    Else
                        contracted = Toward(centroid, simplex(m), 0.5, lower, upper)
                    End If
                    Dim fc As Double = evaluate(contracted)
                    If fc < Math.Min(fr, fx(m)) Then
                        simplex(m) = contracted : fx(m) = fc
                    Else
                        ' Shrink every point toward the best one.
                        For j As Integer = 1 To m
                            simplex(j) = Toward(simplex(0), simplex(j), 0.5, lower, upper)
                            fx(j) = evaluate(simplex(j))
                        Next
                    End If
                End If
            Loop
            Dim best As Integer = fx.IndexOf(fx.Min())
            Return New Solution(simplex(best), fx(best), result)
        End Function

        ''' <summary>The point centroid + factor * (point - centroid), kept inside the bounds.</summary>
        Private Shared Function Toward(centroid As Double(), point As Double(), factor As Double, lower As Double(), upper As Double()) As Double()
            Dim p(centroid.Length - 1) As Double
            For i As Integer = 0 To p.Length - 1
                p(i) = Clamp(centroid(i) + factor * (point(i) - centroid(i)), lower(i), upper(i))
            Next
            Return p
        End Function

        Private Shared Function SimplexSize(simplex As List(Of Double()), free As List(Of Integer)) As Double
            Dim size As Double = 0
            For Each p In simplex
                For Each k In free
                    Dim scale As Double = Math.Max(Math.Abs(simplex(0)(k)), 1.0E-12)
                    size = Math.Max(size, Math.Abs(p(k) - simplex(0)(k)) / scale)
                Next
            Next
            Return size
        End Function

        Private Shared Function Clamp(v As Double, lo As Double, hi As Double) As Double
            Return Math.Min(Math.Max(v, lo), hi)
        End Function

        Public Function AddVariable(key As Object, ByRef vid As Integer) As Boolean
            variableCount += 1
            vid = variableCount
            Return True
        End Function

        ''' <summary>
        ''' SetBounds stores nothing in this stub, so bounds set on an instance have no effect,
        ''' unlike Solver Foundation, where they limit that variable's values while solving.
        ''' </summary>
        Public Sub SetBounds(vid As Integer, lower As Double, upper As Double)
        End Sub

        ''' <summary>Goal value at index 0, variables from 1 in the callers' order.</summary>
        Private Class Solution
            Implements Services.INonlinearSolution
            Private ReadOnly point As Double()
            Private ReadOnly value As Double
            Private ReadOnly code As Services.NonlinearResult

            Public Sub New(point As Double(), value As Double, code As Services.NonlinearResult)
                Me.point = point : Me.value = value : Me.code = code
            End Sub

            Public ReadOnly Property Result As Services.NonlinearResult Implements Services.INonlinearSolution.Result
                Get
                    Return code
                End Get
            End Property

            Public Function GetValue(vid As Integer) As Double Implements Services.INonlinearSolution.GetValue
                Return point(vid - 1)
            End Function

            ''' <summary>
            ''' goalIndex is ignored here: the one goal value comes back for any index, whereas
            ''' Solver Foundation gives the value of the goal with that index.
            ''' </summary>
            Public Function GetSolutionValue(goalIndex As Integer) As Double Implements Services.INonlinearSolution.GetSolutionValue
                Return value
            End Function
        End Class
    End Class

    Public Class CompactQuasiNewtonSolverParams
    End Class

    ''' <summary>Plain: only CalibrationForm1.RosenbrockTest, which nothing calls, uses it.</summary>
    Public Class CompactQuasiNewtonSolver
        Private count As Integer
        Public Property FunctionEvaluator As Func(Of Services.INonlinearModel, Integer, Services.ValuesByIndex, Boolean, Double)
        Public Property GradientEvaluator As Action(Of Services.INonlinearModel, Integer, Services.ValuesByIndex, Boolean, Services.ValuesByIndex)

        Public Function AddVariable(key As Object, ByRef vid As Integer) As Boolean
            count += 1
            vid = count
            Return True
        End Function

        Public Function AddRow(key As Object, ByRef vid As Integer) As Boolean
            count += 1
            vid = count
            Return True
        End Function

        ''' <summary>
        ''' AddGoal records nothing in this stub, unlike Solver Foundation, where it marks the row
        ''' as a goal to minimise or maximise at the given priority.
        ''' </summary>
        Public Sub AddGoal(vid As Integer, priority As Integer, minimize As Boolean)
        End Sub

        ''' <summary>
        ''' Solve returns Nothing here and runs no optimisation, unlike Solver Foundation, whose
        ''' CompactQuasiNewtonSolver minimises through FunctionEvaluator and GradientEvaluator and
        ''' returns a solution, so reading Result from what this stub returns throws a
        ''' NullReferenceException.
        ''' </summary>
        Public Function Solve(parameters As CompactQuasiNewtonSolverParams) As Services.INonlinearSolution
            Return Nothing
        End Function
    End Class
End Namespace
