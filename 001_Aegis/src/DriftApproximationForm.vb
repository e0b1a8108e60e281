' Builds a gray voxel approximation of the project's void meshes and previews it live in the
' project, either over their whole extent or clipped to a box around a chosen mesh or polyline.
' Bound properties route every parameter edit into setOKButtonEnable, which cancels and joins any
' running worker thread, removes the previous preview and starts a new worker that fills a
' BooleanGrid and meshes it. The worker reaches the controls only through the captured UI
' SynchronizationContext, and its final post adds the result to the project and enables OK. OK
' stores the parameters in the global string map for the next opening and keeps the preview; any
' other close removes it.
Imports System.ComponentModel
Imports System.Globalization
Imports System.Runtime.CompilerServices
Imports System.Threading
Imports Aegis.Extensions
Imports UU_CAD
Imports UUBase.Common.Math.Geometry

''' <summary>
''' The form is also the data source for its own numeric controls, so each property setter both
''' stores a value and may start a recomputation.
''' </summary>
Public Class DriftApproximationForm
    Implements INotifyPropertyChanged

    ' Private members
    Private approximationMesh As AegisMesh = Nothing
    ''' <summary>
    ''' The worker of the latest run; setOKButtonEnable joins it after cancelling, so only one run
    ''' computes at a time.
    ''' </summary>
    Private meshApproximationThread As System.Threading.Thread = Nothing
    ''' <summary>
    ''' Stays False until okButton's EnabledChanged first fires, which the constructor triggers
    ''' last; until then setOKButtonEnable returns at once, so the property and radio-button changes
    ''' made while the form is set up start no computation.
    ''' </summary>
    Private driftApproximationBound As Boolean = False
    ''' <summary>
    ''' Non-null while a run is in flight; the worker's last post or catch blocks reset it to
    ''' Nothing, and setOKButtonEnable, the Else branch and FormClosing cancel through it.
    ''' </summary>
    Private aegisCancellationTokenSource As System.Threading.CancellationTokenSource = Nothing
    ''' <summary>
    ''' Captured in the constructor on the UI thread, so every Post from the worker thread runs its
    ''' lambda on the thread that owns the controls.
    ''' </summary>
    Private uiSynchronizationContext As SynchronizationContext = Nothing
    ''' <summary>
    ''' Set only by okButton_Click after the name check passes; FormClosing reads it to choose
    ''' between keeping and removing the preview.
    ''' </summary>
    Private okButtonAlreadyPressed As Boolean = False
    Private mRecursiveDataBindingController As CalteNor.Common.Databinding.RecursiveDataBindingController

    ' Constants for global string map
    Private Const DRIFT_APPROXIMATION_ABOVE As String = "DRIFT_APPROXIMATION_ABOVE"
    Private Const DRIFT_APPROXIMATION_BELOW As String = "DRIFT_APPROXIMATION_BELOW"
    Private Const DRIFT_APPROXIMATION_HORIZONTAL As String = "DRIFT_APPROXIMATION_HORIZONTAL"
    Private Const DRIFT_APPROXIMATION_RESOLUTION As String = "DRIFT_APPROXIMATION_RESOLUTION"
    Private Const DRIFT_APPROXIMATION_ITERATIONS As String = "DRIFT_APPROXIMATION_ITERATIONS"
    Private Const DRIFT_APPROXIMATION_ENTIRE_MINE As String = "DRIFT_APPROXIMATION_ENTIRE_MINE"

    ''' <summary>Approximates the drifts as a mesh (whole mine or around a mesh/path); the last parameters come back from the string map (OK saves them).</summary>
    Public Sub New(globalSettings As GlobalSettings)
        MyBase.New(globalSettings)
        InitializeComponent()
        ' Must run on the UI thread, which is where the constructor runs, for the worker's posts
        ' to reach the controls.
        uiSynchronizationContext = SynchronizationContext.Current
        Dim map = globalSettings.StringMap
        ' A missing key or a value that does not parse as an invariant-culture number yields the
        ' fallback, so a first opening gets margins 0, resolution 1 and one iteration.
        Dim read = Function(key As String, fallback As Double) As Double
                       Dim v As Double
                       If map.ContainsKey(key) AndAlso Double.TryParse(map(key), NumberStyles.Float, CultureInfo.InvariantCulture, v) Then Return v
                       Return fallback
                   End Function
        mMarginAbove = read(DRIFT_APPROXIMATION_ABOVE, 0.0)
        mMarginBelow = read(DRIFT_APPROXIMATION_BELOW, 0.0)
        mHorizontalMargin = read(DRIFT_APPROXIMATION_HORIZONTAL, 0.0)
        mResolution = read(DRIFT_APPROXIMATION_RESOLUTION, 1.0)
        ' Iterations are stored as text and parsed as a Double, so "3" reads as 3.0 and CInt gives
        ' 3.
        mIterations = CInt(read(DRIFT_APPROXIMATION_ITERATIONS, 1))
        ' OK writes Boolean.ToString, which is "True" or "False", so only a stored "True" selects
        ' the entire-mine mode.
        mEntireMine = map.ContainsKey(DRIFT_APPROXIMATION_ENTIRE_MINE) AndAlso map(DRIFT_APPROXIMATION_ENTIRE_MINE) = Boolean.TrueString
        ' With DataSourceUpdateMode.OnPropertyChanged each edit in a textbox goes straight into
        ' the matching property setter, and every changed value restarts the approximation.
        aboveUnitNumericDisplayTextbox.DataBindings.Add("Value", Me, MARGIN_ABOVE_PROPERTY_IDENTIFIER, False, DataSourceUpdateMode.OnPropertyChanged)
        belowUnitNumericDisplayTextbox.DataBindings.Add("Value", Me, MARGIN_BELOW_PROPERTY_IDENTIFIER, False, DataSourceUpdateMode.OnPropertyChanged)
        horizontalUnitNumericDisplayTextbox.DataBindings.Add("Value", Me, HORIZONTAL_MARGIN_PROPERTY_IDENTIFIER, False, DataSourceUpdateMode.OnPropertyChanged)
        resolutionUnitNumericDisplayTextbox.DataBindings.Add("Value", Me, RESOLUTION_PROPERTY_IDENTIFIER, False, DataSourceUpdateMode.OnPropertyChanged)
        iterationsIntegerTextBox.DataBindings.Add(NameOf(iterationsIntegerTextBox.IntegerValue), Me, ITERATIONS_PROPERTY_IDENTIFIER, False, DataSourceUpdateMode.OnPropertyChanged)
        ' The combos offer every mesh and path of the active project; the void meshes used for
        ' voxelising are fetched separately by the worker.
        meshSandComboControl.Meshes = New AegisMeshList(globalSettings.ActiveProject.CADMeshes.OfType(Of AegisMesh)())
        polylineSandComboControl.Polylines = globalSettings.ActiveProject.CADPaths.OfType(Of AegisPath)().ToList()
        ' These assignments fire CheckedChanged and so the EntireMine setter, but
        ' setOKButtonEnable still returns early because the flag is not yet set.
        entireMineRadioButton.Checked = mEntireMine
        aroundObjectRadioButton.Checked = Not mEntireMine
        AddHandler okButton.EnabledChanged, AddressOf okButton_EnabledChanged
        AddHandler FormClosing, AddressOf DriftApproximationForm_FormClosing
        ' OK waits for an approximation; turning it off ends the set-up, and a change of the
        ' parameters from now on computes one.
        okButton.Enabled = False
    End Sub

    ' Private members for Drift Approximation
    Public Const ENTIRE_MINE_PROPERTY_IDENTIFIER = "EntireMine"
    Private mEntireMine As Boolean
    Public Const MESH_NAME_PROPERTY_IDENTIFIER = "MeshName"
    Private mMeshName As String
    Public Const MESH_PROPERTY_IDENTIFIER = "Mesh"
    Private mMesh As AegisMesh
    Public Const POLYLINE_PROPERTY_IDENTIFIER = "Polyline"
    Private mPolyline As AegisPath
    Public Const MARGIN_ABOVE_PROPERTY_IDENTIFIER = "MarginAbove"
    Private mMarginAbove As Double
    Public Const MARGIN_BELOW_PROPERTY_IDENTIFIER = "MarginBelow"
    Private mMarginBelow As Double
    Public Const HORIZONTAL_MARGIN_PROPERTY_IDENTIFIER = "HorizontalMargin"
    Private mHorizontalMargin As Double
    Public Const RESOLUTION_PROPERTY_IDENTIFIER = "Resolution"
    Private mResolution As Double
    Public Const ITERATIONS_PROPERTY_IDENTIFIER = "Iterations"
    Private mIterations As Integer

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Public Property EntireMine As Boolean
        Get
            ' When True, the grid covers the whole extent of the void meshes and the margins and
            ' selections are ignored.
            Return Me.mEntireMine
        End Get
        Set(value As Boolean)
            ' The equality guard ends the loop in which the radio buttons set below raise
            ' CheckedChanged, which calls this setter again.
            If Me.mEntireMine <> value Then
                Me.mEntireMine = value

                ' Enable/Disable other buttons
                Me.polylineSandComboControl.Enabled = Not Me.mEntireMine
                Me.meshSandComboControl.Enabled = Not Me.mEntireMine
                Me.aboveUnitNumericDisplayTextbox.Enabled = Not Me.mEntireMine
                Me.belowUnitNumericDisplayTextbox.Enabled = Not Me.mEntireMine
                Me.horizontalUnitNumericDisplayTextbox.Enabled = Not Me.mEntireMine
                Me.entireMineRadioButton.Checked = Me.mEntireMine
                Me.aroundObjectRadioButton.Checked = Not Me.mEntireMine
                Me.setOKButtonEnable()
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(ENTIRE_MINE_PROPERTY_IDENTIFIER))
            End If
        End Set
    End Property
    Public Property MeshName As String
        Get
            Return Me.mMeshName
        End Get
        Set(value As String)
            ' String.Equals treats two Nothing values as equal, so the initial empty text counts
            ' as a change only once it differs.
            If Not String.Equals(Me.mMeshName, value) Then
                Me.mMeshName = value
                ' Renames the preview already in the project in place, without recomputing it; a
                ' run still in flight reads mMeshName again when it posts its result.
                If Me.approximationMesh IsNot Nothing Then
                    Me.approximationMesh.Id = Me.mMeshName
                End If
                ' Keeps the textbox in sync when the name is set from code; setting it from the
                ' textbox changes nothing here because the value is already equal.
                Me.nameStromaTextbox.Text = Me.mMeshName
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(MESH_NAME_PROPERTY_IDENTIFIER))
            End If
        End Set
    End Property
    Public Property Mesh As AegisMesh
        Get
            Return Me.mMesh
        End Get
        Set(value As AegisMesh)
            ' Reference comparison: picking the same mesh object again starts no new run.
            If Me.mMesh IsNot value Then
                Me.mMesh = value

                ' Set Sand Combo if Mesh isn't nothing
                If Me.mMesh IsNot Nothing Then
                    Me.meshSandComboControl.SelectedMesh = Me.mMesh
                    Me.setOKButtonEnable()
                End If
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(MESH_PROPERTY_IDENTIFIER))
            End If
        End Set
    End Property
    Public Property Polyline As AegisPath
        Get
            Return Me.mPolyline
        End Get
        Set(value As AegisPath)
            If Me.mPolyline IsNot value Then
                Me.mPolyline = value
                ' As for Mesh, only a non-null polyline updates the combo and restarts the
                ' approximation.
                If Me.mPolyline IsNot Nothing Then
                    Me.polylineSandComboControl.SelectedPolyline = Me.mPolyline
                    Me.setOKButtonEnable()
                End If
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(POLYLINE_PROPERTY_IDENTIFIER))
            End If
        End Set
    End Property
    Public Property MarginAbove As Double
        Get
            Return Me.mMarginAbove
        End Get
        Set(value As Double)
            ' Each of the numeric setters below follows one pattern: store the new value, restart
            ' the approximation and notify the binding, all only when the value actually changed.
            If Me.mMarginAbove <> value Then
                Me.mMarginAbove = value
                Me.setOKButtonEnable()
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(MARGIN_ABOVE_PROPERTY_IDENTIFIER))
            End If
        End Set
    End Property
    Public Property MarginBelow As Double
        Get
            Return Me.mMarginBelow
        End Get
        Set(value As Double)
            If Me.mMarginBelow <> value Then
                Me.mMarginBelow = value
                Me.setOKButtonEnable()
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(MARGIN_BELOW_PROPERTY_IDENTIFIER))
            End If
        End Set
    End Property
    Public Property HorizontalMargin As Double
        Get
            Return Me.mHorizontalMargin
        End Get
        Set(value As Double)
            If Me.mHorizontalMargin <> value Then
                Me.mHorizontalMargin = value
                Me.setOKButtonEnable()
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(HORIZONTAL_MARGIN_PROPERTY_IDENTIFIER))
            End If
        End Set
    End Property
    Public Property Resolution As Double
        Get
            Return Me.mResolution
        End Get
        Set(value As Double)
            If Me.mResolution <> value Then
                Me.mResolution = value
                Me.setOKButtonEnable()
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(RESOLUTION_PROPERTY_IDENTIFIER))
            End If
        End Set
    End Property
    Public Property Iterations As Integer
        Get
            Return Me.mIterations
        End Get
        Set(value As Integer)
            If Me.mIterations <> value Then
                Me.mIterations = value
                Me.setOKButtonEnable()
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(ITERATIONS_PROPERTY_IDENTIFIER))
            End If
        End Set
    End Property

    ''' <summary>
    ''' The name is kept as it stands, but the method restarts the whole approximation: it disables
    ''' OK, stops the previous run, removes the old preview, and starts a thread whose final post
    ''' re-enables OK.
    ''' </summary>
    Private Sub setOKButtonEnable()
        ' Returns early during construction, before okButton's first EnabledChanged has set the
        ' flag.
        If Not driftApproximationBound Then
            Return
        End If

        ' Recompute the approximation for the Entire Mine or around a selected Mesh or Polyline
        If Me.mEntireMine OrElse Me.mMesh IsNot Nothing OrElse Me.mPolyline IsNot Nothing Then

            ' Disable OK button while the mesh is asynchronously computing
            okButton.Enabled = False

            ' 1. If a Mesh is being computed, then get rid of it (force interruption)
            If Me.aegisCancellationTokenSource IsNot Nothing Then
                ' Re-initialize ProgressBar1
                ProgressBar1.Style = ProgressBarStyle.Marquee
                ProgressBar1.StatusText = My.Resources.UI_Strings.str_Restarting

                ' Cancel, then DoEvents so the status text repaints, then Join blocks the UI
                ' thread until the old worker returns; its posts run later and are dropped because
                ' their token is cancelled.
                Me.aegisCancellationTokenSource.Cancel()
                Windows.Forms.Application.DoEvents()
                Me.meshApproximationThread.Join()
            End If
            ' The new source is created before the thread starts, so the worker reads this
            ' source's token at the start of its run.
            Me.aegisCancellationTokenSource = New CancellationTokenSource()
            ProgressBar1.Style = ProgressBarStyle.Marquee

            ' Removes the previous preview from the project so that only one approximation is
            ' shown at a time.
            If Not Me.approximationMesh Is Nothing Then
                _global.ActiveProject.CADMeshes.Remove(Me.approximationMesh)
            End If

            ' Create mesh on a separate thread
            Dim above As Double = Me.mMarginAbove
            Dim below As Double = Me.mMarginBelow
            Dim horizontal As Double = Me.mHorizontalMargin
            Dim targetPolyline As AegisPath = Me.mPolyline
            Dim targetMesh As AegisMesh = Me.mMesh
            Dim iterationCount As Integer = Me.mIterations
            Dim voxelSize As Double = Me.mResolution

            ' 2a. If there is an Polyline
            ' 2b. If there is a Mesh
            meshApproximationThread = New System.Threading.Thread(
                Sub()
                    Try
                        ' Read and encapsulate the approximation
                        Dim allMeshes As IEnumerable(Of AegisMesh) = _global.ActiveProject.GetAllMeshesOfType(AegisMesh.MeshType.Void)
                        uiSynchronizationContext.Post(
                            Sub()
                                ProgressBar1.Style = ProgressBarStyle.Marquee
                                ProgressBar1.StatusText = My.Resources.UI_Strings.str_Computing_Voxels
                            End Sub, Nothing)
                        Dim token = Me.aegisCancellationTokenSource.Token
                        ' Without any mesh marked as a void there is nothing to voxelise; the
                        ' worker resets the progress bar, shows a message and ends.
                        If allMeshes.Count < 1 Then
                            uiSynchronizationContext.Post(
                                Sub()
                                    ProgressBar1.StatusText = ""
                                    ' Re-set the progress bar to display 0
                                    ProgressBar1.Value = 0
                                    ProgressBar1.Style = ProgressBarStyle.Continuous
                                    MessageBox.Show(Me, String.Format(My.Resources.UI_Strings.str_No_wireframes_have_been_marked_as, Environment.NewLine, Environment.NewLine, Environment.NewLine), My.Resources.UI_Strings.str_Aegis_Error, MessageBoxButtons.OK)
                                End Sub, Nothing)
                            Return
                        End If
                        ' Obtain voxel grid parameters
                        Dim defaultBoundingBox As Tuple(Of Point3, Point3)
                        ' Gathers the two corners of each void mesh's bounding box; the bounding
                        ' box of those corners is the extent of all voids.
                        Dim allPoints As New List(Of Point3)
                        For Each voidMesh As AegisMesh In allMeshes
                            allPoints.Add(voidMesh.BoundingBox.Item1)
                            allPoints.Add(voidMesh.BoundingBox.Item2)
                        Next
                        defaultBoundingBox = allPoints.boundingBox
                        Dim gridBoundingBox As Tuple(Of Point3, Point3) = Nothing
                        If Me.mEntireMine Then
                            gridBoundingBox = defaultBoundingBox
                        Else
                            allPoints = New List(Of Point3)
                            ' With a horizontal margin h > 0 the step is just under 2h, so x takes
                            ' -h and about +h (for h = 5: -5 and 4.99999999995); the factor below
                            ' 2 keeps the second value inside the loop end despite rounding. With
                            ' h = 0 the step is 1 and x is only 0.
                            For x As Double = -horizontal To horizontal Step If(horizontal = 0, 1, 1.99999999999 * horizontal)
                                For y As Double = -horizontal To horizontal Step If(horizontal = 0, 1, 1.99999999999 * horizontal)
                                    ' In the same way z takes -below and about +above, and takes
                                    ' only 0 when both vertical margins are 0; these are the
                                    ' corner offsets of the margin box.
                                    For z As Double = -below To above Step If(below + above = 0, 1, 0.9999999999 * (below + above))
                                        ' Add Polyline points if pertinent
                                        If targetPolyline IsNot Nothing Then
                                            ' Every polyline vertex is shifted to each corner
                                            ' offset, so the box of the shifted points is the
                                            ' polyline's extent grown by the margins.
                                            For Each p As Point3 In targetPolyline.points
                                                allPoints.Add(p + New Vector3(x, y, z))
                                            Next
                                        End If

                                        ' Add Mesh bounding boxes if pertinent
                                        If targetMesh IsNot Nothing Then
                                            ' For a mesh only its two bounding-box corners are
                                            ' shifted, which grows the mesh's box by the margins.
                                            allPoints.Add(targetMesh.BoundingBox.Item1 + New Vector3(x, y, z))
                                            allPoints.Add(targetMesh.BoundingBox.Item2 + New Vector3(x, y, z))
                                        End If
                                    Next
                                Next
                            Next
                            gridBoundingBox = allPoints.boundingBox
                            ' Intersects the grown box with the extent of all void meshes by
                            ' taking the larger minimum and the smaller maximum on each axis; for
                            ' example voids spanning x 0..100 and a grown box spanning x -10..40
                            ' give x 0..40.
                            gridBoundingBox = New Tuple(Of Point3, Point3)(New Point3(Math.Max(defaultBoundingBox.Item1.x, gridBoundingBox.Item1.x), Math.Max(defaultBoundingBox.Item1.y, gridBoundingBox.Item1.y), Math.Max(defaultBoundingBox.Item1.z, gridBoundingBox.Item1.z)), New Point3(Math.Min(defaultBoundingBox.Item2.x, gridBoundingBox.Item2.x), Math.Min(defaultBoundingBox.Item2.y, gridBoundingBox.Item2.y), Math.Min(defaultBoundingBox.Item2.z, gridBoundingBox.Item2.z)))
                        End If


                        ' Number of voxels in each direction
                        Dim diff As Vector3 = gridBoundingBox.Item2 - gridBoundingBox.Item1
                        ' Each count is the box length divided by the voxel size, plus 0.5,
                        ' converted with CInt; a length of 10 with a resolution of 3 gives 3.33 +
                        ' 0.5 = 3.83, which becomes 4 voxels.
                        Dim numberOfVoxelsEast As Integer = Math.Abs(CInt(diff.x / voxelSize + 0.5))
                        Dim numberOfVoxelsNorth As Integer = Math.Abs(CInt(diff.y / voxelSize + 0.5))
                        Dim numberOfVoxelsUp As Integer = Math.Abs(CInt(diff.z / voxelSize + 0.5))
                        Dim numberOfVoxels As Long = CLng(numberOfVoxelsEast) * CLng(numberOfVoxelsNorth) * CLng(numberOfVoxelsUp)

                        ' Create boolean grid
                        Dim origin As Point3 = gridBoundingBox.Item1
                        Dim eastAxis As Vector3 = Vector3.East
                        Dim northAxis As Vector3 = Vector3.North
                        Dim upAxis As Vector3 = Vector3.Up
                        ' This is the last check before the grid build; from there on the token is
                        ' passed into the grid build and the mesher, so they can end early with
                        ' OperationCanceledException.
                        token.ThrowIfCancellationRequested()
                        Dim boolGrid As BooleanGrid = BooleanGrid.CreateGridFaultTollerant(origin, voxelSize * eastAxis, voxelSize * northAxis, voxelSize * upAxis, numberOfVoxelsEast, numberOfVoxelsNorth, numberOfVoxelsUp, allMeshes, token)

                        ' Create boolean grid mesher
                        Dim boolGridMesher As New BooleanGridMesher(boolGrid)
                        ' Mesher progress is posted to the UI thread, and the ratio is shown as a
                        ' percentage, so 0.42 displays as 42.
                        AddHandler boolGridMesher.Progress, Sub(s As Object, e As BooleanGridMesher.ProgressEventArgs)
                                                                uiSynchronizationContext.Post(
                                                                    Sub()
                                                                        ProgressBar1.Style = ProgressBarStyle.Continuous
                                                                        ProgressBar1.Value = CInt(100 * e.Ratio)
                                                                        ProgressBar1.StatusText = e.Message
                                                                    End Sub, Nothing)
                                                            End Sub
                        ' Runs the boundary meshing for the number of iterations chosen in the
                        ' form.
                        Dim resultMesh As UUBase.Common.Math.Geometry.Mesh = boolGridMesher.Mesh(BooleanGridMesher.BoundaryMeshingMethod.SpecificIterations, iterationCount, token)
                        Dim theVoidApproximation = New AegisMesh(resultMesh, Color.Gray, My.Resources.UI_Strings.str_vox_void, "", AegisMesh.MeshType.Unspecified)

                        ' If Result has no Id, throw exception
                        If HasBadId(theVoidApproximation) Then
                            Throw New Exception()
                        End If
                        ' The result is added to the project only from the UI thread; this post
                        ' also stores it as the preview and clears the token source, which marks
                        ' the run as finished.
                        uiSynchronizationContext.Post(New SendOrPostCallback(
                                Sub()
                                    ' A run cancelled since this was posted leaves the drawing and controls untouched.
                                    If token.IsCancellationRequested Then Return
                                    ' Set id and add to Drawing
                                    theVoidApproximation.Id = Me.mMeshName
                                    ProgressBar1.Style = ProgressBarStyle.Marquee
                                    ProgressBar1.StatusText = My.Resources.UI_Strings.str_Adding_to_Drawing
                                    ' Lets the status text repaint before the possibly slow
                                    ' addition to the project.
                                    Windows.Forms.Application.DoEvents()
                                    _global.ActiveProject.CADMeshes.Add(theVoidApproximation)
                                    ' Enabling OK fires EnabledChanged, which only sets the flag
                                    ' that is already True, so it starts no new run.
                                    okButton.Enabled = True
                                    ProgressBar1.Style = ProgressBarStyle.Continuous
                                    ProgressBar1.Value = 100
                                    ProgressBar1.StatusText = My.Resources.UI_Strings.str_Complete
                                    Me.approximationMesh = theVoidApproximation
                                    Me.aegisCancellationTokenSource = Nothing
                                End Sub), Nothing)
                    Catch ex As System.OperationCanceledException
                        Me.aegisCancellationTokenSource = Nothing
                        ' Do nothing here, we want to cancel this part of the processing
                    Catch ex As System.OutOfMemoryException
                        uiSynchronizationContext.Post(
                            Sub()
                                ProgressBar1.StatusText = ""
                                ' Re-set the progress bar to display 0
                                ProgressBar1.Value = 0
                                ProgressBar1.Style = ProgressBarStyle.Continuous
                                MessageBox.Show(Me, String.Format(My.Resources.UI_Strings.str_The_number_of_voxels_appears_to_be_too, Environment.NewLine, Environment.NewLine, Environment.NewLine), My.Resources.UI_Strings.str_Aegis_Error, MessageBoxButtons.OK)
                            End Sub, Nothing)
                        Me.aegisCancellationTokenSource = Nothing
                    Catch ex As Exception
                        uiSynchronizationContext.Post(
                            Sub()
                                ProgressBar1.StatusText = ""
                                ' Re-set the progress bar to display 0
                                ProgressBar1.Value = 0
                                ProgressBar1.Style = ProgressBarStyle.Continuous
                                MessageBox.Show(Me, String.Format(My.Resources.UI_Strings.str_An_error_occurred_during, Environment.NewLine, Environment.NewLine, Environment.NewLine), My.Resources.UI_Strings.str_Aegis_Error, MessageBoxButtons.OK)
                            End Sub, Nothing)
                        Me.aegisCancellationTokenSource = Nothing
                    End Try

                End Sub)
            meshApproximationThread.Start()
        Else
            ' Without a mesh or polyline there is nothing to approximate around, so the previous
            ' preview cannot be accepted.
            If Me.aegisCancellationTokenSource IsNot Nothing Then
                Me.aegisCancellationTokenSource.Cancel()
            End If
            okButton.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when the bounding box is the inverted infinite box (minimum +∞, maximum
    ''' -∞) and there are no points and no triangle indices, which is how an empty result looks.
    ''' </summary>
    Private Function HasBadId(ByVal input As AegisMesh) As Boolean
        Dim status As Boolean
        If input.BoundingBox.Item1.x = Double.PositiveInfinity AndAlso
            input.BoundingBox.Item1.y = Double.PositiveInfinity AndAlso
            input.BoundingBox.Item1.z = Double.PositiveInfinity AndAlso
            input.BoundingBox.Item2.x = Double.NegativeInfinity AndAlso
            input.BoundingBox.Item2.y = Double.NegativeInfinity AndAlso
            input.BoundingBox.Item2.z = Double.NegativeInfinity AndAlso
            input.points.Count = 0 AndAlso
            input.triangleIndices.Count = 0 Then
            status = True
        Else
            status = False
        End If
        Return status
    End Function

    Private Sub okButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles okButton.Click
        ' A name clash with any other AegisMesh of the project blocks OK; the preview itself is
        ' excluded because it already carries mMeshName.
        If _global.ActiveProject.CADMeshes.Where(Function(m)
                                                     Return TypeOf m Is AegisMesh And Not m Is Me.approximationMesh AndAlso CType(m, AegisMesh).Id = Me.mMeshName
                                                 End Function).Count > 0 Then
            MessageBox.Show(Me, My.Resources.UI_Strings.str_mesh_of_that_name_already_exists, My.Resources.UI_Strings.str_Error, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If


        ' Set Ok pressed to True
        okButtonAlreadyPressed = True

        ' Update _global with parameter values
        _global.StringMap(DRIFT_APPROXIMATION_ABOVE) = Me.mMarginAbove.ToString(CultureInfo.InvariantCulture)
        _global.StringMap(DRIFT_APPROXIMATION_BELOW) = Me.mMarginBelow.ToString(CultureInfo.InvariantCulture)
        _global.StringMap(DRIFT_APPROXIMATION_HORIZONTAL) = Me.mHorizontalMargin.ToString(CultureInfo.InvariantCulture)
        _global.StringMap(DRIFT_APPROXIMATION_RESOLUTION) = Me.mResolution.ToString(CultureInfo.InvariantCulture)
        _global.StringMap(DRIFT_APPROXIMATION_ITERATIONS) = Me.mIterations.ToString(CultureInfo.InvariantCulture)
        _global.StringMap(DRIFT_APPROXIMATION_ENTIRE_MINE) = Me.mEntireMine.ToString(CultureInfo.InvariantCulture)

        ' Close Window
        Me.Close()
    End Sub

    Private Sub abortButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles abortButton.Click
        ' Closing without OK leaves okButtonAlreadyPressed False, so FormClosing removes the
        ' preview.
        Me.Close()
    End Sub

    Private Sub okButton_EnabledChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' Only the first call changes anything; it arms setOKButtonEnable once the constructor has
        ' disabled OK.
        driftApproximationBound = True
    End Sub

    Private Sub DriftApproximationForm_FormClosing(sender As Object, e As FormClosingEventArgs)
        ' Stops a run still in flight so that its result is never added after the form has closed.
        If Me.aegisCancellationTokenSource IsNot Nothing Then
            aegisCancellationTokenSource.Cancel()
        End If

        ' If OK was not pressed, do clean-up
        If Not okButtonAlreadyPressed Then
            ' Remove Mesh Approximation if found (it should be found)
            If Me.approximationMesh IsNot Nothing Then
                _global.ActiveProject.CADMeshes.Remove(Me.approximationMesh)
            End If
        End If

    End Sub

    Private Sub nameStromaTextbox_TextChanged(sender As Object, e As EventArgs) Handles nameStromaTextbox.TextChanged
        ' The text goes through the MeshName setter, which also renames the preview already in the
        ' project.
        Me.MeshName = Me.nameStromaTextbox.Text
    End Sub

    ''' <summary>
    ''' Both radio buttons share this handler and read only entireMineRadioButton, so either one
    ''' toggling yields the same value, and the setter's guard ignores the second event.
    ''' </summary>
    Private Sub entireMineRadioButton_CheckedChanged(sender As Object, e As EventArgs) Handles entireMineRadioButton.CheckedChanged, aroundObjectRadioButton.CheckedChanged
        Me.EntireMine = Me.entireMineRadioButton.Checked
    End Sub

    Private Sub polylineSandComboControl_SelectedMeshChanged(sender As Object, e As EventArgs) Handles polylineSandComboControl.SelectedMeshChanged
        ' A cleared combo selection is ignored, so the last chosen polyline stays in use.
        If Me.polylineSandComboControl.SelectedPolyline IsNot Nothing Then
            Me.Polyline = Me.polylineSandComboControl.SelectedPolyline
        End If
    End Sub

    Private Sub meshSandComboControl_SelectedMeshChanged(sender As Object, e As EventArgs) Handles meshSandComboControl.SelectedMeshChanged
        ' As for polylines, only a non-null selection replaces the mesh and restarts the
        ' approximation.
        If Me.meshSandComboControl.SelectedMesh IsNot Nothing Then
            Me.Mesh = Me.meshSandComboControl.SelectedMesh
        End If
    End Sub
End Class
