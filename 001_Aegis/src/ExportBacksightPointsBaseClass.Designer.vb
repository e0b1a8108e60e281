Imports UUBase

Imports calmeZoWin32
Imports System
Imports System.Drawing
Imports System.IO

Public MustInherit Class ExportBacksightPointsBaseClass

#Region "Member Variables"
    Protected _Rings As List(Of RingEntity)
    Protected _RingSets As List(Of RingSet)
    Protected _filename As String
    Protected _stream As Stream
#End Region

#Region "Constructors"
    ''' <summary>
    ''' Used by the Derived sub-classes when they are requesting to write to a File.
    ''' </summary>
    Public Sub New(ByVal item As List(Of RingEntity), ByVal file_name As String, Optional ByVal stream As Stream = Nothing)
        _Rings = item
        _filename = file_name
        _stream = stream
    End Sub

    Public Sub New(ByVal item As List(Of RingSet), ByVal file_name As String, Optional ByVal stream As Stream = Nothing)
        _RingSets = item
        _filename = file_name
        _stream = stream
    End Sub
#End Region

    Public MustOverride Function Export(ByVal is_metric As Boolean) As Integer

    Public Shared Function GetExporter(ByVal item As List(Of RingEntity), ByVal filename As String, Optional ByVal stream As Stream = Nothing) As ExportBacksightPointsBaseClass
        If item Is Nothing Then Return Nothing

        If String.IsNullOrEmpty(filename) Then Return Nothing

        If filename.EndsWith(ProjectConstants.Mesh_DXFFileExtension) Then
            Return New ExportBacksightPointsToDXF(item, filename, stream)

        ElseIf filename.EndsWith(ProjectConstants.Mesh_DatamineFileExtension) Then
            Return New ExportBacksightPointsToDM(item, filename, stream)
        ElseIf filename.EndsWith(ProjectConstants.Mesh_CSVFileExtension, StringComparison.CurrentCultureIgnoreCase) Then
            Return New ExportBacksightPointsToCSV(item, filename, stream)
        Else
            Return Nothing
        End If
    End Function

    Public Shared Function GetExporter(ByVal item As List(Of RingSet), ByVal filename As String, Optional ByVal stream As Stream = Nothing) As ExportBacksightPointsBaseClass
        If item Is Nothing Then Return Nothing

        If String.IsNullOrEmpty(filename) Then Return Nothing

        If filename.EndsWith(ProjectConstants.Mesh_DXFFileExtension) Then
            Return New ExportBacksightPointsToDXF(item, filename, stream)

        ElseIf filename.EndsWith(ProjectConstants.Mesh_DatamineFileExtension) Then
            Return New ExportBacksightPointsToDM(item, filename, stream)
        ElseIf filename.EndsWith(ProjectConstants.Mesh_CSVFileExtension, StringComparison.CurrentCultureIgnoreCase) Then
            Return New ExportBacksightPointsToCSV(item, filename, stream)
        Else
            Return Nothing
        End If
    End Function

End Class
