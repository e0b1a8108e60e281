Imports UUBase.Common.Core.Calculations
Imports UUBase.Common.Math.Geometry

Namespace Common.Math.NumericalMethods

    ''' <summary>The functions a BestFit can fit to points: y = f(x, parameters).</summary>
    Public NotInheritable Class FittableFunctions

        Private Sub New()
        End Sub

        Public Delegate Function FittableFunction(x As Double, parameters As Double()) As Double

        ''' <summary>The partial derivatives of a fittable function by each of its parameters at x.</summary>
        Public Delegate Function PartialDerivatives(x As Double, parameters As Double()) As Double()

        ''' <summary>a·exp(b·x) + c, the parameters being a, b and c (the expansion factor against the vertical column length).</summary>
        Public Shared Function ExponentialFunc(x As Double, parameters As Double()) As Double
            Return parameters(0) * System.Math.Exp(parameters(1) * x) + parameters(2)
        End Function

        ''' <summary>The partial derivatives of ExponentialFunc by a, b and c.</summary>
        Public Shared Function ExponentialPartialDerivativeFunc(x As Double, parameters As Double()) As Double()
            Dim e = System.Math.Exp(parameters(1) * x)
            Return {e, parameters(0) * x * e, 1.0}
        End Function

        ''' <summary>
        ''' The VOD (m/s) of a charge of diameter x (m) on the explosive's curve. The parameters are m, n, c,
        ''' Vi slope, Vi intercept, velocity parameter, critical diameter (m) and loaded density (g/cc), in that order.
        ''' </summary>
        Public Shared Function VODFunc(x As Double, parameters As Double()) As Double
            Return ExplosiveCalculations.CalculateVODUnclamped(x, parameters(6), parameters(7), parameters(0), parameters(1), parameters(2),
                                                               parameters(3), parameters(4), parameters(5))
        End Function

    End Class

    ''' <summary>
    ''' A least-squares fit of a function's parameters to points (X the argument, Y the value): the parameters
    ''' that are not fixed are varied from their initial values until the mean square error of the points stops
    ''' falling: by damped Gauss-Newton steps (Levenberg-Marquardt) where the partial derivatives are given,
    ''' else by the downhill simplex.
    ''' </summary>
    Public Class BestFit

        Private ReadOnly _function As FittableFunctions.FittableFunction
        Private ReadOnly _points As Point2()
        Private _parameters As Double()
        Private _fixed As New HashSet(Of Integer)
        Private ReadOnly _derivatives As FittableFunctions.PartialDerivatives

        Public Sub New(func As FittableFunctions.FittableFunction, points As Point2(), initialParameters As Double())
            _function = func
            _points = If(points, New Point2() {})
            _parameters = CType(initialParameters.Clone(), Double())
        End Sub

        Public Sub New(func As FittableFunctions.FittableFunction, points As Point2(), initialParameters As Double(), derivatives As FittableFunctions.PartialDerivatives)
            Me.New(func, points, initialParameters)
            _derivatives = derivatives
        End Sub

        ''' <summary>The mean of the points' errors as a percentage of their values (points of value 0 left out).</summary>
        Public Function ComputeMeanPercentError() As Double
            Dim errors = _points.Where(Function(p) p.Y <> 0).Select(Function(p) System.Math.Abs((_function(p.X, _parameters) - p.Y) / p.Y) * 100).ToList()
            Return If(errors.Count = 0, 0, errors.Average())
        End Function

        ''' <summary>The parameters at these indices keep their values in the fit.</summary>
        Public Sub FixParameters(indices As Integer())
            _fixed = New HashSet(Of Integer)(indices)
        End Sub

        ''' <summary>The mean square error of the points with the current parameters (infinite where the function fails).</summary>
        Public Function ComputeMeanSquareError() As Double
            Return MeanSquareError(_parameters)
        End Function

        Private Function MeanSquareError(parameters As Double()) As Double
            If _points.Length = 0 Then Return 0
            Dim sum = 0.0
            For Each p In _points
                Dim r = _function(p.X, parameters) - p.Y
                If Double.IsNaN(r) OrElse Double.IsInfinity(r) Then Return Double.PositiveInfinity
                sum += r * r
            Next
            Return sum / _points.Length
        End Function

        ''' <summary>Levenberg-Marquardt steps on the free parameters from their current values.</summary>
        Private Function DampedLeastSquares(free As Integer(), cost As Func(Of Double(), Double), full As Func(Of Double(), Double())) As Double()
            Dim n = free.Length
            Dim v = free.Select(Function(i) _parameters(i)).ToArray()
            Dim current = cost(v)
            Dim lambda = 0.001
            For iteration = 1 To 1000
                ' The normal equations (JᵀJ + λ·diag(JᵀJ))·δ = Jᵀr of the residuals r = y − f.
                Dim jtj(n - 1, n - 1) As Double
                Dim jtr(n - 1) As Double
                Dim all = full(v)
                For Each p In _points
                    Dim r = p.Y - _function(p.X, all)
                    Dim d = _derivatives(p.X, all)
                    For a = 0 To n - 1
                        jtr(a) += d(free(a)) * r
                        For b = 0 To n - 1
                            jtj(a, b) += d(free(a)) * d(free(b))
                        Next
                    Next
                Next
                Dim improved = False
                While lambda < 10000000000.0
                    Dim m(n - 1, n - 1) As Double
                    For a = 0 To n - 1
                        For b = 0 To n - 1
                            m(a, b) = jtj(a, b)
                        Next
                        m(a, a) += lambda * If(jtj(a, a) > 0, jtj(a, a), 1)
                    Next
                    Dim delta = Solve(m, CType(jtr.Clone(), Double()))
                    If delta IsNot Nothing Then
                        Dim trial = v.Select(Function(x, k) x + delta(k)).ToArray()
                        Dim trialCost = cost(trial)
                        If trialCost < current Then
                            improved = Double.IsInfinity(current) OrElse current - trialCost > 0.000000000001 * current
                            v = trial : current = trialCost : lambda /= 10
                            Exit While
                        End If
                    End If
                    lambda *= 10
                End While
                If Not improved Then Exit For
            Next
            Return v
        End Function

        ''' <summary>The solution of m·x = b (Gaussian elimination with partial pivoting); Nothing when m is singular.</summary>
        Private Shared Function Solve(m As Double(,), b As Double()) As Double()
            Dim n = b.Length
            For c = 0 To n - 1
                Dim pivot = Enumerable.Range(c, n - c).OrderByDescending(Function(r) System.Math.Abs(m(r, c))).First()
                If System.Math.Abs(m(pivot, c)) < 1.0E-300 Then Return Nothing
                For k = 0 To n - 1
                    Dim t = m(c, k) : m(c, k) = m(pivot, k) : m(pivot, k) = t
                Next
                Dim tb = b(c) : b(c) = b(pivot) : b(pivot) = tb
                For r = c + 1 To n - 1
                    Dim f = m(r, c) / m(c, c)
                    For k = c To n - 1
                        m(r, k) -= f * m(c, k)
                    Next
                    b(r) -= f * b(c)
                Next
            Next
            Dim x(n - 1) As Double
            For r = n - 1 To 0 Step -1
                Dim sum = b(r)
                For k = r + 1 To n - 1
                    sum -= m(r, k) * x(k)
                Next
                x(r) = sum / m(r, r)
            Next
            Return x
        End Function

        ''' <summary>Fits the free parameters and returns all of them (the fixed ones as they were); they become the current ones.</summary>
        Public Function Fit() As List(Of Double)
            Dim free = Enumerable.Range(0, _parameters.Length).Where(Function(i) Not _fixed.Contains(i)).ToArray()
            If free.Length = 0 OrElse _points.Length = 0 Then Return _parameters.ToList()
            Dim n = free.Length
            Dim full = Function(v As Double()) As Double()
                           Dim all = CType(_parameters.Clone(), Double())
                           For k = 0 To n - 1
                               all(free(k)) = v(k)
                           Next
                           Return all
                       End Function
            Dim cost = Function(v As Double()) MeanSquareError(full(v))
            If _derivatives IsNot Nothing Then
                _parameters = full(DampedLeastSquares(free, cost, full))
                Return _parameters.ToList()
            End If

            ' The starting simplex: the initial values and, for each, one vertex with that value moved by 5 %.
            Dim simplex As New List(Of Double())
            Dim start = free.Select(Function(i) _parameters(i)).ToArray()
            simplex.Add(start)
            For k = 0 To n - 1
                Dim v = CType(start.Clone(), Double())
                v(k) = If(v(k) <> 0, v(k) * 1.05, 0.00025)
                simplex.Add(v)
            Next
            Dim costs = simplex.Select(Function(v) cost(v)).ToList()

            For iteration = 1 To 400 * n
                Dim order = Enumerable.Range(0, n + 1).OrderBy(Function(i) costs(i)).ToList()
                simplex = order.Select(Function(i) simplex(i)).ToList()
                costs = order.Select(Function(i) costs(i)).ToList()
                If System.Math.Abs(costs(n) - costs(0)) <= 0.0000000001 * (System.Math.Abs(costs(0)) + 0.0000000001) Then Exit For

                Dim centroid(n - 1) As Double
                For j = 0 To n - 1
                    For k = 0 To n - 1
                        centroid(k) += simplex(j)(k) / n
                    Next
                Next
                Dim along = Function(t As Double) Enumerable.Range(0, n).Select(Function(k) centroid(k) + t * (simplex(n)(k) - centroid(k))).ToArray()

                Dim reflected = along(-1)
                Dim reflectedCost = cost(reflected)
                If reflectedCost < costs(0) Then
                    Dim expanded = along(-2)
                    Dim expandedCost = cost(expanded)
                    If expandedCost < reflectedCost Then
                        simplex(n) = expanded : costs(n) = expandedCost
                    Else
                        simplex(n) = reflected : costs(n) = reflectedCost
                    End If
                ElseIf reflectedCost < costs(n - 1) Then
                    simplex(n) = reflected : costs(n) = reflectedCost
                Else
                    Dim contracted = If(reflectedCost < costs(n), along(-0.5), along(0.5))
                    Dim contractedCost = cost(contracted)
                    If contractedCost < System.Math.Min(reflectedCost, costs(n)) Then
                        simplex(n) = contracted : costs(n) = contractedCost
                    Else
                        ' Shrink towards the best vertex.
                        For j = 1 To n
                            simplex(j) = Enumerable.Range(0, n).Select(Function(k) simplex(0)(k) + 0.5 * (simplex(j)(k) - simplex(0)(k))).ToArray()
                            costs(j) = cost(simplex(j))
                        Next
                    End If
                End If
            Next

            Dim best = Enumerable.Range(0, n + 1).OrderBy(Function(i) costs(i)).First()
            _parameters = full(simplex(best))
            Return _parameters.ToList()
        End Function

    End Class

End Namespace
