Imports UUBase.Common.Core.Calculations

Namespace Common.Core.Break

    ''' <summary>
    ''' An explosive loaded at a charge diameter: its VOD there, and the detonation pressure
    ''' (ρD²/4), the explosion (borehole) pressure (half of it) and the energy per volume it
    ''' releases at that VOD. Units: m, g/cc, m/s, MPa, MJ/m³.
    ''' </summary>
    Public Class LoadedExplosive

        Public Sub New(sourceExplosive As Explosive, loadedDiameter As Double)
            Me.SourceExplosive = sourceExplosive
            Me.LoadedDiameter = loadedDiameter
        End Sub

        Public ReadOnly Property SourceExplosive As Explosive
        Public ReadOnly Property LoadedDiameter As Double

        Public ReadOnly Property Density As Double
            Get
                Return SourceExplosive.LoadedDensity
            End Get
        End Property

        Public ReadOnly Property DetonationVelocity As Double
            Get
                Return SourceExplosive.GetVOD(LoadedDiameter)
            End Get
        End Property

        Public ReadOnly Property DetonationPressure As Double
            Get
                Return ExplosiveCalculations.CalculateDetonationPressure(Density, DetonationVelocity)
            End Get
        End Property

        ''' <summary>The pressure of the explosion gases on the borehole wall: half the detonation pressure.</summary>
        Public ReadOnly Property ThermoChemicalPressure As Double
            Get
                Return DetonationPressure / 2
            End Get
        End Property

        Public ReadOnly Property InternalEnergy As Double
            Get
                Return SourceExplosive.CalculateBulkInternalEnergy(DetonationVelocity)
            End Get
        End Property

    End Class

    Public NotInheritable Class LoadedExplosiveFactory

        Private Sub New()
        End Sub

        ''' <summary>The explosive loaded at the diameter; Nothing without an explosive or a positive diameter.</summary>
        Public Shared Function ConstructLoadedExplosive(explosive As Explosive, diameter As Double) As LoadedExplosive
            If explosive Is Nothing OrElse Not (diameter > 0) Then Return Nothing
            Return New LoadedExplosive(explosive, diameter)
        End Function

    End Class

    ''' <summary>A pattern of holes: their diameter, spacing along the row and burden between rows (m).</summary>
    Public Class BasicPattern

        Public Sub New(holeDiameter As Double, spacing As Double, burden As Double)
            Me.HoleDiameter = holeDiameter
            Me.Spacing = spacing
            Me.Burden = burden
        End Sub

        Public ReadOnly Property HoleDiameter As Double
        Public ReadOnly Property Spacing As Double
        Public ReadOnly Property Burden As Double

        Public ReadOnly Property SpacingToBurdenRatio As Double
            Get
                Return CalculateSBRatio(Spacing, Burden)
            End Get
        End Property

        ''' <summary>The area one hole breaks (m²).</summary>
        Public ReadOnly Property Area As Double
            Get
                Return Spacing * Burden
            End Get
        End Property

        Public Shared Function CalculateSBRatio(spacing As Double, burden As Double) As Double
            Return If(burden = 0, Double.NaN, spacing / burden)
        End Function

        Public Function Clone() As BasicPattern
            Return New BasicPattern(HoleDiameter, Spacing, Burden)
        End Function

    End Class

    Public NotInheritable Class BasicPatternFactory

        Private Sub New()
        End Sub

        Public Shared Function CreateBasicPattern(holeDiameter As Double, spacing As Double, burden As Double) As BasicPattern
            Return New BasicPattern(holeDiameter, spacing, burden)
        End Function

    End Class

    ''' <summary>
    ''' One metre of charge filling a hole of the pattern, in the rock: its volume, mass and energy,
    ''' the borehole wall it acts on, the time the stress wave takes to the free face (burden / Vp) and
    ''' the impulse the gases give the wall meanwhile.
    ''' </summary>
    Public Class UnitCharge

        Public Sub New(pattern As BasicPattern, rock As Rock, explosive As LoadedExplosive)
            Me.Pattern = pattern
            Me.Rock = rock
            Me.Explosive = explosive
        End Sub

        Public ReadOnly Property Pattern As BasicPattern
        Public ReadOnly Property Rock As Rock
        Public ReadOnly Property Explosive As LoadedExplosive

        Public ReadOnly Property Length As Double
            Get
                Return 1.0
            End Get
        End Property

        Public ReadOnly Property Radius As Double
            Get
                Return Explosive.LoadedDiameter / 2
            End Get
        End Property

        Public ReadOnly Property Volume As Double
            Get
                Return System.Math.PI * Radius * Radius * Length
            End Get
        End Property

        ''' <summary>The mass of explosive (kg).</summary>
        Public ReadOnly Property Weight As Double
            Get
                Return Volume * Explosive.Density * 1000.0
            End Get
        End Property

        ''' <summary>The energy the charge releases (MJ).</summary>
        Public ReadOnly Property Energy As Double
            Get
                Return Volume * Explosive.InternalEnergy
            End Get
        End Property

        ''' <summary>The borehole wall the charge acts on (m²).</summary>
        Public ReadOnly Property SurfaceArea As Double
            Get
                Return 2 * System.Math.PI * Radius * Length
            End Get
        End Property

        ''' <summary>The time the stress wave takes to reach the free face (s).</summary>
        Public ReadOnly Property TimeToFreeFace As Double
            Get
                If Rock Is Nothing OrElse Not (Rock.PWaveVelocity > 0) Then Return Double.NaN
                Return Pattern.Burden / Rock.PWaveVelocity
            End Get
        End Property

        ''' <summary>The impulse of the gases on the wall until the wave reaches the free face (N·s).</summary>
        Public ReadOnly Property ImpulseForce As Double
            Get
                Return Explosive.ThermoChemicalPressure * 1000000.0 * SurfaceArea * TimeToFreeFace
            End Get
        End Property

    End Class

    Public NotInheritable Class UnitChargeFactory

        Private Sub New()
        End Sub

        ''' <summary>The unit charge of the pattern, rock and explosive; Nothing when one is missing.</summary>
        Public Shared Function ConstructUnitCharge(pattern As BasicPattern, rock As Rock, explosive As LoadedExplosive) As UnitCharge
            If pattern Is Nothing OrElse rock Is Nothing OrElse explosive Is Nothing Then Return Nothing
            Return New UnitCharge(pattern, rock, explosive)
        End Function

    End Class

End Namespace

Namespace Common.Core

    ''' <summary>Makes the rock a break model is worked out for.</summary>
    Public NotInheritable Class RockFactory

        Private Sub New()
        End Sub

        ''' <summary>A copy of the rock, with the static tensile strength given when useCustomStaticTensileStrength
        ''' (the in-situ strengths follow); Nothing without a rock.</summary>
        Public Shared Function ConstructRock(rock As Rock, useCustomStaticTensileStrength As Boolean, customStaticTensileStrength As Double) As Rock
            If rock Is Nothing Then Return Nothing
            Dim copy = rock.Clone()
            If useCustomStaticTensileStrength Then
                copy.StaticTensileStrength = customStaticTensileStrength
                Rock.UpdateCalculations(copy)
            End If
            Return copy
        End Function

    End Class

End Namespace
