' Edits a wireframe polyline options object in place: Setup stores it and fills the display-mode
' selector and style panel from it, then each later selector change is written back to that same
' object.
Namespace Controls.PolylineStyle
Public Class PolylineOptionsEditorPanel

    Private _polylineOptions As Settings.New_Project_Settings.Misc._Settings_Objects.WireframeRenderSettings.PolylineOptions

    Public ReadOnly Property PolylineOptions As Settings.New_Project_Settings.Misc._Settings_Objects.WireframeRenderSettings.PolylineOptions
        Get
            Return _polylineOptions
        End Get
    End Property

    Sub Setup(ByVal options As Settings.New_Project_Settings.Misc._Settings_Objects.WireframeRenderSettings.PolylineOptions)
        _polylineOptions = options
        panel_pe.Setup(options.OverriddenPolylineStyle)
        cb_display.SelectedEnumValue = PolylineOptions.PolylineDisplayMode
        ' The style panel is editable only while the mode is OverrideStyle.
        panel_pe.Enabled = PolylineOptions.PolylineDisplayMode = Settings.New_Project_Settings.Misc._Settings_Objects.WireframeRenderSettings.PolylineOptions.DisplayMode.OverrideStyle

        ' Subscribed last, so setting the initial selection above does not run the handler and
        ' write back.
        AddHandler cb_display.SelectedValueChanged, AddressOf Me_SelectedValueChanged
    End Sub

    Private Sub Me_SelectedValueChanged(sender As Object, e As EventArgs)
        ' Changes the object passed to Setup directly.
        PolylineOptions.PolylineDisplayMode = cb_display.SelectedEnumValue

        panel_pe.Enabled = PolylineOptions.PolylineDisplayMode = Settings.New_Project_Settings.Misc._Settings_Objects.WireframeRenderSettings.PolylineOptions.DisplayMode.OverrideStyle
    End Sub


End Class
End Namespace
