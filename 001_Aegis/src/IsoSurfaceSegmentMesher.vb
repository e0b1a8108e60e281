' Builds a surface around a set of line segments on a dedicated worker thread and reports back
' through the Progress, Completed and ErrorOccurred events. GenerateIsosurface cancels and joins
' any previous run, then starts computeParallelSections. That method builds a voxel rock
' definition, fills a signed distance array one Y slice at a time in parallel, and meshes its zero
' level with marching cubes. The token source is shared state: each failure or cancellation path
' sets it to Nothing so the next call creates a new one. Meshes flagged by the voxel definition
' collect in _void_errors across runs.
Imports System.Threading

Imports UU_CAD
Imports UUBase.Common.Math

Imports CalteNor
Imports UUBase
Imports UUBase.Common.Math.Geometry.Operations.Intersections.LineSegmentLineSegment
Imports UUBase.FragmentationCalculation

''' <summary>
''' Computes an isosurface around line segments on a background thread.
''' A voxel-based rock definition is built, the distance field is computed in parallel
''' and the resulting surface is meshed with marching cubes.
''' </summary>
Public Class IsoSurfaceSegmentMesher
    ''' <summary>
    ''' Passed to every event this class raises; the events themselves are raised on the worker or
    ''' thread-pool threads, not on this context.
    ''' </summary>
    Private _sync_context As SynchronizationContext
    ''' <summary>
    ''' Replaced when it is Nothing or already cancelled; the worker sets it to Nothing whenever it
    ''' stops on an error or a cancellation.
    ''' </summary>
    Private _cancellationTokenSource As CancellationTokenSource
    Private _calculation_thread As Thread
    ''' <summary>
    ''' If this is Nothing or empty when a run starts, it is replaced by a one-box placeholder,
    ''' which then stays in place for later runs.
    ''' </summary>
    Private _voids As IEnumerable(Of AegisMesh)
    ''' <summary>
    ''' Receives error meshes transformed back by the inverse matrix; it is never cleared, so
    ''' entries from successive runs accumulate.
    ''' </summary>
    Private _void_errors As List(Of AegisMesh)

    ''' <summary>
    ''' [optional] Occurs to report a progress
    ''' </summary>
    ''' <param name="context">Thread context</param>
    ''' <param name="message">Progress message</param>
    ''' <param name="percent">Percentage completed</param>
    Public Event Progress(context As SynchronizationContext, message As String, percent As Integer)

    ''' <summary>
    ''' Raised when the isosuface is completed
    ''' </summary>
    ''' <param name="context">Thread context</param>
    ''' <param name="isosurface">Resulting isosurface</param>
    ''' <param name="bounding_box">Bounding box of the isosurface</param>
    Public Event Completed(context As SynchronizationContext, isosurface As CADMesh, bounding_box As CADMesh)

    ''' <summary>
    ''' Error while performing the computation
    ''' </summary>
    ''' <param name="context">Thread context</param>
    ''' <param name="message">Error message for the user</param>
    ''' <param name="ex">Actual error</param>
    Public Event ErrorOccurred(context As SynchronizationContext, message As String, ex As Exception)

    ''' <summary>
    ''' Meshes with errors
    ''' </summary>
    ''' <returns>The same meshes but with errors</returns>
    Public ReadOnly Property MeshesWithErrors As List(Of AegisMesh)
        Get
            ' Returns the live list, which the worker thread appends to just before it raises
            ' Completed.
            Return _void_errors
        End Get
    End Property


    ''' <summary>
    ''' Initialize a new instance of the class
    ''' </summary>
    ''' <param name="context">Event context for the calling thread</param>
    ''' <param name="token_source">A token source to cancel the operations</param>
    ''' <param name="voids">A collection of tunnel voids</param>
    Public Sub New(context As SynchronizationContext, token_source As CancellationTokenSource, voids As IEnumerable(Of AegisMesh))
        _sync_context = context
        _cancellationTokenSource = token_source
        _voids = voids
        _void_errors = New List(Of AegisMesh)
    End Sub

    ''' <summary>
    ''' Generate an isosurface
    ''' </summary>
    ''' <param name="segments">Drive segmens</param>
    ''' <param name="isodistance">Distance between segments regarded as a surface</param>
    ''' <param name="voxel_size">Size/Resolution of the grid where the space shall be defined</param>
    ''' <param name="isMetric">Whether messages use metric units</param>
    Public Sub GenerateIsosurface(segments As Geometry.LineSegmentsBoundingBox, isodistance As Double, voxel_size As Double, isMetric As Boolean)
        ' Cancels the previous run and blocks until its thread exits; if the worker already set
        ' the source to Nothing, the join is skipped.
        If _cancellationTokenSource IsNot Nothing AndAlso _calculation_thread IsNot Nothing Then
            _cancellationTokenSource?.Cancel()
            _calculation_thread.Join()
        End If

        ' Store values
        Dim context = SynchronizationContext.Current
        ' A cancelled source cannot be reset, so a fresh one is made; otherwise the caller's
        ' source is reused, so cancelling it from outside also stops this run.
        If _cancellationTokenSource Is Nothing OrElse _cancellationTokenSource.IsCancellationRequested Then
            _cancellationTokenSource = New CancellationTokenSource
        End If

        ' Compute
        _calculation_thread = New Thread(Sub() computeParallelSections(context, _cancellationTokenSource.Token, segments, isodistance, voxel_size, isMetric))
        _calculation_thread.Start()
    End Sub


    ''' <summary>
    ''' Progress bands are 2–10 for the voxel definition, 10 at allocation, 10–80 for the distance
    ''' field and 80–100 for meshing.
    ''' </summary>
    Private Sub computeParallelSections(context As SynchronizationContext, token As CancellationToken, segments As Geometry.LineSegmentsBoundingBox, isodistance As Double, voxel_size As Double, isMetric As Boolean)
        ' Test null calls
        If segments?.BoundingBox Is Nothing Then
            RaiseEvent ErrorOccurred(_sync_context, My.Resources.UI_Strings.str_Error_No_area_to_isosurface, Nothing)
            _cancellationTokenSource = Nothing
            Return
        End If

        ' Built from the bounding box corners; it serves as the voxel definition's boundary and is
        ' also returned as the bounding mesh.
        Dim boundary_mesh As Geometry.Mesh = Geometry.Mesh.CreateBox(segments.BoundingBox.Item1, segments.BoundingBox.Item2)

        Dim void_meshes As List(Of AegisMesh) = Nothing
        ' The placeholder box runs from the origin to 0.5 on each axis, so the voxel definition
        ' always receives at least one void mesh.
        If _voids Is Nothing OrElse _voids.Count = 0 Then
            Dim solid = New CADMesh(Geometry.Mesh.CreateBox(New Geometry.Point3(0, 0, 0), New Geometry.Point3(0.5, 0.5, 0.5)), System.Drawing.Color.AliceBlue)
            _voids = New List(Of AegisMesh)({New AegisMesh(solid, My.Resources.UI_Strings.str_Void_Mesh, AegisMesh.MeshType.Unspecified)})
        End If
        void_meshes = AegisMesh.TransformMeshCollection(_voids, segments.TransformationMatrix)

        ' Create Voxel-based definition of the rock
        Try
            Dim voxel_rock_definition As VoxelRockDefinition
            Dim strain As Single() = Nothing
            Try
                ' The margin argument is isodistance plus one voxel, e.g. 3 + 0.5 = 3.5.
                voxel_rock_definition = New VoxelRockDefinition(voxel_size, segments.TransformedBox, isodistance + voxel_size, void_meshes, New List(Of Geometry.Mesh) From {boundary_mesh})
                RaiseEvent Progress(_sync_context, My.Resources.UI_Strings.str_Computing_voxel_rock_definition, 2)
                ' Maps slices onto 2–10 percent; with YRes 40, slice 19 gives 2 + 8 * 20 / 40 = 6.
                AddHandler voxel_rock_definition.SliceComputed, Sub(slice) RaiseEvent Progress(_sync_context, My.Resources.UI_Strings.str_Computing_voxel_rock_definition, CInt(2 + 8 * (slice + 1) / voxel_rock_definition.YRes))
                voxel_rock_definition.compute(token)
                RaiseEvent Progress(_sync_context, My.Resources.UI_Strings.str_Allocating_Memory, 10)
                ' One float per voxel; a grid of 100 by 100 by 100 needs 1,000,000 entries, which
                ' is where OutOfMemoryException is caught below.
                ReDim strain(voxel_rock_definition.XRes * voxel_rock_definition.YRes * voxel_rock_definition.ZRes - 1)
            Catch ex As OutOfMemoryException
                ' The suggested minimum resolution is 1 meter; for non-metric output it is
                ' converted to feet and rounded, about 3.28 becoming 3.
                Dim min_size = 1.0
                If Not isMetric Then
                    Dim converter = New Units.LengthConverter(Units.Length.Unit.Meter, Units.Length.Unit.Foot)
                    min_size = Rounding.GetRoundingToNearestOne().Round(converter.ConvertFromBase(min_size))
                End If
                RaiseEvent ErrorOccurred(_sync_context, String.Format(My.Resources.UI_Strings.str_The_mesh_resolution_is_too_small1, voxel_size, min_size), ex)
                _cancellationTokenSource = Nothing
                Return
            Catch ex As OperationCanceledException
                _cancellationTokenSource = Nothing
                Return
            Catch ex As Exception
                RaiseEvent ErrorOccurred(_sync_context, ex.Message, ex)
                _cancellationTokenSource = Nothing
                Return
            End Try

            Dim test_segments = segments.TransformedSegments.ToArray
            Dim _void_elements = 0
            Dim _soil_elements = 0
            Dim _computation_lock = New Object
            Dim _computed_slices = 0
            ' One iteration per Y slice, with parallelism capped at two thirds of the processors
            ' rounded up, e.g. 8 cores give Ceiling(5.33) = 6.
            Parallel.For(0, voxel_rock_definition.YRes, New ParallelOptions() With {.MaxDegreeOfParallelism = System.Convert.ToInt32(Math.Ceiling(Environment.ProcessorCount * 2 / 3.0))},
                         Sub(voxel_column)
                             Dim void_elements = 0
                             Dim soil_elements = 0
                             ' The slice is indexed (x, z); a value of 0 gets a fixed negative
                             ' value, 1 counts as void and any other value counts as soil.
                             Dim voxel_column_definition = voxel_rock_definition.unpackSlice(voxel_column)
                             Dim i = voxel_rock_definition.XRes - 1
                             For j As Integer = 0 To i
                                 ' Returning leaves only this slice unfinished; the
                                 ' ThrowIfCancellationRequested after the loop turns the
                                 ' cancellation into an exception.
                                 If token.IsCancellationRequested Then
                                     Return
                                 End If
                                 Dim k1 = voxel_rock_definition.ZRes - 1
                                 For k As Integer = 0 To k1
                                     If voxel_column_definition(j, k) = 0 Then
                                         ' Index layout is x fastest, then y, then z: with XRes 10
                                         ' and YRes 20, (3, 2, 1) maps to 3 + 20 + 200 = 223. Each
                                         ' slice writes to disjoint indices, so no lock is needed.
                                         ' -2 * isodistance keeps these voxels below the zero
                                         ' level.
                                         strain(j + voxel_column * voxel_rock_definition.XRes + k * voxel_rock_definition.XRes * voxel_rock_definition.YRes) = CSng(-2 * isodistance)
                                     Else
                                         ' Takes the minimum distance over every segment; with no
                                         ' segments it stays infinite and the stored value becomes
                                         ' negative infinity.
                                         Dim dist = Double.PositiveInfinity
                                         Dim p = New Geometry.Point3(voxel_rock_definition.X0 + j * voxel_rock_definition.Delta, voxel_rock_definition.Y0 + voxel_column * voxel_rock_definition.Delta, voxel_rock_definition.Z0 + k * voxel_rock_definition.Delta)
                                         For Each s In test_segments
                                             dist = Math.Min(dist, Geometry.LineSegment.distance(s, p))
                                         Next
                                         ' Positive inside the isodistance and zero exactly on it:
                                         ' with isodistance 3, a distance of 1 stores 2 and a
                                         ' distance of 5 stores -2.
                                         strain(j + voxel_column * voxel_rock_definition.XRes + k * voxel_rock_definition.XRes * voxel_rock_definition.YRes) = CSng(isodistance - dist)
                                         If dist < isodistance Then
                                             If voxel_column_definition(j, k) = 1 Then
                                                 void_elements += 1
                                             Else
                                                 soil_elements += 1
                                             End If
                                         End If
                                     End If
                                 Next
                             Next
                             ' Merges the per-slice counts and advances the shared slice counter;
                             ' raising Progress inside the lock serialises handlers and keeps
                             ' percentages non-decreasing.
                             SyncLock _computation_lock
                                 _void_elements += void_elements
                                 _soil_elements += soil_elements
                                 _computed_slices += 1
                                 RaiseEvent Progress(_sync_context, My.Resources.UI_Strings.str_Computing_Distance_Field, CInt(10 + 70 * _computed_slices / voxel_rock_definition.YRes))
                             End SyncLock
                         End Sub)

            ' Ensures a cancelled run reaches the OperationCanceledException handler instead of
            ' meshing a partly filled array.
            token.ThrowIfCancellationRequested()

            ' Compute Marching Cubes and report progress
            Dim origin = New Geometry.Point3(voxel_rock_definition.X0, voxel_rock_definition.Y0, voxel_rock_definition.Z0)
            ' The axes East, North and Up, scaled by Delta, match the x, y, z index layout of
            ' strain and the voxel origin.
            Dim mesher = New Geometry.Mesher(origin, voxel_rock_definition.Delta * Geometry.Vector3.East, voxel_rock_definition.Delta * Geometry.Vector3.North, voxel_rock_definition.Delta * Geometry.Vector3.Up, voxel_rock_definition.XRes, voxel_rock_definition.YRes, voxel_rock_definition.ZRes, strain)
            AddHandler mesher.Progress, Sub(ratio) RaiseEvent Progress(_sync_context, My.Resources.UI_Strings.str_Computing_Break_Mesh, CInt(80 + 20 * ratio))
            ' Iso level 0 is the surface where the distance equals isodistance, given the sign
            ' convention above.
            Dim mesh = New CADMesh(mesher.Mesh(0.0F, token), Drawing.Color.Orange)
            ' Maps the mesh from the transformed frame back to the segments' original coordinates.
            mesh = mesh.transform(segments.InverseTransformationMatrix)

            Dim bounding_mesh = New CADMesh(boundary_mesh, Drawing.Color.Blue)

            For Each mesh_with_error In voxel_rock_definition.ErrorMeshes
                ' Entries that are not AegisMesh are skipped.
                Dim am = TryCast(mesh_with_error, AegisMesh)
                If am IsNot Nothing Then
                    _void_errors.Add(am.transform(segments.InverseTransformationMatrix))
                End If
            Next

            ' Raised on the worker thread; on success the token source is kept, so the next call
            ' cancels it, joins the finished thread and then makes a new source.
            RaiseEvent Completed(_sync_context, mesh, bounding_mesh)
        Catch ex As OperationCanceledException
            _cancellationTokenSource = Nothing
        Catch ex As Exception
            RaiseEvent ErrorOccurred(_sync_context, ex.Message, ex)
            _cancellationTokenSource = Nothing
        End Try
    End Sub

End Class
