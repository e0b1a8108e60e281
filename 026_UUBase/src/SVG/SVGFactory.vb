Imports System.IO
Imports System.IO.Compression
Imports System.Text
Imports System.Xml.Linq

Namespace SVG

    ''' <summary>Makes stamps from SVG text, from the SVG files of a folder, and from the SVG files in a ZIP archive.</summary>
    Public NotInheritable Class SVGFactory

        Private Sub New()
        End Sub

        Public Shared Function FromXmlString(xml As String) As SVGStamp
            Return New SVGStamp(XDocument.Parse(xml))
        End Function

        ''' <summary>
        ''' A stamp of each .svg file in the folder (and, when recursive, in the folders below it),
        ''' in name order. A file that doesn't read as SVG is left out; a missing folder gives none.
        ''' </summary>
        Public Shared Function LoadSVGFilesFromFolder(folder As String, recursive As Boolean) As List(Of SVGStamp)
            Dim stamps As New List(Of SVGStamp)
            If Not Directory.Exists(folder) Then Return stamps
            Dim searchOption = If(recursive, IO.SearchOption.AllDirectories, IO.SearchOption.TopDirectoryOnly)
            For Each file In Directory.GetFiles(folder, "*.svg", searchOption).OrderBy(Function(name) name, StringComparer.OrdinalIgnoreCase)
                Dim stamp = TryLoad(Function() New SVGStamp(file))
                If stamp IsNot Nothing Then stamps.Add(stamp)
            Next
            Return stamps
        End Function

        ''' <summary>A stamp of each .svg entry of the ZIP archive, in archive order; entries that don't read as SVG are left out.</summary>
        Public Shared Function LoadSVGsFromZIP(fileName As String) As List(Of SVGStamp)
            Dim stamps As New List(Of SVGStamp)
            For Each entry In ReadZipEntries(File.ReadAllBytes(fileName))
                If Not entry.Key.EndsWith(".svg", StringComparison.OrdinalIgnoreCase) Then Continue For
                Dim stamp = TryLoad(Function() FromXmlString(Encoding.UTF8.GetString(entry.Value)))
                If stamp IsNot Nothing Then stamps.Add(stamp)
            Next
            Return stamps
        End Function

        Private Shared Function TryLoad(load As Func(Of SVGStamp)) As SVGStamp
            Try
                Return load()
            Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is Xml.XmlException OrElse TypeOf ex Is Global.Svg.SvgException
                Return Nothing
            End Try
        End Function

        ''' <summary>
        ''' The files of a ZIP archive, by name: its central directory lists each file, its
        ''' compression (stored or deflated) and where its local header starts. Not a ZIP archive
        ''' throws InvalidDataException.
        ''' </summary>
        Private Shared Iterator Function ReadZipEntries(archive As Byte()) As IEnumerable(Of KeyValuePair(Of String, Byte()))
            Dim endRecord = -1
            For i = archive.Length - 22 To 0 Step -1
                If BitConverter.ToInt32(archive, i) = &H6054B50 Then endRecord = i : Exit For
            Next
            If endRecord < 0 Then Throw New InvalidDataException("The file is not a ZIP archive.")

            Dim count As Integer = BitConverter.ToUInt16(archive, endRecord + 10)
            Dim position = BitConverter.ToInt32(archive, endRecord + 16)
            For entry = 1 To count
                If BitConverter.ToInt32(archive, position) <> &H2014B50 Then Throw New InvalidDataException("The ZIP directory is damaged.")
                Dim method As Integer = BitConverter.ToUInt16(archive, position + 10)
                Dim compressedSize = BitConverter.ToInt32(archive, position + 20)
                Dim nameLength As Integer = BitConverter.ToUInt16(archive, position + 28)
                Dim extraLength As Integer = BitConverter.ToUInt16(archive, position + 30)
                Dim commentLength As Integer = BitConverter.ToUInt16(archive, position + 32)
                Dim localHeader = BitConverter.ToInt32(archive, position + 42)
                Dim name = Encoding.UTF8.GetString(archive, position + 46, nameLength)
                position += 46 + nameLength + extraLength + commentLength

                Dim dataStart = localHeader + 30 + BitConverter.ToUInt16(archive, localHeader + 26) + BitConverter.ToUInt16(archive, localHeader + 28)
                If method = 0 Then
                    Yield New KeyValuePair(Of String, Byte())(name, archive.Skip(dataStart).Take(compressedSize).ToArray())
                ElseIf method = 8 Then
                    Using compressed As New MemoryStream(archive, dataStart, compressedSize), inflater As New DeflateStream(compressed, CompressionMode.Decompress), content As New MemoryStream()
                        inflater.CopyTo(content)
                        Yield New KeyValuePair(Of String, Byte())(name, content.ToArray())
                    End Using
                End If
            Next
        End Function

    End Class

End Namespace
