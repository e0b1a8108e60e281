' Debug-form test handlers for mesh cutting, undoable commands, workflows and view controls. Most
' click handlers call WorkflowUI and clear panel_preview, then either open a form or control
' directly or start an interactive state. The interactive tests configure the shared
' SelectMeshState singleton, hand it to _stateManager, enable the viewport and hide the form. A
' StateEnded handler then shows the form, detaches itself, reads the selection set and runs the
' test. The selection set must be cleared and configured before SetState, and each handler must
' detach itself so that it runs once per click.
Imports UUBase.Common.Math.Geometry

Imports UU_CAD.Algorithm


Partial Public Class NewDebugForm
	Inherits Aegis.ChildFormSuperClass
	Implements System.ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' Viewport whose CADMeshes collection the cutting tests add results to and remove originals
    ''' from; it is enabled before a state starts so that picks can reach it.
    ''' </summary>
    Private cadViewportControl As UU_CAD.CADViewportControl
    Private menu_BackfaceAsGray As DevComponents.DotNetBar.ButtonItem
    Private menu_ShowSurface As DevComponents.DotNetBar.ButtonItem

#Region "SelectMeshState Test"


    Private Sub btn_TestSelectMesh_Click(sender As Object, e As EventArgs)
        WorkflowUI(DirectCast(sender, DevComponents.DotNetBar.ButtonItem))
        panel_preview.Controls.Clear()
        _stateManager.SetState(NewPolylineFromClippingPlaneState.getInstance)
        ' The handler is attached after SetState and removed inside
        ' TestSelectMeshState_StateEnded, so it runs once per click rather than piling up across
        ' repeated clicks.
        AddHandler _stateManager.StateEnded, AddressOf TestSelectMeshState_StateEnded
        cadViewportControl.Enabled = True
        ' Hiding the form leaves the viewport free for interaction; the matching StateEnded
        ' handler makes the form visible again.
        Me.Visible = False
    End Sub

    Private Sub TestSelectMeshState_StateEnded(state As UIState)
        Me.Visible = True
        RemoveHandler _stateManager.StateEnded, AddressOf TestSelectMeshState_StateEnded
    End Sub

#End Region


