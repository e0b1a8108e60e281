Imports System.ComponentModel
Imports System.Threading
Imports UUBase.Common.Math.Geometry

''' <summary>
''' Rebuilds a mesh as the surface around its voxels (the "CMS" voxelization): the mesh is laid on a grid of
''' cubes of the chosen edge length, the project's void meshes taken out of it if asked, and the surface around
''' the solid cubes is meshed and relaxed the chosen number of times. The work runs on a thread of its own; its
''' progress and end are raised on the thread that started it.
''' </summary>
Public Class VoxelizeMeshController
    Implements INotifyPropertyChanged

    Public Class ProgressUpdatedEventArgs
        Inherits EventArgs

        Public ReadOnly Property Message As String
        Public ReadOnly Property Percentage As Integer

        Public Sub New(message As String, percentage As Integer)
            Me.Message = message
            Me.Percentage = percentage
        End Sub
    End Class

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Public Event ProgressUpdated(sender As Object, e As ProgressUpdatedEventArgs)
    Public Event VoxelizationFinished(sender As Object, e As EventArgs)
    Public Event VoxelizationFailed(sender As Object, e As EventArgs)

    Private ReadOnly _project As Project
    Private _voxelEdgeLength As Double = 1.0
    Private _numRelaxationIterations As Integer = 2
    Private _useVoids As Boolean
    Private _keepOriginal As Boolean = True
    Private _showBackfacesGrey As Boolean = True
    Private _showEdges As Boolean
    Private _wireframe As Boolean
    Private _tokenSource As CancellationTokenSource

    Public Sub New(project As Project, mesh As AegisMesh)
        _project = project
        SelectedMesh = mesh
    End Sub

    ''' <summary>The mesh that is voxelized.</summary>
    Public ReadOnly Property SelectedMesh As AegisMesh

    ''' <summary>The voxelized mesh (Nothing until a voxelization has finished).</summary>
    Public Property ResultMesh As AegisMesh

    Public Property VoxelEdgeLength As Double
        Get
            Return _voxelEdgeLength
        End Get
        Set(value As Double)
            SetField(_voxelEdgeLength, value, NameOf(VoxelEdgeLength))
        End Set
    End Property

    Public Property NumRelaxationIterations As Integer
        Get
            Return _numRelaxationIterations
        End Get
        Set(value As Integer)
            SetField(_numRelaxationIterations, value, NameOf(NumRelaxationIterations))
        End Set
    End Property

    ''' <summary>Whether the project's void meshes are taken out of the voxels.</summary>
    Public Property UseVoids As Boolean
        Get
            Return _useVoids
        End Get
        Set(value As Boolean)
            SetField(_useVoids, value, NameOf(UseVoids))
        End Set
    End Property

    ''' <summary>Whether the original mesh stays in the project beside the result.</summary>
    Public Property KeepOriginal As Boolean
        Get
            Return _keepOriginal
        End Get
        Set(value As Boolean)
            SetField(_keepOriginal, value, NameOf(KeepOriginal))
        End Set
    End Property

    Public Property ShowBackfacesGrey As Boolean
        Get
            Return _showBackfacesGrey
        End Get
        Set(value As Boolean)
            SetField(_showBackfacesGrey, value, NameOf(ShowBackfacesGrey))
        End Set
    End Property

    Public Property ShowEdges As Boolean
        Get
            Return _showEdges
        End Get
        Set(value As Boolean)
            SetField(_showEdges, value, NameOf(ShowEdges))
        End Set
    End Property

    Public Property Wireframe As Boolean
        Get
            Return _wireframe
        End Get
        Set(value As Boolean)
            SetField(_wireframe, value, NameOf(Wireframe))
        End Set
    End Property

    Private Sub SetField(Of T)(ByRef field As T, value As T, propertyName As String)
        If EqualityComparer(Of T).Default.Equals(field, value) Then Return
        field = value
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>The surface around the mesh's voxels (what the worker does; also callable directly).</summary>
    Public Function Voxelize(cancellationToken As CancellationToken, Optional progress As Action(Of String, Integer) = Nothing) As AegisMesh
        If Not (_voxelEdgeLength > 0) Then Throw New ArgumentException(My.Resources.UI_Strings.str_Voxel_edge_length_must_be_positive)
        Dim box As New AxisAlignedBoundingBox3(SelectedMesh.Points)
        ' One layer of empty cells around the mesh closes the surface at the box's sides.
        Dim origin As New Point3(box.Min.X - _voxelEdgeLength, box.Min.Y - _voxelEdgeLength, box.Min.Z - _voxelEdgeLength)
        Dim uRes As Integer = CInt(Math.Ceiling((box.Max.X - box.Min.X) / _voxelEdgeLength)) + 3
        Dim vRes As Integer = CInt(Math.Ceiling((box.Max.Y - box.Min.Y) / _voxelEdgeLength)) + 3
        Dim wRes As Integer = CInt(Math.Ceiling((box.Max.Z - box.Min.Z) / _voxelEdgeLength)) + 3
        Dim u As New Vector3(_voxelEdgeLength, 0, 0)
        Dim v As New Vector3(0, _voxelEdgeLength, 0)
        Dim w As New Vector3(0, 0, _voxelEdgeLength)

        progress?.Invoke(My.Resources.UI_Strings.str_Voxelizing_mesh, 10)
        Dim grid As BooleanGrid = BooleanGrid.CreateGrid(origin, u, v, w, uRes, vRes, wRes, SelectedMesh, cancellationToken)
        If _useVoids AndAlso _project IsNot Nothing Then
            Dim voids = _project.CADMeshes.OfType(Of AegisMesh)().Where(Function(m) m.Type = AegisMesh.MeshType.Void AndAlso m IsNot SelectedMesh).Cast(Of Mesh)().ToList()
            If voids.Count > 0 Then
                progress?.Invoke(My.Resources.UI_Strings.str_Evaluating_Void_Space, 40)
                grid = grid.Minus(BooleanGrid.CreateGridFaultTollerant(origin, u, v, w, uRes, vRes, wRes, voids, cancellationToken))
            End If
        End If
        cancellationToken.ThrowIfCancellationRequested()
        progress?.Invoke(My.Resources.UI_Strings.str_Meshing_voxels, 60)
        Dim surface As Mesh = New BooleanGridMesher(grid).Mesh(BooleanGridMesher.BoundaryMeshingMethod.MarchingTetrahedrons, _numRelaxationIterations, cancellationToken)
        Return New AegisMesh(surface, SelectedMesh.Color, String.Format("{0} CMS", SelectedMesh.Id), SelectedMesh.SourceFile, SelectedMesh.Type)
    End Function

    ''' <summary>Voxelizes on a thread of its own; raises VoxelizationFinished or VoxelizationFailed when done.</summary>
    Public Sub VoxelizeMeshUsingBooleanGrid()
        CancelVoxelization()
        _tokenSource = New CancellationTokenSource()
        Dim token As CancellationToken = _tokenSource.Token
        Dim context As SynchronizationContext = If(SynchronizationContext.Current, New SynchronizationContext())
        Dim worker As New Thread(
            Sub()
                Try
                    Dim result = Voxelize(token, Sub(message, percent) context.Post(Sub() RaiseEvent ProgressUpdated(Me, New ProgressUpdatedEventArgs(message, percent)), Nothing))
                    context.Post(Sub()
                                     ResultMesh = result
                                     RaiseEvent VoxelizationFinished(Me, EventArgs.Empty)
                                 End Sub, Nothing)
                Catch ex As Exception
                    context.Post(Sub() RaiseEvent VoxelizationFailed(Me, EventArgs.Empty), Nothing)
                End Try
            End Sub) With {.IsBackground = True}
        worker.Start()
    End Sub

    Public Sub CancelVoxelization()
        _tokenSource?.Cancel()
    End Sub
End Class
