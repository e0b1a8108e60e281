Imports System.Runtime.CompilerServices

Namespace Common.Math.Geometry

    ''' <summary>Where lines, segments, chains, planes, boxes and meshes meet.</summary>
    Public NotInheritable Class Intersections
        Private Sub New()
        End Sub

        ''' <summary>Where the line meets the plane; Nothing when it runs parallel to it.</summary>
        Public Shared Function LineIntersectionPoint(plane As Plane3, line As Line) As Point3
            Return line.intersectionPoint(plane)
        End Function

        ''' <summary>Where the line meets the plane, as a component of the line; NaN when it runs parallel.</summary>
        Public Shared Function LineIntersectionComponent(plane As Plane3, line As Line) As Double
            Return line.intersectionComponent(plane)
        End Function

        Public Shared Function LineIntersectionBetweenPlanes(plane1 As Plane3, plane2 As Plane3) As Line
            If plane1.IsParallelTo(plane2) Then Return Nothing
            Return New Line(plane1, plane2)
        End Function

        ''' <summary>Where the segment passes through the plane (its ends included); Nothing when it does not.</summary>
        Public Shared Function SegmentIntersectionPoint(segment As LineSegment, plane As Plane3) As Point3
            Dim a = plane.signedDistanceTo(segment.Point)
            Dim b = plane.signedDistanceTo(segment.SecondPoint)
            If a = 0 Then Return segment.Point
            If b = 0 Then Return segment.SecondPoint
            If (a > 0) = (b > 0) Then Return Nothing
            Return segment.Point + (a / (a - b)) * (segment.SecondPoint - segment.Point)
        End Function

        Public Shared Function ExistsOnPlane(plane As Plane3, p As Point3, Optional tolerance As Double = 0.00001) As Boolean
            Return plane.distanceTo(p) <= tolerance
        End Function

        ''' <summary>The points where the chain passes through the plane, in order along the chain.</summary>
        Public Shared Function PolylineIntersectionPoints(plane As Plane3, polyline As Polyline) As List(Of Point3)
            Dim result As New List(Of Point3)
            For Each s In polyline.Segments
                Dim p = SegmentIntersectionPoint(s, plane)
                If p IsNot Nothing AndAlso (result.Count = 0 OrElse Not result(result.Count - 1).EffectivelyEquals(p, 0.000000001)) Then result.Add(p)
            Next
            Return result
        End Function

        ''' <summary>The points where the chain, taken as one continuous path, passes through the plane.</summary>
        Public Shared Function ContinuousPolylineIntersectionPoints(plane As Plane3, polyline As Polyline) As List(Of Point3)
            Return PolylineIntersectionPoints(plane, polyline)
        End Function

        ''' <summary>
        ''' The points where the chain passes through the plane; when it does not, where the line of
        ''' its last segment (past its end) or of its first (before its start) meets the plane,
        ''' whichever lies nearer the chain.
        ''' </summary>
        Public Shared Function PolylineIntersectionPointProjectedEnd(plane As Plane3, polyline As Polyline) As List(Of Point3)
            Dim result = PolylineIntersectionPoints(plane, polyline)
            If result.Count > 0 Then Return result
            Dim t = ExtendedParameter(plane, polyline)
            If Not Double.IsNaN(t) Then result.Add(polyline.getPointAt(t))
            Return result
        End Function

        ''' <summary>
        ''' Where the path meets the plane, as a distance along it: its first crossing, or where the
        ''' line of its first or last segment meets the plane beyond its ends; NaN when none does.
        ''' </summary>
        Public Shared Function IntersectionComponentPlanePath(path As Polyline, plane As Plane3) As Double
            Dim run = 0.0
            For Each s In path.Segments
                Dim a = plane.signedDistanceTo(s.Point)
                Dim b = plane.signedDistanceTo(s.SecondPoint)
                If a = 0 Then Return run
                If (a < 0 AndAlso b >= 0) OrElse (a > 0 AndAlso b <= 0) Then Return run + s.Length * a / (a - b)
                run += s.Length
            Next
            Return ExtendedParameter(plane, path)
        End Function

        Public Shared Function ContinuousIntersectionPointFromPiecewiseLinearPath3Plane3(path As Polyline, plane As Plane3) As Point3
            Dim t = IntersectionComponentPlanePath(path, plane)
            Return If(Double.IsNaN(t), Nothing, path.getPointAt(t))
        End Function

        Private Shared Function ExtendedParameter(plane As Plane3, polyline As Polyline) As Double
            Dim segs = polyline.Segments.Where(Function(s) s.Length > 0).ToList()
            If segs.Count = 0 Then Return Double.NaN
            Dim total = polyline.length()
            Dim before = segs(0).intersectionComponent(plane)
            Dim after = segs(segs.Count - 1).intersectionComponent(plane)
            Dim candidates As New List(Of Double)
            If Not Double.IsNaN(before) AndAlso before < 0 Then candidates.Add(before)
            If Not Double.IsNaN(after) AndAlso after > segs(segs.Count - 1).Length Then candidates.Add(total - segs(segs.Count - 1).Length + after)
            If candidates.Count = 0 Then Return Double.NaN
            Return candidates.OrderBy(Function(t) If(t < 0, -t, t - total)).First()
        End Function

        ''' <summary>The points where the segment passes through the mesh, in order from its first point.</summary>
        Public Shared Function IntersectionLineSegmentMesh(segment As LineSegment, mesh As Mesh) As List(Of Point3)
            Return mesh.FindIntersectionWith(segment)
        End Function

        ''' <summary>Where the infinite line through a crosses the segment b; a point of NaNs when it does not.</summary>
        Public Shared Function GetLineSegFLineSegFContinousIntersection(a As LineSegmentF, b As LineSegmentF) As PointF
            Return LineSegmentF.InstersectionPoint(a, b)
        End Function

        Public Shared Function Intersects(segment As LineSegmentF, polygon As ComplexPolygonF) As Boolean
            Return GetIntersectionPoints(segment, polygon).Count > 0
        End Function

        ''' <summary>The points where the segment crosses the outline or the holes of the polygon.</summary>
        Public Shared Function GetIntersectionPoints(segment As LineSegmentF, polygon As ComplexPolygonF) As List(Of PointF)
            Dim result As New List(Of PointF)
            If polygon Is Nothing Then Return result
            For Each poly In {polygon.OutsidePolygon}.Concat(polygon.PolygonHoles)
                result.AddRange(poly.Intersect(segment))
            Next
            Return result
        End Function

        ''' <summary>The points where the infinite line enters and leaves the box (none when it misses it).</summary>
        Public Shared Function GetIntersections(line As Line, box As AxisAlignedBoundingBox3) As List(Of Point3)
            Dim result As New List(Of Point3)
            If box Is Nothing OrElse box.IsEmpty Then Return result
            Dim p = line.Point, d = line.Direction
            Dim tMin = Double.NegativeInfinity, tMax = Double.PositiveInfinity
            For Each axis In {Tuple.Create(p.X, d.X, box.Min.X, box.Max.X), Tuple.Create(p.Y, d.Y, box.Min.Y, box.Max.Y), Tuple.Create(p.Z, d.Z, box.Min.Z, box.Max.Z)}
                If System.Math.Abs(axis.Item2) < 0.000000000001 Then
                    If axis.Item1 < axis.Item3 OrElse axis.Item1 > axis.Item4 Then Return result
                Else
                    Dim t1 = (axis.Item3 - axis.Item1) / axis.Item2
                    Dim t2 = (axis.Item4 - axis.Item1) / axis.Item2
                    tMin = System.Math.Max(tMin, System.Math.Min(t1, t2))
                    tMax = System.Math.Min(tMax, System.Math.Max(t1, t2))
                End If
            Next
            If tMin > tMax Then Return result
            result.Add(line.getPointAt(tMin))
            result.Add(line.getPointAt(tMax))
            Return result
        End Function

    End Class

    ''' <summary>Searches in lists of points.</summary>
    Public Module Point3ListExtensions

        ''' <summary>The point of the list nearest to p; Nothing for an empty list.</summary>
        <Extension()>
        Public Function FindNearestPoint3(points As IEnumerable(Of Point3), p As Point3) As Point3
            If points Is Nothing OrElse Not points.Any() Then Return Nothing
            Return points.OrderBy(Function(q) Point3.distanceBetween(p, q)).First()
        End Function

    End Module

End Namespace
