' Builds laser-line markers for an item's rings and writes them to a Datamine, Surpac string or
' DXF file. GetExporter picks the writer from the file name's ending. The base constructor then
' builds one plain marker per ring and, through CreateLaserLine, a shifted copy of it as the laser
' line, optionally giving all laser lines a shared elevation. Export is called afterwards and
' writes only the laser lines. Each writer scales metres to feet when is_metric is False.
Imports System.IO
Imports calmeZo.Aegis
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Math.Units
Imports UUBase.Common.Math
Imports UU_IO.Datamine.Writers
Imports UU_IO.DXF
Imports UU_IO.DXF.Geometry
Imports UU_IO.Surpac
Partial Public MustInherit Class ExportLaserLineMarkersBaseClass
    ''' <summary>
    ''' The item's rings as GetRings returns them, or an empty list when the item or its result is
    ''' Nothing, so the constructor loop never meets a null list.
    ''' </summary>
    Protected _rings As List(Of RingEntity)
    ''' <summary>
    ''' One plain marker per ring whose Ring is set; the constructor fills it, but the Export
    ''' methods in this file read only _LaserLines.
    ''' </summary>
    Protected _RingMarkers As List(Of RingMarker)
    ''' <summary>
    ''' Laser lines in ring order; shorter than _RingMarkers when a ring has no plane, because
    ''' CreateLaserLine returns Nothing for such a ring.
    ''' </summary>
    Protected _LaserLines As List(Of RingLaserLineMarker)
    Protected _file_name As String


    ''' <summary>
    ''' Writes _LaserLines to _file_name; with is_metric False the writers apply a scale factor of
    ''' feet per metre, about 3.281.
    ''' </summary>
    Public MustOverride Sub Export(is_metric As Boolean)

    ''' <summary>The length of a laser line across the drive (metres), as a plain ring marker's.</summary>
    Protected Const LASER_LINE_LENGTH As Double = 10

    ''' <summary>
    ''' The item's rings, their markers and their laser lines. A laser line is the ring's marker (a
    ''' line across the ring through its reference point) moved up by the vertical offset and,
    ''' level, along the ring's normal by the horizontal offset; with dump correction it is moved
    ''' further, level, to where the dumped ring plane lies at the pivot distance above the
    ''' reference point. With flattening, all lines take the lowest elevation among them.
    ''' </summary>
    Protected Sub New(item As IExportable, file_name As String,
                      laser_offset_horizontal As Double, laser_offset_vertical As Double, use_dump_correction As Boolean, ring_dump_pivot_distance As Double, flatten_elevations As Boolean)
        _file_name = file_name
        _rings = If(item?.GetRings(), New List(Of RingEntity))
        _RingMarkers = New List(Of RingMarker)
        _LaserLines = New List(Of RingLaserLineMarker)
        For Each re In _rings
            ' Entries without a RingEntity or a Ring give neither a marker nor a laser line.
            If re Is Nothing OrElse re.Ring Is Nothing Then Continue For
            _RingMarkers.Add(New RingMarker(re))
            Dim laser = CreateLaserLine(re, laser_offset_horizontal, laser_offset_vertical, use_dump_correction, ring_dump_pivot_distance)
            If laser IsNot Nothing Then _LaserLines.Add(laser)
        Next
        If flatten_elevations Then
            ' RingLaserLineMarker is a class, so the cast list refers to the same objects held in
            ' _LaserLines rather than to copies.
            RingMarker.FlattenRingMarkerLineElevations(_LaserLines.Cast(Of RingMarker).ToList())
        End If
    End Sub

    ''' <summary>The laser line of one ring (see the constructor); Nothing when the ring has no plane.</summary>
    Public Shared Function CreateLaserLine(re As RingEntity, laser_offset_horizontal As Double, laser_offset_vertical As Double,
                                           use_dump_correction As Boolean, ring_dump_pivot_distance As Double) As RingLaserLineMarker
        If re Is Nothing OrElse re.Ring Is Nothing OrElse re.Ring.plane Is Nothing Then Return Nothing
        ' LaserOffset keeps the horizontal offset exactly as passed, even NaN or infinite, while
        ' the shift below ignores such values.
        Dim marker As New RingLaserLineMarker(re, LASER_LINE_LENGTH) With {.LaserOffset = laser_offset_horizontal}
        Dim normal As Vector3 = re.Ring.plane.normal
        ' The ring's normal laid level; a ring lying flat has none, and is only moved up.
        Dim level As New Vector3(normal.x, normal.y, 0)
        ' A NaN or infinite vertical offset counts as zero, so it cannot turn every point of the
        ' line into NaN.
        Dim shift As Vector3 = Vector3.Up * If(Double.IsNaN(laser_offset_vertical) OrElse Double.IsInfinity(laser_offset_vertical), 0, laser_offset_vertical)
        ' This threshold also keeps the dump-correction divisor away from zero: after normalising,
        ' normal·level equals the length of the normal's level part, which this test requires to
        ' exceed 0.000001.
        If level.Length > 0.000001 Then
            level = level.Normalize()
            If Not (Double.IsNaN(laser_offset_horizontal) OrElse Double.IsInfinity(laser_offset_horizontal)) Then shift += level * laser_offset_horizontal
            ' Example: a normal of (0.6, 0, 0.8) gives level (1, 0, 0), normal·up 0.8 and
            ' normal·level 0.6, so a pivot distance of 3 adds 3 × 0.8 / 0.6 = 4 along −x. Only a
            ' level shift is added here; the vertical move comes from laser_offset_vertical alone.
            If use_dump_correction AndAlso Not (Double.IsNaN(ring_dump_pivot_distance) OrElse Double.IsInfinity(ring_dump_pivot_distance)) Then
                ' The point of the ring plane at that height above the reference point, found along
                ' the level normal: n·(h·up + s·level) = 0.
                shift += level * (-ring_dump_pivot_distance * normal.dotProduct(Vector3.Up) / normal.dotProduct(level))
            End If
        End If
        ' The centre and every point of the line receive the same shift, so the line stays on
        ' MarkerCenter. The path is rebuilt from the shifted points rather than edited in place.
        marker.MarkerCenter = marker.MarkerCenter + shift
        If marker.MarkerLine IsNot Nothing Then
            marker.MarkerLine = New PiecewiseLinearPath3(marker.MarkerLine.points.Select(Function(p) p + shift).ToList())
        End If
        Return marker
    End Function

    ''' <summary>
    ''' Picks the writer from the file name's ending, compared case-sensitively. It returns Nothing
    ''' for a null item, an empty name or any other ending, so callers check the result before
    ''' calling Export.
    ''' </summary>
    Public Shared Function GetExporter(item As IExportable, file_name As String,
                                       laser_offset_horizontal As Double, laser_offset_vertical As Double, use_dump_correction As Boolean, ring_dump_pivot_distance As Double, flatten_elevations As Boolean) As ExportLaserLineMarkersBaseClass
        If item Is Nothing Then Return Nothing
        If String.IsNullOrEmpty(file_name) Then Return Nothing
        If file_name.EndsWith(ProjectConstants.Mesh_DatamineFileExtension) Then

            Return New ExportLaserLineMarkersToDM(item, file_name,
                               laser_offset_horizontal, laser_offset_vertical, use_dump_correction, ring_dump_pivot_distance, flatten_elevations)
        ElseIf file_name.EndsWith(ProjectConstants.Surpac_STRFileExtension) Then
            Return New ExportLaserLineMarkersToSTR(item, file_name,
                                  laser_offset_horizontal, laser_offset_vertical, use_dump_correction, ring_dump_pivot_distance, flatten_elevations)
        ElseIf file_name.EndsWith(ProjectConstants.Mesh_DXFFileExtension) Then
            ' The DXF writer is always asked here to leave the polylines unnamed.
            Return New ExportLaserLineMarkersToDXF(item, file_name,
                               laser_offset_horizontal, laser_offset_vertical, use_dump_correction, ring_dump_pivot_distance, True, flatten_elevations)
        Else
            Return Nothing
        End If
    End Function
