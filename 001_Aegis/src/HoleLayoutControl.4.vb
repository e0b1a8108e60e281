Imports Aegis.Extensions
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry

Partial Public Class HoleLayoutControl
    Inherits StopeSectionControl2


#Region "Draggings"
    Private ydj As UUBase.Common.Core.Hole
    Private ydk As UUBase.Common.Core.Charge
    Private ydl As UUBase.Common.Core.PrimingPoint
    Private ydy As Boolean
    Private ydz As Viewport2D
    Private yea As UUBase.Common.Math.IAngleConverter
    Private yes As SelectionType


    Private Sub DragDrillDirection(lLocation As Point)
        Dim lModelLocation As PointF = ydi.screenTo2DModel(lLocation.X, lLocation.Y)
        If _ringSet.TargetLine IsNot Nothing Then
            Dim lWorldLocation As Point3 = ydi.Model2DToWorld(lModelLocation)
            ' The angle is measured around the offset line point when the ring set has an
            ' offset line, and around the offset reference point otherwise.
            Dim lOrigin As Point3 = If(ydn?.RingSet?.OffsetLine IsNot Nothing, ydn.GetOffsetLinePoint, ydn.OffsetReferencePoint)
            Dim lMouseDirection As Vector3 = (lWorldLocation - lOrigin).norm
            Dim lTargetDirection As Vector3 = (ydn.GetTargetLinePoint - lOrigin).norm
            ' Acos only gives 0 to π. The sign comes next from the cross product against the
            ' ring plane normal, so the rotation stays signed.
            Dim lAngle As Double = Math.Acos(lMouseDirection.dotProduct(lTargetDirection))
            If lTargetDirection.crossProduct(lMouseDirection).dotProduct(ydn.Ring.plane.normal) < 0 Then lAngle *= -1
            ydn.DrillingParameters.Rotation = lAngle
            If ydn.RingSet.OffsetLine IsNot Nothing AndAlso ydn.DrillingParameters.UseOffsetLine Then
                ydn.ComputeOffsetFromLine()
            End If
        Else
            Dim lVector As Vector3 = ydn.getDrillDirection
            Dim lExtrema As Tuple(Of Point3, Point3) = ydn.PivotingRegion.FindExtremePoints(lVector)
            If lExtrema IsNot Nothing Then
                Dim lMiddle As PointF = ydi.To2d(If(ydn?.RingSet?.OffsetLine IsNot Nothing, ydn.GetOffsetLinePoint, Point3.midpoint(lExtrema.Item1, lExtrema.Item2)))
                ' In interval mode the offset reference point takes the place of the region
                ' midpoint.
                If ydn.DrillingParameters.UseInterval Then lMiddle = ydi.To2d(ydn.OffsetReferencePoint)
                Dim lDragVector As VectorF = VectorF.FromDifferenceOf(lModelLocation, lMiddle)
                ' For upholes the drag angle is turned by half a turn. A drag angle of 0.3 rad
                ' gives a rotation of about 3.44 rad.
                ydn.DrillingParameters.Rotation = If(ydn.Downholes, lDragVector.Angle, lDragVector.Angle + Math.PI)
            End If
        End If
        showMouseAnnotation(String.Format(My.Resources.UI_Strings.str_Relative_Rotation, Environment.NewLine, ydn.DrillingParameters.RotationDegrees))
        _ringSet.ReDrill(ydn, Nothing, True, False)
    End Sub

    Private Sub DragReferenceLineOffset(lAction As ActionType, lLocation As Point)
        If lAction = ActionType.DraggingLeftReferenceLineOffset OrElse lAction = ActionType.DraggingRightReferenceLineOffset Then
            Dim lMouseVector As Vector3 = ydi.Model2DToWorld(ydi.screenTo2DModel(lLocation.X, lLocation.Y)) - ydn.ReferencePoint
            ' This direction lies in the ring plane, at right angles to the drill direction.
            ' lMouseWidth is then the signed sideways distance of the mouse from the reference
            ' point.
            Dim lRefLineDirection As Vector3 = ydn.getDrillDirection.crossProduct(ydn.getPlane.normal)
            Dim lMouseWidth As Double = lMouseVector.dotProduct(lRefLineDirection)
            If lAction = ActionType.DraggingLeftReferenceLineOffset Then
                ' The left edge sits at IntervalOffset - IntervalWidth / 2, and the correction
                ' is how far the mouse is past it. Example: offset 2 and width 4 put the edges
                ' at 0 and 4. With the mouse at -1 the correction is -1, so the width becomes
                ' 5 and the offset 1.5, giving edges -1 and 4. The right edge stays put.
                Dim lCorrection As Double = lMouseWidth - (ydn.DrillingParameters.IntervalOffset - ydn.DrillingParameters.IntervalWidth / 2)
                ' With Control held the width is kept, and only the offset moves, by half the
                ' correction.
                If ModifierKeys <> Keys.Control Then
                    ydn.DrillingParameters.IntervalWidth -= lCorrection
                    ' A negative width means the left edge was dragged past the right one. The
                    ' width is made positive again and the drag carries on as the right edge,
                    ' so the edges never swap.
                    If ydn.DrillingParameters.IntervalWidth < 0 Then
                        ydn.DrillingParameters.IntervalWidth *= -1
                        ygk(ActionType.DraggingRightReferenceLineOffset)
                    End If
                End If
                ydn.DrillingParameters.IntervalOffset += lCorrection / 2
            Else
                ' The right edge sits at IntervalOffset + IntervalWidth / 2. The same
                ' half-correction on the offset keeps the left edge fixed.
                Dim lCorrection As Double = lMouseWidth - (ydn.DrillingParameters.IntervalOffset + ydn.DrillingParameters.IntervalWidth / 2)
                If ModifierKeys <> Keys.Control Then
                    ydn.DrillingParameters.IntervalWidth += lCorrection
                    If ydn.DrillingParameters.IntervalWidth < 0 Then
                        ydn.DrillingParameters.IntervalWidth *= -1
                        ygk(ActionType.DraggingLeftReferenceLineOffset)
                    End If
                End If
                ydn.DrillingParameters.IntervalOffset += lCorrection / 2
            End If
            _ringSet.ReDrill(ydn, Nothing, True, False)
            showMouseAnnotation(LengthToString(ydn.DrillingParameters.IntervalWidth))
        End If
    End Sub

    Private Sub DragSweepAngle(lAction As ActionType, lLocation As Point)
        If lAction = ActionType.DraggingLeftSweepAngle OrElse lAction = ActionType.DraggingRightSweepAngle Then
            Dim lDrillDirection As Vector3 = ydn.getDrillDirection
            Dim lExt As Tuple(Of Point3, Point3) = ydn.PivotingRegion.FindExtremePoints(lDrillDirection)
            ' The Xor flips which extreme point is the sweep pivot when the drill direction
            ' points upward (z > 0).
            Dim lPoint As Point3 = If((ygj() = ActionType.DraggingLeftSweepAngle) Xor (lDrillDirection.z > 0), lExt.Item1, lExt.Item2)
            Dim lDragVector As Vector3 = (ydi.Model2DToWorld(ydi.screenTo2DModel(lLocation.X, lLocation.Y)) - lPoint).norm
            Dim lAngle As Double = Math.Acos(lDrillDirection.dotProduct(lDragVector))
            If lDrillDirection.crossProduct(lDragVector).dotProduct(ydn.Ring.plane.normal) < 0 Then lAngle *= -1

            ' Acos returns NaN when rounding pushes the dot product outside -1..1. The update
            ' is skipped rather than storing NaN.
            If Double.IsNaN(lAngle) OrElse Double.IsInfinity(lAngle) Then Exit Sub

            If lAction = ActionType.DraggingLeftSweepAngle Then
                ' The minimum sweep must lie in -π..0. A positive angle beyond π/2 is wrapped
                ' down: 3π/4 becomes -5π/4, which the clamp then limits to -π. A positive
                ' angle up to π/2 clamps to 0.
                If (lAngle > 0 And lAngle > Math.PI / 2) Then
                    lAngle -= Math.PI * 2
                End If

                ydn.DrillingParameters.MinAngle = Math.Min(0, Math.Max(-Math.PI, lAngle))

                ' This shows the angle in degrees. A MinAngle of -π/2 displays as -90.
                showMouseAnnotation(String.Format(My.Resources.UI_Strings.str_Min_Sweep_Angle, Environment.NewLine, (ydn.DrillingParameters.MinAngle / Math.PI) * 180))
            Else
                ' This mirrors the left side. Angles below -π/2 are wrapped up by 2π, and the
                ' result is clamped to 0..π.
                If (lAngle < 0 And lAngle < -Math.PI / 2) Then
                    lAngle += Math.PI * 2
                End If
                ydn.DrillingParameters.MaxAngle = Math.Max(0, Math.Min(lAngle, Math.PI))

                showMouseAnnotation(String.Format(My.Resources.UI_Strings.str_Max_Sweep_Angle, Environment.NewLine, (ydn.DrillingParameters.MaxAngle / Math.PI) * 180))
            End If
            _ringSet.ReDrill(ydn, Nothing, True, False)
        End If
    End Sub

    Private Sub UpdateHotObject(lSelectionType As SelectionType, lLocation As Point)
        Select Case lSelectionType
            Case SelectionType.Holes
                ' The slot takes precedence over holes. Each branch repaints only when the hot
                ' state actually changes.
                If ydi.PointInSlot(lLocation.X, lLocation.Y) Then
                    If Not ydi.SlotHot Then
                        ydi.SlotHot = True
                        ydi.HotHole = Nothing
                        HotObject = _selectedRing.Ring.Slot
                        Refresh()
                    End If
                Else
                    If ydi.SlotHot Then
                        ydi.SlotHot = False
                        Refresh()
                    End If
                    Dim lHole As UUBase.Common.Core.Hole = ydi.GetHoleNearest(lLocation.X, lLocation.Y)
                    If ydj IsNot lHole Then
                        ydj = lHole
                        HotObject = ydj
                        ydi.HotHole = ydj
                        Refresh()
                    End If
                End If
            Case SelectionType.Charges
                Dim lSlotHot As UUBase.Common.Core.SlotDeck = ydi.GetDeckContaining(lLocation.X, lLocation.Y)
                If lSlotHot IsNot Nothing Then
                    If ydi.HotDeck IsNot lSlotHot Then
                        ydi.HotDeck = lSlotHot
                        HotObject = lSlotHot
                        Refresh()
                    End If
                Else
                    If ydi.HotDeck IsNot Nothing Then
                        ydi.HotDeck = Nothing
                        Refresh()
                    End If
                    ' In charge mode any hole highlight is cleared on every move.
                    ydi.HotHole = Nothing
                    Dim lCharge As UUBase.Common.Core.Charge = ydi.GetChargeNearest(lLocation.X, lLocation.Y)
                    If ydk IsNot lCharge Then
                        ydk = lCharge
                        HotObject = lCharge
                        ydi.HotCharge = ydk
                        Refresh()
                    End If
                End If
            Case SelectionType.Primers
                ' In primer mode hole and charge highlights are cleared, so only the primer
                ' shows as hot.
                ydi.HotHole = Nothing
                ydi.HotCharge = Nothing
                Dim lHotPrimer As UUBase.Common.Core.PrimingPoint = ydi.GetPrimerNearest(lLocation.X, lLocation.Y)
                If ydl IsNot lHotPrimer Then
                    ydl = lHotPrimer
                    HotObject = ydl
                    ydi.HotPrimer = ydl
                    Refresh()
                End If
        End Select
    End Sub


    Private Function GetNearestGlyph(lLocation As Point,
                    lItems() As Tuple(Of PointF, Color, Object)) As Tuple(Of PointF, Color, Object)
        Dim p2Selected As PointF = ydi.screenTo2DModel(lLocation.X, lLocation.Y)
        ' A 10-pixel pick radius is turned into model units. At a scale of 2 that is 5 units.
        Dim lHotThreshold As Double = 10 / _viewport.Scale
        Dim lSelected As Tuple(Of PointF, Color, Object) = Nothing

        For Each glyph As Tuple(Of PointF, Color, Object) In lItems
            Dim lDistance As Single = VectorF.FromDifferenceOf(p2Selected, glyph.Item1).Length
            ' The threshold shrinks to each closer hit, so the nearest glyph wins. Nothing is
            ' returned when no glyph is within 10 pixels.
            If lDistance < lHotThreshold Then
                lHotThreshold = lDistance
                lSelected = glyph
                Cursor = Cursors.SizeAll
            End If
        Next
        Return lSelected
    End Function


