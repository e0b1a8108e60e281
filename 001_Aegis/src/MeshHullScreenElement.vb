' Keeps, for each mesh it is given, the hull polygons of that mesh on the current viewing plane,
' and works them out in the background. Setting Meshes rebuilds the mesh-to-hull map and flags a
' refresh. The base class asks NeedRecalculating, which reports a refresh when the map is missing,
' the flag is set or the plane has moved, and then calls UpdateScreenPosition. Where hulls are
' enabled, that starts one task per mesh and raises HullReady as each one finishes.
Imports Aegis.Rendering
Imports UUBase.Common
Imports UUBase.Common.Math.Geometry
Imports UUBase.Rendering

Public Class MeshHullScreenElement
    Inherits ScreenPositionObject

    ''' <summary>
    ''' A Nothing value marks a hull that is not yet computed or is being recomputed.
    ''' </summary>
    Private _hulls As Dictionary(Of Mesh, List(Of ComplexPolygonF))
    Public ReadOnly Property Hulls As Dictionary(Of Mesh, List(Of ComplexPolygonF))
        Get
            Return _hulls
        End Get
    End Property

    Public WriteOnly Property Meshes As IEnumerable(Of UUBase.Common.Math.Geometry.Mesh)
        Set(value As IEnumerable(Of UUBase.Common.Math.Geometry.Mesh))
            ' An order-sensitive key comparison, so the same meshes in the same order keep their
            ' existing hulls. A mesh listed twice in value makes Add throw.
            If _hulls IsNot Nothing AndAlso _hulls.Keys.ToList.SequenceEqual(value) Then Exit Property
            _hulls = New Dictionary(Of Mesh, List(Of ComplexPolygonF))
            For Each currentMesh In value
                _hulls.Add(currentMesh, Nothing)
            Next
            _refreshHulls = True
        End Set
    End Property

    Protected Overrides Function NeedRecalculating(viewport As Viewport, plane As CoordinatePlane3) As Boolean
        Return _hulls Is Nothing OrElse _refreshHulls OrElse isPlaneChanged(plane)
    End Function

    Private Function isPlaneChanged(plane As CoordinatePlane3) As Boolean
        ' When both planes are Nothing the plane counts as unchanged. When only one is Nothing it
        ' counts as changed.
        If (plane Is Nothing) <> (_plane Is Nothing) Then
            Return True
        ElseIf plane Is Nothing Then
            Return False
        ElseIf Not Vector3Extensions.EffectivelyEqualValue(plane.uVector, _plane.uVector, 0.00001) Then
            Return True
        ElseIf Not Vector3Extensions.EffectivelyEqualValue(plane.vVector, _plane.vVector, 0.00001) Then
            Return True
        ElseIf Not Vector3Extensions.EffectivelyEqualValue(DirectCast(plane, Plane3).normal, DirectCast(_plane, Plane3).normal, 0.00001) Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Event HullReady(sender As Object, e As HullReadyEventArgs)

    Private _refreshHulls As Boolean
    Private ReadOnly _refreshing As Boolean
    Private ReadOnly _tasks As Dictionary(Of Mesh, Threading.Tasks.Task)

    ''' <summary>
    ''' The hulls of the meshes on the viewing plane; they are computed (each on its own task) only
    ''' where computeHulls is set, as when the view shows hulls.
    ''' </summary>
    Public Sub New(computeHulls As Boolean)
        _refreshing = computeHulls
        _tasks = New Dictionary(Of Mesh, Threading.Tasks.Task)
    End Sub
    ''' <summary>
    ''' Async Sub, so the base class does not wait for the hulls. Results arrive later through
    ''' HullReady.
    ''' </summary>
    Protected Overrides Async Sub UpdateScreenPosition()
        If _refreshing Then
            _refreshHulls = False
            ' Iterates over a copy of the keys, so entries can be reassigned during the loop.
            Dim keys = _hulls.Keys.ToList
            For Each currentMesh In keys
                ' Waits for the mesh's earlier task so that a stale result cannot overwrite the
                ' new one after it starts.
                If _tasks.ContainsKey(currentMesh) Then
                    Await _tasks(currentMesh)
                End If
                _hulls(currentMesh) = Nothing
                ' Reads _plane when the task runs, not when it is queued.
                _tasks(currentMesh) = Threading.Tasks.Task.Run(Sub() _hulls(currentMesh) = currentMesh.CalculateHull(_plane))
                addAwait(_tasks(currentMesh), currentMesh)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Raises HullReady only after the hull has been stored in the map.
    ''' </summary>
    Private Async Function addAwait(task As Threading.Tasks.Task, hullMesh As Mesh) As Threading.Tasks.Task
        Await task
        RaiseEvent HullReady(Me, New HullReadyEventArgs(hullMesh))
    End Function

End Class
