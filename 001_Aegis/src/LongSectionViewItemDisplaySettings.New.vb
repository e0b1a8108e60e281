Partial Public Class LongSectionViewItemDisplaySettings

    ''' <summary>
    ''' Default adjacent-ring, wireframe, polyline and point settings: Load calls into them without
    ''' a check (the marker line and grid settings make their own on first read).
    ''' </summary>
    Public Sub New()
        _adjacentringreportitemdisplaysettings = New AdjacentRingsReportItemDisplaySettings()
        _wireframe_render_settings = New WireframeRenderSettings()
        _polylinerendersettings = New Settings.New_Project_Settings.Misc._Settings_Objects.Polyline_Settings.PolylineRenderSettings()
        _annotatedpointdisplaysettings = New Settings.New_Project_Settings.Misc._Settings_Objects.PointRenderSettings.AnnotatedPointDisplaySettings()
    End Sub

End Class
