Partial Public Class CircleOverlayDisplaySettings

    ''' <summary>A default circle line style, which Load copies into.</summary>
    Public Sub New()
        _DefaultCircleStyle = New UUBase.Common.ObjectStyles.LineStyle2()
    End Sub

End Class
