' A dialog that computes a break mesh around a blast's charge polylines for a chosen iso-distance
' and voxel resolution, previews it on the blast, and on OK writes the broken ore and host-rock
' volumes and a combined distribution back to the blast. Each parameter change after the form is
' shown cancels and joins any running worker thread, then starts a new one. The worker builds a
' voxel rock definition, fills a signed distance field in parallel and meshes it. It posts
' progress and results to the UI thread through the captured SynchronizationContext. Closing
' without OK puts back the break mesh and colour captured in the constructor.
Imports System.ComponentModel
Imports Aegis.Extensions
Imports DevComponents.DotNetBar
Imports UU_CAD
Imports UUBase
Imports UUBase.Common.Core
Imports UUBase.Common.Distributions
Imports UUBase.Common.Math
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Math.Units
Imports UUBase.FragmentationCalculation

Public Class IsosurfaceForm

    Private _global As GlobalSettings
    Private _viewportControl As CADViewportControl
    Private _blast As Blast

    Private _isoDistancePropertyName As String
    Private _resolutionPropertyName As String
    Private _colorRPropertyName As String
    Private _colorGPropertyName As String
    Private _colorBPropertyName As String

    Private _cancellationTokenSource As Threading.CancellationTokenSource
    Private _isosurfaceThread As Threading.Thread
    Private _oreVolumeBroken As Double 'that was already broken by the isosurface
    Private _hostRockVolumeBroken As Double 'that was already broken by the isosurface
    Private _potentialVolumeErrors As Boolean
    ''' <summary>
    ''' Break mesh and its colour as they were when the dialog opened, used by FormClosing to undo
    ''' the preview when the dialog is not confirmed.
    ''' </summary>
    Private _breakMesh As AegisMesh
    Private _breakMeshColor As Color
    ''' <summary>
    ''' Set only by the OK handler, just before Close, so FormClosing keeps the new break mesh.
    ''' </summary>
    Private _ok As Boolean
    ''' <summary>
    ''' Stays False until Shown runs for a non-empty blast, so the property setters called from
    ''' InitializeProperties do not start a computation.
    ''' </summary>
    Private _initialized As Boolean
    ''' <summary>
    ''' Recreated on each parameter change and filled on the UI thread when a run completes; the
    ''' "InvalidMeshes" warning link shows this list.
    ''' </summary>
    Private _invalidMeshes As List(Of AegisMesh)

    Public Const ISO_DISTANCE_PROPERTY_IDENTIFIER As String = "IsoDistance"
    Private _isoDistance As Double
    Public Const RESOLUTION_PROPERTY_IDENTIFIER As String = "Resolution"
    Private _resolution As Double
    Public Const COLOR_PROPERTY_IDENTIFIER As String = "Color"
    Private _color As Color

    ''' <summary>
    ''' Latest progress text and percentage, written from worker threads and read on the UI thread
    ''' by OnOperationProgressChanged.
    ''' </summary>
    Private _progressInfoText As String
    Private _progressInfoValue As Integer

    Public Sub New(globalData As GlobalSettings, viewportControl As CADViewportControl, currentBlast As Blast)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        _global = globalData
        _viewportControl = viewportControl
        _blast = currentBlast

        ' Captured here, before any computation replaces or clears the blast's break mesh.
        _breakMesh = currentBlast.BreakMesh
        If _breakMesh IsNot Nothing Then
            _breakMeshColor = _breakMesh.Color
        End If
    End Sub

#Region "General Properties"
    Public Property IsoDistance() As Double
        Get
            Return _isoDistance
        End Get
        Set(value As Double)
            ' The equality check stops a recomputation when the Validated handler writes back the
            ' same value.
            If _isoDistance = value Then Exit Property
            _isoDistance = value
            isoDistanceUnitNumericDisplayTextbox.Value = _isoDistance
            OnParametersChanged()
        End Set
    End Property

    Public Property Resolution() As Double
        Get
            Return _resolution
        End Get
        Set(ByVal value As Double)
            If _resolution = value Then Exit Property
            _resolution = value
            resolutionUnitNumericDisplayTextbox.Value = _resolution
            OnParametersChanged()
        End Set
    End Property

    Public Property Color() As Color
        Get
            Return _color
        End Get
        Set(value As Color)
            ' A colour change only recolours the current break mesh and does not recompute it;
            ' setting the combo box raises SelectedColorChanged again, which exits here because
            ' the value is now equal.
            If _color <> value Then
                _color = value
                ColorCombobox1.SelectedColor = _color
                If _blast IsNot Nothing AndAlso _blast.BreakMesh IsNot Nothing Then
                    _blast.BreakMesh.Color = _color
                End If
            End If
        End Set
    End Property

#End Region

#Region "Events and Delegates"

    ''' <summary>
    ''' The iso-distance, resolution and colour the window had when last closed with OK (kept in
    ''' the settings' string map under the window's name); on first use a distance of 2 and a
    ''' resolution of 1, as the rings' isosurface window starts, and the colour of the blast's break
    ''' mesh, else the rings' window's first colour (165, 42, 42).
    ''' </summary>
    Private Sub InitializeProperties(form As Form, blast As Blast)
        ' Keys are prefixed with the form's name, which is why this runs from Shown and not from
        ' the constructor.
        _isoDistancePropertyName = form.Name & "." & ISO_DISTANCE_PROPERTY_IDENTIFIER
        _resolutionPropertyName = form.Name & "." & RESOLUTION_PROPERTY_IDENTIFIER
        _colorRPropertyName = form.Name & "." & COLOR_PROPERTY_IDENTIFIER & ".R"
        _colorGPropertyName = form.Name & "." & COLOR_PROPERTY_IDENTIFIER & ".G"
        _colorBPropertyName = form.Name & "." & COLOR_PROPERTY_IDENTIFIER & ".B"

        Dim stored As String = Nothing
        Dim number As Double
        ' Stored values are parsed with the invariant culture, matching how the OK handler writes
        ' them; a missing or unparsable entry falls back to the default.
        IsoDistance = If(_global.StringMap.TryGetValue(_isoDistancePropertyName, stored) AndAlso Double.TryParse(stored, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, number), number, 2.0R)
        Resolution = If(_global.StringMap.TryGetValue(_resolutionPropertyName, stored) AndAlso Double.TryParse(stored, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, number), number, 1.0R)
        Dim r, g, b As Byte
        ' All three components must be present and parse as bytes, otherwise the whole stored
        ' colour is ignored.
        If _global.StringMap.TryGetValue(_colorRPropertyName, stored) AndAlso Byte.TryParse(stored, r) AndAlso
           _global.StringMap.TryGetValue(_colorGPropertyName, stored) AndAlso Byte.TryParse(stored, g) AndAlso
           _global.StringMap.TryGetValue(_colorBPropertyName, stored) AndAlso Byte.TryParse(stored, b) Then
            Color = System.Drawing.Color.FromArgb(r, g, b)
        Else
            ' The null-conditional chain yields Nothing when either the blast or its break mesh is
            ' missing, and If then picks the fixed colour.
            Color = If(blast?.BreakMesh?.Color, System.Drawing.Color.FromArgb(165, 42, 42))
        End If
    End Sub

    Private Sub IsosurfaceForm_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        InitializeProperties(Me, _blast)

        ' For an empty blast the form stays uninitialized, so no computation ever starts.
        If _blast.IsEmpty() Then
            Exit Sub
        End If

        _initialized = True
        _viewportControl.Enabled = True
        OnParametersChanged()
    End Sub

    ''' <summary>
    ''' After clicking OK
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub OnOkButtonClick(sender As Object, e As EventArgs) Handles okButton.Click

        ' Copies the values from the last completed run; OK is disabled while a run is in progress
        ' and re-enabled only when a run finishes.
        _blast.OreVolumeBroken = _oreVolumeBroken
        _blast.HostRockVolumeBroken = _hostRockVolumeBroken
        _blast.PotentialVolumeErrors = _potentialVolumeErrors

        Dim oreDistribution As Weibull = TryCast(_blast.OreDistribution, Weibull)
        Dim hostRockDistribution As Weibull = TryCast(_blast.HostRockDistribution, Weibull)
        ' The combined distribution is built only when both distributions are Weibull, weighted by
        ' the two broken volumes; otherwise TotalDistribution is left as it was.
        If oreDistribution IsNot Nothing And hostRockDistribution IsNot Nothing Then
            _blast.TotalDistribution = New DoubleWeibull(oreDistribution.xM, oreDistribution.N, _blast.OreVolumeBroken,
                                                         hostRockDistribution.xM, hostRockDistribution.N, _blast.HostRockVolumeBroken)
        End If

        ' Saved in invariant culture under the same keys that InitializeProperties reads.
        _global.StringMap(_isoDistancePropertyName) = Me.isoDistanceUnitNumericDisplayTextbox.Value.ToString(Globalization.CultureInfo.InvariantCulture)
        _global.StringMap(_resolutionPropertyName) = Me.resolutionUnitNumericDisplayTextbox.Value.ToString(Globalization.CultureInfo.InvariantCulture)

        _global.StringMap(_colorRPropertyName) = Me.ColorCombobox1.SelectedColor.R.ToString()
        _global.StringMap(_colorGPropertyName) = Me.ColorCombobox1.SelectedColor.G.ToString()
        _global.StringMap(_colorBPropertyName) = Me.ColorCombobox1.SelectedColor.B.ToString()

        _ok = True
        Close()
    End Sub

    Private Sub OnAbortButtonClick(sender As Object, e As EventArgs) Handles abortButton.Click
        ' Stops and joins the worker before closing; FormClosing repeats this, which has no
        ' further effect once the worker has ended.
        OnOperationCancelling(My.Resources.UI_Strings.str_Canceling_Operation)

        Me.Close()
    End Sub

    Private Sub OnIsoDistanceNumericTextbox(sender As Object, e As EventArgs) Handles isoDistanceUnitNumericDisplayTextbox.Validated
        IsoDistance = isoDistanceUnitNumericDisplayTextbox.Value
    End Sub

    Private Sub OnResolutionNumericTextbox(sender As Object, e As EventArgs) Handles resolutionUnitNumericDisplayTextbox.Validated
        Resolution = resolutionUnitNumericDisplayTextbox.Value
    End Sub

    Private Sub IsosurfaceForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' The worker is cancelled and joined before the break mesh is decided, and any completion
        ' already queued returns early because it sees the cancelled token.
        OnOperationCancelling(My.Resources.UI_Strings.str_Cancelling_Operation)

        If _ok Then
            Exit Sub
        End If

        ' restore the break mesh that existed before the window was opened
        If _breakMesh IsNot Nothing Then
            ' Restores the original mesh object and its colour, since the Color setter may have
            ' recoloured it during the session.
            _blast.BreakMesh = _breakMesh
            _blast.BreakMesh.Color = _breakMeshColor
            Return
        End If

        ' No break mesh existed before the dialog opened, so the preview is removed.
        _blast.BreakMesh = Nothing
    End Sub

    Private Sub OnColorComboboxSelectedColorChanged(sender As Object, e As EventArgs) Handles ColorCombobox1.SelectedColorChanged
        Me.Color = ColorCombobox1.SelectedColor
    End Sub

    Private Sub OnWarningLabelLinkClicked(sender As Object, e As MarkupLinkClickEventArgs) Handles WarningLabel.LinkClicked
        ' These link names match the placeholders passed to the warning message when a run
        ' completes.
        Select Case e.HRef
            Case "WireframeIssues"
                AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_WIREFRAME_ISSUES)
            Case "InvalidMeshes"
                Dim propertiesForm As New MeshPropertiesForm(_global, _invalidMeshes, My.Resources.UI_Strings.str_Invalid_Meshes)
                propertiesForm.Show(Me)
        End Select
    End Sub

    Private Sub isosurfaceHelp_Cancel(sender As Object, e As CancelEventArgs)
        AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_GENERATE_ISOSURFACE_WINDOW)
    End Sub

#End Region

#Region "Backgroundworker"

    ''' <summary>
    ''' Restarts the computation with the current textbox values: it clears the preview, disables
    ''' OK, cancels and joins any previous worker, then starts a new thread.
    ''' </summary>
    Private Sub OnParametersChanged()
        _invalidMeshes = New List(Of AegisMesh)()

        WarningLabel.Visible = False

        ' Nothing runs before Shown or when the blast has no charges.
        If _initialized AndAlso _blast.Charges IsNot Nothing AndAlso _blast.Charges.Count <> 0 Then
            SetLayout(True)

            ' deactivate the okButton
            okButton.Enabled = False

            _blast.BreakMesh = Nothing

            ' reset progress bar
            ProgressBar1.Value = 0

            ' A non-Nothing token source means a worker may still be running; finished and
            ' cancelled runs reset it to Nothing.
            If _cancellationTokenSource IsNot Nothing Then
                ProgressBar1.Text = My.Resources.UI_Strings.str_Restarting
                ' DoEvents paints the "restarting" text, but it can also run a queued completion
                ' post that sets the token source to Nothing, so the check is repeated.
                Application.DoEvents()

                If _cancellationTokenSource IsNot Nothing Then
                    _cancellationTokenSource.Cancel()
                End If
                ' Blocks the UI thread until the old worker returns; if it has already finished,
                ' Join returns at once.
                _isosurfaceThread.Join()
            End If

            ' Read on the UI thread so the worker can post progress and results back to it.
            Dim taskContext = Threading.SynchronizationContext.Current
            _cancellationTokenSource = New Threading.CancellationTokenSource()
            _isosurfaceThread = New Threading.Thread(Sub() ComputeIsosurfaceAsync(taskContext, _cancellationTokenSource.Token,
                                                                  isoDistanceUnitNumericDisplayTextbox.Value, resolutionUnitNumericDisplayTextbox.Value))

            _isosurfaceThread.Start()
        End If
    End Sub

    ''' <summary>
    ''' Progress is split into bands: 2 to 10 for the voxel rock definition, 10 to 80 for the
    ''' distance field, and 80 to 100 for meshing.
    ''' </summary>
    Private Sub ComputeIsosurfaceAsync(context As Threading.SynchronizationContext, cts As Threading.CancellationToken,
                                       isoDistanceValue As Double, resolutionValue As Double)

        Try
            Dim xBounds As Tuple(Of Point3, Point3) = _blast.TransformedChargePolylines.GetBoundingBoxPoints()

            ' add additional voids
            Dim voids As List(Of AegisMesh) = New List(Of AegisMesh)(_global.ActiveProject.GetAllMeshesOfType(AegisMesh.MeshType.Void))
            Dim i As Integer = _blast.Scenario.Blasts.IndexOf(_blast)

            For Each iBlast As Blast In _blast.Scenario.Blasts
                If _blast.Scenario.Blasts.IndexOf(iBlast) < i AndAlso iBlast.BreakMesh IsNot Nothing Then
                    voids.Add(New AegisMesh(iBlast.BreakMesh, String.Format(My.Resources.UI_Strings.str_Break_Mesh_of, iBlast.Id), AegisMesh.MeshType.Unspecified))
                End If
            Next

            ' Meshes are moved into the blast's frame with its Transform; the resulting isosurface
            ' is mapped back with InverseTransform.
            Dim transformedHostRock As List(Of AegisMesh) = AegisMesh.TransformMeshCollection(voids, _blast.Transform)
            Dim transformedLooseMaterial As List(Of AegisMesh) = AegisMesh.TransformMeshCollection(_global.ActiveProject.GetAllMeshesOfType(AegisMesh.MeshType.Contact), _blast.Transform)

            Dim voxelRockDefinition As VoxelRockDefinition
            Dim narrowBand As Single() = Nothing
            Try
                ' The third argument is isoDistance plus resolution, for example 3 for a distance
                ' of 2 and a resolution of 1.
                voxelRockDefinition = New VoxelRockDefinition(resolutionValue, xBounds, (isoDistanceValue + resolutionValue), transformedHostRock,
                                                          transformedLooseMaterial)
                OnOperationProgress(context, My.Resources.UI_Strings.str_Computing_voxel_rock_definition, 2)

                ' Maps finished slices onto 2 to 10; with YRes 4, slice 0 gives 2 + 8 × 1 / 4 = 4
                ' and the last slice gives 10.
                AddHandler voxelRockDefinition.SliceComputed,
                    Sub(slice As Integer) OnOperationProgress(context, My.Resources.UI_Strings.str_Computing_voxel_rock_definition,
                                                              CInt(2.0 + (8 * (slice + 1)) / voxelRockDefinition.YRes))

                voxelRockDefinition.compute(cts)
                OnOperationProgress(context, My.Resources.UI_Strings.str_Allocating_Memory, 10)

                ' One Single per voxel; an Integer product that overflows, or an array too large
                ' to allocate, raises the exceptions caught below.
                narrowBand = New Single(voxelRockDefinition.XRes * voxelRockDefinition.YRes * voxelRockDefinition.ZRes - 1) {}

            Catch ex As Exception When TypeOf ex Is OutOfMemoryException OrElse TypeOf ex Is OverflowException

                ' ERROR
                Dim resStr As Double = 1.0
                ' The value 1.0 is converted from metres to feet and rounded to a whole number for
                ' non-metric projects, for example 1 m becomes 3.28 ft and then 3.
                If Not _global.ActiveProject.Metric Then
                    Dim convLength As LengthConverter = New LengthConverter(Length.Unit.Meter, Length.Unit.Foot)

                    Dim roundingToNearestOne As Rounding = Rounding.GetRoundingToNearestOne()
                    resStr = roundingToNearestOne.Round(convLength.ConvertFromBase(resStr))
                End If

                context.Post(Sub()
                                 MessageBox.Show(Me, String.Format(My.Resources.UI_Strings.str_The_mesh_resolution_is_too_small,
                                                                   resolutionUnitNumericDisplayTextbox.CurrentValue,
                                                                   resolutionUnitNumericDisplayTextbox.CurrentUnit, resStr),
                                                 My.Resources.UI_Strings.str_Aegis_Isosurface, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                 resolutionUnitNumericDisplayTextbox.Focus()

                                 ' reset progress bar
                                 ProgressBar1.Visible = False
                                 ProgressBar1.Value = 0
                             End Sub, Nothing)

                ' Clearing the token source means the next parameter change does not try to cancel
                ' or join this run.
                _cancellationTokenSource = Nothing
                Return
            End Try

            Dim polylines As Polyline() = _blast.TransformedChargePolylines.ToArray()

            Dim oreVoxelCount As Integer = 0
            Dim hostRockVoxelCount As Integer = 0
            Dim positiveDistLock As New Object()
            Dim positiveDistIndex As Integer = 0

            ' Uses about two thirds of the cores, rounded up; 8 cores give Ceiling(16 / 3) = 6.
            Dim procCount As Integer = Convert.ToInt32(Math.Ceiling((Environment.ProcessorCount * 2) / 3.0))
            Dim po As ParallelOptions = New ParallelOptions() With {.MaxDegreeOfParallelism = procCount}
            ' Each y slice writes only its own indices of narrowBand; its counts are kept locally
            ' and merged under the lock.
            Parallel.For(0, voxelRockDefinition.YRes, po,
                 Sub(y As Integer)
                     Dim localOreVoxelCount As Integer = 0
                     Dim localHostRockVoxelCount As Integer = 0
                     Dim oreRock As Short(,)
                     oreRock = voxelRockDefinition.unpackSlice(y)
                     For x As Integer = 0 To voxelRockDefinition.XRes - 1
                         If cts.IsCancellationRequested Then
                             ' Return ends only this slice; the cancellation is then turned into
                             ' an exception after the loop.
                             Return
                         End If
                         For z As Integer = 0 To voxelRockDefinition.ZRes - 1
                             If oreRock(x, z) = 0 Then
                                 ' A zero voxel gets -2 × isoDistance, which is always below the
                                 ' zero level. The index puts x fastest, then y, then z: with XRes
                                 ' 10 and YRes 5, voxel (2, 3, 4) is 2 + 30 + 200 = 232.
                                 narrowBand(x + y * voxelRockDefinition.XRes + z * voxelRockDefinition.XRes * voxelRockDefinition.YRes) = CSng(-2.0 * isoDistanceValue)
                             Else
                                 'Compute distance function at point (x,y,z)
                                 Dim minDist As Double = Double.NegativeInfinity
                                 Dim pos As New Point3(voxelRockDefinition.X0 + x * voxelRockDefinition.Delta,
                                                       voxelRockDefinition.Y0 + y * voxelRockDefinition.Delta,
                                                       voxelRockDefinition.Z0 + z * voxelRockDefinition.Delta)
                                 Dim poly As Polyline() = polylines
                                 For j As Integer = 0 To poly.Length - 1
                                     Dim chargePolyline As Polyline = poly(j)
                                     For Each ln As LineSegment In chargePolyline.Segments
                                         Dim dist As Double = LineSegment.distance(ln, pos)
                                         minDist = Math.Max(minDist, isoDistanceValue - dist)
                                     Next
                                 Next
                                 narrowBand(x + y * voxelRockDefinition.XRes + z * voxelRockDefinition.XRes * voxelRockDefinition.YRes) = CSng(minDist)
                                 ' Only voxels strictly within isoDistance of a charge are
                                 ' counted; a value of 1 counts as ore and any other nonzero value
                                 ' as host rock.
                                 If minDist > 0.0 Then
                                     If oreRock(x, z) = 1 Then
                                         localOreVoxelCount += 1
                                     Else
                                         localHostRockVoxelCount += 1
                                     End If
                                 End If
                             End If
                         Next
                     Next
                     ' The lock also orders the progress count, which gives 10 + 70 ×
                     ' finishedSlices / YRes.
                     SyncLock positiveDistLock
                         oreVoxelCount += localOreVoxelCount
                         hostRockVoxelCount += localHostRockVoxelCount
                         positiveDistIndex += 1
                         OnOperationProgress(context, My.Resources.UI_Strings.str_Computing_Distance_Field, CInt(10.0 + (70 * positiveDistIndex) / voxelRockDefinition.YRes))
                     End SyncLock
                 End Sub)

            ' A cancelled run throws here and skips meshing; the exception is caught at the end of
            ' the method.
            cts.ThrowIfCancellationRequested()

            Dim p0 As Point3 = New Point3(voxelRockDefinition.X0, voxelRockDefinition.Y0, voxelRockDefinition.Z0)
            ' The grid axes and origin match the voxel positions used when the field was filled:
            ' East, North and Up, each scaled by Delta.
            Dim m = New Mesher(p0, voxelRockDefinition.Delta * Vector3.East, voxelRockDefinition.Delta * Vector3.North,
                               voxelRockDefinition.Delta * Vector3.Up,
                               voxelRockDefinition.XRes, voxelRockDefinition.YRes, voxelRockDefinition.ZRes, narrowBand)

            AddHandler m.Progress, Sub(ratio As Double) OnOperationProgress(context, My.Resources.UI_Strings.str_Computing_Break_Mesh,
                                                                            CInt(80.0 + (20.0 * ratio)))
            ' Level 0 is where the distance to the nearest charge segment equals isoDistance.
            Dim isoMesh As Geometry.Mesh = m.Mesh(0, cts)

            ' transform back
            Dim transformedMesh = New CADMesh(isoMesh, Color).transform(_blast.InverseTransform)

            Dim isosurfaceMesh As AegisMesh = New AegisMesh(transformedMesh, My.Resources.UI_Strings.str_Iso_Surface, AegisMesh.MeshType.Unspecified)
            isosurfaceMesh.Type = AegisMesh.MeshType.BreakMesh

            ' Runs on the UI thread; a newer parameter change or a close may have cancelled this
            ' run after the post was queued, so that case is discarded.
            context.Post(Sub()
                             If cts.IsCancellationRequested Then Return
                             _cancellationTokenSource = Nothing

                             _blast.BreakMesh = isosurfaceMesh
                             _blast.BreakMesh.Color = _color

                             ' Each counted voxel adds resolution cubed; with resolution 0.5 and
                             ' 1000 ore voxels, the ore volume is 125.
                             _oreVolumeBroken = Math.Pow(resolutionValue, 3.0) * oreVoxelCount
                             _hostRockVolumeBroken = Math.Pow(resolutionValue, 3.0) * hostRockVoxelCount

                             okButton.Enabled = True

                             For Each errorMesh As Geometry.Mesh In voxelRockDefinition.ErrorMeshes
                                 ' Only error meshes that are AegisMesh instances are listed,
                                 ' mapped back into project coordinates.
                                 Dim invalidMesh As AegisMesh = TryCast(errorMesh, AegisMesh)
                                 If invalidMesh IsNot Nothing Then
                                     _invalidMeshes.Add(invalidMesh.transform(_blast.InverseTransform))
                                 End If
                             Next

                             _potentialVolumeErrors = voxelRockDefinition.ErrorMeshes.Count > 0

                             ' The two link names fill the placeholders that the warning label's
                             ' LinkClicked handler switches on.
                             WarningLabel.Message = String.Format(My.Resources.UI_Strings.str_Isosurface_and_volumes_may_be, "InvalidMeshes", "WireframeIssues")
                             SetLayout(False, voxelRockDefinition.ErrorMeshes.Count > 0)
                         End Sub, Nothing)

        Catch gEx As System.OperationCanceledException
            ' Reached on the worker thread after cancellation; clearing the token source means the
            ' next restart skips the cancel and join.
            _cancellationTokenSource = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' method for progress while the isosurface computation is running
    ''' </summary>
    ''' <param name="context"></param>
    ''' <param name="progressInfo"></param>
    ''' <param name="progressValue"></param>
    Private Sub OnOperationProgress(context As Threading.SynchronizationContext, progressInfo As String, progressValue As Integer)
        ' Posts only when the text or value changes, so parallel slices do not flood the UI queue;
        ' the UI thread shows whatever values are current when the post runs.
        If progressInfo = _progressInfoText And progressValue = _progressInfoValue Then Exit Sub
        _progressInfoText = progressInfo

        _progressInfoValue = progressValue
        context.Post(AddressOf OnOperationProgressChanged, Nothing)
    End Sub

    Private Sub OnOperationProgressChanged()
        ProgressBar1.Text = _progressInfoText
        ' The value is clamped to 0 to 100 before it is assigned to the progress bar.
        ProgressBar1.Value = Math.Min(100, Math.Max(0, _progressInfoValue))
    End Sub

#End Region

#Region "Resize Form - to MinimumSize, MaximumSize, and initialSize"

    ''' <summary>
    ''' The tall layout is used while a run is in progress or when the warning is shown, and the
    ''' short layout otherwise; both heights are scaled by the DPI factor.
    ''' </summary>
    Private Sub SetLayout(asyncOpRunning As Boolean, Optional showWarningLabel As Boolean = False)
        Dim maxHeight As Integer
        Dim minHeight As Integer

        maxHeight = Convert.ToInt32(MaximumSize.Height * GetAutoZoomFactor())
        minHeight = Convert.ToInt32(MinimumSize.Height * GetAutoZoomFactor())

        If asyncOpRunning Then
            ProgressBar1.Visible = True
            WarningLabel.Visible = False

            Me.Height = maxHeight

        ElseIf showWarningLabel Then
            ProgressBar1.Visible = False
            WarningLabel.Visible = True

            Me.Height = maxHeight
        Else
            WarningLabel.Visible = False
            ProgressBar1.Visible = False

            Me.Height = minHeight
        End If

        'setting focus to okButton
        okButton.Select()

    End Sub

    Private Function GetAutoZoomFactor() As Single
        'Get the dpi settings of the screen
        Using currentGraphics As System.Drawing.Graphics = Me.CreateGraphics()
            ' The ratio to 96 dpi, for example 144 dpi gives 1.5.
            Return currentGraphics.DpiX / 96
        End Using
    End Function
#End Region

    ''' <summary>
    ''' Returns the first KnownColor in enum name order whose ARGB value equals the given colour, or
    ''' the colour itself when none matches.
    ''' </summary>
    Private Function GetKnownColorFrom(colorToMatch As Color) As Color
        Dim knownColors As String() = [Enum].GetNames(GetType(KnownColor))

        ' check all named colors for the same argb code
        For i = 0 To knownColors.Length - 1
            Dim curNamedColor As Color = System.Drawing.Color.FromName(knownColors(i))

            If curNamedColor.ToArgb() = colorToMatch.ToArgb() Then
                Return curNamedColor
            End If
        Next

        ' no named version found -> just return the color
        Return colorToMatch
    End Function

    ''' <summary>
    ''' Used by both Abort and FormClosing. It paints the message, cancels the token and blocks
    ''' until the worker thread has returned.
    ''' </summary>
    Private Sub OnOperationCancelling(description As String)

        ProgressBar1.Text = description

        Application.DoEvents()
        If _cancellationTokenSource IsNot Nothing Then
            _cancellationTokenSource.Cancel()
        End If

        If _isosurfaceThread IsNot Nothing Then
            _isosurfaceThread.Join()
        End If
    End Sub

End Class
