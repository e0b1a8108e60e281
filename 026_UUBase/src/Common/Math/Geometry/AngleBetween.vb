Imports UUBase.Common.Math.Geometry

''' <summary>Angles between directions and planes, in radians.</summary>
Public NotInheritable Class AngleBetween

    Private Sub New()
    End Sub

    ''' <summary>The angle between a direction and a plane: 0 when it lies in the plane, positive towards the plane's normal.</summary>
    Public Shared Function Vector_Plane(v As Vector3, plane As Plane3) As Double
        Dim s = v.dotProduct(plane.normal) / v.magnitude()
        Return System.Math.Asin(System.Math.Max(-1.0, System.Math.Min(1.0, s)))
    End Function

    Public Shared Function Vector_Vector(a As Vector3, b As Vector3) As Double
        Return Vector3.angleBetween(a, b)
    End Function

End Class
