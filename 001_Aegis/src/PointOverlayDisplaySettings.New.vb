Partial Public Class PointOverlayDisplaySettings

    ''' <summary>A default cross line style, which Load copies into.</summary>
    Public Sub New()
        _CrossLineStyle = New UUBase.Common.ObjectStyles.LineStyle2()
    End Sub

End Class
