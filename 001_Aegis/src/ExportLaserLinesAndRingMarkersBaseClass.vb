' Ring markers and laser lines are built from an item's rings for a chosen export format. The
' constructor keeps, for each usable ring, one RingMarker and, when CreateLaserLine returns one, a
' laser line. It can then level the laser lines. GetExporter picks the subclass by file suffix,
' and the subclass's Export writes both lists.
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Math.Units
Imports UU_IO.Surpac

Public MustInherit Class ExportLaserLinesAndRingMarkersBaseClass
  Protected _rings As List(Of RingEntity)
  Protected _RingMarkers As List(Of RingMarker)
  Protected _LaserLines As List(Of RingLaserLineMarker)
  Protected _file_name As String

  ''' <summary>
  ''' The item's rings, their markers and their laser lines, made as the laser-line export makes
  ''' them (ExportLaserLineMarkersBaseClass.CreateLaserLine); with flattening, all laser lines take
  ''' the lowest elevation among them.
  ''' </summary>
  Protected Sub New(item As IExportable, file_name As String,
                    laser_offset_horizontal As Double, laser_offset_vertical As Double, use_dump_correction As Boolean, ring_dump_pivot_distance As Double, flatten_elevations As Boolean)
    _file_name = file_name
    ' A null item or a null ring list gives an empty list, so the exporter is still built and has
    ' nothing to write.
    _rings = If(item?.GetRings(), New List(Of RingEntity))
    _RingMarkers = New List(Of RingMarker)
    _LaserLines = New List(Of RingLaserLineMarker)
    For Each re In _rings
      ' Null entries and entities with no Ring are skipped and produce neither a marker nor a
      ' laser line.
      If re Is Nothing OrElse re.Ring Is Nothing Then Continue For
      _RingMarkers.Add(New RingMarker(re))
      Dim laser = ExportLaserLineMarkersBaseClass.CreateLaserLine(re, laser_offset_horizontal, laser_offset_vertical, use_dump_correction, ring_dump_pivot_distance)
      ' CreateLaserLine may return Nothing, so _LaserLines can be shorter than _RingMarkers, and
      ' the two lists are not matched by index.
      If laser IsNot Nothing Then _LaserLines.Add(laser)
    Next
    If flatten_elevations Then
      ' Only the laser lines are flattened; the cast builds a new list over the same laser-line
      ' objects, and _RingMarkers is left as it is.
      RingMarker.FlattenRingMarkerLineElevations(_LaserLines.Cast(Of RingMarker).ToList())
    End If
  End Sub

  Public MustOverride Sub Export(is_metric As Boolean)

  ''' <summary>
  ''' Only the Surpac STR suffix gives an exporter; a null item, an empty name or any other suffix
  ''' returns Nothing.
  ''' </summary>
  Public Shared Function GetExporter(item As IExportable, file_name As String, _
                                    laser_offset_horizontal As Double, laser_offset_vertical As Double, _
                                    use_dump_correction As Boolean, _
                                    ring_dump_pivot_distance As Double, _
                                    flatten_elevations As Boolean) As ExportLaserLinesAndRingMarkersBaseClass
    If item Is Nothing Then
      Return Nothing
    ElseIf String.IsNullOrEmpty(file_name) Then
      Return Nothing
    ElseIf file_name.EndsWith(ProjectConstants.Surpac_STRFileExtension) Then
      Return New ExportLaserLinesAndRingMarkersToSTR(item, file_name, laser_offset_horizontal, laser_offset_vertical, use_dump_correction, ring_dump_pivot_distance, flatten_elevations)
    End If
    Return Nothing
  End Function

End Class
