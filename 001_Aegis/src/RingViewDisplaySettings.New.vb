Partial Public Class RingViewDisplaySettings

    ''' <summary>
    ''' Default toe and collar circle overlays, overlay points and backsight point settings, which Load and Clone copy into
    ''' (the other settings make their own on first read).
    ''' </summary>
    Public Sub New()
        m_ToeCircleOverlayDisplaySettings = New CircleOverlayDisplaySettings()
        m_CollarCircleOverlayDisplaySettings = New CircleOverlayDisplaySettings()
        m_OverlayPointsDisplaySettings = New OverlayPointsDisplaySettings()
        m_BacksightPointSettings = New RingViewBacksightPointSettings()
    End Sub

End Class
