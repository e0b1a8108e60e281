Namespace Common.Math.Geometry

    ''' <summary>A point of a plane in double precision.</summary>
    <Serializable>
    Public Class Point2

        Public Property X As Double
        Public Property Y As Double

        Public Sub New()
        End Sub

        Public Sub New(x As Double, y As Double)
            Me.X = x
            Me.Y = y
        End Sub

        Public Function ToPoint() As PointF
            Return New PointF(CSng(X), CSng(Y))
        End Function

        ''' <summary>The distance from p to the infinite line through a and b.</summary>
        Public Shared Function DistancePointToLine(p As Point2, a As Point2, b As Point2) As Double
            Dim dx = b.X - a.X
            Dim dy = b.Y - a.Y
            Dim len = System.Math.Sqrt(dx * dx + dy * dy)
            If len = 0 Then Return System.Math.Sqrt((p.X - a.X) ^ 2 + (p.Y - a.Y) ^ 2)
            Return System.Math.Abs(dy * (p.X - a.X) - dx * (p.Y - a.Y)) / len
        End Function

        Public Shared Function DistancePointToLine2D(p As Point2, a As Point2, b As Point2) As Double
            Return DistancePointToLine(p, a, b)
        End Function

        Public Shared Operator -(a As Point2, b As Point2) As Vector2
            Return New Vector2(a.X - b.X, a.Y - b.Y)
        End Operator

        Public Shared Operator =(a As Point2, b As Point2) As Boolean
            If a Is Nothing OrElse b Is Nothing Then Return a Is b
            Return a.X = b.X AndAlso a.Y = b.Y
        End Operator

        Public Shared Operator <>(a As Point2, b As Point2) As Boolean
            Return Not a = b
        End Operator

        Public Shared Operator +(p As Point2, v As Vector2) As Point2
            Return New Point2(p.X + v.X, p.Y + v.Y)
        End Operator

        Public Overrides Function Equals(obj As Object) As Boolean
            Dim p = TryCast(obj, Point2)
            Return p IsNot Nothing AndAlso p.X = X AndAlso p.Y = Y
        End Function

        Public Overrides Function GetHashCode() As Integer
            Return X.GetHashCode() Xor (Y.GetHashCode() << 1)
        End Function

        Public Overrides Function ToString() As String
            Return String.Format(Globalization.CultureInfo.InvariantCulture, "({0}, {1})", X, Y)
        End Function

    End Class

    ''' <summary>A displacement in a plane, in double precision.</summary>
    <Serializable>
    Public Class Vector2

        Public Property X As Double
        Public Property Y As Double

        Public Sub New(x As Double, y As Double)
            Me.X = x
            Me.Y = y
        End Sub

        ''' <summary>The position vector of p.</summary>
        Public Sub New(p As Point2)
            Me.New(p.X, p.Y)
        End Sub

        Public Function length() As Double
            Return System.Math.Sqrt(X * X + Y * Y)
        End Function

        Public Function norm() As Vector2
            Dim l = length()
            Return New Vector2(X / l, Y / l)
        End Function

        Public Function dotProduct(v As Vector2) As Double
            Return X * v.X + Y * v.Y
        End Function

        Public Shared Operator *(s As Double, v As Vector2) As Vector2
            Return New Vector2(s * v.X, s * v.Y)
        End Operator

    End Class

    ''' <summary>A displacement on the screen or in a drawing, in single precision.</summary>
    <Serializable>
    Public Structure VectorF

        Public X As Single
        Public Y As Single

        Public Sub New(x As Single, y As Single)
            Me.X = x
            Me.Y = y
        End Sub

        ''' <summary>a - b.</summary>
        Public Shared Function FromDifferenceOf(a As PointF, b As PointF) As VectorF
            Return New VectorF(a.X - b.X, a.Y - b.Y)
        End Function

        Public Shared Function Empty() As VectorF
            Return New VectorF(0, 0)
        End Function

        Public Function Length() As Single
            Return CSng(System.Math.Sqrt(CDbl(X) * X + CDbl(Y) * Y))
        End Function

        ''' <summary>The unit vector of the same direction; the zero vector stays zero.</summary>
        Public Function Norm() As VectorF
            Dim l = Length()
            If l = 0 Then Return Me
            Return New VectorF(X / l, Y / l)
        End Function

        ''' <summary>The vector turned a quarter turn: (-Y, X).</summary>
        Public Function Perp() As VectorF
            Return New VectorF(-Y, X)
        End Function

        ''' <summary>The angle from the X axis, in radians.</summary>
        Public Function Angle() As Double
            Return System.Math.Atan2(Y, X)
        End Function

        Public Function dotProduct(v As VectorF) As Single
            Return X * v.X + Y * v.Y
        End Function

        ''' <summary>The Z part of the cross product.</summary>
        Public Function crossProduct(v As VectorF) As Single
            Return X * v.Y - Y * v.X
        End Function

        Public Function ToPointF() As PointF
            Return New PointF(X, Y)
        End Function

        Public Shared Operator +(a As VectorF, b As VectorF) As VectorF
            Return New VectorF(a.X + b.X, a.Y + b.Y)
        End Operator

        Public Shared Operator -(a As VectorF, b As VectorF) As VectorF
            Return New VectorF(a.X - b.X, a.Y - b.Y)
        End Operator

        Public Shared Operator -(a As VectorF) As VectorF
            Return New VectorF(-a.X, -a.Y)
        End Operator

        Public Shared Operator *(s As Single, v As VectorF) As VectorF
            Return New VectorF(s * v.X, s * v.Y)
        End Operator

        Public Shared Operator *(v As VectorF, s As Single) As VectorF
            Return New VectorF(s * v.X, s * v.Y)
        End Operator

        Public Shared Operator /(v As VectorF, s As Single) As VectorF
            Return New VectorF(v.X / s, v.Y / s)
        End Operator

        Public Shared Operator +(p As PointF, v As VectorF) As PointF
            Return New PointF(p.X + v.X, p.Y + v.Y)
        End Operator

        Public Shared Operator +(v As VectorF, p As PointF) As PointF
            Return New PointF(p.X + v.X, p.Y + v.Y)
        End Operator

        Public Shared Operator -(p As PointF, v As VectorF) As PointF
            Return New PointF(p.X - v.X, p.Y - v.Y)
        End Operator

        Public Shared Operator =(a As VectorF, b As VectorF) As Boolean
            Return a.X = b.X AndAlso a.Y = b.Y
        End Operator

        Public Shared Operator <>(a As VectorF, b As VectorF) As Boolean
            Return Not a = b
        End Operator

        Public Overrides Function ToString() As String
            Return String.Format(Globalization.CultureInfo.InvariantCulture, "({0}, {1})", X, Y)
        End Function

    End Structure

    ''' <summary>A segment between two points of the screen or a drawing; the null segment has NaN ends.</summary>
    <Serializable>
    Public Structure LineSegmentF

        Public P1 As PointF
        Public P2 As PointF
        Public Tag As Object

        Public Sub New(p1 As PointF, p2 As PointF)
            Me.P1 = p1
            Me.P2 = p2
        End Sub

        Public Sub New(p1 As PointF, p2 As PointF, tag As Object)
            Me.New(p1, p2)
            Me.Tag = tag
        End Sub

        Public Shared ReadOnly Property NullSegment As LineSegmentF
            Get
                Return New LineSegmentF(New PointF(Single.NaN, Single.NaN), New PointF(Single.NaN, Single.NaN))
            End Get
        End Property

        Public ReadOnly Property IsNull As Boolean
            Get
                Return Single.IsNaN(P1.X) OrElse Single.IsNaN(P1.Y) OrElse Single.IsNaN(P2.X) OrElse Single.IsNaN(P2.Y)
            End Get
        End Property

        Public ReadOnly Property StartPoint As PointF
            Get
                Return P1
            End Get
        End Property

        Public ReadOnly Property EndPoint As PointF
            Get
                Return P2
            End Get
        End Property

        ''' <summary>P2 - P1.</summary>
        Public Function Vector() As VectorF
            Return VectorF.FromDifferenceOf(P2, P1)
        End Function

        Public Function Length() As Single
            Return Vector().Length()
        End Function

        Public Function Midpoint() As PointF
            Return New PointF((P1.X + P2.X) / 2, (P1.Y + P2.Y) / 2)
        End Function

        ''' <summary>The distance from p to the nearest point of the segment.</summary>
        Public Function DistanceTo(p As PointF) As Single
            Dim v = Vector()
            Dim l2 = v.dotProduct(v)
            Dim t = If(l2 = 0, 0.0F, System.Math.Max(0.0F, System.Math.Min(1.0F, VectorF.FromDifferenceOf(p, P1).dotProduct(v) / l2)))
            Return VectorF.FromDifferenceOf(p, P1 + t * v).Length()
        End Function

        ''' <summary>
        ''' The parameters (t along a, u along b, each 0 to 1 over the segment) where the lines through
        ''' the two segments cross; Nothing for parallel segments.
        ''' </summary>
        Private Shared Function CrossingParameters(a As LineSegmentF, b As LineSegmentF) As Tuple(Of Double, Double)
            Dim r = a.Vector()
            Dim s = b.Vector()
            Dim denominator = CDbl(r.X) * s.Y - CDbl(r.Y) * s.X
            If System.Math.Abs(denominator) < 0.000000000001 Then Return Nothing
            Dim qp = VectorF.FromDifferenceOf(b.P1, a.P1)
            Dim t = (CDbl(qp.X) * s.Y - CDbl(qp.Y) * s.X) / denominator
            Dim u = (CDbl(qp.X) * r.Y - CDbl(qp.Y) * r.X) / denominator
            Return Tuple.Create(t, u)
        End Function

        ''' <summary>Where the line through a crosses the segment b; a point of NaNs when it does not.</summary>
        Public Shared Function InstersectionPoint(a As LineSegmentF, b As LineSegmentF) As PointF
            Dim c = CrossingParameters(a, b)
            If c Is Nothing OrElse c.Item2 < 0 OrElse c.Item2 > 1 Then Return New PointF(Single.NaN, Single.NaN)
            Return a.P1 + CSng(c.Item1) * a.Vector()
        End Function

        ''' <summary>Where the two segments cross; Nothing when they do not.</summary>
        Public Shared Function Intersection(a As LineSegmentF, b As LineSegmentF) As PointF?
            Dim c = CrossingParameters(a, b)
            If c Is Nothing OrElse c.Item1 < 0 OrElse c.Item1 > 1 OrElse c.Item2 < 0 OrElse c.Item2 > 1 Then Return Nothing
            Return a.P1 + CSng(c.Item1) * a.Vector()
        End Function

        Public Function Intersects(other As LineSegmentF) As Boolean
            Return Intersection(Me, other).HasValue
        End Function

        Public Function Transform(m As Drawing2D.Matrix) As LineSegmentF
            Dim pts = {P1, P2}
            m.TransformPoints(pts)
            Return New LineSegmentF(pts(0), pts(1), Tag)
        End Function

        Public Shared Operator =(a As LineSegmentF, b As LineSegmentF) As Boolean
            If a.IsNull AndAlso b.IsNull Then Return True
            Return a.P1 = b.P1 AndAlso a.P2 = b.P2
        End Operator

        Public Shared Operator <>(a As LineSegmentF, b As LineSegmentF) As Boolean
            Return Not a = b
        End Operator

        Public Overrides Function Equals(obj As Object) As Boolean
            Return TypeOf obj Is LineSegmentF AndAlso Me = DirectCast(obj, LineSegmentF)
        End Function

        Public Overrides Function GetHashCode() As Integer
            Return P1.GetHashCode() Xor (P2.GetHashCode() << 1)
        End Function

    End Structure

    ''' <summary>An open chain of points of the screen or a drawing, with the object it stands for.</summary>
    <Serializable>
    Public Class PolylineF

        Public Sub New(points As IEnumerable(Of PointF), associatedObject As Object)
            Me.Points = If(points Is Nothing, New List(Of PointF), points.ToList())
            Me.AssociatedObject = associatedObject
        End Sub

        Public Sub New(segments As IEnumerable(Of LineSegmentF), associatedObject As Object)
            Me.New(PointsOf(segments), associatedObject)
        End Sub

        Private Shared Function PointsOf(segments As IEnumerable(Of LineSegmentF)) As List(Of PointF)
            Dim result As New List(Of PointF)
            For Each s In segments
                If result.Count = 0 OrElse result(result.Count - 1) <> s.P1 Then result.Add(s.P1)
                result.Add(s.P2)
            Next
            Return result
        End Function

        Public Property Points As List(Of PointF)
        Public Property AssociatedObject As Object

        ''' <summary>The way the chain runs: from its first point to its last (zero for fewer than two points).</summary>
        Public ReadOnly Property ApproximateDirectionVector As VectorF
            Get
                If Points.Count < 2 Then Return VectorF.Empty()
                Return VectorF.FromDifferenceOf(Points(Points.Count - 1), Points(0))
            End Get
        End Property

        Public ReadOnly Property Segments As List(Of LineSegmentF)
            Get
                Dim result As New List(Of LineSegmentF)
                For i = 0 To Points.Count - 2
                    result.Add(New LineSegmentF(Points(i), Points(i + 1), AssociatedObject))
                Next
                Return result
            End Get
        End Property

        Public Function Length() As Single
            Return Segments.Sum(Function(s) s.Length())
        End Function

        ''' <summary>The distance along the chain of the point of the chain nearest to p.</summary>
        Public Function GetProjectionComponent(p As PointF) As Single
            Dim best = Single.PositiveInfinity
            Dim result = 0.0F
            Dim run = 0.0F
            For Each s In Segments
                Dim v = s.Vector()
                Dim l = v.Length()
                Dim t = If(l = 0, 0.0F, System.Math.Max(0.0F, System.Math.Min(l, VectorF.FromDifferenceOf(p, s.P1).dotProduct(v) / l)))
                Dim d = s.DistanceTo(p)
                If d < best Then
                    best = d
                    result = run + t
                End If
                run += l
            Next
            Return result
        End Function

        ''' <summary>The point at distance d along the chain (its ends beyond them).</summary>
        Public Function GetPointOnPlolyline(d As Single) As PointF
            If Points.Count = 0 Then Return New PointF(Single.NaN, Single.NaN)
            If d <= 0 Then Return Points(0)
            Dim run = 0.0F
            For Each s In Segments
                Dim l = s.Length()
                If run + l >= d Then Return s.P1 + If(l = 0, 0.0F, (d - run) / l) * s.Vector()
                run += l
            Next
            Return Points(Points.Count - 1)
        End Function

        ''' <summary>The point at distance d along the chain, running on past its ends along the end segments.</summary>
        Public Function getProjectionPoint(d As Single) As PointF
            Dim segs = Segments
            If segs.Count = 0 Then Return If(Points.Count = 1, Points(0), New PointF(Single.NaN, Single.NaN))
            If d < 0 Then Return segs(0).P1 + d * segs(0).Vector().Norm()
            Dim total = Length()
            If d > total Then Return segs(segs.Count - 1).P2 + (d - total) * segs(segs.Count - 1).Vector().Norm()
            Return GetPointOnPlolyline(d)
        End Function

        Public Shared Function GetPointOnPlolyline(polyline As PolylineF, d As Single) As PointF
            Return polyline.GetPointOnPlolyline(d)
        End Function

        ''' <summary>
        ''' The outline of the band of the given half width round the chain, with round ends or, without
        ''' endCaps, square-cut ones.
        ''' </summary>
        Public Function CreatePolylineOutline(radius As Single, endCaps As Boolean) As List(Of ComplexPolygonF)
            Dim path As New Clipper2Lib.PathD(Points.Select(Function(p) New Clipper2Lib.PointD(p.X, p.Y)))
            Dim solution = Clipper2Lib.Clipper.InflatePaths(New Clipper2Lib.PathsD From {path}, radius, Clipper2Lib.JoinType.Round,
                                                            If(endCaps, Clipper2Lib.EndType.Round, Clipper2Lib.EndType.Butt), 2.0, 4)
            Return PolygonF.Nest(solution)
        End Function

        Public Shared Function GetProjectionComponent(polyline As PolylineF, p As PointF) As Single
            Return polyline.GetProjectionComponent(p)
        End Function

        Public Function GetPointOnPolyline(d As Single) As PointF
            Return GetPointOnPlolyline(d)
        End Function

        ''' <summary>The smallest distance from p to the chain.</summary>
        Public Function DistanceTo(p As PointF) As Single
            If Points.Count = 1 Then Return VectorF.FromDifferenceOf(p, Points(0)).Length()
            Return If(Points.Count = 0, Single.PositiveInfinity, Segments.Min(Function(s) s.DistanceTo(p)))
        End Function

        Public Function GetBounds() As RectangleF
            If Points.Count = 0 Then Return RectangleF.Empty
            Dim minX = Points.Min(Function(p) p.X), minY = Points.Min(Function(p) p.Y)
            Return RectangleF.FromLTRB(minX, minY, Points.Max(Function(p) p.X), Points.Max(Function(p) p.Y))
        End Function

    End Class

    ''' <summary>A closed outline of the screen or a drawing: its last point joins its first.</summary>
    <Serializable>
    Public Class PolygonF

        Public Sub New(points As IEnumerable(Of PointF))
            Me.Points = If(points Is Nothing, New List(Of PointF), points.ToList())
            If Me.Points.Count > 1 AndAlso Me.Points(0) = Me.Points(Me.Points.Count - 1) Then Me.Points.RemoveAt(Me.Points.Count - 1)
        End Sub

        Public Property Points As List(Of PointF)

        Public ReadOnly Property Segments As List(Of LineSegmentF)
            Get
                Dim result As New List(Of LineSegmentF)
                For i = 0 To Points.Count - 1
                    result.Add(New LineSegmentF(Points(i), Points((i + 1) Mod Points.Count)))
                Next
                Return result
            End Get
        End Property

        ''' <summary>The area, positive for a counter-clockwise outline (in a Y-up frame).</summary>
        Public Function SignedArea() As Double
            Dim a = 0.0
            For i = 0 To Points.Count - 1
                Dim p = Points(i)
                Dim q = Points((i + 1) Mod Points.Count)
                a += CDbl(p.X) * q.Y - CDbl(q.X) * p.Y
            Next
            Return a / 2
        End Function

        Public Function Area() As Double
            Return System.Math.Abs(SignedArea())
        End Function

        ''' <summary>Whether p lies inside the outline (even-odd rule).</summary>
        Public Function Contains(p As PointF) As Boolean
            Dim inside = False
            Dim j = Points.Count - 1
            For i = 0 To Points.Count - 1
                Dim a = Points(i), b = Points(j)
                If (a.Y > p.Y) <> (b.Y > p.Y) AndAlso p.X < (b.X - a.X) * (p.Y - a.Y) / (b.Y - a.Y) + a.X Then inside = Not inside
                j = i
            Next
            Return inside
        End Function

        ''' <summary>Whether p lies inside the outline; a point on the outline (within a ten-thousandth) is inside only when the boundary is included.</summary>
        Public Function Contains(p As PointF, includeBoundary As Boolean) As Boolean
            If Segments.Any(Function(s) s.DistanceTo(p) <= BoundaryTolerance) Then Return includeBoundary
            Return Contains(p)
        End Function

        Friend Const BoundaryTolerance As Single = 0.0001F

        ''' <summary>The points where the segment crosses the outline, in the order of the outline.</summary>
        Public Function Intersect(segment As LineSegmentF) As IEnumerable(Of PointF)
            Dim result As New List(Of PointF)
            For Each s In Segments
                Dim p = LineSegmentF.Intersection(s, segment)
                If p.HasValue Then result.Add(p.Value)
            Next
            Return result
        End Function

        ''' <summary>The regions that this outline and the other share (none when they do not overlap).</summary>
        Public Function Intersect(other As PolygonF) As List(Of PolygonF)
            Dim subject As New Clipper2Lib.PathsD From {ToPath(Me)}
            Dim clip As New Clipper2Lib.PathsD From {ToPath(other)}
            Dim solution = Clipper2Lib.Clipper.Intersect(subject, clip, Clipper2Lib.FillRule.EvenOdd, 6)
            Return solution.Select(Function(path) New PolygonF(path.Select(Function(pt) New PointF(CSng(pt.x), CSng(pt.y))))).ToList()
        End Function

        ''' <summary>Outlines and holes from a clipping result: counter-clockwise paths are outlines, the others holes of the outline round them.</summary>
        Friend Shared Function Nest(paths As Clipper2Lib.PathsD) As List(Of ComplexPolygonF)
            Dim polys = paths.Select(Function(path) New PolygonF(path.Select(Function(pt) New PointF(CSng(pt.x), CSng(pt.y))))).Where(Function(p) p.Points.Count > 2).ToList()
            Dim outers = polys.Where(Function(p) p.SignedArea() > 0).ToList()
            Dim holes = polys.Where(Function(p) p.SignedArea() <= 0).ToList()
            Return outers.Select(Function(o) New ComplexPolygonF(o, holes.Where(Function(h) o.Contains(h.Points(0))))).ToList()
        End Function

        ''' <summary>The outline covering all the polygons.</summary>
        Public Shared Function Union(polygons As IEnumerable(Of PolygonF)) As List(Of ComplexPolygonF)
            Dim subject As New Clipper2Lib.PathsD(polygons.Select(Function(p) ToPath(p)))
            Return Nest(Clipper2Lib.Clipper.Union(subject, Nothing, Clipper2Lib.FillRule.NonZero, 6))
        End Function

        Private Shared Function ToPath(polygon As PolygonF) As Clipper2Lib.PathD
            Dim path As New Clipper2Lib.PathD(polygon.Points.Count)
            For Each p In polygon.Points
                path.Add(New Clipper2Lib.PointD(p.X, p.Y))
            Next
            Return path
        End Function

        Public Function GetBounds() As RectangleF
            If Points.Count = 0 Then Return RectangleF.Empty
            Return RectangleF.FromLTRB(Points.Min(Function(p) p.X), Points.Min(Function(p) p.Y), Points.Max(Function(p) p.X), Points.Max(Function(p) p.Y))
        End Function

    End Class

    ''' <summary>An outline with the holes cut out of it: the section of a solid through a plane.</summary>
    <Serializable>
    Public Class ComplexPolygonF

        Public Sub New(outsidePolygon As PolygonF, Optional insidePolygons As IEnumerable(Of PolygonF) = Nothing)
            Me.OutsidePolygon = outsidePolygon
            Me.PolygonHoles = If(insidePolygons Is Nothing, New List(Of PolygonF), insidePolygons.ToList())
        End Sub

        Public Property OutsidePolygon As PolygonF
        Public Property PolygonHoles As List(Of PolygonF)

        ''' <summary>Whether p lies inside the outline and in none of the holes.</summary>
        Public Function Contains(p As PointF) As Boolean
            Return OutsidePolygon.Contains(p) AndAlso Not PolygonHoles.Any(Function(h) h.Contains(p))
        End Function

        ''' <summary>Whether p lies inside the outline and in none of the holes; the edges of both count as inside only when the boundary is included.</summary>
        Public Function Contains(p As PointF, includeBoundary As Boolean) As Boolean
            Return OutsidePolygon.Contains(p, includeBoundary) AndAlso Not PolygonHoles.Any(Function(h) h.Contains(p, Not includeBoundary))
        End Function

        Public Function Area() As Double
            Return OutsidePolygon.Area() - PolygonHoles.Sum(Function(h) h.Area())
        End Function

        ''' <summary>A figure of the outline and the holes, for filling with the alternate rule.</summary>
        Public Function ToGraphicsPath() As Drawing2D.GraphicsPath
            Dim gp As New Drawing2D.GraphicsPath(Drawing2D.FillMode.Alternate)
            For Each poly In {OutsidePolygon}.Concat(PolygonHoles)
                If poly.Points.Count > 2 Then gp.AddPolygon(poly.Points.ToArray())
            Next
            Return gp
        End Function

    End Class

    Public Module ComplexPolygonFExtensions

        ''' <summary>
        ''' The regions within the distance of the polygon (outside it for a positive distance, its edges moved
        ''' inwards for a negative one), with round corners; the holes shrink or grow the other way.
        ''' </summary>
        <Runtime.CompilerServices.Extension()>
        Public Function Offset(polygon As ComplexPolygonF, distance As Double) As List(Of ComplexPolygonF)
            Dim paths As New Clipper2Lib.PathsD From {ToPath(polygon.OutsidePolygon, True)}
            For Each h In polygon.PolygonHoles
                paths.Add(ToPath(h, False))
            Next
            Dim result = Clipper2Lib.Clipper.InflatePaths(paths, distance, Clipper2Lib.JoinType.Round, Clipper2Lib.EndType.Polygon, 2.0, 6)
            Return PolygonF.Nest(result)
        End Function

        ''' <summary>The outline as a path turning the way asked (counter-clockwise for an outline, clockwise for a hole).</summary>
        Private Function ToPath(polygon As PolygonF, counterClockwise As Boolean) As Clipper2Lib.PathD
            Dim pts = polygon.Points.Select(Function(p) New Clipper2Lib.PointD(p.X, p.Y)).ToList()
            If (polygon.SignedArea() > 0) <> counterClockwise Then pts.Reverse()
            Return New Clipper2Lib.PathD(pts)
        End Function

    End Module

    ''' <summary>An open path of the screen or a drawing, drawn and hit-tested as a figure.</summary>
    <Serializable>
    Public Class PathF

        Public Sub New(points As IEnumerable(Of PointF))
            Me.Points = If(points Is Nothing, New List(Of PointF), points.ToList())
        End Sub

        Public Property Points As List(Of PointF)

        Public Function ToGraphicsPath() As Drawing2D.GraphicsPath
            Dim gp As New Drawing2D.GraphicsPath()
            If Points.Count > 1 Then gp.AddLines(Points.ToArray())
            Return gp
        End Function

        Public Function GetBounds() As RectangleF
            If Points.Count = 0 Then Return RectangleF.Empty
            Return RectangleF.FromLTRB(Points.Min(Function(p) p.X), Points.Min(Function(p) p.Y), Points.Max(Function(p) p.X), Points.Max(Function(p) p.Y))
        End Function

        ''' <summary>The area of the figure the path closes (its last point joined to its first).</summary>
        Public Function Area() As Double
            Return If(Points.Count < 3, 0, New PolygonF(Points).Area())
        End Function

        ''' <summary>Whether p lies inside the figure the path closes (its last point joined to its first).</summary>
        Public Function ContainsPoint(p As PointF) As Boolean
            Return Points.Count > 2 AndAlso New PolygonF(Points).Contains(p)
        End Function

        ''' <summary>Whether two segments of the path that do not follow each other meet.</summary>
        Public Function SelfIntersects() As Boolean
            For i = 0 To Points.Count - 2
                For j = i + 2 To Points.Count - 2
                    If LineSegmentF.Intersection(New LineSegmentF(Points(i), Points(i + 1)), New LineSegmentF(Points(j), Points(j + 1))).HasValue Then Return True
                Next
            Next
            Return False
        End Function

        ''' <summary>Whether p lies within tolerance of the path.</summary>
        Public Function IsNear(p As PointF, tolerance As Single) As Boolean
            For i = 0 To Points.Count - 2
                If New LineSegmentF(Points(i), Points(i + 1)).DistanceTo(p) <= tolerance Then Return True
            Next
            Return Points.Count = 1 AndAlso VectorF.FromDifferenceOf(p, Points(0)).Length() <= tolerance
        End Function

    End Class

    ''' <summary>The smallest upright rectangle round a set of points of the screen or a drawing.</summary>
    <Serializable>
    Public Class AxisAlignedBoundingBoxF

        Public Property XMin As Single = Single.PositiveInfinity
        Public Property XMax As Single = Single.NegativeInfinity
        Public Property YMin As Single = Single.PositiveInfinity
        Public Property YMax As Single = Single.NegativeInfinity

        ''' <summary>An empty box: its bounds are infinite until a point is added.</summary>
        Public Sub New()
        End Sub

        Public Sub New(minX As Single, maxX As Single, minY As Single, maxY As Single)
            Me.XMin = minX : Me.XMax = maxX : Me.YMin = minY : Me.YMax = maxY
        End Sub

        Public Sub New(points As IEnumerable(Of PointF))
            For Each p In points
                Add(p)
            Next
        End Sub

        Public Sub Update(p As PointF)
            Add(p)
        End Sub

        Public Sub Update(box As AxisAlignedBoundingBoxF)
            If box Is Nothing OrElse box.isInfinity() OrElse box.isNaN() Then Return
            Add(New PointF(box.XMin, box.YMin))
            Add(New PointF(box.XMax, box.YMax))
        End Sub

        Public Function ComputeCenter() As PointF
            Return Center
        End Function

        Public Sub Add(p As PointF)
            XMin = System.Math.Min(XMin, p.X) : XMax = System.Math.Max(XMax, p.X)
            YMin = System.Math.Min(YMin, p.Y) : YMax = System.Math.Max(YMax, p.Y)
        End Sub

        Public ReadOnly Property Width As Single
            Get
                Return XMax - XMin
            End Get
        End Property

        Public ReadOnly Property Height As Single
            Get
                Return YMax - YMin
            End Get
        End Property

        Public ReadOnly Property Center As PointF
            Get
                Return New PointF((XMin + XMax) / 2, (YMin + YMax) / 2)
            End Get
        End Property

        Public Function isNaN() As Boolean
            Return Single.IsNaN(XMin) OrElse Single.IsNaN(XMax) OrElse Single.IsNaN(YMin) OrElse Single.IsNaN(YMax)
        End Function

        Public Function isInfinity() As Boolean
            Return Single.IsInfinity(XMin) OrElse Single.IsInfinity(XMax) OrElse Single.IsInfinity(YMin) OrElse Single.IsInfinity(YMax)
        End Function

        Public Function Contains(p As PointF) As Boolean
            Return p.X >= XMin AndAlso p.X <= XMax AndAlso p.Y >= YMin AndAlso p.Y <= YMax
        End Function

        Public Function Intersects(other As AxisAlignedBoundingBoxF) As Boolean
            Return other.XMin <= XMax AndAlso other.XMax >= XMin AndAlso other.YMin <= YMax AndAlso other.YMax >= YMin
        End Function

        Public Function ToRectangleF() As RectangleF
            Return RectangleF.FromLTRB(XMin, YMin, XMax, YMax)
        End Function

    End Class

End Namespace
