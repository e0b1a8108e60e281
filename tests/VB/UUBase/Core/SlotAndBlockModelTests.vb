Imports System.IO
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry

Namespace UUBase.CoreEntities

    Public Class SlotAndBlockModelTests

        <Fact>
        Public Sub SlotPatternFileReadsBackAndTheRigNamesTheBitsItLacks()
            Dim hole1 As New SlotPatternHole("S1", 0, 0, 0.0445, True, 1)
            ' The reamer carries two radii, and Radius reads back as 0.1, the larger and last of
            ' them.
            Dim reamer As New SlotPatternHole("S2", 0.3, 0, 0, False, 2) With {.Radii = {0.0445, 0.1}}
            Dim pattern As New SlotPattern("Slot A", {hole1, reamer}, New PathF({New PointF(0, 0), New PointF(1, 0), New PointF(1, 1)}))
            Dim folder = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
            Try
                Dim file = SlotSaveObjectFactory.SaveFileToFolder(pattern, folder, ".slot", False)
                ' Saving the same pattern twice writes a second file instead of overwriting the
                ' first.
                Dim second = SlotSaveObjectFactory.SaveFileToFolder(pattern, folder, ".slot", False)
                Assert.NotEqual(file, second)
                Dim read = SlotSaveObjectFactory.LoadFromFile(file)
                Assert.Equal("Slot A", read.Id)
                Assert.Equal({0.0445, 0.1}, read.Holes(1).Radii)
                Assert.Equal(0.1, read.Holes(1).Radius)
                Assert.Equal(3, read.Boundary.Points.Count)
                Assert.Equal(2, SlotSaveObjectFactory.LoadFilesFromFolder(folder, ".slot").Count)

                ' A corrupt file makes LoadFromFile return Nothing, and the folder loader skips
                ' it, so it still finds two patterns.
                IO.File.WriteAllBytes(Path.Combine(folder, "broken.slot"), {1, 2, 3})
                Assert.Null(SlotSaveObjectFactory.LoadFromFile(Path.Combine(folder, "broken.slot")))
                Assert.Equal(2, SlotSaveObjectFactory.LoadFilesFromFolder(folder, ".slot").Count)
            Finally
                If Directory.Exists(folder) Then Directory.Delete(folder, True)
            End Try

            Dim rig As New DrillRig("R", "Rig", 1.8, 20, 1.6)
            rig.AvailableHoleDiameters.Add(New DrillRigHoleDiameter(1, 89, 0.8))
            ' The rig's one 89 mm size covers the 0.0445 radius, since 2 × 44.5 mm = 89 mm. Only
            ' the reamer's 0.1 radius, 200 mm across, is missing, so the pattern is not drillable.
            Assert.Equal({200.0}, rig.WhichSlotDiametersAreMissing(pattern))
            Assert.False(rig.IsSlotPatternDrillable(pattern))
            Dim hole As Hole = HoleFactory.NewStraightHole("H", New Point3(0, 0, 0), New Point3(0, 0, 12), 0.05, False)
            ' The reamer's drilled length for a 12 m hole is 24 m, twice the hole length.
            Assert.Equal(24.0, reamer.GetDrilledLength(hole), 9)
        End Sub

        <Fact>
        Public Sub BlockModelFieldAveragesSubBlocksByVolumeAndSlicesByLegend()
            ' Two 10 m blocks lie along X from the origin, with one value field named Cu.
            Dim model As New BlockModel(New Point3(0, 0, 0), New Vector3(10, 10, 10), 2, 1, 1, {"Cu"}, "BM")
            model.Insert(0, {1.0})
            ' Block 1 is filled by two sub-blocks of 500 m³ and 250 m³.
            model.Insert(1, New BlockModel.BlockModelEntry(New Point3(12.5, 5, 5), New Vector3(5, 10, 10), {2.0}))
            model.Insert(1, New BlockModel.BlockModelEntry(New Point3(17.5, 5, 2.5), New Vector3(5, 10, 5), {5.0}))
            Assert.Equal(2, model.ChildEntryCount)
            Dim field = model.GetScalarField(0)
            Assert.Equal(1.0F, field(0))
            ' Block 1's value is the volume-weighted mean (2·500 + 5·250) / 750 = 3.
            Assert.Equal(CSng((2.0 * 500 + 5.0 * 250) / 750), field(1), 5)

            Dim legend As New Legend()
            ' The legend has two bands: values up to 1.5, then values up to 10.
            legend.add().UpperBound = 1.5
            legend.add().UpperBound = 10
            Dim plane As New CoordinatePlane3(New Point3(0, 5, 0), New Vector3(0, 1, 0))
            ' The plane y = 5 cuts every block. Block 0, with value 1, falls in the first band as
            ' one four-point polygon, and both sub-blocks fall in the second band.
            Dim slices = model.Slice(plane, legend, 0)
            Assert.Single(slices(0).Item2)
            Assert.Equal(2, slices(1).Item2.Count)
            Assert.Equal(4, slices(0).Item2(0).Points.Length)

            Using ms As New MemoryStream()
                ' Writing the model and reading it back from the same stream reproduces the scalar
                ' field.
                model.Write(ms, calmeZo.Aegis.Base.Version.MostRecent)
                ms.Position = 0
                Assert.Equal(field, New BlockModel(ms).GetScalarField(0))
            End Using
        End Sub

    End Class

End Namespace
