Namespace Common.Math.Geometry

    ''' <summary>
    ''' An infinite plane: the points p with normal · p + d = 0, the normal of unit length.
    ''' </summary>
    <Serializable>
    Public Class Plane3

        Protected _normal As Vector3
        Protected _d As Double

        Public Sub New()
            Me.New(Vector3.Up, 0.0)
        End Sub

        ''' <summary>The plane through point with the given normal (any length).</summary>
        Public Sub New(point As Point3, normal As Vector3)
            SetPlane(point, normal)
        End Sub

        ''' <summary>The plane through point spanned by u and v; its normal is u × v.</summary>
        Public Sub New(point As Point3, u As Vector3, v As Vector3)
            SetPlane(point, u.crossProduct(v))
        End Sub

        ''' <summary>The plane through three points; its normal is (p1 - p0) × (p2 - p0).</summary>
        Public Sub New(p0 As Point3, p1 As Point3, p2 As Point3)
            SetPlane(p0, (p1 - p0).crossProduct(p2 - p0))
        End Sub

        Public Sub New(normal As Vector3, d As Double)
            Dim m = normal.magnitude()
            _normal = normal / m
            _d = d / m
        End Sub

        Public Sub New(plane As Plane3)
            Me.New(plane.normal, plane.d)
        End Sub

        Protected Sub SetPlane(point As Point3, normal As Vector3)
            _normal = normal.norm()
            _d = -(_normal.X * point.X + _normal.Y * point.Y + _normal.Z * point.Z)
        End Sub

        Public ReadOnly Property normal As Vector3
            Get
                Return _normal.Clone()
            End Get
        End Property

        ''' <summary>World to the XZ frame of the plane (see CoordinatePlane3), its origin at arbitraryPoint.</summary>
        Public Overridable Function getXZTransform() As Double(,)
            Return New CoordinatePlane3(Me).getXZTransform()
        End Function

        Public Overridable Function getInverseXZTransform() As Double(,)
            Return New CoordinatePlane3(Me).getInverseXZTransform()
        End Function

        Public Overridable Function getXYTransform() As Double(,)
            Return New CoordinatePlane3(Me).getXYTransform()
        End Function

        Public Function GetNormal() As Vector3
            Return normal
        End Function

        Public ReadOnly Property d As Double
            Get
                Return _d
            End Get
        End Property

        ''' <summary>The point of the plane nearest to the world origin.</summary>
        Public Overridable Function arbitraryPoint() As Point3
            Return New Point3(-_d * _normal.X, -_d * _normal.Y, -_d * _normal.Z)
        End Function

        ''' <summary>Distance of p from the plane, positive on the side the normal points to.</summary>
        Public Function signedDistanceTo(p As Point3) As Double
            Return _normal.X * p.X + _normal.Y * p.Y + _normal.Z * p.Z + _d
        End Function

        Public Function distanceTo(p As Point3) As Double
            Return System.Math.Abs(signedDistanceTo(p))
        End Function

        ''' <summary>The foot of the perpendicular from p to the plane.</summary>
        Public Function project(p As Point3) As Point3
            Return p - signedDistanceTo(p) * _normal
        End Function

        ''' <summary>Whether the normal points towards p (p lies strictly on its positive side).</summary>
        Public Function isFacing(p As Point3) As Boolean
            Return signedDistanceTo(p) > 0
        End Function

        ''' <summary>Whether p lies on the positive side of the plane or in it.</summary>
        Public Shared Function testPoint(p As Point3, plane As Plane3) As Boolean
            Return plane.signedDistanceTo(p) >= 0
        End Function

        ''' <summary>The same plane with the normal turned round.</summary>
        Public Function reversed() As Plane3
            Return New Plane3(-1 * _normal, -_d)
        End Function

        ''' <summary>The horizontal direction the plane faces: its normal without the vertical part.</summary>
        Public Function GetFacingVector() As Vector3
            Return New Vector3(_normal.X, _normal.Y, 0).norm()
        End Function

        Public Function IsParallelTo(other As Plane3, Optional tolerance As Double = 0.000001) As Boolean
            Return _normal.IsParallelTo(other.normal, tolerance)
        End Function

        Public Function IsParallelTo(v As Vector3, Optional tolerance As Double = 0.000001) As Boolean
            Return System.Math.Abs(_normal.dotProduct(v.norm())) <= tolerance
        End Function

        ''' <summary>Where the line through p along direction meets the plane; Nothing when they are parallel.</summary>
        Public Function intersectionPoint(p As Point3, direction As Vector3) As Point3
            Dim denominator = _normal.dotProduct(direction)
            If System.Math.Abs(denominator) < 0.000000000001 Then Return Nothing
            Return p + (-signedDistanceTo(p) / denominator) * direction
        End Function

        ''' <summary>The horizontal distance between the projections of a and b onto the plane.</summary>
        Public Function CalculateHorizontalDistance(a As Point3, b As Point3) As Double
            Dim v = project(b) - project(a)
            Return System.Math.Sqrt(v.X * v.X + v.Y * v.Y)
        End Function

        Public Function EffectivelyEquals(other As Plane3, Optional tolerance As Double = 0.000001) As Boolean
            If other Is Nothing Then Return False
            Return (_normal - other.normal).magnitude() <= tolerance AndAlso System.Math.Abs(_d - other.d) <= tolerance
        End Function

        ''' <summary>"a x + b y + c z + d = 0" with the given number of decimals; zero terms are left out unless asked for.</summary>
        Public Function GetGeneralFormEquation(decimals As Integer, includeZeroTerms As Boolean) As String
            Dim fmt = "F" & decimals.ToString(Globalization.CultureInfo.InvariantCulture)
            Dim sb As New Text.StringBuilder()
            Dim terms = {Tuple.Create(_normal.X, "x"), Tuple.Create(_normal.Y, "y"), Tuple.Create(_normal.Z, "z"), Tuple.Create(_d, "")}
            For Each t In terms
                Dim rounded = System.Math.Round(t.Item1, decimals)
                If rounded = 0 AndAlso Not includeZeroTerms Then Continue For
                If sb.Length = 0 Then
                    sb.Append(rounded.ToString(fmt, Globalization.CultureInfo.InvariantCulture))
                Else
                    sb.Append(If(rounded < 0, " - ", " + ")).Append(System.Math.Abs(rounded).ToString(fmt, Globalization.CultureInfo.InvariantCulture))
                End If
                sb.Append(t.Item2)
            Next
            If sb.Length = 0 Then sb.Append(0.0.ToString(fmt, Globalization.CultureInfo.InvariantCulture))
            Return sb.Append(" = 0").ToString()
        End Function

        Public Overrides Function Equals(obj As Object) As Boolean
            Dim p = TryCast(obj, Plane3)
            Return p IsNot Nothing AndAlso p.d = _d AndAlso p.normal.Equals(_normal)
        End Function

        Public Overrides Function GetHashCode() As Integer
            Return _normal.GetHashCode() Xor _d.GetHashCode()
        End Function

        Public Overrides Function ToString() As String
            Return String.Format(Globalization.CultureInfo.InvariantCulture, "Plane3 n={0} d={1}", _normal, _d)
        End Function

    End Class

End Namespace
