Imports System.Runtime.CompilerServices

Namespace Common.Math.Geometry

    ''' <summary>An infinite line of the screen or a drawing: a point and a unit direction.</summary>
    <Serializable>
    Public Class LineF

        Public Sub New(p1 As PointF, p2 As PointF)
            Me.New(p1, VectorF.FromDifferenceOf(p2, p1))
        End Sub

        Public Sub New(p As PointF, direction As VectorF)
            Me.Point = p
            Me.Direction = direction.Norm()
        End Sub

        Public ReadOnly Property Point As PointF
        Public ReadOnly Property Direction As VectorF

        Public Function getPointAt(t As Single) As PointF
            Return Point + t * Direction
        End Function

        ''' <summary>The component along the line of the foot of the perpendicular from p.</summary>
        Public Function getProjectionComponentOf(p As PointF) As Single
            Return VectorF.FromDifferenceOf(p, Point).dotProduct(Direction)
        End Function

    End Class

    ''' <summary>Distances on the screen or in a drawing.</summary>
    Public NotInheritable Class Distances
        Private Sub New()
        End Sub

        Public Shared Function DistanceBetween(a As PointF, b As PointF) As Double
            Return System.Math.Sqrt(CDbl(a.X - b.X) ^ 2 + CDbl(a.Y - b.Y) ^ 2)
        End Function

        ''' <summary>The distance from p to the nearest point of the segment.</summary>
        Public Shared Function DistanceBetween(p As PointF, segment As LineSegmentF) As Double
            Return segment.DistanceTo(p)
        End Function

        ''' <summary>The signed distance from p to the line: positive to the left of its direction (towards Direction.Perp()).</summary>
        Public Shared Function DistanceLeftOrRight(p As PointF, line As LineF) As Double
            Return VectorF.FromDifferenceOf(p, line.Point).dotProduct(line.Direction.Perp())
        End Function

        ''' <summary>How far q lies from p along direction (negative when behind p).</summary>
        Public Shared Function DistanceLeftOrRight(p As PointF, q As PointF, direction As VectorF) As Double
            Return VectorF.FromDifferenceOf(q, p).dotProduct(direction.Norm())
        End Function

        ''' <summary>The signed distance of p from the line across it, along Direction.Perp().</summary>
        Public Shared Function DistanceAboveOrBelow(p As PointF, line As LineF) As Double
            Return DistanceLeftOrRight(p, line)
        End Function

    End Class

    ''' <summary>Point3 helpers.</summary>
    Public Module Point3Extensions

        <Extension()>
        Public Function transform(p As Point3, m As Double(,)) As Point3
            Return p.transform(m)
        End Function

        <Extension()>
        Public Function transform(v As Vector3, m As Double(,)) As Vector3
            Return New Vector3(m(0, 0) * v.X + m(0, 1) * v.Y + m(0, 2) * v.Z,
                               m(1, 0) * v.X + m(1, 1) * v.Y + m(1, 2) * v.Z,
                               m(2, 0) * v.X + m(2, 1) * v.Y + m(2, 2) * v.Z)
        End Function

        <Extension()>
        Public Function Clone(p As Point3) As Point3
            Return New Point3(p.X, p.Y, p.Z)
        End Function

        ''' <summary>Whether the two points lie within tolerance of each other in each coordinate.</summary>
        <Extension()>
        Public Function EffectivelyEqualValue(a As Point3, b As Point3, tolerance As Double) As Boolean
            If a Is Nothing OrElse b Is Nothing Then Return a Is b
            Return System.Math.Abs(a.X - b.X) <= tolerance AndAlso System.Math.Abs(a.Y - b.Y) <= tolerance AndAlso System.Math.Abs(a.Z - b.Z) <= tolerance
        End Function

        ''' <summary>The lowest and the highest corner of the box round the points; Nothing for none.</summary>
        <Extension()>
        Public Function boundingBox(points As IEnumerable(Of Point3)) As Tuple(Of Point3, Point3)
            If points Is Nothing OrElse Not points.Any() Then Return Nothing
            Return Tuple.Create(New Point3(points.Min(Function(p) p.X), points.Min(Function(p) p.Y), points.Min(Function(p) p.Z)),
                                New Point3(points.Max(Function(p) p.X), points.Max(Function(p) p.Y), points.Max(Function(p) p.Z)))
        End Function

        ''' <summary>The mean of the points.</summary>
        <Extension()>
        Public Function centroid(points As IEnumerable(Of Point3)) As Point3
            Return New Point3(points.Average(Function(p) p.X), points.Average(Function(p) p.Y), points.Average(Function(p) p.Z))
        End Function

    End Module

    ''' <summary>Vector3 helpers.</summary>
    Public Module Vector3Extensions

        ''' <summary>Whether the two vectors lie within tolerance of each other in each component.</summary>
        <Extension()>
        Public Function EffectivelyEqualValue(a As Vector3, b As Vector3, tolerance As Double) As Boolean
            If a Is Nothing OrElse b Is Nothing Then Return a Is b
            Return System.Math.Abs(a.X - b.X) <= tolerance AndAlso System.Math.Abs(a.Y - b.Y) <= tolerance AndAlso System.Math.Abs(a.Z - b.Z) <= tolerance
        End Function

    End Module

    ''' <summary>Plane3 helpers: frames on a plane and the sections of solids through it.</summary>
    Public Module Plane3Extensions

        Private Function Frame(plane As Plane3, origin As Point3) As CoordinatePlane3
            Return New CoordinatePlane3(plane.project(origin), plane.normal)
        End Function

        ''' <summary>World to the plane's XZ frame with its origin at the foot of origin on the plane.</summary>
        <Extension()>
        Public Function GetTransformationMatrix(plane As Plane3, origin As Point3) As Matrix4
            Return New Matrix4(Frame(plane, origin).getXZTransform())
        End Function

        ''' <summary>The plane's XZ frame, with its origin at the foot of origin on the plane, back to world.</summary>
        <Extension()>
        Public Function GetInverseTransformationMatrix(plane As Plane3, origin As Point3) As Matrix4
            Return New Matrix4(Frame(plane, origin).getInverseXZTransform())
        End Function

        ''' <summary>
        ''' Joins the segments of a section through the plane into closed outlines, written in the
        ''' plane's XZ frame (x along uVector, y along vVector), and sorts them into outlines and the
        ''' holes inside them. Ends closer than tolerance are joined; chains that do not close are
        ''' dropped.
        ''' </summary>
        <Extension()>
        Public Function CalculatePolygons(plane As Plane3, segments As IEnumerable(Of LineSegment), Optional tolerance As Double = 0.00001) As List(Of ComplexPolygonF)
            Dim result As New List(Of ComplexPolygonF)
            If plane Is Nothing OrElse segments Is Nothing Then Return result
            Dim frame = TryCast(plane, CoordinatePlane3)
            If frame Is Nothing Then frame = New CoordinatePlane3(plane)
            Dim m = frame.getXZTransform()
            Dim loops = ChainLoops(segments.Select(Function(s) Tuple.Create(s.Point.To2d(m), s.SecondPoint.To2d(m))).ToList(), CSng(tolerance))
            Dim polygons = loops.Select(Function(l) New PolygonF(l)).Where(Function(p) p.Points.Count >= 3).ToList()
            ' An outline nested an even number of times is an outside outline; the odd ones are its holes.
            Dim depth = polygons.Select(Function(p) polygons.Where(Function(q) q IsNot p AndAlso q.Contains(p.Points(0))).Count()).ToList()
            For i = 0 To polygons.Count - 1
                If depth(i) Mod 2 <> 0 Then Continue For
                Dim outside = polygons(i)
                Dim holes = Enumerable.Range(0, polygons.Count).
                    Where(Function(j) depth(j) = depth(i) + 1 AndAlso outside.Contains(polygons(j).Points(0))).
                    Select(Function(j) polygons(j))
                result.Add(New ComplexPolygonF(outside, holes))
            Next
            Return result
        End Function

        Private Function ChainLoops(edges As List(Of Tuple(Of PointF, PointF)), tolerance As Single) As List(Of List(Of PointF))
            Dim loops As New List(Of List(Of PointF))
            Dim used(edges.Count - 1) As Boolean
            Dim near = Function(a As PointF, b As PointF) System.Math.Abs(a.X - b.X) <= tolerance AndAlso System.Math.Abs(a.Y - b.Y) <= tolerance
            For start = 0 To edges.Count - 1
                If used(start) Then Continue For
                used(start) = True
                Dim chain As New List(Of PointF) From {edges(start).Item1, edges(start).Item2}
                Dim grown = True
                Do While grown AndAlso Not (chain.Count > 2 AndAlso near(chain(0), chain(chain.Count - 1)))
                    grown = False
                    Dim tail = chain(chain.Count - 1)
                    For k = 0 To edges.Count - 1
                        If used(k) Then Continue For
                        If near(edges(k).Item1, tail) Then
                            chain.Add(edges(k).Item2)
                        ElseIf near(edges(k).Item2, tail) Then
                            chain.Add(edges(k).Item1)
                        Else
                            Continue For
                        End If
                        used(k) = True
                        grown = True
                        Exit For
                    Next
                Loop
                If chain.Count > 3 AndAlso near(chain(0), chain(chain.Count - 1)) Then
                    chain.RemoveAt(chain.Count - 1)
                    loops.Add(chain)
                End If
            Next
            Return loops
        End Function

    End Module

