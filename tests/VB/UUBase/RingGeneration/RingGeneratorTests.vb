Imports System.Threading
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry
Imports UUBase.RingGeneration

Namespace UUBase.RingGenerationTests

    Public Class RingGeneratorTests

        ' A 4 m square drift running north, inside a stope 20 m wide reaching 20 m above the drift's floor.
        Private Shared ReadOnly Drift As Mesh = Mesh.CreateBox(New Point3(-2, -50, 0), New Point3(2, 50, 4))
        Private Shared ReadOnly Stope As Mesh = Mesh.CreateBox(New Point3(-10, -50, -1), New Point3(10, 50, 20))
        Private Shared ReadOnly RingPlane As New Plane3(New Point3(0, 0, 0), Vector3.North)

        <Fact>
        Public Sub RingIsDrilledLoadedAndPrimedFromItsParameters()
            ' As a ring set redrills a ring: the drill region from the drift, the fan, then charges and primers.
            Dim drill As New DrillRig() With {.PivotPointHeight = 1.5}
            Dim region = New DrillPlacementModule(drill, {Drift}).SetupDrill(RingPlane, 0.5, 0.5, New Point3(0, 0, 0), 0, False)
            Dim drilling As New DrillingParameters With {.Spacing = 3, .MinAngle = -System.Math.PI / 2, .MaxAngle = System.Math.PI / 2, .HoleDiameter = 102}
            Dim ring = RingGenerator.Create({Drift}, {Stope}, {}, drill).GenearateRing(drilling, RingPlane, New Point3(0, 0, 0), Vector3.Up, region, False, 50, CancellationToken.None, Nothing)

            ' A fan of 19 holes from the pivot 1.5 m above the floor, swept from level left to level
            ' right, each collared where it leaves the drift and ending on the stope's outline.
            Dim pivot As New Point3(0, 0, 1.5)
            Assert.Equal(19, ring.Holes.Count)
            Assert.Equal({pivot}, ring.PivotPoints.ToArray())
            Dim angles = ring.Holes.Select(Function(h) System.Math.Atan2(h.Direction.X, h.Direction.Z) * 180 / System.Math.PI).ToList()
            Assert.Equal(-90.0, angles.First(), 6)
            Assert.True(angles.Zip(angles.Skip(1), Function(a, b) b > a).All(Function(x) x) AndAlso angles.Last() < 90)
            For Each h In ring.Holes
                Assert.Equal(0.051, h.Radius, 6)
                Assert.True(Line.getDistance(pivot, New Line(h.Collar, h.Toe)) < 0.000001)
                Assert.True(System.Math.Abs(h.Toe.X) > 9.999999 OrElse h.Toe.Z > 19.999999)
                Assert.True(System.Math.Abs(h.Collar.X) > 1.999999 OrElse h.Collar.Z > 3.999999)
            Next
            Assert.Equal(8.0, ring.Holes(0).length(), 6)
            Dim gaps = ring.Holes.Zip(ring.Holes.Skip(1), Function(a, b) a.Toe.distanceTo(b.Toe)).ToList()
            Assert.All(gaps.Take(gaps.Count - 1), Sub(g) Assert.Equal(3.0, g, 3))
            Assert.True(gaps.Last() >= 1.5)

            ' Charges: 2 m of collar stemming, 1 m more on every other hole, 1 m plug at the toe;
            ' one primer 0.5 m inside the toe end of each charge.
            Dim loading As New LoadingParameters With {.Explosive = New Explosive(), .ChargeRadius = 0.045, .MinCollarLength = 2, .LoadingDelta = 1, .Staggered = True, .PlugDistance = 1, .MinChargeLength = 1}
            Dim priming As New PrimingParameters With {.Primer = New Primer(), .StartPosition = PrimingParameters.PrimerPlacementStart.FromToeOfHole, .DistanceToEndOfCharge = 0.5, .MaxPrimerSpacing = 15}
            Call New LoadingModule4().LoadHoles(ring.Holes.ToList(), loading)
            Call New PrimingModule().primeHoles(ring.Holes, priming)
            For i = 0 To ring.Holes.Count - 1
                Dim h = ring.Holes(i)
                Dim c = Assert.Single(h.Charges)
                Assert.Equal(If(i Mod 2 = 0, 2.0, 3.0), c.From, 6)
                Assert.Equal(h.length() - 1, c.To, 6)
                Assert.Equal(0.045, c.Radius, 6)
                Assert.Equal(c.To - 0.5, Assert.Single(c.primingPoints).distanceToCollar, 6)
            Next
        End Sub

        <Fact>
        Public Sub DrillCannotBePlacedWithoutDriftOrRoom()
            Dim drill As New DrillRig() With {.PivotPointHeight = 1.5}
            Dim placement As New DrillPlacementModule(drill, {Drift})
            ' A ring plane beyond the drift's end cuts no drift.
            Assert.Throws(Of DrillingException)(Function() placement.SetupDrill(New Plane3(New Point3(0, 60, 0), Vector3.North), 0, 0, New Point3(0, 60, 0), 0, False))
            ' Wall offsets wider than the drift leave no room for the drill.
            Assert.Throws(Of DrillingException)(Function() placement.SetupDrill(RingPlane, 3, 3, New Point3(0, 0, 0), 0, False))
        End Sub

        <Fact>
        Public Sub WithoutDriftTheRegionIsSetInTheRigsOutlineAndKeepsItsMast()
            ' As the hole layout's manual drill region falls back on the rig's outline when no drift is found.
            Dim drill As New DrillRig() With {.Width = 3, .Height = 2, .MastWidth = 0.4, .MastLength = 6, .MastPivotOffset = 1}
            Dim boundary = drill.RetrieveDrillRigBoundary(New Point3(0, 60, 0), 0)
            Dim region As New PivotingRegion2(boundary, 0.5, 0.5, drill.ConstructMastOutline(), drill.Width, drill.Height)
            Assert.Equal({New Point3(-1, 60, 2), New Point3(1, 60, 2)}, region.ControlPoints)
            Assert.Equal(boundary.Points, Assert.Single(region.PivotBoundaryPath()).Points)

            Dim stream As New IO.MemoryStream()
            region.WriteToStream(stream, Nothing)
            stream.Position = 0
            ' A hole straight up from a pivot drawn at (1, 1): the mast runs 1 m below it to 5 m above it.
            Dim mast = New PivotingRegion2(stream).GetMastOutline(Vector3.Up, New PointF(1, 1))
            Assert.Equal(0.8F, mast.Min(Function(p) p.X), 4)
            Assert.Equal(1.2F, mast.Max(Function(p) p.X), 4)
            Assert.Equal(0.0F, mast.Min(Function(p) p.Y), 4)
            Assert.Equal(6.0F, mast.Max(Function(p) p.Y), 4)
        End Sub

    End Class

End Namespace
