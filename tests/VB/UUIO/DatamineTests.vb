Imports System.IO
Imports UU_IO.Datamine.Readers
Imports UU_IO.Datamine.Writers
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Math.Units

Namespace UUIO

    ''' <summary>
    ''' Each test writes its files under a fresh name in the temp folder and deletes them in its
    ''' Finally block, so a failed assertion leaves nothing behind and tests never share a file.
    ''' </summary>
    Public Class DatamineTests

        ''' <summary>
        ''' The 32 hex digits of a GUID in "N" format make a name with no hyphens and no extension,
        ''' so one writer can place several files beside it.
        ''' </summary>
        Private Shared Function TempPrefix() As String
            Return Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        End Function

        Private Shared Sub DeleteAll(prefix As String)
            ' The pattern is the prefix's file name followed by "*", so every file whose name
            ' starts with the prefix is deleted, such as the point and triangle files of one mesh.
            For Each file In Directory.GetFiles(Path.GetDirectoryName(prefix), Path.GetFileName(prefix) & "*")
                IO.File.Delete(file)
            Next
        End Sub

        <Fact>
        Public Sub MeshWrittenIsReadBack()
            Dim prefix = TempPrefix()
            ' A closed tetrahedron, written in feet and read back in metres.
            Dim points As New List(Of Point3) From {New Point3(0, 0, 0), New Point3(1, 0, 0), New Point3(0, 1, 0), New Point3(0, 0, 1)}
            ' Each triangle lists three indexes into points, and the order of those indexes is
            ' checked again after reading.
            Dim triangles As New List(Of TrianglePointIndexSet) From {
                New TrianglePointIndexSet(0, 2, 1), New TrianglePointIndexSet(0, 1, 3), New TrianglePointIndexSet(1, 2, 3), New TrianglePointIndexSet(0, 3, 2)}
            Try
                ' The scale is one metre expressed in feet, about 3.28. The reader below gets a
                ' converter for the same unit pair, so the two steps cancel out.
                Dim writer As New DatamineMeshWriter(prefix, {New Mesh(points, triangles)}, Length.Convert(1.0, Length.Unit.m, Length.Unit.ft))
                writer.write()
                Dim reader As New DataMineMeshReader(writer.PointFileName, writer.TriangleFileName, New LengthConverter(Length.Unit.m, Length.Unit.ft))
                reader.read()
                ' Single also proves that exactly one mesh came back.
                Dim mesh = reader.meshes.Single()
                Assert.Equal(4, mesh.triangleIndices.Count)
                Assert.Equal(4, mesh.points.Count)
                For Each p In points
                    ' Points are matched within 1e-6 and by containment rather than by position,
                    ' because the unit conversion can leave rounding error and the order of points
                    ' in the file is not asserted.
                    Assert.Contains(mesh.points, Function(q) q.EffectivelyEquals(p, 0.000001))
                Next
                ' Each triangle keeps its corners and their order.
                For Each t In mesh.triangleIndices
                    ' The corners are found through the indexes that were read back. They must
                    ' match one written triangle in the same order, so a triangle with reversed
                    ' winding would fail even though it has the same three points.
                    Dim corners = {mesh.points(t.P1), mesh.points(t.P2), mesh.points(t.P3)}
                    Assert.Contains(triangles, Function(s) points(s.P1).EffectivelyEquals(corners(0), 0.000001) AndAlso points(s.P2).EffectivelyEquals(corners(1), 0.000001) AndAlso points(s.P3).EffectivelyEquals(corners(2), 0.000001))
                Next
            Finally
                DeleteAll(prefix)
            End Try
        End Sub

        <Fact>
        Public Sub PolylinesWrittenAreReadBack()
            Dim file = TempPrefix() & ".dm"
            Dim first As New PiecewiseLinearPath3({New Point3(1, 2, 3), New Point3(4, 5, 6), New Point3(7, 8, 9)})
            Dim second As New PiecewiseLinearPath3({New Point3(-1, 0, 0.5), New Point3(-2, 0, 0.5)})
            Try
                Call New DatamineStringWriter(file, {first, second}, 1.0).write()
                ' The name is fully qualified because Imports System.IO also brings
                ' System.IO.StringReader into scope.
                Dim reader As New UU_IO.Datamine.Readers.StringReader(file)
                reader.Read()
                Assert.Equal(2, reader.Strings.Count)
                ' Exact equality holds because the scale is 1.0, and indexing by 0 and 1 checks
                ' that the strings keep their order.
                Assert.Equal(first.points, reader.Strings(0).points)
                Assert.Equal(second.points, reader.Strings(1).points)
            Finally
                IO.File.Delete(file)
            End Try
        End Sub

        <Fact>
        Public Sub StringsWithAttributesAreWrittenOneRecordAVertex()
            Dim file = TempPrefix() & ".dm"
            ' The attribute texts are empty: any other goes through a hidden-string helper.
            Dim attributes = Function() New Dictionary(Of String, String) From {{"HOLE", ""}}
            Dim strings = {Tuple.Create(New PiecewiseLinearPath3({New Point3(1, 2, 3), New Point3(4, 5, 6), New Point3(7, 8, 9)}), attributes()),
                           Tuple.Create(New PiecewiseLinearPath3({New Point3(-1, 0, 0.5), New Point3(-2, 0, 0.5)}), attributes())}
            ' The width is 6 for HOLE, and the key list passed next decides which attributes
            ' become columns and in what order.
            Dim widths As New Dictionary(Of String, Integer) From {{"HOLE", 6}}
            Try
                Call New DatamineStringsWithAttributesWriter(file, strings, widths, widths.Keys.ToList(), 1.0).write()
                Dim reader As New DatamineFileReader(file)
                reader.Read()
                ' Names are trimmed before they are compared. The single HOLE attribute, at width
                ' 6, is expected to take two field entries.
                Assert.Equal({"XP", "YP", "ZP", "PTN", "PVALUE", "IGRADE", "ITIME", "ICLASS", "HOLE", "HOLE"}, reader.Fields.Select(Function(f) f.Name.Trim()))
                ' Each vertex: its coordinates, its number in its string and the string's number.
                Dim expected = {{1.0, 2, 3, 1, 1}, {4, 5, 6, 2, 1}, {7, 8, 9, 3, 1}, {-1, 0, 0.5, 1, 2}, {-2, 0, 0.5, 2, 2}}
                ' There are five records: three vertices in the first string and two in the
                ' second.
                Assert.Equal(5, reader.DataRecords.Count)
                For r = 0 To 4
                    For c = 0 To 4
                        Assert.Equal(expected(r, c), Convert.ToDouble(reader.DataRecords(r)(c)))
                    Next
                Next
            Finally
                IO.File.Delete(file)
            End Try
        End Sub

        <Fact>
        Public Sub OtherFilesAreRefused()
            Dim file = TempPrefix() & ".dm"
            Try
                Call New DatamineStringWriter(file, {New PiecewiseLinearPath3({New Point3(1, 2, 3), New Point3(4, 5, 6)})}, 1.0).write()
                ' A strings file is no wireframe points file.
                Dim points As New WireframePointsFileReader(file)
                ' Assert.Throws needs exactly ArgumentException, not a subclass, and the message
                ' is checked as well.
                Dim refused = Assert.Throws(Of ArgumentException)(Sub() points.Read())
                Assert.Contains("not a wireframe points file", refused.Message)
                ' A file that is not a Datamine file at all.
                IO.File.WriteAllBytes(file, New Byte(1023) {})
                Assert.ThrowsAny(Of Exception)(Sub() Call New UU_IO.Datamine.Readers.StringReader(file).Read())
            Finally
                IO.File.Delete(file)
            End Try
        End Sub

    End Class

End Namespace
