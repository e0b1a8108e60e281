' A ring marker that also records the horizontal laser offset used to place it.
Partial Public Class RingLaserLineMarker
    Inherits RingMarker
    Public Sub New(ring As RingEntity, markerLength As Double)
        MyBase.New(ring, markerLength)
    End Sub

    Public Property LaserOffset As Double

End Class
