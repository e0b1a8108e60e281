Namespace Common.Math.Geometry

    ''' <summary>A position in world space: X east, Y north, Z up.</summary>
    <Serializable>
    Public Class Point3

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
        ''' Copies the first two entries into X and Y, and uses the third for Z only when there is
        ''' one, so {1, 2} gives (1, 2, 0); entries after the third are ignored, and an array with
        ''' fewer than two entries throws.
        ''' </summary>
        Public Sub New(values As Double())
            Me.New(values(0), values(1), If(values.Length > 2, values(2), 0.0))
        End Sub

        Public Sub New(p As Point3)
            Me.New(p.X, p.Y, p.Z)
        End Sub

        ''' <summary>
        ''' Builds a new point on every read, so a caller that changes the returned point's
        ''' coordinates does not change what later callers get.
        ''' </summary>
        Public Shared ReadOnly Property Origin As Point3
            Get
                Return New Point3(0, 0, 0)
            End Get
        End Property

        Public Shared Function distanceBetween(a As Point3, b As Point3) As Double
            ' Subtracts the points into a Vector3 and takes its length, so the result is the
            ' straight-line distance in all three axes.
            Return (a - b).magnitude()
        End Function

        Public Function distanceTo(p As Point3) As Double
            Return distanceBetween(Me, p)
        End Function

        Public Shared Function midpoint(a As Point3, b As Point3) As Point3
            Return New Point3((a.X + b.X) / 2, (a.Y + b.Y) / 2, (a.Z + b.Z) / 2)
        End Function

        ''' <summary>
        ''' Applies a 4 by 4 affine matrix (row-major, translation in the last column) to the point.
        ''' </summary>
        Public Function transform(m As Double(,)) As Point3
            ' Reads only the first three rows, so the bottom row of the matrix has no effect and
            ' no perspective divide is done; with the identity and m(0, 3) = 5, (1, 2, 3) maps to
            ' (6, 2, 3).
            Return New Point3(m(0, 0) * X + m(0, 1) * Y + m(0, 2) * Z + m(0, 3),
                              m(1, 0) * X + m(1, 1) * Y + m(1, 2) * Z + m(1, 3),
                              m(2, 0) * X + m(2, 1) * Y + m(2, 2) * Z + m(2, 3))
        End Function

        Public Function transform(m As Matrix4) As Point3
            Return transform(m.Rows)
        End Function

        ''' <summary>
        ''' The point mapped by an XZ transform (see CoordinatePlane3.getXZTransform) and read in its
        ''' plane: local X becomes the 2-D X and local Z the 2-D Y.
        ''' </summary>
        Public Function To2d(m As Double(,)) As PointF
            ' Drops the mapped Y and narrows X and Z to Single, so precision beyond about seven
            ' significant digits is lost in the 2-D point.
            Dim p = transform(m)
            Return New PointF(CSng(p.X), CSng(p.Z))
        End Function

        Public Function toDoubles() As Double()
            Return {X, Y, Z}
        End Function

        Public Function ToArray() As Double()
            Return toDoubles()
        End Function

        ''' <summary>The dot product of the point's position vector with v.</summary>
        Public Function dotProduct(v As Vector3) As Double
            ' Treats the point as the vector from the origin to it.
            Return X * v.X + Y * v.Y + Z * v.Z
        End Function

        ''' <summary>The azimuth of the point's position vector, clockwise from north.</summary>
        Public Function azimuth() As Double
            ' The origin gives an azimuth of 0, because Atan2(0, 0) is 0.
            Return ToVector().azimuth()
        End Function

        Public Function ToVector() As Vector3
            Return New Vector3(X, Y, Z)
        End Function

        ''' <summary>
        ''' Copies the coordinates into a new point; Polyline's constructor clones every point this
        ''' way, so later edits to the caller's points do not reach its list.
        ''' </summary>
        Public Function Clone() As Point3
            Return New Point3(X, Y, Z)
        End Function

        ''' <summary>Me - p.</summary>
        Public Function Minus(p As Point3) As Vector3
            ' The result is the vector that leads from p to Me.
            Return Me - p
        End Function

        ''' <summary>Whether the two points have the same coordinates.</summary>
        Public Function EqualValue(p As Point3) As Boolean
            ' Compares the coordinates exactly, with no tolerance, and gives False for Nothing.
            Return p IsNot Nothing AndAlso p.X = X AndAlso p.Y = Y AndAlso p.Z = Z
        End Function

        ''' <summary>
        ''' Compares the straight-line distance with the tolerance, so (0, 0, 0) and (0, 0,
        ''' 0.0000005) count as equal under the default of 0.000001.
        ''' </summary>
        Public Function EffectivelyEquals(p As Point3, Optional tolerance As Double = 0.000001) As Boolean
            Return p IsNot Nothing AndAlso distanceBetween(Me, p) <= tolerance
        End Function

        Public Shared Operator +(p As Point3, v As Vector3) As Point3
            Return New Point3(p.X + v.X, p.Y + v.Y, p.Z + v.Z)
        End Operator

        ''' <summary>
        ''' Lets a vector be added on either side of a point, with the same result.
        ''' </summary>
        Public Shared Operator +(v As Vector3, p As Point3) As Point3
            Return p + v
        End Operator

        Public Shared Operator -(p As Point3, v As Vector3) As Point3
            Return New Point3(p.X - v.X, p.Y - v.Y, p.Z - v.Z)
        End Operator

        ''' <summary>
        ''' The difference of two points is a vector, while a point minus a vector is a point.
        ''' </summary>
        Public Shared Operator -(a As Point3, b As Point3) As Vector3
            Return New Vector3(a.X - b.X, a.Y - b.Y, a.Z - b.Z)
        End Operator

        Public Shared Operator =(a As Point3, b As Point3) As Boolean
            ' Two Nothing operands compare equal, and a single Nothing compares unequal, without
            ' reading any coordinate.
            If a Is Nothing OrElse b Is Nothing Then Return a Is b
            Return a.X = b.X AndAlso a.Y = b.Y AndAlso a.Z = b.Z
        End Operator

        Public Shared Operator <>(a As Point3, b As Point3) As Boolean
            ' Not binds looser than = in Visual Basic, so this negates the whole comparison.
            Return Not a = b
        End Operator

        Public Overrides Function Equals(obj As Object) As Boolean
            Dim p = TryCast(obj, Point3)
            ' Anything that is not a Point3 gives False; other values go through the exact =
            ' operator.
            Return p IsNot Nothing AndAlso Me = p
        End Function

        Public Overrides Function GetHashCode() As Integer
            ' Shifts Y and Z before combining them, so equal components do not cancel out the way
            ' a plain Xor of X and Y would in (1, 1, 0).
            Return X.GetHashCode() Xor (Y.GetHashCode() << 2) Xor (Z.GetHashCode() >> 2)
        End Function

        Public Overrides Function ToString() As String
            ' The invariant culture keeps the decimal separator a period on every machine, for
            ' example "(1.5, 2, 0)".
            Return String.Format(Globalization.CultureInfo.InvariantCulture, "({0}, {1}, {2})", X, Y, Z)
        End Function

    End Class

End Namespace
