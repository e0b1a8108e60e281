' Exports ring pivot points as delimited rows holding a ring id and easting, northing and
' elevation, written to a supplied stream or a new file. Export chooses the target and
' WriteToStream does the formatting, converting metres to feet when is_metric is False. A missing
' tuple, ring or point produces empty fields instead of an exception.
Imports System.IO
Imports UUBase.Common.Math.Units
Imports UUBase.Common.Math.Geometry
Imports calmeZo.Utilities.Strings

Public Class ExportPivotsToCSV
    Inherits Aegis.ExportHolePivotsBaseClass


    ''' <summary>
    ''' No constructor sets this, so rows are always comma-separated.
    ''' </summary>
    Private _delimiter As String = ","

    Public Sub New(item As IExportable, file_name As String, Optional stream As Stream = Nothing)
        MyBase.New(item, file_name, stream)
    End Sub


    Public Overrides Sub Export(is_metric As Boolean)

        If _pivots Is Nothing Then Return

        ' A supplied stream takes precedence; the StreamWriter in WriteToStream closes it when
        ' disposed.
        If _stream IsNot Nothing Then

            WriteToStream(_stream, is_metric)

            Return

        End If

        ' With no stream and a blank file name nothing is written.
        If Not String.IsNullOrWhiteSpace(_file_name) Then

            Dim stream = New FileStream(_file_name, System.IO.FileMode.Create, System.IO.FileAccess.Write)

            Using stream
                WriteToStream(stream, is_metric)
            End Using

            Return
        End If

    End Sub

    Private Sub WriteToStream(str As Stream, is_metric As Boolean)

        ' Metres to feet, so an elevation of 50 m becomes about 164.04 when is_metric is False.
        Dim length_converter As LengthConverter = New LengthConverter(Length.Unit.METER, Length.Unit.FOOT)

        Using sw = New StreamWriter(str)

            ' Appends after any existing stream content; a newly created file is empty.
            sw.BaseStream.Seek(0, System.IO.SeekOrigin.[End])

            sw.WriteLine(String.Format("RING{0}EASTING{0}NORTHING{0}ELEVATION", _delimiter))

            For Each h_pvt As Tuple(Of Point3, RingEntity) In _pivots

                ' Despite its name, hole_id holds the RingEntity's Id, matching the RING header.
                Dim hole_id As String = If(h_pvt?.Item2 IsNot Nothing, h_pvt.Item2.Id, String.Empty).WrapInQuotes(_delimiter)

                ' NaN marks a missing point, so the IsNaN checks below can still detect it after
                ' conversion.
                Dim easting_d As Double = If(h_pvt?.Item1 IsNot Nothing, h_pvt.Item1.x, Double.NaN)
                Dim northing_d As Double = If(h_pvt?.Item1 IsNot Nothing, h_pvt.Item1.y, Double.NaN)
                Dim elevation_d As Double = If(h_pvt?.Item1 IsNot Nothing, h_pvt.Item1.z, Double.NaN)

                If Not is_metric Then

                    easting_d = length_converter.ConvertFromBase(easting_d)
                    northing_d = length_converter.ConvertFromBase(northing_d)
                    elevation_d = length_converter.ConvertFromBase(elevation_d)

                End If

                ' NaN becomes an empty field; other values are formatted with the current culture.
                Dim easting As String = If(Not Double.IsNaN(easting_d), easting_d.ToString(), String.Empty).WrapInQuotes(_delimiter)
                Dim northing As String = If(Not Double.IsNaN(northing_d), northing_d.ToString(), String.Empty).WrapInQuotes(_delimiter)
                Dim elevation As String = If(Not Double.IsNaN(elevation_d), elevation_d.ToString(), String.Empty).WrapInQuotes(_delimiter)

                ' Four columns in header order: ring, easting, northing, elevation.
                sw.WriteLine(String.Format("{0}{1}{2}{1}{3}{1}{4}", hole_id, _delimiter, easting, northing, elevation))

            Next

            sw.Flush()

        End Using

    End Sub

End Class
