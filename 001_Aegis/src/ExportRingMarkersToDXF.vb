' Turns each ring marker's line into a DXF polyline and writes all of them to one file with a
' single DXFDocument.Write call. The markers come from the inherited _RingMarkers list, and the
' file name and 3-D flag are fixed by the constructor.
Imports UU_IO.DXF
Imports UU_IO.DXF.Geometry
Imports UUBase.Common.Math.Units

Public Class ExportRingMarkersToDXF
    Inherits ExportRingMarkersBaseClass
    Private IsCreate3dDXF As Boolean

    Dim _FileName As String

    ''' <summary>create3dDXF puts every marker line on one "3D" layer (3-D polylines in DXF viewers).</summary>
    Public Sub New(item As IExportable, file_name As String, create3dDXF As Boolean)
        MyBase.New(item)
        _FileName = file_name
        IsCreate3dDXF = create3dDXF
    End Sub

    Public Overrides Sub Export(ByVal is_metric As Boolean)

        Dim polys As List(Of Polyline)
        Dim lastIndex, markerIndex As Integer

        ' With no markers, no file is created at all, not even an empty DXF.
        If _RingMarkers Is Nothing OrElse _RingMarkers.Count = 0 Then
            Exit Sub
        End If

        polys = New List(Of Polyline)
        lastIndex = _RingMarkers.Count - 1
        For markerIndex = 0 To lastIndex
            Dim marker As RingMarker = _RingMarkers(markerIndex)
            Dim points As New List(Of Point3D)
            If marker.MarkerLine Is Nothing Then Continue For
            For Each markerPoint In marker.MarkerLine.points
                points.Add(New Point3D(markerPoint.x, markerPoint.y, markerPoint.z, ""))
            Next
            ' By default each ring goes on its own layer, named after the ring's Id.
            Dim layer As String = marker.Ring.Id
            If IsCreate3dDXF Then
                layer = "3D" '3D for LayerName making the Lines in DXF Viewer as 3D-Polylines.
            End If
            Dim line As New Polyline(layer, points, False)

            Dim _ColorPmMap As DXFColorPaletteMap = New DXFColorPaletteMap()
            line.DXFColorCode = _ColorPmMap.GetNearestIndex(System.Drawing.Color.Black)

            polys.Add(line)
        Next
        ' For metric output no converter is passed, so coordinates are written as stored.
        ' Otherwise they are converted from meters to feet, so 10 m becomes about 32.8 ft.
        Call New DXFDocument(If(is_metric, Nothing, New LengthConverter(Length.Unit.Meters, Length.Unit.Feet))).Write(_FileName, polys)

    End Sub
End Class
