Imports UUBase

Public Module RingsetExtensions

    ''' <summary>
    ''' Returns a plane that is in the same orientation as in the GetPlaneFromElevation function,
    ''' but located some distance from that plane, based on the offset parameter
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()>
    Public Function GetPlaneFromElevationOffset(rs As RingSet, offset As Double, view As StopeLayoutControl.ViewType, azimuth_offset As Double) As UUBase.Common.Math.Geometry.CoordinatePlane3
        If rs Is Nothing Then
            Return Nothing
        End If

        ' azimuth_offset is used only by the plan view. Any other view type yields Nothing.
        If view = StopeLayoutControl.ViewType.LongitudinalSection Then
            Return rs.GetLongSectionPlaneFromElevationOffset(offset)
        ElseIf view = StopeLayoutControl.ViewType.PlanView Then
            Return rs.GetPlanViewPlaneFromElevationOffset(offset, azimuth_offset)
        Else
            Return Nothing
        End If
    End Function

    <System.Runtime.CompilerServices.Extension()>
    Public Function GetLongSectionPlaneFromElevationOffset(rs As RingSet, offset As Double) As UUBase.Common.Math.Geometry.CoordinatePlane3
        If rs Is Nothing Then
            Return Nothing
        End If

        Dim l As UUBase.Common.Math.Geometry.Line = rs.GetReferenceVectorAndStartingPoint()
        Dim v As UUBase.Common.Math.Geometry.Vector3 = l.Direction
        Dim o As UUBase.Common.Math.Geometry.Point3 = l.Point

        Dim long_dir = New UUBase.Common.Math.Geometry.Vector3(v.x, v.y, 0).norm
        ' This is the horizontal perpendicular of the long direction. The offset moves the
        ' vertical section plane sideways along it, and a negative offset moves it to the other
        ' side.
        Dim right_dir = long_dir.crossProduct(UUBase.Common.Math.Geometry.Vector3.Up)
        Return New UUBase.Common.Math.Geometry.CoordinatePlane3(o + offset * right_dir, long_dir, UUBase.Common.Math.Geometry.Vector3.Up)

    End Function

    <System.Runtime.CompilerServices.Extension()>
    Public Function GetPlanViewPlaneFromElevationOffset(rs As RingSet, offset As Double, azimuth_offset As Double) As UUBase.Common.Math.Geometry.CoordinatePlane3
        If rs Is Nothing Then
            Return Nothing
        End If

        Dim l As UUBase.Common.Math.Geometry.Line = rs.GetReferenceVectorAndStartingPoint()
        Dim v As UUBase.Common.Math.Geometry.Vector3 = l.Direction
        Dim o As UUBase.Common.Math.Geometry.Point3 = l.Point

        ' The reference direction is flattened to the horizontal, so any dip of the reference line
        ' does not tilt the view.
        Dim east_dir = New UUBase.Common.Math.Geometry.Vector3(v.x, v.y, 0).norm
        Dim dir_vertical_section As UUBase.Common.Math.Geometry.Vector3 = east_dir.crossProduct(UUBase.Common.Math.Geometry.Vector3.Down).norm
        ' The offset is added to the reference point's height. GetPlanViewPlaneFromElevation
        ' replaces the height instead.
        Dim viewing_point = o + offset * UUBase.Common.Math.Geometry.Vector3.Up

        Dim updir As UUBase.Common.Math.Geometry.Vector3 = dir_vertical_section
        Dim vertsecdir As UUBase.Common.Math.Geometry.Vector3 = east_dir

        ' NaN keeps the orientation taken from the ring set. Otherwise the value is a compass
        ' bearing in degrees, clockwise from +y. Up then points along the bearing and the
        ' horizontal axis points 90 degrees clockwise from it. For example, 90 gives up = (1,0,0)
        ' and horizontal = (0,-1,0).
        If Double.IsNaN(azimuth_offset) = False Then
            Dim az_rad = (azimuth_offset / 180) * Math.PI
            Dim c = Math.Cos(az_rad)
            Dim s = Math.Sin(az_rad)
            updir = New UUBase.Common.Math.Geometry.Vector3(s, c, 0)
            vertsecdir = New UUBase.Common.Math.Geometry.Vector3(c, -s, 0)
        End If

        Return New UUBase.Common.Math.Geometry.CoordinatePlane3(viewing_point, vertsecdir, updir)

    End Function

    <System.Runtime.CompilerServices.Extension()>
    Public Function GetPlanViewPlaneFromElevation(rs As RingSet, elevation As Double, azimuth_offset As Double) As UUBase.Common.Math.Geometry.CoordinatePlane3
        Dim viewing_point As UUBase.Common.Math.Geometry.Point3
        Dim vertsecdir As UUBase.Common.Math.Geometry.Vector3
        Dim updir As UUBase.Common.Math.Geometry.Vector3

        If rs Is Nothing Then
            Return Nothing
        End If

        Dim l As UUBase.Common.Math.Geometry.Line = rs.GetReferenceVectorAndStartingPoint()
        Dim v As UUBase.Common.Math.Geometry.Vector3 = l.Direction
        Dim o As UUBase.Common.Math.Geometry.Point3 = l.Point


        Dim east_dir = New UUBase.Common.Math.Geometry.Vector3(v.x, v.y, 0).norm
        Dim dir_vertical_section As UUBase.Common.Math.Geometry.Vector3 = east_dir.crossProduct(UUBase.Common.Math.Geometry.Vector3.Down).norm
        ' x and y come from the reference point, and the height is set absolutely to the given
        ' elevation.
        viewing_point = New UUBase.Common.Math.Geometry.Point3(o.x, o.y, elevation)
        vertsecdir = east_dir
        updir = dir_vertical_section

        If Double.IsNaN(azimuth_offset) = False Then
            Dim az_rad = (azimuth_offset / 180) * Math.PI
            Dim s = Math.Sin(az_rad)
            Dim c = Math.Cos(az_rad)
            vertsecdir = New UUBase.Common.Math.Geometry.Vector3(c, -s, 0)
            updir = New UUBase.Common.Math.Geometry.Vector3(s, c, 0)
        End If

        Return New UUBase.Common.Math.Geometry.CoordinatePlane3(viewing_point, vertsecdir, updir)

    End Function

    ''' <summary>
    ''' Calculates the elevation of the centroid of the ring set
    ''' </summary>
    ''' <param name="rs">The ring set</param>
    ''' <returns>The elevation of the centroid</returns>
    <System.Runtime.CompilerServices.Extension()>
    Public Function GetElevationOfCentroid(rs As RingSet) As Double
        ' The value is the centre of the bounding box, not a mass centroid. rs must not be
        ' Nothing, because a Nothing box has no Center.
        Dim aabb = rs.CalculateAxisAlignedBoundingBox()
        Return aabb.Center.z
    End Function

    ''' <summary>
    ''' Calculates and returns the horizontal azimuth of the reference line of the ring set
    ''' </summary>
    ''' <param name="rs">The ring set</param>
    ''' <returns>The azimuth of the ring set's reference line</returns>
    ''' <remarks>Returns NaN if the ring set does not have a reference line</remarks>
    <System.Runtime.CompilerServices.Extension()>
    Public Function GetHorizontalAzimuth(rs As RingSet) As Double
        Dim az As Double
        If rs IsNot Nothing Then
            If rs.ReferenceLine IsNot Nothing Then
                Dim linevectorpoint = rs.GetReferenceVectorAndStartingPoint()
                Dim v = linevectorpoint.Direction
                Dim o = linevectorpoint.Point
                Dim dir_vertical_section As UUBase.Common.Math.Geometry.Vector3 = (New UUBase.Common.Math.Geometry.Vector3(v.x, v.y, 0).norm).crossProduct(UUBase.Common.Math.Geometry.Vector3.Down).norm
                ' Swapping the Atan2 arguments measures the angle clockwise from north (+y), and
                ' negating both and adding 180 shifts the range from -180..180 to about 0..360.
                ' For example, a section direction of (1,0,0) gives -90 + 180 = 90, and (0,1,0)
                ' gives 0.
                az = Math.Atan2(-dir_vertical_section.x, -dir_vertical_section.y) / Math.PI * 180 + 180
            Else
                az = Double.NaN
            End If
        Else
            az = Double.NaN
        End If
        Return az
    End Function

    <System.Runtime.CompilerServices.Extension()>
    Public Function GetVerticalAzimuth(rs As RingSet) As Double
        ' This is 90 degrees less, with no wrapping, so the result can be negative. A NaN
        ' horizontal azimuth stays NaN.
        Return GetHorizontalAzimuth(rs) - 90
    End Function

    ''' <summary>
    ''' Calculates and returns the reference vector (in 2d space) and starting point of the reference line of the given RingSet
    ''' </summary>
    ''' <param name="rs">The RingSet</param>
    ''' <returns>Line composed of the reference vector and starting point of the reference line. If the RingSet doesn't have a reference line,
    ''' returns the vector and point from one of the rings and its holes.</returns>
    ''' <remarks>If the ring set has neither a reference line nor rings, this function will return Origin composed with East</remarks>
    <System.Runtime.CompilerServices.Extension()>
    Public Function GetReferenceVectorAndStartingPoint(rs As RingSet) As UUBase.Common.Math.Geometry.Line
        Dim v As UUBase.Common.Math.Geometry.Vector3
        Dim o As UUBase.Common.Math.Geometry.Point3

        If rs Is Nothing Then
            Return Nothing
        End If

        v = UUBase.Common.Math.Geometry.Vector3.East
        o = UUBase.Common.Math.Geometry.Point3.Origin

        If rs.ReferenceLine IsNot Nothing Then
            ' Only the first segment's direction and the first point are used, even when the path
            ' bends. DirectCast throws if ReferenceLine is not a PiecewiseLinearPath3.
            v = DirectCast(rs.ReferenceLine, UUBase.Common.Math.Geometry.PiecewiseLinearPath3).getSegmentAt(0).Direction
            o = DirectCast(rs.ReferenceLine, UUBase.Common.Math.Geometry.PiecewiseLinearPath3).Points(0)
        Else
            ' If there is no reference line, try finding the vector of a ring to use as reference instead
            If rs.RingEntities.Count > 0 AndAlso rs.RingEntities(0).Ring.Holes.Count > 0 Then
                v = rs.RingEntities(0).Ring.plane.normal
                o = rs.RingEntities(0).Ring.Holes.Item(0).Collar
            End If
        End If

        Return New UUBase.Common.Math.Geometry.Line(o, v)
    End Function

    <System.Runtime.CompilerServices.Extension()>
    Public Function CalculateAxisAlignedBoundingBox(rs As RingSet) As UUBase.Common.Math.Geometry.AxisAlignedBoundingBox3
        If rs Is Nothing Then
            Return Nothing
        End If

        Dim aabb As New UUBase.Common.Math.Geometry.AxisAlignedBoundingBox3
        For Each re In rs.RingEntities
            ' Entities without a ring are skipped. An empty ring set returns a box that was never
            ' updated.
            If re.Ring IsNot Nothing Then
                aabb.Update(re.CalculateAxisAlignedBoundingBox())
            End If
        Next

        Return aabb

    End Function

    <System.Runtime.CompilerServices.Extension()>
    Public Function GetHolesInBlast(rs As RingSet, blast_id As Integer) As List(Of UUBase.Common.Core.Hole)

        If rs Is Nothing OrElse rs.RingEntities Is Nothing OrElse rs.RingEntities.Count = 0 Then
            Return New List(Of UUBase.Common.Core.Hole)
        End If

        ' Only ring holes are searched. Slot holes are not included here, unlike in GetAllCharges.
        Dim holes As List(Of UUBase.Common.Core.Hole) = rs.RingEntities.Where(Function(re) re.Ring IsNot Nothing).SelectMany(Function(re) re.Ring.Holes.Where(Function(h) h.isInBlast(blast_id, False))).ToList

        If holes Is Nothing OrElse holes.Count = 0 Then
            Return New List(Of UUBase.Common.Core.Hole)
        End If

        Return holes

    End Function

    <System.Runtime.CompilerServices.Extension()>
    Public Function GetChargesInBlast(rs As RingSet, blast_id As Integer) As List(Of UUBase.Common.Core.Charge)

        If rs Is Nothing OrElse rs.RingEntities Is Nothing OrElse rs.RingEntities.Count = 0 Then
            Return New List(Of UUBase.Common.Core.Charge)
        End If

        Dim holes As List(Of UUBase.Common.Core.Hole) = GetHolesInBlast(rs, blast_id)

        If holes Is Nothing OrElse holes.Count = 0 Then
            Return New List(Of UUBase.Common.Core.Charge)
        End If

        ' Charges are filtered by blast again, so a hole in the blast contributes only its charges
        ' that belong to that blast.
        Return holes.SelectMany(Function(h) h.Charges.Where(Function(c) c.BlastId = blast_id)).ToList

    End Function

    <System.Runtime.CompilerServices.Extension()>
    Public Function FindRingWithSlotIndex(ring_set As RingSet, index As Integer) As RingEntity

        If ring_set Is Nothing Then
            Return Nothing
        End If

        Dim slot_idx = 0
        Dim slot As RingEntity = Nothing
        ' index is zero-based and counts slot rings only. If there are fewer slot rings than
        ' requested, or index is negative, the result is Nothing.
        For Each cur_re In ring_set.RingEntities
            If cur_re.IsSlotRing() Then
                If slot_idx = index Then
                    slot = cur_re
                    Exit For
                Else
                    If cur_re.IsSlotRing Then
                        slot_idx += 1
                    End If
                End If
            End If
        Next

        Return slot

    End Function

    ''' <summary>
    ''' Returns a list of rings sorted by name
    ''' </summary>
    ''' <param name="rs">The ring set</param>
    <System.Runtime.CompilerServices.Extension()>
    Public Function GetListOfRingsSortedByName(rs As RingSet, Optional ascending As Boolean = True) As List(Of RingEntity)
        If rs?.RingEntities Is Nothing Then
            Return New List(Of RingEntity)
        End If
        ' The whole ordering, including the direction, comes from NaturalSortComparer applied to
        ' Id.
        Return rs.RingEntities.OrderBy(Function(re) re.Id, New UUBase.Common.Sorting.NaturalSortComparer(ascending)).ToList()
    End Function


    ''' <summary>
    ''' Returns a list of rings sorted by location along the reference vector.
    ''' </summary>
    ''' <param name="rs">The ring set</param>
    <System.Runtime.CompilerServices.Extension()>
    Public Function GetListOfRingsSortedByLocation(rs As RingSet, Optional ascending As Boolean = True) As List(Of RingEntity)
        If rs?.RingEntities Is Nothing Then
            Return New List(Of RingEntity)
        End If
        ' Descending order comes from negating the key instead of reversing the list. OrderBy is
        ' stable, so rings with equal parameters keep their original order in both directions. For
        ' example, parameters 3, 1, 2 give the keys -3, -1, -2, which sort to 3, 2, 1.
        Return rs.RingEntities.OrderBy(Function(re As RingEntity) (If(ascending, 1, -1) * re.ReferenceLineParameter)).ToList()
    End Function

    ''' <summary>
    ''' Returns a list of rings sorted by location based on the reference vector
    ''' </summary>
    ''' <param name="rs">The ring set</param>
    ''' <param name="rings">The rings to sort</param>
    <System.Runtime.CompilerServices.Extension()>
    Public Function GetListOfRingsSortedByLocation(rs As RingSet, rings As IEnumerable(Of RingEntity), Optional ascending As Boolean = True) As List(Of RingEntity)
        ' Without a reference line the result is empty even when rings are given.
        If rings Is Nothing OrElse rs?.ReferenceLine Is Nothing Then
            Return New List(Of RingEntity)
        End If
        ' The sort key is recomputed from where the reference line crosses each ring's plane, not
        ' from the stored ReferenceLineParameter. Every ring passed in needs a non-null Ring.
        Return rings.OrderBy(Function(re As RingEntity) (If(ascending, 1, -1) * DirectCast(rs.ReferenceLine, UUBase.Common.Math.Geometry.PiecewiseLinearPath3).intersectionParameter(re.Ring.plane))).ToList()
    End Function

    ''' <summary>
    ''' Finds the index of the ringentity in the given ringset, when the ringset is sorted according to location along reference vector
    ''' </summary>
    ''' <param name="rs">The ringset to search</param>
    ''' <param name="re">The ring entity to search for</param>
    ''' <returns>Returns the index of the ringentity in the ringset</returns>
    <System.Runtime.CompilerServices.Extension()>
    Public Function GetIndex(rs As RingSet, re As RingEntity) As Integer

        If rs Is Nothing Then
            Throw New ArgumentException("Aegis.GetIndex(): Ringset can not be NULL.")
        End If

        If re Is Nothing Then
            Throw New ArgumentException("Aegis.GetIndex(): Ringentity can not be NULL.")
        End If

        ' A ring that is already in the set returns its own position. Any other ring returns the
        ' position where it would be inserted.
        Dim own_idx = rs.RingEntities.IndexOf(re)
        If own_idx >= 0 Then
            Return own_idx
        End If
        Return rs.GetIndex(re.ReferenceLineParameter)

    End Function

    <System.Runtime.CompilerServices.Extension()>
    Public Function GetIndex(rs As RingSet, referenceLineParameter As Double) As Integer

        If rs Is Nothing Then
            Throw New ArgumentException("Aegis.GetIndex(): Ringset can not be NULL.")
        End If

        If rs.RingCount = 0 Then
            Return 0
        End If

        Dim idx As Integer = 0
        ' The scan assumes RingEntities is already in ascending ReferenceLineParameter order and
        ' returns the insertion position. It stops only at a strictly greater value. With
        ' parameters 0, 5 and 10, the input 7 gives 2, the input 5 also gives 2, and the input 12
        ' gives 3.
        For Each cur_re In rs.RingEntities
            If referenceLineParameter < cur_re.ReferenceLineParameter Then
                Return idx
            End If
            idx += 1
        Next
        Return idx
    End Function

    <System.Runtime.CompilerServices.Extension()>
    Public Function GetIndex(rs As RingSet, plane As UUBase.Common.Math.Geometry.Plane3) As Integer
        ' The plane is checked before the ring set, and every failure raises ArgumentException.
        If plane Is Nothing Then
            Throw New ArgumentException("Aegis.GetIndex(): The plane can not be NULL.")
        End If

        If rs Is Nothing Then
            Throw New ArgumentException("Aegis.GetIndex(): Ringset can not be NULL.")
        End If

        If rs.ReferenceLine Is Nothing Then
            Throw New ArgumentException("Aegis.GetIndex(): Ringset does not have a reference line.")
        End If

        ' The plane is turned into a position along the reference line and then located like a
        ' stored ring parameter.
        Dim line_param = DirectCast(rs.ReferenceLine, UUBase.Common.Math.Geometry.PiecewiseLinearPath3).intersectionParameter(plane)

        Return GetIndex(rs, line_param)
    End Function

    ''' <summary>
    ''' Gets all holes that does not have charges and all holes that has charges that does not have any priming points
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()>
    Public Function GetAllUnprimedHoles(rs As RingSet) As List(Of UUBase.Common.Core.Hole)
        Dim unprimed_holes As New List(Of UUBase.Common.Core.Hole)

        If rs Is Nothing Then
            Return unprimed_holes
        End If

        Dim all_holes = rs.RingEntities.SelectMany(Function(re As RingEntity) re.GetAllHoles)
        For Each h In all_holes
            ' A hole with no charges counts as unprimed. A single charge with a priming point
            ' makes the whole hole primed.
            If h.Charges.Any() = False Then
                unprimed_holes.Add(h)
            Else
                Dim has_priming_point As Boolean = False
                For Each c In h.Charges
                    If c.primingPoints.Any Then
                        has_priming_point = True
                        Exit For
                    End If
                Next
                If has_priming_point = False Then
                    unprimed_holes.Add(h)
                End If
            End If
        Next
        Return unprimed_holes
    End Function

    ''' <summary>
    ''' Gets all charges in all holes
    ''' </summary>
    ''' <param name="rs">The ring set</param>
    ''' <returns>List of charges</returns>
    <System.Runtime.CompilerServices.Extension()>
    Public Function GetAllCharges(rs As RingSet) As List(Of UUBase.Common.Core.Charge)
        Dim charges As New List(Of UUBase.Common.Core.Charge)
        If rs?.RingEntities Is Nothing Then
            Return charges
        End If

        ' Get charges from rings
        rs.RingEntities.ToList().ForEach(Sub(re) If re.Ring?.Holes IsNot Nothing Then re.Ring.Holes.ToList.ForEach(Sub(h) If h.Charges IsNot Nothing Then charges.AddRange(h.Charges.ToList)))

        ' Get charges from slots
        rs.RingEntities.ToList().ForEach(Sub(re) If re.Ring?.Slot?.Holes IsNot Nothing Then re.Ring.Slot.Holes.ToList.ForEach(Sub(h) If h.Charges IsNot Nothing Then charges.AddRange(h.Charges.ToList)))

        Return charges
    End Function

End Module
