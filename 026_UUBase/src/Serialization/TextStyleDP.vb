Imports UUBase.Common.ObjectStyles

Namespace Serialization

    ''' <summary>The saved form of a TextStyle: the font as its family name, size and style.</summary>
    Public Class TextStyleDP

        Public Property FontFamily As String
        Public Property FontSize As Single
        Public Property FontStyle As FontStyle
        Public Property TextColor As Color
        Public Property BackgroundColor As Color

        ''' <summary>Nothing gives Nothing.</summary>
        Public Shared Function GetDataPackage(style As TextStyle) As TextStyleDP
            If style Is Nothing Then Return Nothing
            Return New TextStyleDP With {
                .FontFamily = style.FontFamily.Name,
                .FontSize = style.FontSize,
                .FontStyle = style.FontStyle,
                .TextColor = style.TextColor,
                .BackgroundColor = style.BackgroundColor
            }
        End Function

        ''' <summary>Nothing gives Nothing. A font family this machine lacks is replaced as Font does.</summary>
        Public Shared Function LoadFromDataPackage(dp As TextStyleDP) As TextStyle
            If dp Is Nothing Then Return Nothing
            Return New TextStyle(dp.TextColor, New Font(If(dp.FontFamily, String.Empty), dp.FontSize, dp.FontStyle), dp.BackgroundColor)
        End Function

    End Class

End Namespace
