' Builds replacement slots for a ring entity, either shifted sideways in the pivot plane or
' rotated within the ring plane. Each method builds a coordinate plane whose third axis is the
' reversed ring normal. It then creates a slot from the entity's slot pattern and has the ring
' set's slot module drill its holes. A failed drill gives Nothing; otherwise the old slot's index
' is copied, and any slot error text is stored on the entity as a DrillingException while the slot
' is still returned.
Imports UU_CAD.Models2D
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry
Imports UUBase.RingGeneration

Public Class SlotFactory

    Private Sub New()

    End Sub

    ''' <summary>
    ''' Returns Nothing for a missing entity, ring or slot, a NaN offset, or when the ring set's
    ''' reference line does not meet the ring plane.
    ''' </summary>
    Public Shared Function NewSlotAtHorizontalOffset(re As RingEntity, horizontal_offset As Double) As Slot

        If re Is Nothing OrElse re.Ring Is Nothing OrElse re.Ring.Slot Is Nothing Then Return Nothing
        If Double.IsNaN(horizontal_offset) Then Return Nothing

#Region "New Rotated Slot Approach"
        Dim old_slot As Slot = re.Ring.Slot
        Dim local_centerline_origin As Point3 = old_slot.Coordinates.origin
        Dim re_plane = re.Ring.plane
        If re.RingSet.ReferenceLine.intersectionPoint(re_plane) Is Nothing Then Return Nothing
        Dim pivot_plane As CoordinatePlane3 = re.PivotingRegion.PivotPlane
        ' The old origin is moved into the pivot plane's local XZ frame, its x replaced by the
        ' offset and y kept; e.g. local (1.2, 3.0, 0.4) with offset 2.5 becomes (2.5, 3.0, 0)
        ' before going back to global coordinates.
        Dim local_centerline_origin2 = local_centerline_origin _
            .transform(pivot_plane.getXZTransform)

        local_centerline_origin2 = New Point3(horizontal_offset, local_centerline_origin2.y, 0)
        'Why 0? Because we then project it onto the ring plane, so whatever is there, initially, will be transformed at projection.

        'Transform back to global coordinates, note that we are using the pivot point transform'
        Dim local_centerline_origin3 = local_centerline_origin2.transform(pivot_plane.getInverseXZTransform)

        ' The centerline runs from the shifted origin to the old slot's toe, so the toe stays
        ' fixed while the start moves.
        Dim centerline As Line = New Line(local_centerline_origin3, old_slot.Toe)
        If centerline Is Nothing Then Return Nothing

        ' The new origin is the region pivot nearest the centerline, and the primary axis is the
        ' centerline direction crossed with the reversed ring normal.
        Dim original_direction_projected_on_reference_line As Point3 =
            re.PivotingRegion.FindNearestPivot(centerline)
        Dim new_primary_direction As Vector3 =
            centerline.Direction _
                    .crossProduct(-1 * re_plane.normal).norm
        Dim new_plane As CoordinatePlane3 = New CoordinatePlane3(original_direction_projected_on_reference_line,
                                                                 new_primary_direction, -1 * re_plane.normal)
        Dim new_slot As Slot = New Slot(new_plane, re.SlotParameters.SlotPattern.Id)
        new_slot.Boundary = re.SlotParameters.SlotPattern.Boundary

        ' A pivoting region is passed only when it is manual; the ignore-drill-region flag falls
        ' back to False if any link from ring set to theme is Nothing.
        If Not re.RingSet.SlotModule.DrillSlotHoles(new_slot, re.SlotParameters, re.Azimuth,
                                               If(re.PivotingRegionIsManual, re.PivotingRegion, Nothing),
                                               re.UsePivotingRegionAsDrift,
                                               If(re?.RingSet?.Scenario?.Project?.GlobalSettings?.Theme?.IgnoreDrillRegionForSlotPlacement,
                                               False)) Then
            Return Nothing
        End If
        new_slot.Index = re.Ring.Slot.Index
        ' Error text does not reject the slot: it is recorded on the entity and the slot is still
        ' returned.
        If Not String.IsNullOrEmpty(new_slot.ErrorData) Then
            re.ErrorData = New DrillingException(new_slot.ErrorData)
        End If

        Return new_slot

#End Region
    End Function

    ''' <summary>
    ''' Rotates the slot's primary axis within the ring plane, keeping the old slot origin; returns
    ''' Nothing for a missing entity, ring set, ring or slot, or when drilling fails.
    ''' </summary>
    Public Shared Function NewSlotAtRotation(re As RingEntity, rotation As Double) As Slot

        If re Is Nothing OrElse re.RingSet Is Nothing Then Return Nothing

#Region "New Rotated Slot Approach"

        If re.Ring Is Nothing OrElse re.Ring.Slot Is Nothing Then Return Nothing

        Dim re_plane As Plane3 = re.Ring.plane
        Dim re_non_primary As Vector3 = Vector3.Up.crossProduct(re_plane.normal).norm
        Dim re_primary As Vector3 = re_plane.normal.crossProduct(re_non_primary).norm
        ' These are the same in-plane axes used for holes; rotation 0 gives the negated horizontal
        ' axis as the primary direction.
        Dim new_primary_direction As Vector3 = (-Math.Cos(rotation)) * re_non_primary + (-Math.Sin(rotation)) * re_primary

        Dim new_plane As CoordinatePlane3 = New CoordinatePlane3(re.Ring.Slot.Coordinates.origin, new_primary_direction,
                                                                 -1 * re_plane.normal)

        Dim new_slot As Slot = New Slot(new_plane, re.SlotParameters.SlotPattern.Id)
        new_slot.Boundary = re.SlotParameters.SlotPattern.Boundary

        If Not re.RingSet.SlotModule.DrillSlotHoles(new_slot, re.SlotParameters, re.Azimuth,
                                               If(re.PivotingRegionIsManual, re.PivotingRegion, Nothing),
                                               re.UsePivotingRegionAsDrift,
                                               If(re?.RingSet?.Scenario?.Project?.GlobalSettings?.Theme?.IgnoreDrillRegionForSlotPlacement,
                                               False)) Then
            Return Nothing
        End If
        new_slot.Index = re.Ring.Slot.Index
        If Not String.IsNullOrEmpty(new_slot.ErrorData) Then
            re.ErrorData = New DrillingException(new_slot.ErrorData)
        End If

        Return new_slot
#End Region
    End Function



End Class
