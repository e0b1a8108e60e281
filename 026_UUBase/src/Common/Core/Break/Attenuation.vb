Imports UUBase.Common.Math.Geometry

Namespace Common.Core.Break

    ''' <summary>
    ''' A stress attenuation curve: the peak stress (MPa) at a scaled distance SD from a charge,
    ''' K·SD^-B (B the attenuation slope, above zero as the program's slopes are). SDBoreholeWall and FreeFace are the scaled distances of the hole's wall
    ''' and of the free face, FreeFaceStress the stress reaching the free face.
    ''' </summary>
    Public Class AttenuationCurve

        Public Sub New()
        End Sub

        Public Sub New(kValue As Double, bValue As Double, sdBoreholeWall As Double, freeFace As Double)
            Me.KValue = kValue
            Me.BValue = bValue
            Me.SDBoreholeWall = sdBoreholeWall
            Me.FreeFace = freeFace
        End Sub

        Public Property KValue As Double
        Public Property BValue As Double
        Public Property SDBoreholeWall As Double = Double.NaN
        Public Property FreeFace As Double = Double.NaN

        ''' <summary>The stress at the scaled distance (MPa).</summary>
        Public Function getStressAt(scaledDistance As Double) As Double
            If Not (scaledDistance > 0) Then Return Double.NaN
            Return KValue * System.Math.Pow(scaledDistance, -BValue)
        End Function

        ''' <summary>The stress at the scaled distance in pascals.</summary>
        Public Function getPaStressAt(scaledDistance As Double) As Double
            Return getStressAt(scaledDistance) * 1000000.0
        End Function

        ''' <summary>The scaled distance at which the stress falls to the given stress (MPa); NaN when it never does.</summary>
        Public Function getScaledDistanceAt(stress As Double) As Double
            If Not (stress > 0) OrElse Not (KValue > 0) OrElse BValue <= 0 Then Return Double.NaN
            Return System.Math.Pow(stress / KValue, -1 / BValue)
        End Function

        Public ReadOnly Property FreeFaceStress As Double
            Get
                Return getStressAt(FreeFace)
            End Get
        End Property

    End Class

    ''' <summary>
    ''' The direct stress wave from a charge (DefaultCurve) and the wave the free face reflects
    ''' (ReflectionCurve: the same attenuation, counted on past the free face), and where each meets
    ''' the rock's strengths: *Intersect are the scaled distances from the charge out to which the
    ''' direct wave exceeds a strength, *IntersectFromFreeFace the scaled depths behind the free face
    ''' to which the reflected wave does.
    ''' </summary>
    Public Class AttenuationReflectionLine

        Public Property NameTag As String = String.Empty
        Public Property DefaultCurve As New AttenuationCurve()
        Public Property ReflectionCurve As New AttenuationCurve()
        Public Property DataPoints As New List(Of Point3)
        Public Property ExcludedDataPoints As New List(Of Point3)

        ''' <summary>The rock whose strengths the curves are met with; no intersections without one.</summary>
        Public Property Rock As Rock

        ''' <summary>The scaled distances of the free face by charge weight and by charge energy.</summary>
        Public Property SDReflectionPointWeight As Double = Double.NaN
        Public Property SDReflectionPointEnergy As Double = Double.NaN

        Private Function Intersect(strength As Func(Of Rock, Double)) As Double
            If Rock Is Nothing Then Return Double.NaN
            Return DefaultCurve.getScaledDistanceAt(strength(Rock))
        End Function

        Private Function IntersectFromFreeFace(strength As Func(Of Rock, Double)) As Double
            If Rock Is Nothing Then Return Double.NaN
            Dim reach = ReflectionCurve.getScaledDistanceAt(strength(Rock))
            If Double.IsNaN(reach) OrElse Double.IsNaN(ReflectionCurve.FreeFace) Then Return Double.NaN
            Return System.Math.Max(0.0, reach - ReflectionCurve.FreeFace)
        End Function

        Public ReadOnly Property STSIntersect As Double
            Get
                Return Intersect(Function(r) r.StaticTensileStrength)
            End Get
        End Property

        Public ReadOnly Property SCSIntersect As Double
            Get
                Return Intersect(Function(r) r.StaticCompressiveStrength)
            End Get
        End Property

        Public ReadOnly Property DTSIntersect As Double
            Get
                Return Intersect(Function(r) r.DynamicTensileStrength)
            End Get
        End Property

        Public ReadOnly Property DCSIntersect As Double
            Get
                Return Intersect(Function(r) r.DynamicCompressiveStrength)
            End Get
        End Property

        Public ReadOnly Property STSIntersectFromFreeFace As Double
            Get
                Return IntersectFromFreeFace(Function(r) r.StaticTensileStrength)
            End Get
        End Property

        Public ReadOnly Property SCSIntersectFromFreeFace As Double
            Get
                Return IntersectFromFreeFace(Function(r) r.StaticCompressiveStrength)
            End Get
        End Property

        Public ReadOnly Property DTSIntersectFromFreeFace As Double
            Get
                Return IntersectFromFreeFace(Function(r) r.DynamicTensileStrength)
            End Get
        End Property

        Public ReadOnly Property DCSIntersectFromFreeface As Double
            Get
                Return IntersectFromFreeFace(Function(r) r.DynamicCompressiveStrength)
            End Get
        End Property

        ''' <summary>How far the compressive break reaches against the tensile break (SCS over STS intersect).</summary>
        Public ReadOnly Property CSBToTSBRatio As Double
            Get
                Return SCSIntersect / STSIntersect
            End Get
        End Property

    End Class

    ''' <summary>
    ''' The break from a hole to its free face, as a hyperbola: across the burden (x from the hole,
    ''' 0 to the burden) the broken half-width is (B/A)·√((x + A)² − A²), A the burden and B set so
    ''' that at the free face the half-width reaches the depth of the reflected tensile break. Its
    ''' area, volume and tonnage are per metre of hole.
    ''' </summary>
    Public Class HyperbolicBreakModel

        Public Sub New(patternBurden As Double, reflectionDistance As Double, unitCharge As UnitCharge)
            Me.PatternBurden = patternBurden
            Me.ReflectionDistance = reflectionDistance
            Me.UnitCharge = unitCharge
        End Sub

        Public ReadOnly Property PatternBurden As Double
        ''' <summary>The depth behind the free face that the reflected wave breaks (m).</summary>
        Public ReadOnly Property ReflectionDistance As Double
        Public ReadOnly Property UnitCharge As UnitCharge

        Public ReadOnly Property AValue As Double
            Get
                Return PatternBurden
            End Get
        End Property

        Public ReadOnly Property BValue As Double
            Get
                Return ReflectionDistance / System.Math.Sqrt(3.0)
            End Get
        End Property

        ''' <summary>The half-width of the break at the distance from the hole.</summary>
        Public Function HalfWidthAt(x As Double) As Double
            If Not (AValue > 0) OrElse x < 0 Then Return 0.0
            Dim u = x + AValue
            Return BValue / AValue * System.Math.Sqrt(u * u - AValue * AValue)
        End Function

        ''' <summary>The angle between the burden and the break's edge far from the hole (radians).</summary>
        Public ReadOnly Property BreakoutAngle As Double
            Get
                Return System.Math.Atan2(BValue, AValue)
            End Get
        End Property

        ''' <summary>The broken cross-section between the hole and the free face (m²).</summary>
        Public ReadOnly Property BreakArea As Double
            Get
                If Not (AValue > 0) Then Return 0.0
                Dim a = AValue
                Dim primitive As Func(Of Double, Double) = Function(u) (u * System.Math.Sqrt(u * u - a * a) - a * a * System.Math.Log(u + System.Math.Sqrt(u * u - a * a))) / 2
                Return 2 * BValue / a * (primitive(a + PatternBurden) - primitive(a))
            End Get
        End Property

        Public ReadOnly Property BreakVolume As Double
            Get
                Return BreakArea * If(UnitCharge Is Nothing, 1.0, UnitCharge.Length)
            End Get
        End Property

        ''' <summary>The broken rock (t).</summary>
        Public ReadOnly Property Tonnage As Double
            Get
                If UnitCharge Is Nothing OrElse UnitCharge.Rock Is Nothing Then Return Double.NaN
                Return BreakVolume * UnitCharge.Rock.Density
            End Get
        End Property

        Public ReadOnly Property PowderFactorMass As Double
            Get
                Return UnitCharge.Weight / Tonnage
            End Get
        End Property

        Public ReadOnly Property PowderFactorVolume As Double
            Get
                Return UnitCharge.Weight / BreakVolume
            End Get
        End Property

        Public ReadOnly Property EnergyFactorWeight As Double
            Get
                Return UnitCharge.Energy / Tonnage
            End Get
        End Property

        Public ReadOnly Property EnergyFactorVolume As Double
            Get
                Return UnitCharge.Energy / BreakVolume
            End Get
        End Property

    End Class

    ''' <summary>
    ''' The stress waves of a charge of the pattern in the rock and what they break. The borehole
    ''' wall takes the explosion pressure; from there the stress falls as SD^-B (B the attenuation
    ''' slope), SD the distance over the square root of the charge's mass per metre (weight scaled)
    ''' or of its energy per metre in joules.
    ''' </summary>
    Public Class AttenuationReflectionModel2

        Public Sub New(unitCharge As UnitCharge, isWeightScaled As Boolean, attenuationSlope As Double)
            Me.UnitCharge = unitCharge
            Me.IsWeightScaled = isWeightScaled
            Dim wall = unitCharge.Radius
            Dim burden = unitCharge.Pattern.Burden
            Dim weightScale = System.Math.Sqrt(unitCharge.Weight / unitCharge.Length)
            Dim energyScale = System.Math.Sqrt(unitCharge.Energy * 1000000.0 / unitCharge.Length)
            Dim scale = If(isWeightScaled, weightScale, energyScale)
            Dim sdWall = wall / scale
            Dim k = unitCharge.Explosive.ThermoChemicalPressure * System.Math.Pow(sdWall, attenuationSlope)
            ReflectionLine = New AttenuationReflectionLine() With {
                .Rock = unitCharge.Rock,
                .DefaultCurve = New AttenuationCurve(k, attenuationSlope, sdWall, burden / scale),
                .ReflectionCurve = New AttenuationCurve(k, attenuationSlope, sdWall, burden / scale),
                .SDReflectionPointWeight = burden / weightScale,
                .SDReflectionPointEnergy = burden / energyScale}
            Me.Scale = scale
            HyperbolicBreak = ConstructHyperbolicBreakModel()
        End Sub

        Public ReadOnly Property UnitCharge As UnitCharge
        Public ReadOnly Property IsWeightScaled As Boolean
        ''' <summary>What distances are divided by to scale them.</summary>
        Public ReadOnly Property Scale As Double
        Public ReadOnly Property ReflectionLine As AttenuationReflectionLine
        Public ReadOnly Property HyperbolicBreak As HyperbolicBreakModel

        Public ReadOnly Property CurrentRock As Rock
            Get
                Return UnitCharge.Rock
            End Get
        End Property

        ''' <summary>The particle velocity (m/s) of a stress (kPa) in the rock: σ / (ρ·Vp).</summary>
        Public Function StressToVelocity(stress As Double) As Double
            Dim impedance = CurrentRock.CalculateRockImpedance()
            If Not (impedance > 0) Then Return Double.NaN
            Return stress * 1000.0 / impedance
        End Function

        ''' <summary>The break to the free face, the reflected dynamic tensile break giving its width.</summary>
        Public Function ConstructHyperbolicBreakModel() As HyperbolicBreakModel
            Dim depth = ReflectionLine.DTSIntersectFromFreeFace * Scale
            Return New HyperbolicBreakModel(UnitCharge.Pattern.Burden, If(Double.IsNaN(depth), 0.0, depth), UnitCharge)
        End Function

    End Class

    Public NotInheritable Class AttenuationReflectionFactory

        Private Sub New()
        End Sub

        ''' <summary>The model of the pattern, rock and explosive; Nothing when one is missing or the slope is not above zero.</summary>
        Public Shared Function ConstructReflectionModel(pattern As BasicPattern, rock As Rock, explosive As LoadedExplosive, isWeightScaled As Boolean, attenuationSlope As Double) As AttenuationReflectionModel2
            Dim unitCharge = UnitChargeFactory.ConstructUnitCharge(pattern, rock, explosive)
            If unitCharge Is Nothing OrElse Not (attenuationSlope > 0) OrElse Not (unitCharge.Weight > 0) Then Return Nothing
            Return New AttenuationReflectionModel2(unitCharge, isWeightScaled, attenuationSlope)
        End Function

    End Class

End Namespace
