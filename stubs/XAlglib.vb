' Stand-in for the ALGLIB members that MainForm.AlgLibFit calls, which no registry serves: a
' bounded Levenberg-Marquardt fit of m residuals. The fit is MathNet.Numerics'
' LevenbergMarquardtMinimizer; every trial point is clamped into the bounds, and a parameter with
' equal bounds is held fixed.
Imports MathNet.Numerics.LinearAlgebra
Imports MathNet.Numerics.Optimization

''' <summary>
''' The stub ignores diffstep: ALGLIB's minlmcreatev uses it as the step of its numerical Jacobian,
''' while the MathNet minimizer used here forms the Jacobian its own way.
''' </summary>
Public Class XAlglib

    Public Delegate Sub ndimensional_fvec(arg() As Double, fi() As Double, obj As Object)
    Public Delegate Sub ndimensional_rep(arg() As Double, func As Double, obj As Object)

    Public Class minlmstate
        Public csobj As New minlmstateshell
    End Class

    Public Class minlmstateshell
        ''' <summary>Sum of the squared residuals at the last point.</summary>
        Public f As Double
        Public innerobj As New minlmsettings
    End Class

    Public Class minlmsettings
        Public m As Integer
        Public x(), bndl(), bndu() As Double
        Public epsg, epsf, epsx As Double
        Public maxits, iterationscount, terminationtype As Integer
    End Class

    Public Class minlmreport
        Public iterationscount As Integer
        Public terminationtype As Integer
    End Class

    Public Shared Sub minlmcreatev(m As Integer, x() As Double, diffstep As Double, ByRef state As minlmstate)
        state = New minlmstate
        With state.csobj.innerobj
            .m = m
            .x = CType(x.Clone(), Double())
            .bndl = x.Select(Function(v) Double.NegativeInfinity).ToArray()
            .bndu = x.Select(Function(v) Double.PositiveInfinity).ToArray()
        End With
    End Sub

    Public Shared Sub minlmsetbc(state As minlmstate, bndl() As Double, bndu() As Double)
        state.csobj.innerobj.bndl = CType(bndl.Clone(), Double())
        state.csobj.innerobj.bndu = CType(bndu.Clone(), Double())
    End Sub

    ''' <summary>Zero for a tolerance or for maxits chooses the default.</summary>
    Public Shared Sub minlmsetcond(state As minlmstate, epsg As Double, epsf As Double, epsx As Double, maxits As Integer)
        With state.csobj.innerobj
            .epsg = If(epsg > 0, epsg, 0.0000000001)
            .epsf = If(epsf > 0, epsf, 0.0000000001)
            .epsx = If(epsx > 0, epsx, 0.0000000001)
            .maxits = If(maxits > 0, maxits, 1000)
        End With
    End Sub

    Public Shared Sub minlmoptimize(state As minlmstate, fvec As ndimensional_fvec, rep As ndimensional_rep, obj As Object)
        Dim s = state.csobj.innerobj
        Dim n = s.x.Length
        If Enumerable.Range(0, n).Any(Function(i) s.bndl(i) > s.bndu(i)) Then
            s.terminationtype = -3
            Exit Sub
        End If
        Dim clamp = Function(p As Vector(Of Double)) Enumerable.Range(0, n).Select(Function(i) Math.Min(Math.Max(p(i), s.bndl(i)), s.bndu(i))).ToArray()
        Dim fi(s.m - 1) As Double
        Dim residuals = Function(p As Vector(Of Double), t As Vector(Of Double)) As Vector(Of Double)
                            fvec(clamp(p), fi, obj)
                            Return Vector(Of Double).Build.DenseOfArray(fi)
                        End Function
        Dim zeros = Vector(Of Double).Build.Dense(s.m)
        Dim model = ObjectiveFunction.NonlinearModel(residuals, zeros, zeros)
        Dim isFixed = Enumerable.Range(0, n).Select(Function(i) s.bndl(i) = s.bndu(i)).ToList()
        Dim fit = New LevenbergMarquardtMinimizer(0.001, s.epsg, s.epsx, s.epsf, s.maxits).FindMinimum(model, Vector(Of Double).Build.DenseOfArray(clamp(Vector(Of Double).Build.DenseOfArray(s.x))), Nothing, Nothing, Nothing, isFixed)
        s.x = clamp(fit.MinimizingPoint)
        s.iterationscount = fit.Iterations
        Select Case fit.ReasonForExit
            Case ExitCondition.InvalidValues
                s.terminationtype = -8
            Case ExitCondition.ExceedIterations
                s.terminationtype = 5
            Case ExitCondition.LackOfProgress
                s.terminationtype = 7
            Case ExitCondition.RelativeGradient, ExitCondition.AbsoluteGradient
                s.terminationtype = 4
            Case ExitCondition.RelativePoints
                s.terminationtype = 2
            Case Else
                s.terminationtype = 1
        End Select
        ' The last evaluation leaves the caller's model at the answer.
        fvec(s.x, fi, obj)
        state.csobj.f = fi.Sum(Function(v) v * v)
    End Sub

    Public Shared Sub minlmresults(state As minlmstate, ByRef x() As Double, ByRef rep As minlmreport)
        x = CType(state.csobj.innerobj.x.Clone(), Double())
        rep = New minlmreport With {.iterationscount = state.csobj.innerobj.iterationscount, .terminationtype = state.csobj.innerobj.terminationtype}
    End Sub

End Class
