Imports devDept.Graphics
Imports devDept.Eyeshot.Entities.Mesh
Imports devDept.Geometry
Imports devDept.Eyeshot.Entities
Imports UUBase.Common.Math.Geometry

Namespace UU_CAD
Public Module DevDeptHelpers

    ''' <summary>
    ''' Builds a flat mesh from the points in collection order and wraps it with the given colour.
    ''' Null throws, and so does any collection with fewer than three points.
    ''' </summary>
    Public Function CreateSurface(points As ICollection(Of Point3), color As Color) As CADMesh
        If points Is Nothing Then
            Throw New ArgumentNullException(NameOf(points))
        End If
        If points.Count < 3 Then
            Throw New ArgumentOutOfRangeException(NameOf(points), "At least 3 points are required to create a surface mesh")
        End If

        If points IsNot Nothing AndAlso points.Count >= 3 Then
            Dim devDeptPoints As List(Of Point3D) = Point3ListToPoint3DList(points)
            Dim surface As devDept.Eyeshot.Entities.Mesh = Nothing
            surface = CreatePlanar(devDeptPoints, CType(5, devDept.Geometry.Entities.GMesh.natureType))
            Return New CADMesh(surface, color)
        End If
        Return Nothing
    End Function

    Public Function Point3ListToPoint3DList(points As ICollection(Of Point3)) As List(Of Point3D)
        If points Is Nothing Then
            Throw New ArgumentNullException(NameOf(points))
        End If
        Dim devDeptPoints As New List(Of Point3D)
        ' Each point is rebuilt from its doubles, keeping the input order; an empty collection
        ' gives an empty list.
        For Each p As Point3 In points
            devDeptPoints.Add(New Point3D(p.toDoubles))
        Next
        Return devDeptPoints
    End Function

End Module
End Namespace
