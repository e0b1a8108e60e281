' Exports hole collar positions as delimited text, one row per collar, to a supplied stream or a
' new file. Each tuple supplies a point, a RingEntity and a Hole; their ids and the point's
' coordinates become the five columns. Coordinates stay in metres when is_metric is True and are
' converted to feet otherwise. A missing tuple, entity or point gives empty fields instead of an
' exception.
Imports System.IO
Imports UUBase.Common.Math.Units
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Core
Imports calmeZo.Utilities.Strings

Public Class ExportHoleCollarsToCSV
    Inherits Aegis.ExportHoleCollarsBaseClass


    ''' <summary>
    ''' The constructor always overwrites this with its delimiter argument, so the comma default
    ''' never takes effect.
    ''' </summary>
    Private _delimiter As String = ","

    Public Sub New(item As IExportable, file_name As String, stream As Stream, delimiter As String)
        MyBase.New(item, file_name, stream)
        _delimiter = delimiter
    End Sub


    Public Overrides Sub Export(is_metric As Boolean)

        If _collars Is Nothing Then Return

        ' A supplied stream wins over the file name; the StreamWriter in WriteToStream closes it
        ' when disposed.
        If _stream IsNot Nothing Then

            WriteToStream(_stream, is_metric)

            Return

        End If

        ' With neither a stream nor a file name the export silently does nothing.
        If Not String.IsNullOrWhiteSpace(_file_name) Then

            Dim hole_collar_stream As FileStream = New FileStream(_file_name, FileMode.Create, FileAccess.Write)

            Using hole_collar_stream
                WriteToStream(hole_collar_stream, is_metric)
            End Using

            Return
        End If

    End Sub

    Private Sub WriteToStream(str As Stream, is_metric As Boolean)

        ' Converts metres to feet, so with is_metric False an easting of 100 m is written as about
        ' 328.08.
        Dim length_converter As New LengthConverter(Length.Unit.METER, Length.Unit.FOOT)

        Using sw = New StreamWriter(str)

            ' Appends after any existing stream content; a freshly created file is empty, so
            ' nothing is skipped.
            sw.BaseStream.Seek(0, SeekOrigin.[End])

            sw.WriteLine(String.Format("RING{0}HOLE{0}EASTING{0}NORTHING{0}ELEVATION", _delimiter))

            For Each h_pvt As Tuple(Of Point3, RingEntity, Hole) In _collars

                ' The null-conditional checks turn a null tuple or null entity into an empty
                ' field; the first column comes from the RingEntity, the second from the Hole.
                Dim stope As String = If(h_pvt?.Item2 IsNot Nothing, h_pvt.Item2.Id, String.Empty).WrapInQuotes(_delimiter)
                Dim ring As String = If(h_pvt?.Item3 IsNot Nothing, h_pvt.Item3.Id, String.Empty).WrapInQuotes(_delimiter)

                Dim c As Point3 = Nothing

                If h_pvt IsNot Nothing Then
                    c = h_pvt.Item1
                End If

                ' NaN marks a missing point so it can pass through conversion and be recognised
                ' again below.
                Dim easting_d As Double = If(c IsNot Nothing, h_pvt.Item1.x, Double.NaN)
                Dim northing_d As Double = If(h_pvt?.Item1 IsNot Nothing, h_pvt.Item1.y, Double.NaN)
                Dim elevation_d As Double = If(h_pvt?.Item1 IsNot Nothing, h_pvt.Item1.z, Double.NaN)

                If Not is_metric Then

                    easting_d = length_converter.ConvertFromBase(easting_d)
                    northing_d = length_converter.ConvertFromBase(northing_d)
                    elevation_d = length_converter.ConvertFromBase(elevation_d)

                End If

                ' NaN values become empty fields; other values use Double.ToString with the
                ' current culture's number format.
                Dim easting = If(Not Double.IsNaN(easting_d), easting_d.ToString(), String.Empty).WrapInQuotes(_delimiter)
                Dim northing = If(Not Double.IsNaN(northing_d), northing_d.ToString(), String.Empty).WrapInQuotes(_delimiter)
                Dim elevation = If(Not Double.IsNaN(elevation_d), elevation_d.ToString(), String.Empty).WrapInQuotes(_delimiter)

                ' Column order matches the header: ring, hole, easting, northing, elevation.
                sw.WriteLine(String.Format("{0}{1}{2}{1}{3}{1}{4}{1}{5}", stope, _delimiter, ring, easting, northing, elevation))

            Next

            sw.Flush()
        End Using
    End Sub
End Class
