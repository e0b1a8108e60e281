Imports System.IO
Imports UU_IO.DXF
Imports UU_IO.DXF.Exceptions
Imports UU_IO.DXF.Geometry
Imports UUBase.Common.Math.Units

Namespace UUIO

    Public Class DxfTests

        ''' <summary>
        ''' The extension is appended to a GUID in "N" format, so each test gets a file of its own.
        ''' </summary>
        Private Shared Function TempFile(extension As String) As String
            Return Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & extension)
        End Function

        <Fact>
        Public Sub PolylineWrittenIsReadBack()
            Dim file = TempFile(".dxf")
            Dim points As New List(Of Point3D) From {New Point3D(1, 2, 3), New Point3D(4.5, -5, 6), New Point3D(7, 8, 9.25)}
            ' The layer comes from the first constructor argument, and the third argument, True,
            ' is read back as IsClosed.
            Dim written As New Polyline("Ring 1", points, True) With {.DXFColorCode = 3}
            Try
                Call New DXFDocument().Write(file, New List(Of Polyline) From {written})
                Dim doc As New DXFDocument()
                doc.Read(file)
                ' No converter is given, so the vertices pass through unchanged and are compared
                ' exactly.
                Dim read = doc.Sections(DXFDocument.Entities_Section).Polylines.Single()
                Assert.Equal("Ring 1", read.Layer)
                Assert.True(read.IsClosed)
                Assert.Equal(points, read.Vertices)
            Finally
                IO.File.Delete(file)
            End Try
        End Sub

        <Fact>
        Public Sub MeshWrittenIsReadBackInFileUnits()
            Dim file = TempFile(".dxf")
            Dim points As New List(Of Point3D) From {New Point3D(0, 0, 0), New Point3D(1, 0, 0), New Point3D(0, 1, 0), New Point3D(0, 0, 1)}
            ' One triangle and one quad, whose corner order 0, 1, 3, 2 must survive the round
            ' trip.
            Dim faces As New List(Of MeshFace) From {New MeshFace(New List(Of Integer) From {0, 1, 2}), New MeshFace(New List(Of Integer) From {0, 1, 3, 2})}
            Dim feet As New LengthConverter(Length.Unit.m, Length.Unit.ft)
            Try
                ' Written in feet, read back in metres through the same converter.
                Call New DXFDocument(feet).Write(file, New List(Of Mesh) From {New Mesh("Stope", points, faces)})
                Dim content = IO.File.ReadAllText(file)
                ' Point (1, 0, 0) in metres is about 3.2808399 feet, so its x value should start a
                ' line with "3.28083".
                Assert.Contains(vbLf & "3.28083", content)
                Dim doc As New DXFDocument(feet)
                doc.Read(file)
                Dim mesh = doc.Sections(DXFDocument.Entities_Section).Meshes.Single()
                Assert.Equal("Stope", mesh.Layer)
                Assert.Equal(4, mesh.Points.Count)
                For i = 0 To 3
                    Assert.True(mesh.Points(i).ToPoint3().EffectivelyEquals(points(i).ToPoint3(), 0.000001))
                Next
                ' Only the first three entries of the triangle's list are checked, while the
                ' quad's list must match in full.
                Assert.Equal({0, 1, 2}, mesh.Faces(0).FaceIndexList.Take(3))
                Assert.Equal({0, 1, 3, 2}, mesh.Faces(1).FaceIndexList)
            Finally
                IO.File.Delete(file)
            End Try
        End Sub

        <Fact>
        Public Sub PointsAreReadInTheSameUnitsAsLines()
            ' Each DXF record is a group code followed by a value. Code 0 starts an entity, 8
            ' gives its layer, 10/20/30 give a position and 11/21/31 give a line's end.
            Dim content = String.Join(vbLf, {"0", "SECTION", "2", "ENTITIES",
                "0", "POINT", "8", "Survey", "10", "32.8084", "20", "0", "30", "0",
                "0", "LINE", "8", "Survey", "10", "0", "20", "0", "30", "0", "11", "32.8084", "21", "0", "31", "0",
                "0", "ENDSEC", "0", "EOF"})
            Dim doc As New DXFDocument(New LengthConverter(Length.Unit.m, Length.Unit.ft))
            doc.Read(New MemoryStream(Text.Encoding.ASCII.GetBytes(content)))
            Dim entities = doc.Sections(DXFDocument.ENTITIES)
            Dim point = entities.Points.Single()
            ' The point and the line end are both read through the same converter. For example,
            ' 32.8084 ft × 0.3048 = 10.0000003 m, which matches 10.0 to four places.
            Assert.Equal(entities.Lines.Single().EndPoint.X, point.X, 9)
            Assert.Equal(10.0, point.X, 4)
            Assert.Equal("Survey", point.Layer)
        End Sub

        <Fact>
        Public Sub LayersLinesFacesAndBlockInsertsAreRead()
            ' The document holds one layer, Walls, with colour index 5; a block B1 holding a line
            ' from (0,0,0) to (1,0,0); a 3DFACE whose third and fourth corners are both (0,1,0);
            ' and an INSERT of B1 at (10,20,30) with spacings under codes 44 and 45.
            Dim content = String.Join(vbLf, {
                "0", "SECTION", "2", "TABLES", "0", "TABLE", "2", "LAYER", "0", "LAYER", "2", "Walls", "62", "5", "0", "ENDTAB", "0", "ENDSEC",
                "0", "SECTION", "2", "BLOCKS", "0", "BLOCK", "2", "B1", "10", "0", "20", "0", "30", "0",
                "0", "LINE", "8", "Walls", "10", "0", "20", "0", "30", "0", "11", "1", "21", "0", "31", "0", "0", "ENDBLK", "0", "ENDSEC",
                "0", "SECTION", "2", "ENTITIES",
                "0", "3DFACE", "8", "Walls", "10", "0", "20", "0", "30", "0", "11", "1", "21", "0", "31", "0", "12", "0", "22", "1", "32", "0", "13", "0", "23", "1", "33", "0",
                "0", "INSERT", "2", "B1", "10", "10", "20", "20", "30", "30", "44", "2.5", "45", "1.75",
                "0", "ENDSEC", "0", "EOF"})
            Dim doc As New DXFDocument()
            doc.Read(New MemoryStream(Text.Encoding.ASCII.GetBytes(content)))
            Dim layer = doc.Sections(DXFDocument.TABLES).Tables("LAYER").Layers.Single()
            Assert.Equal("Walls", layer.Name)
            Assert.Equal(5, layer.ColorIndex)
            Dim entities = doc.Sections(DXFDocument.ENTITIES)
            Dim face = entities.Faces.Single()
            ' The face counts as a triangle because its last two corners coincide.
            Assert.True(face.IsTriangle)
            Assert.Equal(New Point3D(0, 1, 0), face.Point3)
            ' The block's line comes in at the insert's origin.
            Dim line = entities.Lines.Single()
            ' The insert point is added to each end: (0,0,0) moves to (10,20,30) and (1,0,0) moves
            ' to (11,20,30). Only that one line appears among the entities.
            Assert.Equal(New Point3D(10, 20, 30), line.StartPoint)
            Assert.Equal(New Point3D(11, 20, 30), line.EndPoint)
            ' The insert's array spacings keep their fractions.
            Dim insert = entities.Inserts.Single()
            Assert.Equal(2.5, insert.ColumnSpacing)
            Assert.Equal(1.75, insert.RowSpacing)
        End Sub

        <Fact>
        Public Sub BadRecordsAreRefused()
            Dim doc As New DXFDocument()
            ' Code 10 must be followed by a number, so "one" is refused and the bad value is named
            ' in the message.
            Dim bad = Assert.Throws(Of DXFParsingException)(Sub() doc.Read(New MemoryStream(Text.Encoding.ASCII.GetBytes("0" & vbLf & "SECTION" & vbLf & "2" & vbLf & "ENTITIES" & vbLf & "0" & vbLf & "POINT" & vbLf & "10" & vbLf & "one" & vbLf))))
            Assert.Contains("one", bad.Message)
            ' The same document is reused. Here "x" fails because it is not an integer group code.
            Assert.Throws(Of DXFParsingException)(Sub() doc.Read(New MemoryStream(Text.Encoding.ASCII.GetBytes("x" & vbLf & "SECTION" & vbLf))))
            ' The stream ends inside ENTITIES with no ENDSEC or EOF, which gives the end-of-file
            ' exception instead.
            Assert.Throws(Of DXFEndOfFileException)(Sub() doc.Read(New MemoryStream(Text.Encoding.ASCII.GetBytes("0" & vbLf & "SECTION" & vbLf & "2" & vbLf & "ENTITIES" & vbLf))))
        End Sub

    End Class

End Namespace
