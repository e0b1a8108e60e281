Imports System.Threading

Namespace Common.Math.Geometry

    ''' <summary>
    ''' A grid of nodes in space, origin + i·U + j·V + k·W, each inside or outside a solid. Nodes are
    ''' numbered i + j·URes + k·URes·VRes.
    ''' </summary>
    Public Class BooleanGrid

        Private ReadOnly _bits As BitArray

        Public Sub New(origin As Point3, u As Vector3, v As Vector3, w As Vector3, uRes As Integer, vRes As Integer, wRes As Integer, fill As Boolean)
            Me.Origin = origin : UVector = u : VVector = v : WVector = w
            Me.URes = uRes : Me.VRes = vRes : Me.WRes = wRes
            _bits = New BitArray(uRes * vRes * wRes, fill)
        End Sub

        ''' <summary>A grid from packed bits: one bit per node, least significant first, each row of URes nodes padded to whole bytes.</summary>
        Public Sub New(origin As Point3, u As Vector3, v As Vector3, w As Vector3, uRes As Integer, vRes As Integer, wRes As Integer, bytes As Byte())
            Me.New(origin, u, v, w, uRes, vRes, wRes, False)
            Dim bytesPerRow = (uRes + 7) \ 8
            For k = 0 To wRes - 1
                For j = 0 To vRes - 1
                    Dim rowStart = (j + k * vRes) * bytesPerRow
                    For i = 0 To uRes - 1
                        If (bytes(rowStart + i \ 8) And (1 << (i Mod 8))) <> 0 Then _bits(Index(i, j, k)) = True
                    Next
                Next
            Next
        End Sub

        Private Sub New(template As BooleanGrid, bits As BitArray)
            Origin = template.Origin : UVector = template.UVector : VVector = template.VVector : WVector = template.WVector
            URes = template.URes : VRes = template.VRes : WRes = template.WRes
            _bits = bits
        End Sub

        Public ReadOnly Property Origin As Point3
        Public ReadOnly Property UVector As Vector3
        Public ReadOnly Property VVector As Vector3
        Public ReadOnly Property WVector As Vector3
        Public ReadOnly Property URes As Integer
        Public ReadOnly Property VRes As Integer
        Public ReadOnly Property WRes As Integer

        ''' <summary>Whether some line of nodes crossed a surface an odd number of times (an open or broken mesh).</summary>
        Public Property PotentialErrors As Boolean

        Public Function Index(i As Integer, j As Integer, k As Integer) As Integer
            Return i + j * URes + k * URes * VRes
        End Function

        Default Public Property Item(i As Integer, j As Integer, k As Integer) As Boolean
            Get
                Return _bits(Index(i, j, k))
            End Get
            Set(value As Boolean)
                _bits(Index(i, j, k)) = value
            End Set
        End Property

        Public Function NodePosition(i As Double, j As Double, k As Double) As Point3
            Return Origin + i * UVector + j * VVector + k * WVector
        End Function

        ''' <summary>The number of nodes inside.</summary>
        Public Function SolidCount() As Integer
            Dim n = 0
            For Each b As Boolean In _bits
                If b Then n += 1
            Next
            Return n
        End Function

        Public Function IsEmpty() As Boolean
            Return SolidCount() = 0
        End Function

        Private Function Combine(other As BooleanGrid, op As Func(Of BitArray, BitArray, BitArray)) As BooleanGrid
            If other.URes <> URes OrElse other.VRes <> VRes OrElse other.WRes <> WRes Then Throw New ArgumentException("The grids have different resolutions.")
            Return New BooleanGrid(Me, op(CType(_bits.Clone(), BitArray), other._bits)) With {.PotentialErrors = PotentialErrors OrElse other.PotentialErrors}
        End Function

        Public Function Union(other As BooleanGrid) As BooleanGrid
            Return Combine(other, Function(a, b) a.Or(b))
        End Function

        Public Function Intersection(other As BooleanGrid) As BooleanGrid
            Return Combine(other, Function(a, b) a.And(b))
        End Function

        Public Function SymmetricDifference(other As BooleanGrid) As BooleanGrid
            Return Combine(other, Function(a, b) a.Xor(b))
        End Function

        ''' <summary>The nodes inside this grid and not inside the other.</summary>
        Public Function Minus(other As BooleanGrid) As BooleanGrid
            ' No grid to take away (a project without such meshes) leaves this grid as it is.
            If other Is Nothing Then Return New BooleanGrid(Me, CType(_bits.Clone(), BitArray)) With {.PotentialErrors = PotentialErrors}
            Return Combine(other, Function(a, b) a.And(CType(b.Clone(), BitArray).Not()))
        End Function

        ''' <summary>The grid with inside and outside swapped.</summary>
        Public Function Compliment() As BooleanGrid
            Return New BooleanGrid(Me, CType(_bits.Clone(), BitArray).Not()) With {.PotentialErrors = PotentialErrors}
        End Function

        ''' <summary>
        ''' The grid whose nodes are inside the closed mesh: each line of nodes along U is cut with
        ''' the triangles and filled between successive crossings.
        ''' </summary>
        Public Shared Function CreateGrid(origin As Point3, u As Vector3, v As Vector3, w As Vector3, uRes As Integer, vRes As Integer, wRes As Integer, mesh As Mesh,
                                          Optional cancellationToken As CancellationToken = Nothing) As BooleanGrid
            Dim grid As New BooleanGrid(origin, u, v, w, uRes, vRes, wRes, False)
            grid.Fill({mesh}, False, cancellationToken)
            Return grid
        End Function

        ''' <summary>
        ''' As CreateGrid for several meshes together; a line of nodes that crosses the surfaces an
        ''' odd number of times (an open mesh) is filled as far as its crossings pair up.
        ''' </summary>
        Public Shared Function CreateGridFaultTollerant(origin As Point3, u As Vector3, v As Vector3, w As Vector3, uRes As Integer, vRes As Integer, wRes As Integer, meshes As IEnumerable(Of Mesh),
                                                        Optional cancellationToken As CancellationToken = Nothing) As BooleanGrid
            Dim grid As New BooleanGrid(origin, u, v, w, uRes, vRes, wRes, False)
            grid.Fill(meshes, True, cancellationToken)
            Return grid
        End Function

        Private Sub Fill(meshes As IEnumerable(Of Mesh), eachMeshAlone As Boolean, token As CancellationToken)
            ' Grid coordinates of a point: solve origin + i U + j V + k W = p.
            Dim m As New Matrix4(UVector.X, VVector.X, WVector.X, Origin.X, UVector.Y, VVector.Y, WVector.Y, Origin.Y, UVector.Z, VVector.Z, WVector.Z, Origin.Z, 0, 0, 0, 1)
            Dim toGrid = Matrix4.Inverse(m).Rows
            For Each mesh In meshes
                If mesh Is Nothing Then Continue For
                Dim hits(VRes * WRes - 1) As List(Of Double)
                Dim gp = mesh.points.Select(Function(p) p.transform(toGrid)).ToArray()
                For Each t In mesh.triangleIndices
                    token.ThrowIfCancellationRequested()
                    Dim a = gp(t.P1), b = gp(t.P2), c = gp(t.P3)
                    Dim j0 = System.Math.Max(0, CInt(System.Math.Ceiling(System.Math.Min(a.Y, System.Math.Min(b.Y, c.Y)))))
                    Dim j1 = System.Math.Min(VRes - 1, CInt(System.Math.Floor(System.Math.Max(a.Y, System.Math.Max(b.Y, c.Y)))))
                    Dim k0 = System.Math.Max(0, CInt(System.Math.Ceiling(System.Math.Min(a.Z, System.Math.Min(b.Z, c.Z)))))
                    Dim k1 = System.Math.Min(WRes - 1, CInt(System.Math.Floor(System.Math.Max(a.Z, System.Math.Max(b.Z, c.Z)))))
                    For j = j0 To j1
                        For k = k0 To k1
                            ' The line is nudged off the nodes so that a crossing on a shared edge counts once.
                            Dim y = j + 0.0000001237, z = k + 0.0000002713
                            Dim d = (b.Y - a.Y) * (c.Z - a.Z) - (c.Y - a.Y) * (b.Z - a.Z)
                            If d = 0 Then Continue For
                            Dim s = ((y - a.Y) * (c.Z - a.Z) - (c.Y - a.Y) * (z - a.Z)) / d
                            Dim r = ((b.Y - a.Y) * (z - a.Z) - (y - a.Y) * (b.Z - a.Z)) / d
                            If s < 0 OrElse r < 0 OrElse s + r > 1 Then Continue For
                            Dim row = j + k * VRes
                            If hits(row) Is Nothing Then hits(row) = New List(Of Double)
                            hits(row).Add(a.X + s * (b.X - a.X) + r * (c.X - a.X))
                        Next
                    Next
                Next
                For row = 0 To hits.Length - 1
                    If hits(row) Is Nothing Then Continue For
                    Dim list = hits(row)
                    list.Sort()
                    If list.Count Mod 2 = 1 Then
                        PotentialErrors = True
                        If Not eachMeshAlone Then Continue For
                    End If
                    Dim j = row Mod VRes, k = row \ VRes
                    For p = 0 To list.Count - 2 Step 2
                        For i = System.Math.Max(0, CInt(System.Math.Ceiling(list(p)))) To System.Math.Min(URes - 1, CInt(System.Math.Floor(list(p + 1))))
                            _bits(Index(i, j, k)) = True
                        Next
                    Next
                Next
            Next
        End Sub

    End Class

    ''' <summary>
    ''' Builds the surface where a scalar field on a grid of nodes passes a given value (marching
    ''' tetrahedra). Values above the iso value count as inside; the triangles face outwards.
    ''' </summary>
    Public Class Mesher

        Private ReadOnly _origin As Point3
        Private ReadOnly _u, _v, _w As Vector3
        Private ReadOnly _uRes, _vRes, _wRes As Integer
        Private ReadOnly _data As Single()

        ''' <summary>Raised as the slices are done, with the part done (0 to 1).</summary>
        Public Event Progress(ratio As Double)

        ''' <param name="data">One value per node, numbered i + j·uRes + k·uRes·vRes.</param>
        Public Sub New(origin As Point3, u As Vector3, v As Vector3, w As Vector3, uRes As Integer, vRes As Integer, wRes As Integer, data As Single())
            If data Is Nothing OrElse data.Length < uRes * vRes * wRes Then Throw New ArgumentException("The field needs one value per node.", NameOf(data))
            _origin = origin : _u = u : _v = v : _w = w
            _uRes = uRes : _vRes = vRes : _wRes = wRes
            _data = data
        End Sub

        ' The six tetrahedra of a cube round its diagonal from corner 0 to corner 7 (corner = dx + 2 dy + 4 dz).
        Private Shared ReadOnly Tetrahedra As Integer()() = {({0, 1, 3, 7}), ({0, 3, 2, 7}), ({0, 2, 6, 7}), ({0, 6, 4, 7}), ({0, 4, 5, 7}), ({0, 5, 1, 7})}

        Public Function Mesh(isoValue As Double, Optional cancellationToken As CancellationToken = Nothing) As Mesh
            Dim pts As New List(Of Point3)
            Dim tris As New List(Of TrianglePointIndexSet)
            Dim edgeVertex As New Dictionary(Of Long, Integer)
            Dim node = Function(i As Integer, j As Integer, k As Integer) i + j * _uRes + k * _uRes * _vRes
            Dim position = Function(n As Integer) _origin + (n Mod _uRes) * _u + ((n \ _uRes) Mod _vRes) * _v + (n \ (_uRes * _vRes)) * _w
            Dim vertexOn = Function(a As Integer, b As Integer) As Integer
                               Dim key = CLng(System.Math.Min(a, b)) * _data.Length + System.Math.Max(a, b)
                               Dim idx As Integer
                               If edgeVertex.TryGetValue(key, idx) Then Return idx
                               Dim va = _data(a), vb = _data(b)
                               Dim f = If(va = vb, 0.5, (isoValue - va) / (vb - va))
                               Dim pa = position(a), pb = position(b)
                               pts.Add(pa + f * (pb - pa))
                               edgeVertex(key) = pts.Count - 1
                               Return pts.Count - 1
                           End Function
            For k = 0 To _wRes - 2
                cancellationToken.ThrowIfCancellationRequested()
                For j = 0 To _vRes - 2
                    For i = 0 To _uRes - 2
                        Dim corners(7) As Integer
                        For c = 0 To 7
                            corners(c) = node(i + (c And 1), j + ((c >> 1) And 1), k + ((c >> 2) And 1))
                        Next
                        For Each tet In Tetrahedra
                            Dim nodes = tet.Select(Function(c) corners(c)).ToArray()
                            Dim inside = nodes.Where(Function(n) _data(n) > isoValue).ToArray()
                            Dim outside = nodes.Where(Function(n) Not _data(n) > isoValue).ToArray()
                            If inside.Length = 0 OrElse outside.Length = 0 Then Continue For
                            Dim ring As New List(Of Integer)
                            If inside.Length = 1 Then
                                ring.AddRange(outside.Select(Function(o) vertexOn(inside(0), o)))
                            ElseIf outside.Length = 1 Then
                                ring.AddRange(inside.Select(Function(n) vertexOn(n, outside(0))))
                            Else
                                ring.Add(vertexOn(inside(0), outside(0)))
                                ring.Add(vertexOn(inside(0), outside(1)))
                                ring.Add(vertexOn(inside(1), outside(1)))
                                ring.Add(vertexOn(inside(1), outside(0)))
                            End If
                            Dim outward = outside.Select(Function(n) position(n)).centroid() - inside.Select(Function(n) position(n)).centroid()
                            For t = 1 To ring.Count - 2
                                Dim tri As New TrianglePointIndexSet(ring(0), ring(t), ring(t + 1))
                                Dim normal = (pts(tri.P2) - pts(tri.P1)).crossProduct(pts(tri.P3) - pts(tri.P1))
                                If normal.dotProduct(outward) < 0 Then tri = tri.Flipped()
                                If tri.P1 <> tri.P2 AndAlso tri.P2 <> tri.P3 AndAlso tri.P1 <> tri.P3 Then tris.Add(tri)
                            Next
                        Next
                    Next
                Next
                RaiseEvent Progress((k + 1) / CDbl(System.Math.Max(1, _wRes - 1)))
            Next
            Return New Mesh(pts, tris)
        End Function

    End Class

    ''' <summary>Builds the surface of the solid a boolean grid holds.</summary>
    Public Class BooleanGridMesher

        Public Enum BoundaryMeshingMethod
            ''' <summary>The field of the grid's nodes, smoothed, cut by marching tetrahedra.</summary>
            MarchingTetrahedrons = 0
            MarchingCubes = MarchingTetrahedrons
            TriangleFirst = MarchingTetrahedrons
            SpecificIterations = MarchingTetrahedrons
            ''' <summary>The faces of the nodes' cells, relaxed towards their neighbours.</summary>
            Voxelized = 1
        End Enum

        Public Class ProgressEventArgs
            Inherits EventArgs
            Public Sub New(ratio As Double, message As String)
                Me.Ratio = ratio
                Me.Message = message
            End Sub
            Public ReadOnly Property Ratio As Double
            Public ReadOnly Property Message As String
        End Class

        Public Event Progress(sender As Object, e As ProgressEventArgs)

        Private ReadOnly _grid As BooleanGrid

        Public Sub New(grid As BooleanGrid)
            _grid = grid
        End Sub

        ''' <summary>
        ''' The surface of the solid. iterations is the number of smoothing passes: over the field
        ''' before it is cut, or over the faces of the cells.
        ''' </summary>
        Public Function Mesh(method As BoundaryMeshingMethod, iterations As Integer, Optional cancellationToken As CancellationToken = Nothing) As Mesh
            If method = BoundaryMeshingMethod.Voxelized Then Return VoxelFaces(iterations, cancellationToken)
            ' The field gets a border of outside nodes, so that the surface closes at the grid's sides.
            Dim nu = _grid.URes + 2, nv = _grid.VRes + 2, nw = _grid.WRes + 2
            Dim field(nu * nv * nw - 1) As Single
            For k = 0 To _grid.WRes - 1
                For j = 0 To _grid.VRes - 1
                    For i = 0 To _grid.URes - 1
                        If _grid(i, j, k) Then field((i + 1) + (j + 1) * nu + (k + 1) * nu * nv) = 1
                    Next
                Next
            Next
            For pass = 1 To iterations
                cancellationToken.ThrowIfCancellationRequested()
                field = Smooth(field, nu, nv, nw)
                RaiseEvent Progress(Me, New ProgressEventArgs(0.5 * pass / iterations, "Smoothing"))
            Next
            Dim origin = _grid.NodePosition(-1, -1, -1)
            Dim mesher As New Mesher(origin, _grid.UVector, _grid.VVector, _grid.WVector, nu, nv, nw, field)
            AddHandler mesher.Progress, Sub(r) RaiseEvent Progress(Me, New ProgressEventArgs(If(iterations > 0, 0.5 + 0.5 * r, r), "Meshing"))
            Return mesher.Mesh(0.5, cancellationToken)
        End Function

        Private Shared Function Smooth(field As Single(), nu As Integer, nv As Integer, nw As Integer) As Single()
            Dim result(field.Length - 1) As Single
            For k = 1 To nw - 2
                For j = 1 To nv - 2
                    For i = 1 To nu - 2
                        Dim n = i + j * nu + k * nu * nv
                        result(n) = (2 * field(n) + field(n - 1) + field(n + 1) + field(n - nu) + field(n + nu) + field(n - nu * nv) + field(n + nu * nv)) / 8.0F
                    Next
                Next
            Next
            Return result
        End Function

        ''' <summary>The faces between inside and outside cells, each face split in two triangles facing outwards.</summary>
        Private Function VoxelFaces(iterations As Integer, token As CancellationToken) As Mesh
            Dim pts As New List(Of Point3)
            Dim corner As New Dictionary(Of Long, Integer)
            Dim tris As New List(Of TrianglePointIndexSet)
            Dim g = _grid
            Dim cornerIndex = Function(i As Integer, j As Integer, k As Integer) As Integer
                                  ' Cell corners sit half a step from the nodes.
                                  Dim key = (CLng(k) * (g.VRes + 1) + j) * (g.URes + 1) + i
                                  Dim idx As Integer
                                  If corner.TryGetValue(key, idx) Then Return idx
                                  pts.Add(g.NodePosition(i - 0.5, j - 0.5, k - 0.5))
                                  corner(key) = pts.Count - 1
                                  Return pts.Count - 1
                              End Function
            Dim solid = Function(i As Integer, j As Integer, k As Integer) i >= 0 AndAlso j >= 0 AndAlso k >= 0 AndAlso i < g.URes AndAlso j < g.VRes AndAlso k < g.WRes AndAlso g(i, j, k)
            ' For each face direction: the neighbour's offset and the face's four corners, counter-clockwise seen from outside.
            Dim faces = {
                Tuple.Create({1, 0, 0}, {({1, 0, 0}), ({1, 1, 0}), ({1, 1, 1}), ({1, 0, 1})}),
                Tuple.Create({-1, 0, 0}, {({0, 0, 0}), ({0, 0, 1}), ({0, 1, 1}), ({0, 1, 0})}),
                Tuple.Create({0, 1, 0}, {({0, 1, 0}), ({0, 1, 1}), ({1, 1, 1}), ({1, 1, 0})}),
                Tuple.Create({0, -1, 0}, {({0, 0, 0}), ({1, 0, 0}), ({1, 0, 1}), ({0, 0, 1})}),
                Tuple.Create({0, 0, 1}, {({0, 0, 1}), ({1, 0, 1}), ({1, 1, 1}), ({0, 1, 1})}),
                Tuple.Create({0, 0, -1}, {({0, 0, 0}), ({0, 1, 0}), ({1, 1, 0}), ({1, 0, 0})})}
            For k = 0 To g.WRes - 1
                token.ThrowIfCancellationRequested()
                For j = 0 To g.VRes - 1
                    For i = 0 To g.URes - 1
                        If Not g(i, j, k) Then Continue For
                        For Each f In faces
                            If solid(i + f.Item1(0), j + f.Item1(1), k + f.Item1(2)) Then Continue For
                            Dim q = f.Item2.Select(Function(c) cornerIndex(i + c(0), j + c(1), k + c(2))).ToArray()
                            tris.Add(New TrianglePointIndexSet(q(0), q(1), q(2)))
                            tris.Add(New TrianglePointIndexSet(q(0), q(2), q(3)))
                        Next
                    Next
                Next
                RaiseEvent Progress(Me, New ProgressEventArgs((k + 1) / CDbl(g.WRes), "Meshing"))
            Next
            ' Relaxing: each corner moves half way to the mean of the corners it shares a face edge with.
            If iterations > 0 AndAlso tris.Count > 0 Then
                Dim neighbours = Enumerable.Range(0, pts.Count).Select(Function(x) New HashSet(Of Integer)).ToArray()
                For Each t In tris
                    neighbours(t.P1).Add(t.P2) : neighbours(t.P2).Add(t.P3) : neighbours(t.P3).Add(t.P1)
                    neighbours(t.P2).Add(t.P1) : neighbours(t.P3).Add(t.P2) : neighbours(t.P1).Add(t.P3)
                Next
                For pass = 1 To iterations
                    token.ThrowIfCancellationRequested()
                    Dim moved = pts.Select(Function(p, n) If(neighbours(n).Count = 0, p, Point3.midpoint(p, neighbours(n).Select(Function(m) pts(m)).centroid()))).ToList()
                    pts = moved
                Next
            End If
            Return New Mesh(pts, tris)
        End Function

    End Class

End Namespace
