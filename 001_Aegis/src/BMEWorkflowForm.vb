Imports UU_CAD

''' <summary>
''' The block-model evaluation of a scenario's rings, one step a page: select the rings, build a
''' volume for them (iso-surfaces about the rings, pieces of a mesh split at the ring planes, or
''' ring outlines bridged into meshes), assign the volumes to the rings, and evaluate them against
''' the block model. The steps' controllers are joined through a BlockModelEvaluationController;
''' the viewport shows the project's meshes with the volumes built. OK gives the scenario the
''' evaluation.
''' </summary>
Public Class BMEWorkflowForm
    Inherits ChildFormSuperClass

    ''' <summary>
    ''' Builds one block-model evaluation workflow from a volume-generation controller and the
    ''' control that sets it up, picked by one of three shared factories. The constructor clones the
    ''' scenario and joins the ring selection, volume assignment, evaluation and viewport
    ''' controllers under a BlockModelEvaluationController. Every sub-controller but the original
    ''' scenario works on the clone. Each PropertyChanged of that controller re-runs
    ''' UpdateStepStates, which enables the later steps and OK from the controller's flags. OK calls
    ''' ApplyChanges before closing; Cancel closes without it.
    ''' </summary>
    Private ReadOnly _controller As BlockModelEvaluationController
    Private ReadOnly _generationControl As Control

    Private _pages As TabControl
    Private _selectRingsControl As BMESelectRingsControl
    Private _assignmentControl As MeshToRingAssigner2
    Private _evaluateControl As BMEvaluateControl
    Private _viewport As ViewportWithOptions
    Private _split As SplitContainer
    Private _buttonPanel As Panel
    Private WithEvents _okButton As Button
    Private WithEvents _cancelButton As Button
    Private WithEvents _generateButton As Button

#Region "Factories"

    ''' <summary>The evaluation of iso-surfaces built about the selected rings (each ring's surface is assigned to it).</summary>
    Public Shared Function CreateIsosurafceWorkflow(globalSettings As GlobalSettings, scenario As Scenario) As BMEWorkflowForm
        ' Only meshes of type Void reach the iso-surface controller; all other project meshes are
        ' left out of this workflow.
        Dim voidMeshes = ProjectMeshes(globalSettings).Where(Function(m) m.Type = AegisMesh.MeshType.Void).ToList()
        Dim generation As New IsosurfaceRingsController(voidMeshes)
        Return New BMEWorkflowForm(globalSettings, scenario, generation, New IsosurfaceStepControl(generation), My.Resources.UI_Strings.str_Isosurface_Rings)
    End Function

    ''' <summary>The evaluation of the pieces of a project mesh split at the selected rings' planes.</summary>
    Public Shared Function CreateSplitMeshWorkflow(globalSettings As GlobalSettings, scenario As Scenario) As BMEWorkflowForm
        Dim meshes = ProjectMeshes(globalSettings)
        ' The controller and the tree share one mesh list. The tree's selection reaches the
        ' controller only through the SelectedMeshChanged handler below.
        Dim generation As New SplitMeshController() With {.ProjectMeshes = meshes}
        Dim meshTree As New WireframeComboTree() With {.Dock = DockStyle.Top}
        meshTree.Meshes = meshes
        AddHandler meshTree.SelectedMeshChanged, Sub() generation.MeshToSplit = meshTree.SelectedMesh
        Return New BMEWorkflowForm(globalSettings, scenario, generation, meshTree, My.Resources.UI_Strings.str_Split_Mesh_Along_Ring_Planes)
    End Function

    ''' <summary>The evaluation of the meshes bridged between the outlines of the selected rings, ring set by ring set.</summary>
    Public Shared Function CreateConnectRingOutlinesWorkflow(globalSettings As GlobalSettings, scenario As Scenario) As BMEWorkflowForm
        ' The same bridge instance goes to the generation controller and to the outlines control,
        ' so what the user sets in the control is what GenerateMeshes later uses.
        Dim bridge As New BridgeRingOutlinesController() With {
            .GenerateOutlineController = New GenerateRingOutlineController() With {
                .Meshes = ProjectMeshes(globalSettings)}}
        Dim generation As New BMEConnectRingOutlinesController() With {.Controller = bridge}
        Dim outlines As New BridgeRingOutlinesControl() With {.Dock = DockStyle.Fill, .ShowGroupName = False}
        outlines.Initialize(bridge, globalSettings)
        Return New BMEWorkflowForm(globalSettings, scenario, generation, outlines, My.Resources.UI_Strings.str_ConnectRingOutlines)
    End Function

    Private Shared Function ProjectMeshes(globalSettings As GlobalSettings) As AegisMeshList
        ' Each call builds a new list from the active project's CAD meshes, skipping entries that
        ' are not AegisMesh, so the controllers never share one list instance.
        Return New AegisMeshList(globalSettings.ActiveProject.CADMeshes.OfType(Of AegisMesh)())
    End Function

#End Region

    ''' <summary>The workflow of the scenario with the given volume step (its controller and the control that sets it up).</summary>
    Private Sub New(globalSettings As GlobalSettings, scenario As Scenario, generation As AbstractVolumeGenerationController,
                    generationControl As Control, title As String)
        MyBase.New(globalSettings)
        ' This must be stored before InitializeComponent, which places it on the Wireframe page.
        _generationControl = generationControl
        InitializeComponent()
        Text = My.Resources.UI_Strings.str_Block_Model_Evaluation & " - " & title
        _generateButton.Text = title

        ' The steps edit only the clone, so Cancel leaves the given scenario as it was; OK passes
        ' both to the controller through ApplyChanges.
        Dim cloneScenario As Scenario = scenario.Clone()
        _controller = New BlockModelEvaluationController() With {
            .OriginalScenario = scenario,
            .CloneScenario = cloneScenario,
            .Meshes = ProjectMeshes(globalSettings).ToList(),
            .SelectRingsController = New BMESelectRingsController() With {.Scenario = cloneScenario},
            .VolumeGenerationController = generation,
            .VolumeAssignmentController = New BMEVolumeAssignmentController() With {.MeshAssignments = New Dictionary(Of AegisMesh, RingEntity)},
            .EvaluateRingsController = New BlockModelEvaluateRingsController() With {.EvaluationName = My.Resources.UI_Strings.str_Block_Model_Evaluation},
            .ViewportController = New BMECADViewportController(ProjectMeshes(globalSettings), cloneScenario)}

        ' The controls are bound after InitializeComponent has created them and after the
        ' controller exists.
        _selectRingsControl.Controller = _controller.SelectRingsController
        _assignmentControl.Controller = _controller.VolumeAssignmentController
        _evaluateControl.Initialize(globalSettings, _controller.EvaluateRingsController)
        _viewport.Controller = _controller.ViewportController

        ' The iso-surface of a ring belongs to that ring: its surfaces are assigned as they were built.
        Dim isosurfaces = TryCast(generation, IsosurfaceRingsController)
        ' Only the iso-surface workflow assigns by itself; in the split and outline workflows the
        ' user assigns volumes on the assignment page.
        If isosurfaces IsNot Nothing Then
            AddHandler generation.VolumesGenerated, Sub()
                                                        ' The assignments are read after each generation,
                                                        ' and a null dictionary leaves the current
                                                        ' assignments alone.
                                                        If isosurfaces.MeshToRingAssignments IsNot Nothing Then _controller.VolumeAssignmentController.AssignMeshesFromDictionary(isosurfaces.MeshToRingAssignments)
                                                    End Sub
        End If
        ' Any property change recalculates all enabled states; the direct call below sets them
        ' before the first change arrives.
        AddHandler _controller.PropertyChanged, Sub() UpdateStepStates()
        AddHandler _controller.MeshExportRequested, AddressOf OnMeshExportRequested
        UpdateStepStates()
    End Sub

    ''' <summary>Each step opens once the step before it is done; OK once the rings are evaluated.</summary>
    Private Sub UpdateStepStates()
        ' One flag drives both the generate button and the assignment page, so volumes can be
        ' built only where they can also be assigned.
        _generateButton.Enabled = _controller.isVolumeAssignmentAvailable
        _assignmentControl.Enabled = _controller.isVolumeAssignmentAvailable
        _evaluateControl.Enabled = _controller.isEvaluationAvailable
        _okButton.Enabled = _controller.AreRingsEvaluated
    End Sub

    Private Sub GenerateButton_Click(sender As Object, e As EventArgs) Handles _generateButton.Click
        _controller.VolumeGenerationController.GenerateMeshes()
        Dim connect = TryCast(_controller.VolumeGenerationController, BMEConnectRingOutlinesController)
        ' Only the outline-bridging controller reports warnings; the other generation controllers
        ' finish silently.
        If connect IsNot Nothing AndAlso connect.HasWarnings Then
            MessageBox.Show(Me, connect.Warning, Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    ''' <summary>The volumes, named by their rings, go to the project under the group asked for.</summary>
    Private Sub OnMeshExportRequested(sender As Object, e As BMEVolumeAssignmentController.ExportMeshesButtonClickedEventArgs)
        ' A null mesh set does nothing. Otherwise each mesh gets the requested group name before
        ' it is added to the project, then one message lists the group.
        If e.Meshes Is Nothing Then Return
        For Each mesh As AegisMesh In e.Meshes
            mesh.GroupName = e.GroupName
            _global.ActiveProject.CADMeshes.Add(mesh)
        Next
        MessageBox.Show(Me, String.Format(My.Resources.UI_Strings.str_The_meshes_were_added_to_the_project, Environment.NewLine, e.GroupName),
                        My.Resources.UI_Strings.str_Meshes_Added_to_Project, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub OkButton_Click(sender As Object, e As EventArgs) Handles _okButton.Click
        ' ApplyChanges runs before the result is set, so a caller that sees DialogResult.OK finds
        ' the scenario already updated.
        _controller.ApplyChanges()
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub CancelButton_Click(sender As Object, e As EventArgs) Handles _cancelButton.Click
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    Private Sub InitializeComponent()
        _pages = New TabControl With {.Dock = DockStyle.Fill}
        _selectRingsControl = New BMESelectRingsControl With {.Dock = DockStyle.Fill, .Title = My.Resources.UI_Strings.str_Rings}
        _assignmentControl = New MeshToRingAssigner2 With {.Dock = DockStyle.Fill}
        _evaluateControl = New BMEvaluateControl With {.Dock = DockStyle.Fill}
        _viewport = New ViewportWithOptions With {.Dock = DockStyle.Fill}
        _split = New SplitContainer With {.Dock = DockStyle.Fill, .SplitterDistance = 360}
        _buttonPanel = New Panel With {.Dock = DockStyle.Bottom, .Height = 36}
        _okButton = New Button With {.Text = My.Resources.UI_Strings.str_OK, .Anchor = AnchorStyles.Right Or AnchorStyles.Bottom, .Size = New Size(80, 26)}
        _cancelButton = New Button With {.Text = My.Resources.UI_Strings.str_Cancel, .Anchor = AnchorStyles.Right Or AnchorStyles.Bottom, .Size = New Size(80, 26)}
        _generateButton = New Button With {.Dock = DockStyle.Bottom, .Height = 28}

        SuspendLayout()
        AddPage(My.Resources.UI_Strings.str_Rings, _selectRingsControl)
        Dim generationPage = AddPage(My.Resources.UI_Strings.str_Wireframe, _generationControl)
        generationPage.Controls.Add(_generateButton)
        AddPage(My.Resources.UI_Strings.str_Assign_to, _assignmentControl)
        AddPage(My.Resources.UI_Strings.str_Evaluation, _evaluateControl)

        _split.Panel1.Controls.Add(_pages)
        _split.Panel2.Controls.Add(_viewport)

        _okButton.Location = New Point(_buttonPanel.Width - 176, 5)
        _cancelButton.Location = New Point(_buttonPanel.Width - 88, 5)
        _buttonPanel.Controls.Add(_okButton)
        _buttonPanel.Controls.Add(_cancelButton)

        Controls.Add(_split)
        Controls.Add(_buttonPanel)
        AcceptButton = _okButton
        CancelButton = _cancelButton
        ClientSize = New Size(1100, 700)
        Name = "BMEWorkflowForm"
        StartPosition = FormStartPosition.CenterParent
        ResumeLayout(False)
    End Sub

    Private Function AddPage(title As String, content As Control) As TabPage
        Dim page As New TabPage(title)
        ' A control's own docking is kept and only None becomes Fill. For example, the split
        ' workflow's mesh tree stays docked at the top, with the generate button at the bottom of
        ' the same page.
        content.Dock = If(content.Dock = DockStyle.None, DockStyle.Fill, content.Dock)
        page.Controls.Add(content)
        _pages.TabPages.Add(page)
        Return page
    End Function

    ''' <summary>The iso-surface step: the distance from the rings and the resolution of the surface.</summary>
    Private Class IsosurfaceStepControl
        Inherits UserControl

        Public Sub New(controller As IsosurfaceRingsController)
            Dim layout As New TableLayoutPanel With {.Dock = DockStyle.Top, .ColumnCount = 2, .RowCount = 2, .AutoSize = True}
            ' The initializer assigns members in order, so Maximum is raised to 1000 before Value
            ' is set. With the default maximum of 100, a distance of 150 would be rejected,
            ' because NumericUpDown throws on a Value outside Minimum..Maximum. The controller's
            ' starting values must therefore lie in these ranges.
            Dim distance As New NumericUpDown With {.DecimalPlaces = 2, .Increment = 0.1D, .Maximum = 1000D, .Value = CDec(controller.IsoDistance)}
            Dim resolution As New NumericUpDown With {.DecimalPlaces = 2, .Increment = 0.05D, .Minimum = 0.01D, .Maximum = 100D, .Value = CDec(controller.Resolution)}
            ' The handlers are attached after the starting values are set, so loading the controls
            ' does not write the same values back to the controller.
            AddHandler distance.ValueChanged, Sub() controller.IsoDistance = CDbl(distance.Value)
            AddHandler resolution.ValueChanged, Sub() controller.Resolution = CDbl(resolution.Value)
            layout.Controls.Add(New Label With {.Text = My.Resources.UI_Strings.str_Distance, .AutoSize = True}, 0, 0)
            layout.Controls.Add(distance, 1, 0)
            layout.Controls.Add(New Label With {.Text = My.Resources.UI_Strings.str_Resolution, .AutoSize = True}, 0, 1)
            layout.Controls.Add(resolution, 1, 1)
            Controls.Add(layout)
        End Sub
    End Class

End Class
