' Orders a ring's holes by their angle in a plane built from the ring's reference point and its
' plane normal's azimuth minus pi, treating the ring's slot as one position. Two holes both in the
' slot keep their slot list order. A slot hole otherwise takes the slot's average hole angle.
Imports UUBase.Common.Core
Imports UUBase.Common.Math

Public Class HolePositionComparer
    Implements IComparer(Of UUBase.Common.Core.Hole)

    Private ring As RingEntity

    Public Sub New(ByVal ring As RingEntity)
        Me.ring = ring
    End Sub

    Public Function Compare(h1 As Hole, h2 As Hole) As Integer Implements IComparer(Of Hole).Compare
        ' The constructor accepts Nothing, so the check happens only on each comparison.
        If ring Is Nothing Then Throw New Exception("")

        Dim plane = New UUBase.Common.Math.Geometry.CoordinatePlane3(ring.ReferencePoint, ring.Ring.plane.normal.azimuth() - Math.PI, 0, 0)
        Dim dir = ring.getDrillDirection()

        If plane Is Nothing Then Throw New Exception("")
        If dir Is Nothing Then Throw New Exception("")

        ' The angle is in radians and decides the sort direction below.
        Dim slotDirectionAngle As Double = Geometry.Vector3.angleBetween(plane.vVector, dir)

        Dim inSlot1 = ring.Ring.Slot IsNot Nothing AndAlso ring.Ring.Slot.Holes.Contains(h1)
        Dim inSlot2 = ring.Ring.Slot IsNot Nothing AndAlso ring.Ring.Slot.Holes.Contains(h2)

        Dim angle1 As Double = Double.NaN
        Dim angle2 As Double = Double.NaN

        If inSlot1 AndAlso inSlot2 Then
            ' Wenn beide Bohrungen im selben Schlitz liegen, werten wir immer die Reihenfolge anhand der Sortierung in den LST-Daten aus.
            Dim index1 = ring.Ring.Slot.Holes.IndexOf(h1)
            Dim index2 = ring.Ring.Slot.Holes.IndexOf(h2)
            Return index1.CompareTo(index2)
        End If

        ' Stays NaN without a slot, but it is read only for slot holes, which need a slot.
        Dim averageHoleAngle = If(ring?.Ring?.Slot Is Nothing, Double.NaN, ring.Ring.Slot.CalculateAverageSlotHoleAngle(plane.origin, dir))
        Dim reverseRotation = 1

        ' For example, an angle of 0.3 rad, below pi/2 (about 1.571), gives -1, so larger angles
        ' sort first.
        If slotDirectionAngle < Math.PI / 2 Then
            reverseRotation = -1
        End If

        If inSlot1 Then
            angle1 = averageHoleAngle
        Else
            angle1 = h1.GetSortingAngle(plane, dir, HoleExtensions.AngleWith.Origin)
        End If

        If inSlot2 Then
            angle2 = averageHoleAngle
        Else
            angle2 = h2.GetSortingAngle(plane, dir, HoleExtensions.AngleWith.Origin)
        End If

        ' Angles within 1e-6 count as equal and fall back to the angle against the axis.
        If DoubleHelper.DoubleEquals(angle1, angle2, 0.000001) Then
            Dim distance1 As Double = If(inSlot1, averageHoleAngle, h1.GetSortingAngle(plane, dir, HoleExtensions.AngleWith.Axis))
            Dim distance2 As Double = If(inSlot2, averageHoleAngle, h2.GetSortingAngle(plane, dir, HoleExtensions.AngleWith.Axis))
            Return reverseRotation * distance1.CompareTo(distance2)
        End If

        Return reverseRotation * angle1.CompareTo(angle2)
    End Function
End Class
