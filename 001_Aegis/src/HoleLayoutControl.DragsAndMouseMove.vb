' Turns mouse movement over the hole layout view into either live edits of the current ring or
' hover highlighting. OnMouseMove is the single entry point: while CurrentAction names a drag, it
' sends the pointer to the matching drag routine, which changes the ring entity's parameters,
' holes, charges or slot, then redrills or reloads and refreshes. With no drag active, it updates
' the hot object, hot glyph and hot polygon instead. The routines share _renderer for screen,
' model and world conversions and hit tests, _ringEntity and _ringSet as the edited data, and the
' flags _mouseDown and _dragStepPending. StartHandleDrag picks which handle drag a later move will
' perform.
Imports Aegis.Extensions
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry

Partial Public Class HoleLayoutControl
    Inherits StopeSectionControl2


#Region "Draggings"


    ''' <summary>
    ''' Sets DrillingParameters.Rotation from the pointer and then redrills the ring. With a target
    ''' line, the rotation is the signed angle at the origin between the target line point and the
    ''' pointer. Without one, it is the screen angle from the middle of the pivoting region to the
    ''' pointer.
    ''' </summary>
    Private Sub DragDrillDirection(lLocation As Point)
        Dim lModelLocation As PointF = _renderer.screenTo2DModel(lLocation.X, lLocation.Y)
        If _ringSet.TargetLine IsNot Nothing Then
            Dim lWorldLocation As Point3 = _renderer.Model2DToWorld(lModelLocation)
            ' The angle is measured at the offset line point when the ring set has an offset line,
            ' and at the offset reference point otherwise.
            Dim lOrigin As Point3 = If(_ringEntity?.RingSet?.OffsetLine IsNot Nothing, _ringEntity.GetOffsetLinePoint, _ringEntity.OffsetReferencePoint)
            Dim lMouseDirection As Vector3 = (lWorldLocation - lOrigin).norm
            Dim lTargetDirection As Vector3 = (_ringEntity.GetTargetLinePoint - lOrigin).norm
            ' Acos of the dot product of two unit vectors gives an unsigned angle in 0..π.
            Dim lAngle As Double = Math.Acos(lMouseDirection.dotProduct(lTargetDirection))
            ' The sign comes from which side of the ring plane normal the cross product falls on,
            ' so the rotation spans -π..π. For example, a pointer at right angles to the target on
            ' the negative side gives -π/2.
            If lTargetDirection.crossProduct(lMouseDirection).dotProduct(_ringEntity.Ring.plane.normal) < 0 Then lAngle *= -1
            _ringEntity.DrillingParameters.Rotation = lAngle
            ' The offset is derived from the offset line, so it must be recomputed after the
            ' rotation changes.
            If _ringEntity.RingSet.OffsetLine IsNot Nothing AndAlso _ringEntity.DrillingParameters.UseOffsetLine Then
                _ringEntity.ComputeOffsetFromLine()
            End If
        Else
            Dim lVector As Vector3 = _ringEntity.getDrillDirection
            Dim lExtrema As Tuple(Of Point3, Point3) = _ringEntity.PivotingRegion.FindExtremePoints(lVector)
            ' If the region has no extreme points along the drill direction, the rotation is left
            ' unchanged, but the annotation and the redrill below still run.
            If lExtrema IsNot Nothing Then
                Dim lMiddle As PointF = _renderer.To2d(If(_ringEntity?.RingSet?.OffsetLine IsNot Nothing, _ringEntity.GetOffsetLinePoint, Point3.midpoint(lExtrema.Item1, lExtrema.Item2)))
                ' When UseInterval is set, the offset reference point replaces both the offset
                ' line point and the midpoint as the pivot of the drag.
                If _ringEntity.DrillingParameters.UseInterval Then lMiddle = _renderer.To2d(_ringEntity.OffsetReferencePoint)
                Dim lDragVector As VectorF = VectorF.FromDifferenceOf(lModelLocation, lMiddle)
                ' Uphole rings add π, so the drill points away from the pointer rather than
                ' towards it.
                _ringEntity.DrillingParameters.Rotation = If(_ringEntity.Downholes, lDragVector.Angle, lDragVector.Angle + Math.PI)
            End If
        End If
        showMouseAnnotation(String.Format(My.Resources.UI_Strings.str_Relative_Rotation, Environment.NewLine, _ringEntity.DrillingParameters.RotationDegrees))
        _ringSet.ReDrill(_ringEntity, Nothing, True, False)
    End Sub

    ''' <summary>
    ''' Moves one edge of the drilling interval to the pointer. The interval is centred on
    ''' IntervalOffset and spans IntervalWidth along the reference line direction. Without Control
    ''' held, the dragged edge follows the pointer and the other edge stays put. With Control held,
    ''' the width is kept and the whole interval shifts by half the correction.
    ''' </summary>
    Private Sub DragReferenceLineOffset(lAction As ActionType, lLocation As Point)
        If lAction = ActionType.DraggingLeftReferenceLineOffset OrElse lAction = ActionType.DraggingRightReferenceLineOffset Then
            Dim lMouseVector As Vector3 = _renderer.Model2DToWorld(_renderer.screenTo2DModel(lLocation.X, lLocation.Y)) - _ringEntity.ReferencePoint
            Dim lRefLineDirection As Vector3 = _ringEntity.getDrillDirection.crossProduct(_ringEntity.getPlane.normal)
            ' Signed distance of the pointer from the reference point, measured along the
            ' reference line.
            Dim lMouseWidth As Double = lMouseVector.dotProduct(lRefLineDirection)
            If lAction = ActionType.DraggingLeftReferenceLineOffset Then
                ' The left edge lies at offset - width/2. Example: with offset 0 and width 4, the
                ' left edge is at -2; a pointer at -3 gives correction -1, width 5 and offset
                ' -0.5, so the edges become -3 and 2 and the right edge is unchanged.
                Dim lCorrection As Double = lMouseWidth - (_ringEntity.DrillingParameters.IntervalOffset - _ringEntity.DrillingParameters.IntervalWidth / 2)
                If ModifierKeys <> Keys.Control Then
                    _ringEntity.DrillingParameters.IntervalWidth -= lCorrection
                    ' A negative width means the dragged edge has crossed the other one. The width
                    ' is made positive and the drag switches to the opposite edge, so later moves
                    ' keep tracking the edge under the pointer.
                    If _ringEntity.DrillingParameters.IntervalWidth < 0 Then
                        _ringEntity.DrillingParameters.IntervalWidth *= -1
                        CurrentAction = ActionType.DraggingRightReferenceLineOffset
                    End If
                End If
                _ringEntity.DrillingParameters.IntervalOffset += lCorrection / 2
            Else
                ' The right edge lies at offset + width/2, so the width grows by the correction
                ' itself rather than shrinking.
                Dim lCorrection As Double = lMouseWidth - (_ringEntity.DrillingParameters.IntervalOffset + _ringEntity.DrillingParameters.IntervalWidth / 2)
                If ModifierKeys <> Keys.Control Then
                    _ringEntity.DrillingParameters.IntervalWidth += lCorrection
                    If _ringEntity.DrillingParameters.IntervalWidth < 0 Then
                        _ringEntity.DrillingParameters.IntervalWidth *= -1
                        CurrentAction = ActionType.DraggingLeftReferenceLineOffset
                    End If
                End If
                _ringEntity.DrillingParameters.IntervalOffset += lCorrection / 2
            End If
            _ringSet.ReDrill(_ringEntity, Nothing, True, False)
            showMouseAnnotation(LengthToString(_ringEntity.DrillingParameters.IntervalWidth))
        End If
    End Sub

    ''' <summary>
    ''' Sets the minimum or maximum sweep angle from the pointer. The angle is measured at one
    ''' extreme point of the pivoting region along the drill direction, relative to that direction
    ''' and signed by the ring plane normal.
    ''' </summary>
    Private Sub DragSweepAngle(lAction As ActionType, lLocation As Point)
        If lAction = ActionType.DraggingLeftSweepAngle OrElse lAction = ActionType.DraggingRightSweepAngle Then
            Dim lDrillDirection As Vector3 = _ringEntity.getDrillDirection
            Dim lExt As Tuple(Of Point3, Point3) = _ringEntity.PivotingRegion.FindExtremePoints(lDrillDirection)
            ' The end used depends on both the side being dragged and whether the drill direction
            ' points upward (z > 0), so each handle stays on its own end when the drill is
            ' flipped.
            Dim lPoint As Point3 = If((CurrentAction = ActionType.DraggingLeftSweepAngle) Xor (lDrillDirection.z > 0), lExt.Item1, lExt.Item2)
            Dim lDragVector As Vector3 = (_renderer.Model2DToWorld(_renderer.screenTo2DModel(lLocation.X, lLocation.Y)) - lPoint).norm
            Dim lAngle As Double = Math.Acos(lDrillDirection.dotProduct(lDragVector))
            If lDrillDirection.crossProduct(lDragVector).dotProduct(_ringEntity.Ring.plane.normal) < 0 Then lAngle *= -1

            ' Acos can yield NaN, for example when a dot product falls outside [-1, 1]. The move
            ' is then dropped without changing anything or redrilling.
            If Double.IsNaN(lAngle) OrElse Double.IsInfinity(lAngle) Then Exit Sub

            If lAction = ActionType.DraggingLeftSweepAngle Then
                ' A left-side angle beyond +π/2 is wrapped to its negative equivalent before
                ' clamping. For example, 3π/4 becomes -5π/4, which clamps to -π, while a small
                ' positive angle clamps to 0.
                If (lAngle > 0 And lAngle > Math.PI / 2) Then
                    lAngle -= Math.PI * 2
                End If

                ' MinAngle is kept within [-π, 0].
                _ringEntity.DrillingParameters.MinAngle = Math.Min(0, Math.Max(-Math.PI, lAngle))

                showMouseAnnotation(String.Format(My.Resources.UI_Strings.str_Min_Sweep_Angle, Environment.NewLine, (_ringEntity.DrillingParameters.MinAngle / Math.PI) * 180))
            Else
                ' Mirror of the left side: angles below -π/2 wrap upward, and MaxAngle is kept
                ' within [0, π].
                If (lAngle < 0 And lAngle < -Math.PI / 2) Then
                    lAngle += Math.PI * 2
                End If
                _ringEntity.DrillingParameters.MaxAngle = Math.Max(0, Math.Min(lAngle, Math.PI))

                showMouseAnnotation(String.Format(My.Resources.UI_Strings.str_Max_Sweep_Angle, Environment.NewLine, (_ringEntity.DrillingParameters.MaxAngle / Math.PI) * 180))
            End If
            _ringSet.ReDrill(_ringEntity, Nothing, True, False)
        End If
    End Sub

    ''' <summary>
    ''' Hit-tests the pointer for the current selection mode and records the hovered item both in
    ''' the control's hot fields and in the renderer. It refreshes only when the hovered item
    ''' changes, so plain hovering does not redraw on every move.
    ''' </summary>
    Private Sub UpdateHotObject(lSelectionType As SelectionType, lLocation As Point)
        Select Case lSelectionType
            Case SelectionType.Holes
                ' In hole mode, the slot takes priority over holes; becoming hot clears the
                ' renderer's hot hole so only one item is highlighted.
                If _renderer.PointInSlot(lLocation.X, lLocation.Y) Then
                    If Not _renderer.SlotHot Then
                        _renderer.SlotHot = True
                        _renderer.HotHole = Nothing
                        HotObject = _selectedRing.Ring.Slot
                        Refresh()
                    End If
                Else
                    If _renderer.SlotHot Then
                        _renderer.SlotHot = False
                        Refresh()
                    End If
                    Dim lHole As UUBase.Common.Core.Hole = _renderer.GetHoleNearest(lLocation.X, lLocation.Y)
                    If hotHole IsNot lHole Then
                        hotHole = lHole
                        HotObject = hotHole
                        _renderer.HotHole = hotHole
                        Refresh()
                    End If
                End If
            Case SelectionType.Charges
                ' In charge mode, a slot deck under the pointer takes priority over the nearest
                ' charge.
                Dim lSlotHot As UUBase.Common.Core.SlotDeck = _renderer.GetDeckContaining(lLocation.X, lLocation.Y)
                If lSlotHot IsNot Nothing Then
                    If _renderer.HotDeck IsNot lSlotHot Then
                        _renderer.HotDeck = lSlotHot
                        HotObject = lSlotHot
                        Refresh()
                    End If
                Else
                    If _renderer.HotDeck IsNot Nothing Then
                        _renderer.HotDeck = Nothing
                        Refresh()
                    End If
                    _renderer.HotHole = Nothing
                    Dim lCharge As UUBase.Common.Core.Charge = _renderer.GetChargeNearest(lLocation.X, lLocation.Y)
                    If hotCharge IsNot lCharge Then
                        hotCharge = lCharge
                        HotObject = lCharge
                        _renderer.HotCharge = hotCharge
                        Refresh()
                    End If
                End If
            Case SelectionType.Primers
                ' In primer mode, hole and charge highlights are cleared so only the primer shows
                ' as hot.
                _renderer.HotHole = Nothing
                _renderer.HotCharge = Nothing
                Dim lHotPrimer As UUBase.Common.Core.PrimingPoint = _renderer.GetPrimerNearest(lLocation.X, lLocation.Y)
                If hotPrimer IsNot lHotPrimer Then
                    hotPrimer = lHotPrimer
                    HotObject = hotPrimer
                    _renderer.HotPrimer = hotPrimer
                    Refresh()
                End If
        End Select
    End Sub


    ''' <summary>
    ''' Returns the glyph closest to the pointer within 10 screen pixels, or Nothing if none is that
    ''' close or the array is empty. Example: at viewport scale 2 the threshold is 5 model units.
    ''' </summary>
    Private Function GetNearestGlyph(lLocation As Point,
                    lItems() As Tuple(Of PointF, Color, Object)) As Tuple(Of PointF, Color, Object)
        Dim p2Selected As PointF = _renderer.screenTo2DModel(lLocation.X, lLocation.Y)
        Dim lHotThreshold As Double = 10 / _viewport.Scale
        Dim lSelected As Tuple(Of PointF, Color, Object) = Nothing

        For Each glyph As Tuple(Of PointF, Color, Object) In lItems
            Dim lDistance As Single = VectorF.FromDifferenceOf(p2Selected, glyph.Item1).Length
            ' Each match lowers the threshold to its own distance, so the glyph that remains is
            ' the closest one. Every match also sets the move cursor.
            If lDistance < lHotThreshold Then
                lHotThreshold = lDistance
                lSelected = glyph
                Cursor = Cursors.SizeAll
            End If
        Next
        Return lSelected
    End Function


