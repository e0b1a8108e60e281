Imports UUBase.Common.Classes
Imports UUBase.Common.Math.Geometry

Namespace UUBase.Math

    Public Class PathsMeshesAndConventionsTests

        ''' <summary>
        ''' Passes when actual lies within plus or minus tolerance of expected; the default
        ''' tolerance of 1e-6 is absolute, not relative.
        ''' </summary>
        Private Shared Sub Near(expected As Double, actual As Double, Optional tolerance As Double = 0.000001)
            Assert.InRange(actual, expected - tolerance, expected + tolerance)
        End Sub

        <Fact>
        Public Sub ReferenceLineMeetsRingPlanes()
            ' The path runs 10 m east, then 10 m north, so its total length is 20.
            Dim path As New PiecewiseLinearPath3({New Point3(0, 0, 0), New Point3(10, 0, 0), New Point3(10, 10, 0)})
            ' The plane y = 5 cuts the second leg halfway, and 0.75 is that point's share of the
            ' whole length: (10 + 5) / 20.
            Near(0.75, path.intersectionParameter(New Plane3(New Point3(0, 5, 0), Vector3.North)))
            ' The plane y = 20 lies past the path's end at y = 10, so no point is returned.
            Assert.Null(path.intersectionPoint(New Plane3(New Point3(0, 20, 0), Vector3.North)))
            ' Unlike intersectionPoint, the component runs on past the end along the last leg: 20
            ' m of path plus 5 m more to reach y = 15 gives 25.
            Near(25, Intersections.IntersectionComponentPlanePath(path, New Plane3(New Point3(0, 15, 0), Vector3.North)))
            ' Before the start, the first leg is run on backwards, so the plane x = -3 gives a
            ' negative component of -3.
            Near(-3, Intersections.IntersectionComponentPlanePath(path, New Plane3(New Point3(-3, 0, 0), Vector3.East)))
            Using ms As New IO.MemoryStream()
                path.writeToStream(ms, calmeZo.Aegis.Base.Version.MostRecent)
                ' Writing leaves the stream at its end, so it is rewound before the path is read
                ' back.
                ms.Position = 0
                Assert.Equal(path, New PiecewiseLinearPath3(ms))
            End Using
        End Sub

        <Fact>
        Public Sub HolePathSectionsAndDistances()
            ' The hole goes 4 m along Z and then 3 m along Y, so its length is 7.
            Dim hole As New Polyline({New Point3(0, 0, 0), New Point3(0, 0, 4), New Point3(0, 3, 4)})
            Near(7, hole.length())
            ' The nearest point on the second leg is (0, 1, 4); that is 4 m plus 1 m along the
            ' hole, which gives 5.
            Near(5, hole.getProjectionComponent(New Point3(5, 1, 4.2)))
            ' The section takes 1 m from each leg, and its points are the start, the corner and
            ' the end.
            Dim part = hole.CloneSection(New Point3(0, 0, 3), New Point3(0, 1, 4))
            Near(2, part.length())
            Assert.Equal(3, part.Points.Count)
            ' A negative distance runs on back past the collar along the first leg, so the Z is
            ' -1.
            Near(-1, hole.getPointAt(-1).Z)
            ' A distance past the length of 7 stops at the end point (0, 3, 4). Running on along
            ' the last leg would instead give a Y of 95.
            Near(3, hole.GetPointOnPolyline(99).Y)
        End Sub

        <Fact>
        Public Sub BoxMeshVolumeSectionAndRay()
            Dim box = Mesh.CreateBox(New Point3(0, 0, 0), New Point3(2, 3, 4))
            ' 2 x 3 x 4 = 24, and the volume is expected to come out positive.
            Near(24, box.SignedVolume())
            Dim section = box.intersect(New Plane3(New Point3(0, 0, 1), Vector3.Up), True)
            ' The cut segments at z = 1 must join into a single 2 x 3 outline of area 6.
            Dim polygons = Plane3Extensions.CalculatePolygons(New CoordinatePlane3(New Point3(0, 0, 1), Vector3.Up), section)
            Assert.Single(polygons)
            Near(6, polygons(0).Area(), 0.0001)
            ' A vertical segment at (1, 1) passes through the bottom face at z = 0 and the top
            ' face at z = 4.
            Dim hits = box.FindIntersectionWith(New LineSegment(New Point3(1, 1, -1), New Point3(1, 1, 10)))
            ' Rounding to 9 digits keeps floating-point noise out of the exact array comparison.
            Assert.Equal({0.0, 4.0}, hits.Select(Function(p) System.Math.Round(p.Z, 9)).ToArray())
            Assert.True(box.Contains(New Point3(1, 1, 1)))
            Dim front = box.getMeshInFrontOf(New Plane3(New Point3(0, 0, 2), Vector3.Up))
            ' The top is 2 x 3 = 6 and the four sides above z = 2 are 2 x (2 + 3) x 2 = 20. No cap
            ' is expected on the cut face.
            Near(6 + 20, front.Area())
            Assert.True(front.points.All(Function(p) p.Z >= 2 - 0.000000001))
        End Sub

        <Fact>
        Public Sub OpenMeshIsClosedAndOverlapsAreClipped()
            Dim box = Mesh.CreateBox(New Point3(0, 0, 0), New Point3(1, 1, 1))
            ' Taking only the first ten entries of triangleIndices leaves an opening, which
            ' closeBoundaries must fill so the volume returns to 1.
            Dim open As New Mesh(box.points, box.triangleIndices.Take(10))
            open.closeBoundaries()
            Near(1, open.SignedVolume())
            Dim a As New PolygonF({New PointF(0, 0), New PointF(4, 0), New PointF(4, 4), New PointF(0, 4)})
            Dim b As New PolygonF({New PointF(2, 2), New PointF(6, 2), New PointF(6, 6), New PointF(2, 6)})
            ' The two 4 x 4 squares overlap on 2..4 in both axes, a 2 x 2 square of area 4.
            Dim overlap = a.Intersect(b)
            Assert.Single(overlap)
            Near(4, overlap(0).Area(), 0.001)
            ' A triangle far from the square gives an empty list, not an empty polygon.
            Assert.Empty(a.Intersect(New PolygonF({New PointF(10, 10), New PointF(11, 10), New PointF(11, 11)})))
            ' Seen along north, the 2 x 3 x 4 box outlines a 2 x 4 rectangle of area 8.
            Dim hull = Mesh.CreateBox(New Point3(0, 0, 0), New Point3(2, 3, 4)).CalculateHull(New CoordinatePlane3(Point3.Origin, Vector3.North))
            Assert.Single(hull)
            Near(8, hull(0).Area(), 0.001)
            ' A 10 m line given width 1 on each side is expected to give 10 x 2 = 20. The 0.01
            ' tolerance leaves no room for rounded ends.
            Dim band = New PolylineF({New PointF(0, 0), New PointF(10, 0)}, Nothing).CreatePolylineOutline(1, False)
            Near(20, band.Single().Area(), 0.01)
        End Sub

        <Fact>
        Public Sub AngularConventionsWriteAndReadAngles()
            ' Element 3 of the default conventions writes angles as quadrant bearings.
            Dim bearing = AngularConverter.GetDefaultRotationConventions()(3)
            Dim a = 150 * System.Math.PI / 180
            ' 150° is 30° short of south, turned toward east.
            Assert.Equal("S 30 E", bearing.Format(a, False, Nothing, False))
            Near(a, bearing.Parse("S 30 E", False))
            ' An unknown quadrant letter gives NaN rather than throwing.
            Assert.True(Double.IsNaN(bearing.Parse("X 30 E", False)))
            Dim signed = AngularConverter.GetDefaultRotationConventions()(4)
            ' This convention writes 260° as 260 - 360 = -100.
            Assert.Equal("-100", signed.Format(260 * System.Math.PI / 180, False, Nothing, False))
            Near(260 * System.Math.PI / 180, signed.Parse("-100", False))
            Assert.Equal(AngularConverter.QuadrantNumber.Third, signed.whichQuadrant(200 * System.Math.PI / 180))
            ' With the second argument True, 200° is written like 20°, so a direction and its
            ' reverse, 180° apart, read the same.
            Assert.Equal(signed.Format(20 * System.Math.PI / 180, False, Nothing, False), signed.Format(200 * System.Math.PI / 180, True, Nothing, False))
            ' A dump typed in a convention's rotation reads back as the dump, backwards dumps negative.
            Near(-0.3, signed.ConvertRotationRadianToDumpRadian(signed.ConvertDumpRadiansToRotationRadians(-0.3)))
            Using ms As New IO.MemoryStream()
                bearing.Write(ms, calmeZo.Aegis.Base.Version.MostRecent)
                ms.Position = 0
                Assert.Equal(bearing, New AngularConverter(ms))
            End Using
        End Sub

    End Class

End Namespace
