''' <summary>
''' A list of AegisMesh objects built from AegisMesh items, from CAD meshes (keeping only those that
''' are AegisMesh), or empty. Each Get… method calls getAllMeshesOfType and copies its result into a
''' fresh list, so callers can change what they get without touching this list.
''' </summary>
Public Class AegisMeshList
    Inherits List(Of AegisMesh)

    Public Sub New(meshes As IEnumerable(Of AegisMesh))
        MyBase.New
        If meshes IsNot Nothing Then AddRange(meshes)
    End Sub

    Public Sub New(meshes As IEnumerable(Of UU_CAD.CADMesh))
        MyBase.New
        ' CAD meshes of any other runtime type are dropped without error, and a null sequence
        ' leaves the list empty instead of throwing.
        If meshes IsNot Nothing Then AddRange((From m In meshes Where TypeOf (m) Is AegisMesh Select CType(m, AegisMesh)))
    End Sub

    Public Sub New()
        MyBase.New
    End Sub

    Public Function GetVoidMeshes() As List(Of AegisMesh)
        Return New List(Of AegisMesh)(getAllMeshesOfType(AegisMesh.MeshType.Void))
    End Function

    Public Function GetContactMeshes() As List(Of AegisMesh)
        Return New List(Of AegisMesh)(getAllMeshesOfType(AegisMesh.MeshType.Contact))
    End Function

    Public Function GetStopeOutlines() As List(Of AegisMesh)
        Return New List(Of AegisMesh)(getAllMeshesOfType(AegisMesh.MeshType.StopeOutline))
    End Function

    Public Function GetUnspecifiedMeshes() As List(Of AegisMesh)
        Return New List(Of AegisMesh)(getAllMeshesOfType(AegisMesh.MeshType.Unspecified))
    End Function

    Public Function GetUnreferencableMeshes() As List(Of AegisMesh)
        Return New List(Of AegisMesh)(getAllMeshesOfType(AegisMesh.MeshType.NotDirectlyReferenceable))
    End Function

    ''' <summary>
    ''' Walks the list in order and collects the items whose Type equals the argument into a new
    ''' list. Null entries fail the TypeOf test and are skipped, so they never reach the Type check.
    ''' </summary>
    Public Function getAllMeshesOfType(type As AegisMesh.MeshType) As IEnumerable(Of AegisMesh)
        Dim mesh_list As New List(Of AegisMesh)
        For Each m In Me
            If TypeOf (m) Is AegisMesh Then
                With m
                    If .Type = type Then mesh_list.Add(m)
                End With
            End If
        Next
        Return mesh_list
    End Function

End Class
