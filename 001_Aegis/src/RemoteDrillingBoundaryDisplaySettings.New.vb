Imports UUBase.Common.ObjectStyles

Partial Public Class RemoteDrillingBoundaryDisplaySettings

    ''' <summary>A default outline style, which Load copies into.</summary>
    Public Sub New()
        _OutlineStyle = New LineStyle2()
    End Sub

End Class
