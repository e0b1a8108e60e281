Imports UUBase.Common.Core

''' <summary>
''' Orders priming points by where they stand in their hole, from the collar towards the toe (the
''' priming points' counterpart of UUBase's ChargePositionComparer).
''' </summary>
Public Class PrimingPointPositionComparer
    Implements IComparer(Of PrimingPoint)

    Public Function Compare(x As PrimingPoint, y As PrimingPoint) As Integer Implements IComparer(Of PrimingPoint).Compare
        If x Is y Then Return 0
        If x Is Nothing OrElse y Is Nothing Then Return If(x Is Nothing, -1, 1)
        Return x.distanceToCollar.CompareTo(y.distanceToCollar)
    End Function

    ''' <summary>The charge's priming points from the collar to the toe, or from the toe to the collar.</summary>
    Public Shared Function GetSortedPrimingPointsInCharge(charge As Charge, fromCollar As Boolean) As List(Of PrimingPoint)
        If charge Is Nothing Then Return New List(Of PrimingPoint)
        Dim sorted = charge.primingPoints.ToList()
        sorted.Sort(New PrimingPointPositionComparer())
        If Not fromCollar Then sorted.Reverse()
        Return sorted
    End Function

End Class
