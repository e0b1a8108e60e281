Imports UUBase.Common.Math.Geometry

Namespace Serialization

    ''' <summary>The saved form of a Point3.</summary>
    Public Class Point3DP

        Public Property X As Double
        Public Property Y As Double
        Public Property Z As Double

        ''' <summary>Nothing gives Nothing.</summary>
        Public Shared Function GetDataPackage(point As Point3) As Point3DP
            If point Is Nothing Then Return Nothing
            Return New Point3DP With {.X = point.X, .Y = point.Y, .Z = point.Z}
        End Function

        ''' <summary>Nothing gives Nothing.</summary>
        Public Shared Function LoadFromDataPackage(dp As Point3DP) As Point3
            If dp Is Nothing Then Return Nothing
            Return New Point3(dp.X, dp.Y, dp.Z)
        End Function

    End Class

    ''' <summary>The saved form of a Plane3: its unit normal and its distance term (normal · p + D = 0).</summary>
    Public Class Plane3DP

        Public Property NormalX As Double
        Public Property NormalY As Double
        Public Property NormalZ As Double
        Public Property D As Double

        ''' <summary>Nothing gives Nothing.</summary>
        Public Shared Function GetDataPackage(plane As Plane3) As Plane3DP
            If plane Is Nothing Then Return Nothing
            Dim normal = plane.normal
            Return New Plane3DP With {.NormalX = normal.X, .NormalY = normal.Y, .NormalZ = normal.Z, .D = plane.d}
        End Function

        ''' <summary>Nothing gives Nothing.</summary>
        Public Shared Function LoadFromDataPackage(dp As Plane3DP) As Plane3
            If dp Is Nothing Then Return Nothing
            Return New Plane3(New Vector3(dp.NormalX, dp.NormalY, dp.NormalZ), dp.D)
        End Function

    End Class

    ''' <summary>
    ''' The saved form of a Mesh: its points as X, Y, Z one after the other, and its triangles as
    ''' the three point indices of each, one after the other.
    ''' </summary>
    Public Class MeshDP

        Public Property Points As Double()
        Public Property Triangles As Integer()

        ''' <summary>Nothing gives Nothing.</summary>
        Public Shared Function GetDataPackage(mesh As Mesh) As MeshDP
            If mesh Is Nothing Then Return Nothing
            Return New MeshDP With {
                .Points = mesh.points.SelectMany(Function(p) {p.X, p.Y, p.Z}).ToArray(),
                .Triangles = mesh.triangleIndices.SelectMany(Function(t) {t.P1, t.P2, t.P3}).ToArray()
            }
        End Function

        ''' <summary>Nothing gives Nothing; a package without points or triangles gives an empty mesh.</summary>
        Public Shared Function LoadFromDataPackage(dp As MeshDP) As Mesh
            If dp Is Nothing Then Return Nothing
            Dim coordinates = If(dp.Points, New Double() {})
            Dim indices = If(dp.Triangles, New Integer() {})
            Dim points = Enumerable.Range(0, coordinates.Length \ 3).Select(Function(i) New Point3(coordinates(3 * i), coordinates(3 * i + 1), coordinates(3 * i + 2)))
            Dim triangles = Enumerable.Range(0, indices.Length \ 3).Select(Function(i) New TrianglePointIndexSet(indices(3 * i), indices(3 * i + 1), indices(3 * i + 2)))
            Return New Mesh(points.ToList(), triangles.ToList())
        End Function

    End Class

End Namespace
