' Lays out screen positions for a ring's holes so their markers can be drawn side by side along a
' reference line in a 2D view without overlapping. The public entry points collect the holes and
' pick as reference the hole whose projected collar lies nearest the ring's first reference line.
' They split the other holes into the group before it and the group after it, in a signed-distance
' order. Each group is then walked outward from an anchor on the line, and any hole that would
' overlap its neighbour or fall on the wrong side is pushed one combined radius further along.
' Results go into a shared Dictionary keyed by hole, and the placement routines add a hole only if
' it is not already a key. The slot variant fixes slot holes at their true projected collars
' first, then uses the first and last sorted slot holes as anchors for the two ring-hole groups.
Imports System.Drawing.Drawing2D
Imports calmeZo.Aegis.Segmentation.Standards
Imports System.Threading.Thread
Imports UUBase.Common.Math
Imports UUBase.Common.Math.Geometry
Imports UUBase.Extensions
Imports UUBase.Rendering
Imports UUBase

''' <summary>
''' Every helper takes the same CoordinatePlane3 and Viewport pair, and all distances, radii and
''' positions are in the screen space of that pair, so one layout must use one pair throughout.
''' </summary>
Public Module HolePositioningExtensions

#Region "Ring Markings"

    ''' <summary>
    ''' Returns the smallest screen-space distance from the hole's projected collar to any segment
    ''' of the path. It projects each path point with the same plane and viewport. The path is read
    ''' as a PiecewiseLinearPath3 and walked pairwise, from point i-1 to point i. With fewer than
    ''' two points the loop never runs and the result stays positive infinity. Example: a collar at
    ''' (10,10) and path points projecting to (0,0), (20,0) and (20,20) give segment distances 10
    ''' and 10, so 10 is returned.
    ''' </summary>
    Private Function absDistanceLeftOrRightOfRefLine(path As AegisPath, hole As UUBase.Common.Core.Hole, plane As UUBase.Common.Math.Geometry.CoordinatePlane3, viewport As UUBase.Rendering.Viewport) As Double
        Dim start_pos_screen As PointF = WorldCoordinates.Project_To_Screen(hole.Collar, plane, viewport)
        Dim abs_dist_left_or_right As Double = Double.PositiveInfinity
        ' test_point_screen carries the previous projected point, so each path point is projected
        ' once per call.
        Dim test_point_screen As PointF = WorldCoordinates.Project_To_Screen(DirectCast(path, UUBase.Common.Math.Geometry.PiecewiseLinearPath3).points(0), plane, viewport)
        For indx As Integer = 1 To DirectCast(path, UUBase.Common.Math.Geometry.PiecewiseLinearPath3).points.Count - 1
            Dim new_point As PointF = WorldCoordinates.Project_To_Screen(DirectCast(path, UUBase.Common.Math.Geometry.PiecewiseLinearPath3).points(indx), plane, viewport)
            Dim lineSegment As New LineSegmentF(test_point_screen, new_point)

            Dim distance As Double = UUBase.Common.Math.Geometry.Distances.DistanceBetween(start_pos_screen, lineSegment)

            abs_dist_left_or_right = Math.Min(distance, abs_dist_left_or_right)
            test_point_screen = new_point
        Next
        Return abs_dist_left_or_right
    End Function

    ''' <summary>
    ''' Uses the same pairwise walk as absDistanceLeftOrRightOfRefLine, but each pair of points
    ''' becomes a LineF measured with DistanceLeftOrRight. separateFirstHoleRingMarkerLine compares
    ''' the result with zero, and getHolesSortedCounterClockwise uses it as a sort key. Math.Min
    ''' takes the values as returned, without Math.Abs, so among several segments the lowest value
    ''' wins, not the one of smallest magnitude.
    ''' </summary>
    Private Function absDistanceAboveOrBelowRefLine(path As AegisPath, hole As UUBase.Common.Core.Hole, plane As UUBase.Common.Math.Geometry.CoordinatePlane3, viewport As UUBase.Rendering.Viewport) As Double
        Dim start_pos_screen As PointF = WorldCoordinates.Project_To_Screen(hole.Collar, plane, viewport)
        Dim abs_dist_left_or_right As Double = Double.PositiveInfinity
        Dim test_point_screen As PointF = WorldCoordinates.Project_To_Screen(DirectCast(path, UUBase.Common.Math.Geometry.PiecewiseLinearPath3).points(0), plane, viewport)
        For indx As Integer = 1 To DirectCast(path, UUBase.Common.Math.Geometry.PiecewiseLinearPath3).points.Count - 1
            Dim new_point As PointF = WorldCoordinates.Project_To_Screen(DirectCast(path, UUBase.Common.Math.Geometry.PiecewiseLinearPath3).points(indx), plane, viewport)
            Dim lineSegment As New LineF(test_point_screen, new_point)

            Dim distanceLeftOrRight As Double = UUBase.Common.Math.Geometry.Distances.DistanceLeftOrRight(start_pos_screen, lineSegment)

            abs_dist_left_or_right = Math.Min(distanceLeftOrRight, abs_dist_left_or_right)
            test_point_screen = new_point
        Next
        Return abs_dist_left_or_right
    End Function

    ''' <summary>
    ''' Picks the hole whose projected collar is closest to the path in screen space, using
    ''' absDistanceLeftOrRightOfRefLine. Returns Nothing for an empty list or a Nothing path. The
    ''' comparison is strict, so on a tie the earlier hole in list order is kept. If every distance
    ''' is infinity, as with a one-point path, the first hole is returned.
    ''' </summary>
    Private Function getFirstHole(holes As List(Of UUBase.Common.Core.Hole), path As AegisPath, plane As UUBase.Common.Math.Geometry.CoordinatePlane3, viewport As UUBase.Rendering.Viewport) As UUBase.Common.Core.Hole
        Dim firsthole As UUBase.Common.Core.Hole = Nothing
        Dim min_abs_dist_left_or_right As Double 'distance from the reference line 

        'get the reference hole
        If holes.Count > 0 Then
            ' firsthole is always Nothing here, so the first hole in the list seeds the running
            ' minimum.
            If firsthole Is Nothing Then
                firsthole = holes.First
                ' The path is checked only once the list is known to be non-empty, so the distance
                ' helpers are never reached with a Nothing path.
                If path Is Nothing Then
                    Return Nothing
                End If
                min_abs_dist_left_or_right = absDistanceLeftOrRightOfRefLine(path, firsthole, plane, viewport)
            End If
            For Each h As UUBase.Common.Core.Hole In holes
                ' The reference comparison with Is skips only the seed hole itself, not other
                ' holes that may compare equal.
                If Not h Is firsthole Then
                    Dim distance As Double = absDistanceLeftOrRightOfRefLine(path, h, plane, viewport)
                    If Math.Abs(distance) < Math.Abs(min_abs_dist_left_or_right) Then
                        firsthole = h
                        min_abs_dist_left_or_right = distance
                    End If
                End If
            Next
        End If

        Return firsthole
    End Function

    ''' <summary>
    ''' Splits the holes around the reference hole chosen by getFirstHole, in the order from
    ''' getHolesSortedCounterClockwise. Holes before it go to before_first_hole and holes after it
    ''' to after_first_hole, each in sorted order. The lists are appended to, not replaced, so
    ''' callers pass new empty lists. With IncludeReferenceHoleInList, the reference hole joins
    ''' before_first_hole when its signed distance is below zero, and after_first_hole otherwise;
    ''' without it, the reference hole is in neither list. Example: sorted [A, B, R, C] with R as
    ''' reference gives before [A, B] and after [C].
    ''' </summary>
    Private Sub separateFirstHoleRingMarkerLine(holes As List(Of UUBase.Common.Core.Hole), path As AegisPath,
                   ByRef before_first_hole As List(Of UUBase.Common.Core.Hole),
                   ByRef after_first_hole As List(Of UUBase.Common.Core.Hole),
                   plane As UUBase.Common.Math.Geometry.CoordinatePlane3,
                   viewport As UUBase.Rendering.Viewport,
                   hole_scale As Single,
                   Optional IncludeReferenceHoleInList As Boolean = False)
        If Not holes Is Nothing AndAlso holes.Count <> 0 Then
            'get the first hole 
            Dim firsthole As UUBase.Common.Core.Hole = Nothing
            firsthole = getFirstHole(holes, path, plane, viewport)
            If Not firsthole Is Nothing Then
                Dim sorted_ccw As List(Of UUBase.Common.Core.Hole) = getHolesSortedCounterClockwise(holes, path, plane, viewport)
                If Not sorted_ccw Is Nothing Then
                    ' The sorted list holds every input hole, so IndexOf finds the reference hole
                    ' and indx_ref_hole is never negative.
                    Dim indx_ref_hole As Integer = sorted_ccw.IndexOf(firsthole)
                    If indx_ref_hole > 0 Then
                        For indx As Integer = 0 To indx_ref_hole - 1
                            before_first_hole.Add(sorted_ccw.Item(indx))
                        Next
                    End If
                    If IncludeReferenceHoleInList = True Then
                        Dim distance As Double = absDistanceAboveOrBelowRefLine(path, sorted_ccw.Item(indx_ref_hole), plane, viewport)
                        ' A distance of exactly zero sends the reference hole to the after group.
                        If distance < 0 Then
                            before_first_hole.Add(sorted_ccw.Item(indx_ref_hole))
                        Else
                            after_first_hole.Add(sorted_ccw.Item(indx_ref_hole))
                        End If
                    End If
                    If indx_ref_hole + 1 <= sorted_ccw.Count - 1 Then
                        For indx As Integer = indx_ref_hole + 1 To sorted_ccw.Count - 1
                            after_first_hole.Add(sorted_ccw.Item(indx))
                        Next
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Orders holes by absDistanceAboveOrBelowRefLine rounded to 3 decimals, ascending through the
    ''' SortedDictionary keys. Holes whose rounded values collide share a bucket and are ordered
    ''' among themselves with NaturalSortComparer.CompareNatural on Id. The order therefore comes
    ''' from this distance alone, whatever the name says about rotation. Example: values -4.2001,
    ''' 1.5 and -4.2003 give key -4.2 holding two holes in Id order, followed by key 1.5.
    ''' </summary>
    Private Function getHolesSortedCounterClockwise(holes As List(Of UUBase.Common.Core.Hole), path As AegisPath, plane As UUBase.Common.Math.Geometry.CoordinatePlane3, viewport As UUBase.Rendering.Viewport) As List(Of UUBase.Common.Core.Hole)
        Dim sorted_holes_dist_dictionary As New SortedDictionary(Of Double, List(Of UUBase.Common.Core.Hole))
        Dim sorted_holes_ccw As New List(Of UUBase.Common.Core.Hole)

        For Each h As UUBase.Common.Core.Hole In holes
            ' Rounding puts values that agree to 3 decimals under one key, so their order comes
            ' from Id. Example: 2.00049 and 1.9996 both become 2.0.
            Dim abs_dist_left_or_right As Double = Math.Round(absDistanceAboveOrBelowRefLine(path, h, plane, viewport), 3)
            If sorted_holes_dist_dictionary.ContainsKey(abs_dist_left_or_right) Then
                sorted_holes_dist_dictionary.Item(abs_dist_left_or_right).Add(h)
            Else
                Dim v As New List(Of UUBase.Common.Core.Hole)
                v.Add(h)
                sorted_holes_dist_dictionary.Add(abs_dist_left_or_right, v)
            End If
        Next

        For Each kvp As KeyValuePair(Of Double, List(Of UUBase.Common.Core.Hole)) In sorted_holes_dist_dictionary
            Dim holes_lst As List(Of UUBase.Common.Core.Hole) = kvp.Value
            ' Sorts the bucket's list in place; the list is owned by the dictionary and is read
            ' straight after.
            holes_lst.Sort(Function(a, b) UUBase.Common.Sorting.NaturalSortComparer.CompareNatural(a.Id, b.Id))
            For Each hole As UUBase.Common.Core.Hole In holes_lst
                sorted_holes_ccw.Add(hole)
            Next
        Next

        Return sorted_holes_ccw
    End Function

    ''' <summary>
    ''' Builds the screen-space reference segment on the 3D line where the collar plane meets the
    ''' view plane. The segment is clipped to the parameter range covered by the reference point and
    ''' the holes. Each hole whose polyline crosses the view plane widens that range with Item2 of
    ''' getSkewComponents, taken between the line from its collar to its first crossing and the
    ''' reference line. Example: a reference point at parameter 4 with holes at 2.5 and 7 gives the
    ''' segment from 2.5 to 7; with no crossings it runs from 4 to 5.
    ''' </summary>
    Private Function getReferenceLineInScreenCoordinates(holes As List(Of UUBase.Common.Core.Hole), reference_point As UUBase.Common.Math.Geometry.Point3, collarPlane As UUBase.Common.Math.Geometry.Plane3, plane As UUBase.Common.Math.Geometry.CoordinatePlane3, viewport As UUBase.Rendering.Viewport) As LineSegmentF
        Dim ref_line As UUBase.Common.Math.Geometry.Line = UUBase.Common.Math.Geometry.Intersections.LineIntersectionBetweenPlanes(collarPlane, plane)
        'declare the projection interval 
        Dim linear_projection_interval_start As Double = Double.PositiveInfinity
        Dim linear_projection_interval_end As Double = Double.NegativeInfinity
        If Not ref_line Is Nothing Then
            'ensures that the projection interval will be at least the linear projection interval of the reference point
            linear_projection_interval_start = ref_line.getProjectionComponentOf(reference_point)
            linear_projection_interval_end = linear_projection_interval_start
        End If

        For Each h As UUBase.Common.Core.Hole In holes
            'intersect the plane with the polylines of the holes 
            'It is the continuous polylineintersection points because we are intersecting two plane figures 
            Dim inttPts As List(Of UUBase.Common.Math.Geometry.Point3) = UUBase.Common.Math.Geometry.Intersections.ContinuousPolylineIntersectionPoints(plane, h.Polyline)
            ' Holes whose polyline does not cross the view plane leave the interval unchanged.
            If inttPts.Count <> 0 Then
                Dim skw_components As Tuple(Of Double, Double) = UUBase.Common.Math.Geometry.Line.getSkewComponents(New UUBase.Common.Math.Geometry.Line(h.Collar, inttPts(0)), ref_line)
                linear_projection_interval_start = Math.Min(linear_projection_interval_start, skw_components.Item2)
                linear_projection_interval_end = Math.Max(linear_projection_interval_end, skw_components.Item2)
            End If
        Next

        'the projection interval has to be at least one unit long
        If DoubleExtensions.EffectivelyEquals(linear_projection_interval_start, linear_projection_interval_end, 0.00001) Then
            linear_projection_interval_end += 1
        End If

        'get the projection vector on the ref line
        Dim start_pos3 As UUBase.Common.Math.Geometry.Point3 = ref_line.getPointAt(linear_projection_interval_start)
        Dim end_pos3 As UUBase.Common.Math.Geometry.Point3 = ref_line.getPointAt(linear_projection_interval_end)
        Dim start_pos_screen As PointF = WorldCoordinates.Project_To_Screen(start_pos3, plane, viewport)
        Dim end_pos_screen As PointF = WorldCoordinates.Project_To_Screen(end_pos3, plane, viewport)
        Return New LineSegmentF(start_pos_screen, end_pos_screen)
    End Function

    ''' <summary>
    ''' Places the holes that come before the reference hole, walking the list from last to first.
    ''' Each hole is set next to the one placed on the previous pass, starting from the reference
    ''' hole. A hole's collar is first moved onto the reference line. It keeps that spot unless it
    ''' overlaps its neighbour, lies on the wrong side of the anchor, or is a slot hole. In those
    ''' cases it is set one summed radius back from the anchor along the line direction. Either way,
    ''' the placed position becomes the anchor for the next hole. new_orig_screen_pos is passed by
    ''' value, so the caller's anchor is untouched and can be reused for the other group.
    ''' </summary>
    Private Sub getScreenPositionsOfHolesLyingOnRefLine(ByRef holes_sorted_ccw As List(Of UUBase.Common.Core.Hole),
                              reference_point As UUBase.Common.Math.Geometry.Point3,
                              new_orig_screen_pos As PointF,
                              reference_hole As UUBase.Common.Core.Hole,
                              collarPlane As UUBase.Common.Math.Geometry.Plane3,
                              plane As UUBase.Common.Math.Geometry.CoordinatePlane3,
                              viewport As UUBase.Rendering.Viewport,
                              ByRef hole_screen_positions As Dictionary(Of UUBase.Common.Core.Hole, ScreenHole),
                              hole_scale As Single,
                              Optional IncludeReferenceHoleInList As Boolean = True)
        ' The reference segment depends only on the arguments, so it is the same one that
        ' getReferenceLineAwareOriginalScreenPosition recomputes on every loop pass.
        Dim ref_line_screen As LineSegmentF = getReferenceLineInScreenCoordinates(holes_sorted_ccw, reference_point, collarPlane, plane, viewport)
        Dim ref_vector As UUBase.Common.Math.Geometry.VectorF = ref_line_screen.Vector
        Dim ref_vector_norm As UUBase.Common.Math.Geometry.VectorF = ref_vector.Norm
        ' The three flips bring the unit direction to one orientation: X positive or, for a
        ' vertical line, Y positive. This makes back and forward along the line mean the same in
        ' both placement routines. Example: (-0.6, 0.8) becomes (0.6, -0.8). (0, 1) is flipped to
        ' (0, -1) by the second test and back to (0, 1) by the third.
        If ref_vector_norm.X < 0 AndAlso ref_vector_norm.Y < 0 Then
            ref_vector_norm = New UUBase.Common.Math.Geometry.VectorF(ref_vector_norm.X * -1, ref_vector_norm.Y * -1)
        End If
        If ref_vector_norm.X < 0 OrElse (ref_vector_norm.X = 0 AndAlso ref_vector_norm.Y > 0) Then
            ref_vector_norm = New UUBase.Common.Math.Geometry.VectorF(ref_vector_norm.X * -1, -1 * ref_vector_norm.Y)
        End If
        If ref_vector_norm.X = 0 AndAlso ref_vector_norm.Y < 0 Then
            ref_vector_norm = New UUBase.Common.Math.Geometry.VectorF(ref_vector_norm.X, ref_vector_norm.Y * -1)
        End If
        'make new_orig_screen_pos the point somewhere on the ref line above which all holes are going to be placed 
        If holes_sorted_ccw.Count > 0 Then
            For indx As Integer = holes_sorted_ccw.Count - 1 To 0 Step -1
                ' Snaps the current anchor onto the reference line, so a raw collar passed in as
                ' the starting anchor is on the line before any comparison.
                new_orig_screen_pos = getReferenceLineAwareOriginalScreenPosition(holes_sorted_ccw, reference_point, collarPlane, plane, viewport, new_orig_screen_pos)
                'new orig screenpos
                Dim next_hole As UUBase.Common.Core.Hole
                ' The last hole in the list neighbours the reference hole, so the reference hole's
                ' radius enters its summed radius. Every other hole pairs with the hole after it,
                ' which was placed on the previous pass.
                If indx = holes_sorted_ccw.Count - 1 Then
                    next_hole = reference_hole
                Else
                    next_hole = holes_sorted_ccw.Item(indx + 1)
                End If
                Dim ref_hole As UUBase.Common.Core.Hole = holes_sorted_ccw.Item(indx)
                ' The screen radius is hole_scale times world radius times viewport.Scale, the
                ' same formula that sizes each ScreenHole.
                Dim ef_radius As Single = hole_scale * next_hole.Radius * viewport.Scale
                Dim ref_hole_screenpos As PointF = UUBase.Rendering.WorldCoordinates.Project_To_Screen(ref_hole.Collar, plane, viewport)

                'next_projection_screen I mean by the next projection of the original screen position on the refline 
                Dim next_projection_proportion_on_ref_line As Double = UUBase.Common.Math.Geometry.Distances.DistanceAboveOrBelow(ref_hole_screenpos, New UUBase.Common.Math.Geometry.LineF(ref_line_screen.P1, ref_vector_norm))
                Dim perpendicular_vector_ref_line As UUBase.Common.Math.Geometry.VectorF = ref_vector_norm.Perp()
                Dim next_projection_planar_component As New PointF(next_projection_proportion_on_ref_line * perpendicular_vector_ref_line.X, next_projection_proportion_on_ref_line * perpendicular_vector_ref_line.Y)
                ref_hole_screenpos = New PointF(ref_hole_screenpos.X - next_projection_planar_component.X, ref_hole_screenpos.Y - next_projection_planar_component.Y)

                Dim ref_hole_effective_radius As Single = hole_scale * ref_hole.Radius * viewport.Scale
                ' Summed radii are the smallest centre spacing at which the two markers do not
                ' overlap. Example: hole_scale 1, world radii of 0.05 each and viewport.Scale 100
                ' give 5 + 5 = 10 screen units.
                Dim effective_radius As Single = ef_radius + ref_hole_effective_radius
                Dim distance_between_collars As Double = Math.Sqrt((ref_hole_screenpos.Y - new_orig_screen_pos.Y) ^ 2 + (ref_hole_screenpos.X - new_orig_screen_pos.X) ^ 2)
                Dim distance_left_or_right As Double = UUBase.Common.Math.Geometry.Distances.DistanceLeftOrRight(ref_hole_screenpos, new_orig_screen_pos, ref_vector_norm)
                ' Here a negative DistanceLeftOrRight from the anchor triggers the push, while the
                ' forward routine pushes on a positive value. Slot holes are always pushed, so
                ' they never keep their projected spot.
                If distance_between_collars < effective_radius OrElse distance_left_or_right < 0 OrElse ref_hole.IsSlotHole Then
                    Dim new_offset_vector As New UUBase.Common.Math.Geometry.VectorF(ref_vector_norm.X * effective_radius, ref_vector_norm.Y * effective_radius)
                    ' Steps back from the anchor along the line by the summed radius. Example:
                    ' anchor (200, 100), direction (1, 0) and summed radius 10 give (190, 100).
                    Dim new_pos As New PointF(Convert.ToSingle(new_orig_screen_pos.X - new_offset_vector.X), Convert.ToSingle(new_orig_screen_pos.Y - new_offset_vector.Y))

                    ' Moves the pushed position off the line along Perp by the
                    ' DistanceAboveOrBelow of ref_hole_screenpos.
                    If IncludeReferenceHoleInList = True Then
                        'calculate a suitable offset distance away from the reference line
                        Dim next_projection_proportion_on_ref_line_dist As Double = UUBase.Common.Math.Geometry.Distances.DistanceAboveOrBelow(ref_hole_screenpos, New UUBase.Common.Math.Geometry.LineF(ref_line_screen.P1, ref_vector_norm))
                        Dim perpendicular_vector_ref_line_dist As UUBase.Common.Math.Geometry.VectorF = ref_vector_norm.Perp()
                        Dim next_projection_planar_component_dist As New PointF(next_projection_proportion_on_ref_line_dist * perpendicular_vector_ref_line.X, next_projection_proportion_on_ref_line_dist * perpendicular_vector_ref_line.Y)
                        new_pos = New PointF(new_pos.X + next_projection_planar_component_dist.X, new_pos.Y + next_projection_planar_component_dist.Y)
                    End If

                    'hole_screen_pos should mean the current screen position
                    Dim new_world_pos As UUBase.Common.Math.Geometry.Point3 = UUBase.Rendering.ScreenCoordinates.To_World(viewport, plane, new_pos)
                    Dim so As New ScreenHole(new_pos, new_world_pos, hole_scale * ref_hole.Radius * viewport.Scale)
                    ' Only the first placement of a hole is recorded. A hole already keyed, such
                    ' as the reference hole added by the entry points, keeps its entry, but the
                    ' anchor still moves on.
                    If hole_screen_positions.ContainsKey(ref_hole) = False Then
                        hole_screen_positions.Add(ref_hole, so)
                    End If
                    ' The pushed position becomes the anchor, so consecutive pushed holes form a
                    ' chain spaced by their summed radii.
                    new_orig_screen_pos = New PointF(new_pos.X, new_pos.Y)
                    'since we already know to place holes above the st line we dont need to check for a .x >=0 and .y >0
                Else
                    'the position has not exceeded the reference vector hence use the current said reference position 
                    Dim new_world_pos As UUBase.Common.Math.Geometry.Point3 = UUBase.Rendering.ScreenCoordinates.To_World(viewport, plane, ref_hole_screenpos)
                    Dim refso As New ScreenHole(ref_hole_screenpos, new_world_pos, hole_scale * ref_hole.Radius * viewport.Scale)
                    If hole_screen_positions.ContainsKey(ref_hole) = False Then
                        hole_screen_positions.Add(ref_hole, refso)
                    End If
                    new_orig_screen_pos = New PointF(ref_hole_screenpos.X, ref_hole_screenpos.Y)

                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Mirrors getScreenPositionsOfHolesLyingOnRefLine for the holes after the reference hole. It
    ''' walks the list first to last and pairs each hole with the previously placed one, or the
    ''' reference hole for the first. It pushes on a positive DistanceLeftOrRight instead of a
    ''' negative one, and steps forward along the line instead of back. The same overlap, side and
    ''' slot-hole tests, anchor chaining and first-entry-wins rule apply.
    ''' </summary>
    Private Sub setScreenPositionsForHolesNotLyingOnReferenceLine(ByRef holes_unsort_ccw As List(Of UUBase.Common.Core.Hole),
                                    reference_point As UUBase.Common.Math.Geometry.Point3,
                                    new_orig_screen_pos As PointF,
                                    reference_hole As UUBase.Common.Core.Hole,
                                    collarPlane As UUBase.Common.Math.Geometry.Plane3,
                                    plane As UUBase.Common.Math.Geometry.CoordinatePlane3,
                                    viewport As UUBase.Rendering.Viewport,
                                    ByRef hole_screen_positions As Dictionary(Of UUBase.Common.Core.Hole, ScreenHole),
                                    hole_scale As Single,
                                    Optional IncludeReferenceHoleInList As Boolean = True)
        Dim ref_line_screen As LineSegmentF = getReferenceLineInScreenCoordinates(holes_unsort_ccw, reference_point, collarPlane, plane, viewport)
        Dim ref_vector As UUBase.Common.Math.Geometry.VectorF = ref_line_screen.Vector
        Dim ref_vector_norm As UUBase.Common.Math.Geometry.VectorF = ref_vector.Norm
        If ref_vector_norm.X < 0 AndAlso ref_vector_norm.Y < 0 Then
            ref_vector_norm = New UUBase.Common.Math.Geometry.VectorF(ref_vector_norm.X * -1, ref_vector_norm.Y * -1)
        End If
        ' Reaches the same orientation as the backward routine by a different test: X is made
        ' positive, and a vertical direction ends with Y positive. Example: (0, -1) becomes (0,
        ' 1).
        If ref_vector_norm.X < 0 OrElse (ref_vector_norm.X = 0 AndAlso ref_vector_norm.Y < 0) Then
            ref_vector_norm = New UUBase.Common.Math.Geometry.VectorF(ref_vector_norm.X * -1, -ref_vector_norm.Y)
        End If
        'make new_orig_screen_pos the point somewhere on the ref line above which all holes are going to be placed 
        If holes_unsort_ccw.Count > 0 Then
            For indx As Integer = 0 To holes_unsort_ccw.Count - 1
                new_orig_screen_pos = getReferenceLineAwareOriginalScreenPosition(holes_unsort_ccw, reference_point, collarPlane, plane, viewport, new_orig_screen_pos)
                'new orig screenpos
                Dim prev_hole As UUBase.Common.Core.Hole
                ' The first hole neighbours the reference hole, so the reference hole's radius
                ' enters the first summed radius.
                If indx = 0 Then
                    prev_hole = reference_hole
                Else
                    prev_hole = holes_unsort_ccw.Item(indx - 1)
                End If
                Dim ref_hole As UUBase.Common.Core.Hole = holes_unsort_ccw.Item(indx)
                Dim ef_radius As Single = hole_scale * prev_hole.Radius * viewport.Scale
                Dim ref_hole_screenpos As PointF = UUBase.Rendering.WorldCoordinates.Project_To_Screen(ref_hole.Collar, plane, viewport)

                'next_projection_screen I mean by the next projection of the original screen position on the refline 
                Dim next_projection_proportion_on_ref_line As Double = UUBase.Common.Math.Geometry.Distances.DistanceAboveOrBelow(ref_hole_screenpos, New UUBase.Common.Math.Geometry.LineF(ref_line_screen.P1, ref_vector_norm))
                Dim perpendicular_vector_ref_line As UUBase.Common.Math.Geometry.VectorF = ref_vector_norm.Perp()
                Dim next_projection_planar_component As New PointF(next_projection_proportion_on_ref_line * perpendicular_vector_ref_line.X, next_projection_proportion_on_ref_line * perpendicular_vector_ref_line.Y)
                ref_hole_screenpos = New PointF(ref_hole_screenpos.X - next_projection_planar_component.X, ref_hole_screenpos.Y - next_projection_planar_component.Y)

                Dim ref_hole_effective_radius As Single = hole_scale * ref_hole.Radius * viewport.Scale
                Dim effective_radius As Single = ef_radius + ref_hole_effective_radius

                Dim distance_between_collars As Double = Math.Sqrt((ref_hole_screenpos.Y - new_orig_screen_pos.Y) ^ 2 + (ref_hole_screenpos.X - new_orig_screen_pos.X) ^ 2)
                Dim distance_left_or_right As Double = UUBase.Common.Math.Geometry.Distances.DistanceLeftOrRight(ref_hole_screenpos, new_orig_screen_pos, ref_vector_norm)
                If distance_between_collars < effective_radius OrElse distance_left_or_right > 0 OrElse ref_hole.IsSlotHole Then
                    Dim new_offset_vector As New UUBase.Common.Math.Geometry.VectorF(ref_vector_norm.X * effective_radius, ref_vector_norm.Y * effective_radius)
                    ' Steps forward from the anchor. Example: anchor (200, 100), direction (1, 0)
                    ' and summed radius 10 give (210, 100).
                    Dim new_pos As New PointF(Convert.ToSingle(new_orig_screen_pos.X + new_offset_vector.X), Convert.ToSingle(new_orig_screen_pos.Y + new_offset_vector.Y))

                    If IncludeReferenceHoleInList = True Then
                        'calculate a suitable offset distance away from the reference line 
                        Dim next_projection_proportion_on_ref_line_dist As Double = UUBase.Common.Math.Geometry.Distances.DistanceAboveOrBelow(ref_hole_screenpos, New UUBase.Common.Math.Geometry.LineF(ref_line_screen.P1, ref_vector_norm))
                        Dim perpendicular_vector_ref_line_dist As UUBase.Common.Math.Geometry.VectorF = ref_vector_norm.Perp()
                        Dim next_projection_planar_component_dist As New PointF(next_projection_proportion_on_ref_line_dist * perpendicular_vector_ref_line.X, next_projection_proportion_on_ref_line_dist * perpendicular_vector_ref_line.Y)
                        new_pos = New PointF(new_pos.X + next_projection_planar_component_dist.X, new_pos.Y + next_projection_planar_component_dist.Y)
                    End If
                    ' Back-projects the pushed position so the ScreenHole stores the world point
                    ' on the view plane under the marker.
                    Dim new_world_pos As UUBase.Common.Math.Geometry.Point3 = UUBase.Rendering.ScreenCoordinates.To_World(viewport, plane, new_pos)
                    Dim so As New ScreenHole(new_pos, new_world_pos, hole_scale * ref_hole.Radius * viewport.Scale)
                    If hole_screen_positions.ContainsKey(ref_hole) = False Then
                        hole_screen_positions.Add(ref_hole, so)
                    End If
                    new_orig_screen_pos = New PointF(new_pos.X, new_pos.Y)
                Else
                    'set the said reference position 
                    Dim new_world_pos As UUBase.Common.Math.Geometry.Point3 = UUBase.Rendering.ScreenCoordinates.To_World(viewport, plane, ref_hole_screenpos)
                    Dim refso As New ScreenHole(ref_hole_screenpos, new_world_pos, hole_scale * ref_hole.Radius * viewport.Scale)
                    If hole_screen_positions.ContainsKey(ref_hole) = False Then
                        hole_screen_positions.Add(ref_hole, refso)
                    End If
                    new_orig_screen_pos = New PointF(ref_hole_screenpos.X, ref_hole_screenpos.Y)
                End If

            Next
        End If
    End Sub

    ''' <summary>
    ''' Returns the foot of the perpendicular from screen_pos onto the screen reference line. It
    ''' works in slope-intercept form with direction components rounded to 5 decimals. A point
    ''' exactly on the line, by float equality, is returned unchanged. Vertical and horizontal lines
    ''' are handled separately, since one slope is then infinite or NaN. Example: a line through P1
    ''' (0, 0) with direction (0.6, 0.8) has slope 1.3333. Taking Perp as perpendicular, its slope
    ''' is -0.75, and screen_pos (10, 0) gives intercept 7.5, x = 7.5 / 2.0833 = 3.6 and y = 4.8.
    ''' </summary>
    Private Function getReferenceLineAwareOriginalScreenPosition(holes_sorted_ccw As List(Of UUBase.Common.Core.Hole),
                                reference_point As UUBase.Common.Math.Geometry.Point3,
                                collarPlane As UUBase.Common.Math.Geometry.Plane3,
                                plane As UUBase.Common.Math.Geometry.CoordinatePlane3,
                                viewport As UUBase.Rendering.Viewport,
                                screen_pos As PointF) As PointF
        Dim ref_line_screen As LineSegmentF = getReferenceLineInScreenCoordinates(holes_sorted_ccw, reference_point, collarPlane, plane, viewport)
        Dim ref_vector As UUBase.Common.Math.Geometry.VectorF = ref_line_screen.Vector
        Dim ref_vector_norm As UUBase.Common.Math.Geometry.VectorF = ref_vector.Norm

        ' Math.Round works in Double, so a zero X component yields an infinite or NaN gradient
        ' rather than an exception.
        Dim gradient As Single = Math.Round(ref_vector_norm.Y, 5) / Math.Round(ref_vector_norm.X, 5)
        Dim yIntercept As Single = ref_line_screen.P1.Y - (gradient * ref_line_screen.P1.X)
        Dim calculatedYpos As Single = (gradient * screen_pos.X) + yIntercept

        If screen_pos.Y = calculatedYpos Then
            Return screen_pos
        End If

        Dim normVector As UUBase.Common.Math.Geometry.VectorF = ref_vector_norm.Perp
        Dim primeGradient As Single = Math.Round(normVector.Y, 5) / Math.Round(normVector.X, 5)
        Dim primeYIntercept As Single = screen_pos.Y - (primeGradient * screen_pos.X)

        ' When normVector's slope is infinite or NaN, the result keeps screen_pos.X and takes the
        ' reference line's Y at that X. This is the foot when the line is horizontal.
        If Double.IsNaN(primeGradient) OrElse Double.IsInfinity(primeGradient) Then
            Dim yIntersect As Single = (gradient * screen_pos.X) + yIntercept
            Return New PointF(screen_pos.X, yIntersect)
        ElseIf Double.IsNaN(gradient) OrElse Double.IsInfinity(gradient) Then
            Return New PointF(ref_line_screen.P1.X, screen_pos.Y)
        End If

        ' Solves gradient*x + yIntercept = primeGradient*x + primeYIntercept for x.
        Dim intersectX As Single = (primeYIntercept - yIntercept) / (gradient - primeGradient)
        Dim intersectY As Single = (primeGradient * intersectX) + primeYIntercept

        Return New PointF(intersectX, intersectY)
    End Function

    ''' <summary>
    ''' Entry point for ring markings. It combines the ring holes with the slot holes, when a slot
    ''' exists, and picks the reference hole nearest the first reference line. That hole is recorded
    ''' at its own projected collar. The other holes are split with IncludeReferenceHoleInList
    ''' False, so the reference hole is in neither group. The two groups are then laid out backwards
    ''' and forwards from the reference hole's foot on the line. The anchor's reference segment is
    ''' built from re.Ring.Holes only, without slot holes. hole_screen_positions is added to, never
    ''' cleared.
    ''' </summary>
    Public Sub GetHolesPositionedAroundReferenceLine(ByRef re As RingEntity, plane As UUBase.Common.Math.Geometry.CoordinatePlane3, viewport As UUBase.Rendering.Viewport, ByRef hole_screen_positions As Dictionary(Of UUBase.Common.Core.Hole, ScreenHole), hole_scale As Single)
        ' False keeps the reference hole out of both groups and turns off the perpendicular offset
        ' in both placement routines.
        Dim IncludeReferenceHoleInList As Boolean = False
        Dim holes_sorted_ccw As New List(Of UUBase.Common.Core.Hole)
        holes_sorted_ccw.AddRange(re.Ring.Holes.ToArray)
        If re.Ring.Slot IsNot Nothing Then
            holes_sorted_ccw.AddRange(re.Ring.Slot.Holes.ToArray)
        End If
        Dim reference_hole As UUBase.Common.Core.Hole = Nothing
        ' Only the first reference line from GetReferenceLines is used, both to choose the
        ' reference hole and to split the groups.
        reference_hole = getFirstHole(holes_sorted_ccw, re.GetReferenceLines.First, plane, viewport)
        If Not reference_hole Is Nothing Then
            Dim reference_holescreen_pos As PointF = UUBase.Rendering.WorldCoordinates.Project_To_Screen(reference_hole.Collar, plane, viewport)
            Dim new_orig_screen_pos As PointF = getReferenceLineAwareOriginalScreenPosition(re.Ring.Holes.ToList, re.ReferencePoint, re.Ring.plane, plane, viewport, reference_holescreen_pos)
            If Not reference_hole Is Nothing Then
                Dim holes_refferline_sorted_ccw As New List(Of UUBase.Common.Core.Hole)
                Dim holes_unsort_ccw As New List(Of UUBase.Common.Core.Hole)
                separateFirstHoleRingMarkerLine(holes_sorted_ccw, re.GetReferenceLines.First, holes_refferline_sorted_ccw, holes_unsort_ccw, plane, viewport, hole_scale, IncludeReferenceHoleInList)

                Dim ref_screen_world_pos As UUBase.Common.Math.Geometry.Point3 = UUBase.Rendering.ScreenCoordinates.To_World(viewport, plane, reference_holescreen_pos)
                Dim so As ScreenHole = New ScreenHole(reference_holescreen_pos, ref_screen_world_pos, hole_scale * reference_hole.Radius * viewport.Scale)

                ' The reference hole is added before the placement routines run, so their
                ' first-entry-wins check leaves it at its collar.
                If hole_screen_positions.ContainsKey(reference_hole) = False Then
                    hole_screen_positions.Add(reference_hole, so)
                End If
                ' Both groups start from the same anchor: this routine walks back from it and the
                ' next walks forward.
                getScreenPositionsOfHolesLyingOnRefLine(holes_refferline_sorted_ccw, re.ReferencePoint, new_orig_screen_pos, reference_hole, re.Ring.plane, plane, viewport, hole_screen_positions, hole_scale, IncludeReferenceHoleInList)
                setScreenPositionsForHolesNotLyingOnReferenceLine(holes_unsort_ccw, re.ReferencePoint, new_orig_screen_pos, reference_hole, re.Ring.plane, plane, viewport, hole_screen_positions, hole_scale, IncludeReferenceHoleInList)
            End If
        End If

    End Sub

