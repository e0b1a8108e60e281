' Collects the two corner points of each mesh's own bounding box and returns the bounding box of
' all those points, giving one box for the whole mesh collection.
Imports System.Runtime.CompilerServices
Imports UUBase.Common.Math
Imports UUBase.Common.Math.Geometry

Namespace Extensions
Public Module AegisMeshExtensions
    <Extension()>
    Public Function BoundingBox(meshes As IEnumerable(Of AegisMesh)) As Tuple(Of Point3, Point3)
        ' A null or empty collection returns Nothing instead of a box, so callers must check the
        ' result.
        If meshes Is Nothing OrElse meshes.Count = 0 Then
            Return Nothing
        End If
        Dim Points As New List(Of Geometry.Point3)
        For Each m In meshes
            Points.Add(m.BoundingBox.Item1)
            Points.Add(m.BoundingBox.Item2)
        Next
        Return Points.boundingBox
    End Function

End Module
End Namespace
