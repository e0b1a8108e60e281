' Exports holes as DXF polylines. Each hole becomes a CAD path (GetHolesPolylineList), then a DXF
' polyline named from the path's tag and coloured with the nearest palette index (GetPolylines,
' GetPolyline). Export writes them all to _file_name, adding a meters-to-feet converter when the
' output is not metric.
Imports calmeZo.Utilities
Imports UUBase.Common
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Units
Imports System.IO
Imports UU_IO
Imports UU_IO.DXF

Public Class ExportHolesToDXF
  Inherits ExportHolesBaseClass

  Public Sub New(item As IExportable, stope_name As String, file_name As String)
    MyBase.New(item, stope_name, file_name)
  End Sub

  ''' <summary>
  ''' Returns Nothing rather than an empty list for no holes, and Export treats both the same.
  ''' </summary>
  Private Function GetHolesPolylineList(holes As List(Of Hole), color As Color) As List(Of UU_CAD.CADLinearPath)
    If holes Is Nothing OrElse holes.Count = 0 Then Return Nothing
    Dim pline_list = New List(Of UU_CAD.CADLinearPath)
    For Each c As Hole In holes
      pline_list.Add(ConvertHoleToCADLinearPath(c, color))
    Next
    Return pline_list
  End Function

  ''' <summary>
  ''' The polyline's points are copied in path order, and the path's colour is mapped to the closest
  ''' DXF palette index.
  ''' </summary>
  Private Function GetPolyline(shape_name As String, pl As UU_CAD.CADLinearPath) As DXF.Geometry.Polyline
    Dim pts = New List(Of DXF.Geometry.Point3D)()
    For Each pt In pl.points
      pts.Add(New DXF.Geometry.Point3D(pt.x, pt.y, pt.z))
    Next
    Dim polyline = New DXF.Geometry.Polyline(shape_name, pts, False)
    Dim color_palette As New DXFColorPaletteMap()
    polyline.DXFColorCode = color_palette.GetNearestIndex(pl.color)
    Return polyline
  End Function

  ''' <summary>
  ''' When the Tag is a string dictionary, the name comes from its _hole_name_tag entry; a
  ''' dictionary without that key makes the indexer throw KeyNotFoundException. Any other tag gives
  ''' the resource's empty-string name.
  ''' </summary>
  Private Function GetPolylines(pline_list As List(Of UU_CAD.CADLinearPath)) As List(Of DXF.Geometry.Polyline)
    Dim polylines = New List(Of DXF.Geometry.Polyline)()
    For Each path As UU_CAD.CADLinearPath In pline_list
      Dim shape_name As String = My.Resources.UI_Strings.str_empty_string
      If path.Tag IsNot Nothing And TypeOf (path.Tag) Is Dictionary(Of String, String) Then
        shape_name = DirectCast(path.Tag, Dictionary(Of String, String))(ExportHolesBaseClass._hole_name_tag)
      End If
      polylines.Add(GetPolyline(shape_name, path))
    Next
    Return polylines
  End Function

  Public Overrides Sub Export(is_metric As Boolean, color As Color)
    If _holes IsNot Nothing AndAlso _holes.Count <> 0 Then
      Dim polylines As List(Of UU_CAD.CADLinearPath) = GetHolesPolylineList(_holes, color)
      If polylines Is Nothing OrElse polylines.Count = 0 Then Return
      ' Nothing means no converter, so coordinates go out in meters.
      Dim cad_doc As New DXFDocument(If(is_metric, Nothing, New LengthConverter(Length.Unit.m, Length.Unit.ft)))
      cad_doc.Write(_file_name, GetPolylines(polylines))
    End If
  End Sub
End Class
