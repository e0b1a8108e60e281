Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry

Namespace Aegis.BlockModel

    ''' <summary>Meshing the block model by its legend (Main's wireframeBlockModelButton → WireframeBlockModel).</summary>
    Public Class WireframeBlockModelTests

        ''' <summary>
        ''' Three blocks of 10 along X with Cu 1, 5 and 1; each legend entry's mesh must enclose
        ''' only the blocks whose value falls in its range.
        ''' </summary>
        <Fact>
        Public Sub EachLegendEntryIsMeshedRoundTheBlocksItsRangeHolds()
            Dim model As New Global.UUBase.Common.Core.BlockModel(New Point3(0, 0, 0), New Vector3(10, 10, 10), 3, 1, 1, {"Cu"}, "BM")
            model.Insert(0, {1.0})
            model.Insert(1, {5.0})
            model.Insert(2, {1.0})
            Dim legend As New Legend()
            Dim low = legend.add()
            low.UpperBound = 2
            Dim high = legend.add()
            high.LowerBound = 2
            high.UpperBound = 10

            ' Only the middle block's 5 lies in the high range, so its box runs from x 10 to 20.
            Dim middle = Global.Aegis.WireframeBlockModel.MeshEntry(model, 0, high).BoundingBox
            Assert.Equal({10.0, 0.0, 0.0, 20.0, 10.0, 10.0}, {middle.Item1.X, middle.Item1.Y, middle.Item1.Z, middle.Item2.X, middle.Item2.Y, middle.Item2.Z})
            ' The low range holds both end blocks; their combined bounding box runs from x 0 to
            ' 30, gap included.
            Dim ends = Global.Aegis.WireframeBlockModel.MeshEntry(model, 0, low).BoundingBox
            Assert.Equal({0.0, 30.0}, {ends.Item1.X, ends.Item2.X})
            ' An entry added with no bounds set produces no triangles.
            Dim none = legend.add()
            Assert.Empty(Global.Aegis.WireframeBlockModel.MeshEntry(model, 0, none).triangleIndices)
        End Sub

    End Class

End Namespace
