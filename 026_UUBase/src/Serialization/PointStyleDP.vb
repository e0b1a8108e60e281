Imports UUBase.Common.ObjectStyles

Namespace Serialization

    ''' <summary>The saved form of a PointStyle: the symbol's SVG as XML text.</summary>
    Public Class PointStyleDP

        Public Property XmlData As String
        Public Property Scale As Double
        Public Property Color As Color
        Public Property TextStyle As TextStyleDP

        ''' <summary>Nothing gives Nothing.</summary>
        Public Shared Function GetDataPackage(style As PointStyle) As PointStyleDP
            If style Is Nothing Then Return Nothing
            Return New PointStyleDP With {
                .XmlData = style.XmlData,
                .Scale = style.Scale,
                .Color = style.Color,
                .TextStyle = TextStyleDP.GetDataPackage(style.TextStyle)
            }
        End Function

        ''' <summary>Nothing gives Nothing; a missing symbol is the solid dot, a missing text style a new one.</summary>
        Public Shared Function LoadFromDataPackage(dp As PointStyleDP) As PointStyle
            If dp Is Nothing Then Return Nothing
            Dim style As New PointStyle() With {.Scale = dp.Scale, .Color = dp.Color}
            If dp.XmlData IsNot Nothing Then style.XmlData = dp.XmlData
            If dp.TextStyle IsNot Nothing Then style.TextStyle = TextStyleDP.LoadFromDataPackage(dp.TextStyle)
            Return style
        End Function

    End Class

End Namespace
