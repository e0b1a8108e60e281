' Hole pivots (point and ring pairs) are exported to a file through a format chosen from the file
' name. GetExporter picks the subclass, and the constructor reads the item's pivots into _pivots
' for that subclass's Export to write.
Imports calmeZo.Utilities
Imports UUBase.Common.Math.Geometry
Imports System.IO
Imports UUBase.Common.Math.Units

Public MustInherit Class ExportHolePivotsBaseClass
  Protected _pivots As List(Of System.Tuple(Of Point3, RingEntity))
  Protected _file_name As String
  Protected _stream As Stream

  ''' <summary>The exporter of the item's hole pivots to the file, or to the stream when one is given.</summary>
  Protected Sub New(item As IExportable, file_name As String, Optional stream As Stream = Nothing)
    _pivots = item.GetHolePivots()
    _file_name = file_name
    _stream = stream
  End Sub

  Public MustOverride Sub Export(is_metric As Boolean)

  ''' <summary>
  ''' Tests the suffixes in order, and the first match wins; EndsWith is case-sensitive here.
  ''' Returns Nothing for a null item, an empty name or an unmatched suffix, so callers must check
  ''' before calling Export.
  ''' </summary>
  Public Shared Function GetExporter(item As IExportable, file_name As String, Optional stream As Stream = Nothing) As ExportHolePivotsBaseClass
    If item Is Nothing Then
      Return Nothing
    ElseIf String.IsNullOrEmpty(file_name) Then
      Return Nothing
    ElseIf file_name.EndsWith(ProjectConstants.Mesh_DatamineFileExtension) Then
      Return New ExportPivotsToDM(item, file_name, stream)
    ElseIf file_name.EndsWith(ProjectConstants.DelimitedFileExtension) Then
      Return New ExportPivotsToCSV(item, file_name, stream)
    ElseIf file_name.EndsWith(ProjectConstants.Mesh_DXFFileExtension) Then
      Return New ExportPivotsToDXF(item, file_name, stream)
    End If
    Return Nothing
  End Function

End Class
