''' <summary>
''' Navigates and edits the rings of a RingSet, both by their position in RingEntities and by their
''' geometry. GetNextRing and GetPreviousRing find neighbours by list index. The two burden updaters
''' use those neighbours together with RingSetCalculations to turn a wanted distance into a new
''' ReferenceLineParameter. FlipRing, RegeneratePivotingRegion and AlignRing recompute geometry
''' through the RingSet's DrillPlacementModule, and AlignRing calls RegeneratePivotingRegion before
''' it moves the ring. Every method first checks its RingSet and entity for Nothing and, if either
''' is missing, returns Nothing or does nothing.
''' </summary>
Public Module RingsetActions
    ' Given a RingSet and a ring_entity, returns the next RingEntity in the RingSet.  If ring_entity is the last in the RingSet, or isn't in the RingSet, returns null.
    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>
    Function GetNextRing(ByVal rs As RingSet, ByVal re As RingEntity) As RingEntity
        If re IsNot Nothing Then
            If rs IsNot Nothing Then
                ' IndexOf returns -1 for an entity not in the list, which the index >= 0 test
                ' turns into Nothing. With three rings the last has index 2, and 2 < 2 fails, so
                ' it also gets Nothing.
                Dim index As Integer = rs.RingEntities.IndexOf(re)
                If index < rs.RingEntities.Count - 1 AndAlso index >= 0 Then
                    Return rs.RingEntities(index + 1)
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        Else
            Return Nothing
        End If
    End Function

    ' Given a RingSet and a RingEntity contained in that RingSet, returns the previous RingEntity in the RingSet
    ' Returns nothing if re is the first RingEntity in the RingSet
    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>
    Function GetPreviousRing(ByVal rs As RingSet, ByVal re As RingEntity) As RingEntity
        If (re IsNot Nothing) AndAlso (rs IsNot Nothing) Then
            Dim index As Integer = rs.RingEntities.IndexOf(re)
            ' index > 0 rules out both the first ring (index 0) and an entity that is not in the
            ' list (index -1).
            If index > 0 Then
                Return rs.RingEntities(index - 1)
            Else
                Return Nothing
            End If
        Else
            Return Nothing
        End If
    End Function

    ' Mirrors the orientation of a RingEntity.
    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>
    Sub FlipRing(ByVal rs As RingSet, ByVal re As RingEntity)
        If k.agb.awqb(7668) = False Then
            ' The entity must belong to rs, because rs's DrillPlacementModule builds its new
            ' pivoting region.
            If re IsNot Nothing AndAlso re.Ring IsNot Nothing AndAlso (rs IsNot Nothing) AndAlso (rs.DrillPlacementModule IsNot Nothing) AndAlso rs.RingEntities.Contains(re) Then
                ' Regeneration on property changes is switched off while Azimuth and Dump change
                ' together, and switched back on before the plane is recomputed.
                rs.SetRegenerateRingsOnPropertyChanges(False)
                ' Adds half a turn and wraps a non-negative azimuth into [0, 2π): for example 4.0
                ' becomes 7.1416, which wraps to 0.8584.
                re.Azimuth = (re.Azimuth + Math.PI) Mod (2.0 * Math.PI)
                ' Dump changes sign along with the azimuth reversal, so 0.2 becomes -0.2.
                re.Dump *= -1.0
                rs.SetRegenerateRingsOnPropertyChanges(True)
                ' The Ring's stored plane is refreshed from getPlane only after both values have
                ' changed.
                re.Ring.plane = re.getPlane()

                Try
                    ' Wall offsets are passed as 0.0 here; a DrillingException is ignored, so
                    ' PivotingRegion keeps its previous value.
                    re.PivotingRegion = rs.DrillPlacementModule.SetupDrill(re.Ring.plane, 0.0, 0.0, re.ReferencePoint, re.Azimuth, re.DrillingParameters.IsDrillRegionAlignedReferencePoint)
                Catch e As UUBase.RingGeneration.DrillingException
                End Try

                ' The drilling parameters are flipped only after the region setup, which has
                ' already read IsDrillRegionAlignedReferencePoint from them.
                re.DrillingParameters.FlipOrientation()
                re.notifyGeometryChange()
                re.notifyRingChange()
            End If
        End If
    End Sub

    ' Updates the ReferenceLineParameter of re from its burden distance to the previous ring
    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>
    Sub UpdatePreviousBurdenDistanceOfRing(rs As RingSet, re As RingEntity, value As Double, trueBurden As Boolean)

        Dim DeltaBurdenDistance As Double

        If k.agb.awqb(7672) = False Then
            ' Nothing changes for an entity whose pivoting region is manual, or when value is NaN.
            If (rs IsNot Nothing) AndAlso (re IsNot Nothing) AndAlso (Not re.PivotingRegionIsManual) Then

                If Not Double.IsNaN(value) Then
                    If trueBurden Then
                        ' Each call to GetPreviousRing repeats the IndexOf search; the first ring
                        ' has no previous ring, so nothing happens for it.
                        If (re.ReferencePoint IsNot Nothing) AndAlso (re.getPlane IsNot Nothing) AndAlso (GetPreviousRing(rs, re) IsNot Nothing) AndAlso (GetPreviousRing(rs, re).getPlane IsNot Nothing) Then

                            ' The line starts at the reference point and runs along the plane
                            ' normal with its Z component set to 0, so the burden is measured
                            ' horizontally.
                            Dim direction_line As New UUBase.Common.Math.Geometry.Line(re.ReferencePoint, New UUBase.Common.Math.Geometry.Vector3(re.getPlane.normal.X, re.getPlane.normal.Y, 0.0))
                            ' barrier_point is where that horizontal line meets the previous
                            ' ring's plane.
                            Dim barrier_point As UUBase.Common.Math.Geometry.Point3 = UUBase.Common.Math.Geometry.Intersections.LineIntersectionPoint(GetPreviousRing(rs, re).getPlane, direction_line)
                            ' The new point lies on the line from barrier_point towards
                            ' ReferencePoint at parameter value. A plane through that point with
                            ' the ring's normal is then intersected with the reference line, and
                            ' the projected component of the crossing becomes the new
                            ' ReferenceLineParameter.
                            Dim new_point As UUBase.Common.Math.Geometry.Point3 = New UUBase.Common.Math.Geometry.Line(barrier_point, re.ReferencePoint).getPointAt(value)
                            Dim ring_plane As New UUBase.Common.Math.Geometry.Plane3(new_point, re.getPlane.normal)
                            new_point = rs.ReferenceLine.intersectionPoint(ring_plane)

                            Dim newLineParameter As Double = rs.ReferenceLine.getProjectedComponent(new_point)
                            re.ReferenceLineParameter = newLineParameter
                        End If
                    Else
                        ' trueValue is the current distance to the previous ring, computed with
                        ' the trueBurden flag set to False.
                        Dim trueValue As Double = RingSetCalculations.GetPreviousBurdenDistanceOf(rs, re, False)
                        ' The update is skipped when value already matches within 1e-7, when the
                        ' current distance is NaN, when value is negative, or when value exceeds
                        ' the previous plus next distances, which together span the gap between
                        ' the two neighbours.
                        If Not (Math.Abs(value - trueValue) < 1.0E-07) AndAlso (Not Double.IsNaN(trueValue)) AndAlso (value >= 0.0) AndAlso Not (value > trueValue + RingSetCalculations.GetNextBurdenDistanceOf(rs, re, False)) Then
                            DeltaBurdenDistance = value - trueValue
                            ' Dividing by the reference line length turns a distance into a
                            ' parameter step: with trueValue 3.0, value 3.5 and length 100,
                            ' ReferenceLineParameter rises by 0.005.
                            re.ReferenceLineParameter += DeltaBurdenDistance / rs.ReferenceLine.length
                        End If
                    End If
                End If

            End If
        End If

    End Sub

    ' Updates the ReferenceLineParameter of re from its burden distance to the next ring
    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>
    Sub UpdateNextBurdenDistanceOfRing(rs As RingSet, re As RingEntity, value As Double, trueBurden As Boolean)

        Dim DeltaBurdenDistance As Double

        If k.agb.awqb(7676) = False Then
            If (Not rs Is Nothing) AndAlso (Not re Is Nothing) AndAlso (Not re.PivotingRegionIsManual) Then

                If Not Double.IsNaN(value) Then
                    If trueBurden Then
                        ' The last ring has no next ring to measure against, so nothing changes
                        ' for it.
                        If GetNextRing(rs, re) Is Nothing Then Exit Sub
                        Dim direction_line As New UUBase.Common.Math.Geometry.Line(re.ReferencePoint, New UUBase.Common.Math.Geometry.Vector3(re.getPlane.normal.X, re.getPlane.normal.Y, 0.0))
                        ' Same construction as in the previous-ring update, except that the
                        ' barrier is the next ring's plane.
                        Dim barrier_point As UUBase.Common.Math.Geometry.Point3 = UUBase.Common.Math.Geometry.Intersections.LineIntersectionPoint(GetNextRing(rs, re).getPlane, direction_line)
                        Dim new_point As UUBase.Common.Math.Geometry.Point3 = New UUBase.Common.Math.Geometry.Line(barrier_point, re.ReferencePoint).getPointAt(value)
                        Dim ring_plane As New UUBase.Common.Math.Geometry.Plane3(new_point, re.getPlane.normal)
                        new_point = rs.ReferenceLine.intersectionPoint(ring_plane)
                        Dim newLineParameter As Double = rs.ReferenceLine.getProjectedComponent(new_point)
                        re.ReferenceLineParameter = newLineParameter

                    Else
                        Dim trueValue As Double = RingSetCalculations.GetNextBurdenDistanceOf(rs, re, False)
                        ' Same limits as the previous-ring update, with the roles of the next and
                        ' previous distances swapped.
                        If Not (Math.Abs(value - trueValue) < 1.0E-07) AndAlso (Not Double.IsNaN(trueValue)) AndAlso (value >= 0.0) AndAlso Not (value > trueValue + RingSetCalculations.GetPreviousBurdenDistanceOf(rs, re, False)) Then
                            ' The sign is reversed compared with the previous-ring update:
                            ' trueValue 4.0, value 3.0 and length 50 add 0.02, so asking for a
                            ' larger next distance lowers the parameter.
                            DeltaBurdenDistance = trueValue - value
                            re.ReferenceLineParameter += DeltaBurdenDistance / rs.ReferenceLine.length
                        End If
                    End If
                End If

            End If
        End If
    End Sub

    ' Creates a new, valid pivoting region for ring_entity
    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>
    Sub RegeneratePivotingRegion(rs As RingSet, ring_entity As RingEntity)

        If (ring_entity IsNot Nothing) AndAlso (rs IsNot Nothing) AndAlso (rs.Drill IsNot Nothing) Then

            Dim dr As UUBase.Common.Core.DrillRig = rs.Drill
            Dim new_region As UUBase.RingGeneration.PivotingRegion2

            Try
                ' Uses the rig's left and right wall offsets, and fixed pivots only when the rig
                ' uses them and the drilling parameters align the drill region with the reference
                ' point.
                new_region = rs.DrillPlacementModule.SetupDrill(ring_entity.getPlane, dr.LeftWallOffset, dr.RightWallOffset, ring_entity.ReferencePoint, ring_entity.Azimuth, dr, dr.UseFixedPivots AndAlso ring_entity.DrillingParameters.IsDrillRegionAlignedReferencePoint)
                ring_entity.PivotingRegion = new_region
                ' A successful setup clears ErrorData; on a DrillingException the region is set to
                ' Nothing and ErrorData is left as it was.
                ring_entity.ErrorData = Nothing

            Catch drillingError As UUBase.RingGeneration.DrillingException
                ring_entity.PivotingRegion = Nothing
            End Try
        End If
    End Sub

    ' Moves the ring geometry onto the plane and reference point of ring_entity.
    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>
    Sub AlignRing(rs As RingSet, ring_entity As RingEntity)
        If (rs IsNot Nothing) AndAlso (ring_entity IsNot Nothing) AndAlso ring_entity.Ring IsNot Nothing Then
            ' The pivoting region is regenerated first, from the entity's current plane, before
            ' the ring geometry is moved.
            RegeneratePivotingRegion(rs, ring_entity)
            ' The point where the reference line crosses the ring's stored plane anchors the first
            ' transform, which is built from that old plane.
            Dim intersectionPoint As UUBase.Common.Math.Geometry.Point3 = rs.ReferenceLine.intersectionPoint(ring_entity.Ring.plane)
            Dim planeTransform As UUBase.Matrix4 = UUBase.Common.Math.Geometry.Plane3Extensions.GetTransformationMatrix(ring_entity.Ring.plane, intersectionPoint)
            Dim transformedRing As UUBase.Common.Core.Ring = UUBase.Common.Core.RingFactory.CreateTransformedRing(ring_entity.Ring, planeTransform)
            ' The inverse transform is built from the entity's current plane and ReferencePoint,
            ' so applying both transforms carries the ring from the old plane's frame into the new
            ' one.
            Dim invTransform As UUBase.Matrix4 = UUBase.Common.Math.Geometry.Plane3Extensions.GetInverseTransformationMatrix(ring_entity.getPlane, ring_entity.ReferencePoint)
            Dim alignedRingAndPivots As UUBase.Common.Core.Ring = UUBase.Common.Core.RingFactory.CreateTransformedRing(transformedRing, invTransform)
            ' The plane is assigned explicitly so that Ring.plane matches getPlane after the move,
            ' as FlipRing also does.
            alignedRingAndPivots.plane = ring_entity.getPlane
            ring_entity.Ring = alignedRingAndPivots
            ring_entity.notifyGeometryChange()
        End If
    End Sub

End Module