#End Region

    Private Sub UpdateHotPolygon(lLocation As Point)
        ' Only a manually set pivoting region with Dump = 0 can be hovered as a polygon.
        If ydn IsNot Nothing AndAlso ydn.PivotingRegionIsManual AndAlso ydn.Dump = 0 Then
            Dim r2Model As PathF = Nothing
            If ydn.PivotingRegion IsNot Nothing Then
                r2Model = New PathF(Enumerable.Reverse(ydi.To2d(ydn.PivotingRegion.PlacementBoundary.points)))
            End If
            Dim lHotLoc As PointF = ydi.screenTo2DModel(lLocation.X, lLocation.Y)
            If r2Model IsNot Nothing AndAlso r2Model.ContainsPoint(lHotLoc) Then
                ydi.HotPolygon = r2Model
                Cursor = Cursors.SizeAll
                Refresh()
            ElseIf ydi.HotPolygon IsNot Nothing Then
                ydi.HotPolygon = Nothing
                Refresh()
            End If
        End If
    End Sub

#Region "Mouse Move"

    Protected Overrides Sub OnMouseMove(e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseMove(e)
        If ydi Is Nothing OrElse _viewport Is Nothing Then Exit Sub

        ' A press becomes a drag only after the mouse moves more than 4 screen pixels from the
        ' press point. Until then, small jitter on a click edits nothing.
        If ygj() <> ActionType.None Then
            If ydz IsNot Nothing Then
                Dim lDrag As VectorF = VectorF.FromDifferenceOf(ydz.Model2DToScreen(ydo), e.Location)
                If lDrag.Length > 4 Then ydy = True
            End If
            If Not ydy Then Exit Sub
        End If

        If ygj() = ActionType.DraggingView Then
            If ygo(e.Location) Then Exit Sub
        ElseIf (ygj() = ActionType.DraggingHoleEnd OrElse ygj() = ActionType.DraggingHolePivot OrElse ygj() = ActionType.DraggingHoleMiddle) AndAlso yem IsNot Nothing Then
            ' ydq is set before the work, so every later move returns here at once while it
            ' stays True.
            If ydq Then Exit Sub
            ydq = True
            Try
                Dim hTemp As UUBase.Common.Core.Hole = Nothing
                If ygj() = ActionType.DraggingHoleEnd Then
                    hTemp = ygr(e.Location)
                ElseIf ygj() = ActionType.DraggingHolePivot Then
                    hTemp = ygw(e.Location)
                ElseIf ygj() = ActionType.DraggingHoleMiddle Then
                    hTemp = ygu(e.Location)
                End If
                ' A candidate of zero length is dropped, and the hole keeps its last applied
                ' geometry.
                If hTemp IsNot Nothing AndAlso hTemp.length > 0 Then
                    yem.Breakthrough = hTemp.Breakthrough
                    yem.Collar = hTemp.Collar
                    yem.PivotPoint = hTemp.PivotPoint
                    ' The toe goes last, after collar and pivot are in place, and is followed
                    ' by the reload, the manual-change mark and the pivot cleanup.
                    yem.UpdateToeAndAdjustCharges(hTemp.Toe)
                    yem.ConditionalReload(_ringSet, ydn)
                    ydn.HolesManuallyChanged(New UUBase.Common.Core.Hole() {yem})
                    RingEntityActions.RemoveUnusedPivots(ydn)
                    showMouseAnnotation(String.Format(My.Resources.UI_Strings.str_Rot, LengthToString(yem.length), Environment.NewLine, yea.Format(yem.CalculateRotationAngle, False, Nothing, False)))
                    Refresh()
                End If
            Catch ex As Exception
            End Try
            Exit Sub
        ElseIf (ygj() = ActionType.DraggingChargeCollar OrElse ygj() = ActionType.DraggingChargeToe) AndAlso yen IsNot Nothing Then
            If ydq Then Exit Sub
            ydq = True
            If ygj() = ActionType.DraggingChargeCollar Then
                ygx(e.Location)
            Else
                ygy(e.Location)
            End If
            ydn.ChargesManuallyChanged(New UUBase.Common.Core.Charge() {yen})
            showMouseAnnotation(LengthToString(yen.length))
            Refresh()
            Exit Sub
        ElseIf ygj() = ActionType.DraggingPrimer Then
            If ydq Then Exit Sub
            ygz(e.Location)
            Refresh()
            Exit Sub
        ElseIf ygj() = ActionType.DraggingSlotDeckCollar OrElse ygj() = ActionType.DraggingSlotDeckToe Then
            If ydq Then Exit Sub
            ydq = True
            ' Without a selected slot deck the drag is cancelled instead of run against no
            ' deck.
            If SelectedSlotDeck Is Nothing Then
                ygk(ActionType.None)
                Refresh()
                Exit Sub
            End If
            ' The mouse offset from the press point is added to the world press point. Its
            ' projection onto the deck's collar-toe line gives the new distance along the
            ' deck.
            Dim v1 As VectorF = VectorF.FromDifferenceOf(ydi.screenTo2DModel(e.X, e.Y), ydo)
            Dim fLine As New Line(yeo.Collar, yeo.Toe)
            Dim lProjDist As Double = fLine.getProjectionComponentOf(ydp + ydi.Model2DToWorld(v1))
            Dim lIndex As Integer = ydn.Ring.Slot.Decks.IndexOf(yeo)
            If ygj() = ActionType.DraggingSlotDeckCollar Then
                yha(lProjDist, fLine, lIndex)
            Else
                yhb(lProjDist, fLine, lIndex)
            End If
            ' The decks are reloaded first, so the charge update and the slot re-priming see
            ' the new deck bounds.
            _ringSet.SlotModule.LoadSlotDecks(ydn.Ring.Slot, ydn.SlotParameters)
            ydn.ChargesManuallyChanged(yeo.Charges)
            ydn.RingSet.RePrimeSlot(ydn)
            showMouseAnnotation(LengthToString(yeo.Length))
            Refresh()
            Exit Sub
        ElseIf ygj() = ActionType.DraggingSlotCollar OrElse ygj() = ActionType.DraggingSlotToe Then
            If ydq Then Exit Sub
            ydq = True
            ' Ctrl only changes the behaviour when dragging the slot toe. A collar drag with
            ' Ctrl takes the normal path.
            If ModifierKeys = Keys.Control AndAlso ygj() = ActionType.DraggingSlotToe Then
                Cursor = Cursors.Cross
                yhc(ygj(), e.Location)
            Else
                Cursor = Cursors.SizeAll
                yhd(ygj(), e.Location)
            End If
            Refresh()
            Exit Sub
        ElseIf (ygj() = ActionType.DraggingDrillRange OrElse ygj() = ActionType.DraggingDrillRangeControlPoint) AndAlso Not ydn.ContainsLockedHoles Then
            ' An edited ring needs confirmation before its drill region moves. Cancel ends the
            ' drag. OK resets the state to Unedited, so the question is asked once per edit.
            If ydn.EditState <> RingEntity.EditStates.Unedited Then
                If MessageBox.Show(String.Format(My.Resources.UI_Strings.str_Moving_drill_region_All_manual, Environment.NewLine), My.Resources.UI_Strings.str_Warning, MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) = DialogResult.Cancel Then
                    ygk(ActionType.None)
                    Exit Sub
                End If
                ydn.EditState = RingEntity.EditStates.Unedited
            End If
            yhe(ygj(), e.Location)
            Refresh()
            Exit Sub
        ElseIf ygj() = ActionType.DraggingDrillDirection Then
            DragDrillDirection(e.Location)
            Refresh()
            Exit Sub
        ElseIf ygj() = ActionType.DraggingLeftReferenceLineOffset Or ygj() = ActionType.DraggingRightReferenceLineOffset Then
            DragReferenceLineOffset(ygj(), e.Location)
            Refresh()
            Exit Sub
        ElseIf ygj() = ActionType.DraggingLeftSweepAngle Or ygj() = ActionType.DraggingRightSweepAngle Then
            DragSweepAngle(ygj(), e.Location)
            Refresh()
            Exit Sub
        End If

        If Measuring Then
            Cursor = If(Measuring, Cursors.Cross, Cursors.Default)
            Exit Sub
        End If
        ' The cursor is reset before the hover checks, so GetNearestGlyph and UpdateHotPolygon
        ' can switch it to SizeAll.
        Cursor = Cursors.Default
        UpdateHotObject(yes, e.Location)
        ' Hot-object highlighting runs even when editing is off. Glyph and polygon handles
        ' only appear when editing is allowed.
        If Not _allowEdit Then Exit Sub
        Cursor = Cursors.Default
        Dim lGNearest As Tuple(Of PointF, Color, Object) = GetNearestGlyph(e.Location, _glyphs)
        ' The control repaints only when the hot glyph changes, not on every move.
        If lGNearest IsNot _hotGlyph Then
            Invalidate()
        End If
        _hotGlyph = lGNearest
        ' Glyph handles take priority. The pivoting polygon is only tested when no glyph is
        ' under the cursor.
        If _hotGlyph Is Nothing Then
            UpdateHotPolygon(e.Location)
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Handle indexes 0 to 4 map to drill direction, left and right interval edges, and left
    ''' and right sweep angles. Any other value leaves the action unchanged.
    ''' </summary>
    Private Sub StartHandleDrag(a As Integer)
        Select Case a
            Case 0
                ygk(ActionType.DraggingDrillDirection)
            Case 1
                ygk(ActionType.DraggingLeftReferenceLineOffset)
            Case 2
                ygk(ActionType.DraggingRightReferenceLineOffset)
            Case 3
                ygk(ActionType.DraggingLeftSweepAngle)
            Case 4
                ygk(ActionType.DraggingRightSweepAngle)
        End Select
    End Sub

End Class