End Class
Public Class ExportLaserLineMarkersToDM
    Inherits ExportLaserLineMarkersBaseClass
    ''' <summary>
    ''' Attribute column names; they also key the width table, whose Keys list is passed to the
    ''' writer as the column list.
    ''' </summary>
    Const DATAMINE_COLUMN_RING = "RING"
    Const DATAMINE_COLUMN_AZIMUTH = "AZIMUTH"
    Public Sub New(item As IExportable, file_name As String,
                   laser_offset_horizontal As Double, laser_offset_vertical As Double, use_dump_correction As Boolean, ring_dump_pivot_distance As Double, flatten_elevations As Boolean)
        MyBase.New(item, file_name, laser_offset_horizontal, laser_offset_vertical, use_dump_correction, ring_dump_pivot_distance, flatten_elevations)
    End Sub
    ''' <summary>
    ''' Each laser line that has a MarkerLine becomes one Datamine string carrying its ring name and
    ''' its azimuth rounded to the thousandth, so 123.45678 is stored as the text 123.457. Column
    ''' widths are the longest such texts over all laser lines, including lines skipped for having
    ''' no MarkerLine.
    ''' </summary>
    Public Overrides Sub Export(is_metric As Boolean)

        Dim max_ring_name_width As Integer = 0
        Dim max_ring_azimuth_width As Integer = 0

        Dim rounder As Rounding = Rounding.GetRoundingToNearestThousandth()
        Dim DMStrings As New List(Of Tuple(Of PiecewiseLinearPath3, Dictionary(Of String, String)))
        ' With no laser lines, no file is written at all.
        If Me._LaserLines Is Nothing OrElse Me._LaserLines.Count = 0 Then Exit Sub

        Dim list_ring_markers As List(Of RingMarker) = Me._LaserLines.Cast(Of RingMarker).ToList
        For Each mark_temp As RingMarker In list_ring_markers

            Dim mun_ring_azimuth = rounder.Round(mark_temp.RingAzimuth)

            Dim dict As Dictionary(Of String, String) = New Dictionary(Of String, String) From
                    {
                        {DATAMINE_COLUMN_RING, (CStr(mark_temp.RingName))},
                        {DATAMINE_COLUMN_AZIMUTH, mun_ring_azimuth.ToString()}
                    }

            max_ring_name_width = Math.Max(max_ring_name_width, mark_temp.RingName.Length)
            max_ring_azimuth_width = Math.Max(max_ring_azimuth_width, mun_ring_azimuth.ToString().Length)

            If Not mark_temp.MarkerLine Is Nothing Then
                Dim tpl As Tuple(Of PiecewiseLinearPath3, Dictionary(Of String, String)) = _
                    New Tuple(Of PiecewiseLinearPath3, Dictionary(Of String, String))(mark_temp.MarkerLine, dict)

                DMStrings.Add(tpl)
            End If
        Next
        Dim attribute_widths = New Dictionary(Of String, Integer) From {
            {DATAMINE_COLUMN_RING, max_ring_name_width},
            {DATAMINE_COLUMN_AZIMUTH, max_ring_azimuth_width}}
        ' The last argument is the scale factor: 1 for metric output, otherwise the number of feet
        ' in one metre.
        Dim dm As New DatamineStringsWithAttributesWriter(_file_name, DMStrings, attribute_widths, attribute_widths.Keys.ToList(), If(is_metric, 1, Units.Length.Convert(1, Units.Length.Unit.m, Units.Length.Unit.ft)))
        dm.write()

    End Sub
