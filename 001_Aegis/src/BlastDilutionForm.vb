' Works out and shows a blast's break cavity. When the form is shown, it loads the project's Void
' and Contact meshes, draws the blast's break mesh and rings, and starts DoBuild. DoBuild
' rasterises the Void meshes and every earlier blast's break mesh onto one grid aligned with the
' blast, unions them, and keeps the break-mesh cells outside that union as the cavity. It then
' meshes the results and splits the cavity into ore and host-rock volumes. The work runs on a
' background thread that posts UI changes through the captured SynchronizationContext. Each
' rebuild cancels and joins the previous thread through the shared _cancellationTokenSource and
' _thread. Volumes written to the blast are put back on close unless OK was pressed, and OK also
' stores the resolution in the settings' string map.
Imports DevComponents.DotNetBar.SuperGrid
Imports System.ComponentModel
Imports System.Globalization
Imports UUBase.Common
Imports UUBase.Common.Core
Imports UUBase.Common.Math
Imports UUBase.Common.Math.Geometry
Imports UU_CAD
Imports ProjectTree.NodeClass
Imports CalteNor.Common

Public Class BlastDilutionForm
    Inherits ChildFormSuperClass

    ''' <summary>
    ''' Must match the name of the ComputeResolution property, because the data binding in the
    ''' constructor finds that property by this string.
    ''' </summary>
    Public Const COMPUTE_RESOLUTION_PROPERTY_IDENTIFIER As String = "ComputeResolution"

    Private _blast As Blast

    ''' <summary>
    ''' Filled by LoadMeshLists with the project's Void-type meshes; they are unioned into the grid
    ''' of opened cells and also passed to VolumeCalculationModule.
    ''' </summary>
    Private pre_blast_mesh As List(Of AegisMesh)
    Private void_mesh As List(Of AegisMesh)
    Private ore_voxels As List(Of AegisMesh)
    Private host_rock_voxels As List(Of AegisMesh)

    ''' <summary>
    ''' The tree node that holds the cavity results; every computed mesh is attached here as a
    ''' ComparisonMeshNode child, and RecursiveMeshCopy walks these children.
    ''' </summary>
    Private BackgroundTreeNode As BlastCavityTreeNode

    ''' <summary>
    ''' The blast's volume values as they were when the form opened, kept so OreBodyForm_Closing can
    ''' restore them when the dialog is not accepted.
    ''' </summary>
    Private m_ore_volume_broken As Double

    Private m_host_rock_volume_broken As Double

    Private m_potential_volume_errors As Boolean

    ''' <summary>
    ''' Is not Nothing while a build is running or its final UI post is still pending; DoBuild reads
    ''' it to decide whether to cancel and join a previous worker first.
    ''' </summary>
    Private _cancellationTokenSource As System.Threading.CancellationTokenSource

    ''' <summary>
    ''' The blast's own break mesh as first drawn; it is hidden once computed results reach the
    ''' viewport.
    ''' </summary>
    Private _meshNode As AegisMesh

    ''' <summary>
    ''' The current worker thread, joined by DoBuild before a new one is started.
    ''' </summary>
    Private _thread As Threading.Thread

    Private m_ore_volume_mesh As AegisMesh
    Private m_host_volume_mesh As AegisMesh
    Private m_residual_mesh As AegisMesh
    Private m_grid_cavity_mesh As AegisMesh
    ''' <summary>
    ''' Transparent box that marks the extent of the voxel grid used by the last build.
    ''' </summary>
    Private m_commputed_cavity_mesh As CADMesh

    Private m_residual_comparison As ComparisonMeshNode
    Private m_ore_volume_comparison As ComparisonMeshNode
    Private m_host_volume_comparison As ComparisonMeshNode
    Private m_grid_cavity_comparison As ComparisonMeshNode

    ''' <summary>
    ''' Stays False until the Shown handler has loaded the meshes, so a resolution change from the
    ''' binding during construction cannot start a build.
    ''' </summary>
    Private _validity_check As Boolean
    ''' <summary>
    ''' Meshes the volume calculation reported as erroneous; the ViewInvalidMeshes warning link
    ''' lists them.
    ''' </summary>
    Private invalid_meshes As List(Of AegisMesh)

    ''' <summary>
    ''' Set to True only by OK; it decides whether the recomputed volumes survive closing.
    ''' </summary>
    Private _accepted As Boolean

    ''' <summary>
    ''' Settings key for the stored resolution, built from a fixed prefix plus the active ore's ID;
    ''' with no ore, the ID part is empty.
    ''' </summary>
    Private m_break_rock_formation As String

    Private _wireframe_collection_node As WireframeCollectionNode
    ''' <summary>
    ''' Created once and added to the wireframe collection lazily, on the first mesh copy.
    ''' </summary>
    Private _groupNode As MeshGroupNode

    Private ComputeResolutionValue As Double

    ''' <summary>
    ''' The break cavity of a blast: the cells inside its break mesh that no void and no earlier
    ''' blast had opened, with the ore and host rock broken, worked out at the resolution last used
    ''' for the project's ore (kept in the settings' string map).
    ''' </summary>
    Public Sub New(globalSettings As GlobalSettings, blast As Blast)
        ' The base form receives the settings; the _global used below is expected to come from
        ' that base class.
        MyBase.New(globalSettings)
        InitializeComponent()
        ' The designer declares the viewport without creating it: it fills the view panel.
        CadViewport = New UU_CAD.CADViewportControl() With {.Dock = DockStyle.Fill}
        panelEx3.Controls.Add(CadViewport)
        _blast = blast
        m_ore_volume_broken = blast.OreVolumeBroken
        m_host_rock_volume_broken = blast.HostRockVolumeBroken
        m_potential_volume_errors = blast.PotentialVolumeErrors
        ' The resolution is remembered per ore body, so each ore gets its own key.
        m_break_rock_formation = "BlastDilutionResolution." & If(_global?.ActiveProject?.Ore?.ID, String.Empty)

        Dim stored As Double
        ' The designer's default resolution is used unless a stored value parses and is positive;
        ' for example, a stored "0.5" becomes 0.5, while "0" or "abc" keep the default.
        ComputeResolutionValue = UnitNumericDisplayTextboxResolution.Value
        If _global IsNot Nothing AndAlso _global.StringMap.ContainsKey(m_break_rock_formation) AndAlso
           Double.TryParse(_global.StringMap(m_break_rock_formation), NumberStyles.Float, CultureInfo.InvariantCulture, stored) AndAlso stored > 0 Then
            ComputeResolutionValue = stored
        End If
        UnitNumericDisplayTextboxResolution.Value = ComputeResolutionValue
        ' With OnValidation, the textbox writes into ComputeResolution when it validates, and the
        ' setter then rebuilds if the value changed.
        UnitNumericDisplayTextboxResolution.DataBindings.Add("Value", Me, COMPUTE_RESOLUTION_PROPERTY_IDENTIFIER, True, DataSourceUpdateMode.OnValidation)

        Dim root As New ProjectTree.NodeClass.ProjectTreeRoot(blast.Id)
        ProjectTreeControl1.ProjectTree = root
        BackgroundTreeNode = New BlastCavityTreeNode(blast, globalSettings) With {.Expanded = True}
        root.add(BackgroundTreeNode)
        _wireframe_collection_node = New WireframeCollectionNode(globalSettings, True) With {.Expanded = True}
        root.add(_wireframe_collection_node)
        ' Named after the cavity node, so meshes copied into the project are grouped under the
        ' same name.
        _groupNode = New MeshGroupNode(BackgroundTreeNode.Text, _global?.ActiveProject, False)

        AddHandler FormClosing, AddressOf OreBodyForm_Closing
        AddHandler HelpButtonClicked, AddressOf BlastDilutionForm_HelpButtonClicked
        ' The first build starts on Shown rather than here, so the form is already visible while
        ' the meshes load.
        AddHandler Shown, AddressOf cadviewportcontrol1_CadItemsAdded
    End Sub

    ''' <summary>
    ''' The meshes the cavity is worked out against: the project's voids (openings before the
    ''' blast) and its ore contacts; the ore and host rock voxels start empty.
    ''' </summary>
    Private Sub LoadMeshLists(blast As Blast)
        ' Falls back to the active project when the blast has no scenario or project; with
        ' neither, both lists are empty and nothing is unioned from voids.
        Dim project = If(blast?.Scenario?.Project, _global?.ActiveProject)
        pre_blast_mesh = If(project Is Nothing, New List(Of AegisMesh), Extensions.ProjectExtensions.GetAllMeshesOfType(project, AegisMesh.MeshType.Void))
        void_mesh = If(project Is Nothing, New List(Of AegisMesh), Extensions.ProjectExtensions.GetAllMeshesOfType(project, AegisMesh.MeshType.Contact))
        ore_voxels = New List(Of AegisMesh)
        host_rock_voxels = New List(Of AegisMesh)
    End Sub

    Public Property ComputeResolution As Double
        Set(ByVal value As Double)
            ' The equality check stops the binding from rebuilding when it writes back the same
            ' value.
            If ComputeResolutionValue <> value Then
                ComputeResolutionValue = value
                UnitNumericDisplayTextboxResolution.Value = ComputeResolutionValue

                ' DoBuild cancels any running build before starting a new one at this resolution.
                DoBuild()
            End If

        End Set
        Get
            Return ComputeResolutionValue
        End Get
    End Property

    Private Sub okButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles okButton.Click

        _accepted = True

        ' Written with the invariant culture so that the constructor's invariant parse reads it
        ' back exactly.
        _global.StringMap(m_break_rock_formation) = UnitNumericDisplayTextboxResolution.Value.ToString(CultureInfo.InvariantCulture)

        ' Closing runs OreBodyForm_Closing, which keeps the new volumes because _accepted is True.
        Me.Close()

    End Sub

    Private Sub abortButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles abortButton.Click

        ' Closing with _accepted False restores the volumes captured in the constructor.
        _accepted = False

        Me.Close()

    End Sub

    Private Sub cadviewportcontrol1_CadItemsAdded(sender As Object, e As EventArgs)

        LoadMeshLists(_blast)

        ' For an empty blast, or one without a break mesh, nothing is drawn and _validity_check
        ' stays False, so later resolution changes never start a build.
        If Not _blast.IsEmpty() Then

            ' Lets the form finish painting before the viewport is filled.
            Application.DoEvents()

            ProgressBar1.ProgressType = DevComponents.DotNetBar.eProgressItemType.Marquee

            ProgressBar1.Text = My.Resources.UI_Strings.str_Adding_wireframes

            If _blast.BreakMesh IsNot Nothing Then

                ' Wraps the break mesh so it can be shown in the viewport and listed in the tree.
                _meshNode = New AegisMesh(_blast.BreakMesh, _blast.BreakMesh.Color, My.Resources.UI_Strings.str_Cavity_Mesh, "", AegisMesh.MeshType.Unspecified)

                CadViewport.CADMeshes.Add(_meshNode)

                'add wireframe node to the project tree
                BackgroundTreeNode.add(New ComparisonMeshNode(_meshNode, _global.ActiveProject))

                CadViewport.ZoomFit()

                ' Context meshes for the viewport; the two voxel lists add nothing at this point,
                ' because LoadMeshLists has just created them empty.
                Dim meshes_array = {pre_blast_mesh, ore_voxels, void_mesh, host_rock_voxels}

                For Each meshes In meshes_array

                    CadViewport.CADMeshes.AddRange(meshes.ToArray())

                Next

                'draw blast rings 
                For Each ring In _blast.Rings

                    CadViewport.CADEntities.Add(New RingEntity(ring) With {.Visible = True})

                Next

                CadViewport.Invalidate()

                ' From here on, DoBuild is allowed to run.
                _validity_check = True

                DoBuild()

            End If

        End If

    End Sub

    Private Sub DoBuild()

        Dim syncCtx As Threading.SynchronizationContext

        ' Ignores calls made before the Shown handler has loaded the meshes.
        If Not _validity_check Then

            Return

        End If

        UpdateStatus(True)

        ' A previous worker may still be running, or may have finished without its last post
        ' having cleared the field yet.
        If _cancellationTokenSource IsNot Nothing Then

            ProgressBar1.Visible = True
            ProgressBar1.ProgressType = DevComponents.DotNetBar.eProgressItemType.Marquee

            ProgressBar1.Text = My.Resources.UI_Strings.str_Restarting

            ' Pumps messages so the "Restarting" text is painted before the UI thread blocks on
            ' Join.
            Application.DoEvents()

            If _cancellationTokenSource IsNot Nothing Then

                ' The worker notices the cancellation at its ThrowIfCancellationRequested checks
                ' or inside calls that take the token.
                _cancellationTokenSource.Cancel()

            End If

            ' Blocks the UI thread until the old worker has exited, so two workers never write the
            ' result fields at the same time.
            _thread.Join()

        End If

        'remove computed cavity meshes from the viewport
        If m_residual_mesh IsNot Nothing Then

            CadViewport.CADMeshes.Remove(m_residual_mesh)

        End If

        If m_ore_volume_mesh IsNot Nothing Then

            CadViewport.CADMeshes.Remove(m_ore_volume_mesh)

        End If

        If m_host_volume_mesh IsNot Nothing Then

            CadViewport.CADMeshes.Remove(m_host_volume_mesh)

        End If

        If m_commputed_cavity_mesh IsNot Nothing Then

            CadViewport.CADMeshes.Remove(m_commputed_cavity_mesh)

        End If

        If m_grid_cavity_mesh IsNot Nothing Then

            CadViewport.CADMeshes.Remove(m_grid_cavity_mesh)

        End If

        If m_residual_comparison IsNot Nothing Then

            BackgroundTreeNode.remove(m_residual_comparison)

        End If

        If m_grid_cavity_comparison IsNot Nothing Then

            BackgroundTreeNode.remove(m_grid_cavity_comparison)

        End If

        If m_ore_volume_comparison IsNot Nothing Then

            BackgroundTreeNode.remove(m_ore_volume_comparison)

        End If

        If m_host_volume_comparison IsNot Nothing Then

            BackgroundTreeNode.remove(m_host_volume_comparison)

        End If

        'init meshes to nothing
        m_grid_cavity_mesh = Nothing

        m_residual_mesh = Nothing

        m_ore_volume_mesh = Nothing

        m_host_volume_mesh = Nothing

        'initialize thread
        syncCtx = Threading.SynchronizationContext.Current

        _cancellationTokenSource = New System.Threading.CancellationTokenSource()

        ' A local copy the lambda keeps, even after the field is replaced by a newer build; the
        ' identity checks against the field rely on it.
        Dim cts = _cancellationTokenSource

        ProgressBar1.Visible = True
        ProgressBar1.ProgressType = DevComponents.DotNetBar.eProgressItemType.Standard

        _thread = New Threading.Thread(
            Sub()

                Try

                    ' The resolution is read once, so one run uses a single cell size throughout.
                    Dim delta = Me.ComputeResolution

                    Dim token = cts.Token

                    ' Must run before Transform, InverseTransform and the transformed polylines
                    ' are read below.
                    _blast.computeTransform()

                    Dim pre_blast_mesh_transform As Geometry.Mesh = _blast.BreakMesh.transform(_blast.Transform)
                    ' The bounding box is taken in the blast's transformed frame and covers both
                    ' the charge polylines and the break mesh.
                    Dim wf_bb = _blast.TransformedChargePolylines.GetBoundingBoxPoints()
                    Dim bm_bb As Tuple(Of Point3, Point3) = pre_blast_mesh_transform.BoundingBox

                    Dim bb As Tuple(Of Point3, Point3) = Point3Extensions.boundingBox({wf_bb.Item1, wf_bb.Item2, bm_bb.Item1, bm_bb.Item2})

                    ' The grid origin is mapped back to world coordinates for CreateGrid.
                    Dim min As Point3 = Point3Extensions.transform(bb.Item1, _blast.InverseTransform)

                    ' Cell counts are rounded to the nearest whole cell; for example, a 10.2
                    ' extent at delta 0.5 gives 20.4 + 0.5 = 20.9, which becomes 21 cells.
                    Dim nx As Integer = CInt((bb.Item2.x - bb.Item1.x) / delta + 0.5)
                    Dim ny As Integer = CInt((bb.Item2.y - bb.Item1.y) / delta + 0.5)
                    Dim nz As Integer = CInt((bb.Item2.z - bb.Item1.z) / delta + 0.5)

                    ' The rows of the transform, scaled by delta, are the grid's cell step
                    ' vectors, so the cells line up with the blast frame; with an identity
                    ' transform and delta 0.5, v1 is (0.5, 0, 0).
                    Dim v1 = delta * New Vector3(_blast.Transform(0, 0), _blast.Transform(0, 1), _blast.Transform(0, 2))
                    Dim v2 = delta * New Vector3(_blast.Transform(1, 0), _blast.Transform(1, 1), _blast.Transform(1, 2))
                    Dim v3 = delta * New Vector3(_blast.Transform(2, 0), _blast.Transform(2, 1), _blast.Transform(2, 2))

                    Dim na As BooleanGrid = Nothing

                    ' The box spans the whole rounded grid, mapped back to world coordinates, with
                    ' alpha 0 so it takes part in the view without being seen.
                    m_commputed_cavity_mesh = New CADMesh(Mesh.CreateBox(bb.Item1, bb.Item1 + delta * nx * Vector3.East + delta * ny * Vector3.North + delta * nz * Vector3.Up).transform(_blast.InverseTransform), Color.FromArgb(0, 0, 0, 0))

                    syncCtx.Post(Sub()

                                     CadViewport.CADMeshes.Add(m_commputed_cavity_mesh)

                                     ProgressBar1.Text = My.Resources.UI_Strings.str_Computing_Voids

                                 End Sub, Nothing)

                    ' Every grid uses the same origin, steps and counts; Union and Intersection
                    ' below combine the grids cell by cell.
                    For i As Integer = 0 To pre_blast_mesh.Count - 1 Step 1

                        token.ThrowIfCancellationRequested()

                        Dim gr_a = BooleanGrid.CreateGrid(min, v1, v2, v3, nx, ny, nz, pre_blast_mesh(i))

                        If na Is Nothing Then

                            na = gr_a

                        Else

                            na = na.Union(gr_a)

                        End If

                        ' Progress is measured over the void meshes; for example, mesh 3 of 10
                        ' gives 30.
                        Dim progress_int = CInt(100 * i / pre_blast_mesh.Count)

                        syncCtx.Post(Sub() ProgressBar1.Value = progress_int, Nothing)

                    Next

                    ' Only blasts ahead of this one in the scenario's order are counted; for the
                    ' first blast, the upper bound is -1 and the loop does not run.
                    For i As Integer = 0 To _blast.Scenario.Blasts.IndexOf(_blast) - 1

                        Dim progress_int As Integer

                        token.ThrowIfCancellationRequested()

                        Dim previous_blast As Blast = _blast.Scenario.Blasts(i)

                        ' Earlier blasts without a break mesh add no cells.
                        If previous_blast.BreakMesh IsNot Nothing Then

                            Dim gr_b = BooleanGrid.CreateGrid(min, v1, v2, v3, nx, ny, nz, previous_blast.BreakMesh)

                            If na Is Nothing Then

                                na = gr_b

                            Else

                                na = na.Union(gr_b)

                            End If

                            Dim current_blast_index As Integer = _blast.Scenario.Blasts.IndexOf(_blast) - 1

                            ' The divisor is the number of earlier blasts minus one, but at least
                            ' 1; for a blast at index 5 it is 4, so i = 2 shows 50.
                            progress_int = CInt(100 * i / If(current_blast_index > 0, current_blast_index, 1))

                            syncCtx.Post(Sub()

                                             ProgressBar1.Text = My.Resources.UI_Strings.str_Analyzing_Prior_Blasts
                                             ProgressBar1.Value = progress_int

                                         End Sub, Nothing)

                        End If

                    Next

                    ' With no void meshes and no earlier break meshes there is nothing to
                    ' subtract, and the run ends with the error message caught below.
                    If na Is Nothing Then

                        Throw New MissingWireframeException("No blast wireframes could be found.")

                    End If

                    ' The cavity is the set of break-mesh cells not already opened by a void or an
                    ' earlier blast.
                    Dim computed_cavity_mesh = BooleanGrid.CreateGrid(min, v1, v2, v3, nx, ny, nz, _blast.BreakMesh)

                    computed_cavity_mesh = computed_cavity_mesh.Intersection(na.Compliment())

                    syncCtx.Post(Sub()

                                     ProgressBar1.ProgressType = DevComponents.DotNetBar.eProgressItemType.Marquee
                                     ProgressBar1.Text = My.Resources.UI_Strings.str_Meshing

                                 End Sub, Nothing)

                    ' The union of opened cells is meshed as the residual.
                    Dim bgm = New BooleanGridMesher(na)

                    Dim residual_mesh As Geometry.Mesh = Nothing

                    Dim residual_error As Exception = Nothing

                    ' Each meshing call catches its own exception, so a failure leaves only that
                    ' mesh Nothing and the run goes on.
                    Try

                        residual_mesh = bgm.Mesh(BooleanGridMesher.BoundaryMeshingMethod.TriangleFirst, 0, token)

                    Catch ex As Exception

                        residual_error = ex

                    End Try

                    bgm = New BooleanGridMesher(computed_cavity_mesh)

                    Dim grid_cavity_mesh As Geometry.Mesh = Nothing
                    Dim grid_cavity_error As Exception = Nothing

                    Try

                        grid_cavity_mesh = bgm.Mesh(BooleanGridMesher.BoundaryMeshingMethod.TriangleFirst, 0, token)

                    Catch ex As Exception

                        grid_cavity_error = ex

                    End Try

                    'init cavity meshes
                    If residual_mesh IsNot Nothing Then

                        ' The residual starts hidden; it can be shown from the tree.
                        m_residual_mesh = New AegisMesh(residual_mesh, Color.White, My.Resources.UI_Strings.str_Void_Voxels, "", AegisMesh.MeshType.Unspecified) With {.Visible = False}

                    End If

                    If grid_cavity_mesh IsNot Nothing Then

                        m_grid_cavity_mesh = New AegisMesh(grid_cavity_mesh, _blast.Color, My.Resources.UI_Strings.str_Cavity_Voxels, "", AegisMesh.MeshType.Unspecified)

                    End If

                    'add cavity meshes to the viewport and the project tree
                    syncCtx.Post(Sub()

                                     BackgroundTreeNode.Expanded = True

                                     If _meshNode IsNot Nothing Then

                                         _meshNode.Visible = False

                                     End If

                                     If m_residual_mesh IsNot Nothing Then

                                         CadViewport.CADMeshes.Add(m_residual_mesh)

                                         m_residual_comparison = New ComparisonMeshNode(m_residual_mesh, _global.ActiveProject)

                                         BackgroundTreeNode.add(m_residual_comparison)

                                     End If

                                     If m_grid_cavity_mesh IsNot Nothing Then

                                         CadViewport.CADMeshes.Add(m_grid_cavity_mesh)

                                         m_grid_cavity_comparison = New ComparisonMeshNode(m_grid_cavity_mesh, _global.ActiveProject)

                                         BackgroundTreeNode.add(m_grid_cavity_comparison)

                                     End If

                                     ProgressBar1.ProgressType = DevComponents.DotNetBar.eProgressItemType.Standard

                                     ProgressBar1.Text = My.Resources.UI_Strings.str_Analyzing_Contacts

                                 End Sub, Nothing)

                    ' Uses the Void and Contact lists that LoadMeshLists filled.
                    Dim blast_volume_calculation_module = New VolumeCalculationModule(pre_blast_mesh, void_mesh)

                    ' Returns the ore and host-rock volumes, their cavity grids and the error
                    ' meshes for this cavity grid.
                    Dim vol_result = blast_volume_calculation_module.GetOreVsHostRockVolumes(computed_cavity_mesh, token)

                    Dim res = blast_volume_calculation_module.MeshOreVolumes(vol_result.OreGridCavity, vol_result.HostRockGridCavity, token)

                    If res.OreMesh IsNot Nothing Then

                        m_ore_volume_mesh = New AegisMesh(res.OreMesh, Color.Red, My.Resources.UI_Strings.str_Ore_Voxels, "", AegisMesh.MeshType.Unspecified)

                    End If

                    If res.HostMesh IsNot Nothing Then

                        m_host_volume_mesh = New AegisMesh(res.HostMesh, Color.Green, My.Resources.UI_Strings.str_Host_Voxels, "", AegisMesh.MeshType.Unspecified)

                    End If

                    syncCtx.Post(Sub()

                                     ' Hides the single-colour cavity so that the red ore and
                                     ' green host meshes that replace it are visible.
                                     If m_grid_cavity_mesh IsNot Nothing Then

                                         m_grid_cavity_mesh.Visible = False

                                     End If

                                     If m_ore_volume_mesh IsNot Nothing Then

                                         CadViewport.CADMeshes.Add(m_ore_volume_mesh)

                                         m_ore_volume_comparison = New ComparisonMeshNode(m_ore_volume_mesh, _global.ActiveProject)

                                         BackgroundTreeNode.add(m_ore_volume_comparison)

                                     End If

                                     If m_host_volume_mesh IsNot Nothing Then

                                         CadViewport.CADMeshes.Add(m_host_volume_mesh)

                                         m_host_volume_comparison = New ComparisonMeshNode(m_host_volume_mesh, _global.ActiveProject)

                                         BackgroundTreeNode.add(m_host_volume_comparison)

                                     End If

                                     'set volume results
                                     _blast.OreVolumeBroken = vol_result.OreVolume

                                     _blast.HostRockVolumeBroken = vol_result.HostRockVolume

                                     _blast.PotentialVolumeErrors = vol_result.ErrorMeshes.Count > 0

                                     ProgressBar1.Visible = False

                                     ' Clears the field only if no newer build has replaced it, so
                                     ' a later run's source stays intact.
                                     If _cancellationTokenSource Is cts Then

                                         _cancellationTokenSource = Nothing

                                     End If

                                     invalid_meshes = vol_result.ErrorMeshes

                                     ' Warnings from the module take priority; otherwise the
                                     ' warning is shown only when error meshes exist.
                                     If Not String.IsNullOrEmpty(blast_volume_calculation_module.Warnings) Then

                                         WarningLabel1.Message = blast_volume_calculation_module.Warnings

                                         WarningLabel1.Image = NotificationLabel.ImageType.Warning

                                         UpdateStatus(False, True)

                                     Else

                                         UpdateStatus(False, invalid_meshes.Count > 0)

                                     End If

                                 End Sub, Nothing)

                Catch ex As MissingWireframeException

                    ' A cancelled run reports nothing, because a newer build or the closing form
                    ' has already taken over.
                    If cts.IsCancellationRequested Then Return

                    'set warning and update user-interface
                    syncCtx.Post(Sub()

                                     WarningLabel1.Message = ex.Message

                                     WarningLabel1.Image = NotificationLabel.ImageType.Errors

                                     UpdateStatus(False, True)

                                     If _cancellationTokenSource Is cts Then

                                         _cancellationTokenSource = Nothing

                                     End If

                                 End Sub, Nothing)

                Catch ex As OperationCanceledException

                End Try

            End Sub)

        ' Returns at once; results reach the form only through the posted delegates.
        _thread.Start()

    End Sub

    Private Sub UpdateStatus(ByVal busy As Boolean, Optional showWarning As Boolean = False)

        ' While busy, OK and the tree are disabled, so the user cannot accept or export part-built
        ' results.
        If busy Then

            ProgressBar1.Visible = True
            WarningLabel1.Visible = False
            okButton.Enabled = False
            ProjectTreeControl1.Enabled = False

        Else

            ProjectTreeControl1.Enabled = True

            ' OK is enabled only when settings exist and the project is not read-only.
            okButton.Enabled = Me._global IsNot Nothing AndAlso Me._global.ReadOnlyMode = False

            ' The warning label and the progress bar take turns in the same status area.
            If showWarning Then

                ProgressBar1.Visible = False
                WarningLabel1.Visible = True

            Else

                WarningLabel1.Visible = False

                ProgressBar1.Visible = True
                ProgressBar1.Text = My.Resources.UI_Strings.str_Complete
                ProgressBar1.Value = 100

                ProgressBar1.ProgressType = DevComponents.DotNetBar.eProgressItemType.Standard

            End If

        End If

    End Sub

    Private Sub ButtonPrint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonPrint.Click

        PrintForm()

    End Sub

    Private Sub ButtonCopyClipboard_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonCopyClipboard.Click

        CopyFormToClipboard()

    End Sub

    ''' <summary>
    ''' Both print buttons open the same print preview.
    ''' </summary>
    Private Sub ButtonSendToPrinter_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonSendToPrinter.Click

        PrintForm()

    End Sub

    Private Sub PrintForm()

        ' The printable document is labelled with the active project's CreatedBy value.
        Dim document = Common.PrintHelper.CreatePrintableFormDocument(Me, _global.ActiveProject.Header.CreatedBy)

        Common.PrintHelper.DisplayPrintPreview(document)

    End Sub

    Private Sub CopyFormToClipboard()

        ' With True as the second argument, the captured image stays on the clipboard after the
        ' application exits.
        Clipboard.SetDataObject(Common.ScreenCapture.Capture(Me), True)

    End Sub

    Private Function GetCurrentDPI() As Single

        Using g As Graphics = Me.CreateGraphics

            ' The horizontal DPI as a multiple of 96; for example, 144 DPI gives 1.5.
            Return g.DpiX / 96.0F

        End Using

    End Function


    ''' <summary>
    ''' Layout of the splitter is suspended during a drag-resize and resumed in OnResizeEnd, so it
    ''' is laid out once rather than at every step.
    ''' </summary>
    Protected Overrides Sub OnResizeBegin(ByVal e As System.EventArgs)

        Me.ExpandableSplitter2.SuspendLayout()
        MyBase.OnResizeBegin(e)

    End Sub

    Protected Overrides Sub OnResizeEnd(ByVal e As System.EventArgs)

        Me.ExpandableSplitter2.ResumeLayout(True)
        MyBase.OnResizeEnd(e)

    End Sub

    ''' <summary>
    ''' Copies every computed mesh under the cavity node into the project.
    ''' </summary>
    Private Sub btn_export_meshes_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_export_meshes.Click

        RecursiveMeshCopy(BackgroundTreeNode)

    End Sub

    Private Sub OreBodyForm_Closing(sender As Object, e As FormClosingEventArgs)

        ' The worker is cancelled here but not joined.
        If _cancellationTokenSource IsNot Nothing Then

            _cancellationTokenSource.Cancel()

        End If

        ' Puts back the volumes captured in the constructor, undoing what the finished builds
        ' wrote.
        If Not _accepted Then

            _blast.OreVolumeBroken = m_ore_volume_broken

            _blast.HostRockVolumeBroken = m_host_rock_volume_broken

            _blast.PotentialVolumeErrors = m_potential_volume_errors

        End If

    End Sub

    Private Sub NotificationLabel1_LinkClicked(sender As Object, e As DevComponents.DotNetBar.MarkupLinkClickEventArgs) Handles WarningLabel1.LinkClicked

        ' These HRef values must match the link names used in the warning message markup.
        Select Case e.HRef

            Case "CaveIssuesDetails"

                AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_WIREFRAME_ISSUES)

            Case "ViewInvalidMeshes"

                ' invalid_meshes is set only when a build has finished.
                Dim mpf = New MeshPropertiesForm(_global, invalid_meshes, My.Resources.UI_Strings.str_Invalid_Meshes)
                DirectCast(mpf, Form).Show(Me)

        End Select

    End Sub

    Private Sub BlastDilutionForm_HelpButtonClicked(sender As Object, e As CancelEventArgs)

        AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_BLAST___BREAK_CAVITY_WINDOW)

    End Sub

    Private Sub ProjectTreeControl1_NodeActionInvoked(ByVal sender As Object, ByVal e As ProjectTree.ProjectTreeNodeEventArgs) Handles ProjectTreeControl1.NodeActionInvoked

        ' The action is chosen from the first node's exact type, and every selected node is then
        ' cast to ComparisonMeshNode.
        Dim projecttreenode_type = e.Nodes(0).GetType()

        If projecttreenode_type = GetType(ComparisonMeshNode) Then

            If e.Action = ComparisonMeshNode.ADD_TO_DRAWING_COMMAND Then

                For Each n In e.Nodes

                    Dim node = DirectCast(n, ComparisonMeshNode)

                    ' The tree's mesh is copied into a new AegisMesh before it is handed to the
                    ' project.
                    Dim c_mesh = New AegisMesh(node.Mesh)

                    AddComparisonMeshToProjectTree(c_mesh)

                Next

                ' The message uses the singular or the plural wording depending on how many nodes
                ' were copied.
                Dim msg = String.Format(My.Resources.UI_Strings.str_added_to_the_Project_wireframes, If(e.Nodes.Count = 1, My.Resources.UI_Strings.str_Mesh1, My.Resources.UI_Strings.str_Meshes))

                MessageBox.Show(Me, msg, My.Resources.UI_Strings.str_Wireframes, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

            End If

        ElseIf projecttreenode_type = GetType(BlastCavityTreeNode) Then

            If e.Action = BlastCavityTreeNode.ADD_TO_DRAWING_COMMAND Then

                RecursiveMeshCopy(e.Nodes(0))

            End If

        End If

    End Sub

    Private Sub RecursiveMeshCopy(ByVal projectTreeNode As AbstractProjectTreeNode)

        ' Only direct children whose exact type is ComparisonMeshNode are copied; the message
        ' below is shown even when there were none.
        Dim blast_node = DirectCast(projectTreeNode, BlastCavityTreeNode)

        If blast_node.Children.Count > 0 Then

            For Each node In blast_node.Children

                If node.GetType = GetType(ComparisonMeshNode) Then

                    Dim cmn = DirectCast(node, ComparisonMeshNode)

                    Dim c_mesh = New AegisMesh(cmn.Mesh)

                    AddComparisonMeshToProjectTree(c_mesh)

                End If

            Next

        End If

        Dim msg = My.Resources.UI_Strings.str_Blast_dilution_meshes_added_to_the

        MessageBox.Show(Me, msg, My.Resources.UI_Strings.str_Wireframes, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

    End Sub


    Private Sub AddComparisonMeshToProjectTree(ByVal mesh As AegisMesh)

        ' Goes into the project visible and grouped under the cavity node's name.
        mesh.Visible = True
        mesh.GroupName = BackgroundTreeNode.Text
        _global.ActiveProject.CADMeshes.Add(mesh)

        ' A clone is wrapped in an inactive node under this form's own wireframe group, so the
        ' viewport and tree here show what was copied.
        Dim invisible_mesh As New AegisMesh(mesh.Clone(), mesh.Color, mesh.Id, String.Empty, AegisMesh.MeshType.Unspecified)
        Dim cmn = New InactiveComparisonMeshNode(invisible_mesh, _global.ActiveProject)

        ' The group node is added to the wireframe collection only on the first copy; later copies
        ' reuse it.
        Dim found As Boolean = False

        If _wireframe_collection_node.Children.Count > 0 Then

            For Each node In _wireframe_collection_node.Children

                If node Is Me._groupNode Then

                    found = True
                    Exit For

                End If

            Next

        End If

        If Not found Then

            _wireframe_collection_node.add(Me._groupNode)

        End If

        _groupNode.add(cmn)
        CadViewport.CADMeshes.Add(invisible_mesh)

    End Sub

End Class
