Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry

''' <summary>
''' The plane of a ring worked out from its holes (surveyed rings come without one).
''' </summary>
Partial Public Module RingEntityCalculations

    ''' <summary>
    ''' The plane that fits the collars and toes of the ring's holes best (least squares): through
    ''' their mean point, its normal the direction in which the points spread least. A ring with
    ''' fewer than three points keeps the plane it has.
    ''' </summary>
    Public Function CalculateApproximateRingPlane(re As RingEntity) As Plane3
        If re Is Nothing OrElse re.Ring Is Nothing Then Return Nothing
        Dim points As New List(Of Point3)
        For Each h As Hole In re.Ring.Holes
            If h.Collar IsNot Nothing Then points.Add(h.Collar)
            If h.Toe IsNot Nothing Then points.Add(h.Toe)
        Next
        If points.Count < 3 Then Return re.Ring.plane

        Dim cx = points.Average(Function(p) p.X), cy = points.Average(Function(p) p.Y), cz = points.Average(Function(p) p.Z)
        Dim a(2, 2) As Double
        For Each p In points
            Dim d = {p.X - cx, p.Y - cy, p.Z - cz}
            For i As Integer = 0 To 2
                For j As Integer = 0 To 2
                    a(i, j) += d(i) * d(j)
                Next
            Next
        Next
        Dim normal = SmallestEigenvector(a)
        Return New Plane3(New Point3(cx, cy, cz), New Vector3(normal(0), normal(1), normal(2)))
    End Function

    ''' <summary>The unit eigenvector of the smallest eigenvalue of a symmetric 3 by 3 matrix (Jacobi rotations).</summary>
    Private Function SmallestEigenvector(a As Double(,)) As Double()
        Dim v(2, 2) As Double
        For i As Integer = 0 To 2
            v(i, i) = 1.0
        Next
        For sweep As Integer = 1 To 50
            Dim off = System.Math.Abs(a(0, 1)) + System.Math.Abs(a(0, 2)) + System.Math.Abs(a(1, 2))
            If off < 0.000000000001 Then Exit For
            For p As Integer = 0 To 1
                For q As Integer = p + 1 To 2
                    If System.Math.Abs(a(p, q)) < 1.0E-300 Then Continue For
                    Dim theta = (a(q, q) - a(p, p)) / (2 * a(p, q))
                    Dim t = System.Math.Sign(theta) / (System.Math.Abs(theta) + System.Math.Sqrt(theta * theta + 1))
                    If theta = 0 Then t = 1
                    Dim c = 1 / System.Math.Sqrt(t * t + 1), s = t * c
                    For k As Integer = 0 To 2
                        Dim akp = a(k, p), akq = a(k, q)
                        a(k, p) = c * akp - s * akq
                        a(k, q) = s * akp + c * akq
                    Next
                    For k As Integer = 0 To 2
                        Dim apk = a(p, k), aqk = a(q, k)
                        a(p, k) = c * apk - s * aqk
                        a(q, k) = s * apk + c * aqk
                    Next
                    For k As Integer = 0 To 2
                        Dim vkp = v(k, p), vkq = v(k, q)
                        v(k, p) = c * vkp - s * vkq
                        v(k, q) = s * vkp + c * vkq
                    Next
                Next
            Next
        Next
        Dim smallest = 0
        For i As Integer = 1 To 2
            If a(i, i) < a(smallest, smallest) Then smallest = i
        Next
        Dim n = {v(0, smallest), v(1, smallest), v(2, smallest)}
        Dim length = System.Math.Sqrt(n(0) * n(0) + n(1) * n(1) + n(2) * n(2))
        Return {n(0) / length, n(1) / length, n(2) / length}
    End Function

End Module
