Imports System.IO
Imports UU_IO.Datamine.Readers
Imports UU_IO.Datamine.Writers
Imports UUBase.Common.Math.Geometry

Namespace UUIO

    Public Class DataminePointsTests

        <Fact>
        Public Sub PointsWrittenAreReadBackInTheirOrder()
            Dim file = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".dm")
            ' Written without attributes (their text goes through a hidden-string helper): a point
            ' file without an ID column keys its points by record number.
            Dim points = {Tuple.Create(New Point3(1, 2, 3), New Dictionary(Of String, String)),
                          Tuple.Create(New Point3(-4, 5.5, 6), New Dictionary(Of String, String))}
            Try
                Call New DataminePointWithAttributesWriter(file, points, Nothing, 1.0).write()
                Dim reader As New DataminePointsFileReader(file)
                reader.Read()
                Assert.Equal({"1", "2"}, reader.Points.Keys)
                Dim first = reader.Points("1")
                Assert.Equal({1.0, 2.0, 3.0}, {first.X, first.Y, first.Z})
                Assert.Equal({-4.0, 5.5, 6.0}, {reader.Points("2").X, reader.Points("2").Y, reader.Points("2").Z})

                ' A strings file has no point columns.
                Call New DatamineStringWriter(file, {New PiecewiseLinearPath3({New Point3(1, 2, 3), New Point3(4, 5, 6)})}, 1.0).write()
                Assert.Throws(Of ArgumentException)(Sub() Call New DataminePointsFileReader(file).Read())
            Finally
                IO.File.Delete(file)
            End Try
        End Sub

    End Class

End Namespace