#End Region

    ''' <summary>
    ''' Highlights the pivoting region's placement boundary while the pointer is inside it. This
    ''' applies only when the region was set manually and Dump is 0; otherwise the highlight is left
    ''' as it is.
    ''' </summary>
    Private Sub UpdateHotPolygon(lLocation As Point)
        If _ringEntity IsNot Nothing AndAlso _ringEntity.PivotingRegionIsManual AndAlso _ringEntity.Dump = 0 Then
            Dim r2Model As PathF = Nothing
            If _ringEntity.PivotingRegion IsNot Nothing Then
                ' The boundary points are converted to 2D and reversed before the path is built.
                r2Model = New PathF(Enumerable.Reverse(_renderer.To2d(_ringEntity.PivotingRegion.PlacementBoundary.points)))
            End If
            Dim lHotLoc As PointF = _renderer.screenTo2DModel(lLocation.X, lLocation.Y)
            If r2Model IsNot Nothing AndAlso r2Model.ContainsPoint(lHotLoc) Then
                _renderer.HotPolygon = r2Model
                Cursor = Cursors.SizeAll
                Refresh()
            ElseIf _renderer.HotPolygon IsNot Nothing Then
                _renderer.HotPolygon = Nothing
                Refresh()
            End If
        End If
    End Sub

#Region "Mouse Move"

    ''' <summary>
    ''' Dispatches on CurrentAction. Every drag branch exits after handling the move, except a
    ''' DraggingView move where DragView returns False and a drill range drag on a ring with locked
    ''' holes; those fall through to the hover handling at the end.
    ''' </summary>
    Protected Overrides Sub OnMouseMove(e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseMove(e)
        If _renderer Is Nothing OrElse _viewport Is Nothing Then Exit Sub

        ' During any action, moves are ignored until the pointer is more than 4 pixels from the
        ' drag start, which is mapped back to the screen through the original viewport. Once
        ' passed, _mouseDown stays True, so a plain click does not make a tiny edit.
        If CurrentAction <> ActionType.None Then
            If _originalViewport IsNot Nothing Then
                Dim lDrag As VectorF = VectorF.FromDifferenceOf(_originalViewport.Model2DToScreen(_start), e.Location)
                If lDrag.Length > 4 Then _mouseDown = True
            End If
            If Not _mouseDown Then Exit Sub
        End If

        If CurrentAction = ActionType.DraggingView Then
            If DragView(e.Location) Then Exit Sub
        ElseIf (CurrentAction = ActionType.DraggingHoleEnd OrElse CurrentAction = ActionType.DraggingHolePivot OrElse CurrentAction = ActionType.DraggingHoleMiddle) AndAlso _selectedHole IsNot Nothing Then
            ' _dragStepPending is set before the work, so every later move returns here at once while it
            ' stays True.
            If _dragStepPending Then Exit Sub
            _dragStepPending = True
            Try
                Dim hTemp As UUBase.Common.Core.Hole = Nothing
                If CurrentAction = ActionType.DraggingHoleEnd Then
                    hTemp = DragHoleEnd(e.Location)
                ElseIf CurrentAction = ActionType.DraggingHolePivot Then
                    hTemp = DragSelectedHolePivot(e.Location)
                ElseIf CurrentAction = ActionType.DraggingHoleMiddle Then
                    hTemp = DragHoleMiddle(e.Location)
                End If
                ' Only a non-empty result is applied. The toe goes through
                ' UpdateToeAndAdjustCharges so charges follow it, then the hole is reloaded,
                ' marked as manually changed, and pivots no longer used are removed.
                If hTemp IsNot Nothing AndAlso hTemp.length > 0 Then
                    _selectedHole.Breakthrough = hTemp.Breakthrough
                    _selectedHole.Collar = hTemp.Collar
                    _selectedHole.PivotPoint = hTemp.PivotPoint
                    _selectedHole.UpdateToeAndAdjustCharges(hTemp.Toe)
                    _selectedHole.ConditionalReload(_ringSet, _ringEntity)
                    _ringEntity.HolesManuallyChanged(New UUBase.Common.Core.Hole() {_selectedHole})
                    RingEntityActions.RemoveUnusedPivots(_ringEntity)
                    showMouseAnnotation(String.Format(My.Resources.UI_Strings.str_Rot, LengthToString(_selectedHole.length), Environment.NewLine, _angleConverter.Format(_selectedHole.CalculateRotationAngle, False, Nothing, False)))
                    Refresh()
                End If
            Catch ex As Exception
            End Try
            Exit Sub
        ElseIf (CurrentAction = ActionType.DraggingChargeCollar OrElse CurrentAction = ActionType.DraggingChargeToe) AndAlso _selectedCharge IsNot Nothing Then
            If _dragStepPending Then Exit Sub
            _dragStepPending = True
            If CurrentAction = ActionType.DraggingChargeCollar Then
                DragChargeCollar(e.Location)
            Else
                DragChargeToe(e.Location)
            End If
            _ringEntity.ChargesManuallyChanged(New UUBase.Common.Core.Charge() {_selectedCharge})
            showMouseAnnotation(LengthToString(_selectedCharge.length))
            Refresh()
            Exit Sub
        ElseIf CurrentAction = ActionType.DraggingPrimer Then
            ' The primer branch checks _dragStepPending but does not set it here.
            If _dragStepPending Then Exit Sub
            DragPrimer(e.Location)
            Refresh()
            Exit Sub
        ElseIf CurrentAction = ActionType.DraggingSlotDeckCollar OrElse CurrentAction = ActionType.DraggingSlotDeckToe Then
            If _dragStepPending Then Exit Sub
            _dragStepPending = True
            ' If the selected deck no longer exists, the drag is cancelled instead of acting on
            ' it.
            If SelectedSlotDeck Is Nothing Then
                CurrentAction = ActionType.None
                Refresh()
                Exit Sub
            End If
            ' The pointer's model offset from _start is added in world space to _startWorld and
            ' projected onto the deck's collar–toe line. This gives the new collar or toe as a
            ' distance along the deck.
            Dim v1 As VectorF = VectorF.FromDifferenceOf(_renderer.screenTo2DModel(e.X, e.Y), _start)
            Dim fLine As New Line(_selectedSlotDeck.Collar, _selectedSlotDeck.Toe)
            Dim lProjDist As Double = fLine.getProjectionComponentOf(_startWorld + _renderer.Model2DToWorld(v1))
            Dim lIndex As Integer = _ringEntity.Ring.Slot.Decks.IndexOf(_selectedSlotDeck)
            If CurrentAction = ActionType.DraggingSlotDeckCollar Then
                SetSlotDeckCollar(lProjDist, fLine, lIndex)
            Else
                SetSlotDeckToe(lProjDist, fLine, lIndex)
            End If
            ' After a deck end moves, the slot's decks are reloaded, their charges are marked as
            ' manually changed, and the slot is primed again.
            _ringSet.SlotModule.LoadSlotDecks(_ringEntity.Ring.Slot, _ringEntity.SlotParameters)
            _ringEntity.ChargesManuallyChanged(_selectedSlotDeck.Charges)
            _ringEntity.RingSet.RePrimeSlot(_ringEntity)
            showMouseAnnotation(LengthToString(_selectedSlotDeck.Length))
            Refresh()
            Exit Sub
        ElseIf CurrentAction = ActionType.DraggingSlotCollar OrElse CurrentAction = ActionType.DraggingSlotToe Then
            If _dragStepPending Then Exit Sub
            _dragStepPending = True
            ' Control held on the slot toe changes only the slot's length, shown with a cross
            ' cursor; other slot drags move with the SizeAll cursor.
            If ModifierKeys = Keys.Control AndAlso CurrentAction = ActionType.DraggingSlotToe Then
                Cursor = Cursors.Cross
                DragSlotToeToLength(CurrentAction, e.Location)
            Else
                Cursor = Cursors.SizeAll
                DragSlot(CurrentAction, e.Location)
            End If
            Refresh()
            Exit Sub
        ElseIf (CurrentAction = ActionType.DraggingDrillRange OrElse CurrentAction = ActionType.DraggingDrillRangeControlPoint) AndAlso Not _ringEntity.ContainsLockedHoles Then
            ' Moving the drill region of an edited ring asks the user to confirm. Cancel ends the
            ' drag; OK resets the ring to Unedited before the move is applied.
            If _ringEntity.EditState <> RingEntity.EditStates.Unedited Then
                If MessageBox.Show(String.Format(My.Resources.UI_Strings.str_Moving_drill_region_All_manual, Environment.NewLine), My.Resources.UI_Strings.str_Warning, MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) = DialogResult.Cancel Then
                    CurrentAction = ActionType.None
                    Exit Sub
                End If
                _ringEntity.EditState = RingEntity.EditStates.Unedited
            End If
            DragDrillRange(CurrentAction, e.Location)
            Refresh()
            Exit Sub
        ElseIf CurrentAction = ActionType.DraggingDrillDirection Then
            DragDrillDirection(e.Location)
            Refresh()
            Exit Sub
        ElseIf CurrentAction = ActionType.DraggingLeftReferenceLineOffset Or CurrentAction = ActionType.DraggingRightReferenceLineOffset Then
            DragReferenceLineOffset(CurrentAction, e.Location)
            Refresh()
            Exit Sub
        ElseIf CurrentAction = ActionType.DraggingLeftSweepAngle Or CurrentAction = ActionType.DraggingRightSweepAngle Then
            DragSweepAngle(CurrentAction, e.Location)
            Refresh()
            Exit Sub
        End If

        ' In measuring mode, hover highlighting is skipped and the cross cursor is kept.
        If Measuring Then
            Cursor = If(Measuring, Cursors.Cross, Cursors.Default)
            Exit Sub
        End If
        Cursor = Cursors.Default
        UpdateHotObject(_selectionMode, e.Location)
        If Not _allowEdit Then Exit Sub
        ' The cursor is reset after the hot object update so that GetNearestGlyph alone decides
        ' whether the move cursor shows.
        Cursor = Cursors.Default
        Dim lGNearest As Tuple(Of PointF, Color, Object) = GetNearestGlyph(e.Location, _glyphs)
        If lGNearest IsNot _hotGlyph Then
            ' Redraws only when the hovered glyph changes.
            Invalidate()
        End If
        _hotGlyph = lGNearest
        ' The region polygon is highlighted only when no glyph is under the pointer.
        If _hotGlyph Is Nothing Then
            UpdateHotPolygon(e.Location)
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Maps handle indexes 0–4 to the drill direction, left and right interval edges, and min and
    ''' max sweep angle drags. Any other index leaves CurrentAction unchanged.
    ''' </summary>
    Private Sub StartHandleDrag(a As Integer)
        Select Case a
            Case 0
                CurrentAction = ActionType.DraggingDrillDirection
            Case 1
                CurrentAction = ActionType.DraggingLeftReferenceLineOffset
            Case 2
                CurrentAction = ActionType.DraggingRightReferenceLineOffset
            Case 3
                CurrentAction = ActionType.DraggingLeftSweepAngle
            Case 4
                CurrentAction = ActionType.DraggingRightSweepAngle
        End Select
    End Sub

End Class
