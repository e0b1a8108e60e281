Imports UUBase
Imports UUBase.Common.Math.Geometry

Namespace UUBase.Math

    Public Class GeometryTests

        ''' <summary>
        ''' InRange is inclusive at both ends, so a value exactly one tolerance away passes.
        ''' </summary>
        Private Shared Sub Near(expected As Double, actual As Double, Optional tolerance As Double = 0.000000001)
            Assert.InRange(actual, expected - tolerance, expected + tolerance)
        End Sub

        ''' <summary>
        ''' Each coordinate is compared on its own with the default tolerance of 1e-9.
        ''' </summary>
        Private Shared Sub Near(expected As Point3, actual As Point3)
            Near(expected.X, actual.X) : Near(expected.Y, actual.Y) : Near(expected.Z, actual.Z)
        End Sub

        <Fact>
        Public Sub LineMeetsPlaneWhereItsDistanceRunsOut()
            Dim floor As New Plane3(New Point3(0, 0, 2), Vector3.Up)
            ' The line points straight down from z = 10. It meets the floor at z = 2 after 8 units
            ' along its unit direction.
            Dim ray As New Line(New Point3(1, 1, 10), New Point3(1, 1, 9))
            Near(New Point3(1, 1, 2), ray.intersectionPoint(floor))
            Near(8, ray.intersectionComponent(floor))
            ' A line running east at z = 5 is parallel to the floor and gives Nothing.
            Assert.Null(New Line(New Point3(0, 0, 5), Vector3.East).intersectionPoint(floor))
        End Sub

        <Fact>
        Public Sub PlaneSidesProjectionAndReversal()
            ' The normal is Down × North = (1, 0, 0), so the wall is the plane x = 0, facing +X.
            Dim wall As New Plane3(Point3.Origin, Vector3.Down, Vector3.North)
            Near(1, wall.normal.X)
            Dim p As New Point3(3, 4, 5)
            ' The point (3, 4, 5) lies 3 units on the normal side. Reversing the plane flips which
            ' side faces the point, and projecting drops the X component.
            Near(3, wall.signedDistanceTo(p))
            Assert.True(wall.isFacing(p))
            Assert.False(wall.reversed().isFacing(p))
            Near(New Point3(0, 4, 5), wall.project(p))
        End Sub

        <Fact>
        Public Sub TwoPlanesMeetInALine()
            ' The planes z = 1 and x = 2 meet in the line x = 2, z = 1, which runs along ±Y.
            Dim l As New Line(New Plane3(New Point3(0, 0, 1), Vector3.Up), New Plane3(New Point3(2, 0, 0), Vector3.East))
            Near(0, l.distanceTo(New Point3(2, 7, 1)))
            Near(1, System.Math.Abs(l.Direction.Y))
        End Sub

        <Fact>
        Public Sub SkewLinesAndSegmentCrossings()
            Dim a As New Line(Point3.Origin, Vector3.East)
            Dim b As New Line(New Point3(3, -2, 1), Vector3.North)
            ' Line a runs along X from the origin, and b runs along Y through (3, −2, 1). Their
            ' nearest points are 3 along a and 2 along b.
            Dim c = Line.getSkewComponents(a, b)
            Near(3, c.Item1) : Near(2, c.Item2)
            Dim square = {New LineSegment(New Point3(1, -1, 0), New Point3(1, 1, 0)), New LineSegment(New Point3(-1, -1, 0), New Point3(-1, 1, 0)), New LineSegment(New Point3(5, 5, 0), New Point3(6, 5, 0))}
            ' Line a crosses the segments at x = 1 and x = −1, giving components −1 and 1, and
            ' misses the third. With True only the positive component is kept.
            Dim all = LineSegment.getPositiveComponents(a, square, False, 0.00001)
            Assert.Equal({-1.0, 1.0}, all.Select(Function(t) System.Math.Round(t, 9)).ToArray())
            Assert.Equal(1, LineSegment.getPositiveComponents(a, square, True, 0.00001).Count)
            ' The segment's nearest point to (2, 2, 0) is its end (1, 1, 0), at distance √2.
            Near(System.Math.Sqrt(2), LineSegment.distance(square(0), New Point3(2, 2, 0)))
        End Sub

        <Fact>
        Public Sub CoordinatePlaneTransformsRoundTrip()
            Dim cp As New CoordinatePlane3(New Point3(10, 20, 30), Vector3.CreateNormalVector(0.7, 0.2))
            ' u and v are orthogonal, and u × v points along the normal, so the frame is
            ' right-handed.
            Near(0, cp.uVector.dotProduct(cp.vVector))
            Near(1, cp.uVector.crossProduct(cp.vVector).dotProduct(cp.normal))
            Dim p As New Point3(13, 17, 35)
            Dim local = p.transform(cp.getXZTransform())
            ' In the XZ frame, local Y is the signed distance from the plane, and each transform
            ' followed by its inverse gives back the point.
            Near(cp.signedDistanceTo(p), local.Y)
            Near(p, local.transform(cp.getInverseXZTransform()))
            Near(p, p.transform(cp.getXYTransform()).transform(cp.getInverseXYTransform()))
            ' A point at plane coordinates (2, 3) flattens to (2, 3) under the XZ transform.
            Dim inPlane = cp.getPointAt(2, 3)
            Dim flat = inPlane.To2d(cp.getXZTransform())
            Near(2, flat.X, 0.00001) : Near(3, flat.Y, 0.00001)
        End Sub

        <Fact>
        Public Sub NormalAzimuthDumpAndRotation()
            ' With arguments π/2 and 0 the normal points along +X at azimuth π/2, so azimuth runs
            ' from +Y toward +X. The second argument comes back as the dump.
            Dim n = Vector3.CreateNormalVector(System.Math.PI / 2, 0)
            Near(1, n.X)
            Near(System.Math.PI / 2, n.azimuth())
            Near(0.3, Vector3.CreateNormalVector(1, 0.3).dump())
            ' Turning Up a quarter turn about North gives −X.
            Dim turned = Vector3.Up.Rotate(System.Math.PI / 2, Vector3.North)
            Near(-1, turned.X)
            ' From North to East about Up is a clockwise quarter turn, reported as 3π/2 rather
            ' than −π/2.
            Near(3 * System.Math.PI / 2, Vector3.SignedAngle(Vector3.North, Vector3.East, Vector3.Up))
            ' A vector with dump π/6 makes that same angle with a horizontal plane.
            Near(System.Math.PI / 6, Global.UUBase.AngleBetween.Vector_Plane(Vector3.CreateNormalVector(0, System.Math.PI / 6), New Plane3(Point3.Origin, Vector3.Up)))
        End Sub

        <Fact>
        Public Sub MatrixInverseUndoesTransform()
            ' The values go in row by row, with translation in the last column. So (1, 2, 3) maps
            ' to (−2 + 5, 1 − 2, 2·3 + 1) = (3, −1, 7).
            Dim m As New Matrix4(0, -1, 0, 5, 1, 0, 0, -2, 0, 0, 2, 1, 0, 0, 0, 1)
            Dim p As New Point3(1, 2, 3)
            Near(New Point3(3, -1, 7), m.Transform(p))
            Near(p, Matrix4.Inverse(m).Transform(m.Transform(p)))
            ' A default-constructed matrix has no inverse, and Inverse throws
            ' InvalidOperationException.
            Assert.Throws(Of InvalidOperationException)(Function() Matrix4.Inverse(New Matrix4()))
        End Sub

    End Class

End Namespace
