Namespace Settings.New_Project_Settings.Misc._Settings_Objects.PointRenderSettings
    Partial Public Class AnnotatedPointDisplaySettings

        ''' <summary>No conditional styles yet: an empty list, which Load fills and the point renderers read.</summary>
        Public Sub New()
            _ConditionalStyles = New List(Of PointConditionalStyle)
        End Sub

    End Class
End Namespace
