' Runs mesh voxelization on a background thread and reports the outcome through events that carry
' the caller's SynchronizationContext. VoxelizeMesh stops any earlier run and then starts a
' worker. The worker turns the source mesh into a boolean grid of cubes with the given edge
' length, and can subtract a grid of the void meshes laid on the same lattice. It then meshes and
' relaxes that grid, welds the result and raises Completed. Every event is raised from the worker
' thread, and the context is only handed to handlers, never posted to.
Imports System.Threading
Imports calmeZo.Aegis.Base.Utility
Imports UUBase.Common.Math.Geometry
Imports Aegis.Extensions

Public Class ThreadedVoxelizer

#Region " Private "
    ''' <summary>
    ''' Passed unchanged to the ProgressUpdated, Completed and ErrorOccurred handlers so they can
    ''' marshal to it themselves.
    ''' </summary>
    Private m_ctx As SynchronizationContext
    ''' <summary>
    ''' Taken from the caller, possibly Nothing, and replaced with a fresh source on every restart.
    ''' </summary>
    Private m_token_source As CancellationTokenSource
    ''' <summary>
    ''' Worker of the latest run; Nothing until VoxelizeMesh is first called.
    ''' </summary>
    Private m_thread As Thread
    Private m_mesh As AegisMesh
    Private m_void_meshes As List(Of AegisMesh)
    Private m_edge_length As Double
    Private m_relax_iterations As Integer
    Private m_subtract_voids As Boolean

#End Region

#Region " Public "
    Public Delegate Sub ProgressUpdatedEventHandler(context As SynchronizationContext, message As String, percent As Integer)
    Public Delegate Sub CompletedEventHandler(context As SynchronizationContext, generated_mesh As AegisMesh)
    Public Delegate Sub ErrorOccurredEventHandler(context As SynchronizationContext, message As String, ex As Exception)
    Public Delegate Sub ProcessCanceledEventHandler(sender As Object, e As EventArgs)

    Public Event ProgressUpdated As ProgressUpdatedEventHandler
    Public Event Completed As CompletedEventHandler
    Public Event ErrorOccurred As ErrorOccurredEventHandler
    Public Event ProcessCanceled As ProcessCanceledEventHandler

#End Region

#Region " Constructor "
    Public Sub New(context As SynchronizationContext, token_source As CancellationTokenSource, mesh As AegisMesh, void_meshes As List(Of AegisMesh), edge_length As Double, relax_iterations As Integer, subtract_voids As Boolean)
        m_ctx = context
        m_token_source = token_source
        m_mesh = mesh
        m_void_meshes = void_meshes
        m_edge_length = edge_length
        m_relax_iterations = relax_iterations
        m_subtract_voids = subtract_voids
    End Sub

#End Region

