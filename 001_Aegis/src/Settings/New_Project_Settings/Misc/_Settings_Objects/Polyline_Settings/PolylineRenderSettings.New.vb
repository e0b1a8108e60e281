Namespace Settings.New_Project_Settings.Misc._Settings_Objects.Polyline_Settings
    Partial Public Class PolylineRenderSettings

        ''' <summary>No conditional styles yet: an empty list, which Load fills and the polyline renderers read.</summary>
        Public Sub New()
            _conditionalStyles = New List(Of PolylineConditionalStyle)
        End Sub

    End Class
End Namespace
