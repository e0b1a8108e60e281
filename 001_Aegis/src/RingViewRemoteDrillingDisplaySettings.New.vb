Imports UUBase.Common.ObjectStyles

Partial Public Class RingViewRemoteDrillingDisplaySettings

    ''' <summary>
    ''' A default marker line style and an empty boundary list, which Load copies into (it needs
    ''' both, and every getter of the ring views reads them without a check).
    ''' </summary>
    Public Sub New()
        _MarkerLineStyle = New LineStyle2()
        _DrillingBoundaries = New List(Of RemoteDrillingBoundaryDisplaySettings)
    End Sub

End Class
