' Base for exporting attributed 3D points, where each point is a Point3 paired with a string
' dictionary keyed by the constants below. GetExporter picks the subclass from the file name's
' ending, Datamine or DXF. It returns Nothing for a missing or empty point list, an empty name or
' any other extension, so callers must check the result before calling Export.
Imports UU_IO.DXF.Geometry
Public MustInherit Class ExportPointsBaseClass

    Public Const POINT_NAME As String = "NAME"
    Public Const RING_NAME As String = "RING"
    Public Const STOPE_NAME As String = "STOPE"
    Public Const SCENARIO_NAME As String = "SCENARIO"
    Public Const LAYER As String = "LAYER"

    ''' <summary>
    ''' The constructor keeps the caller's list itself, and subclasses read it only when Export
    ''' runs.
    ''' </summary>
    Protected _points As List(Of Tuple(Of UUBase.Common.Math.Geometry.Point3, Dictionary(Of String, String)))
    Protected _file_name As String
    Protected _ring_name As String
    Protected _stope_name As String

    Public MustOverride Sub Export(is_metric As Boolean)

    Public Sub New(points As List(Of Tuple(Of UUBase.Common.Math.Geometry.Point3, Dictionary(Of String, String))), file_name As String)
        _points = points
        _file_name = file_name
    End Sub

    Public Shared Function GetExporter(points As List(Of Tuple(Of UUBase.Common.Math.Geometry.Point3, Dictionary(Of String, String))), file_name As String) As ExportPointsBaseClass
        If points Is Nothing OrElse points.Count = 0 Then
            Return Nothing
        End If

        If String.IsNullOrEmpty(file_name) Then
            Return Nothing
        End If

        If file_name.EndsWith(ProjectConstants.Mesh_DatamineFileExtension) Then
            Return New ExportPointsToDM(points, file_name)
        ElseIf file_name.EndsWith(ProjectConstants.Mesh_DXFFileExtension) Then
            Return New ExportPointsToDXF(points, file_name)
        Else
            Return Nothing
        End If
    End Function

End Class
