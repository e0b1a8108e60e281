Imports IREDES.Core
Imports UUBase.Common.Core
Public Module HoleExtensions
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

End Module
