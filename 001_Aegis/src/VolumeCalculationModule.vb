' Computes ore and host rock volumes inside a cavity mesh by voxelizing meshes onto a common
' BooleanGrid. GetOreVsHostRockVolumes turns a mesh into a cavity grid. When that grid's geometry
' differs from the cached one, CalculateGridCavities rebuilds two cached grids: ore is the contact
' union minus the void union, and host rock is a grid built with True minus both unions. The
' cavity is intersected with each cached grid, and the solid cells are counted and scaled by the
' cell volume. Progress events are raised while meshes are voxelized, and meshes whose grids
' report potential errors are returned with the results.
Imports System.Threading
Imports UUBase.Common.Math.Geometry

Partial Public Class VolumeCalculationModule
    Private _void_meshes As IEnumerable(Of AegisMesh)
    Private _contact_meshes As IEnumerable(Of AegisMesh)
    ''' <summary>
    ''' Refilled by each CalculateGridCavities call and passed by reference into every result, so a
    ''' later recalculation also clears and changes the ErrorMeshes of earlier results.
    ''' </summary>
    Private _error_meshes As List(Of AegisMesh)
    Private _ct As CancellationToken

    ''' <summary>
    ''' Raised once per mesh in TotalCavity, first for the voids and then for the contacts, each
    ''' pass running its ratio from 0 to 1 under its own message.
    ''' </summary>
    Public Event Progress As ProgressEventHandler

    ''' <summary>
    ''' Cached between calls and reused while CavityMatchedGrid finds the same origin, resolutions
    ''' and axis vectors; Nothing until the first calculation or when there are no contact meshes.
    ''' </summary>
    Private _ore_grid_cavity As BooleanGrid
    Private _contact_grid_cavity As BooleanGrid

    Public Sub New(voids As IEnumerable(Of AegisMesh), contacts As IEnumerable(Of AegisMesh))
        _void_meshes = voids
        _contact_meshes = contacts
        _error_meshes = New List(Of AegisMesh)
    End Sub

    Public ReadOnly Property Warnings As String
        Get
            ' When both grids are Nothing, the combined message set here is kept, because each
            ' branch below needs exactly one grid to be non-null.
            Warnings = String.Empty

            If _contact_grid_cavity Is Nothing AndAlso _ore_grid_cavity Is Nothing Then
                Warnings = My.Resources.UI_Strings.str_Contact_and_ore_volumes_could_not_be
            End If

            If _contact_grid_cavity Is Nothing AndAlso _ore_grid_cavity IsNot Nothing Then
                Warnings = My.Resources.UI_Strings.str_Contact_volume_could_not_be
            ElseIf _contact_grid_cavity IsNot Nothing AndAlso _ore_grid_cavity Is Nothing Then
                Warnings = My.Resources.UI_Strings.str_Ore_volume_could_not_be_calculated
            End If
            Return Warnings
        End Get
    End Property

    Private Sub CalculateGridCavities(field As ScalarFieldEntity, ct As CancellationToken)
        CalculateGridCavities(field.Origin, field.URes, field.VRes, field.WRes, field.U, field.V, field.W, ct)
    End Sub

    'Calculate the grids of the cavity created by the void and contact meshes
    Private Sub CalculateGridCavities(origin As Point3, uRes As Integer, vRes As Integer, wRes As Integer, u As Vector3, v As Vector3, w As Vector3, ct As CancellationToken)
        If _error_meshes Is Nothing Then
            _error_meshes = New List(Of AegisMesh)
        End If
        _error_meshes.Clear()
        ' Built with True as its last argument, then used below as the base from which the contact
        ' and void unions are subtracted to leave the host rock cells.
        Dim _total_voids_grid = New BooleanGrid(origin, u, v, w, uRes, vRes, wRes, True)

        Dim void_grid_total As BooleanGrid = TotalCavity(_void_meshes, origin, uRes, vRes, wRes, u, v, w, ct, My.Resources.UI_Strings.str_Evaluating_Void_Space)
        Dim contact_meshes_total As BooleanGrid = Nothing

        contact_meshes_total = TotalCavity(_contact_meshes, origin, uRes, vRes, wRes, u, v, w, ct, My.Resources.UI_Strings.str_Analyzing_Contacts)
        _contact_grid_cavity = _total_voids_grid.Minus(contact_meshes_total).Minus(void_grid_total)
        ct.ThrowIfCancellationRequested()

        ' With no contact meshes TotalCavity returns Nothing, so the ore grid stays Nothing and
        ' the ore volume later stays NaN.
        Dim _ore_V1 As BooleanGrid = If(contact_meshes_total IsNot Nothing, contact_meshes_total.Minus(void_grid_total), contact_meshes_total)
        _ore_grid_cavity = _ore_V1
        ct.ThrowIfCancellationRequested()

    End Sub

    Private Function TotalCavity(meshes As IEnumerable(Of AegisMesh), origin As Point3, uRes As Integer, vRes As Integer, wRes As Integer, u As Vector3, v As Vector3, w As Vector3, ct As CancellationToken, msg As String) As BooleanGrid
        Dim _totalCavity As BooleanGrid = Nothing

        ' Each mesh's progress ratio is idx/(n-1): for 5 meshes it is 0, 0.25, 0.5, 0.75, 1. A
        ' single mesh reports 1 to avoid dividing by zero. An empty sequence skips the loop and
        ' returns Nothing.
        Dim count = meshes.Count - 1
        For idx = 0 To count
            RaiseEvent Progress(Me, New ProgressEventArgs(If(meshes.Count > 1, idx / (meshes.Count - 1), 1), msg))
            ct.ThrowIfCancellationRequested()
            Dim grid = BooleanGrid.CreateGrid(origin, u, v, w, uRes, vRes, wRes, meshes(idx))
            If _totalCavity Is Nothing Then
                _totalCavity = grid
            Else
                _totalCavity = _totalCavity.Union(grid)
            End If
            ' The mesh is still unioned into the total; it is only recorded so callers can see
            ' which inputs may have voxelized badly.
            If grid.PotentialErrors Then
                _error_meshes.Add(meshes(idx))
            End If
        Next

        Return _totalCavity
    End Function

    'Calculate the volume of the intersection between the cavity created by the void and contact meshes.
    Public Function GetOreVsHostRockVolumes(mesh As AegisMesh, field As ScalarFieldEntity, cancellationToken As CancellationToken) As VolumeCalculationResults
        ' The cavity uses the field's geometry, so the cached cavities are reused only when the
        ' field matches the grid used last time.
        Dim cavity = BooleanGrid.CreateGrid(field.Origin, field.U, field.V, field.W, field.URes, field.VRes, field.WRes, mesh)
        Return GetOreVsHostRockVolumes(cavity, cancellationToken)
    End Function

    Public Function GetOreVsHostRockVolumes(mesh As AegisMesh, origin As Point3, uRes As Integer, vRes As Integer, wRes As Integer, u As Vector3, v As Vector3, w As Vector3, cancellationToken As CancellationToken) As VolumeCalculationResults
        Dim cavity = BooleanGrid.CreateGrid(origin, u, v, w, uRes, vRes, wRes, mesh)
        Return GetOreVsHostRockVolumes(cavity, cancellationToken)
    End Function

    Public Function GetOreVsHostRockVolumes(cavity As BooleanGrid, cancellationToken As CancellationToken) As VolumeCalculationResults

        ' Recomputing all void and contact grids is the costly step, so it runs only on the first
        ' call or when the grid geometry changes.
        If Not CavityMatchedGrid(cavity) Then
            CalculateGridCavities(cavity.Origin, cavity.URes, cavity.VRes, cavity.WRes, cavity.UVector, cavity.VVector, cavity.WVector, cancellationToken)
        End If

        Dim ore_grid As BooleanGrid = Nothing
        ' NaN marks a volume that could not be computed and carries through the multiplication and
        ' into TotalVolume.
        Dim ore_grid_volume As Double = Double.NaN

        If _ore_grid_cavity IsNot Nothing Then

            'calculate the new ore grid domain (map the cavity onto the ore grid)
            ore_grid = cavity.Intersection(_ore_grid_cavity)
            cancellationToken.ThrowIfCancellationRequested()

            'calculate the volume (in m3)
            ore_grid_volume = ore_grid.SolidCount
            cancellationToken.ThrowIfCancellationRequested()
        End If

        Dim hostrock_grid As BooleanGrid = Nothing
        Dim hostrock_volume As Double = Double.NaN

        If _contact_grid_cavity IsNot Nothing Then

            'calculate the new hostrock grid domain (map the cavity onto the hostrock grid)
            hostrock_grid = cavity.Intersection(_contact_grid_cavity)
            cancellationToken.ThrowIfCancellationRequested()

            'calculate the volume (in m3)
            hostrock_volume = hostrock_grid.SolidCount
            cancellationToken.ThrowIfCancellationRequested()
        End If

        ' The cell volume is the product of the three axis vector lengths. With axis lengths 2, 2
        ' and 1 and 100 solid ore cells, the ore volume is 100 × 4 = 400.
        Dim cell_volume = cavity.UVector.magnitude * cavity.VVector.magnitude * cavity.WVector.magnitude 'assuming is always in meters
        Return New VolumeCalculationResults(ore_grid_volume * cell_volume, hostrock_volume * cell_volume, ore_grid, hostrock_grid, _error_meshes)

    End Function

    ''' <summary>
    ''' Checks if the grid of the cavity created from a mesh matches the grids of the contact and ore cavities
    ''' </summary>
    ''' <param name="cavity">the cavity created from a mesh</param>
    ''' <returns></returns>
    Private Function CavityMatchedGrid(cavity As BooleanGrid) As Boolean
        ' Both cached grids must exist and match in every geometric attribute. If either is
        ' Nothing the result is False, so the cavities are recalculated on every call.
        If _contact_grid_cavity IsNot Nothing AndAlso _contact_grid_cavity.Origin = cavity.Origin AndAlso _contact_grid_cavity.URes = cavity.URes AndAlso _contact_grid_cavity.VRes = cavity.VRes AndAlso _contact_grid_cavity.WRes = cavity.WRes AndAlso _contact_grid_cavity.UVector = cavity.UVector AndAlso _contact_grid_cavity.VVector = cavity.VVector AndAlso _contact_grid_cavity.WVector = cavity.WVector AndAlso _ore_grid_cavity IsNot Nothing AndAlso _ore_grid_cavity.Origin = cavity.Origin AndAlso _ore_grid_cavity.URes = cavity.URes AndAlso _ore_grid_cavity.VRes = cavity.VRes AndAlso _ore_grid_cavity.WRes = cavity.WRes AndAlso _ore_grid_cavity.UVector = cavity.UVector AndAlso _ore_grid_cavity.VVector = cavity.VVector AndAlso _ore_grid_cavity.WVector = cavity.WVector Then
            Return True
        Else
            Return False
        End If

    End Function

    'Calculate the meshes of the ore and hostrock volume grids
    Public Function MeshOreVolumes(ore As BooleanGrid, hostRock As BooleanGrid, cancellationToken As CancellationToken) As VolumeMeshes
        Dim hostrock_mesh As Mesh = Nothing
        Dim ore_mesh As Mesh = Nothing
        ' Any exception, including a cancellation raised inside the mesher, is swallowed and
        ' leaves that mesh Nothing, so the host rock mesh is still attempted.
        Try
            ore_mesh = New BooleanGridMesher(ore).Mesh(BooleanGridMesher.BoundaryMeshingMethod.MarchingTetrahedrons, 0, cancellationToken)
        Catch ex As Exception
        End Try

        Try
            hostrock_mesh = New BooleanGridMesher(hostRock).Mesh(BooleanGridMesher.BoundaryMeshingMethod.MarchingTetrahedrons, 0, cancellationToken)
        Catch ex As Exception
        End Try
        Return New VolumeMeshes(ore_mesh, hostrock_mesh)
    End Function

    Partial Public Class VolumeMeshes
        Public Property OreMesh As Mesh
        Public Property HostMesh As Mesh

        Public Sub New(oreMesh As Mesh, hostMesh As Mesh)
            Me.OreMesh = oreMesh
            Me.HostMesh = hostMesh
        End Sub
    End Class

    Public Class VolumeCalculationResults
        Public Property OreVolume As Double
        Public Property HostRockVolume As Double
        Public Property ErrorMeshes As List(Of AegisMesh)
        Public Property TotalVolume As Double
        Public Property OreGridCavity As BooleanGrid
        Public Property HostRockGridCavity As BooleanGrid

        Public Sub New(ore_volume As Double, host_rock_volume As Double, ore_cavity_grid As BooleanGrid, host_rock_cavity_grid As BooleanGrid, error_meshes As List(Of AegisMesh))
            OreVolume = ore_volume
            HostRockVolume = host_rock_volume
            ' Computed once here, so it does not follow later changes to OreVolume or
            ' HostRockVolume, and it becomes NaN if either part is NaN.
            TotalVolume = ore_volume + host_rock_volume
            OreGridCavity = ore_cavity_grid
            HostRockGridCavity = host_rock_cavity_grid
            ErrorMeshes = error_meshes
        End Sub
    End Class

    Partial Public Class ProgressEventArgs
        Inherits EventArgs

        Public ReadOnly Property Message As String
        ''' <summary>
        ''' As raised by TotalCavity, a fraction from 0 to 1 for the current pass, not for the whole
        ''' calculation.
        ''' </summary>
        Public ReadOnly Property Ratio As Double

        Public Sub New(ratio As Double, message As String)
            Me.Ratio = ratio
            Me.Message = message
        End Sub
    End Class

    Public Delegate Sub ProgressEventHandler(sender As Object, e As ProgressEventArgs)
End Class
