Imports UUBase.Common.Math.Geometry

Namespace UUBase.Math

    Public Class VoxelTests

        <Fact>
        Public Sub MeshFillsGridAndGridsCombine()
            Dim box = Mesh.CreateBox(New Point3(0.5, 0.5, 0.5), New Point3(3.5, 2.5, 1.5))
            Dim grid = BooleanGrid.CreateGrid(Point3.Origin, Vector3.East, Vector3.North, Vector3.Up, 6, 6, 6, box)
            ' The asserted cells match samples at whole-number points: x 1..3, y 1..2, z 1, which
            ' is 6 cells. The sample (0, 1, 1) falls outside the box.
            Assert.Equal(3 * 2 * 1, grid.SolidCount())
            Assert.True(grid(1, 1, 1)) : Assert.False(grid(0, 1, 1))
            Assert.False(grid.PotentialErrors)
            ' The second box covers x 3..5, y 1, z 1, which is 3 cells, and shares only (3, 1, 1)
            ' with the first grid. So the union is 6 + 3 - 1 = 8 and the difference is 5.
            Dim other = BooleanGrid.CreateGrid(Point3.Origin, Vector3.East, Vector3.North, Vector3.Up, 6, 6, 6, Mesh.CreateBox(New Point3(2.5, 0.5, 0.5), New Point3(5.5, 1.5, 1.5)))
            Assert.Equal(1, grid.Intersection(other).SolidCount())
            Assert.Equal(8, grid.Union(other).SolidCount())
            Assert.Equal(5, grid.Minus(other).SolidCount())
            Assert.Equal(216 - 6, grid.Compliment().SolidCount())
            ' Dropping entries 8 and 9 opens the box, and the fault-tolerant builder flags this
            ' instead of failing.
            Dim open As New Mesh(box.points, box.triangleIndices.Where(Function(t, i) i <> 8 AndAlso i <> 9))
            Assert.True(BooleanGrid.CreateGridFaultTollerant(Point3.Origin, Vector3.East, Vector3.North, Vector3.Up, 6, 6, 6, {open}).PotentialErrors)
        End Sub

        <Fact>
        Public Sub IsosurfaceOfASphereIsClosedAndOutward()
            Dim n = 21
            Dim data(n * n * n - 1) As Single
            For k = 0 To n - 1
                For j = 0 To n - 1
                    For i = 0 To n - 1
                        ' Each sample holds 8 minus its distance from (10, 10, 10), so level 0 is
                        ' a sphere of radius 8. Its volume is 4/3·π·512, checked within the bounds
                        ' in the InRange assertion.
                        data(i + j * n + k * n * n) = CSng(8 - System.Math.Sqrt((i - 10) ^ 2 + (j - 10) ^ 2 + (k - 10) ^ 2))
                    Next
                Next
            Next
            Dim sphere = New Mesher(Point3.Origin, Vector3.East, Vector3.North, Vector3.Up, n, n, n, data).Mesh(0)
            Assert.Empty(sphere.BoundaryLoops())
            Assert.InRange(sphere.SignedVolume(), 0.95 * 4 / 3 * System.Math.PI * 512, 1.01 * 4 / 3 * System.Math.PI * 512)
        End Sub

        <Fact>
        Public Sub GridSurfacesAreClosed()
            Dim grid = BooleanGrid.CreateGrid(Point3.Origin, Vector3.East, Vector3.North, Vector3.Up, 5, 5, 5, Mesh.CreateBox(New Point3(0.5, 0.5, 0.5), New Point3(3.5, 3.5, 3.5)))
            Dim blocky = New BooleanGridMesher(grid).Mesh(BooleanGridMesher.BoundaryMeshingMethod.Voxelized, 0)
            ' The box covers 3 x 3 x 3 whole-number samples, and voxel meshing gives exactly their
            ' 27 unit cells.
            Assert.Equal(27.0, blocky.SignedVolume(), 6)
            ' The marching-tetrahedron surface must also be closed and have positive volume.
            Dim smooth = New BooleanGridMesher(grid).Mesh(BooleanGridMesher.BoundaryMeshingMethod.MarchingTetrahedrons, 1)
            Assert.Empty(smooth.BoundaryLoops())
            Assert.True(smooth.SignedVolume() > 0)
        End Sub

    End Class

End Namespace
