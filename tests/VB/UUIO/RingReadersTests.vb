Imports System.IO
Imports UU_IO.Datamine.Readers
Imports UUBase.Common.Math.Units

Namespace UUIO

    Public Class RingReadersTests

        <Fact>
        Public Sub RingsOfAFileInFeetAreReadInMetres()
            Dim file = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".csv")
            ' Both rows belong to ring R1 with the same origin, so they are expected to form one
            ' ring with two holes.
            IO.File.WriteAllLines(file, {"RING,HOLE,PTN,XORIG,YORIG,ZORIG,XP,YP,ZP",
                                         "R1,1,H1,10,20,30,11,21,31",
                                         "R1,2,H2,10,20,30,12,22,32"})
            Try
                ' The file's lengths are in the converter's target unit (feet), read in its base unit.
                Dim reader As New CSVRingReader(file, New LengthConverter(Length.Unit.Meter, Length.Unit.Foot))
                reader.Read()
                Dim ring = Assert.Single(reader.Rings)
                Assert.Equal("R1", ring.Name)
                ' Ten feet × 0.3048 = 3.048 metres, checked to nine decimal places.
                Assert.Equal(10 * 0.3048, ring.Origin.x, 9)
                Assert.Equal(2, ring.Holes.Count)

                ' Without a converter the lengths are kept as read.
                Dim plain As New CSVRingReader(file, Nothing)
                plain.Read()
                Assert.Equal(10.0, plain.Rings(0).Origin.x, 9)
            Finally
                IO.File.Delete(file)
            End Try
        End Sub

    End Class

End Namespace
