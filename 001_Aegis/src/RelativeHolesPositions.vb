' Lays out the holes of every ring entity in a ring set along the line where each ring's plane
' meets a view plane, keeping their order and relative spacing around a reference point, then
' turns them into screen holes for a viewport. Update_RingEntityRelations builds each entity's
' ordered list of relative positions once per RingSet instance. The radius methods turn those
' positions into a length along the line, UpdateHolePosition places the holes and pushes apart any
' that overlap, and ObtainHoles projects them to the screen. GetScreenPosition and
' ObtainRingLineSegment share these caches, the cached settings and the two force flags, so each
' sees the other's recalculations.
Imports System.Collections.Specialized
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry
Imports UUBase.Rendering

Partial Public Class RelativeHolesPositions
    ''' <summary>
    ''' Compared by reference, not by value: only a different RingSet instance (or Nothing) triggers
    ''' a rebuild of the relations, so changes made inside the same instance are not picked up.
    ''' </summary>
    Private LastRingSet As RingSet
    ''' <summary>
    ''' One relation per ring entity that has a ring and for which ObtainNewRingEntityRelations
    ''' returned a value; entities left out get no holes in any result.
    ''' </summary>
    Private RingEntityRelations As New Dictionary(Of RingEntity, RingEntityRelation)
    ''' <summary>
    ''' Per entity, the length along the ring line that its relative positions are scaled by. It is
    ''' used when the settings are not uniform and is rewritten on each position recalculation while
    ''' a force flag is set.
    ''' </summary>
    Private RingEntityScreenRadii As New Dictionary(Of RingEntity, Double)
    ''' <summary>
    ''' Rebuilt from scratch on each recalculation; each list is in relti order without the
    ''' reference entry, and its entries are the same objects that the overlap pass moved.
    ''' </summary>
    Private HolePositionsDict As New Dictionary(Of RingEntity, List(Of RelativeHolePosition)) ' Dictionary of holes with their position for each ring entity. This represents the holes positions in 3D model.
    ''' <summary>
    ''' Per entity, the total screen length of its holes from Total_HolesScreenLength_RelationHoles;
    ''' it acts as a lower bound on that entity's radius, so the holes can fit along the line.
    ''' </summary>
    Private RelHolePositions_Radii As New Dictionary(Of RingEntity, Double)
    ''' <summary>
    ''' Single radius shared by all entities when settings.IsUniform; it must be computed before
    ''' Update_RelativeHolesScreenRadii runs, because that method copies it.
    ''' </summary>
    Private RelHolePositions_UniformedRadius As Double
    Private LastViewport As Viewport
    ''' <summary>
    ''' Compared with Equals against the incoming settings; a difference forces both the relative
    ''' radii and the positions to be recalculated.
    ''' </summary>
    Private LastSettings As HolesPositioningSettings
    ''' <summary>
    ''' Set when the ring set or settings change; while it is set, the per-entity lower bounds in
    ''' RelHolePositions_Radii are rebuilt. ObtainRingLineSegment clears only this flag.
    ''' </summary>
    Private ForceCalculatingRelativeHoles As Boolean
    ''' <summary>
    ''' Set together with the flag above; while it is set, GetScreenPosition refreshes every
    ''' entity's screen radius before placing its holes. Only GetScreenPosition clears it.
    ''' </summary>
    Private ForceCalculatingHolesPositions As Boolean
    ''' <summary>
    ''' The same instance is returned to every caller and is cleared and refilled in place when the
    ''' viewport or positions change, so a caller holding an earlier result sees it change.
    ''' </summary>
    Private HolesDictionary As New Dictionary(Of Hole, ScreenHole)

    Private Const TOTAL_ACCEPTABLE_LENGTH_DIFFERENCE As Double = 1.0E-05

    ''' <summary>
    ''' Recomputes in stages, each only when its input changed: relations when the RingSet instance
    ''' differs; radii and positions when the settings differ, positions are missing or a force flag
    ''' is set; screen holes when the viewport differs or positions were just recalculated. Returns
    ''' Nothing when no entity yields a relation, otherwise the cached dictionary.
    ''' </summary>
    Public Function GetScreenPosition(ByVal ringset As RingSet, ByVal plane As CoordinatePlane3, ByVal viewport As Viewport, ByVal settings As HolesPositioningSettings) As Dictionary(Of Hole, ScreenHole)
        If (Me.LastRingSet IsNot ringset) Then
            Me.ForceCalculatingRelativeHoles = True
            Me.ForceCalculatingHolesPositions = True
        End If
        Me.Update_RingEntityRelations(ringset)
        If (Me.RingEntityRelations.Count = 0) Then
            Return Nothing
        End If
        Dim recalculate As Boolean = False
        If (Me.LastSettings Is Nothing OrElse Not Me.LastSettings.Equals(settings) OrElse Me.HolePositionsDict.Count = 0 OrElse Me.ForceCalculatingHolesPositions) Then
            If (Me.LastSettings Is Nothing OrElse Not Me.LastSettings.Equals(settings)) Then
                Me.LastSettings = settings.Clone()
                Me.ForceCalculatingRelativeHoles = True
                Me.ForceCalculatingHolesPositions = True
            End If
            If (Me.LastSettings IsNot Nothing) Then
                recalculate = True
            End If
        End If
        If (recalculate) Then
            If (Me.ForceCalculatingRelativeHoles) Then
                ' The lower bounds come before the uniform radius, which takes their maximum, and
                ' both come before the per-entity loop, which copies the uniform radius when the
                ' settings are uniform.
                Me.Update_RelativeHolesRadii(Me.RelHolePositions_Radii, Me.RingEntityRelations, Me.LastSettings)
                If (settings.IsUniform) Then
                    Me.RelHolePositions_UniformedRadius = Me.UniformedRadius_RelativeHoles(Me.RingEntityRelations, Me.RelHolePositions_Radii, Me.LastSettings)
                End If
            End If
            ' Positions are rebuilt for every entity, because UpdateHolePosition uses Add and
            ' would throw on an entity already present.
            Me.HolePositionsDict.Clear()
            For Each entity As RingEntity In Me.RingEntityRelations.Keys
                If (Me.ForceCalculatingRelativeHoles OrElse Me.ForceCalculatingHolesPositions) Then
                    ' NaN marks an entity without a lower bound; CalculateRelativeHolesRadius then
                    ' falls back to the spacing radius, because any comparison with NaN is false.
                    Dim forcedRadius As Double = If(Me.RelHolePositions_Radii.ContainsKey(entity), Me.RelHolePositions_Radii(entity), Double.NaN)
                    Me.Update_RelativeHolesScreenRadii(Me.RingEntityScreenRadii, entity, forcedRadius, Me.LastSettings)
                End If
                Dim radius As Double = If(Me.LastSettings.IsUniform, Me.RelHolePositions_UniformedRadius, Me.RingEntityScreenRadii(entity))
                Me.UpdateHolePosition(Me.HolePositionsDict, entity, radius, plane, settings)
            Next
            Me.ForceCalculatingHolesPositions = False
            Me.ForceCalculatingRelativeHoles = False
        End If
        ' Screen holes depend on the viewport as well as on the positions, so a new viewport alone
        ' reprojects the cached positions without redoing the layout.
        If (Me.LastViewport Is Nothing OrElse Not Me.LastViewport.Equals(viewport) OrElse recalculate) Then
            Me.LastViewport = viewport
            ' When no positions exist, HolesDictionary is not cleared and keeps its previous
            ' contents.
            If (Me.HolePositionsDict.Count > 0) Then
                Me.HolesDictionary.Clear()
                For Each entity As RingEntity In Me.HolePositionsDict.Keys
                    Me.ObtainHoles(Me.HolesDictionary, entity, Me.HolePositionsDict(entity), plane, viewport, settings)
                Next
            End If
        End If
        Return Me.HolesDictionary
    End Function

    ''' <summary>
    ''' Gives the span that one ring entity's holes occupy on the view plane. It is a segment
    ''' through the projected reference point in ringIntersectionLine's direction, running from the
    ''' last relti entry to the first, each scaled by the entity's radius. The same relation and
    ''' settings checks as GetScreenPosition run here, but the layout does not, so the ends are the
    ''' unadjusted relative positions before any overlap shifting. Returns Nothing for an entity
    ''' without a relation or with a radius that is not positive.
    ''' </summary>
    Public Function ObtainRingLineSegment(ByVal re As RingEntity, ByVal plane As CoordinatePlane3, ByVal ringIntersectionLine As Line, ByVal settings As HolesPositioningSettings) As LineSegment
        If (Me.LastRingSet IsNot re.RingSet) Then
            Me.ForceCalculatingRelativeHoles = True
            Me.ForceCalculatingHolesPositions = True
        End If
        Me.Update_RingEntityRelations(re.RingSet)
        If (Not Me.RingEntityRelations.ContainsKey(re)) Then
            Return Nothing
        End If
        Dim recalculate As Boolean = False
        ' Unlike GetScreenPosition, only the relative-radius flag matters here; the positions flag
        ' is left set, so the next GetScreenPosition call still redoes the layout.
        If (Me.LastSettings Is Nothing OrElse Not Me.LastSettings.Equals(settings) OrElse Me.ForceCalculatingRelativeHoles) Then
            If (Me.LastSettings Is Nothing OrElse Not Me.LastSettings.Equals(settings)) Then
                Me.LastSettings = settings.Clone()
                Me.ForceCalculatingHolesPositions = True
                Me.ForceCalculatingRelativeHoles = True
            End If
            If (Me.LastSettings IsNot Nothing) Then
                recalculate = True
            End If
        End If
        If (recalculate) Then
            Me.Update_RelativeHolesRadii(Me.RelHolePositions_Radii, Me.RingEntityRelations, Me.LastSettings)
            If (settings.IsUniform) Then
                Me.RelHolePositions_UniformedRadius = Me.UniformedRadius_RelativeHoles(Me.RingEntityRelations, Me.RelHolePositions_Radii, Me.LastSettings)
            End If
            Me.ForceCalculatingRelativeHoles = False
        End If
        Dim forcedRadius As Double = If(Me.RelHolePositions_Radii.ContainsKey(re), Me.RelHolePositions_Radii(re), Double.NaN)
        ' This entity's screen radius is refreshed on every call, not only on recalculation.
        Me.Update_RelativeHolesScreenRadii(Me.RingEntityScreenRadii, re, forcedRadius, Me.LastSettings)
        Dim relativeHolesRadius As Double = If(Me.LastSettings.IsUniform, Me.RelHolePositions_UniformedRadius, Me.RingEntityScreenRadii(re))
        Dim relation As RingEntityRelation = Me.RingEntityRelations(re)
        Dim referencePoint As Point3 = plane.project(Me.RingEntityRelations(re).relPos_3DModel)
        Dim ringLine As New Line(referencePoint, ringIntersectionLine.Direction)
        ' Not (x > 0) rejects NaN as well as zero and negative radii.
        If (Not (relativeHolesRadius > 0.0)) Then
            Return Nothing
        End If
        ' The relti positions span exactly 1 from first to last, so the segment is as long as the
        ' radius. Example: a first position of 0.667 and a last of -0.333 with radius 12 give
        ' parameters 8 and -4 along the line, a length of 12.
        Dim firstPoint As Point3 = ringLine.getPointAt(relation.relti(relation.relti.Count - 1).Item1 * relativeHolesRadius)
        Dim secondPoint As Point3 = ringLine.getPointAt(relation.relti(0).Item1 * relativeHolesRadius)
        Return New LineSegment(firstPoint, secondPoint)
    End Function

    ''' <summary>
    ''' Returns the plane positions from the last layout, flattened in HolePositionsDict's
    ''' enumeration order; a slot contributes one point for the whole slot, not one per slot hole.
    ''' Returns Nothing when no relations or no layout exist yet.
    ''' </summary>
    Public Function GetCalculatedHolePositions() As List(Of Point3)
        If (Me.RingEntityRelations.Count = 0) Then
            Return Nothing
        End If
        If (Me.HolePositionsDict.Keys.Count = 0) Then
            Return Nothing
        End If
        Dim positions As New List(Of Point3)
        For Each holesPosition As List(Of RelativeHolePosition) In Me.HolePositionsDict.Values
            positions.AddRange(holesPosition.Select(Function(e As RelativeHolePosition) e.holePos3DModel))
        Next
        Return positions
    End Function

    ''' <summary>
    ''' With uniform settings the entity gets the shared uniform radius; otherwise it gets the
    ''' larger of its spacing radius and forcedRadius. An existing entry is overwritten, a missing
    ''' one is added.
    ''' </summary>
    Private Sub Update_RelativeHolesScreenRadii(ByRef screenRadii As Dictionary(Of RingEntity, Double), ByVal re As RingEntity, ByVal forcedRadius As Double, ByVal settings As HolesPositioningSettings)
        Dim radius As Double
        If (settings.IsUniform) Then
            radius = Me.RelHolePositions_UniformedRadius
        Else
            radius = Me.CalculateRelativeHolesRadius(re, forcedRadius, settings)
        End If
        If (screenRadii.ContainsKey(re)) Then
            screenRadii(re) = radius
            Return
        End If
        screenRadii.Add(re, radius)
    End Sub

    ''' <summary>
    ''' Rebuilds every entity's lower-bound radius from the holes in its relti list, including the
    ''' Nothing reference entry, which the length method skips.
    ''' </summary>
    Private Sub Update_RelativeHolesRadii(ByRef radii As Dictionary(Of RingEntity, Double), ByVal relations As Dictionary(Of RingEntity, RingEntityRelation), ByVal settings As HolesPositioningSettings)
        radii.Clear()
        For Each pair As KeyValuePair(Of RingEntity, RingEntityRelation) In relations
            radii.Add(pair.Key, Me.Total_HolesScreenLength_RelationHoles(pair.Value.relti.Select(Function(e As Tuple(Of Double, Hole)) e.Item2), settings))
        Next
    End Sub

    ''' <summary>
    ''' Scales the entity's hole path length by SpacingRatio as a percentage and never returns less
    ''' than forcedRadius. Example: path length 50 and ratio 40 give 20; a forced radius of 8 keeps
    ''' 20, while one of 25 returns 25. An entity without a relation gets 0.
    ''' </summary>
    Private Function CalculateRelativeHolesRadius(ByVal re As RingEntity, ByVal forcedRadius As Double, ByVal settings As HolesPositioningSettings) As Double
        If (Not Me.RingEntityRelations.ContainsKey(re)) Then
            Return 0.0
        End If
        Dim spacingRadius As Double = Me.RingEntityRelations(re).holesTotalLength * settings.SpacingRatio / 100.0
        If (spacingRadius < forcedRadius) Then
            Return forcedRadius
        End If
        Return spacingRadius
    End Function

    ''' <summary>
    ''' Takes each entity's candidate radius, the larger of its spacing radius and its lower bound,
    ''' averages the candidates, and returns the larger of that average and the biggest lower bound.
    ''' Example: candidates 20 and 30 average 25; with lower bounds 8 and 12 the result is 25. Both
    ''' callers reach it only with at least one relation, so Average and Max have values.
    ''' </summary>
    Private Function UniformedRadius_RelativeHoles(ByVal relations As Dictionary(Of RingEntity, RingEntityRelation), ByVal radii As Dictionary(Of RingEntity, Double), ByVal settings As HolesPositioningSettings) As Double
        If (relations Is Nothing OrElse radii Is Nothing) Then
            Return 0.0
        End If
        Dim candidates As New List(Of Double)
        For Each pair As KeyValuePair(Of RingEntity, RingEntityRelation) In relations
            Dim entity As RingEntity = pair.Key
            Dim relation As RingEntityRelation = pair.Value
            Dim forcedRadius As Double = radii(entity)
            Dim spacingRadius As Double = relation.holesTotalLength * settings.SpacingRatio / 100.0
            If (spacingRadius < forcedRadius) Then
                candidates.Add(forcedRadius)
            Else
                candidates.Add(spacingRadius)
            End If
        Next
        Dim average As Double = candidates.Average()
        Dim maximum As Double = radii.Values.Max()
        If (average < maximum) Then
            Return maximum
        End If
        Return average
    End Function

    ''' <summary>
    ''' Rebuilds the relations only when a different RingSet instance arrives. For Nothing the
    ''' relations are cleared and stay empty; entities without a ring, or without a buildable
    ''' relation, are skipped.
    ''' </summary>
    Private Sub Update_RingEntityRelations(ByVal rc As RingSet)
        If (Me.LastRingSet IsNot Nothing AndAlso Me.LastRingSet Is rc) Then
            Return
        End If
        Me.LastRingSet = rc
        Me.RingEntityRelations.Clear()
        If (Me.LastRingSet Is Nothing) Then
            Return
        End If
        For Each ringEntity As RingEntity In rc.RingEntities
            If (ringEntity.Ring Is Nothing) Then
                Continue For
            End If
            Dim relation As RingEntityRelation = Me.ObtainNewRingEntityRelations(ringEntity)
            If (relation Is Nothing) Then
                Continue For
            End If
            Me.RingEntityRelations.Add(ringEntity, relation)
        Next
    End Sub

    ''' <summary>
    ''' Turns one entity's placed positions into screen holes. A relative slot is expanded into its
    ''' real holes; each keeps its offset from the slot's average collar, projected onto the view
    ''' plane, around the position the slot was given. Other holes map one to one. Dictionary.Add
    ''' throws if a hole is already present, so each hole may belong to only one entity's layout.
    ''' </summary>
    Private Sub ObtainHoles(ByVal holesDict As Dictionary(Of Hole, ScreenHole), ByVal re As RingEntity, ByVal holePositions As List(Of RelativeHolePosition), ByVal plane As CoordinatePlane3, ByVal vp As Viewport, ByVal settings As HolesPositioningSettings)
        For Each holePosition As RelativeHolePosition In holePositions
            Dim relativeSlot As RelativeSlotHole = TryCast(holePosition.relHole, RelativeSlotHole)
            If (relativeSlot IsNot Nothing) Then
                Dim parentSlot As Slot = relativeSlot.Slot
                Dim slotCenterOnPlane As Point3 = plane.project(re.Ring.plane.project(re.Ring.Slot.GetAverageCollarCoordinate()))
                ' Because slotCenterOnPlane plus offset equals the slot's placed position, each
                ' slot hole ends up at that position plus its own projected offset from the slot
                ' centre.
                Dim offset As Vector3 = holePosition.holePos3DModel - slotCenterOnPlane
                Dim slotCenter As Point3 = re.Ring.Slot.Coordinates.project(re.Ring.Slot.GetAverageCollarCoordinate())
                For Each slotHole As Hole In parentSlot.Holes
                    Dim slotHolePoint As Point3 = re.Ring.Slot.Coordinates.project(slotHole.Collar)
                    ' The offset projected on the plane: the difference of the two points' projections.
                    Dim slotHoleOffset As Vector3 = plane.project(slotHolePoint) - plane.project(slotCenter)
                    Dim newPosition As Point3 = slotCenterOnPlane + slotHoleOffset + offset
                    ' The real slot hole, not the relative slot, is passed here, so its own radius
                    ' is scaled by SlotHoleScale.
                    Dim slotScreenHole As ScreenHole = Me.Get_RelHoleAfterNewShape(slotHole, newPosition, plane, vp, CSng(settings.HoleScale), CSng(settings.SlotHoleScale), True)
                    holesDict.Add(slotHole, slotScreenHole)
                Next
                Continue For
            End If
            Dim screenHole As ScreenHole = Me.Get_RelHoleAfterNewShape(holePosition.relHole, holePosition.holePos3DModel, plane, vp, CSng(settings.HoleScale), CSng(settings.SlotHoleScale), False)
            holesDict.Add(holePosition.relHole, screenHole)
        Next
    End Sub

    Private Function AnyOfHoles_IsRelativeSlot(ByVal relHole As Hole) As Boolean
        Return TypeOf relHole Is RelativeSlotHole
    End Function

    ''' <summary>
    ''' Places one entity's holes on a line through the reference point projected onto the view
    ''' plane, running along the intersection of the ring plane and the view plane. Each side is
    ''' laid out from its outer end toward the reference, scaling relti positions by the radius and
    ''' keeping neighbours at least their combined screen radii apart. If the two holes nearest the
    ''' reference then overlap or cross, each side's gaps are closed from its outer end to make
    ''' room. The result is added for the entity in relti order.
    ''' </summary>
    Private Sub UpdateHolePosition(ByVal holesPositionDict As Dictionary(Of RingEntity, List(Of RelativeHolePosition)), ByVal re As RingEntity, ByVal radius As Double, ByVal plane As CoordinatePlane3, ByVal settings As HolesPositioningSettings)
        Dim relation As RingEntityRelation = Me.RingEntityRelations(re)
        Dim referencePoint As Point3 = plane.project(Me.RingEntityRelations(re).relPos_3DModel)
        ' Only the direction of this line is used; the ring line is rebuilt through the projected
        ' reference point.
        Dim intersectionLine As Line = Intersections.LineIntersectionBetweenPlanes(re.Ring.plane, plane)
        Dim positiveHoles As New List(Of RelativeHolePosition)
        Dim negativeHoles As New List(Of RelativeHolePosition)
        Dim ringLine As New Line(referencePoint, intersectionLine.Direction)
        ' Single throws unless exactly one entry has no hole; ObtainNewRingEntityRelations adds
        ' exactly one such reference entry.
        Dim referenceIndex As Integer = relation.relti.IndexOf(relation.relti.Where(Function([in] As Tuple(Of Double, Hole)) [in].Item2 Is Nothing).Single())
        ' Positive side, from the farthest hole (index 0) toward the reference, so the last entry
        ' of positiveHoles ends up as the hole nearest the reference.
        For i As Integer = 0 To referenceIndex - 1
            Dim entry As Tuple(Of Double, Hole) = relation.relti(i)
            If (entry.Item2 Is Nothing) Then
                Continue For
            End If
            Dim position As Double = entry.Item1
            Dim relHole As Hole = entry.Item2
            ' A hole before the reference that lies on it (position 0, a fan's hole collared on the reference
            ' line) is placed on this side: the other side lays out only the holes after the reference.
            If (position < 0.0) Then
                Continue For
            End If
            Dim hp_3DModel As Point3 = Me.ObtainHolePosition(relHole, positiveHoles, position, ringLine, radius, settings)
            positiveHoles.Add(New RelativeHolePosition(relHole, hp_3DModel))
        Next
        ' Negative side, from the last and most negative entry back toward the reference;
        ' negativeHoles likewise ends with its hole nearest the reference.
        For j As Integer = relation.relti.Count - 1 To referenceIndex + 1 Step -1
            Dim entry As Tuple(Of Double, Hole) = relation.relti(j)
            If (entry.Item2 Is Nothing) Then
                Continue For
            End If
            Dim position As Double = entry.Item1
            Dim relHole As Hole = entry.Item2
            If (position > 0.0) Then
                Continue For
            End If
            Dim hp_3DModel As Point3 = Me.ObtainHolePosition(relHole, negativeHoles, position, ringLine, radius, settings)
            negativeHoles.Add(New RelativeHolePosition(relHole, hp_3DModel))
        Next
        ' The overlap pass is needed only when both sides have holes, since neighbours on each
        ' side were already kept apart as they were placed.
        If (positiveHoles.Count > 0 AndAlso negativeHoles.Count > 0) Then
            Dim high_posotive As RelativeHolePosition = positiveHoles(positiveHoles.Count - 1)
            Dim high_negative As RelativeHolePosition = negativeHoles(negativeHoles.Count - 1)
            ' high_posotive and high_negative are the same objects as the list entries, so the
            ' shifts below also update them.
            Dim totalRadius As Double = Me.HoleScreenRadius(high_posotive.relHole, settings) + Me.HoleScreenRadius(high_negative.relHole, settings)
            Dim difference As Vector3 = high_posotive.holePos3DModel - high_negative.holePos3DModel
            If (Me.Make_Sure_If_Last_Holes_Are_Overlaping_VeeConsidered(high_posotive.holePos3DModel, high_negative.holePos3DModel, ringLine, totalRadius)) Then
                Dim negativeGap As Double = Me.Total_GapLength(negativeHoles, settings)
                Dim positiveGap As Double = Me.Total_GapLength(positiveHoles, settings)
                Dim distanceFromRelRef As Double
                Dim distanceFromRelRef2 As Double
                ' If the two holes have crossed over, each side must move by its inner hole's
                ' distance from the reference plus that hole's radius; otherwise the overlap is
                ' split equally between the two sides.
                If (difference.dotProduct(ringLine.Direction) < 0.0) Then
                    distanceFromRelRef = (high_posotive.holePos3DModel - referencePoint).magnitude() + Me.HoleScreenRadius(high_posotive.relHole, settings)
                    distanceFromRelRef2 = (high_negative.holePos3DModel - referencePoint).magnitude() + Me.HoleScreenRadius(high_negative.relHole, settings)
                Else
                    Dim overlap As Double = totalRadius - difference.magnitude()
                    distanceFromRelRef = overlap / 2.0
                    distanceFromRelRef2 = overlap / 2.0
                End If
                ' The negative side moves first; whatever its gaps cannot absorb is added to what
                ' the positive side must move.
                If (negativeGap > 0.0) Then
                    Dim remaining As Double = Me.MoveHoles_As_Long_As_GapLength_Is_Available_VeeExists(negativeHoles, distanceFromRelRef2, negativeGap, ringLine, settings, True)
                    distanceFromRelRef += remaining
                Else
                    distanceFromRelRef += distanceFromRelRef2
                End If
                If (distanceFromRelRef > 0.0) Then
                    Me.MoveHoles_As_Long_As_GapLength_Is_Available_VeeExists(positiveHoles, distanceFromRelRef, positiveGap, ringLine, settings, False)
                End If
                ' Measured again after the shifts, from the moved positions.
                Dim remainingOverlap As Double = totalRadius - (high_posotive.holePos3DModel - high_negative.holePos3DModel).magnitude()
                If (remainingOverlap > 1.0E-05) Then
                    ' With a slot among the two inner holes, twice the remaining overlap is
                    ' requested; the shift is still limited by the negative side's available gaps.
                    If (Me.AnyOfHoles_IsRelativeSlot(high_posotive.relHole) OrElse Me.AnyOfHoles_IsRelativeSlot(high_negative.relHole)) Then
                        remainingOverlap *= 2.0
                    End If
                    Me.MoveHoles_As_Long_As_GapLength_Is_Available_VeeExists(negativeHoles, remainingOverlap, remainingOverlap, ringLine, settings, True)
                End If
            End If
        End If
        Dim result As New List(Of RelativeHolePosition)
        For Each entry As Tuple(Of Double, Hole) In relation.relti
            If (entry.Item2 Is Nothing) Then
                Continue For
            End If
            Dim relHole As Hole = entry.Item2
            ' Results are matched by reference, on whichever side the hole was placed, and returned in relti
            ' order, without the reference entry.
            Dim match As RelativeHolePosition = positiveHoles.Concat(negativeHoles).Where(Function(e As RelativeHolePosition) e.relHole Is relHole).Single()
            result.Add(New RelativeHolePosition(entry.Item2, match.holePos3DModel))
        Next
        holesPositionDict.Add(re, result)
    End Sub

    ''' <summary>
    ''' True when the two inner holes are closer than their combined screen radii, or when the
    ''' positive-side hole lies behind the negative-side one along the line direction.
    ''' </summary>
    Private Function Make_Sure_If_Last_Holes_Are_Overlaping_VeeConsidered(ByVal highestPosotiveP As Point3, ByVal highestNegativeP As Point3, ByVal ringIntersectionLine As Line, ByVal totalHolesRadius__ As Double) As Boolean
        Dim holesCrossed As Boolean = (highestPosotiveP - highestNegativeP).dotProduct(ringIntersectionLine.Direction) < 0.0
        If (Point3.distanceBetween(highestPosotiveP, highestNegativeP) < totalHolesRadius__) Then
            Return True
        End If
        Return holesCrossed
    End Function

    ''' <summary>
    ''' Closes the gaps of one side from its outer end inward. For each pair from index 1 on, it
    ''' shifts that hole and all later ones along the line direction (against it on the negative
    ''' side), by the smaller of the pair's free gap and the distance still needed. Index 0 never
    ''' moves. It stops once the need falls below 1E-05 (returning 0) or gapLength is spent, and
    ''' returns the distance still needed. Example: gaps of 2 and 3 with 4 needed shift by 2, then
    ''' by 2, and return 0.
    ''' </summary>
    Private Function MoveHoles_As_Long_As_GapLength_Is_Available_VeeExists(ByRef holes As List(Of RelativeHolePosition), ByVal distanceFromCenter As Double, ByVal gapLength As Double, ByVal ringLine As Line, ByVal settings As HolesPositioningSettings, ByVal isNegativeSideHoles As Boolean) As Double
        Dim shift As Double
        For i As Integer = 1 To holes.Count - 1
            Dim gap As Double = Me.Length_ToNext_Hole(holes(i), holes(i - 1), settings)
            If (Not (gap > 0.0) OrElse Not (distanceFromCenter > 0.0)) Then
                Continue For
            End If
            shift = gap
            If (gap > distanceFromCenter) Then
                shift = distanceFromCenter
            End If
            If (isNegativeSideHoles) Then
                shift *= -1.0
            End If
            For j As Integer = i To holes.Count - 1
                Dim holePosition As RelativeHolePosition = holes(j)
                Dim movedPoint As Point3 = New Line(holePosition.holePos3DModel, ringLine.Direction).getPointAt(shift)
                holePosition.holePos3DModel = movedPoint
            Next
            ' Counted as absolute values, because the shift is negated on the negative side.
            distanceFromCenter -= Math.Abs(shift)
            gapLength -= Math.Abs(shift)
            If (distanceFromCenter < 1.0E-05) Then
                distanceFromCenter = 0.0
                Return distanceFromCenter
            End If
            If (gapLength < 1.0E-05) Then
                Return distanceFromCenter
            End If
        Next
        Return distanceFromCenter
    End Function

    ''' <summary>
    ''' Puts the hole at position times radius along the ring line; for example, position 0.5 with
    ''' radius 20 gives parameter 10. If that point is closer to the previously placed hole than
    ''' their combined screen radii, or lies beyond it on the outer side, the hole is instead placed
    ''' exactly that combined distance from the previous one, toward the reference.
    ''' </summary>
    Private Function ObtainHolePosition(ByVal relHole As Hole, ByVal pastHoles As List(Of RelativeHolePosition), ByVal position_3DModel As Double, ByVal ringIntersectionLine As Line, ByVal relativeHolesRadius As Double, ByVal settings As HolesPositioningSettings) As Point3
        Dim hp_3DModel As Point3 = ringIntersectionLine.getPointAt(position_3DModel * relativeHolesRadius)
        If (pastHoles.Count > 0) Then
            Dim previous As RelativeHolePosition = pastHoles(pastHoles.Count - 1)
            Dim minDistance As Double = Me.HoleScreenRadius(previous.relHole, settings) + Me.HoleScreenRadius(relHole, settings)
            If (Point3.distanceBetween(hp_3DModel, previous.holePos3DModel) < minDistance OrElse (position_3DModel > 0.0 AndAlso (hp_3DModel - previous.holePos3DModel).dotProduct(ringIntersectionLine.Direction) > 0.0) OrElse (position_3DModel < 0.0 AndAlso (hp_3DModel - previous.holePos3DModel).dotProduct(ringIntersectionLine.Direction) < 0.0)) Then
                If (position_3DModel > 0.0) Then
                    minDistance *= -1.0
                End If
                hp_3DModel = New Line(previous.holePos3DModel, ringIntersectionLine.Direction).getPointAt(minDistance)
            End If
        End If
        Return hp_3DModel
    End Function

    ''' <summary>
    ''' Sums only the positive free gaps between consecutive positions; this is the most that
    ''' MoveHoles can shift on that side.
    ''' </summary>
    Private Function Total_GapLength(ByVal rels2 As IEnumerable(Of RelativeHolePosition), ByVal settings As HolesPositioningSettings) As Double
        Dim total As Double = 0.0
        For i As Integer = 1 To rels2.Count() - 1
            Dim gap As Double = Me.Length_ToNext_Hole(rels2(i), rels2(i - 1), settings)
            If (gap > 0.0) Then
                total += gap
            End If
        Next
        Return total
    End Function

    ''' <summary>
    ''' Free space between the two holes' screen circles: the centre distance minus both radii, with
    ''' anything up to 1E-05 reported as 0, so touching or overlapping holes have no gap.
    ''' </summary>
    Private Function Length_ToNext_Hole(ByVal lower As RelativeHolePosition, ByVal higher As RelativeHolePosition, ByVal settings As HolesPositioningSettings) As Double
        Dim gap As Double = (higher.holePos3DModel - lower.holePos3DModel).magnitude() - (Me.HoleScreenRadius(higher.relHole, settings) + Me.HoleScreenRadius(lower.relHole, settings))
        If (gap > 1.0E-05) Then
            Return gap
        End If
        Return 0.0
    End Function

    ''' <summary>
    ''' Estimates the length the holes need along the line: end entries count one screen radius and
    ''' inner entries a full diameter, with the Nothing reference skipped. Example: relti holes [h,
    ''' h, reference, h] with screen radius 2 give 2 + 4 + 2 = 8. If the reference itself is at an
    ''' end, the hole beside it counts a full diameter.
    ''' </summary>
    Private Function Total_HolesScreenLength_RelationHoles(ByVal relH As IEnumerable(Of Hole), ByVal settings As HolesPositioningSettings) As Double
        Dim total As Double = 0.0
        For i As Integer = 0 To relH.Count() - 1
            Dim relHole As Hole = relH(i)
            If (relHole Is Nothing) Then
                Continue For
            End If
            If (i = 0 OrElse i = relH.Count() - 1) Then
                total += Me.HoleScreenRadius(relHole, settings)
            Else
                total += Me.HoleScreenRadius(relHole, settings) * 2.0
            End If
        Next
        Return total
    End Function

    ''' <summary>
    ''' A relative slot counts as its own width plus the radii of its first two holes, scaled by
    ''' SlotHoleScale; plain holes use HoleScale. SlotHoles(1) needs at least two slot holes,
    ''' otherwise an IndexOutOfRangeException is thrown.
    ''' </summary>
    Private Function HoleScreenRadius(ByVal relHole As Hole, ByVal settings As HolesPositioningSettings) As Double
        Dim relativeSlot As RelativeSlotHole = TryCast(relHole, RelativeSlotHole)
        If (relativeSlot Is Nothing) Then
            Return relHole.Radius * settings.HoleScale
        End If
        Return (relativeSlot.Radius + relativeSlot.SlotHoles(0).Radius + relativeSlot.SlotHoles(1).Radius) * settings.SlotHoleScale
    End Function

    ''' <summary>
    ''' Projects the plane position to screen coordinates and gives the screen hole a radius equal
    ''' to the hole's radius times the chosen scale and the viewport scale.
    ''' </summary>
    Private Function Get_RelHoleAfterNewShape(ByVal relHole As Hole, ByVal newPos As Point3, ByVal plane As CoordinatePlane3, ByVal vp As Viewport, ByVal holeScale As Single, ByVal slotHoleScale As Single, ByVal isThisSlotHole As Boolean) As ScreenHole
        Dim screenPoint As PointF = WorldCoordinates.Project_To_Screen(newPos, plane, vp)
        If (isThisSlotHole) Then
            Return New ScreenHole(screenPoint, newPos, slotHoleScale * CSng(relHole.Radius) * vp.Scale)
        End If
        Return New ScreenHole(screenPoint, newPos, holeScale * CSng(relHole.Radius) * vp.Scale)
    End Function

    ''' <summary>
    ''' Builds the relative layout of one ring entity. Holes, and a slot as one entry at its index,
    ''' are sorted, projected into a plane through the reference point with the ring's normal, and
    ''' joined as a polyline. The reference point is then placed on the reference line along that
    ''' plane's v axis: inside the polyline where the line meets it, otherwise before the first or
    ''' after the last point. Path distances to the reference, divided by the whole path length,
    ''' become the relti positions: positive before the reference, 0 for it, negative after.
    ''' </summary>
    Private Function ObtainNewRingEntityRelations(ByVal re As RingEntity) As RingEntityRelation
        If (re.Ring Is Nothing) Then
            Return Nothing
        End If
        Dim coordinatePlane3 As New CoordinatePlane3(re.ReferencePoint, re.Ring.plane.normal)
        Dim sortedHoles As List(Of Hole) = re.Ring.Holes.SortHolesByPosition(coordinatePlane3, re.getDrillDirection(), HoleSortOrderEnum.HoleSortOrderReference.DrillHoleDirection, re.Ring.Slot)
        If (sortedHoles Is Nothing) Then
            Return Nothing
        End If
        If (re.Ring.Slot IsNot Nothing) Then
            If (re.Ring.Slot.Holes.Count < 1) Then
                Return Nothing
            End If
        ElseIf (sortedHoles.Count < 1) Then
            Return Nothing
        End If
        ' Room for one extra entry when a slot is inserted.
        Dim orderedPositions As New OrderedDictionary(sortedHoles.Count + If(re.Ring.Slot Is Nothing, 0, 1))
        For Each sortedHole As Hole In sortedHoles
            orderedPositions.Add(sortedHole, coordinatePlane3.project(sortedHole.Collar))
        Next
        If (RingEntityAccessors.IsSlotRing(re)) Then
            orderedPositions.Insert(re.Ring.Slot.Index, re.Ring.Slot, coordinatePlane3.project(re.Ring.Slot.GetAverageCollarCoordinate()))
        End If
        Dim referenceLine As New Line(re.ReferencePoint, coordinatePlane3.vVector)
        ' Cast is deferred over orderedPositions.Values, so once the reference point is inserted
        ' below, later reads of points include it.
        Dim points As IEnumerable(Of Point3) = orderedPositions.Values.Cast(Of Point3)()
        Dim componentSegments As List(Of LineSegment.ComponentSegment) = LineSegment.getComponentsWithSegments(referenceLine, New Polyline(points).Segments, 1.0E-05)
        Dim referenceIndex As Integer = -1
        Dim referencePoint As Point3
        ' When no segment is returned, the reference is projected from the last point onto the
        ' reference line. It is added after the last point when that point lies on the negative u
        ' side, otherwise before the first point.
        If (componentSegments.Count = 0) Then
            referencePoint = Line.projectPointOntoLine(points(points.Count() - 1), referenceLine)
            If ((points(points.Count() - 1) - referencePoint).norm().dotProduct(coordinatePlane3.uVector) < 0.0) Then
                orderedPositions.Add(re.ReferencePoint, referencePoint)
                referenceIndex = orderedPositions.Count - 1
            Else
                referenceIndex = 0
                orderedPositions.Insert(referenceIndex, re.ReferencePoint, referencePoint)
            End If
        Else
            ' The reference goes where the last returned segment ends: just before the point equal
            ' to that segment's second point, at that entry's Component along the reference line.
            Dim component As Double = componentSegments(componentSegments.Count - 1).Component
            referencePoint = referenceLine.getPointAt(component)
            Dim lastSecondPoint As Point3 = componentSegments(componentSegments.Count - 1).lineSegment.SecondPoint
            For i As Integer = 0 To points.Count() - 1
                If (Not Point3Extensions.EffectivelyEqualValue(lastSecondPoint, points(i), 1.0E-05)) Then
                    Continue For
                End If
                referenceIndex = i
                orderedPositions.Insert(referenceIndex, re.ReferencePoint, referencePoint)
                Exit For
            Next
        End If
        Dim relation As New RingEntityRelation()
        relation.relPos_3DModel = referencePoint
        Dim distances As New List(Of Double)()
        Dim previousPoint As Point3 = Nothing
        Dim currentPoint As Point3 = Nothing
        ' Collects the length of each polyline step, now including the reference; steps ending
        ' after the reference index are negated. Example: points A, B, reference, C with steps 3,
        ' 1 and 2 give 3, 1, -2 and a total length of 6.
        For j As Integer = 0 To points.Count() - 1
            If (previousPoint Is Nothing) Then
                previousPoint = points(j)
                Continue For
            End If
            If (currentPoint Is Nothing) Then
                currentPoint = points(j)
            End If
            If (previousPoint IsNot Nothing AndAlso currentPoint IsNot Nothing) Then
                Dim distance As Double = Point3.distanceBetween(previousPoint, currentPoint)
                If (j > referenceIndex) Then
                    distance = -1.0 * distance
                End If
                distances.Add(distance)
                previousPoint = currentPoint
                currentPoint = Nothing
            End If
        Next
        relation.holesTotalLength = distances.Sum(Function(p As Double) Math.Abs(p))
        Dim keyIndex As Integer = 0
        ' Entries before the reference get the summed steps to the reference divided by the total:
        ' A is 4/6 and B is 1/6 in the example. Slots are wrapped as RelativeSlotHole.
        For k As Integer = 0 To referenceIndex - 1
            Dim relativePosition As Double = distances.Skip(k).Take(referenceIndex - k).Sum() / relation.holesTotalLength
            Dim key As Object = orderedPositions.Keys.Cast(Of Object)()(keyIndex)
            If (TypeOf key Is Slot) Then
                key = New RelativeSlotHole(DirectCast(key, Slot))
            End If
            relation.relti.Add(New Tuple(Of Double, Hole)(relativePosition, DirectCast(key, Hole)))
            keyIndex += 1
        Next
        ' The single reference entry, with no hole, that UpdateHolePosition looks up.
        relation.relti.Add(New Tuple(Of Double, Hole)(0.0, Nothing))
        keyIndex += 1
        ' Entries after the reference get the negative summed steps from it: C is -2/6 in the
        ' example, so the first and last positions differ by 1 whenever the total is non-zero.
        For m As Integer = referenceIndex To distances.Count - 1
            Dim relativePosition As Double = distances.Skip(referenceIndex).Take(m - referenceIndex + 1).Sum() / relation.holesTotalLength
            Dim key As Object = orderedPositions.Keys.Cast(Of Object)()(keyIndex)
            If (TypeOf key Is Slot) Then
                key = New RelativeSlotHole(DirectCast(key, Slot))
            End If
            relation.relti.Add(New Tuple(Of Double, Hole)(relativePosition, DirectCast(key, Hole)))
            keyIndex += 1
        Next
        Return relation
    End Function

    Partial Private Class RelativeSlotHole
        Inherits Hole

        ''' <summary>
        ''' Holds the slot that this relative hole stands for, as returned by the Slot property.
        ''' </summary>
        Private _slot As Slot
        ''' <summary>
        ''' An array taken from slot.Holes at construction; HoleScreenRadius reads its first two
        ''' entries.
        ''' </summary>
        Private _slotHoles As Hole()

        ''' <summary>
        ''' The slot as a hole along its centre line (average collar to average toe), as wide as the
        ''' farthest of its holes' collars from its average collar.
        ''' </summary>
        Public Sub New(slot As Slot)
            MyBase.New(slot.Id, New Polyline({slot.GetAverageCollarCoordinate(), slot.GetAverageToeCoordinate()}), SlotRadius(slot))
            _slot = slot
            _slotHoles = slot.Holes.ToArray()
        End Sub

        ''' <summary>
        ''' The radius is the largest collar distance from the average collar, or 0 when the slot
        ''' has no holes or no average collar. Example: collars 1.5 and 2 away give 2.
        ''' </summary>
        Private Shared Function SlotRadius(slot As Slot) As Double
            Dim centre As Point3 = slot.GetAverageCollarCoordinate()
            If centre Is Nothing OrElse slot.Holes.Count = 0 Then Return 0
            Return slot.Holes.Max(Function(h) Point3.distanceBetween(centre, h.Collar))
        End Function

        Public ReadOnly Property Slot As Slot
            Get
                Return _slot
            End Get
        End Property

        Public ReadOnly Property SlotHoles As Hole()
            Get
                Return _slotHoles
            End Get
        End Property
    End Class

    Partial Private Class RingEntityRelation
        ''' <summary>
        ''' Length of the polyline through the holes and the reference in the entity's plane; every
        ''' relti position is divided by it.
        ''' </summary>
        Public holesTotalLength As Double

        ''' <summary>
        ''' Ordered (relative position, hole) pairs: positive entries before the reference, one (0,
        ''' Nothing) reference entry, negative entries after; slots appear as RelativeSlotHole.
        ''' </summary>
        Public relti As New List(Of Tuple(Of Double, Hole))

        ''' <summary>
        ''' Reference point in the entity's plane, on its reference line; it is projected onto the
        ''' view plane to anchor the ring line.
        ''' </summary>
        Public relPos_3DModel As Point3
    End Class

    Partial Private Class RelativeHolePosition
        Public relHole As Hole

        ''' <summary>
        ''' Mutable: the overlap pass in MoveHoles moves holes by reassigning this field.
        ''' </summary>
        Public holePos3DModel As Point3

        Public Sub New(relHole As Hole, holePos3DModel As Point3)
            Me.relHole = relHole
            Me.holePos3DModel = holePos3DModel
        End Sub
    End Class

End Class
