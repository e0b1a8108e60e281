Namespace Common.Math.Geometry

    ''' <summary>
    ''' An infinite line: a point and a unit direction. A component (parameter) t stands for the
    ''' point Point + t · Direction, so components are distances along the line from Point.
    ''' </summary>
    <Serializable>
    Public Class Line

        Protected _point As Point3
        Protected _direction As Vector3

        ''' <summary>The line through point along direction (any length).</summary>
        Public Sub New(point As Point3, direction As Vector3)
            _point = point.Clone()
            _direction = direction.norm()
        End Sub

        ''' <summary>The line through p1 towards p2.</summary>
        Public Sub New(p1 As Point3, p2 As Point3)
            Me.New(p1, p2 - p1)
        End Sub

        ''' <summary>The line where two planes meet; its direction is n1 × n2. Parallel planes throw.</summary>
        Public Sub New(plane1 As Plane3, plane2 As Plane3)
            Dim n1 = plane1.normal
            Dim n2 = plane2.normal
            Dim dir = n1.crossProduct(n2)
            Dim m2 = dir.dotProduct(dir)
            If m2 < 0.000000000001 Then Throw New ArgumentException("The planes are parallel and do not meet in a line.")
            ' The point of the line nearest the origin: ((-d1) n2 × dir + (-d2) dir × n1) / |dir|².
            Dim p = ((-plane1.d) * n2.crossProduct(dir) + (-plane2.d) * dir.crossProduct(n1)) / m2
            _point = New Point3(p.X, p.Y, p.Z)
            _direction = dir.norm()
        End Sub

        Public ReadOnly Property Point As Point3
            Get
                Return _point.Clone()
            End Get
        End Property

        Public ReadOnly Property Direction As Vector3
            Get
                Return _direction.Clone()
            End Get
        End Property

        Public Function getPointAt(t As Double) As Point3
            Return _point + t * _direction
        End Function

        ''' <summary>The component of the foot of the perpendicular from p.</summary>
        Public Function getProjectionComponentOf(p As Point3) As Double
            Return (p - _point).dotProduct(_direction)
        End Function

        Public Function getProjectedPointOf(p As Point3) As Point3
            Return getPointAt(getProjectionComponentOf(p))
        End Function

        Public Function project(p As Point3) As Point3
            Return getProjectedPointOf(p)
        End Function

        Public Shared Function projectPointOntoLine(p As Point3, line As Line) As Point3
            Return line.getProjectedPointOf(p)
        End Function

        Public Function distanceTo(p As Point3) As Double
            Return Point3.distanceBetween(p, getProjectedPointOf(p))
        End Function

        Public Shared Function getDistance(p As Point3, line As Line) As Double
            Return line.distanceTo(p)
        End Function

        ''' <summary>Where the line meets the plane; Nothing when it runs parallel to it.</summary>
        Public Function intersectionPoint(plane As Plane3) As Point3
            Return plane.intersectionPoint(_point, _direction)
        End Function

        ''' <summary>The component where the line meets the plane; NaN when it runs parallel to it.</summary>
        Public Function intersectionComponent(plane As Plane3) As Double
            Dim p = intersectionPoint(plane)
            Return If(p Is Nothing, Double.NaN, getProjectionComponentOf(p))
        End Function

        ''' <summary>
        ''' The components (t1 on l1, t2 on l2) of the two points where the lines come nearest; for
        ''' lines that cross, the crossing. Parallel lines give NaN for both.
        ''' </summary>
        Public Shared Function getSkewComponents(l1 As Line, l2 As Line) As Tuple(Of Double, Double)
            Dim d1 = l1._direction
            Dim d2 = l2._direction
            Dim w = l1._point - l2._point
            Dim b = d1.dotProduct(d2)
            Dim denominator = 1 - b * b
            If System.Math.Abs(denominator) < 0.000000000001 Then Return Tuple.Create(Double.NaN, Double.NaN)
            Dim dd = d1.dotProduct(w)
            Dim e = d2.dotProduct(w)
            Return Tuple.Create((b * e - dd) / denominator, (e - b * dd) / denominator)
        End Function

        Public Overridable Function transform(m As Double(,)) As Line
            Dim p2 = (_point + _direction).transform(m)
            Dim p1 = _point.transform(m)
            Return New Line(p1, p2 - p1)
        End Function

        Public Overrides Function ToString() As String
            Return String.Format(Globalization.CultureInfo.InvariantCulture, "Line {0} along {1}", _point, _direction)
        End Function

    End Class

End Namespace
