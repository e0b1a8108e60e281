Namespace Common.Core.Break

    ''' <summary>
    ''' The radii around a charge out to which its stress breaks the rock: crushed (dynamic
    ''' compressive strength exceeded), shattered (static compressive), broken at least (dynamic
    ''' tensile) and at most (static tensile); and the radius of the circle as large as the pattern's
    ''' area. The stress falls from the explosion pressure at the wall as (wall / r)^α,
    ''' α = 2 − ν/(1 − ν) (ν the rock's Poisson's ratio, 0.25 when it has none).
    ''' </summary>
    Public Class RadialBreakModel

        Public Sub New(unitCharge As UnitCharge)
            Dim rock = unitCharge.Rock
            Dim nu = If(rock.PoissonsRatio > 0 AndAlso rock.PoissonsRatio < 0.5, rock.PoissonsRatio, 0.25)
            Exponent = 2 - nu / (1 - nu)
            WallRadius = unitCharge.Radius
            WallPressure = unitCharge.Explosive.ThermoChemicalPressure
            CrushZoneRadius = RadiusAt(rock.DynamicCompressiveStrength)
            ShatterZoneRadius = RadiusAt(rock.StaticCompressiveStrength)
            MinimumBreakRadius = RadiusAt(rock.DynamicTensileStrength)
            MaximumBreakRadius = RadiusAt(rock.StaticTensileStrength)
            PatternBreakRadius = System.Math.Sqrt(unitCharge.Pattern.Area / System.Math.PI)
        End Sub

        Public ReadOnly Property Exponent As Double
        Public ReadOnly Property WallRadius As Double
        Public ReadOnly Property WallPressure As Double

        ''' <summary>The radius out to which the stress exceeds the strength (MPa): the wall when it never does, NaN without a strength.</summary>
        Public Function RadiusAt(strength As Double) As Double
            If Not (strength > 0) Then Return Double.NaN
            If WallPressure <= strength Then Return WallRadius
            Return WallRadius * System.Math.Pow(WallPressure / strength, 1 / Exponent)
        End Function

        Public ReadOnly Property CrushZoneRadius As Double
        Public ReadOnly Property ShatterZoneRadius As Double
        Public ReadOnly Property MinimumBreakRadius As Double
        Public ReadOnly Property MaximumBreakRadius As Double
        Public ReadOnly Property PatternBreakRadius As Double

    End Class

    ''' <summary>The burden and spacing, at the pattern's spacing-to-burden ratio, of the pattern whose
    ''' area equals the circle of the radial break.</summary>
    Public Class EquivalentBurdenAndSpacing

        Public Sub New(radialBreak As Double, spacingToBurdenRatio As Double)
            Me.RadialBreak = radialBreak
            Dim ratio = If(spacingToBurdenRatio > 0, spacingToBurdenRatio, 1.0)
            EquivalentBurden = System.Math.Sqrt(System.Math.PI * radialBreak * radialBreak / ratio)
            EquivalentSpacing = ratio * EquivalentBurden
        End Sub

        Public ReadOnly Property RadialBreak As Double
        Public ReadOnly Property EquivalentBurden As Double
        Public ReadOnly Property EquivalentSpacing As Double

    End Class

    ''' <summary>
    ''' What a metre of charge of the pattern breaks in the rock: the radial break zones and their
    ''' tonnages (t per metre), the pattern's tonnage, powder factors (kg/t, kg/m³) and energy factor
    ''' (MJ/t), and the pattern the dynamic tensile break would carry.
    ''' </summary>
    Public Class BreakModel2

        ''' <summary>The strength variations of VaryingBreakModels, in order, with their factors.</summary>
        Public Shared ReadOnly StrengthVariations As Tuple(Of String, Double)() = {
            Tuple.Create("Lower Limit", 0.7), Tuple.Create("Upper Limit", 0.85), Tuple.Create("Mean", 1.0),
            Tuple.Create("NR", 1.15), Tuple.Create("RSD", 1.3)}

        Public Sub New(unitCharge As UnitCharge)
            Me.UnitCharge = unitCharge
            RadialBreakModel = New RadialBreakModel(unitCharge)
            PatternBreakEquivalentPattern = New EquivalentBurdenAndSpacing(RadialBreakModel.MinimumBreakRadius, unitCharge.Pattern.SpacingToBurdenRatio)
        End Sub

        Public ReadOnly Property UnitCharge As UnitCharge
        Public ReadOnly Property RadialBreakModel As RadialBreakModel
        Public ReadOnly Property PatternBreakEquivalentPattern As EquivalentBurdenAndSpacing

        Public ReadOnly Property Rock As Rock
            Get
                Return UnitCharge.Rock
            End Get
        End Property

        Private Function CircleTonnage(radius As Double) As Double
            Return System.Math.PI * radius * radius * UnitCharge.Length * Rock.Density
        End Function

        Public ReadOnly Property CrushZoneTonnage As Double
            Get
                Return CircleTonnage(RadialBreakModel.CrushZoneRadius)
            End Get
        End Property

        Public ReadOnly Property ShatterZoneTonnage As Double
            Get
                Return CircleTonnage(RadialBreakModel.ShatterZoneRadius)
            End Get
        End Property

        Public ReadOnly Property MinimumBreakTonnage As Double
            Get
                Return CircleTonnage(RadialBreakModel.MinimumBreakRadius)
            End Get
        End Property

        Public ReadOnly Property MaximumBreakTonnage As Double
            Get
                Return CircleTonnage(RadialBreakModel.MaximumBreakRadius)
            End Get
        End Property

        Public ReadOnly Property PatternBreakTonnage As Double
            Get
                Return UnitCharge.Pattern.Area * UnitCharge.Length * Rock.Density
            End Get
        End Property

        Public ReadOnly Property PatternBreakMassPowderFactor As Double
            Get
                Return UnitCharge.Weight / PatternBreakTonnage
            End Get
        End Property

        Public ReadOnly Property PatternBreakVolumePowderFactor As Double
            Get
                Return UnitCharge.Weight / (UnitCharge.Pattern.Area * UnitCharge.Length)
            End Get
        End Property

        Public ReadOnly Property PatternBreakBreakEnergy As Double
            Get
                Return UnitCharge.Energy / PatternBreakTonnage
            End Get
        End Property

        ''' <summary>
        ''' The model worked out again with the rock's strengths (static, dynamic and in-situ) scaled by
        ''' each of the StrengthVariations, keyed by their names in that order.
        ''' </summary>
        Public Shared Function VaryingBreakModels(model As BreakModel2) As Dictionary(Of String, BreakModel2)
            Dim result As New Dictionary(Of String, BreakModel2)
            If model Is Nothing Then Return result
            For Each variation In StrengthVariations
                Dim rock = model.Rock.Clone()
                Dim f = variation.Item2
                rock.StaticCompressiveStrength *= f
                rock.StaticTensileStrength *= f
                rock.DynamicCompressiveStrength *= f
                rock.DynamicTensileStrength *= f
                rock.InsituCompressiveStrength *= f
                rock.InsituTensileStrength *= f
                result.Add(variation.Item1, New BreakModel2(New UnitCharge(model.UnitCharge.Pattern, rock, model.UnitCharge.Explosive)))
            Next
            Return result
        End Function

    End Class

    Public NotInheritable Class BreakModelFactory

        Private Sub New()
        End Sub

        ''' <summary>The break model of the pattern, rock and loaded explosive; Nothing when one is missing.</summary>
        Public Shared Function ConstructBreakModel(pattern As BasicPattern, rock As Rock, explosive As LoadedExplosive) As BreakModel2
            Dim unitCharge = UnitChargeFactory.ConstructUnitCharge(pattern, rock, explosive)
            Return If(unitCharge Is Nothing, Nothing, New BreakModel2(unitCharge))
        End Function

    End Class

    ''' <summary>
    ''' The overlap of the break circles of neighbouring holes (a fraction of the circle's diameter):
    ''' along the row, 1 − spacing / 2R; across the rows, 1 − d / 2R, d the burden, or the distance to
    ''' the nearest hole of the next row (√(burden² + (spacing/2)²)) when the rows are staggered. Each
    ''' overlap is worked out from the pattern when asked, else the spacing or burden from the overlap.
    ''' </summary>
    Public Class OverlapCalculatorModel

        Public Sub New(breakRadius As Double, spacing As Double, burden As Double, spacingOverlap As Double, burdenOverlap As Double,
                       calculateSpacingOverlap As Boolean, calculateBurdenOverlap As Boolean, Optional staggered As Boolean = False)
            Me.BreakRadius = breakRadius
            Me.Staggered = staggered
            Dim diameter = 2 * breakRadius
            If calculateSpacingOverlap Then
                PatternSpacing = spacing
                Me.SpacingOverlap = 1 - spacing / diameter
            Else
                Me.SpacingOverlap = spacingOverlap
                PatternSpacing = diameter * (1 - spacingOverlap)
            End If
            If calculateBurdenOverlap Then
                PatternBurden = burden
                Dim d = If(staggered, System.Math.Sqrt(burden * burden + PatternSpacing * PatternSpacing / 4), burden)
                Me.BurdenOverlap = 1 - d / diameter
            Else
                Me.BurdenOverlap = burdenOverlap
                Dim d = diameter * (1 - burdenOverlap)
                PatternBurden = If(staggered, If(d * d >= PatternSpacing * PatternSpacing / 4, System.Math.Sqrt(d * d - PatternSpacing * PatternSpacing / 4), Double.NaN), d)
            End If
        End Sub

        Public ReadOnly Property BreakRadius As Double
        Public ReadOnly Property Staggered As Boolean
        Public ReadOnly Property PatternSpacing As Double
        Public ReadOnly Property PatternBurden As Double
        Public ReadOnly Property SpacingOverlap As Double
        Public ReadOnly Property BurdenOverlap As Double

    End Class

End Namespace
