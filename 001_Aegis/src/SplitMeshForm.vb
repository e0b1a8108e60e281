' Lets the user pick one of the project's Aegis meshes in the tree, tick scenario rings as cut
' planes, and export the split result back into the active project under a group name. The form
' holds a single SplitMeshExportController, and its sub-controllers do the work. The form reacts
' to the controller's events by showing or hiding the progress panel and turning the OK button on
' or off. OK becomes usable only after a generation finishes with at least two meshes.
Option Strict On
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Controls
Imports calmeZo.UI.Controls
Imports UUBase.Common
Imports UU_CAD
Imports System.Windows.Forms

Public Class SplitMeshForm
    Inherits ChildFormSuperClass

    ''' <summary>
    ''' WithEvents is needed for the Handles clauses on the controller's events below.
    ''' </summary>
    Private WithEvents _controller As SplitMeshExportController

    ''' <summary>The form splitting a mesh of the project at the planes of the scenario's rings that are ticked.</summary>
    Public Sub New(globalSettings As GlobalSettings, scenario As Scenario)
        MyBase.New(globalSettings)
        InitializeComponent()
        ' OfType keeps only AegisMesh entries, so other mesh types in CADMeshes never reach the
        ' tree.
        Dim meshes As New AegisMeshList(globalSettings.ActiveProject.CADMeshes.OfType(Of AegisMesh)())
        _controller = New SplitMeshExportController() With {
            .CloneScenario = scenario,
            .SplitMeshController = New SplitMeshController(),
            .SelectRingsController = New BMESelectRingsController() With {.Scenario = scenario}
        }
        ' The rings ticked give the split its planes; the mesh picked in the tree is split at them.
        SelectBMERingsControl.Controller = _controller.SelectRingsController
        WireframeComboTree1.Meshes = meshes
        ' Binding runs only after _controller exists, because the controller is the binding's data
        ' source.
        DataBindingFirstControls()
    End Sub

    Private Sub SplitMeshForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        OnFormClosing()
    End Sub

    Private Sub DataBindingFirstControls()
        ' Clearing first lets this method run again without adding a second binding to Text, which
        ' WinForms rejects.
        textbox_group_name.DataBindings.Clear()
        ' OnPropertyChanged pushes each keystroke into GroupName, so OnApplyClicked sees the typed
        ' name even if the box still has focus.
        textbox_group_name.DataBindings.Add(New Binding("Text", _controller, SplitMeshExportController.PI_GROUP_NAME, False, DataSourceUpdateMode.OnPropertyChanged))
    End Sub

    Private Sub DataBindingCadViewport()
        With _globalBindings.BindingProperty(AegisProperties.CadViewport)
            .Add(TreeAndViewportCombo1.CadViewport, AegisProperties.CadViewportDynamicRenderScene, AegisProperties.CadViewportDynamicRenderScene)
            .Add(TreeAndViewportCombo1.CadViewport, AegisProperties.CadViewportStaticRenderScene, AegisProperties.CadViewportStaticRenderScene)
            .Add(TreeAndViewportCombo1.CadViewport, AegisProperties.CadViewportSelectedSingleObject, AegisProperties.CadViewportSelectedSingleObject)
            .Add(TreeAndViewportCombo1.CadViewport, AegisProperties.CadViewportActiveHandle, AegisProperties.CadViewportActiveHandle)
            .Add(TreeAndViewportCombo1.CadViewport, AegisProperties.CadViewportSingleManipulationBegun, AegisProperties.CadViewportSingleManipulationBegun)
            .Add(TreeAndViewportCombo1.CadViewport, AegisProperties.CadViewportSingleManipulationFinished, AegisProperties.CadViewportSingleManipulationFinished)
            .Add(TreeAndViewportCombo1.CadViewport, AegisProperties.CadViewportMeshManipulationBegun, AegisProperties.CadViewportMeshManipulationBegun)
            .Add(TreeAndViewportCombo1.CadViewport, AegisProperties.CadViewportMeshManipulationFinished, AegisProperties.CadViewportMeshManipulationFinished)
            .Add(TreeAndViewportCombo1.CadViewport, AegisProperties.CadViewportPolylineChanged, AegisProperties.CadViewportPolylineChanged)
            .Add(TreeAndViewportCombo1.CadViewport, AegisProperties.CadViewportSelectionBoxVisible, AegisProperties.CadViewportSelectionBoxVisible)
            .Add(TreeAndViewportCombo1.CadViewport, AegisProperties.CadViewportSelectionChangeBegun, AegisProperties.CadViewportSelectionChangeBegun)
            .Add(TreeAndViewportCombo1.CadViewport, AegisProperties.CadViewportSelectionChangeFinished, AegisProperties.CadViewportSelectionChangeFinished)
            .Add(TreeAndViewportCombo1.CadViewport, AegisProperties.CadViewportSelectionMode, AegisProperties.CadViewportSelectionMode)
            .Add(TreeAndViewportCombo1.CadViewport, AegisProperties.CadViewportSelectedMesh, AegisProperties.CadViewportSelectedMesh)
            .Add(TreeAndViewportCombo1.CadViewport, AegisProperties.CadViewportMeshSelectionMode, AegisProperties.CadViewportMeshSelectionMode)
            .Add(TreeAndViewportCombo1.CadViewport, AegisProperties.CadViewportSelectedMeshId, AegisProperties.CadViewportHoveredMeshId)
            .Add(TreeAndViewportCombo1.CadViewport, AegisProperties.CadViewportSelectedMeshTolerance, AegisProperties.CadViewportHoveredMeshTolerance)
        End With
    End Sub

    ''' <summary>
    ''' Disables OK when the generated volumes are cleared; only VolumesGenerated turns it back on.
    ''' </summary>
    Private Sub ClearSelection() Handles _controller.VolumesCleared
        WireframeComboTree1.ClearSelection()
        okButton.Enabled = False
    End Sub

    Private Sub CheckForGenerationAfterClear() Handles _controller.VolumesGenerated
        Const MinimumNumberOfMeshes As Integer = 1
        SetGenerationProgressVisible(False)
        ' A split must give more than one piece. For example, Count = 1 leaves OK off, and Count =
        ' 2 turns it on. The Nothing check stops Count from being read when no meshes were
        ' produced.
        Dim isMeshGenerationPossible As Boolean = _controller.SplitMeshController.GeneratedMeshes IsNot Nothing AndAlso _controller.SplitMeshController.GeneratedMeshes.Count > MinimumNumberOfMeshes
        okButton.Enabled = isMeshGenerationPossible
    End Sub

    ''' <summary>
    ''' OK stays off for the whole run, so meshes cannot be exported while a generation is still
    ''' going.
    ''' </summary>
    Private Sub OnVolumeGenerationStarted(sender As Object, e As EventArgs) Handles _controller.VolumeGenerationStarted
        SetGenerationProgressVisible(True)
        okButton.Enabled = False
    End Sub

    Private Sub OnProcessProgressUpdated(sender As Object, e As AbstractVolumeGenerationController.ProgressUpdatedEventargs) Handles _controller.ProgressUpdated
        ProgressBar1.StatusText = e.Message
        ' Clamps the reported percentage to the bar's 0..100 range. For example, 130 shows as 100
        ' and -5 shows as 0.
        ProgressBar1.Value = UUBase.Common.Math.Ranges.Clamp(Of Integer)(0, 100, e.Percentage)
    End Sub

    ''' <summary>
    ''' Only hides the progress panel; OK stays off from the start of the run, so a cancelled run
    ''' cannot be exported.
    ''' </summary>
    Private Sub OnGenerationCanceled(sender As Object, e As EventArgs) Handles _controller.ProcessCanceled
        SetGenerationProgressVisible(False)
    End Sub

    ''' <summary>
    ''' Hides the progress panel before showing the message, with the form as owner so the box
    ''' appears in front of it.
    ''' </summary>
    Private Sub OnGenerationError(sender As Object, e As AbstractVolumeGenerationController.ProcessErrorEventargs) Handles _controller.ProcessErrorOccurred
        SetGenerationProgressVisible(False)
        MessageBox.Show(Me, e.Message, My.Resources.UI_Strings.str_Aegis_Exception_Occurred)
    End Sub

    Private Sub OnCancelGenerationClicked(sender As Object, e As EventArgs) Handles btn_cancel_gen.Click
        ' Asks the split controller to stop. The form then waits for ProcessCanceled,
        ' ProcessErrorOccurred or VolumesGenerated to restore the controls.
        _controller.SplitMeshController.CancelMeshGeneration()
    End Sub

    ''' <summary>
    ''' Cancels any running generation so it does not go on after the form closes; skipped in design
    ''' mode.
    ''' </summary>
    Private Sub OnFormClosing()
        If Not DesignMode Then
            _controller.SplitMeshController.CancelMeshGeneration()
        End If
    End Sub

    Private Sub OnZoomToAllButtonClicked()
        Me.TreeAndViewportCombo1.CadViewport.ZoomFit()
    End Sub

    Private Sub SelectMesh() Handles WireframeComboTree1.SelectedMeshChanged
        ' InitializeComponent runs before _controller is assigned, so a selection event raised
        ' during setup must not reach the controller.
        If _controller IsNot Nothing Then
            _controller.SelectMesh(WireframeComboTree1.SelectedMesh)
        End If
    End Sub

    Private Sub OnCancelClicked(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub OnApplyClicked(sender As Object, e As EventArgs) Handles okButton.Click
        ' With a blank or whitespace-only name, the user is asked for one, and the suggested text
        ' is built from the Id of the mesh being split. If the input box returns Nothing, the
        ' method returns: nothing is exported and the form stays open.
        If String.IsNullOrWhiteSpace(_controller.GroupName) Then
            Dim newGroupName = calmeZo.UI.Controls.Dialogs.DialogFactory.InputBox(My.Resources.UI_Strings.str_GroupName_, My.Resources.UI_Strings.str_ExportWireframesToProject, String.Format(My.Resources.UI_Strings.str_Split_Meshes, _controller.SplitMeshController.MeshToSplit.Id), True)
            If newGroupName Is Nothing Then
                Return
            End If
            _controller.GroupName = newGroupName
        End If

        ' Every mesh the controller returns is added to the active project's CADMeshes before the
        ' confirmation message names the group.
        Dim meshes As AegisMeshList = _controller.GetExportMeshes
        For Each meshtToExport In meshes
            _global.ActiveProject.CADMeshes.Add(meshtToExport)
        Next
        Dim infoMessage As String = String.Format(My.Resources.UI_Strings.str_The_meshes_were_added_to_the_project, Environment.NewLine, _controller.GroupName)
        MessageBox.Show(Me, infoMessage, My.Resources.UI_Strings.str_Meshes_Added_to_Project, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        ' DialogResult is set only on this path, so the caller can tell a successful export from a
        ' close through Cancel.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Shows or hides the progress panel and locks or unlocks the inputs to match. While it is
    ''' shown, the mesh tree, ring selection and group name are disabled, so the input to a running
    ''' split cannot change. OK is left to the callers.
    ''' </summary>
    Private Sub SetGenerationProgressVisible(ByVal m_visible As Boolean)
        panel_progress.Visible = m_visible
        WireframeComboTree1.Enabled = Not m_visible
        SelectBMERingsControl.Enabled = Not m_visible
        textbox_group_name.Enabled = Not m_visible
        If m_visible Then
            Me.Cursor = Cursors.WaitCursor
        Else
            Me.Cursor = Cursors.Default
            ' Resets the bar to 0 with no status text, so the next run does not start from the
            ' last run's values.
            ProgressBar1.Value = 0
            ProgressBar1.StatusText = String.Empty
        End If
    End Sub

End Class
