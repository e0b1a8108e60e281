''' <summary>
''' A 4 by 4 matrix for affine transforms of points: rows first, the translation in the last
''' column, so a point p maps to Rows · (p, 1).
''' </summary>
<Serializable>
Public Class Matrix4

    ''' <summary>
    ''' Always 4 by 4: each constructor builds or checks that shape, and nothing writes into the
    ''' array after construction.
    ''' </summary>
    Private ReadOnly _rows As Double(,)

    ''' <summary>The entries, row by row; a copy, so the matrix itself cannot be changed through it.</summary>
    Public ReadOnly Property Rows As Double(,)
        Get
            Return CType(_rows.Clone(), Double(,))
        End Get
    End Property

    Public Sub New()
        ' All zeros, not the identity; use Identity for that.
        _rows = New Double(3, 3) {}
    End Sub

    Public Sub New(rows As Double(,))
        If rows Is Nothing OrElse rows.GetLength(0) <> 4 OrElse rows.GetLength(1) <> 4 Then
            Throw New ArgumentException("A 4 by 4 array is needed.", NameOf(rows))
        End If
        ' Copied, so later changes to the caller's array do not reach this matrix.
        _rows = CType(rows.Clone(), Double(,))
    End Sub

    ''' <summary>The sixteen entries row by row: m00, m01, m02, m03, m10, ...</summary>
    Public Sub New(m00 As Double, m01 As Double, m02 As Double, m03 As Double,
                   m10 As Double, m11 As Double, m12 As Double, m13 As Double,
                   m20 As Double, m21 As Double, m22 As Double, m23 As Double,
                   m30 As Double, m31 As Double, m32 As Double, m33 As Double)
        _rows = New Double(,) {{m00, m01, m02, m03}, {m10, m11, m12, m13}, {m20, m21, m22, m23}, {m30, m31, m32, m33}}
    End Sub

    Default Public ReadOnly Property Item(row As Integer, column As Integer) As Double
        Get
            ' Both indices run from 0 to 3; any other value throws IndexOutOfRangeException.
            Return _rows(row, column)
        End Get
    End Property

    Public Shared ReadOnly Property Identity As Matrix4
        Get
            Return New Matrix4(1, 0, 0, 0, 0, 1, 0, 0, 0, 0, 1, 0, 0, 0, 0, 1)
        End Get
    End Property

    Public ReadOnly Property IsIdentity As Boolean
        Get
            For i = 0 To 3
                For j = 0 To 3
                    ' The comparison is exact, so a product such as M * Inverse(M) that misses 1
                    ' or 0 by rounding reports False.
                    If _rows(i, j) <> If(i = j, 1.0, 0.0) Then Return False
                Next
            Next
            Return True
        End Get
    End Property

    Public Shared Operator *(a As Matrix4, b As Matrix4) As Matrix4
        Dim r(3, 3) As Double
        For i = 0 To 3
            For j = 0 To 3
                Dim s = 0.0
                For k = 0 To 3
                    ' Entry (i, j) is row i of a times column j of b, so applying a * b to a point
                    ' applies b first and then a.
                    s += a._rows(i, k) * b._rows(k, j)
                Next
                r(i, j) = s
            Next
        Next
        Return New Matrix4(r)
    End Operator

    ''' <summary>The inverse, by Gauss-Jordan elimination with partial pivoting; a singular matrix throws.</summary>
    Public Shared Function Inverse(m As Matrix4) As Matrix4
        ' Both arrays are copies; every row operation that turns a into the identity is also
        ' applied to inv, which thereby ends as the inverse.
        Dim a = m.Rows
        Dim inv = Identity.Rows
        For col = 0 To 3
            Dim pivot = col
            For r = col + 1 To 3
                ' The row with the largest absolute value in this column, at or below the
                ' diagonal, becomes the pivot, which keeps rounding small.
                If System.Math.Abs(a(r, col)) > System.Math.Abs(a(pivot, col)) Then pivot = r
            Next
            ' The threshold is absolute rather than scaled to the matrix, so for example a uniform
            ' scale of 1e-13 throws although it has an inverse.
            If System.Math.Abs(a(pivot, col)) < 0.000000000001 Then
                Throw New InvalidOperationException("The matrix is singular and has no inverse.")
            End If
            If pivot <> col Then
                For j = 0 To 3
                    Dim t = a(col, j) : a(col, j) = a(pivot, j) : a(pivot, j) = t
                    t = inv(col, j) : inv(col, j) = inv(pivot, j) : inv(pivot, j) = t
                Next
            End If
            Dim d = a(col, col)
            For j = 0 To 3
                ' d is at least the threshold in size here, so the division is defined; the pivot
                ' row then has 1 on the diagonal.
                a(col, j) /= d
                inv(col, j) /= d
            Next
            For r = 0 To 3
                If r <> col Then
                    Dim f = a(r, col)
                    ' Rows that already hold 0 in this column need no elimination.
                    If f <> 0 Then
                        For j = 0 To 3
                            a(r, j) -= f * a(col, j)
                            inv(r, j) -= f * inv(col, j)
                        Next
                    End If
                End If
            Next
        Next
        Return New Matrix4(inv)
    End Function

    Public Function Inverse() As Matrix4
        Return Inverse(Me)
    End Function

    Public Function Transform(p As Common.Math.Geometry.Point3) As Common.Math.Geometry.Point3
        Return p.transform(_rows)
    End Function

    Public Overrides Function ToString() As String
        Dim parts As New List(Of String)
        For i = 0 To 3
            ' InvariantCulture keeps the decimal point a '.' in every user culture; Identity
            ' prints as "[1, 0, 0, 0] [0, 1, 0, 0] [0, 0, 1, 0] [0, 0, 0, 1]".
            parts.Add(String.Format(Globalization.CultureInfo.InvariantCulture, "[{0}, {1}, {2}, {3}]", _rows(i, 0), _rows(i, 1), _rows(i, 2), _rows(i, 3)))
        Next
        Return String.Join(" ", parts)
    End Function

End Class
