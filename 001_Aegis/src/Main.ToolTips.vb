' Sets the tooltips of the main form's ribbon buttons, menu items and combo box so that they match
' the active project's read-only state. changeToolTips reads that state once and returns early if
' the form is being torn down. It then gives each control either a DotNetBar super tooltip (built
' by NotesToolTipCreator or directly with SuperTooltipInfo) or a plain Tooltip string from
' NotesToolTipTextCreator. The two small functions at the end supply the editability and disposal
' checks. The read-only flag is read only at the start, so the tooltips follow a later change in
' project or mode only when changeToolTips runs again.
Imports System.ComponentModel
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Rendering
Imports calmeZo.Aegis.Base.Constants
Imports calmeZo.Aegis.Base.[Readonly]
Imports calmeZo.Aegis.UI
Imports calmeZo.Aegis.UI.Utilities
Imports calmeZo.UI.Synchronization
Imports UUBase.Items
Imports UUBase.Items.Attributes
Imports UUBase.Items.Types

Partial Public Class Main
    Inherits DevComponents.DotNetBar.Office2007RibbonForm

    ''' <summary>
    ''' Rebuilds every tooltip from the current project state. Each assignment is made afresh on
    ''' every call, so the method can be rerun whenever the active project or its read-only mode
    ''' changes. Controls that are not listed here keep whatever tooltip they already had.
    ''' </summary>
    Private Sub changeToolTips()
        Dim canEdit As Boolean = CanEditProject()
        ' Stops before touching any control while the form is disposing or disposed. Giving
        ' tooltips to controls that are being released would work on objects that are going away.
        If IsClosing() Then
            Return
        End If

        ' The read-only flag counts only when a project is open. For example, with no active
        ' project and ReadOnlyMode set to True, isReadOnly is still False, so the tooltips show
        ' the normal, editable variant. With a project open and ReadOnlyMode True, every call
        ' below that passes isReadOnly gets True.
        Dim isReadOnly As Boolean = If(myu.ActiveProject IsNot Nothing, myu.ReadOnlyMode, False)

        ' The With block sends every SetSuperTooltip call to the DotNetBar SuperTooltip component.
        ' The component links each control with the SuperTooltipInfo passed for it. Lines inside
        ' the block that set a control's Tooltip property directly do not go through this
        ' component at all.
        With SuperTooltip1
            ' The common pattern passes the header resource string, the body resource string, the
            ' read-only flag and the control itself. NotesToolTipCreator therefore has both the
            ' current mode and the control the tooltip belongs to.
            .SetSuperTooltip(btn_active_drill, Main.NotesToolTipCreator(My.Resources.UI_Strings.str_Drill, My.Resources.UI_Strings.str_Change_various_configuration, isReadOnly, btn_active_drill))
            .SetSuperTooltip(ActiveHostRockButton, Main.NotesToolTipCreator(My.Resources.UI_Strings.str_Active_Host_Rock, My.Resources.UI_Strings.str_Display_the_properties_of_the, isReadOnly, ActiveHostRockButton))
            .SetSuperTooltip(ActiveOreButton, Main.NotesToolTipCreator(My.Resources.UI_Strings.str_Active_Ore_Type, My.Resources.UI_Strings.str_Display_the_properties_of_the1, isReadOnly, ActiveOreButton))
            .SetSuperTooltip(addRingSetReportButton, Main.NotesToolTipCreator(My.Resources.UI_Strings.str_Add_Report_to_Ring_Set, My.Resources.UI_Strings.str_Add_Report_To_the_Current_Active_Ring, isReadOnly, addRingSetReportButton))
            ' An empty string in the first position gives this tooltip no header text. Only the
            ' body resource string is supplied, and the same pattern is used for several scenario
            ' and blast buttons below.
            .SetSuperTooltip(addScenarioButton, Main.NotesToolTipCreator(String.Empty, My.Resources.UI_Strings.str_Create_New_Scenario, isReadOnly, addScenarioButton))
            .SetSuperTooltip(addScenarioReportButton, Main.NotesToolTipCreator(My.Resources.UI_Strings.str_Add_Report_to_Scenario, My.Resources.UI_Strings.str_Add_Report_To_the_Current_Active, isReadOnly, addScenarioReportButton))
            .SetSuperTooltip(BackupSettingsButton, Main.NotesToolTipCreator(My.Resources.UI_Strings.str_Backup_Settings, My.Resources.UI_Strings.str_Save_the_current_settings_to_an, isReadOnly, BackupSettingsButton))
            .SetSuperTooltip(batchRenameHolesButton, Main.NotesToolTipCreator(My.Resources.UI_Strings.str_Rename_All_Holes, My.Resources.UI_Strings.str_Rename_all_of_the_holes_in_the_active, isReadOnly, batchRenameHolesButton))
            .SetSuperTooltip(BatchRenameRingsButton, Main.NotesToolTipCreator(My.Resources.UI_Strings.str_Rename_All_Rings, My.Resources.UI_Strings.str_Rename_all_of_the_rings_in_the_active, isReadOnly, BatchRenameRingsButton))
            .SetSuperTooltip(Blast_AddNewBlastButton, Main.NotesToolTipCreator(String.Empty, My.Resources.UI_Strings.str_Create_Blast, isReadOnly, Blast_AddNewBlastButton))
            .SetSuperTooltip(Blast_AddReportActiveButton, Main.NotesToolTipCreator(String.Empty, My.Resources.UI_Strings.str_Add_Report_to_the_Active_Blast, isReadOnly, Blast_AddReportActiveButton))
            .SetSuperTooltip(Blast_ChangeColorActiveButton, Main.NotesToolTipCreator(String.Empty, My.Resources.UI_Strings.str_Change_Active_Blast_Color, isReadOnly, Blast_ChangeColorActiveButton))
            .SetSuperTooltip(Blast_DeleteActiveButton, Main.NotesToolTipCreator(String.Empty, My.Resources.UI_Strings.str_Delete_Active_Blast, isReadOnly, Blast_DeleteActiveButton))
            .SetSuperTooltip(Blast_EditActiveButton, Main.NotesToolTipCreator(String.Empty, My.Resources.UI_Strings.str_Edit_Active_Blast, isReadOnly, Blast_EditActiveButton))
            .SetSuperTooltip(Blast_IsosurfaceActiveButton, Main.NotesToolTipCreator(My.Resources.UI_Strings.str_Generate_Isosurface_for_Active_Blast, My.Resources.UI_Strings.str_wireframe_of_equal_distance_from_the, isReadOnly, Blast_IsosurfaceActiveButton))
            .SetSuperTooltip(chargeParameters2Button, Main.NotesToolTipCreator(My.Resources.UI_Strings.str_Apply_Explosive_Rules, My.Resources.UI_Strings.str_Apply_automatic_explosive_rules_to, isReadOnly, chargeParameters2Button))
            .SetSuperTooltip(cloneScenarioButton, Main.NotesToolTipCreator(String.Empty, My.Resources.UI_Strings.str_Clone_Active_Scenario, isReadOnly, cloneScenarioButton))
            .SetSuperTooltip(btn_create_field, Main.NotesToolTipCreator(My.Resources.UI_Strings.str_Generate_Field_for_Selected_Blast, My.Resources.UI_Strings.str_Generate_field_for_the_selected_blast, isReadOnly, btn_create_field))
            .SetSuperTooltip(ImportScenariosButton, Main.NotesToolTipCreator(String.Empty, My.Resources.UI_Strings.str_Import_Scenarios, isReadOnly, ImportScenariosButton))
            .SetSuperTooltip(createRingSetButton, Main.NotesToolTipCreator(String.Empty, My.Resources.UI_Strings.str_Create_Ring_Set, isReadOnly, createRingSetButton))
            ' The viewport controls from here to DefaultViewButton pass a fixed False and Nothing
            ' instead of isReadOnly and the control. Their tooltips are therefore the same whether
            ' or not the project is read-only, and NotesToolTipCreator receives no control for
            ' them.
            .SetSuperTooltip(CustomViewDeleteButton, Main.NotesToolTipCreator(My.Resources.UI_Strings.str_Delete_Selected_Viewport, My.Resources.UI_Strings.str_Delete_the_currently_selected, False, Nothing))
            .SetSuperTooltip(CustomViewSaveButton, Main.NotesToolTipCreator(My.Resources.UI_Strings.str_Save_Current_Viewport_Configuration, My.Resources.UI_Strings.str_Save_the_current_arrangement_of_Aegis, False, Nothing))
            .SetSuperTooltip(CustomViewsComboBox, Main.NotesToolTipCreator(My.Resources.UI_Strings.str_Select_Custom_Viewport, My.Resources.UI_Strings.str_Click_on_the_saved_viewport, False, Nothing))
            .SetSuperTooltip(DefaultView1Button, Main.NotesToolTipCreator(My.Resources.UI_Strings.str_View1, My.Resources.UI_Strings.str_Change_the_window_configuration_to, False, Nothing))
            .SetSuperTooltip(DefaultView2Button, Main.NotesToolTipCreator(My.Resources.UI_Strings.str_View2, My.Resources.UI_Strings.str_Change_the_window_configuration_to1, False, Nothing))
            .SetSuperTooltip(DefaultView4Button, Main.NotesToolTipCreator(My.Resources.UI_Strings.str_View3, My.Resources.UI_Strings.str_Change_the_window_configuration_to2, False, Nothing))
            .SetSuperTooltip(DefaultViewButton, Main.NotesToolTipCreator(My.Resources.UI_Strings.str_View4, My.Resources.UI_Strings.str_Change_the_window_configuration_to3, False, Nothing))
            ' This call uses the overload that takes an image between the body text and the
            ' read-only flag. The other image-bearing calls below (survey import, lock, block
            ' model, cost model and others) follow the same argument order.
            .SetSuperTooltip(btn_delete_field, Main.NotesToolTipCreator(My.Resources.UI_Strings.str_Delete_Field, My.Resources.UI_Strings.str_Delete_the_field_from_the_active_blast, My.Resources.field_delete_32x32, isReadOnly, btn_delete_field))
            ' These items get a plain text Tooltip through NotesToolTipTextCreator instead of a
            ' super tooltip. Only one resource string is passed, together with the flag and the
            ' item, so there is no separate header for them.
            deleteRingButton.Tooltip = NotesToolTipTextCreator(My.Resources.UI_Strings.str_Delete_Active_Ring, isReadOnly, deleteRingButton)
            deleteRingSetButton.Tooltip = NotesToolTipTextCreator(My.Resources.UI_Strings.str_Delete_Ring_Set, isReadOnly, deleteRingSetButton)
            deleteScenarioButton.Tooltip = NotesToolTipTextCreator(My.Resources.UI_Strings.str_Delete_Active_Scenario, isReadOnly, deleteScenarioButton)
            deleteSlotButton.Tooltip = NotesToolTipTextCreator(My.Resources.UI_Strings.str_Remove_Slot_From_Active_Ring, isReadOnly, deleteSlotButton)
            .SetSuperTooltip(DeleteUserSettingsButton, Main.NotesToolTipCreator(My.Resources.UI_Strings.str_Reset_Settings_to_Default, My.Resources.UI_Strings.str_Reset_the_current_settings_to_default, isReadOnly, DeleteUserSettingsButton))
            .SetSuperTooltip(DeleteWireframesButton, Main.NotesToolTipCreator(My.Resources.UI_Strings.str_Delete_Wireframes, My.Resources.UI_Strings.str_Select_number_of_wireframes_and, isReadOnly, DeleteWireframesButton))
            DetonatorDatamanagementButton.Tooltip = NotesToolTipTextCreator(My.Resources.UI_Strings.str_Manage_Detonator_Specific_Data, isReadOnly, DetonatorDatamanagementButton)
            .SetSuperTooltip(Display3DViewButton, Main.NotesToolTipCreator(My.Resources.UI_Strings.str_View, My.Resources.UI_Strings.str_window_that_displays_view_of_the, isReadOnly, Display3DViewButton))
            .SetSuperTooltip(DisplayBackupFolderMenuItem, Main.NotesToolTipCreator(My.Resources.UI_Strings.str_Display_Default_Backup_Folder, My.Resources.UI_Strings.str_Windows_explorer_will_display_the, isReadOnly, DisplayBackupFolderMenuItem))
            .SetSuperTooltip(DisplayLongSectionViewButton, Main.NotesToolTipCreator(My.Resources.UI_Strings.str_Long_Section_View, My.Resources.UI_Strings.str_Display_window_that_contains_long, isReadOnly, DisplayLongSectionViewButton))
            .SetSuperTooltip(DisplayPlanViewButton, Main.NotesToolTipCreator(My.Resources.UI_Strings.str_Plan_View, My.Resources.UI_Strings.str_Display_plan_view_of_the_rings, isReadOnly, DisplayPlanViewButton))
            .SetSuperTooltip(DisplayRingGridViewButton, Main.NotesToolTipCreator(My.Resources.UI_Strings.str_Display_Ring_Layout_Table, My.Resources.UI_Strings.str_Displays_grid_containing_detailed, isReadOnly, DisplayRingGridViewButton))
            ' The ring section and stope table display buttons pass False and Nothing, unlike the
            ' neighbouring display buttons that pass isReadOnly. Their tooltips therefore do not
            ' change with the project's read-only mode.
            .SetSuperTooltip(DisplayRingSectionViewButton, Main.NotesToolTipCreator(My.Resources.UI_Strings.str_Ring_Section_View, My.Resources.UI_Strings.str_Display_window_that_contains_section, False, Nothing))
            .SetSuperTooltip(DisplayStopeGridViewButton, Main.NotesToolTipCreator(My.Resources.UI_Strings.str_Display_Stope_Table, My.Resources.UI_Strings.str_Display_grid_with_detailed, False, Nothing))
            ' ApproximationButton and driftApproximationButton receive the same header and body
            ' resource strings. Each still passes its own control, so NotesToolTipCreator gets a
            ' separate call for each one.
            .SetSuperTooltip(ApproximationButton, Main.NotesToolTipCreator(My.Resources.UI_Strings.str_Drift_Wireframe_Approximation, My.Resources.UI_Strings.str_Repair_drift_wireframe_by_creating, isReadOnly, ApproximationButton))
            .SetSuperTooltip(driftApproximationButton, Main.NotesToolTipCreator(My.Resources.UI_Strings.str_Drift_Wireframe_Approximation, My.Resources.UI_Strings.str_Repair_drift_wireframe_by_creating, isReadOnly, driftApproximationButton))
            .SetSuperTooltip(btn_voxelize, Main.NotesToolTipCreator(My.Resources.UI_Strings.str_CMS_Repair_Tool, My.Resources.UI_Strings.str_Repair_mesh_by_creating_new_mesh, isReadOnly, btn_voxelize))
            .SetSuperTooltip(drillParameters2Button, Main.NotesToolTipCreator(My.Resources.UI_Strings.str_Apply_Automatic_Drilling_Rules, My.Resources.UI_Strings.str_Apply_automatic_drilling_rules_to_the, isReadOnly, drillParameters2Button))
            DrillRigDataManagementButton.Tooltip = NotesToolTipTextCreator(My.Resources.UI_Strings.str_Manage_Drill_Specific_Data, isReadOnly, DrillRigDataManagementButton)
            ExplosiveDataManagementButton.Tooltip = NotesToolTipTextCreator(My.Resources.UI_Strings.str_Manage_Explosive_Specific_Data, isReadOnly, ExplosiveDataManagementButton)
            .SetSuperTooltip(ExportWireframesButton, Main.NotesToolTipCreator(My.Resources.UI_Strings.str_Export_Wireframes, My.Resources.UI_Strings.str_Export_wireframes_to_files_that_will, isReadOnly, ExportWireframesButton))
            .SetSuperTooltip(ExtrudeButton, Main.NotesToolTipCreator(My.Resources.UI_Strings.str_Extrude_Stope_Outline, My.Resources.UI_Strings.str_Extrude_wireframe_representing, isReadOnly, ExtrudeButton))
            .SetSuperTooltip(btn_mesh_field, Main.NotesToolTipCreator(My.Resources.UI_Strings.str_Mesh_the_Field, My.Resources.UI_Strings.str_Mesh_the_field_at_specific_isovalue, isReadOnly, btn_mesh_field))
            .SetSuperTooltip(FileImportMenuItem, Main.NotesToolTipCreator(My.Resources.UI_Strings.str_File_Import, My.Resources.UI_Strings.str_Import_Surveyed_Hole_information, isReadOnly, FileImportMenuItem))
            .SetSuperTooltip(HostRockFragmentationButton, Main.NotesToolTipCreator(My.Resources.UI_Strings.str_Set_Desired_Host_Rock_Fragmentation, My.Resources.UI_Strings.str_Set_Host_Rock_Fragmentation_Costs, isReadOnly, HostRockFragmentationButton))
            .SetSuperTooltip(ImportSurveyedHolesButton, Main.NotesToolTipCreator(My.Resources.UI_Strings.str_Import_Surveyed_Holes, My.Resources.UI_Strings.str_Import_Surveyed_Hole_information, My.Resources.survey_data_import_48x48, isReadOnly, ImportSurveyedHolesButton))
            .SetSuperTooltip(ImportWireframesButton, Main.NotesToolTipCreator(My.Resources.UI_Strings.str_Import_Wireframes, My.Resources.UI_Strings.str_Import_wireframes_from_files_stored, isReadOnly, ImportWireframesButton))
            ' The body resource string is used as a composite format string, and
            ' Environment.NewLine is supplied for both the {0} and {1} slots so the text can break
            ' across lines. Arguments the format string does not reference are ignored. A
            ' placeholder index of 2 or higher in the resource would make String.Format throw
            ' FormatException.
            .SetSuperTooltip(LightTableButton, Main.NotesToolTipCreator(My.Resources.UI_Strings.str_Light_Table, String.Format(My.Resources.UI_Strings.str_Display_Holes_from_the_rings_in_front, Environment.NewLine, Environment.NewLine), isReadOnly, LightTableButton))
            .SetSuperTooltip(LightTableSettingsMenuItem, Main.NotesToolTipCreator(My.Resources.UI_Strings.str_Light_Table_Settings, My.Resources.UI_Strings.str_Display_the_Light_Table_Settings, isReadOnly, LightTableSettingsMenuItem))
            .SetSuperTooltip(LockRingSet_Button, Main.NotesToolTipCreator(My.Resources.UI_Strings.str_Lock_Ring_Set, My.Resources.UI_Strings.str_Lock_the_geometry_of_all_holes_and, My.Resources.security_lock_gold_16x16, isReadOnly, LockRingSet_Button))
            .SetSuperTooltip(ManualImport, Main.NotesToolTipCreator(My.Resources.UI_Strings.str_Manual_Import, My.Resources.UI_Strings.str_Enter_surveyed_hole_information, isReadOnly, ManualImport))
            .SetSuperTooltip(importBlockModelButton, Main.NotesToolTipCreator(My.Resources.UI_Strings.str_Import_Block_Model, My.Resources.UI_Strings.str_Import_block_model_into_the_project, My.Resources.block_model_import_48x48, isReadOnly, importBlockModelButton))
            ' Unlike the block model import button just above, this call passes a fixed False
            ' while still passing the control. Its tooltip stays in the non-read-only form even
            ' when the project is read-only.
            .SetSuperTooltip(wireframeBlockModelButton, Main.NotesToolTipCreator(My.Resources.UI_Strings.str_Mesh_Block_Model, My.Resources.UI_Strings.str_Create_mesh_from_the_selected_block, My.Resources.block_model_mesh_64x64, False, wireframeBlockModelButton))
            .SetSuperTooltip(MeshCloseButton, Main.NotesToolTipCreator(My.Resources.UI_Strings.str_Close_Gaps_in_Wireframe, My.Resources.UI_Strings.str_Attempt_to_close_any_gaps_in_the, isReadOnly, MeshCloseButton))
            .SetSuperTooltip(MeshSplitButton, Main.NotesToolTipCreator(My.Resources.UI_Strings.str_Split_Mesh_Along_Ring_Planes, My.Resources.UI_Strings.str_Split_selected_mesh_into_segments, isReadOnly, MeshSplitButton))
            .SetSuperTooltip(MeshWeldButton, Main.NotesToolTipCreator(My.Resources.UI_Strings.str_Clean_Up_Meshes, My.Resources.UI_Strings.str_Clean_up_selected_meshes_by_removing, isReadOnly, MeshWeldButton))
            .SetSuperTooltip(MeshMergeButton, Main.NotesToolTipCreator(My.Resources.UI_Strings.str_Wireframe_Merge, My.Resources.UI_Strings.str_Attempt_to_merge_two_separate, isReadOnly, MeshMergeButton))
            MineDatabaseButton.Tooltip = NotesToolTipTextCreator(My.Resources.UI_Strings.str_Manage_Mine_Specific_Data, isReadOnly, MineDatabaseButton)
            .SetSuperTooltip(newPolylineButton, Main.NotesToolTipCreator(My.Resources.UI_Strings.str_Add_Polyline, My.Resources.UI_Strings.str_Add_generic_line_to_the_view, isReadOnly, newPolylineButton))
            .SetSuperTooltip(OreFragmentationCostButton, Main.NotesToolTipCreator(My.Resources.UI_Strings.str_Set_Desired_Ore_Fragmentation, My.Resources.UI_Strings.str_Set_Ore_Fragmentation_Costs, isReadOnly, OreFragmentationCostButton))
            .SetSuperTooltip(PlaceReferenceLineButton, Main.NotesToolTipCreator(My.Resources.UI_Strings.str_Place_Reference_Line, My.Resources.UI_Strings.str_Place_reference_line_within_the_drift, isReadOnly, PlaceReferenceLineButton))
            PrimerDatamanagementButton.Tooltip = NotesToolTipTextCreator(My.Resources.UI_Strings.str_Manage_Primer_Specific_Data, isReadOnly, PrimerDatamanagementButton)
            .SetSuperTooltip(primerParameters2Button, Main.NotesToolTipCreator(My.Resources.UI_Strings.str_Apply_Primer_Rules, My.Resources.UI_Strings.str_Apply_automatic_primer_rules_to_the, isReadOnly, primerParameters2Button))
            .SetSuperTooltip(RestoreSettingsButton, Main.NotesToolTipCreator(My.Resources.UI_Strings.str_Restore_Settings, My.Resources.UI_Strings.str_Restore_the_settings_from_saved, isReadOnly, RestoreSettingsButton))
            .SetSuperTooltip(RingPlanViewButton, Main.NotesToolTipCreator(My.Resources.UI_Strings.str_View5, My.Resources.UI_Strings.str_Change_the_window_configuration_to4, isReadOnly, RingPlanViewButton))
            .SetSuperTooltip(RockDataManagementButton, Main.NotesToolTipCreator(String.Empty, My.Resources.UI_Strings.str_Manage_Rock_Specific_Data, isReadOnly, RockDataManagementButton))
            .SetSuperTooltip(SaveToDesktopMenuItem, Main.NotesToolTipCreator(My.Resources.UI_Strings.str_Save_to_Desktop, My.Resources.UI_Strings.str_Save_the_settings_archive_to_the, isReadOnly, SaveToDesktopMenuItem))
            .SetSuperTooltip(SaveToMenuItem, Main.NotesToolTipCreator(My.Resources.UI_Strings.str_Save_to, My.Resources.UI_Strings.str_Save_the_settings_to_custom_location, isReadOnly, SaveToMenuItem))
            .SetSuperTooltip(SelectOreContactButton, Main.NotesToolTipCreator(My.Resources.UI_Strings.str_Ore_Contacts_or_Stope_Shapes, My.Resources.UI_Strings.str_Select_wireframes_that_represent_ore, isReadOnly, SelectOreContactButton))
            .SetSuperTooltip(SelectStopeOutlineButton, Main.NotesToolTipCreator(My.Resources.UI_Strings.str_Stope_Limits, My.Resources.UI_Strings.str_Select_wireframes_that_represent, isReadOnly, SelectStopeOutlineButton))
            .SetSuperTooltip(SelectVoidsButton, Main.NotesToolTipCreator(My.Resources.UI_Strings.str_Voids, My.Resources.UI_Strings.str_Select_wireframes_that_represent1, isReadOnly, SelectVoidsButton))
            .SetSuperTooltip(SendtoMenuItem, Main.NotesToolTipCreator(My.Resources.UI_Strings.str_Send_to, My.Resources.UI_Strings.str_Create_backup_of_the_settings_and, isReadOnly, SendtoMenuItem))
            .SetSuperTooltip(ShowPlannedHoleOverlayButton, Main.NotesToolTipCreator(My.Resources.UI_Strings.str_Show_Planned_Hole_Overlays, My.Resources.UI_Strings.str_Show_or_hide_the_planned_holes_that_are, My.Resources.item_hide_16x16, isReadOnly, ShowPlannedHoleOverlayButton))
            .SetSuperTooltip(PlannedHoleOverlaySettings, Main.NotesToolTipCreator(My.Resources.UI_Strings.str_Planned_Hole_Overlay_Settings, My.Resources.UI_Strings.str_Modify_the_line_style_of_the_planned, My.Resources.settings_options_16x16, isReadOnly, PlannedHoleOverlaySettings))
            ' The two surveyed-info buttons build SuperTooltipInfo directly, in the library's
            ' order: header, footer, body, body image, footer image, colour. The footer is empty,
            ' there is no footer image, and the colour is set to yellow. Because
            ' NotesToolTipCreator is not involved, these tooltips ignore the read-only flag.
            .SetSuperTooltip(SurveyedInfo_UndrilledHolesButton, New SuperTooltipInfo(My.Resources.UI_Strings.str_Display_Undrilled_Holes, String.Empty, My.Resources.UI_Strings.str_Display_all_of_the_undrilled_holes_in, My.Resources.comment_edit_16x16, Nothing, eTooltipColor.Yellow))
            .SetSuperTooltip(SurveyedInfo_ImportedFilesButton, New SuperTooltipInfo(My.Resources.UI_Strings.str_Display_Imported_Files, String.Empty, My.Resources.UI_Strings.str_Allows_the_user_to_view_every_survey, My.Resources.archive_info_16x16, Nothing, eTooltipColor.Yellow))
            .SetSuperTooltip(slotParameters2Button, Main.NotesToolTipCreator(My.Resources.UI_Strings.str_Apply_Slot_Rules, My.Resources.UI_Strings.str_Apply_automatic_rules_to_the_slot_in, My.Resources.slot_pattern_parameters_32x32, isReadOnly, slotParameters2Button))
            slotPatternButton.Tooltip = NotesToolTipTextCreator(My.Resources.UI_Strings.str_Add_Slot_To_Active_Ring, isReadOnly, slotPatternButton)
            .SetSuperTooltip(targetLineButton, Main.NotesToolTipCreator(My.Resources.UI_Strings.str_Place_Drill_Direction_Line, My.Resources.UI_Strings.str_Select_the_location_in_the_view_to, isReadOnly, targetLineButton))
            .SetSuperTooltip(ToggleTransparencyButton, Main.NotesToolTipCreator(My.Resources.UI_Strings.str_Toggle_Transparency, My.Resources.UI_Strings.str_Select_wireframes_to_toggle, isReadOnly, ToggleTransparencyButton))
            .SetSuperTooltip(WireframeColorButton, Main.NotesToolTipCreator(My.Resources.UI_Strings.str_Change_Wireframe_Color, My.Resources.UI_Strings.str_Change_the_color_of_the_selected, isReadOnly, WireframeColorButton))
            .SetSuperTooltip(WireframePropertiesButton, Main.NotesToolTipCreator(My.Resources.UI_Strings.str_Properties, My.Resources.UI_Strings.str_Display_various_properties_of, isReadOnly, WireframePropertiesButton))
            .SetSuperTooltip(DisplayAdjacentRingsButton, Main.NotesToolTipCreator(My.Resources.UI_Strings.str_Display_Adjacent_Rings, My.Resources.UI_Strings.str_Display_rings_that_are_adjacent_to_the, isReadOnly, DisplayAdjacentRingsButton))
            .SetSuperTooltip(AdjacentRingDisplaySettingsMenu, Main.NotesToolTipCreator(My.Resources.UI_Strings.str_Adjacent_Ring_Settings, My.Resources.UI_Strings.str_Display_the_settings_to_control_how, isReadOnly, AdjacentRingDisplaySettingsMenu))
            .SetSuperTooltip(btn_ore_database,
                             Main.NotesToolTipCreator(My.Resources.UI_Strings.str_Open_Ore,
                                                      My.Resources.UI_Strings.str_View_the_current_ore_in_the_rock,
                                                      My.Resources.rock_database_open_16x16,
                                                      isReadOnly, btn_ore_database))

            .SetSuperTooltip(btn_host_database,
                             Main.NotesToolTipCreator(My.Resources.UI_Strings.str_Open_Host_Rock,
                                                      My.Resources.UI_Strings.str_View_the_current_host_rock_in_the_rock,
                                                      My.Resources.rock_database_open_16x16,
                                                      isReadOnly, btn_host_database))

            .SetSuperTooltip(btn_cost_model_manager,
                             Main.NotesToolTipCreator(My.Resources.UI_Strings.str_Cost_Model_Manager,
                                                      My.Resources.UI_Strings.str_The_Cost_Model_Manger_allows_the_user,
                                                      My.Resources.cost_models_manager_48x48, isReadOnly, btn_cost_model_manager))

            .SetSuperTooltip(btn_scenario_costs,
                             Main.NotesToolTipCreator(My.Resources.UI_Strings.str_Open_Scenario_Costs,
                                                      My.Resources.UI_Strings.str_View_the_scenario_costs_calculated,
                                                      My.Resources.cost_statement_32x32, isReadOnly, btn_scenario_costs))

            .SetSuperTooltip(btn_apply_cost_model,
                             Main.NotesToolTipCreator(My.Resources.UI_Strings.str_Apply_Cost_Model,
                                                      My.Resources.UI_Strings.str_Select_cost_model_to_apply_to_the,
                                                      My.Resources.cost_model_add_32x32, isReadOnly, btn_apply_cost_model))

            .SetSuperTooltip(btn_remove_cost_model,
                             Main.NotesToolTipCreator(My.Resources.UI_Strings.str_Remove_Cost_Model,
                                                      My.Resources.UI_Strings.str_Remove_the_current_cost_model_that_is,
                                                      My.Resources.cost_model_remove_32x32, isReadOnly, btn_remove_cost_model))

            .SetSuperTooltip(btn_break_workbook,
                             Main.NotesToolTipCreator(My.Resources.UI_Strings.str_Break_Workbook,
                                                      My.Resources.UI_Strings.str_Open_the_break_workbook_to_access,
                                                      isReadOnly, btn_break_workbook))

            .SetSuperTooltip(btn_analyzer_advanced_isosurface,
                             Main.NotesToolTipCreator(My.Resources.UI_Strings.str_Advanced_Isosurface,
                                                      My.Resources.UI_Strings.str_Create_isosurface_mesh_using,
                                                      My.Resources.mesh_advanced_isosurface_16x16, isReadOnly, btn_analyzer_advanced_isosurface))

            ' The body text comes from AnalyzerOptions instead of a resource string, and it is
            ' read at the time this method runs. If that text changes later, the tooltip shows the
            ' old value until changeToolTips is called again.
            .SetSuperTooltip(btn_analyzer_license,
                             Main.NotesToolTipCreator(String.Empty,
                                                      AnalyzerOptions.LicenseButtonTooltipText,
                                                      isReadOnly, btn_analyzer_license))

            .SetSuperTooltip(btn_view_field,
                             Main.NotesToolTipCreator(String.Empty,
                                                      AnalyzerOptions.ViewFieldButtonTooltipText,
                                                      isReadOnly, btn_view_field))

            .SetSuperTooltip(btn_manage_blasts,
                             Main.NotesToolTipCreator(My.Resources.UI_Strings.str_Blast_Manager,
                                                      My.Resources.UI_Strings.str_Allows_the_user_to_assign_charges_to,
                                                      isReadOnly, btn_manage_blasts))

            .SetSuperTooltip(Me.btn_edit_blast_plan_view_timing,
                             Main.NotesToolTipCreator(My.Resources.UI_Strings.str_TimingManager, My.Resources.UI_Strings.str_AllowTheUserToChangeDelayTimesOnAllChargesInTheScenario, isReadOnly, btn_edit_blast_plan_view_timing))

            ' The two plane buttons call NotesToolTipCreator without the Main qualifier but pass
            ' the same argument pattern as the qualified calls: header, body, flag and control.
            .SetSuperTooltip(VerticalPlaneButton, NotesToolTipCreator(My.Resources.UI_Strings.str_AddVerticalPlane, My.Resources.UI_Strings.str_CreateAVerticalPlaneToAddToTheProject, isReadOnly, VerticalPlaneButton))
            .SetSuperTooltip(HorizontalPlaneButton, NotesToolTipCreator(My.Resources.UI_Strings.str_AddHorizontalPlane, My.Resources.UI_Strings.str_CreateAHorizontalPlaneToAddToTheProject, isReadOnly, HorizontalPlaneButton))

            ' The last three startup and read-only options pass a fixed False with their control.
            ' Their tooltips therefore look the same whether or not a read-only project is open.
            .SetSuperTooltip(btn_read_only,
                             Main.NotesToolTipCreator(My.Resources.UI_Strings.str_Read_Only_Mode,
                                                      My.Resources.UI_Strings.str_Open_in_read_only_mode_Any_changes_not, False, btn_read_only))
            .SetSuperTooltip(btn_automatically_on_startup,
                             Main.NotesToolTipCreator(My.Resources.UI_Strings.str_On_Startup, My.Resources.UI_Strings.str_The_last_project_that_was_loaded, False, btn_automatically_on_startup))
            .SetSuperTooltip(btn_borrow_designer,
                             Main.NotesToolTipCreator(My.Resources.UI_Strings.str_Borrow_from_Designer, My.Resources.UI_Strings.str_Use_this_to_borrow_the_desig, False, btn_borrow_designer))
        End With
    End Sub
    ''' <summary>Whether the active project may be edited: there is one and the program is not read-only.</summary>
    Private Function CanEditProject() As Boolean
        ' AndAlso stops at the first False, so ActiveProject is never read when myu is Nothing,
        ' and ReadOnlyMode is never read without a project. For example, myu present, a project
        ' open and ReadOnlyMode False gives True; the same with ReadOnlyMode True gives False.
        Return myu IsNot Nothing AndAlso myu.ActiveProject IsNot Nothing AndAlso Not myu.ReadOnlyMode
    End Function

    ''' <summary>Whether the window is being closed (disposed).</summary>
    Private Function IsClosing() As Boolean
        ' Disposing is True while Dispose is running and IsDisposed is True once it has finished.
        ' OrElse covers both stages, so the early return in changeToolTips fires from the start of
        ' disposal onward.
        Return Disposing OrElse IsDisposed
    End Function
End Class
