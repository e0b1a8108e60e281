Imports System.Drawing.Imaging
Imports System.IO
Imports System.Runtime.CompilerServices
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.ObjectStyles

Namespace Common.Serialization

    ''' <summary>
    ''' Writes the base library's values into the binary files (projects, settings). Each style
    ''' starts with its format version; BinaryReaderExtensions reads them back in the same order.
    ''' </summary>
    Public Module BinaryWriterExtensions

        Friend Const LineStyleVersion As Integer = 1
        Friend Const TextStyleVersion As Integer = 1
        Friend Const PolygonStyleVersion As Integer = 1

        ''' <summary>X, Y and Z.</summary>
        <Extension>
        Public Sub Write(writer As BinaryWriter, point As Point3)
            writer.Write(point.X)
            writer.Write(point.Y)
            writer.Write(point.Z)
        End Sub

        ''' <summary>X, Y and Z.</summary>
        <Extension>
        Public Sub Write(writer As BinaryWriter, vector As Vector3)
            writer.Write(vector.X)
            writer.Write(vector.Y)
            writer.Write(vector.Z)
        End Sub

        ''' <summary>Version, colour (ARGB), thickness and dash style.</summary>
        <Extension>
        Public Sub Write(writer As BinaryWriter, style As LineStyle2)
            writer.Write(LineStyleVersion)
            writer.Write(style.Color.ToArgb())
            writer.Write(style.Thickness)
            writer.Write(CInt(style.DashStyle))
        End Sub

        ''' <summary>Version, font family name, size, font style, text colour and background colour (ARGB).</summary>
        <Extension>
        Public Sub Write(writer As BinaryWriter, style As TextStyle)
            writer.Write(TextStyleVersion)
            writer.Write(style.FontFamily.Name)
            writer.Write(style.FontSize)
            writer.Write(CInt(style.FontStyle))
            writer.Write(style.TextColor.ToArgb())
            writer.Write(style.BackgroundColor.ToArgb())
        End Sub

        ''' <summary>
        ''' Version, background and hatch colours (ARGB), whether a hatch pattern follows and the
        ''' pattern (its PNG bytes, their count first), the outline and the label's text and style.
        ''' </summary>
        <Extension>
        Public Sub Write(writer As BinaryWriter, style As PolygonStyle)
            writer.Write(PolygonStyleVersion)
            writer.Write(style.Fill.BackgroundColor.ToArgb())
            writer.Write(style.Fill.HatchColor.ToArgb())
            Dim pattern = ImageBytes(style.Fill.HatchPattern)
            writer.Write(pattern IsNot Nothing)
            If pattern IsNot Nothing Then
                writer.Write(pattern.Length)
                writer.Write(pattern)
            End If
            writer.Write(style.Outline)
            writer.Write(If(style.Label.Text, String.Empty))
            writer.Write(style.Label.TextStyle)
        End Sub

        ''' <summary>A bitmap as PNG bytes; Nothing for none.</summary>
        Friend Function ImageBytes(image As Bitmap) As Byte()
            If image Is Nothing Then Return Nothing
            Using stream As New MemoryStream()
                image.Save(stream, ImageFormat.Png)
                Return stream.ToArray()
            End Using
        End Function

    End Module

End Namespace
