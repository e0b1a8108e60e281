Namespace Common.Math.Geometry

    ''' <summary>
    ''' A direction or displacement in world space: X east, Y north, Z up. Angles are in radians;
    ''' an azimuth is measured clockwise from north, a dump from the horizontal.
    ''' </summary>
    <Serializable>
    Public Class Vector3

        Public Property X As Double
        Public Property Y As Double
        Public Property Z As Double

        Public Sub New()
        End Sub

        Public Sub New(x As Double, y As Double, z As Double)
            Me.X = x
            Me.Y = y
            Me.Z = z
        End Sub

        ''' <summary>
        ''' Fills X and Y from the first two entries and Z from the third, or 0 when there is no
        ''' third; an array with fewer than two entries throws.
        ''' </summary>
        Public Sub New(values As Double())
            Me.New(values(0), values(1), If(values.Length > 2, values(2), 0.0))
        End Sub

        Public Sub New(v As Vector3)
            Me.New(v.X, v.Y, v.Z)
        End Sub

        ''' <summary>
        ''' This property and the other named directions below each build a new vector on every
        ''' read, so changing a returned vector never changes the constant.
        ''' </summary>
        Public Shared ReadOnly Property Up As Vector3
            Get
                Return New Vector3(0, 0, 1)
            End Get
        End Property

        Public Shared ReadOnly Property Down As Vector3
            Get
                Return New Vector3(0, 0, -1)
            End Get
        End Property

        Public Shared ReadOnly Property North As Vector3
            Get
                Return New Vector3(0, 1, 0)
            End Get
        End Property

        Public Shared ReadOnly Property South As Vector3
            Get
                Return New Vector3(0, -1, 0)
            End Get
        End Property

        Public Shared ReadOnly Property East As Vector3
            Get
                Return New Vector3(1, 0, 0)
            End Get
        End Property

        Public Shared ReadOnly Property West As Vector3
            Get
                Return New Vector3(-1, 0, 0)
            End Get
        End Property

        Public Shared ReadOnly Property Zero As Vector3
            Get
                Return New Vector3(0, 0, 0)
            End Get
        End Property

        Public Function magnitude() As Double
            Return System.Math.Sqrt(X * X + Y * Y + Z * Z)
        End Function

        Public ReadOnly Property Length As Double
            Get
                Return magnitude()
            End Get
        End Property

        ''' <summary>The unit vector of the same direction; a zero vector gives NaN components.</summary>
        Public Function norm() As Vector3
            ' Divides each component by the length, so (3, 0, 4), whose length is 5, gives (0.6,
            ' 0, 0.8).
            Dim m = magnitude()
            Return New Vector3(X / m, Y / m, Z / m)
        End Function

        Public Function Normalize() As Vector3
            Return norm()
        End Function

        Public Function dotProduct(v As Vector3) As Double
            Return X * v.X + Y * v.Y + Z * v.Z
        End Function

        Public Shared Function dotProduct(a As Vector3, b As Vector3) As Double
            Return a.dotProduct(b)
        End Function

        Public Function crossProduct(v As Vector3) As Vector3
            ' Follows the right-hand rule: East crossed with North gives (0, 0, 1), which is Up.
            Return New Vector3(Y * v.Z - Z * v.Y, Z * v.X - X * v.Z, X * v.Y - Y * v.X)
        End Function

        Public Shared Function cross(a As Vector3, b As Vector3) As Vector3
            Return a.crossProduct(b)
        End Function

        ''' <summary>The unsigned angle between the two, 0 to π.</summary>
        Public Shared Function angleBetween(a As Vector3, b As Vector3) As Double
            ' Clamps the cosine because rounding can push it just past ±1, where Acos would return
            ' NaN; a zero-length input still gives NaN, because 0/0 passes through the clamp.
            Dim c = a.dotProduct(b) / (a.magnitude() * b.magnitude())
            Return System.Math.Acos(System.Math.Max(-1.0, System.Math.Min(1.0, c)))
        End Function

        Public Function angleBetween(v As Vector3) As Double
            Return angleBetween(Me, v)
        End Function

        ''' <summary>
        ''' The angle that turns a onto b counter-clockwise seen from the tip of the reference
        ''' normal, from 0 to 2π.
        ''' </summary>
        Public Shared Function SignedAngle(a As Vector3, b As Vector3, normal As Vector3) As Double
            Dim angle = angleBetween(a, b)
            ' With a = East, b = North and the normal Up, the cross product points up and the
            ' angle stays π/2; with a and b swapped it points down and gives 3π/2. Parallel or
            ' opposite vectors give a zero dot product, so the angle stays 0 or π.
            If a.crossProduct(b).dotProduct(normal) < 0 Then angle = 2 * System.Math.PI - angle
            Return angle
        End Function

        ''' <summary>Azimuth of the horizontal part, clockwise from north, 0 to 2π.</summary>
        Public Function azimuth() As Double
            ' Passes X before Y, so the angle runs from north toward east: East (1, 0, 0) gives
            ' π/2, and West gives -π/2, which is lifted to 3π/2. Z is ignored, so a vertical
            ' vector gives 0.
            Dim a = System.Math.Atan2(X, Y)
            If a < 0 Then a += 2 * System.Math.PI
            Return a
        End Function

        ''' <summary>Angle above the horizontal, -π/2 to π/2.</summary>
        Public Function dump() As Double
            ' Clamps Z over the length against rounding past ±1; a zero vector gives NaN.
            Return System.Math.Asin(System.Math.Max(-1.0, System.Math.Min(1.0, Z / magnitude())))
        End Function

        ''' <summary>The unit vector of the given azimuth (clockwise from north) and dump (above the horizontal).</summary>
        Public Shared Function CreateNormalVector(azimuth As Double, dump As Double) As Vector3
            ' Scales the horizontal part by cos(dump), so the result has unit length; azimuth π/2
            ' with dump 0 gives East, and azimuth() and dump() read the angles back.
            Return New Vector3(System.Math.Sin(azimuth) * System.Math.Cos(dump), System.Math.Cos(azimuth) * System.Math.Cos(dump), System.Math.Sin(dump))
        End Function

        ''' <summary>Turns v about this vector (the axis) by angle, right-handed (Rodrigues).</summary>
        Public Function Rotate(angle As Double, v As Vector3) As Vector3
            ' Normalises only the axis, so the axis length does not matter and v keeps its own
            ' length; Up.Rotate(π/2, East) gives North, a counter-clockwise turn seen from above.
            Dim k = norm()
            Dim c = System.Math.Cos(angle)
            Dim s = System.Math.Sin(angle)
            Return c * v + s * k.crossProduct(v) + ((1 - c) * k.dotProduct(v)) * k
        End Function

        Public Function IsParallelTo(v As Vector3, Optional tolerance As Double = 0.000001) As Boolean
            ' Compares the sine of the angle between the unit vectors, so vectors pointing in
            ' opposite directions also count as parallel.
            Return norm().crossProduct(v.norm()).magnitude() <= tolerance
        End Function

        ''' <summary>The world axis that a direction name (Up, Down, North, South, East, West) stands for.</summary>
        Public Shared Function MapDirectionStringToVector(direction As Object) As Vector3
            ' Matching ignores case and surrounding spaces and also accepts axis labels such as
            ' "+x"; any other text throws, and a Nothing argument fails in ToString.
            Select Case direction.ToString().Trim().ToLowerInvariant()
                Case "up", "z", "+z" : Return Up
                Case "down", "-z" : Return Down
                Case "north", "y", "+y" : Return North
                Case "south", "-y" : Return South
                Case "east", "x", "+x" : Return East
                Case "west", "-x" : Return West
            End Select
            Throw New ArgumentException("Unknown direction: " & direction.ToString())
        End Function

        ''' <summary>Whether all three components are finite numbers and the vector is not zero.</summary>
        Public Function isValid() As Boolean
            ' Not covers only the parenthesised group of checks, so the nonzero-length test is
            ' added after it with AndAlso.
            Return Not (Double.IsNaN(X) OrElse Double.IsNaN(Y) OrElse Double.IsNaN(Z) OrElse Double.IsInfinity(X) OrElse Double.IsInfinity(Y) OrElse Double.IsInfinity(Z)) AndAlso magnitude() > 0
        End Function

        ''' <summary>A unit vector square to this one (horizontal where it can be).</summary>
        Public Function GetOrthogonalVector() As Vector3
            Dim n = norm()
            ' Crosses with Up unless the vector is nearly vertical, where that cross product would
            ' be short and unreliable. Crossing with Up keeps the result horizontal: North gives
            ' East, and Up itself falls back to East and gives North.
            Dim other = If(System.Math.Abs(n.Z) < 0.9, Up, East)
            Return n.crossProduct(other).norm()
        End Function

        Public Function toDoubles() As Double()
            Return {X, Y, Z}
        End Function

        Public Function ToArray() As Double()
            Return toDoubles()
        End Function

        Public Function Clone() As Vector3
            Return New Vector3(X, Y, Z)
        End Function

        Public Shared Operator +(a As Vector3, b As Vector3) As Vector3
            Return New Vector3(a.X + b.X, a.Y + b.Y, a.Z + b.Z)
        End Operator

        Public Shared Operator -(a As Vector3, b As Vector3) As Vector3
            Return New Vector3(a.X - b.X, a.Y - b.Y, a.Z - b.Z)
        End Operator

        Public Shared Operator -(a As Vector3) As Vector3
            Return New Vector3(-a.X, -a.Y, -a.Z)
        End Operator

        Public Shared Operator *(s As Double, v As Vector3) As Vector3
            Return New Vector3(s * v.X, s * v.Y, s * v.Z)
        End Operator

        Public Shared Operator *(v As Vector3, s As Double) As Vector3
            Return s * v
        End Operator

        Public Shared Operator /(v As Vector3, s As Double) As Vector3
            ' Dividing by zero gives infinite or NaN components rather than an exception.
            Return New Vector3(v.X / s, v.Y / s, v.Z / s)
        End Operator

        Public Shared Operator =(a As Vector3, b As Vector3) As Boolean
            ' Handles Nothing the same way as Point3's operator, then compares the components
            ' exactly.
            If a Is Nothing OrElse b Is Nothing Then Return a Is b
            Return a.X = b.X AndAlso a.Y = b.Y AndAlso a.Z = b.Z
        End Operator

        Public Shared Operator <>(a As Vector3, b As Vector3) As Boolean
            Return Not a = b
        End Operator

        Public Overrides Function Equals(obj As Object) As Boolean
            Dim v = TryCast(obj, Vector3)
            ' Uses the same exact component comparison as the = operator; an object of another
            ' type gives False.
            Return v IsNot Nothing AndAlso v.X = X AndAlso v.Y = Y AndAlso v.Z = Z
        End Function

        Public Overrides Function GetHashCode() As Integer
            ' Uses the same shifted Xor as Point3, so equal components do not cancel.
            Return X.GetHashCode() Xor (Y.GetHashCode() << 2) Xor (Z.GetHashCode() >> 2)
        End Function

        Public Overrides Function ToString() As String
            ' The invariant culture keeps a period as the decimal separator in every locale.
            Return String.Format(Globalization.CultureInfo.InvariantCulture, "({0}, {1}, {2})", X, Y, Z)
        End Function

    End Class

End Namespace