#Region "RingCutMesh Test"

    Private Sub btn_TestRingCutMesh_Click(sender As Object, e As EventArgs)
        WorkflowUI(DirectCast(sender, DevComponents.DotNetBar.ButtonItem))
        panel_preview.Controls.Clear()
        ' Clearing and configuring the singleton before SetState keeps picks left over from an
        ' earlier test out of this test's result.
        SelectMeshState.getInstance.SelectionSet.Clear()
        SelectMeshState.getInstance.Message = "Select a mesh"
        SelectMeshState.getInstance.DesiredNumberOfMeshes = 1
        _stateManager.SetState(SelectMeshState.getInstance)
        AddHandler _stateManager.StateEnded, AddressOf Me.RingCutMeshTest_StateEnded
        cadViewportControl.Enabled = True
        Me.Visible = False
    End Sub


    ''' <summary>
    ''' Cuts the picked mesh with every ring plane of the active ring set in order, feeding each
    ''' ring's pieces into the next ring's cut. For example, if the first ring splits the mesh into
    ''' 2 pieces and the second ring splits each of those in two, 4 pieces remain.
    ''' </summary>
    Private Sub RingCutMeshTest_StateEnded(state As UIState)
        Me.Visible = True
        ' The output control is added before the early returns, so an invalid selection still
        ' leaves an empty output box in the panel.
        Dim debugOutput As New BasicDebugOutputControl
        panel_preview.Controls.Add(debugOutput)
        RemoveHandler _stateManager.StateEnded, AddressOf Me.RingCutMeshTest_StateEnded
        Dim selectionSet = SelectMeshState.getInstance().SelectionSet
        ' The test runs only when exactly one item was picked and that item is an AegisMesh;
        ' otherwise it returns with no cuts.
        If selectionSet.Count <> 1 Then
            Return
        End If
        If TypeOf selectionSet(0) IsNot AegisMesh Then
            Return
        End If
        Dim mesh = selectionSet(0)
        ' Cutting works on a copy, and the original stays in the viewport until it is replaced
        ' after the loop.
        Dim aegisMeshCopy = New AegisMesh(mesh)

        debugOutput.RichTextBox1.Text = $"Mesh {aegisMeshCopy.Id}"
        debugOutput.RichTextBox1.AppendText(Environment.NewLine)
        Dim resultMeshList As New List(Of UU_CAD.CADMesh)
        Dim cutMeshes As New List(Of UU_CAD.CADMesh)
        Dim rs = _global.ActiveProject.ActiveScenario.ActiveRingSet

        resultMeshList.Add(aegisMeshCopy)
        For Each ringenity In rs.RingEntities


            'cuts through resultMeshList for the current ring
            cutMeshes = New List(Of UU_CAD.CADMesh)()
            debugOutput.RichTextBox1.AppendText(String.Format("Cutting with ring {0}", ringenity.Id))
            debugOutput.RichTextBox1.AppendText(Environment.NewLine)
            Dim cuttingPlane As Plane3 = ringenity.Ring.plane
            ' When a next ring exists, the plane is reversed if isFacing reports that ring's
            ' point. The last ring has no next ring, so it is reversed if isFacing does not report
            ' the previous ring's point.
            If RingsetActions.GetNextRing(rs, ringenity) IsNot Nothing Then
                If cuttingPlane.isFacing(RingsetActions.GetNextRing(rs, ringenity).Ring.plane.arbitraryPoint()) Then
                    cuttingPlane = cuttingPlane.reversed()
                End If
            ElseIf RingsetActions.GetPreviousRing(rs, ringenity) IsNot Nothing AndAlso Not cuttingPlane.isFacing(RingsetActions.GetPreviousRing(rs, ringenity).Ring.plane.arbitraryPoint()) Then
                cuttingPlane = cuttingPlane.reversed()
            End If
            For Each entity In resultMeshList
                ' SplitMesh can return several pieces per input, and all of them are collected for
                ' this ring.
                Dim meshes = entity.SplitMesh(cuttingPlane)
                cutMeshes.AddRange(meshes)
            Next


            'debug output
            debugOutput.RichTextBox1.AppendText(String.Format("Cut mesh generated {0} meshes", cutMeshes.Count))
            debugOutput.RichTextBox1.AppendText(Environment.NewLine)


            'add intermediate divided meshes into the displayed set
            resultMeshList = New List(Of UU_CAD.CADMesh)(cutMeshes)
        Next

        ' The picked original is removed so that only the pieces are displayed.
        cadViewportControl.CADMeshes.Remove(mesh)
        Dim index = 0
        For Each item In resultMeshList
            'translate to avoid pick error
            Dim translatedMesh = item.translate(New Vector3(0.0000001, 0.0000001, 0.0000001))
            ' Names run in loop order, for example "resultMesh 12-0" and "resultMesh 12-1" for a
            ' copy whose Id is 12.
            Dim resultMesh = New AegisMesh(translatedMesh, $"resultMesh {aegisMeshCopy.Id}-{index}", AegisMesh.MeshType.Unspecified)
            cadViewportControl.CADMeshes.Add(resultMesh)
            index += 1
        Next
        debugOutput.RichTextBox1.AppendText("Created meshes corresponding to the final mesh updated in the ringset.")
    End Sub


#End Region

#Region "Split to Faces Test"


    Private Sub btn_TestSplitIntoFaces_Click(sender As Object, e As EventArgs)
        WorkflowUI(DirectCast(sender, DevComponents.DotNetBar.ButtonItem))
        panel_preview.Controls.Clear()
        SelectMeshState.getInstance.SelectionSet.Clear()
        SelectMeshState.getInstance.Message = "Select a mesh"
        SelectMeshState.getInstance.DesiredNumberOfMeshes = 1
        _stateManager.SetState(SelectMeshState.getInstance)
        AddHandler _stateManager.StateEnded, AddressOf Me.TestSplitIntoFacesTest_StateEnded
        cadViewportControl.Enabled = True
        Me.Visible = False
    End Sub


    ''' <summary>
    ''' Runs the same ring-by-ring cutting loop as the ring-cut test, but displays the meshes
    ''' returned by GetClosers rather than the cut pieces.
    ''' </summary>
    Private Sub TestSplitIntoFacesTest_StateEnded(state As UIState)
        Me.Visible = True
        Dim debugOutput As New BasicDebugOutputControl
        panel_preview.Controls.Add(debugOutput)
        RemoveHandler _stateManager.StateEnded, AddressOf Me.TestSplitIntoFacesTest_StateEnded
        Dim selectionSet = SelectMeshState.getInstance().SelectionSet
        If selectionSet.Count <> 1 Then
            Return
        End If
        Dim mesh = selectionSet.First()
        ' The check is against Nothing rather than the AegisMesh type check the other handlers
        ' use.
        If mesh Is Nothing Then
            Return
        End If
        Dim aegisMeshCopy = New AegisMesh(mesh)


        Dim resultMeshList As New List(Of UU_CAD.CADMesh)
        Dim cutMeshes As New List(Of UU_CAD.CADMesh)
        Dim trashMeshes As New List(Of UU_CAD.CADMesh)
        Dim matchingProjectedMeshes As New List(Of UU_CAD.CADMesh)
        Dim rs = _global.ActiveProject.ActiveScenario.ActiveRingSet

        resultMeshList.Add(aegisMeshCopy)
        For Each ringenity In _global.ActiveProject.ActiveScenario.ActiveRingSet.RingEntities


            'cuts through resultMeshList for the current ring
            cutMeshes = New List(Of UU_CAD.CADMesh)()

            'Update the plane
            Dim cuttingPlane As Plane3 = ringenity.Ring.plane
            If RingsetActions.GetNextRing(rs, ringenity) IsNot Nothing Then
                If cuttingPlane.isFacing(RingsetActions.GetNextRing(rs, ringenity).Ring.plane.arbitraryPoint()) Then
                    cuttingPlane = cuttingPlane.reversed()
                End If
            ElseIf RingsetActions.GetPreviousRing(rs, ringenity) IsNot Nothing AndAlso Not cuttingPlane.isFacing(RingsetActions.GetPreviousRing(rs, ringenity).Ring.plane.arbitraryPoint()) Then
                cuttingPlane = cuttingPlane.reversed()
            End If

            For Each entity In resultMeshList
                Dim meshes = entity.SplitMesh(cuttingPlane)
                cutMeshes.AddRange(meshes)
                ' trashMeshes is never reset inside the loop, so it gathers closers from every
                ' ring applied to every intermediate piece.
                trashMeshes.AddRange(entity.GetClosers(cuttingPlane))
            Next


            'add intermediate divided meshes into the displayed set
            resultMeshList = New List(Of UU_CAD.CADMesh)(cutMeshes)
        Next
        Dim index = 0
        Dim meshes2D As New List(Of AegisMesh)
        resultMeshList.Reverse()
        For Each item In trashMeshes
            ' Each closer is wrapped as an AegisMesh and placed in the "Meshes for Isosurface
            ' Test" group before it is added to the viewport.
            Dim resultMesh = New AegisMesh(item, $"resultMesh {aegisMeshCopy.Id}-{index}", AegisMesh.MeshType.Unspecified)
            resultMesh.GroupName = "Meshes for Isosurface Test"
            meshes2D.Add(resultMesh)

            cadViewportControl.CADMeshes.Add(resultMesh)
            index += 1
        Next
        ' The original is made transparent rather than removed, so the closers drawn inside it
        ' remain visible.
        mesh.SetMeshTransparency(True)
        debugOutput.RichTextBox1.AppendText("Created meshes corresponding to the final mesh updated in the ringset.")
    End Sub

#End Region

    ''' <summary>
    ''' ShowDialog blocks until the command test form is closed.
    ''' </summary>
    Private Sub btn_TestAbstractUndoableCommand_Click(sender As Object, e As EventArgs)
        WorkflowUI(DirectCast(sender, DevComponents.DotNetBar.ButtonItem))
        panel_preview.Controls.Clear()
        Dim testForm As New TestAbstractUndoableCommandForm(_global)
        testForm.ShowDialog()
    End Sub

    Private Sub btn_TestAbstractCompoundCommand_Click(sender As Object, e As EventArgs)
        WorkflowUI(DirectCast(sender, DevComponents.DotNetBar.ButtonItem))
        panel_preview.Controls.Clear()
        Dim testForm As New TestAbstractCompoundCommandForm(_global)
        testForm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Opens the exception-email form using the local MRU file constant from the project constants.
    ''' </summary>
    Private Sub btn_EmailException_Click(sender As Object, e As EventArgs)
        _global.ShowEmailExceptionForm(ProjectConstants.LocalMRUFile)
    End Sub

    ''' <summary>
    ''' Builds the isosurface workflow for the active scenario and shows it through
    ''' ShowDataEntryDetailForm.
    ''' </summary>
    Private Sub btn_TestBMEWorkflow_Click(sender As Object, e As EventArgs)
        Dim workflowForm As BMEWorkflowForm
        WorkflowUI(DirectCast(sender, DevComponents.DotNetBar.ButtonItem))
        panel_preview.Controls.Clear()
        workflowForm = BMEWorkflowForm.CreateIsosurafceWorkflow(_global,
                                                    _global.ActiveProject.ActiveScenario)
        ShowDataEntryDetailForm(workflowForm)
    End Sub

    ''' <summary>
    ''' Same pattern as the BME workflow test, but it builds the split-mesh workflow.
    ''' </summary>
    Private Sub btn_TestSplitMeshWorkflow_Click(sender As Object, e As EventArgs)
        Dim workflowForm As BMEWorkflowForm
        WorkflowUI(DirectCast(sender, DevComponents.DotNetBar.ButtonItem))
        panel_preview.Controls.Clear()
        workflowForm = BMEWorkflowForm.CreateSplitMeshWorkflow(_global,
                                                    _global.ActiveProject.ActiveScenario)
        ShowDataEntryDetailForm(workflowForm)
    End Sub

    ''' <summary>
    ''' Each menu toggle copies its Checked state straight into the matching viewport display flag.
    ''' </summary>
    Private Sub menu_BackfaceAsGray_Click(sender As Object, e As EventArgs)
        cadViewportControl.ShowBackfaceAsGray = menu_BackfaceAsGray.Checked
    End Sub

    Private Sub menu_ShowSurface_Click(sender As Object, e As EventArgs)
        cadViewportControl.DrawSurface = menu_ShowSurface.Checked
    End Sub

    ''' <summary>
    ''' Hosts a plan view bound to the global settings and the active project, fills the preview
    ''' panel with it and turns hull display on.
    ''' </summary>
    Private Sub buttonItem_TestBlastPlanViewControl_Click(sender As Object, e As EventArgs)
        panel_preview.Controls.Clear()
        Dim viewControl As New BlastPlanViewControl
        viewControl.GlobalSettings = _global
        viewControl.DisplaySettings.ShowHull = True
        viewControl.InteractionObject = New BlastManagementFormInteractionObject(_global.ActiveProject)
        panel_preview.Controls.Add(viewControl)
        viewControl.Dock = DockStyle.Fill
    End Sub

    ''' <summary>
    ''' Same setup as the plan view test, using the ring view control instead.
    ''' </summary>
    Private Sub ButtonItem_TestBlastRingViewControl_Click(sender As Object, e As EventArgs)
        panel_preview.Controls.Clear()
        Dim viewControl As New BlastRingViewControl
        viewControl.GlobalSettings = _global
        viewControl.DisplaySettings.ShowHull = True
        viewControl.InteractionObject = New BlastManagementFormInteractionObject(_global.ActiveProject)
        panel_preview.Controls.Add(viewControl)
        viewControl.Dock = DockStyle.Fill
    End Sub

    Private Sub ButtonItem_SplitMeshForm22_Click(sender As Object, e As EventArgs)
        WorkflowUI(DirectCast(sender, DevComponents.DotNetBar.ButtonItem))
        panel_preview.Controls.Clear()
        ' The split form is built for the active scenario and shown through
        ' ShowDataEntryDetailForm.
        Dim splitForm As New SplitMeshForm(_global, _global.ActiveProject.ActiveScenario)
        ShowDataEntryDetailForm(splitForm)
    End Sub

    ''' <summary>
    ''' Starts mesh selection for the wireframe properties test, using the same one-mesh setup as
    ''' the cutting tests.
    ''' </summary>
    Private Sub buttonItem_TestWireframeProps7_Click(sender As Object, e As EventArgs)
        WorkflowUI(DirectCast(sender, DevComponents.DotNetBar.ButtonItem))
        panel_preview.Controls.Clear()
        SelectMeshState.getInstance().SelectionSet.Clear()
        Dim stateMessage = "Select a mesh"
        SelectMeshState.getInstance().Message = stateMessage
        SelectMeshState.getInstance().DesiredNumberOfMeshes = 1
        _stateManager.SetState(SelectMeshState.getInstance)
        AddHandler _stateManager.StateEnded, AddressOf Me.ShowWireframePropertiesControl_StateEnded
        cadViewportControl.Enabled = True
        Me.Visible = False
    End Sub

    Private Sub ShowWireframePropertiesControl_StateEnded(state As UIState)
        Me.Visible = True
        RemoveHandler _stateManager.StateEnded, AddressOf Me.ShowWireframePropertiesControl_StateEnded
        Dim selectionSet = SelectMeshState.getInstance().SelectionSet
        ' The properties control is shown only for exactly one picked AegisMesh.
        If selectionSet.Count <> 1 Then
            Return
        End If
        If TypeOf selectionSet(0) IsNot AegisMesh Then
            Return
        End If
        Dim mesh = selectionSet(0)
        ' The Using block disposes the properties control when ShowDataEntryDetailForm returns.
        Using prop As New WireframeProperties7(_global, mesh, "AEROVOLUMETRIC RING")
            ShowDataEntryDetailForm(prop)
        End Using
    End Sub

End Class