End Namespace

Namespace Common.Math.Geometry

    ''' <summary>The world directions a projection can run along, or a custom one.</summary>
    Public Enum VectorDirection
        Up
        Down
        North
        South
        East
        West
        Custom
    End Enum

    ''' <summary>A rectangle lying in a plane: its middle, its sides and its turn about the plane's normal.</summary>
    <Serializable>
    Public Class RotatedRectangle

        Private ReadOnly _frame As CoordinatePlane3

        ''' <summary>The rectangle with two opposite corners, its sides along the plane's own axes.</summary>
        Public Sub New(plane As Plane3, corner1 As Point3, corner2 As Point3)
            _frame = New CoordinatePlane3(plane)
            Dim a = _frame.World3d_To_Local2d(corner1), b = _frame.World3d_To_Local2d(corner2)
            Midpoint = _frame.getPointAt((a.X + b.X) / 2.0, (a.Y + b.Y) / 2.0)
            Width = System.Math.Abs(b.X - a.X)
            Height = System.Math.Abs(b.Y - a.Y)
            Rotation = 0
        End Sub

        ''' <summary>The rectangle through four corners in order; its width runs from the first to the second.</summary>
        Public Sub New(plane As Plane3, p1 As Point3, p2 As Point3, p3 As Point3, p4 As Point3)
            _frame = New CoordinatePlane3(plane)
            Midpoint = plane.project(New Point3((p1.X + p2.X + p3.X + p4.X) / 4, (p1.Y + p2.Y + p3.Y + p4.Y) / 4, (p1.Z + p2.Z + p3.Z + p4.Z) / 4))
            Width = Point3.distanceBetween(p1, p2)
            Height = Point3.distanceBetween(p2, p3)
            Dim side = p2 - p1
            Rotation = System.Math.Atan2(side.dotProduct(_frame.vVector), side.dotProduct(_frame.uVector))
        End Sub

        Public ReadOnly Property Midpoint As Point3
        Public ReadOnly Property Width As Double
        Public ReadOnly Property Height As Double
        ''' <summary>The turn of the width side from the plane's uVector, in radians, counter-clockwise about the normal.</summary>
        Public ReadOnly Property Rotation As Double

        ''' <summary>The four corners, counter-clockwise about the plane's normal.</summary>
        Public Function GetCornerPoints() As List(Of Point3)
            Dim n = _frame.normal
            Dim w = n.Rotate(Rotation, _frame.uVector)
            Dim h = n.Rotate(Rotation, _frame.vVector)
            Dim hw = Width / 2, hh = Height / 2
            Return New List(Of Point3) From {Midpoint - hw * w - hh * h, Midpoint + hw * w - hh * h, Midpoint + hw * w + hh * h, Midpoint - hw * w + hh * h}
        End Function

    End Class

End Namespace
