Imports System.IO
Imports UU_IO.DXF
Imports UU_IO.Datamine.Writers
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Math.Units

Namespace Aegis.ImportExport

    ''' <summary>
    ''' The mesh files the import window takes, read by its importers as the import progress window
    ''' runs them (a background worker each).
    ''' </summary>
    Public Class MeshImportTests

        Private Shared ReadOnly Tetrahedron As New List(Of Point3) From {New Point3(0, 0, 0), New Point3(1, 0, 0), New Point3(0, 1, 0), New Point3(0, 0, 1)}

        Private Shared Function TempFile(name As String) As String
            Dim folder = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
            Directory.CreateDirectory(folder)
            Return Path.Combine(folder, name)
        End Function

        Private Shared Sub Run(importer As Global.Aegis.WireframeFileImporter)
            importer.RunWorkerAsync()
            Dim waited = Stopwatch.StartNew()
            While importer.IsBusy AndAlso waited.Elapsed.TotalSeconds < 30
                Threading.Thread.Sleep(20)
            End While
            Assert.False(importer.IsBusy)
        End Sub

        <Fact>
        Public Sub DxfMeshIsImportedInMetresWithItsLayer()
            Dim file = TempFile("stope.dxf")
            Dim points = Tetrahedron.Select(Function(p) New Geometry.Point3D(p.x, p.y, p.z)).ToList()
            Dim faces As New List(Of Geometry.MeshFace) From {
                New Geometry.MeshFace(New List(Of Integer) From {0, 2, 1}), New Geometry.MeshFace(New List(Of Integer) From {0, 1, 3}),
                New Geometry.MeshFace(New List(Of Integer) From {1, 2, 3}), New Geometry.MeshFace(New List(Of Integer) From {0, 3, 2})}
            ' Written in feet: the import window is told the file's unit, and the mesh comes in metres.
            Call New DXFDocument(New LengthConverter(Length.Unit.m, Length.Unit.ft)).Write(file, New List(Of Geometry.Mesh) From {New Geometry.Mesh("Stope walls", points, faces)})
            Dim importer As New Global.Aegis.DXFMeshFileImporter(file, Length.Unit.Feet)
            Run(importer)
            Dim mesh = importer.AegisMeshes.Single()
            Assert.Equal("Stope walls", mesh.Id)
            Assert.Equal("stope", mesh.GroupName)
            Assert.Equal(4, mesh.triangleIndices.Count)
            For Each p In Tetrahedron
                Assert.Contains(mesh.points, Function(q) q.EffectivelyEquals(p, 0.000001))
            Next
        End Sub

        <Fact>
        Public Sub DatamineWireframePairIsImported()
            Dim prefix = TempFile("pit")
            Dim triangles As New List(Of TrianglePointIndexSet) From {
                New TrianglePointIndexSet(0, 2, 1), New TrianglePointIndexSet(0, 1, 3), New TrianglePointIndexSet(1, 2, 3), New TrianglePointIndexSet(0, 3, 2)}
            Dim writer As New DatamineMeshWriter(prefix, {New Mesh(Tetrahedron, triangles)}, 1.0)
            writer.write()
            ' A Datamine wireframe is a points file and a triangles file named alike.
            Dim pointFile = prefix & Global.Aegis.ProjectConstants.Mesh_DatamineFileSuffix
            Dim triangleFile = prefix & Global.Aegis.ProjectConstants.Mesh_DatamineTriangleFileSuffix
            File.Move(writer.PointFileName, pointFile)
            File.Move(writer.TriangleFileName, triangleFile)
            Dim importer As New Global.Aegis.DatamineMeshFileImporter(triangleFile, pointFile, Length.Unit.Meters)
            Run(importer)
            Dim mesh = importer.Meshes.Single()
            Assert.Equal(4, mesh.triangleIndices.Count)
            For Each p In Tetrahedron
                Assert.Contains(mesh.points, Function(q) q.EffectivelyEquals(p, 0.000001))
            Next
        End Sub

        <Fact>
        Public Sub DxfFileWithBadRecordGivesNoMesh()
            ' A vertex coordinate that is not a number: the importer keeps no mesh, which the
            ' import progress window reports as a file it could not import.
            Dim file = TempFile("bad.dxf")
            IO.File.WriteAllText(file, String.Join(vbLf, {"0", "SECTION", "2", "ENTITIES", "0", "3DFACE", "8", "Walls",
                "10", "zero", "20", "0", "30", "0", "11", "1", "21", "0", "31", "0", "12", "0", "22", "1", "32", "0", "13", "0", "23", "1", "33", "0",
                "0", "ENDSEC", "0", "EOF"}))
            Dim importer As New Global.Aegis.DXFMeshFileImporter(file, Length.Unit.Meters)
            Run(importer)
            Assert.Null(importer.AegisMeshes)
        End Sub

    End Class

End Namespace
