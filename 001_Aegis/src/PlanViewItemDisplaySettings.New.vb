Partial Public Class PlanViewItemDisplaySettings

    ''' <summary>
    ''' Default adjacent-ring, wireframe, polyline and point settings: Clone and Load call into
    ''' them without a check (the marker line and grid settings make their own on first read).
    ''' </summary>
    Public Sub New()
        _adjacentRingSettings = New AdjacentRingsReportItemDisplaySettings()
        _wireframeRenderSettings = New WireframeRenderSettings()
        _polylineRenderSettings = New Settings.New_Project_Settings.Misc._Settings_Objects.Polyline_Settings.PolylineRenderSettings()
        _annotatedPointDisplaySettings = New Settings.New_Project_Settings.Misc._Settings_Objects.PointRenderSettings.AnnotatedPointDisplaySettings()
    End Sub

End Class
