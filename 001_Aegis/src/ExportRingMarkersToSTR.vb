' Writes ring markers to a Surpac string file, one string record per marker line, each tagged with
' its stope and ring names. Export builds the whole document first through
' CreateRingMarkersDocument, which gets its scale factor from AddSurpacStringDoctument. The file
' is opened only after that, so an empty marker list leaves any existing file untouched.
Imports System.IO
Imports UU_IO.Surpac
Imports UU_IO.Surpac.SurpacStringDocument
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Math.Units

Public Class ExportRingMarkersToSTR
    Inherits ExportRingMarkersBaseClass
    Private Const ringMarkerLayerName As String = "RING MARKER"
    Dim _FileName As String

    Public Sub New(item As IExportable, file_name As String)
        MyBase.New(item)
        _FileName = file_name
    End Sub

    Public Overrides Sub Export(ByVal is_metric As Boolean)
        Dim _Document As SurpacStringDocument = CreateRingMarkersDocument(_RingMarkers, is_metric)

        If _Document Is Nothing OrElse String.IsNullOrEmpty(_FileName) Then
            Exit Sub
        End If

        ' FileMode.Create truncates an existing file, so an earlier export at this path is
        ' replaced rather than appended to.
        Using _Writer As New StreamWriter(File.Open(_FileName, FileMode.Create, FileAccess.Write))
            _Writer.Write(_Document.ConstructDocument())
            _Writer.Flush()
        End Using

    End Sub

    Private Function AddSurpacStringDoctument(docName As String, is_metric As Boolean) _
        As SurpacStringDocument

        ' The scale factor is 1 for metric, otherwise the meters-to-feet ratio of about 3.28.
        Return New SurpacStringDocument(docName) With {
            .ScaleFactor = If(is_metric, 1D, Length.Convert(1D, Length.Unit.Meters, Length.Unit.Feet))
        }
    End Function

    Private Function CreateRingMarkersDocument(_RingMarkers As List(Of RingMarker),
        ByVal is_metric As Boolean) _
        As SurpacStringDocument

        If _RingMarkers Is Nothing OrElse _RingMarkers.Count = 0 Then
            Return Nothing
        End If
        Dim _Document As SurpacStringDocument = AddSurpacStringDoctument(ringMarkerLayerName, is_metric)
        Dim _lineOptions As SurpacStringRecordOption = AvailableSurpacStringRecordOptions.Load().RingMarkers
        For Each marker In _RingMarkers
            If marker.MarkerLine IsNot Nothing AndAlso marker.MarkerLine.points IsNot Nothing Then

                ' Markers whose line is missing or has no points are skipped rather than written
                ' as empty strings.
                If marker.MarkerLine.points.Count = 0 Then Continue For
                _Document.AddLine(marker.MarkerLine.points, _lineOptions, marker.StopeName, marker.RingName, String.Empty, String.Empty)

            End If

        Next
        Return _Document

    End Function
End Class
