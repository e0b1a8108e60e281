Partial Public Class IconMappingSettings

    ''' <summary>No mappings yet, and a default and an empty mapping with no icon, which Load copies into.</summary>
    Public Sub New()
        _mappings = New List(Of SVGIconMapping)
        _default = New SVGIconMapping()
        _empty = New SVGIconMapping()
    End Sub

End Class