#Region " Methods "
    Public Sub VoxelizeMesh()
        ' A previous run is canceled and joined so that only one worker uses these fields at a
        ' time. A canceled source cannot be reset, so a new one is created for the next run.
        If m_token_source IsNot Nothing AndAlso m_thread IsNot Nothing Then
            m_token_source?.Cancel()
            m_thread.Join()
            m_token_source = New CancellationTokenSource()
        End If

        If m_token_source Is Nothing Then
            m_token_source = New CancellationTokenSource()
        End If

        m_thread = New Thread(Sub() Me.VoxelizeMeshInternal(m_token_source.Token))
        m_thread.IsBackground = True
        m_thread.Start()
    End Sub

    Private Sub VoxelizeMeshInternal(ByVal token As CancellationToken)
        ' Cancellation raises ProcessCanceled in place of Completed; any other exception raises ErrorOccurred.
        Try
            ' FlipOutward and the later steps act on this new instance built from m_mesh, not on
            ' m_mesh itself.
            Dim working_mesh As New AegisMesh(m_mesh)
            working_mesh.FlipOutward()

            RaiseEvent ProgressUpdated(m_ctx, My.Resources.UI_Strings.str_Creating_Grid, 50)
            Dim bool_grid As BooleanGrid = Me.CreateGrid(working_mesh, m_edge_length)
            If m_subtract_voids Then
                RaiseEvent ProgressUpdated(m_ctx, My.Resources.UI_Strings.str_Subtracting_Voids, 75)
                ' This overload reuses the solid grid's origin, axes and resolution, so the void
                ' cells line up cell for cell for Minus.
                Dim void_grid As BooleanGrid = Me.CreateGrid(m_void_meshes, bool_grid)
                bool_grid = bool_grid.Minus(void_grid)
            End If

            ' The token reaches the mesher here, so a cancel during meshing surfaces as
            ' OperationCanceledException and lands in the first Catch.
            Dim mesh As Mesh = CreateVoxelMesh(bool_grid, m_relax_iterations, token)
            RaiseEvent ProgressUpdated(m_ctx, My.Resources.UI_Strings.str_Cleaning_Mesh, 100)
            Dim cln_mesh As New AegisMesh(mesh, m_mesh.Color, String.Format(My.Resources.UI_Strings.str_Voxelization_of_relaxed_by, m_mesh.Id, m_relax_iterations))
            cln_mesh.Weld()

            ' Cancellation is checked again after Weld and after Clean, so a run canceled late
            ' still ends in ProcessCanceled and never in Completed.
            token.ThrowIfCancellationRequested()

            If cln_mesh.Volume < 0 Then
                cln_mesh.Clean()
            End If
            token.ThrowIfCancellationRequested()

            ' Mesh is complete
            RaiseEvent Completed(m_ctx, cln_mesh)
        Catch ex As OperationCanceledException
            ' Unlike the other events, this one passes the voxelizer as sender instead of the
            ' context.
            RaiseEvent ProcessCanceled(Me, New EventArgs)
        Catch ex As Exception
            RaiseEvent ErrorOccurred(m_ctx, ex.Message, ex)
        End Try
    End Sub

    Private Function CreateVoxelMesh(ByVal grid As BooleanGrid, relax_iteration As Integer, ByVal token As CancellationToken) As Mesh
        Dim mesher As New BooleanGridMesher(grid)
        AddHandler mesher.Progress, AddressOf Me.MesherProgress

        Return mesher.Mesh(BooleanGridMesher.BoundaryMeshingMethod.Voxelized, relax_iteration, token)
    End Function

    Private Function CreateGrid(ByVal mesh As AegisMesh, ByVal edge_length As Double) As BooleanGrid
        If mesh Is Nothing Then Return Nothing

        Dim bbox As Tuple(Of Point3, Point3) = mesh.BoundingBox
        Dim sz As Vector3 = bbox.Item2 - bbox.Item1
        ' Cells per axis are the extent divided by the edge length, rounded. For example, a 10.2
        ' extent with edge 0.5 gives CInt(20.9) = 21 cells. Steps run East, North and Up from the
        ' box's minimum corner.
        Dim x_res As Integer = Math.Abs(CInt(sz.x / edge_length + 0.5))
        Dim y_res As Integer = Math.Abs(CInt(sz.y / edge_length + 0.5))
        Dim z_res As Integer = Math.Abs(CInt(sz.z / edge_length + 0.5))

        Dim u_vec As Vector3 = Vector3.East
        Dim v_vec As Vector3 = Vector3.North
        Dim w_vec As Vector3 = Vector3.Up

        Return BooleanGrid.CreateGrid(bbox.Item1, edge_length * u_vec, edge_length * v_vec, edge_length * w_vec, x_res, y_res, z_res, mesh)
    End Function

    Private Function CreateGrid(meshes As IEnumerable(Of AegisMesh), edge_length As Double) As BooleanGrid
        If meshes Is Nothing OrElse meshes.Count = 0 Then Return Nothing

        Dim bbox As Tuple(Of Point3, Point3) = meshes.BoundingBox
        Dim sz As Vector3 = bbox.Item2 - bbox.Item1
        Dim x_res As Integer = Math.Abs(CInt(sz.x / edge_length + 0.5))
        Dim y_res As Integer = Math.Abs(CInt(sz.y / edge_length + 0.5))
        Dim z_res As Integer = Math.Abs(CInt(sz.z / edge_length + 0.5))

        Dim u_vec As Vector3 = Vector3.East
        Dim v_vec As Vector3 = Vector3.North
        Dim w_vec As Vector3 = Vector3.Up

        Return BooleanGrid.CreateGridFaultTollerant(bbox.Item1, edge_length * u_vec, edge_length * v_vec, edge_length * w_vec, x_res, y_res, z_res, meshes)
    End Function

    Private Function CreateGrid(meshes As IEnumerable(Of AegisMesh), grid As BooleanGrid) As BooleanGrid
        If meshes Is Nothing OrElse meshes.Count = 0 Then Return Nothing
        ' With no void meshes or no base grid, Nothing is returned instead of a grid.
        If grid Is Nothing Then Return Nothing

        Return BooleanGrid.CreateGridFaultTollerant(grid.Origin, grid.UVector, grid.VVector, grid.WVector, grid.URes, grid.VRes, grid.WRes, meshes)
    End Function

#End Region

#Region " Raise Events "
    Private Sub MesherProgress(sender As Object, e As BooleanGridMesher.ProgressEventArgs)
        ' The mesher's ratio becomes a percentage; a Ratio of 0.374 becomes 37 after
        ' Convert.ToInt16 rounds it and it is widened to Integer.
        RaiseEvent ProgressUpdated(m_ctx, e.Message, Convert.ToInt16(e.Ratio * 100))
    End Sub

#End Region

End Class
