' Orders items by the ring's collar-based sorting angle, from smallest to largest. With no ring,
' every pair compares as equal.
Imports UUBase.Common.Core

Public Class RingEntityItemPositionComparer
    Implements IComparer(Of Object)
    Private ReadOnly _re As RingEntity

    Public Sub New(ByVal re As RingEntity)
        _re = re
    End Sub
    Public Function Compare(x As Object, y As Object) As Integer Implements IComparer(Of Object).Compare
        If _re Is Nothing Then
            Return 0

        Else

            Dim a = _re.GetSortingAngle(x, HoleExtensions.AngleWith.Collar)
            Dim b = _re.GetSortingAngle(y, HoleExtensions.AngleWith.Collar)
            Return If(a < b, -1, If(a = b, 0, 1))

        End If

    End Function
End Class
