' Converts a CADMesh into a serializable package holding its color and mesh data, and builds a new
' CADMesh from such a package.
Imports System.Drawing

Imports UUBase.Common.Math.Geometry
Imports UUBase.Serialization

Namespace UU_CAD.Serialization
Public Class CADMeshDP
    Public Property Color As Color
    Public Property Mesh As MeshDP

    Public Shared Function GetDataPackage(cm As CADMesh) As CADMeshDP
        Dim cmdp As New CADMeshDP With {
            .Color = cm.Color,
            .Mesh = MeshDP.GetDataPackage(cm)
        }

        Return cmdp
    End Function

    Public Shared Function LoadFromDataPackage(dataPackage As CADMeshDP) As CADMesh
        ' A Nothing package yields Nothing rather than an empty mesh.
        If dataPackage IsNot Nothing Then
            Dim mesh As Mesh = MeshDP.LoadFromDataPackage(dataPackage.Mesh)
            Return New CADMesh(mesh, dataPackage.Color)
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' Lists the single type name this package accepts, which is its own full name.
    ''' </summary>
    Public Shared Function GetAcceptableTypeNames() As String()
        Return {GetType(CADMeshDP).FullName}
    End Function
End Class
End Namespace
