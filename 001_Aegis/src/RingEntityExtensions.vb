' Extension methods on RingEntity that navigate a ring set, measure and edit burden, rebuild drill
' geometry, export rings to IREDES, read block model results, split slots into rings and apply
' priming rules. Ring order is the order of RingSet.RingEntities. The previous and next lookups
' and the burden editors all build on that order. CalculateDistanceBetween treats
' ReferenceLineParameter as a fraction of the reference line's length, and the non-true burden
' editors shift that parameter by the same scale. AlignRing calls RegeneratePivotingRegion before
' it moves the ring geometry, and ToIREDESRing reads the pivoting region that this produces.
Imports IREDES
Imports System.Drawing.Drawing2D
Imports UU_CAD
Imports UUBase
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Objects
Imports UUBase.Extensions
Imports UUBase.RingGeneration
Imports Aegis.Extensions
Imports OperationResult = UUBase.Common.OperationResult

Public Module RingEntityExtensions

    <System.Runtime.CompilerServices.Extension()> _
    Public Function GetNextRing(re As RingEntity) As RingEntity
        If re Is Nothing Then
            Return Nothing
        End If

        If re.RingSet Is Nothing Then
            Return Nothing
        End If

        Dim index As Integer = re.RingSet.RingEntities.IndexOf(re)

        ' IndexOf returns -1 when re is not in the list, so the index < 0 test stops that case
        ' from reading element 0.
        If index >= re.RingSet.RingEntities.Count - 1 OrElse index < 0 Then
            Return Nothing
        End If

        Return re.RingSet.RingEntities(index + 1)
    End Function

    <System.Runtime.CompilerServices.Extension()> _
    Public Function GetPreviousRing(re As RingEntity) As RingEntity
        If re Is Nothing Then
            Return Nothing
        End If

        If re.RingSet Is Nothing Then
            Return Nothing
        End If

        Dim index As Integer = re.RingSet.RingEntities.IndexOf(re)

        If index <= 0 Then
            Return Nothing
        End If

        Return re.RingSet.RingEntities(index - 1)
    End Function


    <System.Runtime.CompilerServices.Extension()> _
    Public Function GetRingPivotForHolePivot(re As RingEntity, hole_pivot As Point3) As Point3
        If re Is Nothing Then
            Return Nothing
        End If

        If hole_pivot Is Nothing Then
            Return Nothing
        End If

        Dim pivots As List(Of Tuple(Of Point3, RingEntity)) = re.GetHolePivots()

        If pivots Is Nothing OrElse pivots.Count = 0 Then
            Return Nothing
        End If

        ' The scan starts from the first pivot and only replaces it on a strictly smaller
        ' distance, so of equally near pivots the earliest in the list wins.
        Dim pivot As Point3 = pivots.First().Item1

        For Each p In pivots
            If Point3.distanceBetween(p.Item1, hole_pivot) < Point3.distanceBetween(pivot, hole_pivot) Then
                pivot = p.Item1
            End If
        Next

        Return pivot
    End Function

    <System.Runtime.CompilerServices.Extension()> _
    Public Function GetSlotPatternHole(re As RingEntity, drilledHole As Hole) As SlotPatternHole
        If drilledHole Is Nothing Then Return Nothing
        If re.Ring Is Nothing Then Return Nothing

        If re.Ring.Slot.SlotPatternHoleIndexMapping.ContainsKey(drilledHole) Then
            Dim index As Integer = re.Ring.Slot.SlotPatternHoleIndexMapping(drilledHole)

            ' An index outside the pattern's hole list gives Nothing instead of an out-of-range
            ' read.
            If index >= 0 AndAlso re.SlotParameters.SlotPattern.Holes.Count > index Then
                Return re.SlotParameters.SlotPattern.Holes(index)
            End If
        End If

        Return Nothing
    End Function

    <System.Runtime.CompilerServices.Extension()> _
    Public Sub UpdatePreviousBurdenDistance(re As RingEntity, value As Double, trueBurden As Boolean)
        If re Is Nothing Then Return
        If re.PivotingRegionIsManual Then Return
        If Double.IsNaN(value) Then Return

        ' In true-burden mode the burden is measured along a horizontal line from re's reference
        ' point. The target position is where that line, shifted by value, meets a plane parallel
        ' to re's plane, projected onto the reference line.
        If trueBurden Then
            Dim previousRing As RingEntity = GetPreviousRing(re)
            ' Every plane and point used by the construction below must exist; otherwise nothing
            ' changes.
            If re.ReferencePoint Is Nothing OrElse re.getPlane() Is Nothing OrElse previousRing Is Nothing OrElse previousRing.getPlane() Is Nothing Then Return

            ' The normal's z component is dropped, so burden is measured horizontally rather than
            ' along a tilted ring normal.
            Dim perpendicularLine As New Line(re.ReferencePoint, New Vector3(re.getPlane().normal.x, re.getPlane().normal.y, 0))
            Dim intersectionPoint As Point3 = Intersections.LineIntersectionPoint(previousRing.getPlane(), perpendicularLine)

            ' Line(intersectionPoint, ReferencePoint).getPointAt(value) lies value along the line
            ' from the previous ring's plane toward re. The plane through that point, parallel to
            ' re, is where re should sit.
            Dim previousRingPerpendicualrPlane As New Plane3(New Line(intersectionPoint, re.ReferencePoint).getPointAt(value), re.getPlane().normal)

            intersectionPoint = re.RingSet.ReferenceLine.intersectionPoint(previousRingPerpendicualrPlane)

            ' The projected component of the reference line crossing becomes the new parameter
            ' directly, replacing the old value rather than adding to it.
            Dim distance As Double = re.RingSet.ReferenceLine.getProjectedComponent(intersectionPoint)

            re.ReferenceLineParameter = distance
        Else
            ' Along-line burden: the parameter gap times the reference line length, as computed by
            ' CalculateDistanceBetween.
            Dim burden As Double = CalculateDistanceBetween(re, GetPreviousRing(re), False)
            ' A change under 1e-7 is treated as no change. A NaN burden, such as when there is no
            ' previous ring, aborts.
            If Math.Abs(value - burden) < 0.0000001 OrElse Double.IsNaN(burden) Then Return
            ' value must lie between 0 and the combined gap to both neighbours. If there is no
            ' next ring, that gap is NaN and value > NaN is False, so only the lower bound
            ' applies.
            If value < 0 OrElse value > burden + CalculateDistanceBetween(re, GetNextRing(re), False) Then Return

            ' The difference in length is converted to a parameter fraction. For example, line
            ' length 200, burden 4 and value 5 give AddedBurden 1, so the parameter grows by
            ' 0.005.
            Dim AddedBurden As Double = value - burden
            re.ReferenceLineParameter = re.ReferenceLineParameter + (AddedBurden / re.RingSet.ReferenceLine.length)
        End If
    End Sub

    <System.Runtime.CompilerServices.Extension()> _
    Public Sub UpdateNextBurdenDistance(re As RingEntity, value As Double, trueBurden As Boolean)
        If re Is Nothing Then Return
        If re.PivotingRegionIsManual Then Return
        If Double.IsNaN(value) Then Return

        If trueBurden Then
            Dim nextRing As RingEntity = GetNextRing(re)
            ' This branch checks only that a next ring exists, then builds the same horizontal
            ' construction toward the next ring's plane.
            If nextRing Is Nothing Then Return
            Dim perpendicularLine As New Line(re.ReferencePoint, New Vector3(re.getPlane().normal.x, re.getPlane().normal.y, 0))
            Dim intersectionPoint As Point3 = Intersections.LineIntersectionPoint(nextRing.getPlane(), perpendicularLine)

            Dim nextRingPerpendicualrPlane As New Plane3(New Line(intersectionPoint, re.ReferencePoint).getPointAt(value), re.getPlane().normal)

            intersectionPoint = re.RingSet.ReferenceLine.intersectionPoint(nextRingPerpendicualrPlane)

            Dim distance As Double = re.RingSet.ReferenceLine.getProjectedComponent(intersectionPoint)

            re.ReferenceLineParameter = distance
        Else
            Dim burden As Double = CalculateDistanceBetween(re, GetNextRing(re), False)

            ' All rejections are in one test: an unchanged value within 1e-7, a NaN burden, a
            ' negative value, or a value beyond the combined gap to both neighbours. The upper
            ' bound again drops out when there is no previous ring, because the comparison with
            ' NaN is False.
            If Math.Abs(value - burden) < 0.0000001 OrElse Double.IsNaN(burden) OrElse value < 0 OrElse value > burden + CalculateDistanceBetween(re, GetPreviousRing(re), False) Then Return

            ' The sign is reversed compared with the previous-ring case. With burden 4, value 3
            ' and length 200, AddedBurden is 1 and the parameter rises by 0.005, while a larger
            ' value lowers it.
            Dim AddedBurden As Double = burden - value
            re.ReferenceLineParameter = re.ReferenceLineParameter + (AddedBurden / re.RingSet.ReferenceLine.length)
        End If
    End Sub

    <System.Runtime.CompilerServices.Extension()> _
    Public Sub SetupRingsForRingset(ringEntities As IEnumerable(Of RingEntity), destinationRingset As RingSet)
        If ringEntities Is Nothing Then Return
        If destinationRingset Is Nothing OrElse destinationRingset.ReferenceLine Is Nothing OrElse destinationRingset.RingEntities Is Nothing Then Return

        ' Ids are collected before renaming so new names avoid every id already in the
        ' destination.
        Dim existingIds As List(Of String) = (From r As RingEntity In destinationRingset.RingEntities Where r IsNot Nothing Select r.Id).ToList()

        ' The naming convention is reset so numbering for this batch starts afresh. Uniqueness
        ' then rests on existingIds.
        destinationRingset.RingNamingConvention.Reset()

        ' Rings are renamed in location order, so names follow their position along the line
        ' rather than the order they were passed in.
        For Each ringEntity As RingEntity In destinationRingset.GetListOfRingsSortedByLocation(ringEntities, True)
            If destinationRingset.DrillingParameters IsNot Nothing Then
                ringEntity.DrillingParameters = destinationRingset.DrillingParameters.Clone()
            End If
            If destinationRingset.LoadingParameters IsNot Nothing Then
                ringEntity.LoadingParameters = destinationRingset.LoadingParameters.Clone()
            End If
            If destinationRingset.PrimingParameters IsNot Nothing Then
                ringEntity.PrimingParameters = destinationRingset.PrimingParameters.Clone()
            End If

            ' Downholes is assigned directly, without the Clone used for the three parameter sets
            ' above.
            ringEntity.Downholes = destinationRingset.Downholes

            ' The name is derived from where the destination reference line crosses the ring's
            ' plane.
            Dim point As Point3 = destinationRingset.ReferenceLine.intersectionPoint(ringEntity.getPlane())
            ringEntity.Id = destinationRingset.RingNamingConvention.GetUniqueNextName(point, existingIds)

            ' Adding each new id makes later rings in this same loop avoid it too.
            existingIds.Add(ringEntity.Id)
        Next
    End Sub

    <Runtime.CompilerServices.Extension()> _
    Public Function GetDetonatorCount(re As RingEntity) As Integer
        If re Is Nothing Then Return 0
        If re.Ring Is Nothing Then Return 0

        Return RingExtensions.GetDetonatorCount(re.Ring)
    End Function

    <Runtime.CompilerServices.Extension()> _
    Public Function CalculateStemmingVolume(re As RingEntity) As Double
        If re Is Nothing Then Return Double.NaN
        If re.Ring Is Nothing Then Return Double.NaN

        Return RingExtensions.CalculateStemmingVolume(re.Ring)
    End Function

    <System.Runtime.CompilerServices.Extension()> _
    Public Function CalculateSlotCenterLinePivotRelativeOffset(re As RingEntity) As Point3
        If re Is Nothing Then Return Nothing
        If re.Ring Is Nothing Then Return Nothing
        If re.Ring.Slot Is Nothing Then Return Nothing
        If re.PivotingRegion Is Nothing Then Return Nothing

        Dim slotOrigin As Point3 = re.Ring.Slot.Coordinates.origin
        Dim rp As Plane3 = re.Ring.plane
        Dim pp As CoordinatePlane3 = re.PivotingRegion.PivotPlane

        Dim rslot_center_local As Point3 = slotOrigin.transform(pp.getXZTransform())
        Dim rf_center As Point3 = re.RingSet.ReferenceLine.intersectionPoint(rp)

        ' If the reference line misses the ring plane, the slot origin in the pivot frame is
        ' returned unchanged, not an offset.
        If rf_center Is Nothing Then Return rslot_center_local

        Dim rf_center_local As Point3 = rf_center.transform(pp.getXZTransform())

        Dim diff As Vector3 = rslot_center_local - rf_center_local

        Return New Point3(diff.x, diff.y, diff.z)
    End Function

    <System.Runtime.CompilerServices.Extension()>
    Public Function CalculateDistanceBetween(r1 As RingEntity, r2 As RingEntity, trueBurden As Boolean) As Double

        If r1 IsNot Nothing AndAlso r2 IsNot Nothing AndAlso r1.RingSet IsNot Nothing AndAlso r2.RingSet IsNot Nothing Then
            If r1.RingSet IsNot r2.RingSet Then
                Return Double.NaN
            End If

            If r1.RingSet.ReferenceLine Is Nothing Then
                Return Double.NaN
            End If

            If trueBurden Then
                If r1.ReferencePoint Is Nothing Then
                    Return Double.NaN
                End If

                If r1.getPlane() Is Nothing Then
                    Return Double.NaN
                End If
                If r2.getPlane() Is Nothing Then
                    Return Double.NaN
                End If

                ' A horizontal line from r1's reference point along r1's normal, with z dropped,
                ' is carried to r2's plane. The distance to that hit is the true burden.
                Dim perpendicularLine As New Line(r1.ReferencePoint, New Vector3(r1.getPlane().normal.x, r1.getPlane().normal.y, 0))
                Dim intersectionPoint As Point3 = Intersections.LineIntersectionPoint(r2.getPlane(), perpendicularLine)

                Return Point3.distanceBetween(r1.ReferencePoint, intersectionPoint)

            Else
                ' Along-line distance is symmetric. For example, parameters 0.10 and 0.13 on a
                ' 200-long line give |0.03| × 200 = 6.
                Dim length As Double = Math.Abs(r2.ReferenceLineParameter - r1.ReferenceLineParameter) * r1.RingSet.ReferenceLine.length

                Return length
            End If
        Else
            Return Double.NaN
        End If
    End Function

    <System.Runtime.CompilerServices.Extension()>
    Public Sub RegeneratePivotingRegion(ring_entity As RingEntity)
        Dim drill As DrillRig = Nothing

        If ring_entity Is Nothing Then Exit Sub

        If ring_entity.RingSet IsNot Nothing AndAlso ring_entity.RingSet.Drill IsNot Nothing Then
            drill = ring_entity.RingSet.Drill
        Else
            Exit Sub
        End If

        Try
            Dim region As PivotingRegion2 = ring_entity.RingSet.DrillPlacementModule.SetupDrill(
                ring_entity.getPlane(),
                drill.LeftWallOffset,
                drill.RightWallOffset,
                ring_entity.ReferencePoint,
                ring_entity.Azimuth,
                drill, ring_entity.DrillingParameters.IsDrillRegionAlignedReferencePoint)

            ring_entity.PivotingRegion = region
            ' ErrorData is cleared only when a region is built.
            ring_entity.ErrorData = Nothing


        Catch ex As RingGeneration.DrillingException
            ' A DrillingException leaves the entity with no pivoting region and its ErrorData
            ' untouched. Any other exception propagates.
            ring_entity.PivotingRegion = Nothing
        End Try

    End Sub

    <System.Runtime.CompilerServices.Extension()>
    Public Sub AlignRing(ring_entity As RingEntity)
        If ring_entity.Ring IsNot Nothing Then
            RegeneratePivotingRegion(ring_entity)


            Dim rf_center As Point3 = ring_entity.RingSet.ReferenceLine.intersectionPoint(ring_entity.Ring.plane)
            Dim fwd_transformation As Matrix4 = ring_entity.Ring.plane.GetTransformationMatrix(rf_center)

            Dim tempR As Ring = RingFactory.CreateTransformedRing(ring_entity.Ring, fwd_transformation)

            Dim inverse_transformation As Matrix4 = ring_entity.getPlane().GetInverseTransformationMatrix(ring_entity.ReferencePoint)
            Dim tempR2 As Ring = RingFactory.CreateTransformedRing(tempR, inverse_transformation)
            ' The plane is set explicitly after the transforms, and notifyGeometryChange then
            ' reports the new geometry.
            tempR2.plane = ring_entity.getPlane()
            ring_entity.Ring = tempR2
            ring_entity.notifyGeometryChange()

        End If
    End Sub

    <System.Runtime.CompilerServices.Extension()> _
    Public Function ToIREDESRing(ringEntity As RingEntity) As IREDES.Core.Ring

        If ringEntity Is Nothing OrElse ringEntity.Ring Is Nothing Then
            Return Nothing
        End If

        Dim plane As Plane3 = ringEntity.getPlane()
        Dim referencelinePoint As Point3 = ringEntity.RingSet.ReferenceLine.intersectionPoint(plane)

        ' Without a reference line crossing there is no origin for the export, so nothing is
        ' produced.
        If referencelinePoint Is Nothing Then
            Return Nothing
        End If

        ' Up × normal is a horizontal direction in the ring plane. Normal × that gives the
        ' in-plane upward direction, so perp points down the ring from the reference line
        ' crossing.
        Dim projection1 As Vector3 = Vector3.Up.crossProduct(plane.normal).norm()
        Dim projection2 As Vector3 = ((plane.normal.crossProduct(projection1)).norm())
        Dim perp As New Line(referencelinePoint, -1 * projection2)

        Dim drill As New DrillRig()
        drill.PivotPointHeight = ringEntity.RingSet.Drill.PivotPointHeight
        Dim voidMeshes As IEnumerable(Of AegisMesh) = ringEntity.RingSet.Scenario.Project.GetAllMeshesOfType(AegisMesh.MeshType.Void)
        Dim drillModule As DrillPlacementModule = New DrillPlacementModule(drill, voidMeshes)

        Dim pivot As Point3 = Nothing

        If ringEntity.PivotingRegion Is Nothing Then

            pivot = Nothing

        Else
            ' With no pivoting region, no alternate origin is set later.
            pivot = ringEntity.PivotingRegion.FindNearestPivot(perp)

        End If


        Dim ir As New IREDES.Core.Ring(ringEntity.Id, plane, referencelinePoint)

        Dim faceToFaceLine As LineSegment = Nothing

        ' Only the first hole with a planned length of at least 1e-5 is used, because of the Exit
        ' For below. It defines the probe segment used to find the tunnel around the ring.
        For Each hole As Hole In RingEntityAccessors.GetAllHoles(ringEntity)
            If hole.Planned Is Nothing OrElse hole.Planned.Length.EffectivelyZero(0.00001) Then
                Continue For
            End If

            Dim p1 As Point3 = RingEntityAccessors.FindPivot(ringEntity, hole)
            ' The segment runs from the hole's pivot to a tenth of the hole length past its
            ' collar. For example, a pivot 2 from the collar and length 10 give a point 3 along
            ' the line, 1 past the collar.
            Dim p2 As Point3 = (New Line(p1, hole.Planned.Collar)).getPointAt(Point3.distanceBetween(p1, hole.Planned.Collar) + (hole.Planned.Length / 10))

            Do
                faceToFaceLine = New LineSegment(p1, p2)

            Loop While False

            Exit For
        Next

        If faceToFaceLine IsNot Nothing Then

            Dim bestMesh As CADMesh = Nothing
            Dim lineShortestDistance As Double = Double.PositiveInfinity

            ' Picks the void mesh whose nearest intersection with the probe segment lies closest
            ' to the segment start, the pivot.
            For Each mesh In voidMeshes
                Dim meshIntersectionPoints = Intersections.IntersectionLineSegmentMesh(faceToFaceLine, mesh)

                If meshIntersectionPoints.Count <= 0 Then Continue For

                Dim itPoint As Point3 = meshIntersectionPoints.FindNearestPoint3(faceToFaceLine.Point)

                Dim distance = Point3.distanceBetween(faceToFaceLine.Point, itPoint)

                If distance < lineShortestDistance Then
                    bestMesh = mesh
                    lineShortestDistance = distance
                End If
            Next

            ' If no mesh is crossed, the first void mesh is used, wrapped in a new AegisMesh.
            If bestMesh Is Nothing AndAlso voidMeshes.Count() > 0 Then

                bestMesh = New AegisMesh(voidMeshes.ElementAtOrDefault(0))
            End If

            If bestMesh IsNot Nothing Then

                Dim bestPolygons As ComplexPolygonF = Nothing

                Dim trans As New Matrix4(plane.getXZTransform())
                ' Clean is applied to the Clone result rather than to the project's mesh object.
                bestMesh = CType(bestMesh.Clone(), CADMesh)
                bestMesh.Clean()
                Dim polygons As List(Of LineSegment) = bestMesh.intersect(plane, False)
                Dim complexPolygonsF As List(Of ComplexPolygonF) = plane.CalculatePolygons(polygons)
                ' The probe segment is taken into the plane's 2D XZ frame so it can be tested
                ' against the 2D polygons of the mesh section.
                Dim lineInterestSection As LineSegmentF = New LineSegmentF(faceToFaceLine.Point.To2d(trans.Rows), faceToFaceLine.SecondPoint.To2d(trans.Rows))

                If complexPolygonsF.Count > 0 Then
                    Dim intersectingPolygons As IEnumerable(Of ComplexPolygonF) = complexPolygonsF.Where(Function(x) x.OutsidePolygon.Intersect(lineInterestSection).Any())

                    If intersectingPolygons.Count() = 0 Then
                        calmeZo.Utilities.Logging.LogManager.GetDefaultContextLogger().Error(String.Format("", ringEntity.Id))
                    End If

                    ' Of the section polygons whose outer boundary crosses the probe segment, the
                    ' first is taken as the tunnel outline.
                    bestPolygons = intersectingPolygons.FirstOrDefault()

                    If Not bestPolygons Is Nothing Then

                        Dim refPolyInverseTransformation As New Matrix4(New CoordinatePlane3(plane).getInverseXZTransform())
                        Dim pointsOfPolygon As New List(Of Point3)
                        For Each p In bestPolygons.OutsidePolygon.Points
                            ' Each 2D point (X, Y) becomes (X, 0, Z) in the plane frame, and the
                            ' inverse XZ transform returns it to world coordinates.
                            pointsOfPolygon.Add((New Point3(p.X, 0, p.Y)).transform(refPolyInverseTransformation.Rows))
                        Next
                        ir.TunnelOutLines = Global.IREDES.Core.Line.FromPoints(pointsOfPolygon)

                    End If
                End If
            End If
        End If

        If pivot IsNot Nothing Then
            ir.AlternateTransformationOrigin = pivot
        End If

        If referencelinePoint IsNot Nothing Then
            ir.ReferenceLineIntersection = referencelinePoint
        End If

        ' This flag is set True even when no pivot was found and no alternate origin was assigned.
        ir.UseAlternateTransformationOrigin = True

        ' The drill's transformation setting is cast by value into the IREDES enum.
        ir.TransformationType = CType(ringEntity.RingSet.Drill.IREDESTransformation, IREDES.Core.Ring.Transformation)

        Dim normalHoles As IREDES.Core.Holes = ringEntity.Ring.Holes.ToIREDES_Holes(ringEntity)

        If normalHoles IsNot Nothing Then
            If normalHoles.Count > 0 Then

                ir.Holes.AddRange(normalHoles)

            End If
        End If

        ' Slot holes go into SlotHoles, apart from the normal holes, and only when the slot has
        ' any.
        If ringEntity.Ring.Slot IsNot Nothing AndAlso ringEntity.Ring.Slot.Holes.Count > 0 Then
            Dim slotHoles As IREDES.Core.Holes = ringEntity.Ring.Slot.Holes.ToIREDES_Holes(ringEntity)

            If slotHoles IsNot Nothing Then

                ir.SlotHoles.AddRange(slotHoles)

            End If
        End If

        Return ir
    End Function

    <System.Runtime.CompilerServices.Extension()> _
    Public Function HasEvaluations(re As RingEntity) As Boolean
        If re Is Nothing Then Return False
        If re.RingSet Is Nothing Then Return False
        If re.RingSet.Scenario Is Nothing Then Return False
        If re.RingSet.Scenario.BlockModelEvaluation Is Nothing Then Return False

        Return re.RingSet.Scenario.BlockModelEvaluation.Contains(re.Ring)
    End Function

    ''' <summary>
    ''' Returns NaN if no evaluations.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()> _
    Public Function GetEvaluationVolume(re As RingEntity) As Double
        If re Is Nothing Then Return Double.NaN
        If re.RingSet Is Nothing Then Return Double.NaN
        If re.RingSet.Scenario Is Nothing Then Return Double.NaN
        If re.RingSet.Scenario.BlockModelEvaluation Is Nothing Then Return Double.NaN

        Return re.RingSet.Scenario.BlockModelEvaluation.GetTotalVolume(re.Ring)
    End Function

    ''' <summary>
    ''' Returns NaN if no evaluations.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()> _
    Public Function GetEvaluationTonnage(re As RingEntity) As Double
        If re Is Nothing Then Return Double.NaN
        If re.RingSet Is Nothing Then Return Double.NaN
        If re.RingSet.Scenario Is Nothing Then Return Double.NaN
        If re.RingSet.Scenario.BlockModelEvaluation Is Nothing Then Return Double.NaN

        Return re.RingSet.Scenario.BlockModelEvaluation.GetTotalTonnage(re.Ring)
    End Function

    ''' <summary>
    ''' Returns NaN if no evaluations.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()> _
    Public Function GetEvaluationDensity(re As RingEntity) As Double
        If re Is Nothing OrElse re.RingSet Is Nothing OrElse re.RingSet.Scenario Is Nothing OrElse re.RingSet.Scenario.BlockModelEvaluation Is Nothing Then
            Return Double.NaN
        Else
            Return re.RingSet.Scenario.BlockModelEvaluation.GetTotalDensity(re.Ring)
        End If
    End Function


    <System.Runtime.CompilerServices.Extension()> _
    Public Function GetAllMeshResults(re As RingEntity) As List(Of MeshResults)
        If re Is Nothing OrElse re.RingSet Is Nothing OrElse re.RingSet.Scenario Is Nothing OrElse re.RingSet.Scenario.BlockModelEvaluation Is Nothing Then
            Return New List(Of MeshResults)
        Else
            Return re.RingSet.Scenario.BlockModelEvaluation.GetAllMeshResults(re.Ring)
        End If
    End Function

    ''' <summary>
    ''' Returns "" if no evaluations.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()> _
    Public Function ListEvaluationAttributes(re As RingEntity, rp As UUBase.Common.Math.Rounding) As String
        If re Is Nothing OrElse re.RingSet Is Nothing OrElse re.RingSet.Scenario Is Nothing OrElse re.RingSet.Scenario.BlockModelEvaluation Is Nothing Then
            Return String.Empty
        Else
            ' With one mesh result, its attributes are returned bare. With several, each mesh gets
            ' its own line in the form "Name: (attributes)", and AppendLine leaves a trailing
            ' newline.
            Dim allMeshResults As List(Of MeshResults) = re.GetAllMeshResults()

            If allMeshResults.Count < 1 Then
                Return String.Empty
            ElseIf allMeshResults.Count = 1 Then

                Return allMeshResults.First().ListAttributes(rp)
            Else
                Dim builder As New System.Text.StringBuilder

                For Each meshResults In allMeshResults

                    builder.AppendLine($"{meshResults.Name}: ({meshResults.ListAttributes(rp)})")

                Next

                Return builder.ToString()
            End If
        End If
    End Function

    <System.Runtime.CompilerServices.Extension()> _
    Public Function ExplodeSlot(re As RingEntity, ring_set As RingSet) As OperationResult
        Dim errorDescription As String = My.Resources.UI_Strings.str_Explode_Slot

        If re Is Nothing Then
            Return New OperationResult(errorDescription) With {
                .Pass = False,
                .Description = My.Resources.UI_Strings.str_An_error_occurred_while_exploding_the7
            }
        End If
        If re.Ring Is Nothing Then
            Return New OperationResult(errorDescription) With {
                .Pass = False,
                .Description = My.Resources.UI_Strings.str_An_error_occurred_while_exploding_the4
            }
        End If
        If re.Ring.Slot Is Nothing Then
            Return New OperationResult(errorDescription) With {
                .Pass = False,
                .Description = My.Resources.UI_Strings.str_An_error_occurred_while_exploding_the5
            }
        End If
        If ring_set Is Nothing Then
            Return New OperationResult(errorDescription) With {
                .Pass = False,
                .Description = My.Resources.UI_Strings.str_An_error_occurred_while_exploding_the6
            }
        End If
        If ring_set.ReferenceLine Is Nothing Then
            Return New OperationResult(errorDescription) With {
                   .Pass = False,
                   .Description = My.Resources.UI_Strings.str_An_error_occurred_while_exploding_the3
               }
        End If

        Dim plane As Plane3 = re.getPlane()

        If plane Is Nothing Then
            Return New OperationResult(errorDescription) With {
                .Pass = False,
                .Description = My.Resources.UI_Strings.str_An_error_occurred_while_exploding_the2
            }
        End If

        Dim dictionary As New Dictionary(Of Plane3, HoleData)()
        ' Each hole joins the first group whose plane contains its collar. Otherwise it starts a
        ' new group on a plane through its collar with the ring's normal.
        For Each hole In re.Ring.Slot.Holes
            If hole Is Nothing Then
                Continue For
            End If

            Dim found = False
            For Each holeGroup In dictionary
                If Intersections.ExistsOnPlane(holeGroup.Key, hole.Collar) Then
                    holeGroup.Value.Holes.Add(hole)
                    found = True
                    Exit For
                End If
            Next

            If Not found Then
                Dim vPlane As New Plane3(hole.Collar, plane.normal)
                Dim newGroup As New HoleData()
                newGroup.Holes.Add(hole)
                ' A group's pivot points are collected only when the group is created, from the
                ' slot pivots that lie on its plane.
                For Each pPoint In re.Ring.Slot.PivotPoints
                    If Intersections.ExistsOnPlane(vPlane, pPoint) Then
                        newGroup.PivotPoints.Add(pPoint.Clone())
                    End If
                Next
                dictionary.Add(vPlane, newGroup)
            End If
        Next

        ' Reached when the slot has no non-null holes.
        If dictionary.Count = 0 Then
            Return New OperationResult(errorDescription) With {
                                .Pass = False,
                                .Description = My.Resources.UI_Strings.str_An_error_occurred_while_exploding_the1
                            }
        End If

        Dim slotHoleNumber As Integer = 1

        Dim polyline As New Polyline(ring_set.ReferenceLine.points)

        Dim list As New List(Of RingEntity)()

        For Each holeGroup In dictionary
            ' The first crossing of the group plane with the reference polyline becomes the origin
            ' of the new ring plane.
            Dim intersectionPoints As List(Of Point3) = Intersections.PolylineIntersectionPoints(holeGroup.Key, polyline)

            Dim getPoint As Point3 = Nothing

            If intersectionPoints.Count = 0 Then
                ' Returning here leaves any rings already inserted for earlier groups in ring_set.
                Return New OperationResult(errorDescription) With {
                    .Pass = False,
                    .Description = My.Resources.UI_Strings.str_An_error_occurred_while_exploding_the
                }
            Else
                getPoint = intersectionPoints(0)
            End If

            Dim vRing As New Ring With {
                .plane = New Plane3(getPoint, plane.normal)
            }

            Dim newVrE As New RingEntity(vRing) With {
                                .Downholes = re.Downholes,
                                .RingSet = ring_set,
                                .PrimingParameters = re.PrimingParameters.Clone(),
                                .LoadingParameters = re.LoadingParameters.Clone(),
                                .DrillingParameters = re.DrillingParameters.Clone()
                            }

            For Each hole In holeGroup.Value.Holes
                ' Holes are cloned and flagged as slot holes, so the new ring does not share hole
                ' objects with the original slot.
                Dim holeClone = UUBase.Common.Core.HoleFactory.BinaryStreamClone(hole)
                holeClone.IsSlotHole = True
                newVrE.Ring.Holes.Add(holeClone)
            Next

            For Each ppoint In holeGroup.Value.PivotPoints
                newVrE.Ring.PivotPoints.Add(ppoint.Clone())
            Next

            ' GetIndex chooses the insertion position, so new rings land in place within the set
            ' rather than at the end.
            ring_set.RingEntities.Insert(RingsetExtensions.GetIndex(ring_set, newVrE), newVrE)

            list.Add(newVrE)
        Next

        slotHoleNumber = 1
        ' Numbering follows the final order in ring_set, not creation order. For example, with
        ' pattern id S, a new ring inserted at position 2 becomes S-1 before one at position 4,
        ' which becomes S-2.
        For Each vr In ring_set.RingEntities
            If Not list.Contains(vr) Then Continue For

            vr.Id = $"{re.SlotParameters.SlotPattern.Id}-{slotHoleNumber}"
            slotHoleNumber += 1

        Next

        Return New OperationResult(My.Resources.UI_Strings.str_Success)

    End Function

    <Runtime.CompilerServices.Extension()> _
    Public Sub ApplyPrimingRulesToHoleCollection(re As RingEntity, rules As List(Of PrimingRule))
        If re Is Nothing Then Return
        If re.Ring Is Nothing Then Return
        If re.Ring.Holes Is Nothing OrElse re.Ring.Holes.Count = 0 Then Return

        For Each hole In re.Ring.Holes

            If Not hole.Charges Is Nothing AndAlso hole.Charges.Count <> 0 Then
                For Each charge In hole.Charges
                    ' A rule failure matters only for charges in the blast. The throw stops
                    ' processing, so earlier charges keep their changes and PrimersManuallyChanged
                    ' is not called.
                    If Not charge.ApplyPrimingRulesToCharge(re, rules) AndAlso charge.isInBlast Then
                        Throw New RingGeneration.ViolatePrimingException()
                    End If
                Next
            End If
        Next

        If re.Ring.Slot IsNot Nothing AndAlso re.Ring.Slot.Holes IsNot Nothing AndAlso re.Ring.Slot.Holes.Count > 0 Then
            For Each hole In re.Ring.Slot.Holes
                If Not hole.Charges Is Nothing AndAlso hole.Charges.Count <> 0 Then
                    For Each charge In hole.Charges
                        If Not charge.ApplyPrimingRulesToCharge(re, rules) AndAlso charge.isInBlast Then
                            Throw New RingGeneration.ViolatePrimingException()
                        End If
                    Next
                End If
            Next
        End If

        ' Reached only after every charge has passed or lies outside the blast.
        re.PrimersManuallyChanged()
    End Sub

    ''' <summary>The slot holes lying in one plane parallel to the ring, with the slot pivots in that plane.</summary>
    Private Class HoleData
        Public ReadOnly Property Holes As New List(Of Hole)
        Public ReadOnly Property PivotPoints As New List(Of Point3)
    End Class

End Module
