' Generates isosurface meshes around the selected rings one ring at a time, chaining each ring's
' completion into the next. GenerateMeshes snapshots the iso distance and resolution, orders the
' rings into a queue and resets the result collections before GenerateIsoSurface takes the first
' ring. Each ring's mesher receives the void meshes plus every isosurface produced so far. Its
' Completed event is posted back to the captured synchronization context, where the new mesh is
' recorded and GenerateIsoSurface runs again until the queue is empty. A per-ring
' CancellationTokenSource and the generating flag let a new run or CancelMeshGeneration discard
' results that arrive late.
Imports System.Threading
Imports UU_CAD
Imports UUBase.Common.Math.Geometry
Partial Public Class IsosurfaceRingsController
    Inherits AbstractVolumeGenerationController

    Private isCanceling As Boolean
    ''' <summary>
    ''' Token source of the ring currently being meshed; a new one is created per ring and it is set
    ''' to Nothing once that ring's result is accepted.
    ''' </summary>
    Private cts As CancellationTokenSource
    Private ringQueue As Queue(Of RingEntity)
    ''' <summary>
    ''' Snapshots taken in GenerateMeshes, so edits to IsoDistance or Resolution during a run do not
    ''' change the rings still queued.
    ''' </summary>
    Private lastIsoDistance As Double = Double.MinValue
    Private lastResolution As Double = Double.MinValue
    ''' <summary>
    ''' True from the start of a run until the queue is exhausted or the run is cancelled;
    ''' CancelMeshGeneration does nothing while it is False.
    ''' </summary>
    Private isIsoSurfaceGenerating As Boolean = False

    Private m_voidMeshes As List(Of AegisMesh)
    Private m_meshesWithErrors As List(Of AegisMesh)
    ''' <summary>
    ''' Maps each generated isosurface mesh back to the ring it was built from.
    ''' </summary>
    Private m_meshToRingAssignments As Dictionary(Of AegisMesh, RingEntity)

    Public ReadOnly Property MeshesWithErrors As List(Of AegisMesh)
        Get
            Return m_meshesWithErrors
        End Get
    End Property

    Public ReadOnly Property MeshToRingAssignments As Dictionary(Of AegisMesh, RingEntity)
        Get
            Return m_meshToRingAssignments
        End Get
    End Property

    Public Sub New(ByVal voidMeshes As List(Of AegisMesh))
        m_voidMeshes = voidMeshes
    End Sub

    Private m_isoDistance As Double = 0.1
    Public Const PI_ISODISTANCE = "IsoDistance"
    Public Property IsoDistance As Double
        Get
            Return m_isoDistance
        End Get
        Set(ByVal value As Double)
            ' Changes within 1e-6 are ignored and raise no PropertyChanged, e.g. 0.1 to 0.1000005.
            If UUBase.Common.Math.DoubleHelper.DoubleEquals(value, m_isoDistance, 0.000001) Then Return
            m_isoDistance = value
            OnPropertyChanged(PI_ISODISTANCE)
        End Set
    End Property

    Private m_resolution As Double = 0.1
    Public Const PI_RESOLUTION = "Resolution"
    Public Property Resolution As Double
        Get
            Return m_resolution
        End Get
        Set(ByVal value As Double)
            If UUBase.Common.Math.DoubleHelper.DoubleEquals(value, m_resolution, 0.000001) Then Return
            m_resolution = value
            OnPropertyChanged(PI_RESOLUTION)
        End Set
    End Property

    ''' <summary>
    ''' Error meshes are kept; only the generated meshes and ring assignments are dropped.
    ''' </summary>
    Public Overrides Sub ClearGeneratedMeshes()
        GeneratedMeshes = Nothing
        m_meshToRingAssignments = Nothing
        OnVolumesCleared()
    End Sub

    ''' <summary>
    ''' The queue and collections must exist before GenerateIsoSurface, because the completion
    ''' handler writes into the dictionary and both lists.
    ''' </summary>
    Public Overrides Sub GenerateMeshes()
        OnVolumeGenerationStarted()

        lastIsoDistance = m_isoDistance
        lastResolution = m_resolution
        ringQueue = sort(Me.SelectedRings)
        m_meshToRingAssignments = New Dictionary(Of AegisMesh, RingEntity)
        GeneratedMeshes = New List(Of AegisMesh)
        m_meshesWithErrors = New List(Of AegisMesh)
        GenerateIsoSurface()
    End Sub

    Private Sub GenerateIsoSurface()
        isIsoSurfaceGenerating = True
        ' Cancelling the previous token makes any still-pending completion from an earlier ring or
        ' run return without using its result.
        If cts IsNot Nothing Then
            cts.Cancel()
        End If

        ' Reached when every ring is done, or when CancelMeshGeneration has set the queue to
        ' Nothing.
        If ringQueue Is Nothing OrElse ringQueue.Count = 0 Then
            isIsoSurfaceGenerating = False
            OnVolumesGenerated()
            Return
        End If

        If Me.GeneratedMeshes Is Nothing Then
            GeneratedMeshes = New List(Of AegisMesh)
        End If

        Dim ring As RingEntity = ringQueue.Dequeue()
        ' Skips rings that have no hole contours, e.g. a queue of A (no holes) then B meshes only
        ' B; if none remain, the run finishes.
        Do While ring Is Nothing OrElse ring.Ring Is Nothing OrElse ring.Ring.Holes Is Nothing OrElse ring.Ring.Holes.Count = 0
            If ringQueue.Count = 0 Then
                ring = Nothing
                Exit Do
            End If
            ring = ringQueue.Dequeue()
        Loop

        If ring Is Nothing Then
            isIsoSurfaceGenerating = False
            OnVolumesGenerated()
            Return
        End If
        ' Hole segments of the ring and, when present, of its slot are pooled so one bounding box
        ' covers both.
        Dim lineSegments As New List(Of LineSegment)
        'grab the contour segments from both the profile and slot
        For Each h In ring.Ring.Holes
            lineSegments.AddRange(h.Polyline.Segments)
        Next
        If ring.Ring.Slot IsNot Nothing Then
            For Each h In ring.Ring.Slot.Holes
                lineSegments.AddRange(h.Polyline.Segments)
            Next
        End If
        Dim bbox As New LineSegmentsBoundingBox(lineSegments)

        ' Captured on the calling thread; every handler below posts its work back to this context.
        Dim uiContext = System.Threading.SynchronizationContext.Current

        cts = New CancellationTokenSource()
        Dim runToken As CancellationToken = cts.Token

        ' Void meshes plus the isosurfaces already made in this run, so each new ring is meshed
        ' against earlier results.
        Dim meshes As New List(Of AegisMesh)
        meshes.AddRange(m_voidMeshes)
        meshes.AddRange(Me.GeneratedMeshes)

        Dim isosurface As New IsoSurfaceSegmentMesher(uiContext, cts, meshes)

        AddHandler isosurface.Progress, Sub(ByVal ctx As SynchronizationContext, ByVal m As String, ByVal p As Integer)
                                            ' Progress text includes the ring id so the user sees
                                            ' which ring is being processed.
                                            Dim s = String.Format(My.Resources.UI_Strings.str_createringisosurface, ring.Id, m)
                                            ReportProgress(ctx, s, p)
                                        End Sub

        AddHandler isosurface.Completed, Sub(ByVal ctx As SynchronizationContext, ByVal isosurface_cad_mesh As CADMesh, ByVal bounding_box_cad_mesh As CADMesh)
                                             ctx.Post(Sub()
                                                          ' A token cancelled by a later run or by
                                                          ' CancelMeshGeneration means this result is stale
                                                          ' and is dropped.
                                                          If runToken.IsCancellationRequested Then Return
                                                          cts = Nothing
                                                          Dim isoSurfaceMesh As New AegisMesh(isosurface_cad_mesh, String.Format(My.Resources.UI_Strings.str_isosurface2, ring.Id), AegisMesh.MeshType.Unspecified)
                                                          isoSurfaceMesh.Type = AegisMesh.MeshType.NotDirectlyReferenceable
                                                          isoSurfaceMesh.GroupName = "Isosurfaces"
                                                          m_meshToRingAssignments(isoSurfaceMesh) = ring
                                                          Me.GeneratedMeshes.Add(isoSurfaceMesh)

                                                          ' Error meshes from the mesher are merged without
                                                          ' duplicates; two meshes count as the same when id,
                                                          ' triangle count and point count all match.
                                                          If isosurface IsNot Nothing AndAlso isosurface.MeshesWithErrors IsNot Nothing AndAlso m_meshesWithErrors IsNot Nothing Then
                                                              For Each m As AegisMesh In isosurface.MeshesWithErrors
                                                                  Dim meshId As String = m.Id
                                                                  Dim pointCount As Integer = m.PointCount
                                                                  Dim triangleCount As Integer = m.TriangleCount
                                                                  If m_meshesWithErrors.Where(Function(s As AegisMesh)
                                                                                                  Return Object.Equals(s.Id, meshId) _
                                                                                                       AndAlso s.TriangleCount = triangleCount _
                                                                                                       AndAlso s.PointCount = pointCount
                                                                                              End Function).Count = 0 Then
                                                                      m_meshesWithErrors.Add(m)
                                                                  End If
                                                              Next
                                                          End If
                                                          ' Starts the next ring from the posted callback, so
                                                          ' the rings are processed strictly one after another
                                                          ' on the captured context.
                                                          GenerateIsoSurface()
                                                      End Sub, Nothing)
                                             Return
                                         End Sub

        AddHandler isosurface.ErrorOccurred, Sub(ByVal ctx As SynchronizationContext, ByVal m As String, ByVal ex As Exception)
                                                 ' Only reports the error; this handler does not
                                                 ' start the next ring.
                                                 ctx.Post(Sub()
                                                              OnProcessErrorOccurred(m, ex)
                                                          End Sub, Nothing)
                                             End Sub

        isosurface.GenerateIsosurface(bbox, lastIsoDistance, lastResolution, True)
    End Sub

    ''' <summary>
    ''' Sorts the rings for isosurface generation
    ''' </summary>
    ''' <returns>Queue of rings to generate isosuface, sorted for optimal offset checking of previously generated isosurface meshes</returns>
    Private Function sort(ByVal a As List(Of RingEntity)) As Queue(Of RingEntity)
        ' Rings that have a slot act as reference points for ordering.
        Dim withSlots As New List(Of RingEntity)
        For Each ring As RingEntity In a
            If ring.Ring.Slot IsNot Nothing Then
                withSlots.Add(ring)
            End If
        Next
        'sort the list by distance to the rings with slots, closest first
        If withSlots.Count > 0 Then
            ' Nothing entries sort first. Otherwise each ring is keyed by the smallest distance
            ' from its plane's arbitrary point to any slotted ring's point, and the ring with the
            ' smaller key comes first. Example: a slotted ring at (0,0,0) with X at distance 2 and
            ' Y at 5 puts X before Y. Slotted rings themselves have distance 0 and come first.
            a.Sort(Function(x, y)
                       If x Is Nothing Then
                           If y Is Nothing Then Return 0
                           Return -1
                       Else
                           If y Is Nothing Then Return 1
                       End If
                       Dim c As Point3 = x.Ring.plane.arbitraryPoint
                       Dim d As Point3 = y.Ring.plane.arbitraryPoint
                       Dim cToW As Double = Double.MaxValue
                       Dim dToW As Double = Double.MaxValue
                       For Each w In withSlots
                           Dim b As Point3 = w.Ring.plane.arbitraryPoint
                           'simple proxy for "distance" to the withSlot ring
                           Dim cToB = c.distanceTo(b)
                           Dim dToB = d.distanceTo(b)
                           cToW = Math.Min(cToB, cToW)
                           dToW = Math.Min(dToB, dToW)
                       Next
                       Return cToW.CompareTo(dToW)
                   End Function)
        End If

        ' Without slotted rings the list order is used unchanged.
        Return New Queue(Of RingEntity)(a)
    End Function

    ''' <summary>
    ''' Cancels the mesh generation
    ''' </summary>
    Public Sub CancelMeshGeneration()
        If Not isIsoSurfaceGenerating Then Return

        If cts IsNot Nothing Then
            cts.Cancel()
        End If
        ' Dropping the queue means no further ring is started; a completion that arrives late sees
        ' its cancelled token and returns.
        ringQueue = Nothing
        isIsoSurfaceGenerating = False
        ClearGeneratedMeshes()
        OnProcessCanceled()
    End Sub

End Class
