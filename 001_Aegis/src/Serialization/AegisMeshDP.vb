' Converts an AegisMesh into a flat data package and back, and hands the CAD geometry to CADMeshDP
' in both directions. Loading rebuilds the geometry first because the AegisMesh constructor takes
' it together with the stored metadata.
Namespace Serialization
Public Class AegisMeshDP
    Property Id As String
    Property SourceType As AegisMesh.SourceTypeEnum
    Property SourceFile As String
    Property ImportDate As Date
    Property Processed As Boolean
    Property Type As AegisMesh.MeshType
    Property GroupName As String
    Property Visible As Boolean
    Property CADMesh As UU_CAD.Serialization.CADMeshDP
    Property DescriptiveTags As List(Of String)

    ''' <summary>
    ''' The mesh must not be Nothing, because its fields are read directly; the mesh itself is also
    ''' passed to CADMeshDP to package its geometry.
    ''' </summary>
    Public Shared Function GetDataPackage(ByVal am As AegisMesh) As AegisMeshDP
        Return New AegisMeshDP With {
            .Id = am.Id,
            .SourceType = am.SourceType,
            .SourceFile = am.SourceFile,
            .ImportDate = am.ImportDate,
            .Processed = am.Processed,
            .Type = am.Type,
            .GroupName = am.GroupName,
            .Visible = am.Visible,
            .CADMesh = UU_CAD.Serialization.CADMeshDP.GetDataPackage(am),
            .DescriptiveTags = am.DescriptiveTags
        }
    End Function
    Public Shared Function LoadFromDataPackage(ByVal dataPackage As AegisMeshDP) As AegisMesh
        If dataPackage IsNot Nothing Then
            ' The geometry is restored first because the constructor takes it as its first
            ' argument, ahead of the metadata values read from the package.
            Dim mesh = UU_CAD.Serialization.CADMeshDP.LoadFromDataPackage(dataPackage.CADMesh)
            Return New AegisMesh(mesh, dataPackage.Id, dataPackage.SourceFile, dataPackage.Type, dataPackage.SourceType,
                                 dataPackage.ImportDate, dataPackage.Processed, dataPackage.GroupName, dataPackage.Visible,
                                 dataPackage.DescriptiveTags)
        End If
        ' A Nothing package gives Nothing, not an empty mesh.
        Return Nothing
    End Function

    Public Shared Function GetAcceptableTypeNames() As String()
        ' Type.ToString gives the name with its namespace, and the generic argument included.
        Return {GetType(List(Of AegisMesh)).ToString}
    End Function
End Class
End Namespace
