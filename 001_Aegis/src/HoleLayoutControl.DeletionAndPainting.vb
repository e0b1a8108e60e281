' Deletes holes, slots, charges, slot decks and primers from the active ring, and paints the
' editing overlays for the hole layout view. Each delete method does nothing for a null entity, a
' null item or an item already in a blast, asks a Yes/No question that defaults to No, changes the
' ring's collections, and then notifies the ring entity through its ManuallyChanged methods.
' OnPaint draws over the base painting: while auto-fitting or dragging a hole pivot or slot collar
' it shows the pivoting region, the drill angle limits, mast outlines and offset, interval and
' target markers. It then draws the manual region, glyphs, error text, selection and charge
' spacing, and clears _dragStepPending so the next mouse move may edit again.
Imports Aegis.Extensions
Imports DevComponents.DotNetBar
Imports calmeZo.Utilities.Extensions.SystemGraphics
Imports CalteNor
Imports UUBase.Common.Core
Imports UUBase.Common.DataStructures
Imports UUBase.Common.Math.Geometry
Imports UUBase.RingGeneration

Partial Public Class HoleLayoutControl
    Inherits StopeSectionControl2

#Region "Private Fields"

  ''' <summary>
  ''' When set, OnPaint draws the pivoting region overlays even when no pivot or collar drag is
  ''' under way.
  ''' </summary>
  Private autoFiting As Boolean
  ''' <summary>
  ''' Reset to False at the start of every paint.
  ''' </summary>
  Private matchingOffset As Boolean
  ''' <summary>
  ''' Pen colour for the mast outlines of the selected hole or the slot's outer holes.
  ''' </summary>
  Private offsetHoleColor As Color
  ''' <summary>
  ''' Pen colour for the two drill angle limit lines and the dotted drill direction arrow.
  ''' </summary>
  Private offsetLineTextColor As Color

#End Region

#Region "Private Methods"

  Private Sub DeleteHole(_ringEntity As RingEntity, hole As Hole)
    If _ringEntity Is Nothing Then
      Return
    End If

    ' A null hole or a hole in a blast ends the method silently, so the entity is not notified.
    If hole IsNot Nothing AndAlso (Not hole.isInBlast) Then
      If hole.IsLocked Then
        MessageBox.Show(String.Format(My.Resources.UI_Strings.str_Cannot_delete_the_hole_because_it_is, hole.Id), My.Resources.UI_Strings.str_Cannot_delete_hole, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)
        Return
      End If

      If Not ShowYesNoMessageBox(My.Resources.UI_Strings.str_Do_you_wish_to_delete_the_selected_hole, My.Resources.UI_Strings.str_Delete_Hole) Then
        Return
      End If

      _ringEntity.Ring.Holes.Remove(hole)
      ' Removing a hole can leave pivots that no hole uses, so they are pruned before the entity
      ' is told the holes changed.
      RingEntityActions.RemoveUnusedPivots(_ringEntity)
    Else
      Return
    End If

    If _ringEntity IsNot Nothing Then
      _ringEntity.HolesManuallyChanged(Nothing)
    End If
  End Sub

  Private Sub DeleteSlot(_ringEntity As RingEntity)
    If _ringEntity Is Nothing Then
      Exit Sub
    End If

    If _ringEntity.Ring.Slot.IsInBlast = False Then
      If Not ShowYesNoMessageBox(My.Resources.UI_Strings.str_Do_you_wish_to_delete_the_selected_slot, My.Resources.UI_Strings.str_Delete_Slot) Then
        Exit Sub
      End If

      _ringEntity.DeleteSlot(True)
    End If
  End Sub

  Private Sub DeleteCharge(_ringEntity As RingEntity, charge As Charge)
    If _ringEntity Is Nothing OrElse charge Is Nothing OrElse charge.IsInBlast Then
      Exit Sub
    ElseIf Not ShowYesNoMessageBox(My.Resources.UI_Strings.str_Do_you_wish_to_delete_the_selected, My.Resources.UI_Strings.str_Delete_Charge) Then
      Exit Sub
    End If

    ' The owning hole is kept so its charge count can still be checked once the charge has left
    ' its list.
    Dim hole = charge.Hole
    charge.Hole.Charges.Remove(charge)

    ' Removing the last charge marks the hole as not loaded. For example, a hole with one charge
    ' ends with zero charges and Load set to False.
    If hole.Charges.Count = 0 Then
      hole.Load = False
    End If

    If _ringEntity IsNot Nothing Then
      _ringEntity.ChargesManuallyChanged(Nothing)
    End If
  End Sub

  Private Sub DeleteSlotDeck(_ringEntity As RingEntity, slotDeck As SlotDeck)
    If _ringEntity IsNot Nothing AndAlso slotDeck IsNot Nothing AndAlso Not slotDeck.Slot.IsInBlast Then
      If Not ShowYesNoMessageBox(My.Resources.UI_Strings.str_Do_you_wish_to_delete_the_selected_slot1, My.Resources.UI_Strings.str_Delete_Slot_Deck) Then
        Exit Sub
      End If

      _ringEntity.Ring.Slot.Decks.Remove(slotDeck)
      ' The deck's charges also sit in the slot holes' own charge lists, so they are stripped from
      ' every hole in the slot. Otherwise they would still be drawn and counted.
      For Each hole In _ringEntity.Ring.Slot.Holes
        hole.Charges.RemoveAll(Function(x) slotDeck.Charges.Contains(x))
      Next
      ' Only the removed deck's charges are passed on, unlike DeleteCharge, which passes Nothing.
      _ringEntity.ChargesManuallyChanged(slotDeck.Charges)

      ' We have removed all the decks, so select the whole slot
      If _ringEntity.Ring.Slot IsNot Nothing AndAlso _ringEntity.Ring.Slot.Decks IsNot Nothing AndAlso _ringEntity.Ring.Slot.Decks.Count = 0 Then
        _ringEntity.SlotSelected = True
      End If
    End If
  End Sub

  Private Sub DeletePrimer(_ringEntity As RingEntity, pp As PrimingPoint)
    ' Whether the primer is in a blast is judged by the hole that owns its charge.
    If _ringEntity Is Nothing OrElse pp Is Nothing OrElse pp.Charge.Hole.isInBlast Then
      Return
    End If

    If Not ShowYesNoMessageBox(My.Resources.UI_Strings.str_Do_you_wish_to_delete_the_selected1, My.Resources.UI_Strings.str_Delete_Primer) Then
      Exit Sub
    End If

    pp.Charge.primingPoints.Remove(pp)
    _ringEntity.PrimersManuallyChanged()
  End Sub

  Private Function ShowYesNoMessageBox(message As String, caption As String) As Boolean
    ' Button2 (No) is the default, so pressing Enter cancels. The result is True only for Yes.
    Return MessageBox.Show(message, caption, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = DialogResult.Yes
  End Function

#End Region

#Region "Overrides"

  Protected Overrides Sub OnPaint(e As PaintEventArgs)
    MyBase.OnPaint(e)
    ' matchingOffset is cleared on every paint, before any early return.
    matchingOffset = False

    ' Without a renderer, nothing beyond the base painting is drawn and _dragStepPending is left
    ' unchanged.
    If _renderer Is Nothing Then
      Return
    End If

    If autoFiting OrElse CurrentAction = HoleLayoutControl.ActionType.DraggingHolePivot OrElse CurrentAction = HoleLayoutControl.ActionType.DraggingSlotCollar Then
      If _ringEntity.PivotingRegion IsNot Nothing Then
        Dim region = _ringEntity.PivotingRegion
        Using offlsetLinePen As New Pen(offsetLineTextColor)
          Dim drillDir = _ringEntity.getDrillDirection
          ' The plane normal is rotated about the drill direction by the minimum and maximum
          ' drilling angles to give the two limit directions.
          Dim minDir = _ringEntity.Ring.plane.normal.Rotate(_ringEntity.DrillingParameters.MinAngle, drillDir)
          Dim maxDir = _ringEntity.Ring.plane.normal.Rotate(_ringEntity.DrillingParameters.MaxAngle, drillDir)
          Dim extremePoints = region.FindExtremePoints(drillDir)

          ' When the drill direction points upward (z > 0), the extreme points are swapped, so
          ' Item1 is paired with the minimum angle line and Item2 with the maximum.
          If drillDir.z > 0 Then
            Dim temp = extremePoints.Item1
            extremePoints = New Tuple(Of Point3, Point3)(extremePoints.Item2, temp)
          End If

          Dim pt1 = _renderer.Viewport.Model2DToScreen(_renderer.To2d(extremePoints.Item1))
          ' Each limit line runs 5 model units from its extreme point along the rotated direction.
          Dim pt2 = _renderer.Viewport.Model2DToScreen(_renderer.To2d(extremePoints.Item1 + 5 * minDir))

          e.Graphics.DrawSafeLine(offlsetLinePen, pt1, pt2)

          pt1 = _renderer.Viewport.Model2DToScreen(_renderer.To2d(extremePoints.Item2))
          pt2 = _renderer.Viewport.Model2DToScreen(_renderer.To2d(extremePoints.Item2 + 5 * maxDir))

          e.Graphics.DrawSafeLine(offlsetLinePen, pt1, pt2)

          ' The pen is changed only after both limit lines are drawn, so just the later drill
          ' direction line gets the arrow cap and dots.
          offlsetLinePen.EndCap = Drawing2D.LineCap.ArrowAnchor
          offlsetLinePen.DashStyle = Drawing2D.DashStyle.Dot

          ' Automatic regions are outlined here with a thin pen. A manual region is drawn later
          ' with a 2-pixel pen.
          If Not _ringEntity.PivotingRegionIsManual Then
            Using regionPen As New Pen(_pivotingRegionColor)
              If region.PlacementBoundary IsNot Nothing Then
                Dim pts = _renderer.Viewport.Model2DToScreen(_renderer.To2d(region.PlacementBoundary.points))
                e.Graphics.DrawSafePolygon(regionPen, pts)
              End If


              ' The pivot boundary can hold several paths, and null entries are skipped.
              Dim pivotRegion = region.PivotBoundaryPath()

              If pivotRegion IsNot Nothing AndAlso pivotRegion.Count > 0 Then
                For Each path In pivotRegion
                  If path Is Nothing Then
                    Continue For
                  End If
                  Dim pts = _renderer.Viewport.Model2DToScreen(_renderer.To2d(path.points))
                  e.Graphics.DrawSafePolygon(regionPen, pts)
                Next
              End If
            End Using
          End If

          ' draw mast outlines
          Using pen As New Pen(offsetHoleColor)
            ' A planned selected hole takes precedence over a selected slot, so only one kind of
            ' mast outline is drawn.
            If SelectedHole IsNot Nothing AndAlso SelectedHole.IsPlanned Then
              Dim h = SelectedHole

              ' The hole's own pivot is used when it has one. Otherwise the region's pivot nearest
              ' the collar-to-toe line is used.
              Dim pivotPt = If(h.PivotPoint IsNot Nothing,
                               _renderer.To2d(h.PivotPoint),
                               _renderer.To2d(region.FindNearestPivot(New Line(h.Collar, h.Toe))))
              Dim pts = region.GetMastOutline(h.Direction, pivotPt)
              e.Graphics.DrawSafePolygon(pen, _renderer.Viewport.Model2DToScreen(pts.ToArray))
            ElseIf SlotSelected AndAlso _ringEntity.Ring.Slot IsNot Nothing Then
              Dim outerHoles = _ringEntity.Ring.Slot.OuterHoles
              For i = 0 To outerHoles.Length - 1
                Dim h = outerHoles(i)

                If h Is Nothing Then
                  Continue For
                End If

                Dim pivotPt = _renderer.To2d(_ringEntity.Ring.Slot.FindPivot(h))
                Dim pts = region.GetMastOutline(h.Direction, pivotPt)

                e.Graphics.DrawSafePolygon(pen, _renderer.Viewport.Model2DToScreen(pts.ToArray))
              Next
            End If
          End Using

          ' The arrow's start point is chosen in steps and the last one that applies wins. It
          ' starts as the midpoint of the extremes without a target line, or the offset reference
          ' point otherwise. It becomes the offset reference point when an interval is used, and
          ' the offset line point when an offset line exists.
          Dim point = If(_ringEntity.RingSet.TargetLine Is Nothing, Point3.midpoint(extremePoints.Item1, extremePoints.Item2), _ringEntity.OffsetReferencePoint)

          If _ringEntity.DrillingParameters.UseInterval Then
            point = _ringEntity.OffsetReferencePoint
            ' The cross product of the drill direction and the plane normal is perpendicular to
            ' both, which gives the in-plane direction across the drill direction.
            Dim dir = drillDir.crossProduct(_ringEntity.getPlane.normal).norm

            Using offsetLinepen As New Pen(Color.DarkOrange)
              ' Half the interval width is laid off each side. For example, a width of 4 puts the
              ' ends 2 units left and right of the reference point.
              Dim d As Double = _ringEntity.DrillingParameters.IntervalWidth / 2
              Dim left = _renderer.Viewport.Model2DToScreen(_renderer.To2d(point - d * dir))
              Dim right = _renderer.Viewport.Model2DToScreen(_renderer.To2d(point + d * dir))
              ' n is the normalized screen vector obtained from the drill direction, used to draw
              ' ticks in pixels.
              Dim n = _renderer.Viewport.Model2DToScreen(_renderer.To2d(drillDir)).Norm

              e.Graphics.DrawSafeLine(offsetLinepen, left, right)

              ' Each end tick reaches 10 pixels back and 10 forward, or 1000 pixels forward while
              ' that side or the drill direction is being dragged.
              e.Graphics.DrawSafeLine(offsetLinepen, left - 10 * n, left + If(CurrentAction = HoleLayoutControl.ActionType.DraggingLeftReferenceLineOffset OrElse CurrentAction = HoleLayoutControl.ActionType.DraggingDrillDirection, 1000.0F * n, 10 * n))

              e.Graphics.DrawSafeLine(offsetLinepen, right - 10 * n, right + If(CurrentAction = HoleLayoutControl.ActionType.DraggingRightReferenceLineOffset OrElse CurrentAction = HoleLayoutControl.ActionType.DraggingDrillDirection, 1000.0F * n, 10 * n))
            End Using
          End If

          If _ringEntity.RingSet.OffsetLine IsNot Nothing Then
            ' The marker is orange only when both the offset line and the interval are in use, and
            ' gray otherwise.
            Using offsetLinepen As New Pen(If(_ringEntity.DrillingParameters.UseOffsetLine AndAlso _ringEntity.DrillingParameters.UseInterval, Color.DarkOrange, Color.Gray))
              Dim pt As PointF = _renderer.Viewport.Model2DToScreen(_renderer.To2d(_ringEntity.GetOffsetLinePoint()))

              ' The offset line point is marked with a 12-pixel cross.
              e.Graphics.DrawSafeLine(offsetLinepen, pt.X, pt.Y + 6, pt.X, pt.Y - 6)
              e.Graphics.DrawSafeLine(offsetLinepen, pt.X - 6, pt.Y, pt.X + 6, pt.Y)
            End Using
            point = _ringEntity.GetOffsetLinePoint()
          End If

          If _ringEntity.RingSet.TargetLine IsNot Nothing Then
            ' The target line point gets the same 12-pixel cross, in red.
            Using targetLining As New Pen(Color.Red)
              Dim pt As PointF = _renderer.Viewport.Model2DToScreen(_renderer.To2d(_ringEntity.GetTargetLinePoint()))

              e.Graphics.DrawSafeLine(targetLining, pt.X, pt.Y + 6, pt.X, pt.Y - 6)
              e.Graphics.DrawSafeLine(targetLining, pt.X - 6, pt.Y, pt.X + 6, pt.Y)
            End Using
          End If

          ' The dotted arrow runs 10 model units along the drill direction from the chosen start
          ' point.
          Dim point1 = _renderer.Viewport.Model2DToScreen(_renderer.To2d(point))
          Dim point2 = _renderer.Viewport.Model2DToScreen(_renderer.To2d(point + 10 * drillDir))

          e.Graphics.DrawSafeLine(offlsetLinePen, point1, point2)
        End Using
      End If
    End If

    ' A manual region is outlined on every paint, not just while dragging, and only when Dump is
    ' 0.
    If _ringEntity.PivotingRegionIsManual AndAlso _ringEntity.PivotingRegion IsNot Nothing Then
      Using regionPen As New Pen(_pivotingRegionColor, 2)
        Dim pts = _renderer.Viewport.Model2DToScreen(_renderer.To2d(_ringEntity.PivotingRegion.PlacementBoundary.points))
        Select Case _ringEntity.Dump
          Case 0
            e.Graphics.DrawSafePolygon(regionPen, pts)
        End Select
      End Using
    End If

    ' Glyphs appear only when editing is allowed and no measurement is in progress, and the hot
    ' glyph is drawn highlighted.
    If _allowEdit Then
      If Not Measuring Then
        For Each glyph In _glyphs
          BasicObjectDrawer.DrawGlyph(e.Graphics, glyph.Item1, glyph Is _hotGlyph, glyph.Item2, _viewport)
        Next
      End If
    End If

    ' ErrorData is cast to Exception. Its message is drawn in red 10 pixels from the left, just
    ' above Bar1.
    If _ringEntity.ErrorData IsNot Nothing Then
      With e.Graphics
        Dim textSize = .MeasureString(DirectCast(_ringEntity.ErrorData, Exception).Message, Font)
        .DrawString(DirectCast(_ringEntity.ErrorData, Exception).Message, Font, Brushes.Red, New PointF(10, Height - 10 - textSize.Height - Bar1.Height))
      End With
    End If

    UpdateStatusText()

    DrawSelectedEntities(e.Graphics)

    If CurrentAction = HoleLayoutControl.ActionType.DraggingChargeCollar AndAlso _selectedCharge IsNot Nothing Then
      ' The active ring set's manual collar spacing is used when manual charge spacing is on.
      ' Otherwise the loading delta is used.
      Dim collarSpacing = If(_global.ActiveProject.ActiveScenario.ActiveRingSet.UseManualChargeSpacing, _global.ActiveProject.ActiveScenario.ActiveRingSet.ManualChargeCollarSpacing, _ringEntity.LoadingParameters.LoadingDelta)
      DrawChargeSpacing(e.Graphics, _selectedCharge.collar, collarSpacing, _selectedCharge.Explosive.Color)
    End If

    If CurrentAction = HoleLayoutControl.ActionType.DraggingChargeToe AndAlso _selectedCharge IsNot Nothing Then
      ' The toe uses the same choice of spacing, with the manual toe spacing in place of the
      ' collar spacing.
      Dim toeSpacing = If(_global.ActiveProject.ActiveScenario.ActiveRingSet.UseManualChargeSpacing, _global.ActiveProject.ActiveScenario.ActiveRingSet.ManualChargeToeSpacing, _ringEntity.LoadingParameters.LoadingDelta)
      DrawChargeSpacing(e.Graphics, _selectedCharge.toe, toeSpacing, _selectedCharge.Explosive.Color)
    End If
    ' The drag step painted, the next mouse move may edit again.
    _dragStepPending = False
  End Sub

  Protected Overrides Sub OnPropertyChanged(propertyName As String)
    MyBase.OnPropertyChanged(propertyName)

    ' Switching ring sets resets the offsets and rebuilds the view, while other property changes
    ' only reach the base class.
    If propertyName = NameOf(RingSet) Then
      ResetOffsetsAndCreateView()
    End If
  End Sub

#End Region

End Class
