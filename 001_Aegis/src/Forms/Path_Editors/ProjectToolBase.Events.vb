' A BackgroundWorker that samples a polyline into points and moves each point onto a set of meshes
' along a chosen direction, running the work in parallel. OnDoWork unpacks its tuple argument into
' fields, and ProjectPointsToVector then reads those fields to sample the line and run
' ProjectPoint on each sample. Afterwards it sorts the results back into sampled order and returns
' them as e.Result. A sample that hits no mesh keeps its original position. Progress is reported
' as a percentage, and a cancelled run leaves the result Nothing.
Imports UUBase.Common.Math.Geometry
Imports System.ComponentModel


Namespace Forms.Path_Editors
''' <summary>
''' Converts points in a Line3 to Point3's that are projected to a Mesh
''' </summary>
''' <remarks></remarks>
Public Class ProjectPointsToMeshBackgroundWorker
    Inherits BackgroundWorker

    ''' <summary>
    ''' These fields are filled in OnDoWork before ProjectPointsToVector runs, and the parallel loop
    ''' only reads them.
    ''' </summary>
    Private _sampleDistance As Double
    Private _minimumDepth As Double
    Private _maximumDepth As Double
    Private _searchDistance As Double
    Private _line3 As IList(Of Point3)
    Private _datasources As IEnumerable(Of Mesh)

    Private _projectToWorldVector As VectorDirection
    Private _elevationAngle As Double
    ''' <summary>
    ''' Projects each point by the projection direction to the mesh
    ''' If the projected point does not hit the mesh
    ''' the original point is kept in the collection of Point3 that is returned
    ''' </summary>
    ''' <param name="args"></param>
    ''' <remarks></remarks>
    Private Function ProjectPointsToVector(ByVal args As System. _
    ComponentModel.DoWorkEventArgs) As List(Of Point3)
        Dim ptsMesh As Polyline = New Polyline(Me._line3)
        ' Each sample is paired with its index so that the original order can be restored after
        ' the parallel loop finishes in any order.
        Dim pts = ptsMesh.DiscretizeLineIntoPoints(Me._sampleDistance, Me._minimumDepth, Me._maximumDepth). _
        Select(Function(point3, i) New Tuple(Of Integer, Point3)(i, point3))

        ' Count forces the lazy sampling to run, and a line that yields no samples ends with a
        ' Nothing result.
        If pts Is Nothing OrElse pts.Count = 0 Then Return Nothing

        Dim projectedPoints As New List(Of Tuple(Of Integer, Point3))
        ' Throttle the number of processors we will be using
        ' to two-thirds.
        Dim numProc As Integer = _
            Convert.ToInt32(Math.Ceiling(Environment.ProcessorCount * 2 / 3))
        ' With 4 processors, numProc is Ceiling(8 / 3) = 3, so at most three projections run at
        ' once.
        Dim options As New System.Threading.Tasks.ParallelOptions()
        options.MaxDegreeOfParallelism = numProc
        Dim lockObj As Object = New Object
        System.Threading.Tasks.Parallel.ForEach(pts, options,
                                                Sub(pointTuple As Tuple(Of Integer, Point3))
                                                    Dim projectionDir As Vector3
                                                    ' Custom tilts Up by the negated elevation angle
                                                    ' about North; other values map straight to a fixed
                                                    ' vector.
                                                    If Me._projectToWorldVector = VectorDirection.Custom Then
                                                        projectionDir = Vector3.Up.Rotate(UUBase.Common.Math.Angles.Degrees2Radians(Me._elevationAngle * -1), Vector3.North)
                                                    Else
                                                        projectionDir = Vector3.MapDirectionStringToVector(Me._projectToWorldVector)
                                                    End If
                                                    If Not CancellationPending Then

                                                        Dim point As Tuple(Of Integer, Point3) = ProjectPoint(pointTuple, projectionDir)

                                                        ' The percentage uses the count stored before this
                                                        ' point is added, so 50 of 200 stored reports 25.
                                                        Me.ReportProgress(CInt(projectedPoints.Count * 100 / pts.Count))
                                                        SyncLock lockObj
                                                            projectedPoints.Add(point)
                                                        End SyncLock
                                                    Else
                                                        args.Cancel = True
                                                    End If
                                                End Sub)
        If CancellationPending OrElse projectedPoints.Any = False Then Return Nothing

        ' Sorting on the saved index puts the points back in sampled order.
        projectedPoints.Sort(Function(pair1, pair2) pair1.Item1.CompareTo(pair2.Item1))
        Return projectedPoints.Select(Function(tuple, i) tuple.Item2).ToList

    End Function
    Private Function ProjectPoint(ByVal pointTuple As Tuple(Of Integer, Point3), ByVal projectionDirection As Vector3) As Tuple(Of Integer, Point3)
        Dim point As Point3 = Mesh.FindIntersectionWith(_datasources, pointTuple.Item2, projectionDirection, Me._searchDistance)
        ' When no intersection is found within the search distance, the unprojected sample is
        ' kept.
        Return New Tuple(Of Integer, Point3)(pointTuple.Item1, If(point, pointTuple.Item2))
    End Function

    Protected Overrides Sub OnDoWork(ByVal e As System.ComponentModel.DoWorkEventArgs)
        MyBase.OnDoWork(e)
        ' This must be set before any ReportProgress call, because BackgroundWorker throws
        ' otherwise.
        Me.WorkerReportsProgress = True
        ' The argument must be exactly this tuple, or DirectCast throws. Item3 is the search
        ' distance and Item4 the minimum depth, and the meshes sit in Rest.
        Dim args = DirectCast(e.Argument, Tuple(Of IList(Of Point3), Double, Double, Double, Double, VectorDirection, Double, Tuple(Of IEnumerable(Of Mesh))))

        'discretize points, project them
        Me._line3 = args.Item1
        Me._sampleDistance = args.Item2
        Me._searchDistance = args.Item3
        Me._minimumDepth = args.Item4

        Me._maximumDepth = args.Item5
        Me._projectToWorldVector = args.Item6
        Me._elevationAngle = args.Item7
        Me._datasources = args.Rest.Item1
        Dim ilst = ProjectPointsToVector(e)
        e.Result = ilst
    End Sub

End Class
End Namespace
