' Stand-in for Microsoft Solver Foundation, which no registry serves: only the members that
' MainForm.NelderMeadFit and Module1 call. The Nelder-Mead search is MathNet.Numerics'
' NelderMeadSimplex; every trial point is clamped into [lower, upper], so a parameter with equal
' bounds stays fixed.
Imports MathNet.Numerics.LinearAlgebra
Imports MathNet.Numerics.Optimization

Namespace Global.Microsoft.SolverFoundation.Services

    Public Interface INonlinearSolution
        ReadOnly Property Result As ExitCondition
        ''' <summary>The objective value; the only goal has index 0.</summary>
        Function GetSolutionValue(goalIndex As Integer) As Double
        ''' <summary>Variable vid (1 to n) in the order of the starting point.</summary>
        Function GetValue(vid As Integer) As Double
    End Interface

End Namespace

Namespace Global.Microsoft.SolverFoundation.Solvers

    Public Class NelderMeadSolver
        Implements Services.INonlinearSolution

        Private ReadOnly Minimum As MinimizationResult
        Private ReadOnly Point() As Double

        Private Sub New(minimum As MinimizationResult, point() As Double)
            Me.Minimum = minimum
            Me.Point = point
        End Sub

        Public Shared Function Solve(f As Func(Of Double(), Double), start() As Double, lower() As Double, upper() As Double) As Services.INonlinearSolution
            Dim clamp = Function(x As Vector(Of Double)) Enumerable.Range(0, x.Count).Select(Function(i) Math.Min(Math.Max(x(i), lower(i)), upper(i))).ToArray()
            Dim objective = ObjectiveFunction.Value(Function(x) f(clamp(x)))
            ' The first simplex reaches a tenth of each start value, or of the range where the start is 0.
            Dim perturbation = Vector(Of Double).Build.Dense(start.Length, Function(i) 0.1 * If(start(i) = 0, upper(i) - lower(i), Math.Abs(start(i))))
            Dim result = NelderMeadSimplex.Minimum(objective, Vector(Of Double).Build.DenseOfArray(start), perturbation, 0.00000001, 100000)
            Return New NelderMeadSolver(result, clamp(result.MinimizingPoint))
        End Function

        Public ReadOnly Property Result As ExitCondition Implements Services.INonlinearSolution.Result
            Get
                Return Minimum.ReasonForExit
            End Get
        End Property

        Public Function GetSolutionValue(goalIndex As Integer) As Double Implements Services.INonlinearSolution.GetSolutionValue
            Return Minimum.FunctionInfoAtMinimum.Value
        End Function

        Public Function GetValue(vid As Integer) As Double Implements Services.INonlinearSolution.GetValue
            Return Point(vid - 1)
        End Function

    End Class

End Namespace
