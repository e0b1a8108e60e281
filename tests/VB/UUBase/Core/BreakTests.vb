Imports UUBase.Common.Core
Imports UUBase.Common.Core.Break

Namespace UUBase.CoreEntities

    ''' <summary>
    ''' Checks the break, attenuation-reflection and overlap models on a granite rock and an
    ''' emulsion charge in a 0.089 hole.
    ''' </summary>
    Public Class BreakTests

        ''' <summary>
        ''' The third argument is the density used below (2.7), as in tonnage 6 × 2.7.
        ''' </summary>
        Private Shared Function Rock() As Rock
            Dim r As New Rock("R", "Granite", 2.7, 5000, 3000, 150, 10) With {.DynamicCompressiveStrength = 300, .DynamicTensileStrength = 20}
            Return r
        End Function

        ''' <summary>
        ''' With density 1.2 in a 0.089 hole, one metre of charge weighs π × 0.0445² × 1200 ≈ 7.46.
        ''' </summary>
        Private Shared Function Loaded() As LoadedExplosive
            Return LoadedExplosiveFactory.ConstructLoadedExplosive(New Explosive("EX", "Emulsion", 1.2, 3.2, VODParameters.GetDefaults()(2)), 0.089)
        End Function

        <Fact>
        Public Sub BreakModelZonesFollowTheStrengthsAndThePatternGivesThePowderFactor()
            Dim pattern = BasicPatternFactory.CreateBasicPattern(0.089, 3.0, 2.0)
            Dim model = BreakModelFactory.ConstructBreakModel(pattern, Rock(), Loaded())
            Dim radial = model.RadialBreakModel

            Assert.True(radial.CrushZoneRadius < radial.ShatterZoneRadius)
            Assert.True(radial.ShatterZoneRadius < radial.MinimumBreakRadius)
            Assert.True(radial.MinimumBreakRadius < radial.MaximumBreakRadius)
            ' The maximum break radius is where the wall pressure, decaying with the exponent,
            ' falls to 10: r = rwall × (Pwall / 10)^(1 / n).
            Dim expected = radial.WallRadius * System.Math.Pow(radial.WallPressure / 10.0, 1 / radial.Exponent)
            Assert.Equal(expected, radial.MaximumBreakRadius, 9)
            Assert.Equal(6 * 2.7, model.PatternBreakTonnage, 9)
            Assert.Equal(model.UnitCharge.Weight / (6 * 2.7), model.PatternBreakMassPowderFactor, 9)
            Assert.Equal(System.Math.PI * 0.0445 * 0.0445 * 1200, model.UnitCharge.Weight, 6)
            Dim equivalent = model.PatternBreakEquivalentPattern
            ' The equivalent pattern has the area of a circle of the minimum break radius and
            ' keeps the pattern's 3 / 2 = 1.5 spacing-to-burden ratio.
            Assert.Equal(System.Math.PI * radial.MinimumBreakRadius ^ 2, equivalent.EquivalentBurden * equivalent.EquivalentSpacing, 9)
            Assert.Equal(1.5, equivalent.EquivalentSpacing / equivalent.EquivalentBurden, 9)
        End Sub

        <Fact>
        Public Sub WeakerRockBreaksFurtherInTheStrengthVariations()
            Dim model = BreakModelFactory.ConstructBreakModel(New BasicPattern(0.089, 3.0, 2.0), Rock(), Loaded())
            Dim variations = BreakModel2.VaryingBreakModels(model)
            Assert.Equal(5, variations.Count)
            Dim radii = variations.Values.Select(Function(m) m.RadialBreakModel.MaximumBreakRadius).ToList()
            Assert.Equal(radii.OrderByDescending(Function(r) r), radii)
            Assert.Equal(model.RadialBreakModel.MaximumBreakRadius, variations("Mean").RadialBreakModel.MaximumBreakRadius, 9)
            ' A missing rock gives Nothing rather than a model.
            Assert.Null(BreakModelFactory.ConstructBreakModel(New BasicPattern(0.089, 3, 2), Nothing, Loaded()))
        End Sub

        <Fact>
        Public Sub AttenuationCurveStartsAtTheWallPressureAndReflectsFromTheFreeFace()
            Dim rock = BreakTests.Rock()
            Dim model = AttenuationReflectionFactory.ConstructReflectionModel(New BasicPattern(0.089, 3.0, 2.0), rock, Loaded(), True, 1.5)
            Dim curve = model.ReflectionLine.DefaultCurve
            Assert.Equal(model.UnitCharge.Explosive.ThermoChemicalPressure, curve.getStressAt(curve.SDBoreholeWall), 6)
            Assert.Equal(2.0 / System.Math.Sqrt(model.UnitCharge.Weight), curve.FreeFace, 9)
            Assert.Equal(10.0, curve.getStressAt(model.ReflectionLine.STSIntersect), 6)
            Dim depth = model.ReflectionLine.STSIntersectFromFreeFace
            Assert.Equal(10.0, model.ReflectionLine.ReflectionCurve.getStressAt(curve.FreeFace + depth), 6)
            ' The closer 1.0 by 0.5 pattern must reach the dynamic tensile intersection in front
            ' of the free face and give a positive tonnage equal to break area × density.
            Dim near = AttenuationReflectionFactory.ConstructReflectionModel(New BasicPattern(0.089, 1.0, 0.5), rock, Loaded(), True, 1.5)
            Assert.True(near.ReflectionLine.DTSIntersectFromFreeFace > 0)
            Assert.Equal(near.HyperbolicBreak.BreakArea * rock.Density, near.HyperbolicBreak.Tonnage, 9)
            Assert.True(near.HyperbolicBreak.Tonnage > 0)
            Assert.Equal(1000.0 / rock.CalculateRockImpedance(), model.StressToVelocity(1), 12)
            ' A negative last argument yields Nothing.
            Assert.Null(AttenuationReflectionFactory.ConstructReflectionModel(New BasicPattern(0.089, 3.0, 2.0), rock, Loaded(), True, -0.5))
        End Sub

        <Fact>
        Public Sub OverlapIsWorkedOutFromThePatternOrThePatternFromTheOverlap()
            Dim fromPattern As New OverlapCalculatorModel(2.0, 3.0, 2.4, 0, 0, True, True, True)
            Assert.Equal(0.25, fromPattern.SpacingOverlap, 9)
            Assert.Equal(1 - System.Math.Sqrt(2.4 * 2.4 + 1.5 * 1.5) / 4, fromPattern.BurdenOverlap, 9)

            ' Reversing the flags works the pattern back from the two overlaps.
            Dim fromOverlap As New OverlapCalculatorModel(2.0, 0, 0, fromPattern.SpacingOverlap, fromPattern.BurdenOverlap, False, False, True)
            Assert.Equal(3.0, fromOverlap.PatternSpacing, 9)
            Assert.Equal(2.4, fromOverlap.PatternBurden, 9)
            ' A burden overlap of 0.9 leaves a distance of (1 - 0.9) × 4 = 0.4, shorter than the
            ' half spacing 1.5, so no burden exists and NaN is returned.
            Assert.True(Double.IsNaN(New OverlapCalculatorModel(2.0, 3.0, 0, 0, 0.9, True, False, True).PatternBurden))
        End Sub

    End Class

