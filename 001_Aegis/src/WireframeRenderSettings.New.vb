Partial Public Class WireframeRenderSettings

    ''' <summary>No conditional styles yet: an empty list, which Load fills and the wireframe renderers read.</summary>
    Public Sub New()
        _conditionalStyles = New List(Of WireframeConditionalStyle)
    End Sub

End Class