End Class

Partial Public Class ExportLaserLineMarkersToDXF
    Inherits ExportLaserLineMarkersBaseClass

    ''' <summary>
    ''' When True, every polyline gets an empty name instead of the ring's Id.
    ''' </summary>
    Private _use_unique_name As Boolean

    ''' <summary>As the other writers; with use_unique_name the polylines carry no ring name.</summary>
    Public Sub New(item As IExportable, file_name As String,
                   laser_offset_horizontal As Double, laser_offset_vertical As Double, use_dump_correction As Boolean, ring_dump_pivot_distance As Double,
                   use_unique_name As Boolean, flatten_elevations As Boolean)
        MyBase.New(item, file_name, laser_offset_horizontal, laser_offset_vertical, use_dump_correction, ring_dump_pivot_distance, flatten_elevations)
        _use_unique_name = use_unique_name
    End Sub

    ''' <summary>
    ''' Turns each laser line that has points into one polyline of Point3D vertices, named by its
    ''' ring Id unless _use_unique_name is set, and writes them all into one DXF document.
    ''' </summary>
    Public Overrides Sub Export(is_metric As Boolean)

        Dim list_ring_markers As List(Of RingMarker)

        Dim list_polylines As List(Of UU_IO.DXF.Geometry.Polyline)
        Dim counter As Integer
        If Me._LaserLines Is Nothing OrElse Me._LaserLines.Count = 0 Then Exit Sub
        list_ring_markers = Me._LaserLines.Cast(Of RingMarker).ToList
        list_polylines = New List(Of UU_IO.DXF.Geometry.Polyline)
        ' The loop adds one to counter on every pass, skipped or not. After 5 laser lines counter
        ' is 5 against a marker_count of 4, so the test below holds whenever the list is
        ' non-empty.
        Dim marker_count As Integer = list_ring_markers.Count - 1
        counter = 0
        For Each marker_temp As RingMarker In list_ring_markers

            ' Loop through the outline points
            Dim new_point_list As List(Of Point3D) = New List(Of Point3D)

            ' Markers with no MarkerLine or no points are skipped, as in the Datamine and
            ' Surpac writers, but still counted so the file is written.
            If marker_temp.MarkerLine Is Nothing OrElse marker_temp.MarkerLine.points Is Nothing OrElse marker_temp.MarkerLine.points.Count = 0 Then
                counter += 1
                Continue For
            End If
            For Each pt In marker_temp.MarkerLine.points

                new_point_list.Add(New Point3D(pt.x, pt.y, pt.z, ""))

            Next

            Dim text As String = marker_temp.Ring.Id
            If Me._use_unique_name = True Then
                text = ""
            End If
            Dim new_poly As UU_IO.DXF.Geometry.Polyline = New UU_IO.DXF.Geometry.Polyline(text, new_point_list, False)
            list_polylines.Add(new_poly)

            counter += 1

        Next
        If counter > marker_count Then
            ' Passing Nothing leaves metric coordinates as they are; otherwise the document gets a
            ' metre-to-foot converter.
            Dim doc As DXFDocument = New DXFDocument(If(is_metric, Nothing, New LengthConverter(Units.Length.Unit.m, Units.Length.Unit.ft)))
            doc.Write(_file_name, list_polylines)
            Exit Sub
        End If
    End Sub
