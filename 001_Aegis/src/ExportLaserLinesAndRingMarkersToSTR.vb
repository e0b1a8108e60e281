' Writes an item's ring markers and laser lines to one Surpac string file. The constructor hands
' the base class the lists it builds. Export builds the document from them with the ReferenceLine
' and LaserLines record options from the loaded settings, then overwrites _file_name with the
' document text.
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Math.Units
Imports System.IO
Imports UU_IO.Surpac

Public Class ExportLaserLinesAndRingMarkersToSTR
  Inherits ExportLaserLinesAndRingMarkersBaseClass
  Private Const _reference_line_record_type As String = "LASER LINE/RING MARKERS"

  Public Sub New(item As IExportable, file_name As String, laser_offset_horizontal As Double, laser_offset_vertical As Double, use_dump_correction As Boolean, ring_dump_pivot_distance As Double, flatten_elevations As Boolean)
    MyBase.New(item, file_name, laser_offset_horizontal, laser_offset_vertical, use_dump_correction, ring_dump_pivot_distance, flatten_elevations)
  End Sub

  Public Overrides Sub Export(is_metric As Boolean)
    Dim surpac_doc As SurpacStringDocument = GetSurpacStringDocument(_RingMarkers, _LaserLines, is_metric)
    ' The document is not Nothing at this point, so an empty file name is what stops the write;
    ' FileMode.Create replaces an existing file.
    If surpac_doc IsNot Nothing AndAlso Not String.IsNullOrEmpty(_file_name) Then
      Using sw = New System.IO.StreamWriter(System.IO.File.Open(_file_name, FileMode.Create, FileAccess.Write))
        sw.Write(surpac_doc.ConstructDocument())
        sw.Flush()
      End Using
    End If
  End Sub

  ''' <summary>
  ''' The Boolean is the metric flag, giving scale 1 for metric and the meters-to-feet factor
  ''' otherwise.
  ''' </summary>
  Private Function GetSurpacStringDocument(file_name As String, scale_factor As Boolean) As SurpacStringDocument
    Return New SurpacStringDocument(file_name) With {.ScaleFactor = If(scale_factor, 1, Length.Convert(1, Length.Unit.m, Length.Unit.ft))}
  End Function

  ''' <summary>
  ''' Makes one reference line through every marker centre, in list order, and one laser-line
  ''' string. Each point carries its stope and ring names.
  ''' </summary>
  Private Function GetSurpacStringDocument(line_markers As List(Of RingMarker), laser_lines As List(Of RingLaserLineMarker), is_metric As Boolean) As SurpacStringDocument
    Dim surpac_doc As SurpacStringDocument = GetSurpacStringDocument(_reference_line_record_type, is_metric)
    Dim available_options As AvailableSurpacStringRecordOptions = AvailableSurpacStringRecordOptions.Load()
    ' With no markers, the reference line is left out altogether.
    If line_markers IsNot Nothing AndAlso line_markers.Count > 0 Then
      Dim ref_line_config As SurpacStringRecordOption = available_options.ReferenceLine
      Dim ref_line As List(Of SurpacStringDocument.CustomLinePoint) = New List(Of SurpacStringDocument.CustomLinePoint)()
      For Each rm As RingMarker In line_markers
        ref_line.Add(New SurpacStringDocument.CustomLinePoint(rm.MarkerCenter, rm.StopeName, rm.RingName))
      Next
      surpac_doc.AddCustomLine(ref_line, ref_line_config)
    End If

    If laser_lines IsNot Nothing AndAlso laser_lines.Count > 0 Then
      Dim laser_line_config As SurpacStringRecordOption = available_options.LaserLines
      Dim laser_line_1_pts As List(Of SurpacStringDocument.CustomLinePoint) = New List(Of SurpacStringDocument.CustomLinePoint)()
      ' Both ends of each laser line are appended to a single list, so three laser lines give six
      ' points in one custom line. Laser lines with no MarkerLine add nothing.
      For Each laser_line In laser_lines
        If laser_line.MarkerLine IsNot Nothing Then
          laser_line_1_pts.Add(New SurpacStringDocument.CustomLinePoint(laser_line.MarkerLine.FirstPoint, laser_line.StopeName, laser_line.RingName))
          laser_line_1_pts.Add(New SurpacStringDocument.CustomLinePoint(laser_line.MarkerLine.LastPoint, laser_line.StopeName, laser_line.RingName))
        End If
      Next
      ' This runs whenever the list is non-empty, even if no laser line had a MarkerLine, in which
      ' case an empty point list is added.
      surpac_doc.AddCustomLine(laser_line_1_pts, laser_line_config)
    End If
    Return surpac_doc
  End Function
End Class
