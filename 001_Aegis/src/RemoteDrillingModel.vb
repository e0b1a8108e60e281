Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry

''' <summary>
''' Works out remote drilling per hole within one ring. Distances and points are cached per hole
''' after the first request.
''' </summary>
Public Class RemoteDrillingModel

    Partial Public Class RemoteDrillingPolygon
        ''' <summary>
        ''' Permissible drilling area boundary
        ''' </summary>
        Public Property Polygon As ComplexPolygonF
        ''' <summary>
        ''' The mesh the boundary was computed from
        ''' </summary>
        Public Property AssociatedMesh As AegisMesh

        Public Sub New(polygon As ComplexPolygonF, associated_mesh As AegisMesh)
            Me.Polygon = polygon
            Me.AssociatedMesh = associated_mesh
        End Sub
    End Class
    Private _ringbase As RingEntity
    Private _aegisMeshes As AegisMeshList
    Private _settings As RemoteDrillingSettings

    ''' <summary>The remote drilling of the ring's holes against the meshes, after the settings; computed when first asked.</summary>
    Public Sub New(ring As RingEntity, meshes As AegisMeshList, settings As RemoteDrillingSettings)
        _ringbase = ring
        _aegisMeshes = meshes
        _settings = settings
        _distances = New Dictionary(Of Hole, Double)
        _points = New Dictionary(Of Hole, System.Drawing.PointF)
    End Sub

    ''' <summary>
    ''' Associates a hole to the remote drilling distance for that hole
    ''' </summary>
    Private _distances As Dictionary(Of Hole, Double)

    ''' <summary>
    ''' Associates a hole to the remote drilling point for that hole
    ''' </summary>
    Private _points As Dictionary(Of Hole, System.Drawing.PointF)

    ''' <summary>
    ''' The transformation matrix to the orientation of the ring plane
    ''' </summary>
    Private _xzTransform As Double(,)

    ''' <summary>
    ''' Offset boundaries of all the meshes that intersect the ring plane
    ''' </summary>
    Private _OffsetPolygons As List(Of RemoteDrillingPolygon)
    ''' <summary>
    ''' Built on first read and reused by every later read and distance computation.
    ''' </summary>
    Public ReadOnly Property OffsetPolygons As List(Of RemoteDrillingPolygon)
        Get
            IF _OffsetPolygons Is Nothing Then
                ComputeOffsetPolygons()
            End If
            Return _OffsetPolygons
        End Get
    End Property

    Private SOLUTION_FOUND_RESET_CONSTRAINT_FLAG As Boolean


    ''' <summary>
    ''' Intersects every enabled mesh with the ring plane and offsets the resulting polygons by the drilling distance of its boundary
    ''' </summary>
    Private Sub ComputeOffsetPolygons()
        ' The plane passes through the ring reference point with the ring normal. The transform
        ' maps points into a frame where this plane is XZ, so the projected x and z serve as 2D
        ' coordinates.
        Dim workingPlane As New CoordinatePlane3(_ringbase.ReferencePoint, _ringbase.getPlane().normal)
        _xzTransform = workingPlane.getXZTransform()
        _OffsetPolygons = New List(Of RemoteDrillingPolygon)

        For Each mesh As AegisMesh In _aegisMeshes
            ' A mesh whose type has no boundary, or only a disabled one, adds no polygons.
            Dim _AssociatedMeshBoundary = GetBoundaryFromMeshType(mesh.Type)
            If _AssociatedMeshBoundary Is Nothing OrElse Not _AssociatedMeshBoundary.Enabled Then
                Continue For
            End If


            ' 1. intersects the mesh with the ring plane
            Dim segments = mesh.intersect(workingPlane, True)

            If segments Is Nothing OrElse segments.Count < 1 Then
                ' Mesh type doesn't intersect ring, move to the next mesh
                Continue For
            End If

            Dim polygons = Plane3Extensions.CalculatePolygons(workingPlane, segments)

            ' 2. offsets the polygons by the drilling distance
            Dim polys As New List(Of ComplexPolygonF)
            For Each polygon In polygons
                ' One outline can yield several offset polygons. Each is stored with the mesh it
                ' came from.
                Dim offsetPolygons = ComplexPolygonFExtensions.Offset(polygon, _AssociatedMeshBoundary.DrillingDistance)
                polys.AddRange(offsetPolygons)
            Next

            For Each polygonf In polys
                _OffsetPolygons.Add(New RemoteDrillingPolygon(polygonf, mesh))
            Next
        Next
    End Sub

    ''' <summary>
    ''' Returns the first boundary whose MeshClass matches, so later duplicates are ignored. Returns
    ''' Nothing when no boundary matches.
    ''' </summary>
    Private Function GetBoundaryFromMeshType(meshType As AegisMesh.MeshType) As RemoteDrillingBoundary
        For Each boundary In _settings.RemoteDrillingBoundaries
            If boundary.MeshClass = meshType Then
                Return boundary
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Points whose transform gives Nothing are dropped, so the result can have fewer points than
    ''' the input.
    ''' </summary>
    Private Function ProjectPointToPolygon(collars As List(Of Point3)) As List(Of System.Drawing.PointF)
        Dim projectedPoints As New List(Of System.Drawing.PointF)
        For Each point In collars
            Dim projected As Point3 = point.transform(_xzTransform)
            If projected IsNot Nothing Then
                projectedPoints.Add(New System.Drawing.PointF(projected.x, projected.z))
            End If
        Next
        Return projectedPoints
    End Function

    ''' <summary>
    ''' Computes the remote drilling distance for the given hole
    ''' </summary>
    ''' <returns></returns>
    Private Function ComputeDistance(hole As Hole) As Double
        ' Start from the intersecting meshes. If an offset polygon intersects this hole, then store its length. The minimum length
        ' is the smallest distance that can be drilled safely.

        If _OffsetPolygons Is Nothing Then
            ComputeOffsetPolygons()
        End If

        ' The hole path is projected into the ring plane, and its first point is taken as the
        ' collar.
        Dim holePolyline As PolylineF = New PolylineF(ProjectPointToPolygon(hole.Polyline.Points.ToList), hole)
        Dim collar As System.Drawing.PointF = holePolyline.Points.First
        Dim intersectedPolygonsCollar As New List(Of ComplexPolygonF)
        ' Segments are walked from the collar outward. The method returns at the first segment
        ' that crosses any offset polygon, so later segments are never examined.
        For Each segment In holePolyline.Segments
            Dim intersectionDistances As New List(Of Double)
            For Each rdpolygon In _OffsetPolygons

                Dim polygon = rdpolygon.Polygon
                If Intersections.Intersects(segment, polygon) Then
                    Dim intsections As List(Of System.Drawing.PointF) = Intersections.GetIntersectionPoints(segment, polygon)
                    Dim intersectionDistancesPerPolygon As New List(Of Double)
                    For Each intersection In intsections
                        intersectionDistancesPerPolygon.Add(PolylineF.GetProjectionComponent(holePolyline, intersection))
                    Next

                    If SOLUTION_FOUND_RESET_CONSTRAINT_FLAG Then
                        If polygon.Contains(collar, True) Then
                            'If this polygon contains the collar already, its intersection with the hole polyline should not be 
                            'considered. Only the cut-off point should be considered. If it's already been considered thru another
                            'segment of the polyline, then ignore this one
                            If Not intersectedPolygonsCollar.Contains(polygon) Then
                                ' Add the polygon to the list and remove the first intersection from the log.
                                intersectedPolygonsCollar.Add(polygon)
                                ' Remove drops only one occurrence of the smallest value. If two
                                ' crossings share it, the other remains.
                                intersectionDistancesPerPolygon.Remove(intersectionDistancesPerPolygon.Min)
                            End If
                        End If
                    End If
                    'In every other case consider the intersection distance:
                    intersectionDistances.AddRange(intersectionDistancesPerPolygon)
                End If
            Next
            ' The smallest value over all polygons crossed on this segment wins. If segment 1
            ' crosses nothing and segment 2 crosses polygon A at 12.5 and polygon B at 9.0, the
            ' result is 9.0.
            If intersectionDistances.Count >= 1 Then
                Dim res = intersectionDistances.Min
                _distances(hole) = res
                Return res
            End If
        Next
        ' NaN is cached too, so a hole that crosses no polygon is not recomputed.
        _distances(hole) = Double.NaN
        Return Double.NaN
    End Function

    ''' <summary>
    ''' Computes the remote drilling point of the given hole
    ''' </summary>
    ''' <param name="hole"></param>
    ''' <returns></returns>
    Private Function ComputeRemoteDrillingPoint(hole As Hole) As System.Drawing.PointF
        Dim holepolyline As PolylineF = New PolylineF(ProjectPointToPolygon(hole.Polyline.Points.ToList), hole)
        ' The point lies on the projected polyline at the hole's drilling distance, and is cached
        ' per hole.
        Dim pt = PolylineF.GetPointOnPlolyline(holepolyline, GetRemoteDrillingDistance(hole))
        _points(hole) = pt
        Return pt
    End Function


    ''' <summary>
    ''' Retrieves the drilling distance. If not previously computed, computes the drilling distance
    ''' of the given hole.
    ''' </summary>
    ''' <param name="hole">the hole to process</param>
    ''' <returns>the drilling distance of the hole. Double.NaN if the hole cannot be drilled or is not part of the ring</returns>
    Public Function GetRemoteDrillingDistance(hole As Hole) As Double
        ' Holes outside the ring return NaN before the cache is read, and that result is not
        ' cached.
        If Not RingEntityAccessors.GetAllHoles(_ringbase).Contains(hole) Then
            Return Double.NaN
        End If
        If _distances.ContainsKey(hole) Then
            Return _distances(hole)
        End If
        Return ComputeDistance(hole)
    End Function

    ''' <summary>
    ''' Retrieves the remote drilling point. If no previously computed, computes
    ''' the drilling point of the given hole based on the drilling distance.
    ''' </summary>
    ''' <param name="hole">the hole to retrieve the drilling point</param>
    ''' <returns>the drilling point of the hole</returns>
    Public Function GetRemoteDrillingPoint(hole As Hole) As System.Drawing.PointF
        ' No ring membership check runs here before the cache is read.
        If _points.ContainsKey(hole) Then
            Return _points(hole)
        End If
        Return ComputeRemoteDrillingPoint(hole)
    End Function

End Class
