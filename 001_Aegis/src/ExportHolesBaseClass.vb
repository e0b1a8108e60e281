''' <summary>
''' Base for exporters that write a ring set's or scenario's holes, which the constructor gathers
''' once along with the stope name and target file. GetExporter chooses the concrete writer from the
''' file extension. Subclasses can turn each hole into a two-point collar-to-toe CAD path with
''' ConvertHoleToCADLinearPath before writing.
''' </summary>
Public MustInherit Class ExportHolesBaseClass
    Protected _holes As List(Of Global.UUBase.Common.Core.Hole)
    Protected _file_name As String
    ''' <summary>The key of the hole's name in the tag of the path ConvertHoleToCADLinearPath makes.</summary>
    Protected Shared ReadOnly _hole_name_tag As String = UUBase.Common.Core.Constants.HOLE_MANHOLE_ATTRIBUTE_NAME

    ''' <summary>The exporter of the item's holes (a ring set or a scenario) to the file.</summary>
    Protected Sub New(item As IExportable, stope_name As String, file_name As String)
        _holes = item.GetHoles()
        StopeName = stope_name
        _file_name = file_name
    End Sub
    Public MustOverride Sub Export(is_metric As Boolean, color As Color)
    Protected Function ConvertHoleToCADLinearPath(hole As Global.UUBase.Common.Core.Hole, color As Color) As Global.UU_CAD.CADLinearPath
        Do
            If hole Is Nothing Then Exit Do
            ' Collar comes first, then toe, drawn in the given color.
            Dim path As New Global.UU_CAD.CADLinearPath(New List(Of Global.UUBase.Common.Math.Geometry.Point3) From {hole.Collar, hole.Toe}, color)
            ' Tags the path with the hole Id under the same key as _hole_name_tag and the ring Id
            ' under the ring attribute key.
            path.Tag = New Dictionary(Of String, String) From {
                {UUBase.Common.Core.Constants.HOLE_MANHOLE_ATTRIBUTE_NAME, hole.Id},
                {UUBase.Common.Core.Constants.RING_DP_ATTRIBUTE_NAME, hole.Ring.Id}
            }
            Return path
        Loop
        ' Reached only when hole is Nothing.
        Return Nothing
    End Function
    Public Shared Function GetExporter(item As IExportable, file_name As String, stope_name As String) As ExportHolesBaseClass
        Do
            If item Is Nothing Then Return Nothing
            If String.IsNullOrEmpty(file_name) Then Return Nothing
            ' First match wins; only the delimited extension is compared ignoring case, the others
            ' must match case, and any other extension gives Nothing.
            If file_name.EndsWith(ProjectConstants.Mesh_DatamineFileExtension) Then
                Return New ExportHolesToDM(item, stope_name, file_name)
            ElseIf file_name.EndsWith(ProjectConstants.DelimitedFileExtension, StringComparison.InvariantCultureIgnoreCase) Then
                Return New ExportHolesToCSV(item, stope_name, file_name)
            ElseIf file_name.EndsWith(ProjectConstants.Surpac_STRFileExtension) Then
                Return New ExportHolesToSTR(item, stope_name, file_name)
            ElseIf file_name.EndsWith(ProjectConstants.Mesh_DXFFileExtension) Then
                Return New ExportHolesToDXF(item, stope_name, file_name)
            End If
            Exit Do
        Loop
        Return Nothing
    End Function
    Property StopeName As String
End Class
