Imports System.IO
Imports UU_IO.Surpac.Readers
Imports UU_IO.Surpac.Writers
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Math.Units

Namespace UUIO

    Public Class SurpacTests

        <Fact>
        Public Sub PolylinesWrittenAreReadBack()
            Dim file = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".str")
            ' The x value of 1.25 checks that a fractional coordinate survives scaling in both
            ' directions.
            Dim first As New PiecewiseLinearPath3({New Point3(1.25, 2, 3), New Point3(4, 5, 6), New Point3(7, 8, 9)})
            Dim second As New PiecewiseLinearPath3({New Point3(-1, 0, 0.5), New Point3(-2, 0, 0.5)})
            Try
                ' Written in feet with the ring's name beside each point, read back in metres.
                Dim strings As New List(Of StringFileWriter.StringContainer) From {
                    New StringFileWriter.StringContainer(first, New Dictionary(Of String, String) From {{"ID", "R1"}}),
                    New StringFileWriter.StringContainer(second)}
                ' The scale is one metre in feet, and the reader's converter below uses the same
                ' unit pair, so the coordinates come back unscaled.
                Call New StringFileWriter(file, strings, Length.Convert(1.0, Length.Unit.m, Length.Unit.ft)).write()
                ' The attribute value is written into the file as text.
                Assert.Contains("R1", IO.File.ReadAllText(file))
                Dim reader As New StringFileReader(file, New LengthConverter(Length.Unit.m, Length.Unit.ft))
                reader.Read()
                Assert.Equal(2, reader.Strings.Count)
                For i = 0 To 2
                    ' The points are compared within 0.001 rather than exactly, because they pass
                    ' through two unit conversions.
                    Assert.True(reader.Strings(0).points(i).EffectivelyEquals(first.points(i), 0.001))
                Next
                For i = 0 To 1
                    Assert.True(reader.Strings(1).points(i).EffectivelyEquals(second.points(i), 0.001))
                Next
            Finally
                IO.File.Delete(file)
            End Try
        End Sub

        <Fact>
        Public Sub BadRecordIsRefusedWithItsLine()
            Dim file = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".str")
            Try
                ' The fourth line holds "two" where a coordinate should be, while the earlier
                ' lines parse.
                IO.File.WriteAllLines(file, {"header", "0, 0.000, 0.000, 0.000,", "1, 2.0, 1.0, 3.0", "1, two, 1.0, 3.0"})
                Dim refused = Assert.Throws(Of InvalidDataException)(Sub() Call New StringFileReader(file).Read())
                Assert.Contains("Line 4", refused.Message)
            Finally
                IO.File.Delete(file)
            End Try
        End Sub

    End Class

End Namespace
