' Prints or captures the form, and keeps the entry-type buttons, the scenario and ring set combo
' boxes and the project tree in step with the Controller. It also passes hole selection back and
' forth between the hole layout view and the surveyed-hole grid. Before a combo box is refilled,
' its change handler is detached, so the clearing and preselection do not write back into the
' Controller, and the handler is reattached afterward. In the same way, the grid and the layout
' view each detach the other's selection handler while pushing a selection across. Without that,
' the two controls would keep echoing the selection back to each other.
Imports ProjectTree.NodeClass
Imports CalteNor

Partial Public Class SurveyedHoles_ManualImportForm2
    Inherits ChildFormSuperClass
    Implements UUBase.Common.BindingList.INotifyPropertyChangedNotification, IParentForm

#Region "Declarations"
    ''' <summary>
    ''' populate_tree walks each of these four lists with For Each, so each must be assigned before
    ''' it runs or a NullReferenceException follows.
    ''' </summary>
    Private mesh_collectionPitsPlanned As List(Of AegisMesh)
    Private mesh_collectionKeyGeological As List(Of AegisMesh)
    Private mesh_collectionChargeBlocks As List(Of AegisMesh)
    ''' <summary>
    ''' These meshes are added straight under the wireframe node, while mesh_collectionChargeBlocks
    ''' fills the node captioned as stope limits.
    ''' </summary>
    Private mesh_collectionStopeLimits As List(Of AegisMesh)

