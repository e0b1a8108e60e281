' Handles the main ribbon form's keyboard shortcuts and the buttons that open docked views and
' preset layouts. KeyDown sends each key to one branch. Escape cancels the active tool state and
' clears selections. PageUp and PageDown step through the rings of the active ring set. Ctrl+Shift
' letter combinations toggle theme flags or open child forms. Each view button builds its
' DockContainerItem once, keeps it in a field and reopens it on later clicks; the preset buttons
' hand off to DisplayPresetConfiguration.
Imports DevComponents.DotNetBar
Imports calmeZo.Aegis.Base
Imports calmeZo.Aegis.UI
Imports calmeZo.Utilities
Imports UU_CAD
Imports CalteNor
Imports UUBase

Partial Public Class Main
    Inherits DevComponents.DotNetBar.Office2007RibbonForm

    ''' <summary>
    ''' Cached dock items, one per view. Each stays Nothing until its button is first clicked, then
    ''' the same item is reopened on every later click.
    ''' </summary>
    Dim myViewportDockItem, myLongSectionDockItem, myPlanViewDockItem, myHoleLayoutDockItem, myHoleGridDockItem, myStopeLayoutTableDockItem, myChargeGridDockItem, myPrimingPointGridDockItem As DockContainerItem
    ''' <summary>
    ''' Backing value for the read-only CurrentStateIndex property.
    ''' </summary>
    Dim myCurrentStateIndex As Integer

    ''' <summary>
    ''' Brings the form to the front. A minimized window is restored first, because TopMost alone
    ''' would not show it.
    ''' </summary>
    Private Sub RestoreWindow()
        If Me.WindowState = FormWindowState.Minimized Then
            Me.WindowState = FormWindowState.Normal
        End If
        ' TopMost is set to True and then back to its saved value. This raises the form in the
        ' z-order without leaving it permanently on top.
        Dim v As Boolean = Me.TopMost
        Me.TopMost = True
        Me.TopMost = v
    End Sub

    ''' <summary>
    ''' Ctrl+Shift shortcuts compare Control.ModifierKeys for equality, so they need exactly Ctrl
    ''' and Shift; adding Alt, for example, makes the check fail.
    ''' </summary>
    Private Sub Main_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            ' The NullState singleton means no tool state is active, so ChangeState(Nothing) is
            ' only called when a tool state is running.
            If Me.StateManager.CurrentState IsNot NullState.getInstance Then
                Me.StateManager.ChangeState(Nothing)
            End If

            If Me.myu.ActiveProject IsNot Nothing AndAlso Me.myu.ActiveProject.CADMeshes IsNot Nothing AndAlso Me.myu.ActiveProject.CADMeshes.Count > 0 Then
                ' ToList takes a snapshot of the selected meshes before their flags are cleared.
                ' The cast means every selected mesh must be an AegisMesh, or an
                ' InvalidCastException is thrown.
                For Each m In Me.myu.ActiveProject.CADMeshes.Where(Function(l As CADMesh) l.Selected = True).ToList()
                    CType(m, AegisMesh).Selected = False
                Next

                ' This sits inside the mesh check, so break-mesh brightness is only reset when the
                ' project has at least one CAD mesh.
                If Me.myu.ActiveProject.Scenarios IsNot Nothing AndAlso Me.myu.ActiveProject.Scenarios.Count > 0 Then
                    For Each sc As Scenario In Me.myu.ActiveProject.Scenarios
                        If sc.Blasts IsNot Nothing AndAlso sc.Blasts.Count > 0 Then
                            For Each bl As Blast In sc.Blasts
                                If bl.BreakMesh IsNot Nothing Then
                                    bl.BreakMesh.brightness = Intensity.Normal
                                End If
                            Next
                        End If
                    Next
                End If
            End If
        ElseIf e.KeyCode = Keys.PageUp Then
            ' PageUp has no ring-set dependency on the outer Escape branch; it needs an active
            ' project, scenario and ring set, and silently does nothing otherwise.
            If Me.myu Is Nothing Then Exit Sub
            If Me.myu.ActiveProject Is Nothing OrElse Me.myu.ActiveProject.ActiveScenario Is Nothing OrElse Me.myu.ActiveProject.ActiveScenario.ActiveRingSet Is Nothing Then Exit Sub
            Dim ringSet As RingSet = Me.myu.ActiveProject.ActiveScenario.ActiveRingSet
            Dim ring As RingEntity = ringSet.SelectedRing
            Dim nextring As RingEntity = RingsetActions.GetNextRing(ringSet, ring)
            ' When GetNextRing returns Nothing, selection wraps to the first ring. First throws
            ' InvalidOperationException if RingEntities is empty.
            If nextring Is Nothing Then nextring = ringSet.RingEntities.First
            ringSet.SelectedRing = nextring
        ElseIf e.KeyCode = Keys.G Then
            ' Ctrl+Shift+G opens the CreateOre form, but not in read-only mode.
            If Me.myu IsNot Nothing AndAlso Me.myu.ReadOnlyMode = False AndAlso Control.ModifierKeys = (Keys.Control Or Keys.Shift) Then
                ShowChildForm(New CreateOre(Me.myu, Me.CadViewport))
            End If
        ElseIf e.KeyCode = Keys.PageDown Then
            ' PageDown is the reverse of PageUp. It steps back with GetPreviousRing and wraps to
            ' the last ring when that returns Nothing.
            If Me.myu Is Nothing OrElse Me.myu.ActiveProject Is Nothing Then Exit Sub
            If Me.myu.ActiveProject.ActiveScenario Is Nothing OrElse Me.myu.ActiveProject.ActiveScenario.ActiveRingSet Is Nothing Then Exit Sub
            Dim ringSet As RingSet = Me.myu.ActiveProject.ActiveScenario.ActiveRingSet
            Dim ring As RingEntity = ringSet.SelectedRing
            Dim nextring As RingEntity = RingsetActions.GetPreviousRing(ringSet, ring)
            If nextring Is Nothing Then nextring = ringSet.RingEntities.Last
            ringSet.SelectedRing = nextring
        ElseIf e.KeyCode = Keys.P Then
            ' Ctrl+Shift+P toggles the planned-hole overlay. Unlike the G, D, M and W branches,
            ' this one does not check myu for Nothing.
            If Control.ModifierKeys = (Keys.Shift Or Keys.Control) Then
                Me.myu.Theme.PlannedHoleOverlaySettings.ShowHoleOverlay = Not Me.myu.Theme.PlannedHoleOverlaySettings.ShowHoleOverlay
                ' The ribbon button's Checked state is copied from the theme flag, keeping it in
                ' sync with the keyboard toggle.
                Me.ShowPlannedHoleOverlayButton.Checked = Me.myu.Theme.PlannedHoleOverlaySettings.ShowHoleOverlay
            End If
        ElseIf e.KeyCode = Keys.D Then
            ' Ctrl+Shift+D opens the debug form, passing the state manager, viewport and
            ' repository. It is blocked in read-only mode.
            If Control.ModifierKeys = (Keys.Shift Or Keys.Control) AndAlso Me.myu IsNot Nothing AndAlso Not Me.myu.ReadOnlyMode Then
                ShowChildForm(New NewDebugForm(Me.myu, Me.StateManager, Me.CadViewport, Me.FlatFileRepository))
            End If
        ElseIf e.KeyCode = Keys.H Then
            If Control.ModifierKeys = (Keys.Shift Or Keys.Control) Then
                ' Ctrl+Shift+H flips whether hidden wireframes are drawn in sections. No ribbon
                ' button is updated here.
                Me.myu.Theme.DisplayHiddenWireframesInSections = Not Me.myu.Theme.DisplayHiddenWireframesInSections
            End If
        ElseIf e.KeyCode = Keys.L Then
            If Control.ModifierKeys = (Keys.Shift Or Keys.Control) Then
                'LIGHTTABLE
                Me.myu.Theme.LightTableProperties.ShowLightTableHoles = Not Me.myu.Theme.LightTableProperties.ShowLightTableHoles
                ' The light-table button is kept in sync with the toggled flag, just like the
                ' overlay button above.
                Me.LightTableButton.Checked = Me.myu.Theme.LightTableProperties.ShowLightTableHoles
            End If
        ElseIf e.KeyCode = Keys.M Then
            If Me.myu IsNot Nothing AndAlso Me.myu.ReadOnlyMode = False AndAlso Control.ModifierKeys = (Keys.Shift Or Keys.Control) Then
                ' slot_blast is shown modeless with this form as its owner, so it stays above the
                ' main window.
                Dim sb As New slot_blast(Me.myu, Me.CadViewport)
                sb.Show(Me)
            End If
        ElseIf e.KeyCode = Keys.U Then
            If Control.ModifierKeys = (Keys.Shift Or Keys.Control) Then
                ' Forced repaint sequence. Update paints any pending invalid regions, UpdateStyles
                ' reapplies control styles, Refresh invalidates and repaints, and DoEvents pumps
                ' messages so the repaint finishes before the message box blocks.
                Me.Update()
                Me.UpdateStyles()
                Me.Refresh()
                Application.DoEvents()
                MessageBox.Show(Me, My.Resources.UI_Strings.str_form_refreshed)
            End If
        ElseIf e.KeyCode = Keys.W Then
            If Me.myu IsNot Nothing AndAlso Me.myu.ReadOnlyMode = False AndAlso Control.ModifierKeys = (Keys.Shift Or Keys.Control) Then
                ' RaiseClick sends Ctrl+Shift+W through the same handler as clicking the
                ' mesh-merge button.
                Me.MeshMergeButton.RaiseClick()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Has no Handles clause, so it runs only if attached with AddHandler. It toggles presentation
    ''' mode on Ctrl+Shift+P, except in read-only mode.
    ''' </summary>
    Private Sub Main_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If myu Is Nothing OrElse Me.myu.ReadOnlyMode = True OrElse e.Control <> True Then Exit Sub

        If e.Shift AndAlso e.KeyCode = Keys.P Then
            If Me.GlobalSettings.PresentationMode = True Then
                Me.GlobalSettings.PresentationMode = False
                ' Exit Sub keeps the following line from switching presentation mode straight back
                ' on, which is what makes this a toggle.
                Exit Sub
            End If
            Me.GlobalSettings.PresentationMode = True
        End If

    End Sub

    ''' <summary>
    ''' A right-click in the 3D viewport cancels the active tool state, the same as Escape.
    ''' </summary>
    Private Sub CadViewport_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CadViewport.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then
            If Me.StateManager.CurrentState IsNot NullState.getInstance Then
                Me.StateManager.ChangeState(Nothing)
            End If
        End If
    End Sub

    Private Sub Display3DViewButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Display3DViewButton.Click
        ' The 3D view item wraps the existing CadViewport and, unlike the section views, is not
        ' closed before being reopened.
        If myViewportDockItem Is Nothing Then
            myViewportDockItem = DotNetBarManager1.CreateDockContainerItem(Me.CadViewport, My.Resources.UI_Strings.str_View, My.Resources.mesh_16x16_blue)
        End If
        DotNetBarManager1.OpenDockContainerOnActive(myViewportDockItem)
    End Sub

    Private Sub DisplayPlanViewButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DisplayPlanViewButton.Click
        ' The plan view's dock item is closed before being reopened. On the first click the field
        ' is still Nothing.
        DotNetBarManager1.CloseDockContainerItem(myPlanViewDockItem)

        ' Plan view and long section both use StopeLayoutControl but as separate instances,
        ' differing only in ViewType. StopeLayoutControl_other holds the plan-view instance.
        If StopeLayoutControl_other Is Nothing Then StopeLayoutControl_other = New StopeLayoutControl(Me.myu, Me, Me.StateManager, StopeLayoutControl.ViewType.PlanView)
        If myPlanViewDockItem Is Nothing Then myPlanViewDockItem = DotNetBarManager1.CreateDockContainerItem(StopeLayoutControl_other, My.Resources.UI_Strings.str_Plan_View, Nothing)
        DotNetBarManager1.OpenDockContainerOnActive(myPlanViewDockItem)
    End Sub

    Private Sub DisplayLongSectionViewButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DisplayLongSectionViewButton.Click
        DotNetBarManager1.CloseDockContainerItem(myLongSectionDockItem)

        ' Long section reuses its StopeLayoutControl instance, creating it with
        ' ViewType.LongSection only the first time.
        If StopeLayoutControl Is Nothing Then StopeLayoutControl = New StopeLayoutControl(Me.myu, Me, Me.StateManager, StopeLayoutControl.ViewType.LongSection)
        If myLongSectionDockItem Is Nothing Then myLongSectionDockItem = DotNetBarManager1.CreateDockContainerItem(StopeLayoutControl, My.Resources.UI_Strings.str_Long_Section_View, Nothing)
        DotNetBarManager1.OpenDockContainerOnActive(myLongSectionDockItem)
    End Sub

    Private Sub DisplayRingSectionViewButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DisplayRingSectionViewButton.Click
        DotNetBarManager1.CloseDockContainerItem(myHoleLayoutDockItem)

        ' The hole layout control is created once and then reused. Its dock item is closed before
        ' being reopened, like the other section views.
        If HoleLayoutControl Is Nothing Then HoleLayoutControl = New HoleLayoutControl(Me.myu, Me, Me.StateManager)
        If myHoleLayoutDockItem Is Nothing Then myHoleLayoutDockItem = DotNetBarManager1.CreateDockContainerItem(HoleLayoutControl, My.Resources.UI_Strings.str_Hole_Layout_View, Nothing)
        DotNetBarManager1.OpenDockContainerOnActive(myHoleLayoutDockItem)
    End Sub

    Private Sub DisplayStopeGridViewButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DisplayStopeGridViewButton.Click
        ' The grid views wrap controls held in existing fields and are reopened without being
        ' closed first.
        If myStopeLayoutTableDockItem Is Nothing Then myStopeLayoutTableDockItem = DotNetBarManager1.CreateDockContainerItem(StopeLayoutGridControl, My.Resources.UI_Strings.str_Stope_Layout_Table, Nothing)
        DotNetBarManager1.OpenDockContainerOnActive(myStopeLayoutTableDockItem)
    End Sub

    Private Sub DisplayRingGridViewButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DisplayRingGridViewButton.Click
        ' The hole grid item is created on first click and reopened afterwards.
        If myHoleGridDockItem Is Nothing Then myHoleGridDockItem = DotNetBarManager1.CreateDockContainerItem(HoleGridControl, My.Resources.UI_Strings.str_Holes2, Nothing)
        DotNetBarManager1.OpenDockContainerOnActive(myHoleGridDockItem)
    End Sub

    Private Sub btn_charge_grid_view_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_charge_grid_view.Click
        ' The charge grid follows the same create-once, reopen-later pattern.
        If myChargeGridDockItem Is Nothing Then myChargeGridDockItem = DotNetBarManager1.CreateDockContainerItem(ChargeGrid, My.Resources.UI_Strings.str_Charges2, Nothing)
        DotNetBarManager1.OpenDockContainerOnActive(myChargeGridDockItem)
    End Sub

    Private Sub btn_priming_point_grid_view_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_priming_point_grid_view.Click
        ' The priming point grid follows the same create-once, reopen-later pattern.
        If myPrimingPointGridDockItem Is Nothing Then myPrimingPointGridDockItem = DotNetBarManager1.CreateDockContainerItem(PrimingPointGrid, My.Resources.UI_Strings.str_Priming_Points1, Nothing)
        DotNetBarManager1.OpenDockContainerOnActive(myPrimingPointGridDockItem)
    End Sub

    Private Sub DefaultViewButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DefaultViewButton.Click
        ' Button names are offset from the presets: DefaultViewButton opens View1,
        ' DefaultView1Button opens View2, and DefaultView2Button opens View3.
        DisplayPresetConfiguration(Main.DisplayConfigurations.View1)
    End Sub

    Private Sub DefaultView1Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DefaultView1Button.Click
        DisplayPresetConfiguration(Main.DisplayConfigurations.View2)
    End Sub

    Private Sub DefaultView2Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DefaultView2Button.Click
        DisplayPresetConfiguration(Main.DisplayConfigurations.View3)
    End Sub

    Private Sub DefaultView4Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DefaultView4Button.Click
        ' DefaultView4Button maps to View4; no DefaultView3Button is handled here.
        DisplayPresetConfiguration(Main.DisplayConfigurations.View4)
    End Sub

    Private Sub RingPlanViewButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RingPlanViewButton.Click
        ' The ring plan view button selects the fifth preset, View5.
        DisplayPresetConfiguration(Main.DisplayConfigurations.View5)
    End Sub

    ''' <summary>
    ''' Gives read-only access to myCurrentStateIndex.
    ''' </summary>
    Private ReadOnly Property CurrentStateIndex As Integer
        Get
            Return myCurrentStateIndex
        End Get
    End Property

End Class
