Imports System.Drawing.Drawing2D
Imports System.IO
Imports System.Runtime.CompilerServices
Imports calmeZo.Utilities.Serialization.Binary
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.ObjectStyles
Imports UUBase.Common.String

Namespace Common.Serialization

    ''' <summary>
    ''' Reads back what BinaryWriterExtensions wrote. A style of a format version this program
    ''' doesn't know throws VersionReadNotSupportedException.
    ''' </summary>
    Public Module BinaryReaderExtensions

        <Extension>
        Public Function ReadPoint3(reader As BinaryReader) As Point3
            ' VB evaluates arguments left to right, so the three reads take X, Y and Z in the
            ' order Write(Point3) puts them.
            Return New Point3(reader.ReadDouble(), reader.ReadDouble(), reader.ReadDouble())
        End Function

        <Extension>
        Public Function ReadVector3(reader As BinaryReader) As Vector3
            Return New Vector3(reader.ReadDouble(), reader.ReadDouble(), reader.ReadDouble())
        End Function

        <Extension>
        Public Function ReadLineStyle(reader As BinaryReader) As LineStyle2
            ' The version Int32 is checked before any value is read, so an unknown format stops
            ' here rather than misreading the fields after it.
            VersionHelpers.CheckVersion(BinaryWriterExtensions.LineStyleVersion, reader.ReadInt32(), NameOf(LineStyle2))
            ' The colour is read as an ARGB Int32, then the thickness as a Single, then the dash
            ' style as an Int32 cast back to DashStyle.
            Return New LineStyle2(Color.FromArgb(reader.ReadInt32()), reader.ReadSingle(), CType(reader.ReadInt32(), DashStyle))
        End Function

        <Extension>
        Public Function ReadTextStyle(reader As BinaryReader) As TextStyle
            VersionHelpers.CheckVersion(BinaryWriterExtensions.TextStyleVersion, reader.ReadInt32(), NameOf(TextStyle))
            ' The font values go into locals because the stream holds family, size, style, text
            ' colour and background, while the constructor takes text colour, font and background.
            Dim family = reader.ReadString()
            Dim size = reader.ReadSingle()
            Dim style = CType(reader.ReadInt32(), FontStyle)
            ' Passing the Font fills family, size and style through SetFont, so the style gets all
            ' five values.
            Return New TextStyle(Color.FromArgb(reader.ReadInt32()), New Font(family, size, style), Color.FromArgb(reader.ReadInt32()))
        End Function

        <Extension>
        Public Function ReadPolygonStyle(reader As BinaryReader) As PolygonStyle
            VersionHelpers.CheckVersion(BinaryWriterExtensions.PolygonStyleVersion, reader.ReadInt32(), NameOf(PolygonStyle))
            Dim fill As New FillStyle(Color.FromArgb(reader.ReadInt32())) With {.HatchColor = Color.FromArgb(reader.ReadInt32())}
            ' The Boolean says whether a PNG block follows. Its Int32 length is read first and
            ' gives ReadBytes its count. Without a block, HatchPattern is not set here.
            If reader.ReadBoolean() Then fill.HatchPattern = ImageFromBytes(reader.ReadBytes(reader.ReadInt32()))
            ' The outline and the label's style each carry their own version header, which their
            ' readers check.
            Dim outline = reader.ReadLineStyle()
            ' The writer stores a Nothing label text as an empty string, so such a label reads
            ' back with empty text.
            Dim label As New TextLabel(reader.ReadString(), reader.ReadTextStyle())
            Return New PolygonStyle(fill, outline, label)
        End Function

        ''' <summary>A bitmap of PNG bytes, kept apart from the stream they came from.</summary>
        Friend Function ImageFromBytes(bytes As Byte()) As Bitmap
            If bytes Is Nothing Then Return Nothing
            ' A Bitmap made from a stream needs that stream for its whole life. Copying it into a
            ' new Bitmap lets both the stream and the first image be disposed when Using ends.
            Using stream As New MemoryStream(bytes), image As New Bitmap(stream)
                Return New Bitmap(image)
            End Using
        End Function

    End Module

End Namespace
