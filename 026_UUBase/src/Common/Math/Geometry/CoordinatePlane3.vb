Namespace Common.Math.Geometry

    ''' <summary>
    ''' A plane with its own frame: an origin and two unit axes in the plane, uVector and vVector,
    ''' with normal = uVector × vVector.
    ''' The XZ transform takes world points into a frame where the plane is local XZ: x along
    ''' uVector, y along the normal, z along vVector. The XY transform takes them into a frame
    ''' where the plane is local XY: x along uVector, y along vVector, z along the normal.
    ''' </summary>
    <Serializable>
    Public Class CoordinatePlane3
        Inherits Plane3

        Private _origin As Point3
        Private _u As Vector3
        Private _v As Vector3

        ''' <summary>The frame at origin with axis u, and v made square to u within the span of u and v.</summary>
        Public Sub New(origin As Point3, u As Vector3, v As Vector3)
            MyBase.New(origin, u, v)
            _origin = origin.Clone()
            _u = u.norm()
            _v = _normal.crossProduct(_u).norm()
        End Sub

        ''' <summary>
        ''' The frame at origin for the given normal: vVector is the world up made square to the
        ''' normal (north instead, for a level plane), uVector = vVector × normal.
        ''' </summary>
        Public Sub New(origin As Point3, normal As Vector3)
            MyBase.New(origin, normal)
            _origin = origin.Clone()
            SetAxesFromNormal()
        End Sub

        Public Sub New(plane As Plane3)
            Me.New(plane.arbitraryPoint(), plane.normal)
            Dim cp = TryCast(plane, CoordinatePlane3)
            If cp IsNot Nothing Then
                _u = cp.uVector
                _v = cp.vVector
            End If
        End Sub

        Public Sub New(plane As Plane3, origin As Point3)
            Me.New(plane.project(origin), plane.normal)
        End Sub

        ''' <summary>
        ''' The frame at origin whose normal has the given azimuth (clockwise from north) and dump
        ''' (above the horizontal), its axes then turned about the normal by rotation (radians).
        ''' </summary>
        Public Sub New(origin As Point3, azimuth As Double, dump As Double, rotation As Double)
            Me.New(origin, Vector3.CreateNormalVector(azimuth, dump))
            If rotation <> 0 Then
                _u = _normal.Rotate(rotation, _u).norm()
                _v = _normal.Rotate(rotation, _v).norm()
            End If
        End Sub

        Private Sub SetAxesFromNormal()
            Dim up = Vector3.Up
            Dim v0 = up - _normal.dotProduct(up) * _normal
            If v0.magnitude() < 0.000000001 Then
                v0 = Vector3.North - _normal.dotProduct(Vector3.North) * _normal
            End If
            _v = v0.norm()
            _u = _v.crossProduct(_normal).norm()
        End Sub

        Public ReadOnly Property origin As Point3
            Get
                Return _origin.Clone()
            End Get
        End Property

        Public ReadOnly Property uVector As Vector3
            Get
                Return _u.Clone()
            End Get
        End Property

        Public ReadOnly Property vVector As Vector3
            Get
                Return _v.Clone()
            End Get
        End Property

        Public Overrides Function arbitraryPoint() As Point3
            Return origin
        End Function

        Private Function Frame(ax As Vector3, ay As Vector3, az As Vector3) As Double(,)
            Return New Double(,) {
                {ax.X, ax.Y, ax.Z, -(ax.X * _origin.X + ax.Y * _origin.Y + ax.Z * _origin.Z)},
                {ay.X, ay.Y, ay.Z, -(ay.X * _origin.X + ay.Y * _origin.Y + ay.Z * _origin.Z)},
                {az.X, az.Y, az.Z, -(az.X * _origin.X + az.Y * _origin.Y + az.Z * _origin.Z)},
                {0, 0, 0, 1}}
        End Function

        Private Function InverseFrame(ax As Vector3, ay As Vector3, az As Vector3) As Double(,)
            Return New Double(,) {
                {ax.X, ay.X, az.X, _origin.X},
                {ax.Y, ay.Y, az.Y, _origin.Y},
                {ax.Z, ay.Z, az.Z, _origin.Z},
                {0, 0, 0, 1}}
        End Function

        ''' <summary>World to local, the plane as local XZ (x = u, y = normal, z = v).</summary>
        Public Overrides Function getXZTransform() As Double(,)
            Return Frame(_u, _normal, _v)
        End Function

        Public Overrides Function getInverseXZTransform() As Double(,)
            Return InverseFrame(_u, _normal, _v)
        End Function

        ''' <summary>World to local, the plane as local XY (x = u, y = v, z = normal).</summary>
        Public Overrides Function getXYTransform() As Double(,)
            Return Frame(_u, _v, _normal)
        End Function

        Public Function getInverseXYTransform() As Double(,)
            Return InverseFrame(_u, _v, _normal)
        End Function

        ''' <summary>The plane coordinates (along uVector, along vVector) of p's foot on the plane.</summary>
        Public Function World3d_To_Local2d(p As Point3) As PointF
            Dim d = p - _origin
            Return New PointF(CSng(d.dotProduct(_u)), CSng(d.dotProduct(_v)))
        End Function

        ''' <summary>The world point of plane coordinates (u, v).</summary>
        Public Function getPointAt(u As Double, v As Double) As Point3
            Return _origin + u * _u + v * _v
        End Function

        ''' <summary>Whether the two frames have origins and axes within tolerance of each other.</summary>
        Public Shared Function EffectivelyEquals(a As CoordinatePlane3, b As CoordinatePlane3, tolerance As Double) As Boolean
            If a Is Nothing OrElse b Is Nothing Then Return a Is b
            Return Point3.distanceBetween(a._origin, b._origin) <= tolerance AndAlso (a._u - b._u).magnitude() <= tolerance AndAlso (a._v - b._v).magnitude() <= tolerance
        End Function

        Public Overrides Function Equals(obj As Object) As Boolean
            Dim p = TryCast(obj, CoordinatePlane3)
            Return p IsNot Nothing AndAlso p.origin = _origin AndAlso p.uVector = _u AndAlso p.vVector = _v
        End Function

        Public Overrides Function GetHashCode() As Integer
            Return _origin.GetHashCode() Xor _u.GetHashCode() Xor (_v.GetHashCode() << 1)
        End Function

        Public Overrides Function ToString() As String
            Return String.Format(Globalization.CultureInfo.InvariantCulture, "CoordinatePlane3 o={0} u={1} v={2}", _origin, _u, _v)
        End Function

    End Class

End Namespace