#End Region

    Private Sub btn_Print_Click(sender As Object, e As EventArgs) Handles ButtonPrint.Click
        system_print()
    End Sub

    Private Sub btn_send_to_printer_Click(sender As Object, e As EventArgs) Handles ButtonSendToPrinter.Click
        system_print()
    End Sub

    ''' <summary>
    ''' Both print buttons come here, so either one opens a preview of the form rather than printing
    ''' at once; the document is built from the form and the active project's CreatedBy header
    ''' value.
    ''' </summary>
    Private Sub system_print()
        Common.PrintHelper.DisplayPrintPreview(Common.PrintHelper.CreatePrintableFormDocument(Me, _global.ActiveProject.Header.CreatedBy))
    End Sub

    Private Sub CaptureScreen_Click(sender As Object, e As EventArgs)
        capture_form_screen()
    End Sub

    Private Sub capture_form_screen()
        Dim image As Bitmap = Common.ScreenCapture.Capture(Me)
        ' Passing True keeps the captured bitmap on the clipboard after the application exits.
        Clipboard.SetDataObject(image, True)
    End Sub

    ''' <summary>
    ''' All five toggles are cleared first so at most one stays checked; an entry type outside the
    ''' five cases leaves all of them unchecked.
    ''' </summary>
    Private Sub entry_type_check_selector(ByVal source_entry_type As EntryType)
        btn_collar.Checked = False
        btn_toe.Checked = False
        btn_length.Checked = False
        btn_collar_and_toe.Checked = False
        btn_collar_length_rotation.Checked = False
        Select Case source_entry_type
            Case EntryType.Collar
                btn_collar.Checked = True
            Case EntryType.Toe
                btn_toe.Checked = True
            Case EntryType.Length
                btn_length.Checked = True
            Case EntryType.CollarAndToe
                btn_collar_and_toe.Checked = True
            Case EntryType.CollarLengthAndRotation
                btn_collar_length_rotation.Checked = True
        End Select
    End Sub

    Private Sub populate_ringsets_in_stopeslist()
        ' The handler is detached so that Items.Clear and the preselection below do not push a
        ' value into Controller.SourceRingSet; it is reattached only inside the If, so with no
        ' scenario or ring set list the combo stays empty and unwired.
        RemoveHandler ComboBoxExStope.SelectedValueChanged, New EventHandler(AddressOf ComboBoxExStope_SelectedValueChanged)

        ComboBoxExStope.Items.Clear()
        ComboBoxExStope.DisplayMember = "ID"
        If Not Controller.NewScenario Is Nothing AndAlso Not Controller.NewScenario.RingSets Is Nothing Then
            ' The blank entry's Tag is Nothing, so choosing it makes
            ' ComboBoxExStope_SelectedValueChanged set SourceRingSet to Nothing.
            Dim blank_combo_item As DevComponents.Editors.ComboItem = New DevComponents.Editors.ComboItem(My.Resources.UI_Strings.str_None1)
            blank_combo_item.Tag = Nothing
            ComboBoxExStope.Items.Add(blank_combo_item)
            For Each ringset As RingSet In Controller.NewScenario.RingSets
                Dim item As DevComponents.Editors.ComboItem = New DevComponents.Editors.ComboItem(ringset.ID)
                item.Tag = ringset
                ComboBoxExStope.Items.Add(item)
                ' Matching uses reference identity, so only the very RingSet object held by the
                ' Controller is preselected; a non-Nothing SourceRingSet that is not in the list
                ' leaves no item selected.
                If Not Controller.SourceRingSet Is Nothing Then
                    If Controller.SourceRingSet Is ringset Then
                        ComboBoxExStope.SelectedItem = item
                    End If
                End If
            Next
            If Controller.SourceRingSet Is Nothing Then
                ComboBoxExStope.SelectedItem = blank_combo_item
            End If
            AddHandler ComboBoxExStope.SelectedValueChanged, New EventHandler(AddressOf ComboBoxExStope_SelectedValueChanged)
        End If
    End Sub

    ''' <summary>
    ''' Scenario objects themselves are added as items, shown through DisplayMember "ID", and the
    ''' current scenario is matched by ID value rather than by reference.
    ''' </summary>
    Private Sub populate_scenarioslist()
        Dim blank_combo_item As DevComponents.Editors.ComboItem = New DevComponents.Editors.ComboItem(My.Resources.UI_Strings.str_None1)
        blank_combo_item.Tag = Nothing

        RemoveHandler ComboBoxExScenario.SelectedValueChanged, New EventHandler(AddressOf ComboBoxExScenario_SelectedValueChanged)

        ComboBoxExScenario.Items.Clear()
        ' Rebuilding the scenario list also resets the stope combo to a lone blank entry, leaving
        ' the ring set choice empty until populate_ringsets_in_stopeslist is run again.
        ComboBoxExStope.Items.Clear()

        ComboBoxExStope.SelectedItem = Nothing

        ComboBoxExScenario.DisplayMember = "ID"

        ComboBoxExStope.Items.Add(blank_combo_item)

        For Each scenario As Scenario In _global.ActiveProject.Scenarios
            ComboBoxExScenario.Items.Add(scenario)
            If Not Controller.SourceScenario Is Nothing Then
                If Controller.SourceScenario.ID = scenario.ID Then
                    ComboBoxExScenario.SelectedItem = scenario
                End If
            End If
        Next
        If Controller.SourceScenario Is Nothing Then
            ComboBoxExScenario.SelectedItem = blank_combo_item
        End If
        AddHandler ComboBoxExScenario.SelectedValueChanged, New EventHandler(AddressOf ComboBoxExScenario_SelectedValueChanged)
    End Sub

    ''' <summary>
    ''' The tree is made read-only (no actions, mesh assignment or rename, root hidden), then one
    ''' expanded wireframe node gets three mesh collection nodes plus the stope-limit meshes as
    ''' direct children.
    ''' </summary>
    Private Sub populate_tree(ByVal controlRoot As ProjectTreeRoot)
        Dim planned_node As WireframeCollectionNode
        Dim node_meshes_planned As MeshCollectionTreeNode
        Dim node_meshes_keyGeological As MeshCollectionTreeNode
        Dim stope_limit_node As MeshCollectionTreeNode

        With ProjectTreeControl
            .ProjectTree = controlRoot
            .ShowProjectRoot = False
            .AllowActions = False
            .AllowMeshAssignment = False
            .AllowRename = False
        End With

        planned_node = New WireframeCollectionNode(_global, True)
        planned_node.Expanded = True
        controlRoot.Add(planned_node)

        node_meshes_planned = New MeshCollectionTreeNode(My.Resources.UI_Strings.str_Voids, MeshCollectionTreeNode.MeshCollectionType.Void)
        For Each mesh As AegisMesh In mesh_collectionPitsPlanned
            ' Every MeshNode in this method is created with Nothing as its second argument.
            node_meshes_planned.Add(New MeshNode(mesh, Nothing))
        Next
        planned_node.Add(node_meshes_planned)

        stope_limit_node = New MeshCollectionTreeNode(My.Resources.UI_Strings.str_Stope_Limits, MeshCollectionTreeNode.MeshCollectionType.StopeBoundary)
        For Each mesh As AegisMesh In mesh_collectionChargeBlocks
            stope_limit_node.Add(New MeshNode(mesh, Nothing))
        Next
        planned_node.Add(stope_limit_node)

        node_meshes_keyGeological = New MeshCollectionTreeNode(My.Resources.UI_Strings.str_Ore_Contacts_and_Stope_Shapes, MeshCollectionTreeNode.MeshCollectionType.Contact)
        For Each mesh As AegisMesh In mesh_collectionKeyGeological
            node_meshes_keyGeological.Add(New MeshNode(mesh, Nothing))
        Next
        planned_node.Add(node_meshes_keyGeological)

        For Each mesh As AegisMesh In mesh_collectionStopeLimits
            planned_node.Add(New MeshNode(mesh, Nothing))
        Next
    End Sub

    ''' <summary>
    ''' The ring set's SelectedRing is cleared before the set is handed to the layout control, so
    ''' the view starts with no ring selected; with no ring set the control receives Nothing.
    ''' </summary>
    Private Sub update_hole_grid()
        If Not Controller.SelectedRingSet Is Nothing Then
            Controller.SelectedRingSet.SelectedRing = Nothing
        End If
        HoleLayoutControl1.RingSet = Controller.SelectedRingSet
        HoleLayoutControl1.Update()
    End Sub

