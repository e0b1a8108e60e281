Imports System.IO

Namespace Common.Math.Geometry

    ''' <summary>The three corners of a triangle, as indices into the points of a mesh.</summary>
    <Serializable>
    Public Structure TrianglePointIndexSet

        Public P1 As Integer
        Public P2 As Integer
        Public P3 As Integer

        Public Sub New(p1 As Integer, p2 As Integer, p3 As Integer)
            Me.P1 = p1
            Me.P2 = p2
            Me.P3 = p3
        End Sub

        Public Function ToArray() As Integer()
            Return {P1, P2, P3}
        End Function

        ''' <summary>The same triangle turned the other way round (its normal reversed).</summary>
        Public Function Flipped() As TrianglePointIndexSet
            Return New TrianglePointIndexSet(P1, P3, P2)
        End Function

        Public Overrides Function ToString() As String
            Return String.Format("({0}, {1}, {2})", P1, P2, P3)
        End Function

    End Structure

    ''' <summary>
    ''' A surface of triangles in space: the points and, for each triangle, the indices of its three
    ''' corners, counter-clockwise seen from outside for a closed solid.
    ''' </summary>
    <Serializable>
    Public Class Mesh

        Protected _points As Point3()
        Protected _triangleIndices As TrianglePointIndexSet()
        Protected _boundingBox As Tuple(Of Point3, Point3)

        Private Const StreamVersion As Integer = 1

        Public Sub New()
            Me.New(New Point3() {}, New TrianglePointIndexSet() {})
        End Sub

        Public Sub New(points As IEnumerable(Of Point3), triangles As IEnumerable(Of TrianglePointIndexSet))
            _points = points.Select(Function(p) p.Clone()).ToArray()
            _triangleIndices = triangles.ToArray()
            _boundingBox = _points.boundingBox()
        End Sub

        Public Sub New(mesh As Mesh)
            Me.New(mesh._points, mesh._triangleIndices)
            ImportedColor = mesh.ImportedColor
        End Sub

        ''' <summary>Reads a mesh written by writeToStream.</summary>
        Public Sub New(inputStream As Stream)
            Dim br As New BinaryReader(inputStream)
            Dim version = br.ReadInt32()
            If version < 1 OrElse version > StreamVersion Then Throw New InvalidDataException(String.Format("Mesh version {0} cannot be read.", version))
            Dim pts(br.ReadInt32() - 1) As Point3
            For i = 0 To pts.Length - 1
                pts(i) = New Point3(br.ReadDouble(), br.ReadDouble(), br.ReadDouble())
            Next
            Dim tris(br.ReadInt32() - 1) As TrianglePointIndexSet
            For i = 0 To tris.Length - 1
                tris(i) = New TrianglePointIndexSet(br.ReadInt32(), br.ReadInt32(), br.ReadInt32())
            Next
            _points = pts
            _triangleIndices = tris
            _boundingBox = _points.boundingBox()
            ImportedColor = Color.FromArgb(br.ReadInt32())
        End Sub

        Public Sub writeToStream(outputStream As Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
            Dim bw As New BinaryWriter(outputStream)
            bw.Write(StreamVersion)
            bw.Write(_points.Length)
            For Each p In _points
                bw.Write(p.X) : bw.Write(p.Y) : bw.Write(p.Z)
            Next
            bw.Write(_triangleIndices.Length)
            For Each t In _triangleIndices
                bw.Write(t.P1) : bw.Write(t.P2) : bw.Write(t.P3)
            Next
            bw.Write(ImportedColor.ToArgb())
            bw.Flush()
        End Sub

        ''' <summary>Any object the caller keeps with the mesh.</summary>
        Public Property Tag As Object

        ''' <summary>The same surface with points that coincide merged into one (triangles left with two equal corners dropped).</summary>
        Public Function withDuplicatePointsRemoved(Optional tolerance As Double = 0.000000001) As Mesh
            Dim unique As New List(Of Point3)
            Dim map(_points.Length - 1) As Integer
            Dim grid As New Dictionary(Of Tuple(Of Long, Long, Long), List(Of Integer))
            Dim cell = System.Math.Max(tolerance, 0.000000000001) * 10
            For i = 0 To _points.Length - 1
                Dim p = _points(i)
                Dim key = Tuple.Create(CLng(System.Math.Floor(p.X / cell)), CLng(System.Math.Floor(p.Y / cell)), CLng(System.Math.Floor(p.Z / cell)))
                Dim found = -1
                For dx = -1 To 1
                    For dy = -1 To 1
                        For dz = -1 To 1
                            Dim k = Tuple.Create(key.Item1 + dx, key.Item2 + dy, key.Item3 + dz)
                            If found < 0 AndAlso grid.ContainsKey(k) Then
                                For Each j In grid(k)
                                    If unique(j).EffectivelyEqualValue(p, tolerance) Then found = j : Exit For
                                Next
                            End If
                        Next
                    Next
                Next
                If found < 0 Then
                    found = unique.Count
                    unique.Add(p)
                    If Not grid.ContainsKey(key) Then grid(key) = New List(Of Integer)
                    grid(key).Add(found)
                End If
                map(i) = found
            Next
            Dim tris = _triangleIndices.Select(Function(t) New TrianglePointIndexSet(map(t.P1), map(t.P2), map(t.P3))).
                Where(Function(t) t.P1 <> t.P2 AndAlso t.P2 <> t.P3 AndAlso t.P1 <> t.P3)
            Return New Mesh(unique, tris) With {.ImportedColor = ImportedColor, .Tag = Tag}
        End Function

        ''' <summary>The colour the mesh came with from the file it was imported from.</summary>
        Public Property ImportedColor As Color = Color.Gray

        Public ReadOnly Property points As Point3()
            Get
                Return _points
            End Get
        End Property

        Public ReadOnly Property triangleIndices As TrianglePointIndexSet()
            Get
                Return _triangleIndices
            End Get
        End Property

        ''' <summary>The lowest and the highest corner of the box round the mesh; Nothing for an empty mesh.</summary>
        Public ReadOnly Property BoundingBox As Tuple(Of Point3, Point3)
            Get
                Return _boundingBox
            End Get
        End Property

        Public Function Triangle(index As Integer) As Point3()
            Dim t = _triangleIndices(index)
            Return {_points(t.P1), _points(t.P2), _points(t.P3)}
        End Function

        ''' <summary>The unit normal of a triangle, by the right-hand rule over its corners.</summary>
        Public Function TriangleNormal(index As Integer) As Vector3
            Dim c = Triangle(index)
            Return (c(1) - c(0)).crossProduct(c(2) - c(0)).norm()
        End Function

        Public Function Area() As Double
            Dim total = 0.0
            For i = 0 To _triangleIndices.Length - 1
                Dim c = Triangle(i)
                total += (c(1) - c(0)).crossProduct(c(2) - c(0)).magnitude() / 2
            Next
            Return total
        End Function

        ''' <summary>The enclosed volume of a closed mesh (divergence theorem); negative when the triangles face inwards.</summary>
        Public Function SignedVolume() As Double
            Dim total = 0.0
            For i = 0 To _triangleIndices.Length - 1
                Dim c = Triangle(i)
                total += c(0).ToVector().dotProduct(c(1).ToVector().crossProduct(c(2).ToVector())) / 6
            Next
            Return total
        End Function

        Public Function Volume() As Double
            Return System.Math.Abs(SignedVolume())
        End Function

        Public Overridable Function Clone() As Mesh
            Return New Mesh(Me)
        End Function

        Public Function transform(m As Double(,)) As Mesh
            Return New Mesh(_points.Select(Function(p) p.transform(m)), _triangleIndices) With {.ImportedColor = ImportedColor}
        End Function

        Public Function transform(m As Matrix4) As Mesh
            Return transform(m.Rows)
        End Function

        Public Function translate(v As Vector3) As Mesh
            Return New Mesh(_points.Select(Function(p) p + v), _triangleIndices) With {.ImportedColor = ImportedColor}
        End Function

        ''' <summary>Turns every triangle round, so that a mesh facing inwards faces outwards.</summary>
        Public Sub FlipNormals()
            _triangleIndices = _triangleIndices.Select(Function(t) t.Flipped()).ToArray()
        End Sub

        ''' <summary>Turns the triangles of a closed mesh so that they face outwards (its volume positive).</summary>
        Public Sub OrientNormalsOutwards()
            If SignedVolume() < 0 Then FlipNormals()
        End Sub

        ''' <summary>
        ''' Closes the open edges of the mesh: every loop of edges that only one triangle uses is
        ''' filled with a fan of triangles from the loop's centre.
        ''' </summary>
        Public Overridable Sub closeBoundaries()
            Dim pts = _points.ToList()
            Dim tris = _triangleIndices.ToList()
            For Each boundary In BoundaryLoops()
                If boundary.Count < 3 Then Continue For
                Dim centre = boundary.Select(Function(i) _points(i)).centroid()
                pts.Add(centre)
                Dim c = pts.Count - 1
                For k = 0 To boundary.Count - 1
                    ' The open edge runs a -> b in its triangle, so the cap uses it b -> a.
                    tris.Add(New TrianglePointIndexSet(boundary((k + 1) Mod boundary.Count), boundary(k), c))
                Next
            Next
            _points = pts.ToArray()
            _triangleIndices = tris.ToArray()
            _boundingBox = _points.boundingBox()
        End Sub

        ''' <summary>The open edges of the mesh as loops of points.</summary>
        Public Function getBoundaries() As List(Of List(Of Point3))
            Return BoundaryLoops().Select(Function(l) l.Select(Function(i) _points(i)).ToList()).ToList()
        End Function

        ''' <summary>A flat surface closing the boundary loop; Nothing when the loop cannot be covered.</summary>
        Public Shared Function meshBoundaryPath(boundary As List(Of Point3)) As Mesh
            If boundary Is Nothing OrElse boundary.Count < 3 Then Return Nothing
            Try
                Return createConcaveSuface(boundary)
            Catch ex As ArgumentException
                Return Nothing
            End Try
        End Function

        ''' <summary>The loops of edges that only one triangle uses, each in the direction its triangle runs.</summary>
        Public Function BoundaryLoops() As List(Of List(Of Integer))
            Dim edgeCount As New Dictionary(Of Tuple(Of Integer, Integer), Integer)
            Dim directed As New List(Of Tuple(Of Integer, Integer))
            For Each t In _triangleIndices
                For Each e In {Tuple.Create(t.P1, t.P2), Tuple.Create(t.P2, t.P3), Tuple.Create(t.P3, t.P1)}
                    Dim key = Tuple.Create(System.Math.Min(e.Item1, e.Item2), System.Math.Max(e.Item1, e.Item2))
                    edgeCount(key) = If(edgeCount.ContainsKey(key), edgeCount(key), 0) + 1
                    directed.Add(e)
                Next
            Next
            Dim nextOf As New Dictionary(Of Integer, Integer)
            For Each e In directed
                If edgeCount(Tuple.Create(System.Math.Min(e.Item1, e.Item2), System.Math.Max(e.Item1, e.Item2))) = 1 AndAlso Not nextOf.ContainsKey(e.Item1) Then nextOf(e.Item1) = e.Item2
            Next
            Dim loops As New List(Of List(Of Integer))
            Dim seen As New HashSet(Of Integer)
            For Each start In nextOf.Keys.ToList()
                If seen.Contains(start) Then Continue For
                Dim lp As New List(Of Integer)
                Dim cur = start
                Do While Not seen.Contains(cur) AndAlso nextOf.ContainsKey(cur)
                    seen.Add(cur)
                    lp.Add(cur)
                    cur = nextOf(cur)
                Loop
                If cur = start Then loops.Add(lp)
            Next
            Return loops
        End Function

        ''' <summary>
        ''' The segments where the triangles cross the plane. With joinedOnly, segments of a triangle
        ''' that only touches the plane at a corner are left out.
        ''' </summary>
        Public Function intersect(plane As Plane3, joinedOnly As Boolean) As List(Of LineSegment)
            Dim result As New List(Of LineSegment)
            Dim dist = _points.Select(Function(p) plane.signedDistanceTo(p)).ToArray()
            For Each t In _triangleIndices
                Dim corners = {t.P1, t.P2, t.P3}
                Dim crossing As New List(Of Point3)
                For k = 0 To 2
                    Dim a = corners(k), b = corners((k + 1) Mod 3)
                    Dim da = dist(a), db = dist(b)
                    If da = 0 Then
                        crossing.Add(_points(a))
                    ElseIf (da < 0 AndAlso db > 0) OrElse (da > 0 AndAlso db < 0) Then
                        Dim f = da / (da - db)
                        crossing.Add(_points(a) + f * (_points(b) - _points(a)))
                    End If
                Next
                Dim distinct = crossing.Distinct().ToList()
                If distinct.Count = 2 Then
                    result.Add(New LineSegment(distinct(0), distinct(1)))
                ElseIf distinct.Count = 1 AndAlso Not joinedOnly Then
                    result.Add(New LineSegment(distinct(0), distinct(0)))
                End If
            Next
            Return result
        End Function

        ''' <summary>The segments where the triangles of all the meshes cross the plane.</summary>
        Public Shared Function getSegments(plane As Plane3, meshes As IEnumerable(Of Mesh)) As List(Of LineSegment)
            Dim result As New List(Of LineSegment)
            If meshes Is Nothing Then Return result
            For Each m In meshes
                If m IsNot Nothing Then result.AddRange(m.intersect(plane, True))
            Next
            Return result
        End Function

        ''' <summary>The points where the segment passes through the triangles, in order from its first point.</summary>
        Public Function FindIntersectionWith(segment As LineSegment) As List(Of Point3)
            Dim hits As New List(Of Tuple(Of Double, Point3))
            Dim dir = segment.Direction
            Dim len = segment.Length
            For i = 0 To _triangleIndices.Length - 1
                Dim c = Triangle(i)
                Dim t = RayTriangle(segment.Point, dir, c(0), c(1), c(2))
                If Not Double.IsNaN(t) AndAlso t >= -0.000000001 AndAlso t <= len + 0.000000001 Then hits.Add(Tuple.Create(t, segment.getPointAt(t)))
            Next
            Return hits.OrderBy(Function(h) h.Item1).Select(Function(h) h.Item2).ToList()
        End Function

        ''' <summary>Möller–Trumbore: the distance along the ray to the triangle, or NaN when it misses.</summary>
        Friend Shared Function RayTriangle(origin As Point3, dir As Vector3, a As Point3, b As Point3, c As Point3) As Double
            Dim e1 = b - a, e2 = c - a
            Dim p = dir.crossProduct(e2)
            Dim det = e1.dotProduct(p)
            If System.Math.Abs(det) < 0.000000000001 Then Return Double.NaN
            Dim s = origin - a
            Dim u = s.dotProduct(p) / det
            If u < 0 OrElse u > 1 Then Return Double.NaN
            Dim q = s.crossProduct(e1)
            Dim v = dir.dotProduct(q) / det
            If v < 0 OrElse u + v > 1 Then Return Double.NaN
            Return e2.dotProduct(q) / det
        End Function

        ''' <summary>Where the ray from p along direction first meets any of the meshes within searchDistance; Nothing when it does not.</summary>
        Public Shared Function FindIntersectionWith(meshes As IEnumerable(Of Mesh), p As Point3, direction As Vector3, searchDistance As Double) As Point3
            If meshes Is Nothing Then Return Nothing
            Dim dir = direction.norm()
            Dim best = Double.PositiveInfinity
            For Each m In meshes
                If m Is Nothing Then Continue For
                For i = 0 To m._triangleIndices.Length - 1
                    Dim c = m.Triangle(i)
                    Dim t = RayTriangle(p, dir, c(0), c(1), c(2))
                    If Not Double.IsNaN(t) AndAlso t >= 0 AndAlso t <= searchDistance AndAlso t < best Then best = t
                Next
            Next
            Return If(Double.IsInfinity(best), Nothing, p + best * dir)
        End Function

        ''' <summary>The two meshes as one, their coinciding points merged.</summary>
        Public Shared Function FaceMerge(a As Mesh, b As Mesh) As Mesh
            Return CombineMeshes({a, b}).withDuplicatePointsRemoved()
        End Function

        ''' <summary>The outline of the mesh seen along the plane's normal, in the plane's XZ frame (see CoordinatePlane3).</summary>
        Public Function CalculateHull(plane As Plane3) As List(Of ComplexPolygonF)
            Dim frame = TryCast(plane, CoordinatePlane3)
            If frame Is Nothing Then frame = New CoordinatePlane3(plane)
            Dim m = frame.getXZTransform()
            Dim flat = _points.Select(Function(p) p.To2d(m)).ToArray()
            Dim triangles = _triangleIndices.Select(Function(t) New PolygonF({flat(t.P1), flat(t.P2), flat(t.P3)})).
                Where(Function(p) p.Area() > 0).
                Select(Function(p) If(p.SignedArea() < 0, New PolygonF(Enumerable.Reverse(p.Points)), p))
            Return PolygonF.Union(triangles)
        End Function

        ''' <summary>Whether p lies inside the closed mesh: a ray from it crosses the surface an odd number of times.</summary>
        Public Function Contains(p As Point3) As Boolean
            Dim dir = New Vector3(0.5773, 0.5774, 0.5775).norm()
            Dim crossings = 0
            For i = 0 To _triangleIndices.Length - 1
                Dim c = Triangle(i)
                Dim t = RayTriangle(p, dir, c(0), c(1), c(2))
                If Not Double.IsNaN(t) AndAlso t > 0 Then crossings += 1
            Next
            Return crossings Mod 2 = 1
        End Function

        ''' <summary>The part of the mesh on the side the plane's normal points to, its cut triangles clipped at the plane.</summary>
        Public Function getMeshInFrontOf(plane As Plane3) As Mesh
            Dim pts As New List(Of Point3)
            Dim tris As New List(Of TrianglePointIndexSet)
            For i = 0 To _triangleIndices.Length - 1
                Dim poly As New List(Of Point3)
                Dim c = Triangle(i)
                For k = 0 To 2
                    Dim a = c(k), b = c((k + 1) Mod 3)
                    Dim da = plane.signedDistanceTo(a), db = plane.signedDistanceTo(b)
                    If da >= 0 Then poly.Add(a)
                    If (da > 0 AndAlso db < 0) OrElse (da < 0 AndAlso db > 0) Then poly.Add(a + (da / (da - db)) * (b - a))
                Next
                If poly.Count < 3 Then Continue For
                Dim baseIndex = pts.Count
                pts.AddRange(poly)
                For k = 1 To poly.Count - 2
                    tris.Add(New TrianglePointIndexSet(baseIndex, baseIndex + k, baseIndex + k + 1))
                Next
            Next
            Return New Mesh(pts, tris) With {.ImportedColor = ImportedColor}
        End Function

        ''' <summary>The closed box with the given lowest and highest corners, its triangles facing outwards.</summary>
        Public Shared Function CreateBox(min As Point3, max As Point3) As Mesh
            Dim pts As New List(Of Point3)
            For Each z In {min.Z, max.Z}
                For Each y In {min.Y, max.Y}
                    For Each x In {min.X, max.X}
                        pts.Add(New Point3(x, y, z))
                    Next
                Next
            Next
            ' Corner index = x + 2y + 4z, with 0 for min and 1 for max.
            Dim quads = {({0, 2, 3, 1}), ({4, 5, 7, 6}), ({0, 1, 5, 4}), ({2, 6, 7, 3}), ({0, 4, 6, 2}), ({1, 3, 7, 5})}
            Dim tris As New List(Of TrianglePointIndexSet)
            For Each q In quads
                tris.Add(New TrianglePointIndexSet(q(0), q(1), q(2)))
                tris.Add(New TrianglePointIndexSet(q(0), q(2), q(3)))
            Next
            Return New Mesh(pts, tris)
        End Function

        ''' <summary>All the meshes as one mesh (their points and triangles side by side).</summary>
        Public Shared Function CombineMeshes(meshes As IEnumerable(Of Mesh)) As Mesh
            Dim pts As New List(Of Point3)
            Dim tris As New List(Of TrianglePointIndexSet)
            For Each m In meshes
                If m Is Nothing Then Continue For
                Dim offset = pts.Count
                pts.AddRange(m._points)
                tris.AddRange(m._triangleIndices.Select(Function(t) New TrianglePointIndexSet(t.P1 + offset, t.P2 + offset, t.P3 + offset)))
            Next
            Return New Mesh(pts, tris)
        End Function

        ''' <summary>
        ''' A flat surface over the outline through the points (taken in order, in the plane that fits
        ''' them), triangulated by ear clipping so that concave outlines are covered exactly.
        ''' </summary>
        Public Shared Function createConcaveSuface(points As ICollection(Of Point3)) As Mesh
            Dim pts = points.ToList()
            If pts.Count > 1 AndAlso pts(0) = pts(pts.Count - 1) Then pts.RemoveAt(pts.Count - 1)
            If pts.Count < 3 Then Throw New ArgumentException("A surface needs at least three points.")
            ' Newell's method gives the normal of the outline.
            Dim n As New Vector3(0, 0, 0)
            For i = 0 To pts.Count - 1
                Dim a = pts(i), b = pts((i + 1) Mod pts.Count)
                n = n + New Vector3((a.Y - b.Y) * (a.Z + b.Z), (a.Z - b.Z) * (a.X + b.X), (a.X - b.X) * (a.Y + b.Y))
            Next
            Dim frame As New CoordinatePlane3(pts(0), n)
            Dim m = frame.getXYTransform()
            Dim flat = pts.Select(Function(p) p.transform(m)).Select(Function(p) New PointF(CSng(p.X), CSng(p.Y))).ToList()
            Dim idx = Enumerable.Range(0, pts.Count).ToList()
            Dim tris As New List(Of TrianglePointIndexSet)
            Dim guard = 0
            Do While idx.Count > 3 AndAlso guard < 10000
                guard += 1
                Dim clipped = False
                For k = 0 To idx.Count - 1
                    Dim ia = idx((k + idx.Count - 1) Mod idx.Count), ib = idx(k), ic = idx((k + 1) Mod idx.Count)
                    Dim a = flat(ia), b = flat(ib), c = flat(ic)
                    If VectorF.FromDifferenceOf(b, a).crossProduct(VectorF.FromDifferenceOf(c, b)) <= 0 Then Continue For
                    Dim ear As New PolygonF({a, b, c})
                    If idx.Any(Function(j) j <> ia AndAlso j <> ib AndAlso j <> ic AndAlso ear.Contains(flat(j))) Then Continue For
                    tris.Add(New TrianglePointIndexSet(ia, ib, ic))
                    idx.RemoveAt(k)
                    clipped = True
                    Exit For
                Next
                If Not clipped Then Exit Do
            Loop
            If idx.Count = 3 Then tris.Add(New TrianglePointIndexSet(idx(0), idx(1), idx(2)))
            Return New Mesh(pts, tris)
        End Function

    End Class

    ''' <summary>The smallest box with axis-parallel sides round a set of points in space.</summary>
    <Serializable>
    Public Class AxisAlignedBoundingBox3

        Public Property Min As New Point3(Double.PositiveInfinity, Double.PositiveInfinity, Double.PositiveInfinity)
        Public Property Max As New Point3(Double.NegativeInfinity, Double.NegativeInfinity, Double.NegativeInfinity)

        Public Sub New()
        End Sub

        Public Sub New(points As IEnumerable(Of Point3))
            For Each p In points
                Update(p)
            Next
        End Sub

        Public ReadOnly Property XMin As Double
            Get
                Return Min.X
            End Get
        End Property
        Public ReadOnly Property XMax As Double
            Get
                Return Max.X
            End Get
        End Property
        Public ReadOnly Property YMin As Double
            Get
                Return Min.Y
            End Get
        End Property
        Public ReadOnly Property YMax As Double
            Get
                Return Max.Y
            End Get
        End Property
        Public ReadOnly Property ZMin As Double
            Get
                Return Min.Z
            End Get
        End Property
        Public ReadOnly Property ZMax As Double
            Get
                Return Max.Z
            End Get
        End Property

        Public ReadOnly Property IsEmpty As Boolean
            Get
                Return Min.X > Max.X
            End Get
        End Property

        ''' <summary>The eight corners of the box (none for an empty box).</summary>
        Public ReadOnly Property Points As List(Of Point3)
            Get
                Dim corners As New List(Of Point3)
                If IsEmpty Then Return corners
                For Each x In {Min.X, Max.X}
                    For Each y In {Min.Y, Max.Y}
                        For Each z In {Min.Z, Max.Z}
                            corners.Add(New Point3(x, y, z))
                        Next
                    Next
                Next
                Return corners
            End Get
        End Property

        Public Sub Update(p As Point3)
            Min = New Point3(System.Math.Min(Min.X, p.X), System.Math.Min(Min.Y, p.Y), System.Math.Min(Min.Z, p.Z))
            Max = New Point3(System.Math.Max(Max.X, p.X), System.Math.Max(Max.Y, p.Y), System.Math.Max(Max.Z, p.Z))
        End Sub

        Public Sub Update(box As AxisAlignedBoundingBox3)
            If box Is Nothing OrElse box.IsEmpty Then Return
            Update(box.Min)
            Update(box.Max)
        End Sub

        Public ReadOnly Property Center As Point3
            Get
                Return Point3.midpoint(Min, Max)
            End Get
        End Property

        Public Function Contains(p As Point3, Optional tolerance As Double = 0.000000001) As Boolean
            Return p.X >= Min.X - tolerance AndAlso p.X <= Max.X + tolerance AndAlso p.Y >= Min.Y - tolerance AndAlso p.Y <= Max.Y + tolerance AndAlso p.Z >= Min.Z - tolerance AndAlso p.Z <= Max.Z + tolerance
        End Function

    End Class

    ''' <summary>
    ''' A set of segments with the box round them, and the same segments moved so that the box's
    ''' lowest corner lies at the origin (TransformationMatrix; InverseTransformationMatrix moves back).
    ''' </summary>
    Public Class LineSegmentsBoundingBox

        Public Sub New(segments As IEnumerable(Of LineSegment))
            Me.Segments = segments.ToList()
            BoundingBox = Me.Segments.SelectMany(Function(s) {s.Point, s.SecondPoint}).boundingBox()
            If BoundingBox Is Nothing Then Return
            Dim lo = BoundingBox.Item1
            TransformationMatrix = New Double(,) {{1, 0, 0, -lo.X}, {0, 1, 0, -lo.Y}, {0, 0, 1, -lo.Z}, {0, 0, 0, 1}}
            InverseTransformationMatrix = New Double(,) {{1, 0, 0, lo.X}, {0, 1, 0, lo.Y}, {0, 0, 1, lo.Z}, {0, 0, 0, 1}}
            TransformedSegments = Me.Segments.Select(Function(s) CType(s.transform(TransformationMatrix), LineSegment)).ToList()
            TransformedBox = Tuple.Create(Point3.Origin, New Point3(BoundingBox.Item2.X - lo.X, BoundingBox.Item2.Y - lo.Y, BoundingBox.Item2.Z - lo.Z))
        End Sub

        Public ReadOnly Property Segments As List(Of LineSegment)
        ''' <summary>The lowest and the highest corner; Nothing when there are no segments.</summary>
        Public ReadOnly Property BoundingBox As Tuple(Of Point3, Point3)
        Public ReadOnly Property TransformationMatrix As Double(,)
        Public ReadOnly Property InverseTransformationMatrix As Double(,)
        Public ReadOnly Property TransformedSegments As List(Of LineSegment)
        Public ReadOnly Property TransformedBox As Tuple(Of Point3, Point3)

    End Class

End Namespace
