' Builds a closed outline polyline around a blast ring. Each hole is flattened into the ring's
' local plane and cut at points offset from its collar and toe, or from its charged span, and
' these collar points and toe points form the two long sides of the loop. The first and last cut
' holes each add a boom line on their outer side: either the hole's own collar and toe points, or
' a section of a mesh slice boundary found by casting rays outward, then pushed out by the side
' offset. The constructor fixes every setting, GetRingOutline does the per-hole work, and
' CreateLocalRingOutline joins the queues and stacks in world coordinates.
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry
Imports UUBase.Extensions
Imports UUBase.Rendering

Public Class RingOutlineGenerator

    ''' <summary>
    ''' ByHole cuts every valid hole relative to its own collar and toe. ByCharge cuts relative to
    ''' the span its charges cover and skips holes without charges.
    ''' </summary>
    Public Enum MeasureFrom

        <LocalizableDescription("str_By_Hole")>
        ByHole

        <LocalizableDescription("str_By_Charge")>
        ByCharge

    End Enum

    ''' <summary>
    ''' First takes the nearest forward ray crossing, and the boundary whose first crossing is
    ''' smallest. Last takes the farthest. First also inverts the orientation in isClockwise when
    ''' neither hole end lies inside or on the boundary.
    ''' </summary>
    Public Enum IntersectionPoint
        <LocalizableDescription("str_First")>
        First
        <LocalizableDescription("str_Last")>
        Last
    End Enum

    ''' <summary>
    ''' Sets how the side direction for boom lines comes from the hole direction in local
    ''' coordinates. Perpendicular turns x,y a quarter turn and keeps z. Horizontal keeps only the
    ''' negated y as an x component, so the result lies along the local x axis.
    ''' </summary>
    Public Enum OffsetMode
        <LocalizableDescription("str_Perpendicular")>
        Perpendicular
        <LocalizableDescription("str_Horizontal")>
        Horizontal
    End Enum

    ''' <summary>
    ''' Tolerance passed to every LineSegment.getPositiveComponents call when rays are cast at
    ''' boundaries.
    ''' </summary>
    Const tolerence As Double = 0.001
    ''' <summary>
    ''' frontChargeOffset extends each cut back past the collar and backChargeOffset past the toe.
    ''' backBoomOffset pushes the first hole's boom line outward and frontBoomOffset pushes the last
    ''' hole's.
    ''' </summary>
    Private frontChargeOffset As Double
    Private backChargeOffset As Double
    Private backBoomOffset As Double
    Private frontBoomOffset As Double
    Private direction As MeasureFrom
    Private offsetModeSetting As OffsetMode
    Private onlyUseHolesWithCharges As Boolean
    ''' <summary>
    ''' Only meshes whose Type equals stopeMeshType are sliced, and only when useStopeBoundaries is
    ''' set.
    ''' </summary>
    Private stopeBoundaries As AegisMeshList
    Private stopeMeshType As AegisMesh.MeshType
    Private useStopeBoundaries As Boolean
    Private intersectionPointMode As IntersectionPoint
    ''' <summary>
    ''' When set, the sliced typed meshes are clipped against the slice of the ring set's stope
    ''' outline.
    ''' </summary>
    Private restrictBySolidMesh As Boolean


    ''' <summary>
    ''' An outline drawn offset_left, offset_right, collar_offset and toe_offset beyond the
    ''' ring's end holes, collars and toes (or its charges), optionally traced to the meshes of
    ''' a type and kept within the stope outline.
    ''' </summary>
    Public Sub New(offset_left As Double, offset_right As Double, collar_offset As Double, toe_offset As Double,
                   measure_from As MeasureFrom, offset_mode As OffsetMode, include_slot As Boolean, extend_to_mesh As Boolean,
                   meshes As AegisMeshList, mesh_type As AegisMesh.MeshType, intersection As IntersectionPoint, limit_to_stope As Boolean)
        ' offset_left feeds the boom line of the first cut hole and offset_right the boom line of
        ' the last. include_slot is stored as onlyUseHolesWithCharges and is only passed on to
        ' GetSortedHoles.
        backBoomOffset = offset_left
        frontBoomOffset = offset_right
        frontChargeOffset = collar_offset
        backChargeOffset = toe_offset
        direction = measure_from
        offsetModeSetting = offset_mode
        onlyUseHolesWithCharges = include_slot
        useStopeBoundaries = extend_to_mesh
        stopeBoundaries = meshes
        stopeMeshType = mesh_type
        intersectionPointMode = intersection
        restrictBySolidMesh = limit_to_stope
    End Sub

    ''' <summary>
    ''' Returns Nothing when the entity, its ring or its reference point is missing, when no hole
    ''' has non-zero length, or when ByCharge finds no charged hole. Otherwise it returns the closed
    ''' outline in world coordinates.
    ''' </summary>
    Public Function GetRingOutline(ByVal re As RingEntity) As Polyline
        If re Is Nothing OrElse re.Ring Is Nothing OrElse re.ReferencePoint Is Nothing Then
            Return Nothing
        End If

        ' Collars are queued and toes are stacked. Read back in CreateLocalRingOutline, the collar
        ' side runs from first to last hole and the toe side from last to first, which closes the
        ' loop.
        Dim backRingOutline As Stack(Of Point3)
        Dim frontRingOutline As Queue(Of Point3)
        Dim backBoomLine As Stack(Of Point3)
        Dim frontBoomLine As Queue(Of Point3)

        backRingOutline = New Stack(Of Point3)
        frontRingOutline = New Queue(Of Point3)
        backBoomLine = New Stack(Of Point3)
        frontBoomLine = New Queue(Of Point3)

        Dim pl As Plane3 = re.getPlane()
        ' Local frame on the ring plane through the reference point. All cutting and ray casting
        ' below works in these coordinates.
        Dim lcp As New CoordinatePlane3(re.ReferencePoint, pl.normal)
        ' With no ring set or stope outline this stays Nothing. getMeshPolygons then returns
        ' Nothing, and intersectStopeBoundaryLists passes the typed mesh polygons through
        ' unclipped.
        Dim stopeOutline As AegisMesh = re?.RingSet?.StopeOutline
        Dim holes = RingEntityAccessors.GetSortedHoles(re, True, onlyUseHolesWithCharges)
        ' Both queries are deferred, so Count, First and Last below re-run their filters on each
        ' call.
        Dim validHoles = From h In holes Where Not h.length.EffectivelyZero(0.00001)
        Dim holesWithCharges = From x In validHoles Where x.Charges.Count > 0

        If validHoles.Count < 1 Then
            Return Nothing
        End If

        Dim mixedStopeBoundaries, stopeBoundaryPolygons As List(Of PolygonF)
        Dim meshOutlines As List(Of Polyline)

        If useStopeBoundaries Then
            ' With no mesh list this is Nothing and getCorrectStopeBoundaries yields an empty
            ' list. The boom rays then fall back to the hole's own polyline.
            mixedStopeBoundaries = If(stopeBoundaries Is Nothing, Nothing, getMeshPolygons(stopeBoundaries, lcp, stopeMeshType))
            If restrictBySolidMesh Then
                stopeBoundaryPolygons = getMeshPolygons(stopeOutline, lcp)
                mixedStopeBoundaries = intersectStopeBoundaryLists(stopeBoundaryPolygons, mixedStopeBoundaries)
            End If
            meshOutlines = getCorrectStopeBoundaries(mixedStopeBoundaries)
        Else
            meshOutlines = Nothing
        End If

        For Each h In validHoles
            Dim points As New List(Of Point3)
            For Each p In h.Polyline.Points
                ' Each hole point is projected onto the ring plane before conversion to local
                ' coordinates, so hPolyline lies in the plane.
                Dim lcp_point As Point3 = lcp.project(p)
                points.Add(WorldCoordinates.To_LocalCoordinateSystem(lcp, lcp_point))
            Next
            Dim hPolyline As New Polyline(points)

            'for stringing we want to measure from the collar, but when stemming the toe
            Dim collarDistanceToCutAt As Double = 0, distanceFromToeToCutAt As Double = 0
            Dim isFirstHoleToBeCut, isLastHoleToBeCut As Boolean
            If direction = MeasureFrom.ByCharge Then
                If h.Charges.Count = 0 Then
                    Continue For
                End If
                ' The charge endpoints are projected the same way. getProjectionComponent gives
                ' their distance along the hole from the collar, and the extremes bound the
                ' charged span.
                Dim distanceFromCollarToHighestCharge = Double.NegativeInfinity
                Dim distanceFromCollarToLowestCharge = Double.PositiveInfinity
                For Each ch In h.Charges
                    Dim endPoints() As Point3 = {ch.collar, ch.toe}
                    For Each p In endPoints
                        Dim plineProjComp = hPolyline.getProjectionComponent(WorldCoordinates.To_LocalCoordinateSystem(lcp, lcp.project(p)))
                        If plineProjComp > distanceFromCollarToHighestCharge Then
                            distanceFromCollarToHighestCharge = plineProjComp
                        End If
                        If plineProjComp < distanceFromCollarToLowestCharge Then
                            distanceFromCollarToLowestCharge = plineProjComp
                        End If
                    Next
                Next

                ' For example, a 20-long hole charged from 3 to 15 gives collarDistanceToCutAt 3
                ' and distanceFromToeToCutAt 5.
                collarDistanceToCutAt = distanceFromCollarToLowestCharge
                distanceFromToeToCutAt = hPolyline.Length - distanceFromCollarToHighestCharge
                ' In ByCharge mode, first and last are counted among charged holes only, so
                ' uncharged end holes get no boom line.
                isFirstHoleToBeCut = (holesWithCharges.First Is h)
                isLastHoleToBeCut = (holesWithCharges.Last Is h)
            Else
                isFirstHoleToBeCut = (validHoles.First Is h)
                isLastHoleToBeCut = (validHoles.Last Is h)
            End If

            ' Continuing the example with collar offset 1 and toe offset 2, the cuts fall at 3-1=2
            ' and 20-5+2=17. In ByHole mode both cut distances stay 0, so the cuts fall at
            ' -frontChargeOffset and Length+backChargeOffset.
            Dim collarPoint As Point3 = hPolyline.getProjectionPoint(-frontChargeOffset + collarDistanceToCutAt)
            Dim toePoint As Point3 = hPolyline.getProjectionPoint(hPolyline.Length - distanceFromToeToCutAt + backChargeOffset)

            frontRingOutline.Enqueue(collarPoint)
            backRingOutline.Push(toePoint)

            ' Only the end holes of the ring contribute boom lines. Inner holes add only their
            ' collar and toe points.
            If isFirstHoleToBeCut OrElse isLastHoleToBeCut Then
                Dim holeDirection As Vector3 = hPolyline.Direction

                Dim outwardsDirection As Vector3
                Select Case offsetModeSetting
                    Case OffsetMode.Perpendicular
                        ' (-y, x) is the x,y direction turned a quarter turn anticlockwise. The
                        ' last hole negates it below so the two boom lines face opposite ways.
                        outwardsDirection = New Vector3(-holeDirection.y, holeDirection.x, holeDirection.z).norm()
                    Case Else
                        outwardsDirection = New Vector3(-holeDirection.y, 0, 0).norm()
                End Select

                Dim mixedMeshOutlines As List(Of Polyline)
                ' Without usable boundaries, rays are cast against the hole's own polyline
                ' instead.
                If useStopeBoundaries AndAlso meshOutlines IsNot Nothing AndAlso meshOutlines.Count > 0 Then
                    mixedMeshOutlines = meshOutlines
                Else
                    mixedMeshOutlines = {hPolyline}.ToList()
                End If

                If isFirstHoleToBeCut Then
                    outwardsDirection = outwardsDirection
                    Dim rayIntersections = getHoleStopeBoundaryIntersections(mixedMeshOutlines, collarPoint, toePoint, outwardsDirection)
                    backBoomLine = createBoomLine(rayIntersections, backBoomOffset, outwardsDirection)
                End If

                If isLastHoleToBeCut Then
                    ' This negation also covers a single-hole ring that is both first and last:
                    ' its back line uses the original direction and its front line the opposite
                    ' one.
                    outwardsDirection = -1 * outwardsDirection
                    Dim rayIntersections = getHoleStopeBoundaryIntersections(mixedMeshOutlines, collarPoint, toePoint, outwardsDirection)
                    frontBoomLine = createStaggeredBoomLine(rayIntersections, frontBoomOffset, outwardsDirection)
                End If
            End If
        Next

        ' The loop is assembled from whatever the holes produced; empty collar or toe lists give
        ' Nothing there.
        Return CreateLocalRingOutline(lcp, frontRingOutline, backRingOutline, backBoomLine, frontBoomLine)
    End Function

    'if using Mixed stope boundaries, it is incorrectly assumed that there is only ONE polyline to get opposing collar/toe points from
    'this is a problem when using >1 stope boundary
    'so now we are selecting the closest stope boundary to the hole by searching for
    'the smallest value of the endpoint set from the min/max of either polyline
    Private Function getFirstStopeBoundary(ByVal line As Line, ByVal meshOutlines As List(Of Polyline)) As Polyline
        ' With several boundaries, picks the one whose first positive ray crossing is nearest the
        ' collar. It returns Nothing if no boundary is crossed, and also for an empty list.
        If meshOutlines.Count = 1 Then
            getFirstStopeBoundary = meshOutlines.First
        Else
            Dim min = Double.PositiveInfinity
            Dim closestStopeBoundary As Polyline = Nothing
            For Each currStopeBoundary In meshOutlines
                Dim components = LineSegment.getPositiveComponents(line, currStopeBoundary.Segments, True, tolerence)
                If components.Count <> 0 AndAlso components.First < min Then
                    min = components.First
                    closestStopeBoundary = currStopeBoundary
                End If
            Next
            getFirstStopeBoundary = closestStopeBoundary
        End If
    End Function

    ''' <summary>
    ''' Mirror of getFirstStopeBoundary: picks the boundary whose last positive crossing is farthest
    ''' along the ray.
    ''' </summary>
    Private Function getLastStopeBoundary(ByVal line As Line, ByVal meshOutlines As List(Of Polyline)) As Polyline
        If meshOutlines.Count = 1 Then
            getLastStopeBoundary = meshOutlines.Last
        Else
            Dim max = Double.NegativeInfinity
            Dim closestStopeBoundary As Polyline = Nothing
            For Each currStopeBoundary In meshOutlines
                Dim components = LineSegment.getPositiveComponents(line, currStopeBoundary.Segments, True, tolerence)
                If components.Count <> 0 AndAlso components.Last > max Then
                    max = components.Last
                    closestStopeBoundary = currStopeBoundary
                End If
            Next
            getLastStopeBoundary = closestStopeBoundary
        End If
    End Function

    ''' <summary>
    ''' Casts the same outward ray from the collar and from the toe. The boundary stretch between
    ''' the two hits becomes the boom line, ordered to match the boundary's orientation.
    ''' </summary>
    Private Function getHoleStopeBoundaryIntersections(ByVal meshOutlines As List(Of Polyline), ByVal collarPoint As Point3, ByVal toePoint As Point3, ByVal outwardsDirection As Vector3) As IEnumerable(Of Point3)
        Dim line As Line = New Line(collarPoint, outwardsDirection)

        Dim theOneStopeBoundary = If(intersectionPointMode = IntersectionPoint.First, getFirstStopeBoundary(line, meshOutlines), getLastStopeBoundary(line, meshOutlines))

        'if there are no stope boundaries at all, return without intersecting
        If theOneStopeBoundary Is Nothing Then
            ' Each early return hands back the collar and toe points, so the boom line is the
            ' hole's cut ends shifted sideways.
            Return New List(Of Point3) From {collarPoint, toePoint}
        End If

        Dim startComponents = LineSegment.getPositiveComponents(line, theOneStopeBoundary.Segments, True, tolerence)

        'if the ray projected from the collar point of the hole doesn't cross the stope boundaries at all, then use valid points only
        If startComponents.Count = 0 Then
            Return New List(Of Point3) From {collarPoint, toePoint}
        End If

        ' start is a distance along the ray. Converting its point to a projection component on the
        ' boundary gives its position along the loop, which CreateLoopSection needs.
        Dim start = If(intersectionPointMode = IntersectionPoint.First, startComponents.First, startComponents.Last)
        Dim p1 = line.getPointAt(start)
        Dim startingProjectedComponent = theOneStopeBoundary.getProjectionComponent(p1)
        Dim ray = New Line(toePoint, outwardsDirection)
        Dim components = LineSegment.getPositiveComponents(ray, theOneStopeBoundary.Segments, True, tolerence)

        'if the ray projected from the toe point of the hole doesn't cross the stope boundaries at all, then use valid points only
        If components.Count = 0 Then
            Return New List(Of Point3) From {collarPoint, toePoint}
        End If

        Dim intersectionOnRay = If(intersectionPointMode = IntersectionPoint.First, components.First, components.Last)
        Dim p2 = ray.getPointAt(intersectionOnRay)
        Dim endingProjectedComponent = theOneStopeBoundary.getProjectionComponent(p2)

        ' Orientation decides which end of the loop section is the minimum, and whether the points
        ' are reversed before returning.
        Dim isStopeBoundaryClockwise = isClockwise(theOneStopeBoundary, outwardsDirection, collarPoint, toePoint)
        Dim min_temp As Double
        Dim max_temp As Double
        If isStopeBoundaryClockwise Then
            min_temp = startingProjectedComponent
            max_temp = endingProjectedComponent
        Else
            min_temp = endingProjectedComponent
            max_temp = startingProjectedComponent
        End If

        'this is the correct part of the stope boundaries to use
        Dim sectionPolyline = PolylineFactory.CreateLoopSection(theOneStopeBoundary, min_temp, max_temp)

        ' Reversing keeps the returned points in the same travel direction as the clockwise case
        ' before they are offset and queued or stacked.
        If isStopeBoundaryClockwise Then
            Return sectionPolyline.Points
        Else
            Return Enumerable.Reverse(sectionPolyline.Points)
        End If

    End Function

    ''' <summary>
    ''' An open polyline, such as the hole-polyline fallback, counts as clockwise. For closed loops
    ''' the result combines loop winding, which side of the hole the ray points to, and whether the
    ''' hole touches the loop.
    ''' </summary>
    Private Function isClockwise(ByVal polyline As Polyline, ByVal directVector As Vector3, ByVal collarPoint As Point3, ByVal toePoint As Point3) As Boolean
        Dim clockwise As Boolean

        'a polyline that is not closed is treated as clockwise
        If polyline.Points.First <> polyline.Points.Last Then
            Return True
        End If

        Dim BoomLineIsClockwise As Boolean = isPolylineClockwise(polyline)
        Dim isHoleStopeBoundaryCrossProductZPositive As Boolean = toePoint.Minus(collarPoint).crossProduct(directVector).z > 0
        ' The result is true when both tests agree: both true, or both false through the Else
        ' branch. For example, a clockwise loop with a negative cross-product z gives false.
        If BoomLineIsClockwise OrElse isHoleStopeBoundaryCrossProductZPositive Then
            clockwise = BoomLineIsClockwise AndAlso isHoleStopeBoundaryCrossProductZPositive
        Else
            clockwise = True
        End If

        ' Containment means collar or toe is inside or within 0.00001 of the loop. Otherwise First
        ' mode inverts the result.
        If containsPolyline(polyline, {collarPoint, toePoint}) Then
            Return clockwise
        End If

        If intersectionPointMode = IntersectionPoint.First Then
            clockwise = Not clockwise
        End If

        Return clockwise
    End Function

    ''' <summary>
    ''' Turns each slice polygon into a local polyline at z=0 and closes it by repeating the first
    ''' point if needed. A Nothing polygon still adds a polyline built from an empty point list.
    ''' </summary>
    Private Function getCorrectStopeBoundaries(ByVal stopeBoundaryPolygons As List(Of PolygonF)) As List(Of Polyline)
        Dim stopeBoundaries As New List(Of Polyline)

        If stopeBoundaryPolygons Is Nothing Then
            Return stopeBoundaries
        End If
        For Each polygon In stopeBoundaryPolygons
            Dim pointL As New List(Of Point3)
            If polygon IsNot Nothing Then
                For Each p In polygon.Points
                    pointL.Add(New Point3(p.X, p.Y, 0))
                Next
                If pointL.Count > 0 Then
                    If pointL.First <> pointL.Last Then
                        pointL.Add(pointL.First)
                    End If
                End If

            End If
            stopeBoundaries.Add(New Polyline(pointL))
        Next

        Return stopeBoundaries
    End Function

    ''' <summary>
    ''' Clips every typed-mesh polygon against every stope polygon, pair by pair. No typed polygons
    ''' gives an empty list, and no stope polygons returns the typed list unchanged.
    ''' </summary>
    Private Function intersectStopeBoundaryLists(ByVal stopeBoundary1 As List(Of PolygonF), ByVal stopeBoundary2 As List(Of PolygonF)) As List(Of PolygonF)
        Dim intersectedBoundary As New List(Of PolygonF)

        If stopeBoundary2 Is Nothing Then
            Return intersectedBoundary
        End If
        If stopeBoundary1 Is Nothing Then
            Return stopeBoundary2
        End If

        For Each polygon1 In stopeBoundary1
            For Each polygon2 In stopeBoundary2
                intersectedBoundary.AddRange(polygon1.Intersect(polygon2))
            Next
        Next

        Return intersectedBoundary
    End Function
    ''' <summary>
    ''' Collects the outer slice polygons of every mesh in the list whose type matches.
    ''' </summary>
    Private Function getMeshPolygons(ByVal MeshList As AegisMeshList, ByVal lcp As CoordinatePlane3, ByVal meshType As AegisMesh.MeshType) As List(Of PolygonF)
        Dim polys As New List(Of PolygonF)
        For Each m In MeshList
            If m.Type = meshType Then
                polys.AddRange(getMeshPolygons(m, lcp))
            End If
        Next
        Return polys
    End Function

    Private Function getMeshPolygons(ByVal stopeMesh As AegisMesh, ByVal lcp As CoordinatePlane3) As List(Of PolygonF)
        If stopeMesh Is Nothing Then
            Return Nothing
        End If
        ' Slices the mesh with the ring plane and assembles the segments into polygons. Only each
        ' complex polygon's outside ring is kept, so inner holes are ignored.
        Dim overlapSegments As List(Of LineSegment) = stopeMesh.intersect(lcp, True)
        Dim soPolygons As List(Of ComplexPolygonF) = lcp.CalculatePolygons(overlapSegments)
        getMeshPolygons = New List(Of PolygonF)
        For Each po As ComplexPolygonF In soPolygons
            getMeshPolygons.Add(po.OutsidePolygon)
        Next
    End Function

#Region "OPTIMISED CreateRingOutline methods"
    ''' <summary>
    ''' Translates each point by offset times the direction. A zero offset keeps the positions
    ''' unchanged.
    ''' </summary>
    Private Function projectPoints(ByVal points As IEnumerable(Of Point3), ByVal offset As Double, ByVal projectDirection As Vector3) As List(Of Point3)
        Dim projectedPoints As New List(Of Point3)
        For Each p In points
            Dim projectedPoint As Point3 = p + offset * projectDirection
            projectedPoints.Add(projectedPoint)
        Next
        Return projectedPoints
    End Function

    ''' <summary>
    ''' Pushing onto a stack means CreateLocalRingOutline pops these in reverse order.
    ''' </summary>
    Private Function createBoomLine(ByVal projectedIntersections As IEnumerable(Of Point3), ByVal offset As Double, ByVal projectDirection As Vector3) As Stack(Of Point3)
        Dim backBoomLine As New Stack(Of Point3)
        For Each p In projectPoints(projectedIntersections, offset, projectDirection)
            backBoomLine.Push(p)
        Next
        Return backBoomLine
    End Function

    ''' <summary>
    ''' Uses the same translation as createBoomLine but queues the points, so their order is kept.
    ''' </summary>
    Private Function createStaggeredBoomLine(ByVal projectedIntersections As IEnumerable(Of Point3), ByVal offset As Double, ByVal projectDirection As Vector3) As Queue(Of Point3)
        Dim frontBoomLine As New Queue(Of Point3)

        Dim ideal_staggeredLine_points = projectPoints(projectedIntersections, offset, projectDirection)

        For Each p In ideal_staggeredLine_points
            frontBoomLine.Enqueue(p)
        Next

        Return frontBoomLine
    End Function

    ''' <summary>
    ''' Walk order: collars first to last, then the last hole's boom line, then toes last to first,
    ''' then the first hole's boom line, then back to the first collar. Each point is converted from
    ''' local to world.
    ''' </summary>
    Private Function CreateLocalRingOutline(ByVal lcp As CoordinatePlane3, ByVal frontRingOutline As Queue(Of Point3), ByVal backRingOutline As Stack(Of Point3), ByVal backBoomLine As Stack(Of Point3), ByVal frontBoomLine As Queue(Of Point3)) As Polyline
        'CAPTURE RING FEATURES IN LOCAL AIMING SPACE

        Dim localRingOutline As List(Of Point3) = New List(Of Point3)

        ' Collars and toes are added in pairs, so either list being empty means no hole was cut.
        If frontRingOutline.Count = 0 OrElse backRingOutline.Count = 0 Then
            Return Nothing
        End If

        ' Captured before the queue is drained, so the loop can be closed at the end.
        Dim firstCollarPoint = LocalCoordinates.To_World(lcp, frontRingOutline.Peek)
        ' front ring outline
        Do While frontRingOutline.Count > 0
            addIfNotSame(localRingOutline, LocalCoordinates.To_World(lcp, frontRingOutline.Dequeue))
        Loop

        ' front boom line
        Do While frontBoomLine.Count > 0
            addIfNotSame(localRingOutline, LocalCoordinates.To_World(lcp, frontBoomLine.Dequeue))
        Loop

        ' back ring outline
        While backRingOutline.Count > 0
            addIfNotSame(localRingOutline, LocalCoordinates.To_World(lcp, backRingOutline.Pop))
        End While

        ' back boom line
        While backBoomLine.Count > 0
            addIfNotSame(localRingOutline, LocalCoordinates.To_World(lcp, backBoomLine.Pop))
        End While

        ' close the loop
        addIfNotSame(localRingOutline, firstCollarPoint)

        CreateLocalRingOutline = New Polyline(localRingOutline)


    End Function


    ''' <summary>
    ''' Sums (x2-x1)(y2+y1) over the segments, a shoelace-style signed area. A positive sum is
    ''' treated as clockwise, and an empty or degenerate loop gives false. Every segment must be a
    ''' Line for the cast to succeed.
    ''' </summary>
    Private Function isPolylineClockwise(ByVal bl As Polyline) As Boolean
        Dim sum As Double
        For Each l In bl.Segments
            Dim firstPoint As Point3 = DirectCast(l, Line).Point
            Dim secondPoint As Point3 = l.SecondPoint
            sum += (secondPoint.x - firstPoint.x) * (secondPoint.y + firstPoint.y)
        Next
        Return (sum > 0)
    End Function


    ''' <summary>
    ''' Drops a point only when it exactly equals the previous one. Repeats that are not consecutive
    ''' are kept.
    ''' </summary>
    Private Sub addIfNotSame(ByRef pointList As List(Of Point3), ByVal newPoint As Point3)
        If pointList.Count > 0 Then
            If pointList.Last = newPoint Then
                Return
            End If
        End If
        pointList.Add(newPoint)
    End Sub
    ''' <summary>
    ''' True when any given point lies within 0.00001 of the closed loop or inside it after
    ''' conversion to a single-precision PolygonF. An open polyline always gives false.
    ''' </summary>
    Private Function containsPolyline(ByVal P1 As Polyline, ByVal P2 As IEnumerable(Of Point3)) As Boolean
        If P1.Points.First <> P1.Points.Last Then
            Return False
        End If

        'test if any points are similar, return true if found
        For Each pnt In P2
            ' The check for points on the loop runs first, so points on the loop edge count as
            ' contained.
            If P1.CalculateDistance(pnt).EffectivelyZero(0.00001) Then
                Return True
            End If
        Next

        'temp list to hold points for PolygonF
        Dim PolygonFPoints As New List(Of PointF)

        For Each p As Point3 In P1.Points
            PolygonFPoints.Add(New PointF(Convert.ToSingle(p.x), Convert.ToSingle(p.y)))
        Next

        Dim polygonF As New PolygonF(PolygonFPoints)

        For Each pnt In P2
            If polygonF.Contains(New PointF(Convert.ToSingle(pnt.x), Convert.ToSingle(pnt.y)), False) Then
                Return True
            End If
        Next

        Return False

    End Function
#End Region

End Class