#End Region

#Region "Slot Markings"

    ''' <summary>
    ''' Records every slot hole at its own projected collar, sized by scale. Dictionary.Add throws
    ''' if a key is already present, so the dictionary must not hold these slot holes beforehand.
    ''' Nothing is added when the entity, ring, slot or slot hole list is Nothing.
    ''' </summary>
    Private Sub setSlotHoleScreenPositions(re As RingEntity, plane As UUBase.Common.Math.Geometry.CoordinatePlane3, viewport As UUBase.Rendering.Viewport, ByRef hole_screen_positions As Dictionary(Of UUBase.Common.Core.Hole, ScreenHole), scale As Single)
        If Not re Is Nothing AndAlso Not re.Ring Is Nothing AndAlso Not re.Ring.Slot Is Nothing AndAlso Not re.Ring.Slot.Holes Is Nothing Then
            Dim vScreenPosition As PointF
            For Each slot_hole As UUBase.Common.Core.Hole In re.Ring.Slot.Holes
                vScreenPosition = WorldCoordinates.Project_To_Screen(slot_hole.Collar, plane, viewport)
                ' The screen-to-world round trip gives the point on the view plane under the
                ' marker, which ScreenHole stores alongside the screen position.
                Dim vScreenWorldPosition As UUBase.Common.Math.Geometry.Point3 = ScreenCoordinates.To_World(viewport, plane, vScreenPosition)
                Dim so As New ScreenHole(vScreenPosition, vScreenWorldPosition, scale * slot_hole.Radius * viewport.Scale)
                hole_screen_positions.Add(slot_hole, so)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Entry point for slot markings. Only ring holes are split around the reference hole, with
    ''' IncludeReferenceHoleInList True, so the reference hole joins a group by the sign of its
    ''' distance. Slot holes are fixed at their true collars with slot_hole_scale, then sorted by
    ''' the same distance order. The first sorted slot hole anchors the group laid out backwards,
    ''' and the last anchors the group laid out forwards. Both placement calls pass False, so ring
    ''' holes get no perpendicular offset.
    ''' </summary>
    Public Sub GetHolesPositionedAroundSlot(re As RingEntity, plane As UUBase.Common.Math.Geometry.CoordinatePlane3, viewport As UUBase.Rendering.Viewport, ByRef hole_screen_positions As Dictionary(Of UUBase.Common.Core.Hole, ScreenHole), hole_scale As Single, slot_hole_scale As Single)

        Dim IncludeReferenceHoleInList As Boolean = True
        ' Runs when the ring has holes or its slot has holes.
        If Not re Is Nothing AndAlso Not re.Ring Is Nothing AndAlso (re.Ring.Holes.Count <> 0 OrElse (Not re.Ring.Slot Is Nothing AndAlso re.Ring.Slot.Holes.Count <> 0)) Then
            Dim holes_refferlinehole_sorted_ccw As New List(Of UUBase.Common.Core.Hole)
            Dim holes_unsort_ccw As New List(Of UUBase.Common.Core.Hole)
            Dim holes_sorted_ccw As New List(Of UUBase.Common.Core.Hole)
            holes_sorted_ccw.AddRange(re.Ring.Holes.ToArray)
            separateFirstHoleRingMarkerLine(holes_sorted_ccw, re.GetReferenceLines.First, holes_refferlinehole_sorted_ccw, holes_unsort_ccw, plane, viewport, hole_scale, IncludeReferenceHoleInList)

            ' Slot holes use slot_hole_scale for their radius, while ring holes placed below use
            ' hole_scale.
            setSlotHoleScreenPositions(re, plane, viewport, hole_screen_positions, slot_hole_scale)

            'the slot holes sorted counter clockwise serve as the references for the ring holes
            holes_sorted_ccw = New List(Of UUBase.Common.Core.Hole)
            holes_sorted_ccw.AddRange(re.Ring.Slot.Holes.ToArray)
            holes_sorted_ccw = getHolesSortedCounterClockwise(holes_sorted_ccw, re.GetReferenceLines.First, plane, viewport)

            ' The first slot hole's raw collar is passed as the anchor; the placement loop snaps
            ' it onto the reference line on its first pass.
            Dim vScreenPosition As PointF = WorldCoordinates.Project_To_Screen(holes_sorted_ccw(0).Collar, plane, viewport)
            getScreenPositionsOfHolesLyingOnRefLine(holes_refferlinehole_sorted_ccw, re.ReferencePoint, vScreenPosition, holes_sorted_ccw(0), re.Ring.plane, plane, viewport, hole_screen_positions, hole_scale, False)

            ' The last sorted slot hole anchors the forward group and is also the neighbour whose
            ' radius enters the first summed radius.
            vScreenPosition = WorldCoordinates.Project_To_Screen(holes_sorted_ccw(holes_sorted_ccw.Count - 1).Collar, plane, viewport)
            setScreenPositionsForHolesNotLyingOnReferenceLine(holes_unsort_ccw, re.ReferencePoint, vScreenPosition, holes_sorted_ccw(holes_sorted_ccw.Count - 1), re.Ring.plane, plane, viewport, hole_screen_positions, hole_scale, False)
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Works like GetHolesPositionedAroundReferenceLine, except that the reference hole is recorded
    ''' at its foot on the reference line rather than at its own collar. It therefore sits on the
    ''' same line as the holes laid out around it.
    ''' </summary>
    Public Sub GetHolesPositionedAroundReferenceLine_NoOffsetFromRingMarkerLine(ByRef re As RingEntity, plane As UUBase.Common.Math.Geometry.CoordinatePlane3, viewport As UUBase.Rendering.Viewport, ByRef hole_screen_positions As Dictionary(Of UUBase.Common.Core.Hole, ScreenHole), hole_scale As Single)
        Dim IncludeReferenceHoleInList As Boolean = False
        Dim holes_sorted_ccw As New List(Of UUBase.Common.Core.Hole)
        holes_sorted_ccw.AddRange(re.Ring.Holes.ToArray)
        If re.Ring.Slot IsNot Nothing Then
            holes_sorted_ccw.AddRange(re.Ring.Slot.Holes.ToArray)
        End If
        Dim reference_hole As UUBase.Common.Core.Hole = Nothing
        reference_hole = getFirstHole(holes_sorted_ccw, re.GetReferenceLines.First, plane, viewport)
        If Not reference_hole Is Nothing Then
            Dim reference_holescreen_pos As PointF = UUBase.Rendering.WorldCoordinates.Project_To_Screen(reference_hole.Collar, plane, viewport)
            ' This foot of the reference hole's collar is built from the ring holes only. It
            ' serves both as the reference hole's recorded position and as the starting anchor for
            ' both groups.
            Dim new_orig_screen_pos As PointF = getReferenceLineAwareOriginalScreenPosition(re.Ring.Holes.ToList, re.ReferencePoint, re.Ring.plane, plane, viewport, reference_holescreen_pos)
            If Not reference_hole Is Nothing Then
                Dim holes_refferline_sorted_ccw As New List(Of UUBase.Common.Core.Hole)
                Dim holes_unsort_ccw As New List(Of UUBase.Common.Core.Hole)
                separateFirstHoleRingMarkerLine(holes_sorted_ccw, re.GetReferenceLines.First, holes_refferline_sorted_ccw, holes_unsort_ccw, plane, viewport, hole_scale, IncludeReferenceHoleInList)

                'the reference hole is placed on the ring marker line
                Dim ref_screen_world_pos As UUBase.Common.Math.Geometry.Point3 = UUBase.Rendering.ScreenCoordinates.To_World(viewport, plane, new_orig_screen_pos)
                Dim so As ScreenHole = New ScreenHole(new_orig_screen_pos, ref_screen_world_pos, hole_scale * reference_hole.Radius * viewport.Scale)

                If hole_screen_positions.ContainsKey(reference_hole) = False Then
                    hole_screen_positions.Add(reference_hole, so)
                End If
                getScreenPositionsOfHolesLyingOnRefLine(holes_refferline_sorted_ccw, re.ReferencePoint, new_orig_screen_pos, reference_hole, re.Ring.plane, plane, viewport, hole_screen_positions, hole_scale, IncludeReferenceHoleInList)
                setScreenPositionsForHolesNotLyingOnReferenceLine(holes_unsort_ccw, re.ReferencePoint, new_orig_screen_pos, reference_hole, re.Ring.plane, plane, viewport, hole_screen_positions, hole_scale, IncludeReferenceHoleInList)
            End If
        End If
    End Sub

End Module
