Imports System.Runtime.CompilerServices
Imports IREDES.Core
Imports UUBase.Common.Core

Namespace Extensions
Public Module HoleExtensions
  <Extension()>
  Public Function ToIREDES_Holes(ByVal holes As IEnumerable(Of UUBase.Common.Core.Hole), re As RingEntity) As IREDES.Core.Holes
    ' Null or empty input gives Nothing, not an empty Holes collection.
    If holes Is Nothing OrElse holes.Count = 0 Then Return Nothing
    ' Ids are sequential from 0 in input order and are separate from sourceHole.Id.
    Dim id As Integer = 0
    Dim iredesHoles As New IREDES.Core.Holes
    For Each sourceHole In holes
      iredesHoles.Add(ToHole(sourceHole, id, re))
      id += 1
    Next
    Return iredesHoles
  End Function

  Private Function ToHole(ByVal sourceHole As UUBase.Common.Core.Hole, ByVal holeId As Integer, ring As RingEntity) As IREDES.Core.Hole

    Dim collar, toe As UUBase.Common.Math.Geometry.Point3

    Dim d As Double

    ' Twice the radius, scaled by 1000. For example, radius 0.051 gives 102.
    d = 2000 * sourceHole.Radius

    collar = sourceHole.Collar

    toe = sourceHole.Toe

    Dim pivot As UUBase.Common.Math.Geometry.Point3 = Nothing
    ' Without a ring the pivot stays Nothing.
    If ring IsNot Nothing Then
      pivot = ring.FindPivot(sourceHole)

    End If
    Return New IREDES.Core.Hole(holeId, sourceHole.Id, collar, toe, d, sourceHole.IsSurveyed, pivot)

  End Function

  ''' <summary>
  ''' The drilled geometry is copied into the hole, so references to it (the selection) stay
  ''' valid; its charges are reloaded and re-primed as the project's settings say.
  ''' </summary>
  Private Sub ApplyDrilledHole(hole As UUBase.Common.Core.Hole, drilled As UUBase.Common.Core.Hole, pivot As UUBase.Common.Math.Geometry.Point3, re As RingEntity)
    If drilled Is Nothing Then Return
    hole.Collar = drilled.Collar
    hole.Toe = drilled.Toe
    hole.PivotPoint = If(pivot, drilled.PivotPoint)
    re.HolesManuallyChanged({hole})
    RingEntityActions.RemoveUnusedPivots(re)
  End Sub

  ''' <summary>The hole drilled again at the rotation given (radians), from its nearest pivot.</summary>
  <Extension()>
  Public Sub UpdateRotation(hole As UUBase.Common.Core.Hole, rotation As Double, re As RingEntity)
    Dim drilled = HoleFactory.NewHoleAtRotation(rotation, hole, re.RingSet, re)
    If drilled IsNot Nothing Then ApplyDrilledHole(hole, drilled.Item1, drilled.Item2, re)
  End Sub

  ''' <summary>The hole drilled again tilted out of the ring plane by the angle given, about its pivot.</summary>
  <Extension()>
  Public Sub UpdateTilt(hole As UUBase.Common.Core.Hole, tilt As Double, re As RingEntity)
    ApplyDrilledHole(hole, HoleFactory.NewHoleAtTiltRotatedAboutPivot(tilt, hole, re.RingSet, re), Nothing, re)
  End Sub

  ''' <summary>The toe moved across the ring plane to the signed distance given; the charges follow.</summary>
  <Extension()>
  Public Sub UpdateToeOffset(hole As UUBase.Common.Core.Hole, offset As Double, re As RingEntity)
    Dim plane = re.Ring.plane
    hole.UpdateToeAndAdjustCharges(hole.Toe + (offset - plane.signedDistanceTo(hole.Toe)) * plane.normal)
    re.HolesManuallyChanged({hole})
  End Sub

  ''' <summary>The collar moved across the ring plane to the signed distance given.</summary>
  <Extension()>
  Public Sub UpdateCollarOffset(hole As UUBase.Common.Core.Hole, offset As Double, re As RingEntity)
    Dim plane = re.Ring.plane
    hole.Collar = hole.Collar + (offset - plane.signedDistanceTo(hole.Collar)) * plane.normal
    re.HolesManuallyChanged({hole})
  End Sub

  ''' <summary>The hole and its charges take the radius given (half the diameter).</summary>
  <Extension()>
  Public Sub UpdateDiameter(hole As UUBase.Common.Core.Hole, radius As Double, ringSet As RingSet, re As RingEntity)
    hole.Radius = radius
    For Each c In hole.Charges
      c.Radius = System.Math.Min(c.Radius, radius)
    Next
    re.HolesManuallyChanged({hole})
  End Sub

  ''' <summary>
  ''' The hole drilled again (about its pivot, at another rotation) so that its toe lies the
  ''' distance given from the other hole's toe; of the rotations that do, the one nearest the
  ''' hole's own is taken. Unless crossing is allowed the hole stays on its side of the other one
  ''' (after it when the other hole is the previous one, before it otherwise). False, and the hole
  ''' unchanged, when no rotation within a quarter turn gives that spacing.
  ''' </summary>
  <Extension()>
  Public Function UpdateHoleWithDesiredToeSpacing(hole As UUBase.Common.Core.Hole, ringSet As RingSet, re As RingEntity, other As UUBase.Common.Core.Hole,
                                                  distance As Double, otherIsPrevious As Boolean, Optional allowCrossing As Boolean = False) As Boolean
    Return UpdateHoleWithDesiredSpacing(hole, ringSet, re, other, distance, otherIsPrevious, allowCrossing,
                                        Function(h) UUBase.Common.Math.Geometry.Point3.distanceBetween(h.Toe, other.Toe))
  End Function

  ''' <summary>
  ''' As <see cref="UpdateHoleWithDesiredToeSpacing"/>, the distance taken between the collars.
  ''' </summary>
  <Extension()>
  Public Function UpdateHoleWithDesiredCollarSpacing(hole As UUBase.Common.Core.Hole, ringSet As RingSet, re As RingEntity, other As UUBase.Common.Core.Hole,
                                                     distance As Double, otherIsPrevious As Boolean, Optional allowCrossing As Boolean = False) As Boolean
    Return UpdateHoleWithDesiredSpacing(hole, ringSet, re, other, distance, otherIsPrevious, allowCrossing,
                                        Function(h) UUBase.Common.Math.Geometry.Point3.distanceBetween(h.Collar, other.Collar))
  End Function

  Private Function UpdateHoleWithDesiredSpacing(hole As UUBase.Common.Core.Hole, ringSet As RingSet, re As RingEntity, other As UUBase.Common.Core.Hole,
                                                distance As Double, otherIsPrevious As Boolean, allowCrossing As Boolean,
                                                spacing As Func(Of UUBase.Common.Core.Hole, Double)) As Boolean
    If hole Is Nothing OrElse other Is Nothing OrElse re Is Nothing OrElse ringSet Is Nothing Then Return False
    If Double.IsNaN(distance) OrElse distance < 0 Then Return False
    Dim current = hole.CalculateRotationAngle(False)
    Dim otherRotation = other.CalculateRotationAngle(False)
    If Double.IsNaN(current) Then Return False

    ' The spacing less the distance wanted, for the hole drilled at a rotation; NaN when no hole.
    Dim miss = Function(rotation As Double) As Double
                 Dim drilled = HoleFactory.NewHoleAtRotation(rotation, hole, ringSet, re)
                 If drilled Is Nothing OrElse drilled.Item1 Is Nothing OrElse drilled.Item1.Toe Is Nothing Then Return Double.NaN
                 Return spacing(drilled.Item1) - distance
               End Function
    ' Whether a rotation keeps the hole on its side of the other one.
    Dim allowed = Function(rotation As Double) As Boolean
                    If allowCrossing OrElse Double.IsNaN(otherRotation) Then Return True
                    Dim fromOther = Math.IEEERemainder(rotation - otherRotation, 2 * Math.PI)
                    Return If(otherIsPrevious, fromOther > 0, fromOther < 0)
                  End Function

    Const STEP_ As Double = Math.PI / 720
    Dim best As Double = Double.NaN
    For Each direction In {1, -1}
      Dim previous = miss(current)
      If previous = 0 Then best = current : Exit For
      For k As Integer = 1 To 360
        Dim a = current + direction * (k - 1) * STEP_
        Dim b = current + direction * k * STEP_
        If Not allowed(b) Then Exit For
        Dim value = miss(b)
        If Double.IsNaN(value) OrElse Double.IsNaN(previous) Then previous = value : Continue For
        If Math.Sign(value) <> Math.Sign(previous) Then
          ' Halving between the two rotations on either side of the distance wanted.
          Dim low = a, lowValue = previous, high = b
          For i As Integer = 1 To 30
            Dim mid = (low + high) / 2
            Dim midValue = miss(mid)
            If Double.IsNaN(midValue) Then Exit For
            If Math.Sign(midValue) = Math.Sign(lowValue) Then low = mid : lowValue = midValue Else high = mid
          Next
          Dim found = (low + high) / 2
          If Double.IsNaN(best) OrElse Math.Abs(found - current) < Math.Abs(best - current) Then best = found
          Exit For
        End If
        previous = value
      Next
    Next
    If Double.IsNaN(best) Then
      RingEntityActions.RemoveUnusedPivots(re)
      Return False
    End If
    Dim result = HoleFactory.NewHoleAtRotation(best, hole, ringSet, re)
    If result Is Nothing Then Return False
    ApplyDrilledHole(hole, result.Item1, result.Item2, re)
    Return True
  End Function

  ''' <summary>
  ''' The signed angle between the ring's drill direction and the direction from the ring's reference
  ''' point to the hole's collar or toe (as SlotExtensions.GetAverageSlotHoleAngle for a slot); NaN for
  ''' any other AngleWith or without a ring.
  ''' </summary>
  <Extension()>
  Public Function GetSortingAngle(hole As UUBase.Common.Core.Hole, re As RingEntity, angleWith As UUBase.Common.Core.HoleExtensions.AngleWith) As Double
    If hole Is Nothing OrElse re Is Nothing OrElse re.Ring Is Nothing Then Return Double.NaN
    Dim point As UUBase.Common.Math.Geometry.Point3
    If angleWith = UUBase.Common.Core.HoleExtensions.AngleWith.Toe Then
      point = hole.Toe
    ElseIf angleWith = UUBase.Common.Core.HoleExtensions.AngleWith.Collar Then
      point = hole.Collar
    Else
      Return Double.NaN
    End If
    If point Is Nothing Then Return Double.NaN
    Dim aligned_plane As New UUBase.Common.Math.Geometry.CoordinatePlane3(re.ReferencePoint, re.Ring.plane.normal.azimuth() - Math.PI, 0, 0)
    Dim angle = UUBase.Common.Math.Geometry.Vector3.SignedAngle(re.getDrillDirection(), (point - re.ReferencePoint).norm(), aligned_plane.normal)
    If angle > Math.PI Then angle -= 2 * Math.PI
    Return angle
  End Function

  ''' <summary>
  ''' The hole's pivot across the pivoting region: its x in the pivot plane's XZ frame (as the slot's
  ''' horizontal offset in SlotFactory.NewSlotAtHorizontalOffset). NaN without a region or pivot.
  ''' </summary>
  <Extension()>
  Public Function GetHorizontalPivotOffset(hole As UUBase.Common.Core.Hole, re As RingEntity) As Double
    If hole Is Nothing OrElse re Is Nothing OrElse re.PivotingRegion Is Nothing Then Return Double.NaN
    Dim pivot = If(hole.PivotPoint, re.FindPivot(hole))
    If pivot Is Nothing Then Return Double.NaN
    Return pivot.transform(re.PivotingRegion.PivotPlane.getXZTransform).x
  End Function

  ''' <summary>
  ''' The hole drilled again from the pivot at the horizontal offset given (its height in the pivot
  ''' plane kept) towards its old toe, as SlotFactory.NewSlotAtHorizontalOffset moves a slot.
  ''' </summary>
  <Extension()>
  Public Sub UpdatePivotOffset(hole As UUBase.Common.Core.Hole, offset As Double, re As RingEntity)
    If hole Is Nothing OrElse re Is Nothing OrElse re.PivotingRegion Is Nothing OrElse re.RingSet Is Nothing OrElse Double.IsNaN(offset) Then Return
    Dim pivot = If(hole.PivotPoint, re.FindPivot(hole))
    If pivot Is Nothing Then Return
    Dim pivot_plane = re.PivotingRegion.PivotPlane
    Dim local = pivot.transform(pivot_plane.getXZTransform)
    Dim moved = New UUBase.Common.Math.Geometry.Point3(offset, local.y, 0).transform(pivot_plane.getInverseXZTransform)
    Dim line As New UUBase.Common.Math.Geometry.Line(moved, hole.Toe)
    Dim newPivot = re.PivotingRegion.FindNearestPivot(line)
    If newPivot Is Nothing Then Return
    If Not re.Ring.PivotPoints.Contains(newPivot) Then re.Ring.PivotPoints.Add(newPivot)
    ApplyDrilledHole(hole, DrillFrom(hole, New UUBase.Common.Math.Geometry.Line(newPivot, line.Direction), re), newPivot, re)
  End Sub

  ''' <summary>
  ''' The hole drilled again at the rotation given (radians, clockwise from up in the ring plane) from
  ''' the pivot it has, which is kept; the charges are not reloaded and no change is announced.
  ''' </summary>
  <Extension()>
  Public Sub UpdateRotationKeepPivotNoReload(hole As UUBase.Common.Core.Hole, rotation As Double, re As RingEntity)
    If hole Is Nothing OrElse re Is Nothing OrElse re.Ring Is Nothing OrElse re.RingSet Is Nothing OrElse Double.IsNaN(rotation) Then Return
    Dim pivot = If(hole.PivotPoint, re.FindPivot(hole))
    If pivot Is Nothing AndAlso re.PivotingRegion IsNot Nothing Then pivot = re.PivotingRegion.FindPivotOnLine(New UUBase.Common.Math.Geometry.Line(hole.Collar, hole.Toe))
    If pivot Is Nothing Then Return
    Dim plane = re.Ring.plane
    Dim across = UUBase.Common.Math.Geometry.Vector3.Up.crossProduct(plane.normal).norm
    Dim up = plane.normal.crossProduct(across).norm
    Dim drilled = DrillFrom(hole, New UUBase.Common.Math.Geometry.Line(pivot, Math.Cos(rotation) * up + (-Math.Sin(rotation)) * across), re)
    If drilled Is Nothing Then Return
    hole.Collar = drilled.Collar
    hole.Toe = drilled.Toe
    hole.PivotPoint = pivot
  End Sub

  Private Function DrillFrom(hole As UUBase.Common.Core.Hole, line As UUBase.Common.Math.Geometry.Line, re As RingEntity) As UUBase.Common.Core.Hole
    Dim stope = re.RingSet
    Return stope.RingGenerator.DrillHole(line, hole.Radius, re.Ring.plane, stope.Drill.MaximumHoleLength, re.DrillingParameters,
                                         If(re.UsePivotingRegionAsDrift, re.PivotingRegion.PlacementBoundary(re.getPlane()).GetSegments, Nothing))
  End Function

  ''' <summary>
  ''' The hole's charges reloaded (or, with automatic reload off, only its primers re-primed) as
  ''' the project's automatic behaviour settings say; without a project both are done, as
  ''' RingEntity.HolesManuallyChanged assumes for a detached ring.
  ''' </summary>
  <Extension()>
  Public Sub ConditionalReload(hole As UUBase.Common.Core.Hole, ringSet As RingSet, re As RingEntity)
    If hole Is Nothing OrElse ringSet Is Nothing OrElse re Is Nothing OrElse re.Ring Is Nothing Then Return
    Dim autoReload = True
    Dim autoRePrime = True
    Dim behaviour = ringSet.Scenario?.Project?.DisplaySettings?.AutomaticBehaviorSettings
    If behaviour IsNot Nothing Then
      autoReload = behaviour.AutoReloadHoles
      autoRePrime = behaviour.AutoRePrimeCharges
    End If
    If autoReload Then
      re.Reload({hole}, ringSet.LoadingModule, ringSet.PrimingModule)
    ElseIf autoRePrime Then
      re.RePrime({hole}, ringSet.PrimingModule, True)
    End If
  End Sub

  ''' <summary>
  ''' The hole's backsight point: where the hole's line, carried on back past the collar, meets
  ''' the drive outline (the pivoting region's band laid onto the ring plane) on the far side,
  ''' the mark the rig sights along to set the boom. Nothing when the ring has no pivoting region
  ''' or the line leaves the outline nowhere behind the collar.
  ''' </summary>
  <Extension()>
  Public Function GetBacksightPoint(hole As UUBase.Common.Core.Hole, re As RingEntity) As UUBase.Common.Math.Geometry.Point3
    If hole Is Nothing OrElse re Is Nothing OrElse re.PivotingRegion Is Nothing OrElse hole.Collar Is Nothing OrElse hole.Toe Is Nothing Then Return Nothing
    Dim plane = re.getPlane()
    If plane Is Nothing Then Return Nothing
    Dim collar = plane.project(hole.Collar)
    Dim toe = plane.project(hole.Toe)
    If UUBase.Common.Math.Geometry.Point3.distanceBetween(collar, toe) <= 0.0001 Then Return Nothing
    Dim outline = re.PivotingRegion.PlacementBoundary(plane)
    If outline Is Nothing Then Return Nothing
    Const TOLERANCE As Double = 0.0001
    Const MIN_DISTANCE As Double = 0.001
    ' The line runs from the collar away from the toe, so its components behind the collar are positive.
    Dim line As New UUBase.Common.Math.Geometry.Line(collar, (collar - toe).norm)
    Dim crossings = UUBase.Common.Math.Geometry.LineSegment.getPositiveComponents(line, outline.GetSegments(), True, TOLERANCE)
    Dim beyond = crossings.Where(Function(t) t > MIN_DISTANCE).ToList()
    If beyond.Count = 0 Then Return Nothing
    Return line.getPointAt(beyond.First())
  End Function

End Module
End Namespace
