' Writes the charge points held by the base class as comma-separated text, either into a
' caller-supplied stream or into a newly created file. Export chooses the target, then
' WriteChargePointFile writes one header row and hands the shared writer and delimiter to each
' charge point, which writes its own row.
Imports System.IO
Imports UUBase.Common.Math.Units

Public Class ExportChargePointsToCSV
    Inherits Aegis.ExportChargePointsBaseClass

    Private sv_delimiter As String = ","

    Public Sub New(item As IExportable, fileName As String, Optional stream As Stream = Nothing)
        MyBase.New(item, fileName, stream)
    End Sub

    Public Overrides Sub Export(isMetric As Boolean)

        If _chargePoints Is Nothing Then Return

        ' A supplied stream takes precedence over the file name, and disposing the StreamWriter in
        ' WriteChargePointFile closes it by default.
        If _stream IsNot Nothing Then

            WriteChargePointFile(_stream, isMetric)

            Return

        End If

        ' With no stream and a blank file name nothing is written and no error is raised.
        If String.IsNullOrWhiteSpace(_fileName) Then Return

        Dim charge_point_stream As FileStream = New FileStream(_fileName, FileMode.Create, FileAccess.Write)
        Using charge_point_stream
            WriteChargePointFile(charge_point_stream, isMetric)
        End Using

    End Sub

    Private Sub WriteChargePointFile(s As Stream, b_is_metric As Boolean)

        Dim length_converter As LengthConverter = New LengthConverter(Length.Unit.METER, Length.Unit.D_INCH)

        ' write out all relevant charge data here

        Using writer = New StreamWriter(s)
            ' Moves to the end so rows are appended after any existing content; a file opened with
            ' FileMode.Create is empty, so this has no effect there.
            writer.BaseStream.Seek(0, SeekOrigin.End)

            writer.WriteLine(String.Join(sv_delimiter, New String() {"CP_ID", "BH_ID", "LEVEL", "DS", "BS", "BS_ANGLE", "TYPE", "CODE", "EASTING", "NORTHING", "ELEVATION"}))

            _chargePoints.ForEach(Sub(cp) cp.WriteChargeDataToCsvStream(writer, b_is_metric, sv_delimiter))

            writer.Flush()
        End Using

    End Sub
End Class
