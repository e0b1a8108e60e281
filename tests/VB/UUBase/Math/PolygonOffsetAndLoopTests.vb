Imports UUBase.Common.Math.Geometry

Namespace UUBase.Math

    Public Class PolygonOffsetAndLoopTests

        Private Shared Function Square(x0 As Single, y0 As Single, size As Single) As PolygonF
            Return New PolygonF({New PointF(x0, y0), New PointF(x0 + size, y0), New PointF(x0 + size, y0 + size), New PointF(x0, y0 + size)})
        End Function

        <Fact>
        Public Sub OffsetGrowsTheOutlineAndShrinksItsHoleAndEdgesCountAsAsked()
            ' As the remote drilling model widens each mesh section by the drilling distance.
            Dim ring As New ComplexPolygonF(Square(0, 0, 10), {Square(3, 3, 4)})
            Dim grown = Assert.Single(ComplexPolygonFExtensions.Offset(ring, 1.0))
            ' 10 x 10 with 1 m round it (round corners), less the hole shrunk to 2 x 2.
            Assert.Equal(100 + 40 + System.Math.PI - 4, grown.Area(), 1)
            Assert.True(grown.Contains(New PointF(10.5F, 5), False))
            Assert.False(grown.Contains(New PointF(4.5F, 5), False))
            Assert.True(grown.Contains(New PointF(3.5F, 5), False))

            Assert.True(ring.Contains(New PointF(10, 5), True))
            Assert.False(ring.Contains(New PointF(10, 5), False))
            Assert.True(ring.Contains(New PointF(3, 5), True))
            Assert.False(ring.Contains(New PointF(3, 5), False))
        End Sub

        <Fact>
        Public Sub LoopSectionRunsForwardsPastTheLoopsStart()
            ' A 4 x 4 square loop (16 m round, not closed explicitly) from 14 m to 2 m runs through its first corner.
            Dim square As New Polyline({New Point3(0, 0, 0), New Point3(4, 0, 0), New Point3(4, 4, 0), New Point3(0, 4, 0)})
            Dim section = PolylineFactory.CreateLoopSection(square, 14, 2)
            Assert.Equal(4.0, section.length(), 9)
            Assert.Equal({New Point3(0, 2, 0), New Point3(0, 0, 0), New Point3(2, 0, 0)}, section.Points)
        End Sub

    End Class

End Namespace
