Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Math.NumericalMethods

Namespace UUBase.CoreEntities

    Public Class DiameterAndVODFitTests

        Private Shared Function TestExplosive() As Explosive
            Return New Explosive("EX", "Test explosive", 1.0, 3.7, VODParameters.ANFO_LD)
        End Function

        <Fact>
        Public Sub HoleDiameterBelowTheCriticalDiameterOrNotAboveZeroIsRefused()
            Dim explosive = TestExplosive()
            Dim critical = explosive.CriticalDiameter
            ' The critical diameter itself passes, so the limit is inclusive. Twice that diameter
            ' gives an empty message.
            Assert.True(HoleDiameterValidationObject.isValid(critical, explosive))
            Assert.Equal(String.Empty, HoleDiameterValidationObject.getErrorMessage(critical * 2, explosive, "x"))
            Assert.False(HoleDiameterValidationObject.isValid(critical * 0.9, explosive))
            ' The error message quotes the display text from the third argument in parentheses.
            Assert.Contains("(25 mm)", HoleDiameterValidationObject.getErrorMessage(critical * 0.9, explosive, "25 mm"))
            ' With no explosive only the positive check applies: 0 fails and 0.001 passes.
            Assert.False(HoleDiameterValidationObject.isValid(0, Nothing))
            Assert.True(HoleDiameterValidationObject.isValid(0.001, Nothing))
        End Sub

        <Fact>
        Public Sub VODFitMovesTheFreeTermsTowardsTheMeasuredPointsAndKeepsTheFixedOnes()
            ' Points measured on the explosive's own curve; the fit starts from other terms.
            Dim explosive = TestExplosive()
            Dim p = explosive.VODParameters
            ' The array follows the order VODFunc expects, with critical diameter and density at
            ' indices 6 and 7.
            Dim truth = {p.m_Term, p.n_Term, p.c_Term, p.Vi_Slope, p.Vi_Intercept, p.VelocityParameter, explosive.CriticalDiameter, explosive.LoadedDensity}
            ' The points lie exactly on the explosive's unclamped curve, so a good fit can bring
            ' the error close to zero.
            Dim points = {0.05, 0.08, 0.12, 0.2, 0.3}.Select(Function(d) New Point2(d, explosive.GetUnclampedVOD(d))).ToArray()
            Dim start = CType(truth.Clone(), Double())
            ' Two free terms are moved off their true values: m_Term by half again, and
            ' Vi_Intercept by 300.
            start(0) *= 1.5 : start(4) += 300
            Dim fit As New BestFit(New FittableFunctions.FittableFunction(AddressOf FittableFunctions.VODFunc), points, start)
            ' Fixed parameters 6 and 7 must come back exactly equal, not just close.
            fit.FixParameters({6, 7})
            Dim before = fit.ComputeMeanSquareError()
            Dim result = fit.Fit()
            ' The error must fall at least a hundredfold from the starting guess.
            Assert.True(fit.ComputeMeanSquareError() < before / 100)
            Assert.Equal(truth(6), result(6))
            Assert.Equal(truth(7), result(7))
        End Sub

        <Fact>
        Public Sub ExpansionCurveIsFittedFromTheBuildersStartingGuess()
            ' As the expansion expression builder fits a·exp(b·x) + c to its points, starting from 1, 1, 1.
            Dim points = Enumerable.Range(1, 10).Select(Function(i) New Point2(i, 0.2 * System.Math.Exp(0.15 * i) + 1.1)).ToArray()
            ' Analytic partial derivatives are passed in. result(1) is the exponent rate, expected
            ' near 0.15 for points built as 0.2·e^(0.15x) + 1.1 with x from 1 to 10.
            Dim fit As New BestFit(AddressOf FittableFunctions.ExponentialFunc, points, {1.0, 1.0, 1.0}, AddressOf FittableFunctions.ExponentialPartialDerivativeFunc)
            Dim result = fit.Fit()
            Assert.True(fit.ComputeMeanPercentError() < 0.01)
            Assert.Equal(0.15, result(1), 3)
        End Sub

        <Fact>
        Public Sub RedrilledCollarMovesAloneAndAChargeSectionRunsTheHolesWay()
            Dim hole = HoleFactory.NewStraightHole("H1", New Point3(0, 0, 0), New Point3(0, 0, 10), 0.05, False)
            ' Setting Collar moves only the collar, so the hole becomes 8 m long with the toe
            ' still at z = 10.
            hole.Collar = New Point3(0, 0, 2)
            Assert.Equal(8.0, hole.length(), 9)
            Assert.Equal(10.0, hole.Toe.Z, 9)
            ' CloneSection takes distances from the current collar in either order. Passing 6 and
            ' 1 gives the piece from z = 3 to z = 8, running from collar to toe.
            Dim section = hole.Polyline.CloneSection(6.0, 1.0)
            Assert.Equal(3.0, section.FirstPoint.Z, 9)
            Assert.Equal(8.0, section.LastPoint.Z, 9)
            ' Distances outside the hole are clamped to its ends, giving the full 8 m.
            Assert.Equal(8.0, hole.Polyline.CloneSection(-1.0, 20.0).length(), 9)
        End Sub

    End Class

End Namespace
