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

End Module
End Namespace
