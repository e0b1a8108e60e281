Imports System.Threading

Public Class IsoSurfaceSegmentMesher2
    ''' <summary>
    ''' Event raised to report on the progress of the model conversion
    ''' </summary>
    ''' <param name="context">The synchronization context.</param>
    ''' <param name="message">A text message indicating what is being done.</param>
    ''' <param name="percent">A number between 0 and 100 indicating the approximate percent completed.</param>
    Public Event Progress(ByVal context As SynchronizationContext, ByVal message As String, ByVal percent As Integer)
    ''' <summary>
    ''' Event raised when an isosurface has been generated
    ''' </summary>
    ''' <param name="context">The synchronization context.</param>
    ''' <param name="isosurface">The generated isosurface.</param>
    Public Event Completed(ByVal context As SynchronizationContext, ByVal isosurface As UU_CAD.CADMesh, ByVal bounding_box As UU_CAD.CADMesh)
    ''' <summary>
    ''' Error event
    ''' </summary>
    ''' <param name="context">The synchronization context.</param>
    ''' <param name="ex">The thrown exception.</param>
    Public Event ErrorOccurred(ByVal context As SynchronizationContext, ByVal message As String, ByVal ex As Exception)

    Private _context As SynchronizationContext
    Private _tokenSource As CancellationTokenSource
    Private _sliceComplThread As Threading.Thread
    Private _voids As IEnumerable(Of AegisMesh)
    Private _meshesWithErrors As List(Of AegisMesh)
    Public ReadOnly Property MeshesWithErrors As List(Of AegisMesh)
        Get
            Return _meshesWithErrors
        End Get
    End Property

