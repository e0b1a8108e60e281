Namespace Common.Core.Calculations

    ''' <summary>
    ''' The explosive's velocity of detonation against charge diameter, and the energies and
    ''' pressures that follow from it. Units are the program's base units: lengths in metres,
    ''' densities in g/cc (specific gravity), velocities in m/s, energies in MJ/kg or MJ/m³,
    ''' pressures in MPa.
    ''' </summary>
    Public NotInheritable Class ExplosiveCalculations

        Private Sub New()
        End Sub

        ''' <summary>The energy of ANFO (MJ/kg) and its density (g/cc): the reference of the relative strengths.</summary>
        Public Const ANFOThermochemicalEnergy As Double = 3.7
        Public Const ANFODensity As Double = 0.8

        ''' <summary>
        ''' The VOD of a charge of the given diameter, as the curve gives it, without limits:
        ''' the ideal velocity Vi = viSlope·density + viIntercept is approached as the diameter grows,
        ''' VOD = Vi·(1 − (1 − p)·exp(−m·s)), s = sign(d − dc)·(|d − dc| / c)^n, so that at the critical
        ''' diameter dc the VOD is p·Vi (p the velocity parameter) and below it falls further.
        ''' </summary>
        Public Shared Function CalculateVODUnclamped(diameter As Double, criticalDiameter As Double, density As Double,
                                                     m As Double, n As Double, c As Double,
                                                     viSlope As Double, viIntercept As Double, velocityParameter As Double) As Double
            Dim vi As Double = viSlope * density + viIntercept
            Dim scale As Double = If(c > 0, c, 1.0)
            Dim x As Double = diameter - criticalDiameter
            Dim s As Double = System.Math.Sign(x) * System.Math.Pow(System.Math.Abs(x) / scale, If(n > 0, n, 1.0))
            Return vi * (1 - (1 - velocityParameter) * System.Math.Exp(-m * s))
        End Function

        ''' <summary>The share of the explosive's energy released at a VOD: (VOD / ideal VOD)², between 0 and 1.</summary>
        Public Shared Function CalculateReactionExtent(velocity As Double, idealVelocity As Double) As Double
            If Not (idealVelocity > 0) OrElse Double.IsNaN(velocity) Then Return Double.NaN
            Dim ratio = velocity / idealVelocity
            Return System.Math.Max(0.0, System.Math.Min(1.0, ratio * ratio))
        End Function

        ''' <summary>Detonation pressure (MPa) of a density (g/cc) and VOD (m/s): ρ·D²/4.</summary>
        Public Shared Function CalculateDetonationPressure(density As Double, velocity As Double) As Double
            Return density * 1000.0 * velocity * velocity / 4.0 / 1000000.0
        End Function

    End Class

End Namespace
