' Holds the hole toes an exportable item supplies and picks the writer that matches the target
' file's extension; subclasses then write the toes in Export.
Imports ProjectTree
Public MustInherit Class ExportHoleToesBaseClass
    Protected _toes As List(Of Tuple(Of Global.UUBase.Common.Math.Geometry.Point3, RingEntity, Global.UUBase.Common.Core.Hole))
    Protected _file_name As String

    ''' <summary>The exporter of the item's hole toes to the file.</summary>
    Protected Sub New(item As IExportable, file_name As String)
        _toes = item.GetHoleToes()
        _file_name = file_name
    End Sub
    Public MustOverride Sub Export(is_metric As Boolean)
    Public Shared Function GetExporter(item As IExportable, file_name As String) As ExportHoleToesBaseClass
        ' Runs at most once; a null item, an empty name or an unrecognised extension ends in
        ' Nothing, and the Datamine extension is tested before the DXF one.
        Do
            If item Is Nothing Then Return Nothing
            If String.IsNullOrEmpty(file_name) Then Return Nothing
            If file_name.EndsWith(ProjectConstants.Mesh_DatamineFileExtension) Then
                Return New ExportHoleToesToDM(item, file_name)
            ElseIf file_name.EndsWith(ProjectConstants.Mesh_DXFFileExtension) Then
                Return New ExportHoleToesToDXF(item, file_name)
            Else
                Exit Do
            End If
        Loop
        Return Nothing
    End Function
End Class
