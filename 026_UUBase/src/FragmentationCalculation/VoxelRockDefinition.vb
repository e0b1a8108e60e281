Imports System.Threading
Imports UUBase.Common.Math.Geometry

Namespace FragmentationCalculation

    ''' <summary>
    ''' What the rock is at each node of a regular grid, axes east, north and up, spaced Delta from
    ''' (X0, Y0, Z0): 0 inside a void mesh (open space), 2 inside a contact mesh (host rock or loose
    ''' material), 1 elsewhere (ore). A void wins over a contact. compute fills the grid one north
    ''' slice at a time, raising SliceComputed for each; unpackSlice gives a slice as values (x, z).
    ''' Meshes whose surfaces do not close (a line of nodes crosses them an odd number of times) are
    ''' listed in ErrorMeshes, and filled as far as their crossings pair up.
    ''' </summary>
    Public Class VoxelRockDefinition

        Public Const VoidValue As Short = 0
        Public Const OreValue As Short = 1
        Public Const ContactValue As Short = 2

        Private ReadOnly _voids As Mesh()
        Private ReadOnly _contacts As Mesh()
        Private _values As Byte()

        Public Event SliceComputed(slice As Integer)

        ''' <summary>A grid over the box widened by margin on every side.</summary>
        Public Sub New(delta As Double, box As Tuple(Of Point3, Point3), margin As Double, voids As IEnumerable(Of Mesh), contacts As IEnumerable(Of Mesh))
            Me.New(delta, New Point3(box.Item1.X - margin, box.Item1.Y - margin, box.Item1.Z - margin),
                   Resolution(box.Item2.X - box.Item1.X + 2 * margin, delta),
                   Resolution(box.Item2.Y - box.Item1.Y + 2 * margin, delta),
                   Resolution(box.Item2.Z - box.Item1.Z + 2 * margin, delta), voids, contacts)
        End Sub

        ''' <summary>A grid over the bounding box of a mesh widened by margin.</summary>
        Public Sub New(delta As Double, voids As IEnumerable(Of Mesh), contacts As IEnumerable(Of Mesh), bounds As Mesh, margin As Double)
            Me.New(delta, bounds.BoundingBox, margin, voids, contacts)
        End Sub

        ''' <summary>A grid of the given corner and node counts.</summary>
        Public Sub New(delta As Double, origin As Point3, x_res As Integer, y_res As Integer, z_res As Integer, voids As IEnumerable(Of Mesh), contacts As IEnumerable(Of Mesh))
            If delta <= 0 OrElse Double.IsNaN(delta) Then Throw New ArgumentOutOfRangeException(NameOf(delta), "The voxel size must be positive.")
            Me.Delta = delta
            X0 = origin.X
            Y0 = origin.Y
            Z0 = origin.Z
            XRes = x_res
            YRes = y_res
            ZRes = z_res
            _voids = If(voids, Enumerable.Empty(Of Mesh)).Where(Function(m) m IsNot Nothing).ToArray()
            _contacts = If(contacts, Enumerable.Empty(Of Mesh)).Where(Function(m) m IsNot Nothing).ToArray()
        End Sub

        Private Shared Function Resolution(length As Double, delta As Double) As Integer
            Return System.Math.Max(1, CInt(System.Math.Ceiling(length / delta)) + 1)
        End Function

        Public ReadOnly Property Delta As Double
        Public ReadOnly Property X0 As Double
        Public ReadOnly Property Y0 As Double
        Public ReadOnly Property Z0 As Double
        Public ReadOnly Property XRes As Integer
        Public ReadOnly Property YRes As Integer
        Public ReadOnly Property ZRes As Integer

        ''' <summary>The meshes met that do not close.</summary>
        Public ReadOnly Property ErrorMeshes As New List(Of Mesh)

        Public Sub compute(Optional cancellation_token As CancellationToken = Nothing)
            _values = New Byte(XRes * YRes * ZRes - 1) {}
            ErrorMeshes.Clear()
            Dim east = Delta * Vector3.East, north = Delta * Vector3.North, up = Delta * Vector3.Up
            For y = 0 To YRes - 1
                cancellation_token.ThrowIfCancellationRequested()
                Dim corner As New Point3(X0, Y0 + y * Delta, Z0)
                Dim void = Fill(corner, east, north, up, _voids, cancellation_token)
                Dim contact = Fill(corner, east, north, up, _contacts, cancellation_token)
                Dim offset = y * XRes * ZRes
                For k = 0 To ZRes - 1
                    For i = 0 To XRes - 1
                        _values(offset + i + k * XRes) = CByte(If(void(i, 0, k), VoidValue, If(contact(i, 0, k), ContactValue, OreValue)))
                    Next
                Next
                RaiseEvent SliceComputed(y)
            Next
        End Sub

        ''' <summary>The nodes of one slice inside any of the meshes; a mesh that does not close goes to ErrorMeshes.</summary>
        Private Function Fill(corner As Point3, east As Vector3, north As Vector3, up As Vector3, meshes As Mesh(), token As CancellationToken) As BooleanGrid
            Dim slice As New BooleanGrid(corner, east, north, up, XRes, 1, ZRes, False)
            For Each mesh In meshes
                Dim grid = BooleanGrid.CreateGridFaultTollerant(corner, east, north, up, XRes, 1, ZRes, {mesh}, token)
                If grid.PotentialErrors AndAlso Not ErrorMeshes.Contains(mesh) Then ErrorMeshes.Add(mesh)
                slice = slice.Union(grid)
            Next
            Return slice
        End Function

        ''' <summary>The values of the nodes of a north slice, indexed (x, z).</summary>
        Public Function unpackSlice(slice As Integer) As Short(,)
            If _values Is Nothing Then Throw New InvalidOperationException("The rock definition has not been computed.")
            Dim result(XRes - 1, ZRes - 1) As Short
            Dim offset = slice * XRes * ZRes
            For k = 0 To ZRes - 1
                For i = 0 To XRes - 1
                    result(i, k) = _values(offset + i + k * XRes)
                Next
            Next
            Return result
        End Function

    End Class

End Namespace
