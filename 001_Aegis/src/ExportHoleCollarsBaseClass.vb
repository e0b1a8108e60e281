' Base for exporters that write an item's hole collars, each a point with its ring and hole, to a
' file or stream. GetExporter chooses the concrete writer from the file name's extension, and
' callers then call Export with the unit system.
Imports System.IO
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Core


Public MustInherit Class ExportHoleCollarsBaseClass
    Protected _collars As List(Of Tuple(Of Point3, RingEntity, Hole))
    Protected _file_name As String
    Protected _stream As Stream

    ''' <summary>The exporter of the item's hole collars to the file, or to the stream when one is given.</summary>
    Protected Sub New(item As IExportable, file_name As String, Optional stream As Stream = Nothing)
        ' Collars are fetched once here and Export works from this field. item is not checked, so
        ' the constructor relies on GetExporter having rejected Nothing.
        _collars = item.GetHoleCollars()
        _file_name = file_name
        _stream = stream
    End Sub

    Public Shared Function GetExporter(item As IExportable, file_name As String, Optional stream As Stream = Nothing) As ExportHoleCollarsBaseClass
        If item Is Nothing Then Return Nothing
        If String.IsNullOrEmpty(file_name) Then Return Nothing
        ' The Datamine and DXF checks use the default EndsWith comparison, which is
        ' case-sensitive. The delimited check ignores case and always uses a comma separator. A
        ' name matching none of them returns Nothing.
        If file_name.EndsWith(ProjectConstants.Mesh_DatamineFileExtension) Then
            Return New ExportHoleCollarsToDM(item, file_name, stream)
        ElseIf file_name.EndsWith(ProjectConstants.Mesh_DXFFileExtension) Then
            Return New ExportHoleCollarsToDXF(item, file_name, stream)
        ElseIf file_name.EndsWith(ProjectConstants.DelimitedFileExtension, StringComparison.CurrentCultureIgnoreCase) Then
            Return New ExportHoleCollarsToCSV(item, file_name, stream, ",")
        End If
        Return Nothing
    End Function

    Public MustOverride Sub Export(is_metric As Boolean)
End Class
