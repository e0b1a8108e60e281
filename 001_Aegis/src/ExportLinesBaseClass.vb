' Defines the common shape of line exporters: each one holds the paths and a target file name and
' implements Export with a unit flag. GetExporter picks the concrete writer from the file name's
' extension (Datamine, Surpac string or DXF).
Imports UU_CAD

''' <summary>
''' Base class, used by delegate patterns
''' </summary>
''' <remarks></remarks>
Public MustInherit Class ExportLinesBaseClass
    ''' <summary>
    ''' Keys for a path's Tag dictionary; the DXF exporter reads POINT_NAME to name each polyline.
    ''' </summary>
    Public Const POINT_NAME = "NAME"
    Public Const RING_NAME = "RING"
    Public Const STOPE_NAME = "STOPE"
    Public Const SCENARIO_NAME = "SCENARIO"

    Protected _Lines As List(Of CADLinearPath)
    Protected _file_name As String

    ''' <summary>
    ''' Returns Nothing for an empty or null list, an empty name or an unrecognised extension, so
    ''' callers must check the result. EndsWith is case-sensitive, so the extension's case must
    ''' match the constants.
    ''' </summary>
    Public Shared Function GetExporter(lines As List(Of CADLinearPath), file_name As String) As ExportLinesBaseClass
        If lines Is Nothing OrElse lines.Count = 0 Then Return Nothing
        If String.IsNullOrEmpty(file_name) Then Return Nothing
        If file_name.EndsWith(ProjectConstants.Mesh_DatamineFileExtension) Then
            Return New ExportLinesToDM(lines, file_name)
        End If
        If file_name.EndsWith(ProjectConstants.Surpac_STRFileExtension) Then
            Return New ExportLinesToSTR(lines, file_name)
        End If
        If file_name.EndsWith(ProjectConstants.Mesh_DXFFileExtension) Then
            Return New ExportLinesToDXF(lines, file_name)
        End If
        Return Nothing
    End Function

    Public Sub New(lines As List(Of CADLinearPath), file_name As String)
        _Lines = lines
        _file_name = file_name
    End Sub

    Public MustOverride Sub Export(is_metric As Boolean)

End Class