End Namespace

Namespace UUBase.CoreEntities

    ''' <summary>
    ''' Checks which charges a blast holds, its mass and extent, its cached charge list, and a
    ''' stream round trip of its results and parameters.
    ''' </summary>
    Public Class BlastTests

        ''' <summary>A blast as the program makes one: its rings, and its place among the scenario's blasts.</summary>
        Private Class TestBlast
            Inherits Global.UUBase.Common.Core.Blast

            ''' <summary>
            ''' Returned by GetRingsInvolved, so the base class takes its charges from these rings.
            ''' </summary>
            Private ReadOnly _rings As List(Of Ring)

            Public Sub New(rings As List(Of Ring), index As Integer)
                MyBase.New("B1")
                _rings = rings
                Me.Index = index
            End Sub

            Public ReadOnly Property Index As Integer

            Protected Overrides Function GetRingsInvolved() As List(Of Ring)
                Return _rings
            End Function

            Public Sub Save(stream As IO.Stream)
                WriteToStream(stream, calmeZo.Aegis.Base.Version.MostRecent)
            End Sub

            ''' <summary>
            ''' Returns what ReadFromStream returns; the round trip expects 6.
            ''' </summary>
            Public Function Load(stream As IO.Stream) As Integer
                Return ReadFromStream(stream)
            End Function
        End Class

        <Fact>
        Public Sub BlastHoldsTheChargesThatNameItsPlaceAndKeepsItsResults()
            Dim ring As New Ring("R1") With {.plane = New Global.UUBase.Common.Math.Geometry.Plane3(New Global.UUBase.Common.Math.Geometry.Point3(0, 0, 0), Global.UUBase.Common.Math.Geometry.Vector3.North)}
            Dim hole = HoleFactory.NewStraightHole("H", New Global.UUBase.Common.Math.Geometry.Point3(0, 0, 0), New Global.UUBase.Common.Math.Geometry.Point3(0, 0, 20), 0.05, False)
            ring.Holes.Add(hole)
            Dim explosive As New Explosive("EX", "ANFO", 0.8, 3.7, VODParameters.ANFO_LD)
            For Each range In {Tuple.Create(2.0, 8.0, 1), Tuple.Create(10.0, 18.0, 0)}
                Dim c As New Charge(New Global.UUBase.Common.Math.Geometry.Polyline(), explosive, 0.05)
                hole.addCharge(c)
                c.SetRange(range.Item1, range.Item2)
                c.BlastId = range.Item3
            Next

            Dim blast As New TestBlast(New List(Of Ring) From {ring}, 0)
            Assert.Single(blast.Charges)
            Assert.Equal(hole.Charges(1).mass, blast.MassOfExplosives, 9)
            Assert.Equal(blast.MassOfExplosives, blast.MassOfExplosivesRelativeToAnfo, 6)
            Assert.False(BlastExtensions.IsEmpty(blast))
            Dim box = blast.TransformedChargePolylines.GetBoundingBoxPoints()
            ' The 8 m charge is expected to span -4 to 4 in Z after the transform.
            Assert.Equal(-4.0, box.Item1.Z, 6)
            Assert.Equal(4.0, box.Item2.Z, 6)

            hole.Charges(1).BlastId = 1
            ' Moving the charge to blast 1 leaves the held list unchanged until ChangesMade is
            ' called, after which the blast is empty.
            Assert.Single(blast.Charges)
            blast.ChangesMade()
            Assert.True(blast.IsEmpty)

            blast.OreVolumeBroken = 100
            blast.HostRockVolumeBroken = 20
            blast.OreDistribution = New Global.UUBase.Common.Distributions.Weibull(0.3, 1.2)
            blast.HostRockDistribution = New Global.UUBase.Common.Distributions.Weibull(0.5, 1.0)
            blast.SequencingParameters = New Global.UUBase.RingGeneration.SequencingParameters() With {.DeckOrder = 2}
            blast.TimingParameters = New Global.UUBase.RingGeneration.TimingParameters() With {.InterholeDelay = 0.025}
            Using ms As New IO.MemoryStream()
                blast.Save(ms)
                ms.Position = 0
                ' Loading into an empty blast with index -1 restores the Id, the volumes (100 + 20
                ' = 120), two Weibull distributions whose total is a DoubleWeibull, and both
                ' parameter sets.
                Dim read As New TestBlast(New List(Of Ring), -1)
                Assert.Equal(6, read.Load(ms))
                Assert.Equal("B1", read.Id)
                Assert.Equal(120.0, read.TotalVolumeBroken)
                Assert.IsType(Of Global.UUBase.Common.Distributions.DoubleWeibull)(read.TotalDistribution)
                ' Editing the blast again and retiming its charges go on from the parameters it was made with.
                Assert.Equal(2, read.SequencingParameters.DeckOrder)
                Assert.Equal(0.025, read.TimingParameters.InterholeDelay)
            End Using
        End Sub

    End Class

End Namespace