#Region "Events"

    ''' <summary>
    ''' Select Case True works as an If here: the typed ID is applied only when a ring set is
    ''' selected and is otherwise dropped.
    ''' </summary>
    Private Sub new_ringset_textbox_Validated(sender As Object, e As EventArgs) Handles NewRingSetTextbox.Validated
        Dim new_id As String
        Select Case True
            Case Not Controller.SelectedRingSet Is Nothing
                new_id = NewRingSetTextbox.Text
                Controller.SelectedRingSet.ID = new_id
        End Select
    End Sub

    Private Sub new_scenario_textbox_Validated(sender As Object, e As EventArgs) Handles NewScenarioTextbox.Validated
        Dim new_id As String
        Select Case True
            Case Not Controller.NewScenario Is Nothing
                new_id = NewScenarioTextbox.Text
                Controller.NewScenario.ID = new_id
        End Select
    End Sub

    Private Sub cbo_copy_charges_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbo_copy_charges.SelectedIndexChanged
        Controller.CopyCharges = cbo_copy_charges.SelectedEnumValue
        ' The charge position selector is disabled when CopyCharges is None and enabled for any
        ' other value; the layout is then invalidated so it redraws with the new charge mode.
        If Controller.CopyCharges = ChargingEnum.None Then
            cbo_charge_position.Enabled = False
        Else
            cbo_charge_position.Enabled = True
        End If
        Me.HoleLayoutControl1.Invalidate()
    End Sub

    Private Sub cbo_charge_position_SelectedIndexChanged(sender As Object, e As EventArgs)
        Controller.ChargePositions = cbo_charge_position.SelectedEnumValue
        update_ring_display()
    End Sub

    ''' <summary>
    ''' Controller.SelectedRingSet is dereferenced without a check, so a ring set must be selected
    ''' before the grid raises this event.
    ''' </summary>
    Private Sub HandleGridSelectedRowHole(ByVal e As SurveyedHolesManualImportGrid.BindingEntryEventArgs)
        Select Case True
            Case Not e.SelectedRow Is Nothing
                ' Detaching catch_hole_selected while SelectedRing and SelectedHole are set stops
                ' the layout's PropertyChanged from sending the selection back into the grid.
                RemoveHandler Me.HoleLayoutControl1.PropertyChanged, AddressOf catch_hole_selected
                Dim collar = e.SelectedRow
                ' Takes the first ring entity whose Ring contains the row's hole; when none does,
                ' ElementAtOrDefault gives Nothing and no ring is selected.
                Controller.SelectedRingSet.SelectedRing = (From ring In Controller.SelectedRingSet.RingEntities Where ring.Ring IsNot Nothing AndAlso ring.Ring.Holes.Contains(collar.Hole)).ElementAtOrDefault(0)
                Me.HoleLayoutControl1.SelectedRing = Controller.SelectedRingSet.SelectedRing
                Me.HoleLayoutControl1.SelectedHole = collar.Hole
                HoleLayoutControl1.Refresh()
                refresh_hole_display()
                AddHandler Me.HoleLayoutControl1.PropertyChanged, AddressOf catch_hole_selected
        End Select
    End Sub

    Private Sub ButtonSetupSurveyedHoleEntry_Click(ByVal sender As System.Object)
        Dim dlg As SurveyedHolesManualImportGridSettingsForm
        dlg = New SurveyedHolesManualImportGridSettingsForm(_global, SurveyedHolesManualImportGrid1.Controller.DisplaySettings)
        dlg.Show(Me)
    End Sub

    Private Sub catch_hole_selected(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs)
        ' The grid handler is detached during the push so SetSelectedHoleRow does not bounce the
        ' selection back into HandleGridSelectedRowHole.
        RemoveHandler SurveyedHolesManualImportGrid1.GridRowHoleSelected, AddressOf HandleGridSelectedRowHole
        ' A SelectedHole change is forwarded only when the hole is not Nothing, but a
        ' SelectionContainer change is always forwarded, even with no hole selected.
        If (Not HoleLayoutControl1.SelectedHole Is Nothing AndAlso e.PropertyName = NameOf(HoleLayoutControl1.SelectedHole)) OrElse e.PropertyName = NameOf(HoleLayoutControl1.SelectionContainer) Then
            SurveyedHolesManualImportGrid1.SetSelectedHoleRow(HoleLayoutControl1.SelectedHole)
        End If
        AddHandler SurveyedHolesManualImportGrid1.GridRowHoleSelected, AddressOf HandleGridSelectedRowHole
    End Sub

    Private Sub ComboBoxExScenario_SelectedValueChanged(sender As Object, e As EventArgs) Handles ComboBoxExScenario.SelectedValueChanged
        Dim new_value As Scenario
        ' The scenario combo holds Scenario objects directly, so the selected item is used as the
        ' new source scenario without unwrapping.
        new_value = ComboBoxExScenario.SelectedItem
        Controller.SourceScenario = new_value
    End Sub

    Private Sub ComboBoxExStope_SelectedValueChanged(sender As Object, e As EventArgs)
        Dim new_value As RingSet
        ' Stope items are ComboItems carrying the RingSet in Tag; the blank entry's Nothing Tag
        ' clears the source ring set.
        new_value = CType(ComboBoxExStope.SelectedItem, DevComponents.Editors.ComboItem).Tag
        Controller.SourceRingSet = new_value
    End Sub

    Private Sub cad_viewport_control_handle_created(sender As Object, e As EventArgs)
        ' ZoomFit runs only once the viewport has a window handle.
        If CadViewport.IsHandleCreated Then
            CadViewport.ZoomFit()
        End If
    End Sub

    Private Sub MenuItemSurveyedDisplaySettings_Click(sender As Object, e As System.EventArgs)
        ' Theme property names are passed through NameOf so they track the Theme members at
        ' compile time; the options form opens modeless.
        Dim tag_type_form As ColourOptions = New ColourOptions(_global, My.Resources.UI_Strings.str_Surveyed_Hole_Display_Settings, NameOf(Theme.SurveyedHoleColor), NameOf(Theme.SurveyedHoleLineStyle), NameOf(Theme.SurveyedHoleScale))
        tag_type_form.Show(Me)
    End Sub

    Private Sub MenuItemPlannedDisplaySettings_Click(sender As Object, e As System.EventArgs) Handles ButtonRingViewPlanned.Click
        Dim tag_type_form As ColourOptions = New ColourOptions(_global, My.Resources.UI_Strings.str_Planned_Hole_Display_Settings, NameOf(Theme.HoleColor), NameOf(Theme.HoleLineStyle), NameOf(Theme.HoleScale))
        tag_type_form.Show(Me)
    End Sub

    Private Sub ButtonPlannedOverlay_Click(sender As Object, e As System.EventArgs) Handles ButtonPlannedOverlay.Click
        ' The button's checked state is toggled by hand, and the layout's planned-hole overlay
        ' follows it.
        ButtonPlannedOverlay.Checked = Not ButtonPlannedOverlay.Checked
        HoleLayoutControl1.ShowPlannedHoles = ButtonPlannedOverlay.Checked
    End Sub

    Private Sub ButtonPlannedOverlaySettings_Click(sender As Object, e As System.EventArgs) Handles ButtonPlannedOverlaySettings.Click
        Dim tag_type_form As HoleOverlayOptions
        tag_type_form = New HoleOverlayOptions(_global, NameOf(My.MySettings.PlannedHoleOverlayLineColor), My.Resources.UI_Strings.str_Planned_Hole_Overlay_Settings)
        ' Unlike the colour option forms, this settings form is shown modally.
        tag_type_form.ShowDialog(Me)
    End Sub

    Private Sub PlannedHoleColorPicker_SelectedColorChanged(sender As Object, e As EventArgs)
        ' The chosen colour is stored before refresh_hole_display runs, so the redraw uses the new
        ' colour.
        CADPlannedHoleColor = PlannedHoleColorPicker.SelectedColor
        refresh_hole_display()
    End Sub

    Private Sub SurveyedHoleColorPicker_SelectedColorChanged(sender As Object, e As EventArgs) Handles SurveyedHoleColorPicker.SelectedColorChanged
        CADSurveyedHoleColor = SurveyedHoleColorPicker.SelectedColor
        refresh_hole_display()
    End Sub

#End Region

End Class