#Region "Public Methods"
    ''' <summary>
    ''' Constructor
    ''' </summary>
    Public Sub New(ByVal context As SynchronizationContext, ByVal token_source As CancellationTokenSource, ByVal voids As IEnumerable(Of AegisMesh))
        _context = context
        _tokenSource = token_source
        _voids = voids
        _meshesWithErrors = New List(Of AegisMesh)
    End Sub
    Private _isosurf As UU_CAD.CADMesh
    ''' <summary>
    ''' The isosurface mesh.
    ''' </summary>
    ''' <returns>Returns Nothing if the mesh has not been computed yet, or if it was cancelled.</returns>
    Public ReadOnly Property IsoSurface As UU_CAD.CADMesh
        Get
            Return _isosurf
        End Get
    End Property
    Private _bounding_box As UU_CAD.CADMesh

    ''' <summary>
    ''' The boundingbox mesh
    ''' </summary>
    ''' <returns>Returns Nothing if the mesh has not been computed yet, or if it was cancelled.</returns>
    Public ReadOnly Property BoundingBox As UU_CAD.CADMesh
        Get
            Return _bounding_box
        End Get
    End Property

    ''' <summary>
    ''' Generates an isosurface
    ''' </summary>
    ''' <param name="segments">The segments (the isosurface will be generated around it)</param>
    ''' <param name="isodistance">The size of the isosurface.</param>
    Public Sub GenerateIsosurface(ByVal segments As UUBase.Common.Math.Geometry.LineSegmentsBoundingBox, ByVal isodistance As Double, ByVal voxel_size As Double, ByVal isMetric As Boolean)
        'Copy the reference to the synchrononization context, since the "current"
        'may not exist when the thread actually runs.

        If _tokenSource IsNot Nothing AndAlso _sliceComplThread IsNot Nothing Then
            ' Cancels and waits for the running computation before the result fields are reset, so
            ' the old thread cannot write them afterwards.
            _tokenSource.Cancel()
            _sliceComplThread.Join()
            _tokenSource = Nothing
        End If

        Dim context As SynchronizationContext = SynchronizationContext.Current

        If _tokenSource Is Nothing Then
            _tokenSource = New CancellationTokenSource
        End If
        _isosurf = Nothing
        _bounding_box = Nothing

        ' The lambda reads _tokenSource.Token when the thread runs, not at this line.
        _sliceComplThread = New Threading.Thread(New ThreadStart(Sub() ComputeIsosurface(context, _tokenSource.Token, segments, isodistance, voxel_size, isMetric)))
        _sliceComplThread.Start()
    End Sub
    ''' <summary>
    ''' Generates a thread for isosurf generation
    ''' </summary>
    ''' <param name="segments">The segments (the isosurface will be generated around it)</param>
    ''' <param name="isodistance">The size of the isosurface.</param>
    Public Function IsosurfaceThread(ByVal segments As UUBase.Common.Math.Geometry.LineSegmentsBoundingBox, ByVal isodistance As Double, ByVal voxel_size As Double, ByVal isMetric As Boolean) As Threading.Thread
        'Copy the reference to the synchrononization context, since the "current"
        'may not exist when the thread actually runs.
        If _tokenSource IsNot Nothing AndAlso _sliceComplThread IsNot Nothing Then
            If _tokenSource IsNot Nothing Then
                _tokenSource.Cancel()
            End If
            _sliceComplThread.Join()
            _tokenSource = Nothing
        End If
        Dim context As SynchronizationContext = SynchronizationContext.Current

        If _tokenSource Is Nothing Then
            _tokenSource = New CancellationTokenSource
        End If
        _isosurf = Nothing
        _bounding_box = Nothing

        _sliceComplThread = New Threading.Thread(New ThreadStart(Sub() ComputeIsosurface(context, _tokenSource.Token, segments, isodistance, voxel_size, isMetric)))
        ' The thread is returned unstarted; the caller must start it.
        Return _sliceComplThread
    End Function
    ''' <summary>
    ''' Computes the voxel rock definition and isosurface on a single background thread.
    ''' </summary>
    ''' <param name="ctx">The synchronization context.</param>
    ''' <param name="ct">The cancellation token.</param>
    ''' <param name="segments">The segments created from a laser scan.</param>
    ''' <param name="isodistance">The isodistance from which an isosurface will be computed.</param>
    Private Sub ComputeIsosurface(ByVal ctx As SynchronizationContext, ByVal ct As CancellationToken, ByVal segments As UUBase.Common.Math.Geometry.LineSegmentsBoundingBox, ByVal isodistance As Double, ByVal voxel_size As Double, ByVal isMetric As Boolean)
        ' Without segments or a bounding box, only ErrorOccurred is raised and IsoSurface stays
        ' Nothing.
        If segments Is Nothing OrElse segments.BoundingBox Is Nothing Then
            RaiseEvent ErrorOccurred(_context, My.Resources.UI_Strings.str_Error_No_area_to_isosurface, Nothing)
            _tokenSource = Nothing
            Return
        End If

        'Get bounding box mesh.
        Dim box As UUBase.Common.Math.Geometry.Mesh = UUBase.Common.Math.Geometry.Mesh.CreateBox(segments.BoundingBox.Item1, segments.BoundingBox.Item2)

        'Check if there are voids, if not create a default void to void the segments with.
        If _voids Is Nothing OrElse _voids.Count = 0 Then
            'Create a small mesh far away.
            Dim void_ As New UU_CAD.CADMesh(UUBase.Common.Math.Geometry.Mesh.CreateBox(New UUBase.Common.Math.Geometry.Point3(0.0, 0.0, 0.0), New UUBase.Common.Math.Geometry.Point3(0.5, 0.5, 0.5)), Color.AliceBlue)
            ' This placeholder replaces _voids, so later runs on this instance reuse it.
            _voids = New List(Of AegisMesh)({New AegisMesh(void_, My.Resources.UI_Strings.str_Void_Mesh, AegisMesh.MeshType.Unspecified)})
        End If

        'Transform voids into coordinate system of transformed box.
        Dim voids_transformed As List(Of AegisMesh) = AegisMesh.TransformMeshCollection(_voids, segments.TransformationMatrix)

        ' Beyond the inner Try, OperationCanceledException ends the run silently; any other
        ' exception raises ErrorOccurred.
        Try
            Dim vrd As UUBase.FragmentationCalculation.VoxelRockDefinition
            Dim voxels() As Single = Nothing
            Try
                Dim voxel_res As Double = voxel_size

                'Raise event to report progress.
                vrd = New UUBase.FragmentationCalculation.VoxelRockDefinition(voxel_res, segments.TransformedBox, isodistance + voxel_res, voids_transformed, New List(Of UUBase.Common.Math.Geometry.Mesh)({box}))
                ' Events are raised on this worker thread, and on pool threads during the parallel
                ' loop, with the context from the constructor. Handlers must post through it to
                ' reach the UI.
                RaiseEvent Progress(_context, My.Resources.UI_Strings.str_Computing_voxel_rock_definition, 2)
                ' VB "/" yields a Double, so the percent is rounded when passed as Integer. With
                ' YRes 4, the first slice reports 4 and the last reports 10.
                AddHandler vrd.SliceComputed, Sub(slice)
                                                  'Compute an integer percent between 2 and 10.
                                                  RaiseEvent Progress(_context, My.Resources.UI_Strings.str_Computing_voxel_rock_definition, 2 + 8 * (slice + 1) / vrd.YRes)
                                              End Sub
                vrd.compute(ct)
                RaiseEvent Progress(_context, My.Resources.UI_Strings.str_Allocating_Memory, 10)

                'Allocate memory for the distance fields.
                voxels = New Single(vrd.XRes * vrd.YRes * vrd.ZRes - 1) {}
            Catch ex As OutOfMemoryException
                ' The second format argument is 1 in millimetres, or that value converted to
                ' inches and rounded when not metric.
                Dim RNTN As Double = 1
                If Not isMetric Then
                    Dim lenCon As New UUBase.Common.Math.Units.LengthConverter(UUBase.Common.Math.Units.Length.Unit.Milimeter, UUBase.Common.Math.Units.Length.Unit.Inch)
                    RNTN = UUBase.Common.Math.Rounding.GetRoundingToNearestOne.Round(lenCon.ConvertFromBase(RNTN))
                End If

                RaiseEvent ErrorOccurred(_context, String.Format(My.Resources.UI_Strings.str_The_mesh_resolution_is_too_small1, voxel_size, RNTN), ex)
                _tokenSource = Nothing
                Return
            Catch ex As OperationCanceledException
                'The thread was killed by a cancel request.
                _tokenSource = Nothing
                Return
            Catch ex As Exception
                RaiseEvent ErrorOccurred(_context, ex.Message, ex)
                _tokenSource = Nothing
                Return
            End Try

            Dim segments_arr() As UUBase.Common.Math.Geometry.LineSegment = segments.TransformedSegments.ToArray()
            Dim segments_nvoxels_void As Integer = 0
            Dim segments_nvoxels_rock As Integer = 0

            Dim lck As New Object

            Dim ysteps_done As Integer = 0

            ' Uses about two thirds of the cores, rounded up: 8 gives 6, 4 gives 3, and 1 gives 1.
            Dim NumProcessors As Integer = Convert.ToInt32(Math.Ceiling(Environment.ProcessorCount * 2 / 3))
            Dim ops As New ParallelOptions() With {.MaxDegreeOfParallelism = NumProcessors}

            ' Each iteration writes only the indices of its own y, so voxels needs no lock. Only
            ' the counters and progress go under lck.
            Parallel.For(0, vrd.YRes, ops, CType(Sub(y As Integer)
                                                     Dim s_void As Integer = 0
                                                     Dim s_rock As Integer = 0

                                                     ' Slice value 0 is treated as outside, 1 as void and
                                                     ' any other value as rock. Only the last two get a
                                                     ' real distance.
                                                     Dim slice As Short(,) = vrd.unpackSlice(y)
                                                     For x = 0 To vrd.XRes - 1
                                                         ' A cancelled slice returns with partial data. The
                                                         ' check after the loop keeps that data from being
                                                         ' meshed.
                                                         If (ct.IsCancellationRequested) Then
                                                             Return 'Quick exit.
                                                         End If
                                                         For z = 0 To vrd.ZRes - 1
                                                             If (slice(x, z) = 0) Then
                                                                 'This array has no voids, so set the distance to the isodistance far away from the segments (outside).
                                                                 voxels(x + y * vrd.XRes + z * vrd.XRes * vrd.YRes) = -2 * isodistance
                                                                 Continue For 'Go to the next z value.
                                                             End If

                                                             ' With no segments, d stays infinite and the voxel
                                                             ' gets negative infinity, which counts as outside.
                                                             Dim d As Double = Double.PositiveInfinity
                                                             Dim p As New UUBase.Common.Math.Geometry.Point3(vrd.X0 + x * vrd.Delta, vrd.Y0 + y * vrd.Delta, vrd.Z0 + z * vrd.Delta)
                                                             For Each seg In segments_arr
                                                                 d = Math.Min(d, UUBase.Common.Math.Geometry.LineSegment.distance(seg, p))
                                                             Next seg

                                                             ' The field is positive inside the isodistance and
                                                             ' negative outside, so meshing at level 0.0 below
                                                             ' yields the surface. With isodistance 5, d = 3
                                                             ' gives +2 and d = 8 gives -3.
                                                             voxels(x + y * vrd.XRes + z * vrd.XRes * vrd.YRes) = isodistance - d
                                                             If (d < isodistance) Then
                                                                 'This point was within the distance concerned.
                                                                 If (slice(x, z) = 1) Then
                                                                     'Within void.
                                                                     s_void += 1
                                                                 Else
                                                                     'In rock.
                                                                     s_rock += 1
                                                                 End If
                                                             End If
                                                         Next z
                                                     Next x

                                                     'Partial result.
                                                     SyncLock lck
                                                         segments_nvoxels_void += s_void
                                                         segments_nvoxels_rock += s_rock
                                                         ysteps_done += 1
                                                         'Compute an integer percent between 10 and 80.
                                                         RaiseEvent Progress(_context, My.Resources.UI_Strings.str_Computing_Distance_Field, 10 + 70 * ysteps_done / vrd.YRes)
                                                     End SyncLock
                                                 End Sub, Action(Of Integer)))
            ' Parallel.For completes normally when bodies return early. This throw sends
            ' cancellation to the outer Catch, so Completed is not raised.
            ct.ThrowIfCancellationRequested()

            Dim corner0 As New UUBase.Common.Math.Geometry.Point3(vrd.X0, vrd.Y0, vrd.Z0)
            Dim mesher As New UUBase.Common.Math.Geometry.Mesher(corner0, vrd.Delta * UUBase.Common.Math.Geometry.Vector3.East,
                                                                 vrd.Delta * UUBase.Common.Math.Geometry.Vector3.North, vrd.Delta * UUBase.Common.Math.Geometry.Vector3.Up,
                                                                 vrd.XRes, vrd.YRes, vrd.ZRes, voxels)
            ' Maps a ratio from 0 to 1 onto 80 to 100.
            AddHandler mesher.Progress, Sub(ratio) RaiseEvent Progress(_context, My.Resources.UI_Strings.str_Computing_Break_Mesh, 80 + 20 * ratio)
            Dim msh As UU_CAD.CADMesh
            ' The mesh is built in the transformed frame and mapped back to scan coordinates.
            msh = New UU_CAD.CADMesh(mesher.Mesh(0.0, ct), Color.Orange).transform(segments.InverseTransformationMatrix)
            _isosurf = msh
            _bounding_box = New UU_CAD.CADMesh(box, Color.Blue)

            Dim mshWE As UUBase.Common.Math.Geometry.Mesh
            ' Only error meshes that are AegisMesh are kept. The list is cleared here, so it
            ' holds only this run's meshes.
            _meshesWithErrors.Clear()
            For Each mshWE In vrd.ErrorMeshes
                Dim aegMesh = TryCast(mshWE, AegisMesh)
                If Not aegMesh Is Nothing Then
                    _meshesWithErrors.Add(aegMesh.transform(segments.InverseTransformationMatrix))
                End If
            Next

            'Raise event with results.
            RaiseEvent Completed(_context, _isosurf, _bounding_box)

        Catch ex As OperationCanceledException
            'The thread was killed by a cancel request.
            _tokenSource = Nothing
        Catch ex As Exception
            RaiseEvent ErrorOccurred(_context, ex.Message, ex)
            _tokenSource = Nothing
        End Try
    End Sub
#End Region

End Class
