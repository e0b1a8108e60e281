Imports UUBase.Common.Core
Imports UUBase.Common.Math

Namespace Tools
Module SharedToolFunctions

    ''' <summary>
    ''' Gets a plane with origin at the deepest point of a mesh collection views from the hole's collar and
    ''' with a normal vector parallel to the hole's axis. If all MESHES are entirely above the collar the point returned
    ''' will at the hole's collar.
    ''' </summary>
    ''' <param name="MESHES"></param>
    ''' <param name="RING"></param>
    ''' <returns></returns>
    Public Function GetPlaneIntersectionPoint(MESHES As IEnumerable(Of Geometry.Mesh), RING As Ring) As Geometry.Point3
        ' Nothing means no ring or collar; with no meshes the collar itself is the answer.
        If RING Is Nothing Then Return Nothing
        'Get the collar centroid of the ring.
        Dim COLLAR_RADIUS As Double = 10
        Dim ORIGIN As Geometry.Point3 = RING.CalculateCollarCentroid

        If ORIGIN Is Nothing Then Return Nothing
        If MESHES Is Nothing OrElse
            MESHES.Count = 0 Then Return ORIGIN

        ' The ring plane's vVector is used as the hole axis direction.
        Dim PLANE As Geometry.CoordinatePlane3 = New Geometry.CoordinatePlane3(RING.plane)
        Dim axisLine As Geometry.Line = New Geometry.Line(ORIGIN, PLANE.vVector)

        ' Only hits ahead of the collar along the axis are kept, and the set is sorted ascending,
        ' so the first entry is the nearest hit.
        Dim LINES_INTERSECTION_SET As SortedSet(Of Double) = GetMeshIntersections(MESHES, axisLine, PLANE, True)
        ' For example, a nearest hit at 12 is beyond the limit of 10, so the reverse direction is
        ' tried.
        If LINES_INTERSECTION_SET Is Nothing OrElse LINES_INTERSECTION_SET.Count = 0 OrElse LINES_INTERSECTION_SET(0) > COLLAR_RADIUS Then    'If there's no intersection, or the first intersection is more than "COLLAR_RADIUS" away from the collar try with the opposite direction...
            axisLine = New Geometry.Line(ORIGIN, -1 * PLANE.vVector)
            LINES_INTERSECTION_SET = GetMeshIntersections(MESHES, axisLine, PLANE, True)
            If LINES_INTERSECTION_SET Is Nothing OrElse LINES_INTERSECTION_SET.Count = 0 OrElse LINES_INTERSECTION_SET(0) > COLLAR_RADIUS Then    'If there's no intersection, or the first intersection is more than "COLLAR_RADIUS" away from the collar assume collar is empty and return no intersection
                Return ORIGIN
            End If
        End If

        'Return the point at the first intersection coordinate
        Dim INTERSECTION_COORDINATE As Double = LINES_INTERSECTION_SET(0)
        ' The point lies on whichever axis direction produced the accepted hit.
        Return axisLine.getPointAt(INTERSECTION_COORDINATE)
    End Function


    ''' <summary>
    ''' returns from a point and intersection vector the first intersection of a mesh, in opposite direction or null if no point
    ''' </summary>
    ''' <param name="MESHES"></param>
    ''' <param name="TRACE_POINT"></param>
    ''' <param name="TRACE_VECTOR"></param>
    ''' <returns></returns>
    Public Function GetPlaneIntersectionPoint(MESHES As IEnumerable(Of Geometry.Mesh), TRACE_POINT As Geometry.Point3, TRACE_VECTOR As Geometry.Vector3, Optional OFFSET As Double = 0) As Geometry.Point3
        ' Unlike the ring overload, an empty mesh list falls through and yields Nothing.
        If TRACE_POINT Is Nothing OrElse TRACE_VECTOR Is Nothing OrElse MESHES Is Nothing Then Return Nothing
        'The ray is contained in a plane orthogonal to the specified vector
        Dim PERPENDICULAR As Geometry.Vector3 = TRACE_VECTOR.GetOrthogonalVector
        ' The plane passes through the trace point with a normal orthogonal to the trace vector,
        ' so it contains the ray and the meshes are sectioned on it.
        Dim PLANE As New Geometry.CoordinatePlane3(TRACE_POINT, PERPENDICULAR)
        'Get the trace ray "TRACE_POINT" with direction "TRACE_VECTOR"
        Dim TRACE_RAY As New Geometry.Line(TRACE_POINT, TRACE_VECTOR)
        'Return the first intersection
        Dim DISTANCES As List(Of Double) = GetMeshIntersections(MESHES, TRACE_RAY, PLANE, False).ToList
        Dim INTERSECTION_POINT As Geometry.Point3 = Nothing
        If DISTANCES IsNot Nothing AndAlso DISTANCES.Any Then
            Dim AHEAD As List(Of Double) = DISTANCES.Where(Function(D) D >= 0).ToList
            Dim DISTANCE As Double = If(AHEAD.Any, AHEAD.Min, DISTANCES.Max)
            ' OFFSET steps back along the ray; a hit at coordinate 5 with OFFSET 0.5 gives the
            ' point at coordinate 4.5.
            INTERSECTION_POINT = TRACE_RAY.getPointAt(DISTANCE - OFFSET)
        End If
        Return INTERSECTION_POINT
    End Function


    ''' <summary>
    ''' Get the intersections of a meshes in "MESHES" collection with a line "LINE" on a plane "PLANE", 
    ''' optionally the coordinates of intersections are filtered out if negative.
    ''' </summary>
    ''' <param name="meshes"></param>
    ''' <param name="LINE"></param>
    ''' <param name="PLANE"></param>
    ''' <param name="ONLY_POSITIVE">if True, eventual intersections with negative coordinate on "LINE" are discarded.</param>
    ''' <returns></returns>
    Public Function GetMeshIntersections(meshes As IEnumerable(Of Geometry.Mesh), LINE As Geometry.Line, PLANE As Geometry.Plane3, Optional ONLY_POSITIVE As Boolean = False) As SortedSet(Of Double)
        'Return all the intersections
        Dim SEGMENTS As List(Of Geometry.LineSegment) = Geometry.Mesh.getSegments(PLANE, meshes)
        Dim LINES_INTERSECTION_SET As SortedSet(Of Double)
        LINES_INTERSECTION_SET = Geometry.LineSegment.getPositiveComponents(LINE, SEGMENTS, ONLY_POSITIVE, 1 / 100000) 'il risultato della proiezione nella direzione opposta non può essere minore di 0
        Return LINES_INTERSECTION_SET
    End Function


End Module
End Namespace
