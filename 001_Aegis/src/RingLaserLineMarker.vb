Partial Public Class RingLaserLineMarker
    Inherits RingMarker
    ''' <summary>
    ''' Nothing in this class constrains its sign or units.
    ''' </summary>
    Public Property LaserOffset As Double

End Class
