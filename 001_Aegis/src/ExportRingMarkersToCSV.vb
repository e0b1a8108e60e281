' Writes ring markers to a new CSV file: a generated-by line carrying the current time, a header
' row, then two rows per marker for the first and last points of its marker line, labelled PIVOT
' and HINGE. Markers without a marker line are skipped. Coordinates are converted from metres to
' feet when is_metric is False.
Imports UUBase.Common.Math.Units
Imports System.IO

Public Class ExportRingMarkersToCSV
    Inherits Aegis.ExportRingMarkersBaseClass


    Private Const RING As String = "RING"
    Private Const AZIMUTH As String = "AZIMUTH"


    ''' <summary>
    ''' Stored here because the base constructor receives only the item.
    ''' </summary>
    Private _file_name As String

    Public Sub New(item As IExportable, file_name As String)
        MyBase.New(item)
        _file_name = file_name
    End Sub

    Public Overrides Sub Export(is_metric As Boolean)

        ' A null or empty marker list creates no file, so an existing file is left untouched.
        If _RingMarkers IsNot Nothing AndAlso _RingMarkers.Count > 0 Then

            Dim length_converter As LengthConverter = New LengthConverter(Length.Unit.METER, Length.Unit.FOOT)

            ' FileMode.Create replaces any existing file, and the writer is disposed before the
            ' file stream.
            Using rmf = New FileStream(_file_name, FileMode.Create, FileAccess.Write), sw = New StreamWriter(rmf)

                With sw

                    .BaseStream.Seek(0, SeekOrigin.[End])

                    ' The resource format string receives the local current time as its first
                    ' argument.
                    .WriteLine(String.Format(My.Resources.UI_Strings.str_Generated_by_Aegis, DateTime.Now.ToLocalTime))

                    Dim headers As List(Of String) = New List(Of String)(New String() {"CP_ID", "NAME", "CENTROID_X", "CENTROID_Y", "CENTROID_Z", "TYPE", "AZIMUTH"})

                    .WriteLine(String.Join(",", headers.ToArray()))

                    For Each ring_pivot In _RingMarkers

                        ' Only MarkerLine is checked; Ring, its RingSet and its Scenario must be
                        ' non-null or the row writes below throw.
                        If ring_pivot.MarkerLine Is Nothing Then Continue For

                        Dim x, y, z As Double

                        x = If(is_metric, ring_pivot.MarkerLine.FirstPoint.x, length_converter.ConvertFromBase(ring_pivot.MarkerLine.FirstPoint.x))
                        y = If(is_metric, ring_pivot.MarkerLine.FirstPoint.y, length_converter.ConvertFromBase(ring_pivot.MarkerLine.FirstPoint.y))
                        z = If(is_metric, ring_pivot.MarkerLine.FirstPoint.z, length_converter.ConvertFromBase(ring_pivot.MarkerLine.FirstPoint.z))

                        ' Each row holds the scenario id, ring set id, ring id, the point type,
                        ' then x, y and z.
                        .WriteLine(String.Join(",", New String() {ring_pivot.Ring.RingSet.Scenario.ID, ring_pivot.Ring.RingSet.ID, ring_pivot.Ring.Id, "PIVOT", x.ToString(), y.ToString(), z.ToString()}))

                        ' The marker line's last point is written as the HINGE row, after the
                        ' PIVOT row from its first point.
                        x = If(is_metric, ring_pivot.MarkerLine.LastPoint.x, length_converter.ConvertFromBase(ring_pivot.MarkerLine.LastPoint.x))
                        y = If(is_metric, ring_pivot.MarkerLine.LastPoint.y, length_converter.ConvertFromBase(ring_pivot.MarkerLine.LastPoint.y))
                        z = If(is_metric, ring_pivot.MarkerLine.LastPoint.z, length_converter.ConvertFromBase(ring_pivot.MarkerLine.LastPoint.z))

                        .WriteLine(String.Join(",", New String() {ring_pivot.Ring.RingSet.Scenario.ID, ring_pivot.Ring.RingSet.ID, ring_pivot.Ring.Id, "HINGE", x.ToString(), y.ToString(), z.ToString()}))

                    Next

                End With

            End Using

        End If

    End Sub

End Class
