' Drag-step handlers that turn a mouse location into an edit of a hole, charge, primer, slot or
' drill range on the current ring. Each one maps the cursor to 2D model coordinates through
' _renderer, takes the offset from the drag start _start, and applies it to the world point
' _startWorld or to a saved object such as _originalRegion. None of them reassigns that drag-start
' state, so every step is computed from the start of the drag rather than from the previous step.
' Results go back through _ringEntity, its Ring and the RingSet generators.
Option Strict On
Option Explicit On
Imports Aegis.Extensions
Imports Aegis.My.Resources
Imports UUBase.Common.Core
Imports UUBase.Common
Imports UUBase.RingGeneration
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Math
Imports UUBase

Partial Public Class HoleLayoutControl
    Inherits StopeSectionControl2

    ''' <summary>
    ''' Set to True by DragPrimer only when a move is actually applied to the primer.
    ''' </summary>
    Private _dragStepPending As Boolean

    Private Function DragHoleMiddle(ByVal location As Point) As Hole
        Dim hole As Hole
        Dim point As PointF = _renderer.screenTo2DModel(location.X, location.Y)
        Dim plane As Plane3 = _ringEntity.Ring.plane
        ' Holding Control keeps the hole's original length: the new hole is cut back or extended
        ' along its new direction to _selectedHole.length.
        If ModifierKeys = System.Windows.Forms.Keys.Control Then
            Me.Cursor = Cursors.Cross
            Dim hole2 As Hole = RedrillMovedHole(_ringEntity, _selectedHole, location, _start, _startWorld)
            ' RedrillMovedHole returns Nothing when its guards fail or when DrillHole gives no
            ' hole, so the toe is only trimmed when a hole exists.
            If hole2 IsNot Nothing Then
                hole2.Toe = New Line(hole2.Collar, hole2.Toe).getPointAt(_selectedHole.length)
            End If
            hole = hole2
        Else
            hole = RedrillMovedHole(_ringEntity, _selectedHole, location, _start, _startWorld)
        End If
        Return hole
    End Function

    ''' <summary>
    ''' Builds a replacement for draggedHole whose toe end stays fixed while its collar side follows
    ''' the drag, pivoting through the pivoting region. Note that the guard checks the SelectedHole
    ''' property rather than draggedHole.
    ''' </summary>
    Private Function RedrillMovedHole(ByVal entity As RingEntity, ByVal draggedHole As Hole, ByVal location As Point, ByVal dragStart As PointF, ByVal dragStartWorld As Point3) As Hole
        If entity Is Nothing Then Return Nothing
        If SelectedHole Is Nothing Then Return Nothing
        If dragStartWorld Is Nothing Then Return Nothing
        ' The offset is measured from the drag start (_start), not the previous mouse event, so each
        ' move applies the total drag to the start point _startWorld.
        Dim val As VectorF = VectorF.FromDifferenceOf(_renderer.screenTo2DModel(location.X, location.Y), dragStart)
        Dim plane As Plane3 = entity.Ring.plane
        ' The drag-start world point is taken to 2D, offset by the drag, converted back to world
        ' and projected onto the ring plane.
        Dim point2 As PointF = _renderer.To2d(dragStartWorld)
        Dim movedPoint As Point3 = plane.project(_renderer.Model2DToWorld(point2 + val))
        Dim pivotingRegion As PivotingRegion2 = entity.PivotingRegion
        ' The line runs from the moved point to the hole's toe projected onto the plane, so the
        ' hole swings about its toe end.
        Dim dragLine As New Line(movedPoint, plane.project(draggedHole.Toe))
        Dim point As Point3 = pivotingRegion.FindNearestPivot(dragLine)
        ' In Auto mode, when the nearest pivot is more than 1e-5 off the drag line, the pivot is
        ' refined iteratively instead of being taken directly.
        If pivotingRegion.PivotRegionType = PivotingRegion2.TypeOfPivotRegion.Auto AndAlso Line.getDistance(point, dragLine) > 0.00001 Then
            Dim point4 As Point3
            ' The search starts from the hole's stored pivot, or from the nearest pivot to its
            ' current collar-toe line when none is stored.
            point4 = If(draggedHole.PivotPoint Is Nothing, pivotingRegion.FindNearestPivot(New Line(draggedHole.Collar, draggedHole.Toe)), draggedHole.PivotPoint)
            Dim vector As Vector3 = (movedPoint - point4).norm()
            point = pivotingRegion.FindNearestPivot(New Line(point4 + 0.01 * vector, draggedHole.Toe))
            Dim i As Integer = 1
            ' Each pass steps 0.01 from the last pivot toward the moved point and looks up the
            ' nearest pivot again. It stops once two passes agree within 1e-5, or after 199
            ' refinements.
            While Point3.distanceBetween(point4, point) > 0.00001 And i < 200
                point4 = point
                vector = (movedPoint - point4).norm()
                point = pivotingRegion.FindNearestPivot(New Line(point4 + 0.01 * vector, draggedHole.Toe))
                i += 1
            End While
        End If
        ' The redrilled hole goes through the chosen pivot in the direction of the drag line.
        dragLine = New Line(point, dragLine.Direction)
        ' A pivot is added to the ring's list only once, judged by Contains on Point3.
        If Not entity.Ring.PivotPoints.Contains(point) Then
            entity.Ring.PivotPoints.Add(point)
        End If
        ' Drift segments from the pivoting region's placement boundary are passed only when the
        ' region is used as the drift. Length is capped by the drill's maximum hole length.
        Dim hole As Hole = entity.RingSet.RingGenerator.DrillHole(dragLine, draggedHole.Radius, plane, entity.RingSet.Drill.MaximumHoleLength, entity.DrillingParameters, If(entity.UsePivotingRegionAsDrift, entity.PivotingRegion.PlacementBoundary(entity.getPlane()).GetSegments(), Nothing))
        If (hole IsNot Nothing) Then hole.PivotPoint = Nothing
        Return hole
    End Function

    ''' <summary>
    ''' With Control held, the pivot is dragged while keeping direction and Nothing is returned.
    ''' Otherwise the result of DragHolePivot is returned.
    ''' </summary>
    Private Function DragSelectedHolePivot(ByVal location As Point) As Hole
        If ModifierKeys = System.Windows.Forms.Keys.Control Then
            Me.Cursor = Cursors.Cross
            DragHolePivotKeepingDirection(_ringEntity, _selectedHole, location, _start, _startWorld)
            Return Nothing
        End If
        Return DragHolePivot(_ringEntity, _selectedHole, location, _start)
    End Function

    ''' <summary>
    ''' Projects the dragged world point onto the hole polyline and uses its distance along the
    ''' polyline as the new collar. When that value is invalid, TryGetValidCollar's alternative is
    ''' used instead. A NaN alternative leaves the charge untouched.
    ''' </summary>
    Private Sub DragChargeCollar(ByVal location As Point)
        Dim val As VectorF = VectorF.FromDifferenceOf(_renderer.screenTo2DModel(location.X, location.Y), _start)
        Dim point3 As Point3 = _startWorld + _renderer.Model2DToWorld(val)
        Dim point4 As Point3 = _selectedCharge.Hole.Polyline.getProjectedPointOf(point3)
        Dim newCollar As Double = _selectedCharge.Hole.Polyline.getProjectionComponent(point4)
        Dim alternativeCollar As Double = 0
        If Not _selectedCharge.TryGetValidCollar(newCollar, alternativeCollar, 0.001, 0, 0, 0.00001) Then
            If Double.IsNaN(alternativeCollar) Then Return
            newCollar = alternativeCollar
        End If
        _selectedCharge.UpdateCollar(newCollar)
    End Sub

    ''' <summary>
    ''' Mirror of DragChargeCollar for the toe. It uses TryGetValidToe, and a NaN alternative skips
    ''' the update.
    ''' </summary>
    Private Sub DragChargeToe(ByVal location As Point)
        Dim val As VectorF = VectorF.FromDifferenceOf(_renderer.screenTo2DModel(location.X, location.Y), _start)
        Dim point3 As Point3 = _startWorld + _renderer.Model2DToWorld(val)
        Dim point4 As Point3 = _selectedCharge.Hole.Polyline.getProjectedPointOf(point3)
        Dim newToe As Double = _selectedCharge.Hole.Polyline.getProjectionComponent(point4)
        Dim alternativeToe As Double = 0
        If Not _selectedCharge.TryGetValidToe(newToe, alternativeToe, 0.001, 0, 0) Then
            If Double.IsNaN(alternativeToe) Then Return
            newToe = alternativeToe
        End If
        _selectedCharge.UpdateToe(newToe)
    End Sub

    Private Sub DragPrimer(ByVal location As Point)
        If _startWorld Is Nothing OrElse _holePoint Is Nothing OrElse _holePoint.Charge Is Nothing OrElse _holePoint.Charge.Hole Is Nothing Then Return
        Dim val As VectorF = VectorF.FromDifferenceOf(_renderer.screenTo2DModel(location.X, location.Y), _start)
        Dim point3 As Point3 = _startWorld + _renderer.Model2DToWorld(val)
        Dim point4 As Point3 = _holePoint.Charge.chargePolyline.getProjectedPointOf(point3)
        ' The position is measured back from the end of the charge polyline. For example, length
        ' 10 with projection 3 gives 7, which the next line clamps to the range 0 to the charge
        ' length; a charge length of 6 therefore gives 6.
        Dim primerPosition As Double = _holePoint.Charge.chargePolyline.Length - _holePoint.Charge.chargePolyline.getProjectionComponent(point4)
        primerPosition = System.Math.Max(0, System.Math.Min(primerPosition, _holePoint.Charge.length))
        ' Small moves under 0.25 are ignored unless this primer is _selectedPrimer, so the primer does not
        ' jitter at drag start.
        If _holePoint Is _selectedPrimer OrElse System.Math.Abs(_holePoint.relativePosition - primerPosition) > 0.25 Then
            _dragStepPending = True
            _holePoint.relativePosition = primerPosition
            SelectedPrimer = _holePoint
            _ringEntity.PrimersManuallyChanged()
            ' The annotation shows the hole-axis distance from the charge toe back to the primer.
            showMouseAnnotation(LengthToString(_holePoint.Charge.Hole.getProjectionComponent(_holePoint.Charge.toe) - _holePoint.relativePosition))
        End If
    End Sub

    ''' <summary>
    ''' Clamps the collar distance along deckLine so the deck keeps at least MinChargeLength (plus
    ''' 1e-6) before its own toe, and does not pass the toe of the next deck (deckIndex + 1). For
    ''' example, toe 8 and minimum 2 cap it just under 6; a next-deck toe at 3 raises a request of 1
    ''' to 3.
    ''' </summary>
    Private Sub SetSlotDeckCollar(ByVal distance As Double, ByVal deckLine As Line, ByVal deckIndex As Integer)
        distance = System.Math.Min(distance, deckLine.getProjectionComponentOf(_selectedSlotDeck.Toe) - _ringEntity.SlotParameters.MinChargeLength - 0.000001)
        If (_ringEntity.Ring.Slot.Decks.Count > deckIndex + 1) Then
            distance = System.Math.Max(distance, deckLine.getProjectionComponentOf(_ringEntity.Ring.Slot.Decks(deckIndex + 1).Toe))
        End If
        ' The stored parameter is the negated signed distance of the clamped point from the slot's
        ' coordinate plane.
        _selectedSlotDeck.CollarParameter = -_ringEntity.Ring.Slot.Coordinates.signedDistanceTo(deckLine.getPointAt(distance))
    End Sub

    ''' <summary>
    ''' Mirror of SetSlotDeckCollar. The toe stays at least MinChargeLength (plus 1e-6) beyond the
    ''' collar, and does not pass the collar of the previous deck (deckIndex - 1).
    ''' </summary>
    Private Sub SetSlotDeckToe(ByVal distance As Double, ByVal deckLine As Line, ByVal deckIndex As Integer)
        distance = System.Math.Max(distance, deckLine.getProjectionComponentOf(_selectedSlotDeck.Collar) + _ringEntity.SlotParameters.MinChargeLength + 0.000001)
        If (deckIndex > 0) Then
            distance = System.Math.Min(distance, deckLine.getProjectionComponentOf(_ringEntity.Ring.Slot.Decks(deckIndex - 1).Collar))
        End If
        _selectedSlotDeck.ToeParameter = -_ringEntity.Ring.Slot.Coordinates.signedDistanceTo(deckLine.getPointAt(distance))
    End Sub


    Private Sub DragSlotToeToLength(ByVal action As ActionType, ByVal location As Point)
        ' Because Or does not short-circuit, the slot's ContainsLockedHoles is evaluated for any
        ' action.
        If Not (action = HoleLayoutControl.ActionType.DraggingSlotToe) Or _ringEntity.Ring.Slot.ContainsLockedHoles Then Return
        Try
            Dim cursorModelPoint As System.Drawing.PointF = _renderer.screenTo2DModel(location.X, location.Y)
            Dim val As VectorF = VectorF.FromDifferenceOf(cursorModelPoint, _start)
            Dim plane As Plane3 = _ringEntity.Ring.plane
            Dim point3 As Point3 = plane.project(_renderer.Model2DToWorld(cursorModelPoint))
            Dim line As New Line(_startWorld, point3)
            Dim coords As CoordinatePlane3 = Nothing
            Dim positiveComponents As SortedSet(Of Double) = Nothing
            If _ringEntity.UsePivotingRegionAsDrift Then
                ' Intersection parameters along the line from the drag start to the cursor are
                ' taken against the drift boundary or, otherwise, against the void segments of a
                ' freshly generated slice.
                positiveComponents = LineSegment.getPositiveComponents(line, _ringEntity.PivotingRegion.PlacementBoundary(plane).GetSegments(), False, 0.00001)
            Else
                _ringEntity.RingSet.RingGenerator.GenerateSlice(plane)
                positiveComponents = LineSegment.getPositiveComponents(line, _ringEntity.RingSet.RingGenerator.VoidSegments, False, 0.00001)
            End If
            If positiveComponents Is Nothing OrElse positiveComponents.Count <= 0 Then
                _ringEntity.ErrorData = New UUBase.RingGeneration.DrillingException(UI_Strings.str_No_void_components_found)
                Return
            End If
            ' The smallest positive parameter is the first boundary crossing, and the hole length
            ' is the distance from the cursor back to it.
            Dim point As Point3 = line.getPointAt(positiveComponents(0))
            Dim slotHoleLength As Double = point3.distanceTo(point)
            ' The frame's first axis lies in the ring plane, perpendicular to the drag direction.
            Dim vector As Vector3 = line.Direction.crossProduct(plane.normal).norm()
            coords = New UUBase.Common.Math.Geometry.CoordinatePlane3(_startWorld, vector, plane.normal)
            Dim slot As New Slot(coords, _ringEntity.SlotParameters.SlotPattern.Id) With {
                .Boundary = _ringEntity.SlotParameters.SlotPattern.Boundary
            }
            ' The new slot replaces the ring's slot only when drilling succeeds, and it keeps the
            ' old slot index.
            If _ringSet.SlotModule.DrillSlotHolesToLength(slot, slotHoleLength, _ringEntity.SlotParameters, _ringEntity.Azimuth, If(_ringEntity.PivotingRegionIsManual, _ringEntity.PivotingRegion, Nothing), _ringEntity.UsePivotingRegionAsDrift, True) Then
                slot.Index = _ringEntity.Ring.Slot.Index
                _ringEntity.Ring.Slot = slot
                If Not String.IsNullOrEmpty(slot.ErrorData) Then
                    _ringEntity.ErrorData = New UUBase.RingGeneration.DrillingException(slot.ErrorData)
                End If
                _ringEntity.SlotManuallyChanged()
            End If
        Catch ex As UUBase.RingGeneration.DrillingException
        End Try
    End Sub

    Private Sub DragSlot(ByVal action As ActionType, ByVal location As Point)
        If Not (action = HoleLayoutControl.ActionType.DraggingSlotCollar OrElse action = ActionType.DraggingSlotToe) Or _ringEntity.Ring.Slot.ContainsLockedHoles Then Return
        Try
            Dim val As UUBase.Common.Math.Geometry.VectorF = UUBase.Common.Math.Geometry.VectorF.FromDifferenceOf(_renderer.screenTo2DModel(location.X, location.Y), _start)
            Dim plane As Plane3 = _ringEntity.Ring.plane
            Dim point3 As Point3 = plane.project(_renderer.Model2DToWorld(_start + val))
            ' The line runs from the dragged point back to the drag start.
            Dim line As New Line(point3, _startWorld)
            Dim coords As CoordinatePlane3 = Nothing
            Dim pivotingRegion As PivotingRegion2 = _ringEntity.PivotingRegion
            If Not (pivotingRegion Is Nothing) Then
                If (action = ActionType.DraggingSlotCollar) Then
                    ' For a collar drag, the slot frame starts at the pivot nearest the drag line.
                    ' For a toe drag, it starts at _startWorld. Both use the flipped plane normal.
                    Dim point As Point3 = pivotingRegion.FindNearestPivot(line)
                    Dim vector As Vector3 = line.Direction.crossProduct((-1 * plane.normal)).norm()
                    coords = New UUBase.Common.Math.Geometry.CoordinatePlane3(point, vector, (-1 * plane.normal))
                Else
                    Dim vector2 As Vector3 = line.Direction.crossProduct(plane.normal).norm()
                    coords = New UUBase.Common.Math.Geometry.CoordinatePlane3(_startWorld, vector2, (-1 * plane.normal))
                End If
                Dim slot As New Slot(coords, _ringEntity.SlotParameters.SlotPattern.Id) With {
                    .Boundary = _ringEntity.SlotParameters.SlotPattern.Boundary
                }
                ' The last argument is False when there is no global theme.
                If _ringSet.SlotModule.DrillSlotHoles(slot, _ringEntity.SlotParameters, _ringEntity.Azimuth, If(_ringEntity.PivotingRegionIsManual, _ringEntity.PivotingRegion, Nothing), _ringEntity.UsePivotingRegionAsDrift, If(_global?.Theme IsNot Nothing, _global.Theme.IgnoreDrillRegionForSlotPlacement, False)) Then
                    slot.Index = _ringEntity.Ring.Slot.Index
                    _ringEntity.Ring.Slot = slot
                    If Not String.IsNullOrEmpty(slot.ErrorData) Then
                        _ringEntity.ErrorData = New UUBase.RingGeneration.DrillingException(slot.ErrorData)
                    End If
                    _ringEntity.SlotManuallyChanged()
                End If
            Else
                ' Without a pivoting region, the user is told and the drag is cancelled by
                ' resetting CurrentAction.
                MessageBox.Show(UI_Strings.str_The_pivoting_region_is_unavailable, UI_Strings.str_Aegis_Move_Slot)
                CurrentAction = ActionType.None
                Return
            End If
        Catch ex As UUBase.RingGeneration.DrillingException
        End Try
    End Sub


    Private Sub DragDrillRange(ByVal action As ActionType, ByVal location As Point)
        If action = ActionType.DraggingDrillRange OrElse action = ActionType.DraggingDrillRangeControlPoint Then
            Dim val As VectorF = VectorF.FromDifferenceOf(_renderer.screenTo2DModel(location.X, location.Y), _start)
            Dim worldOffset As Vector3 = _renderer.Model2DToWorld(val)
            If action = ActionType.DraggingDrillRange Then
                ' The delta is applied to the region saved at drag start (_originalRegion), not the current
                ' one, so moves do not accumulate.
                _ringEntity.PivotingRegion = _originalRegion.Translate(worldOffset)
            Else
                ' Only the control point at _indexOfGlyph moves, by the total drag offset from the
                ' saved region.
                _ringEntity.PivotingRegion = _originalRegion.MoveControlPoint(_indexOfGlyph, worldOffset)
            End If
            ' The ring is redrilled after every step so its holes follow the new region.
            _ringSet.ReDrill(_ringEntity, Nothing, True, False)
        End If
    End Sub

End Class