End Class

Public Class ExportLaserLineMarkersToSTR
    Inherits ExportLaserLineMarkersBaseClass
    Const SURPAC_STRING_LASER_CODE = "LASER LINE" ' must be 10 characters
    Public Sub New(item As IExportable, file_name As String,
                   laser_offset_horizontal As Double, laser_offset_vertical As Double, use_dump_correction As Boolean, ring_dump_pivot_distance As Double, flatten_elevations As Boolean)
        MyBase.New(item, file_name, laser_offset_horizontal, laser_offset_vertical, use_dump_correction, ring_dump_pivot_distance, flatten_elevations)
    End Sub
    ''' <summary>
    ''' Builds the Surpac document from the laser lines and writes its text to _file_name. No file
    ''' is written when there are no laser lines or no file name.
    ''' </summary>
    Public Overrides Sub Export(is_metric As Boolean)
        Dim doc As SurpacStringDocument = Nothing

        If Not _LaserLines Is Nothing Then

            If _LaserLines.Count = 0 Then Exit Sub
            Dim laser_lines As List(Of RingMarker) = _LaserLines.Cast(Of RingMarker).ToList
            doc = ConstructSTRDocument(laser_lines, is_metric)
        End If
        If doc Is Nothing OrElse String.IsNullOrEmpty(_file_name) Then Exit Sub

        ' Write the STR file'
        Using sw As StreamWriter = New StreamWriter(System.IO.File.Open(_file_name, FileMode.Create, FileAccess.Write))
            sw.Write(doc.ConstructDocument())
            sw.Flush()
        End Using
    End Sub

    Private Function StringDocument(description As String, is_metric As Boolean) As SurpacStringDocument
        Dim doc As SurpacStringDocument = New SurpacStringDocument(description)
        ' The scale factor is 1 for metric output, otherwise feet per metre, as in the Datamine
        ' writer.
        doc.ScaleFactor = If(is_metric, 1, Length.Convert(1, Length.Unit.m, Length.Unit.ft))
        Return doc
    End Function
    Private Function ConstructSTRDocument(laser_lines As List(Of RingMarker), is_metric As Boolean) As SurpacStringDocument
        If laser_lines Is Nothing OrElse laser_lines.Count = 0 Then Return Nothing

        Dim doc As SurpacStringDocument = StringDocument(SURPAC_STRING_LASER_CODE, is_metric)
        ' The record option used for laser lines is taken from the options loaded on each call.
        Dim aegis_options = AvailableSurpacStringRecordOptions.Load()
        Dim [option] As SurpacStringRecordOption = aegis_options.LaserLines

        For Each laser_line As RingMarker In laser_lines
            ' Lines without points are skipped. If every line is skipped, the document is still
            ' returned and written with no strings in it.
            If laser_line.MarkerLine Is Nothing OrElse laser_line.MarkerLine.points Is Nothing OrElse laser_line.MarkerLine.points.Count = 0 Then Continue For
            ' Each string carries the stope name and then the ring name after the option; the last
            ' two text arguments are empty.
            doc.AddLine(laser_line.MarkerLine.points, [option], laser_line.StopeName, laser_line.RingName, String.Empty, String.Empty)
        Next
        Return doc
    End Function
End Class
