Imports UUBase.Common.ObjectStyles
Imports UUBase.Common.Serialization
Imports UUBase.Common.String

Namespace Serialization

    ''' <summary>The saved form of a PolygonStyle: its fill (the hatch pattern as PNG bytes), outline and label.</summary>
    Public Class PolygonStyleDP

        Public Property BackgroundColor As Color
        Public Property HatchColor As Color
        ''' <summary>
        ''' Holds the bytes that BinaryWriterExtensions.ImageBytes makes from the fill's hatch
        ''' image; loading reads them back with BinaryReaderExtensions.ImageFromBytes, so the two
        ''' calls must stay paired.
        ''' </summary>
        Public Property HatchPattern As Byte()
        Public Property Outline As LineStyle2DP
        Public Property LabelText As String
        Public Property LabelTextStyle As TextStyleDP

        ''' <summary>Nothing gives Nothing.</summary>
        Public Shared Function GetDataPackage(style As PolygonStyle) As PolygonStyleDP
            If style Is Nothing Then Return Nothing
            ' The fill is flattened into three fields and the label into two, so the package holds
            ' no FillStyle or TextLabel object; style.Fill and style.Label are read directly and
            ' must both be set.
            Return New PolygonStyleDP With {
                .BackgroundColor = style.Fill.BackgroundColor,
                .HatchColor = style.Fill.HatchColor,
                .HatchPattern = BinaryWriterExtensions.ImageBytes(style.Fill.HatchPattern),
                .Outline = LineStyle2DP.GetDataPackage(style.Outline),
                .LabelText = style.Label.Text,
                .LabelTextStyle = TextStyleDP.GetDataPackage(style.Label.TextStyle)
            }
        End Function

        ''' <summary>Nothing gives Nothing; a missing outline or label style is a new one.</summary>
        Public Shared Function LoadFromDataPackage(dp As PolygonStyleDP) As PolygonStyle
            If dp Is Nothing Then Return Nothing
            ' Only the background colour goes through the FillStyle constructor; the hatch colour
            ' and the pattern decoded from its bytes are set afterwards.
            Dim fill As New FillStyle(dp.BackgroundColor) With {
                .HatchColor = dp.HatchColor,
                .HatchPattern = BinaryReaderExtensions.ImageFromBytes(dp.HatchPattern)
            }
            ' LoadFromDataPackage gives Nothing for a missing outline package, and If turns that
            ' into a new default LineStyle2.
            Dim outline = If(LineStyle2DP.LoadFromDataPackage(dp.Outline), New LineStyle2())
            ' Missing label text becomes the empty string and a missing text style becomes a new
            ' TextStyle.
            Dim label As New TextLabel(If(dp.LabelText, String.Empty), If(TextStyleDP.LoadFromDataPackage(dp.LabelTextStyle), New TextStyle()))
            Return New PolygonStyle(fill, outline, label)
        End Function

    End Class

End Namespace
