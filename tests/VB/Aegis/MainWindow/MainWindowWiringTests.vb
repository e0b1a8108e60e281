Imports System.Reflection
Imports DevComponents.DotNetBar

Namespace Aegis.MainWindow

    ''' <summary>The main window's ribbon commands, each reaching a handler.</summary>
    Public Class MainWindowWiringTests

        ''' <summary>Every item the ribbon shows: its own items (application menu, quick access) and those of its tabs' bars.</summary>
        Private Shared Iterator Function ItemsOf(items As IEnumerable) As IEnumerable(Of BaseItem)
            ' Checks by reflection that each named ribbon command has at least one subscriber on
            ' its command events. The window is shown as the start shows it, because its Load
            ' wires some of the tool buttons. ItemsOf lists items in pre-order with all their
            ' sub-items, BarsOf finds RibbonBars at any depth of controls, and together they give
            ' every item the ribbon holds. HandlerCount reads the private delegate fields behind
            ' the events along the item's class hierarchy. Each name missing from the window or
            ' without a handler is collected, and one assert reports them all.
            For Each item As BaseItem In items
                Yield item
                ' The parent is yielded before its sub-items, so containers and drop-downs are
                ' listed as well as the commands inside them.
                For Each inner In ItemsOf(item.SubItems)
                    Yield inner
                Next
            Next
        End Function

        Private Shared Iterator Function BarsOf(parent As Control) As IEnumerable(Of RibbonBar)
            ' Bars sit in panels inside the ribbon rather than directly on it, so every level of
            ' child controls is searched.
            For Each c As Control In parent.Controls
                ' A bar is yielded and its own children are still searched, so a bar nested in
                ' another control at any depth is found.
                If TypeOf c Is RibbonBar Then Yield DirectCast(c, RibbonBar)
                For Each inner In BarsOf(c)
                    Yield inner
                Next
            Next
        End Function

        ''' <summary>
        ''' How many handlers the item's command events hold: a button's Click (or Checked, or the opening of its drop-down,
        ''' where a gallery fills it), a combo's selection, a slider's value.
        ''' </summary>
        Private Shared Function HandlerCount(item As BaseItem) As Integer
            ' The events counted depend on the type, checked in this order: a ComboBoxItem counts
            ' only SelectedIndexChanged, a SliderItem only ValueChanged, and any other item counts
            ' Click, CheckedChanged and PopupOpen together. For example, a gallery button whose
            ' only handler is on PopupOpen counts 1 and passes.
            Dim names = If(TypeOf item Is ComboBoxItem, {"SelectedIndexChanged"}, If(TypeOf item Is SliderItem, {"ValueChanged"}, {"Click", "CheckedChanged", "PopupOpen"}))
            Dim count = 0
            Dim t = item.GetType()
            While t IsNot Nothing
                For Each name In names
                    ' The event's handlers live in a private field of the same name. DeclaredOnly,
                    ' together with the climb through BaseType, finds the field at the class that
                    ' declares it, and fields of the same name at two levels are both counted.
                    Dim field = t.GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly)
                    ' A level without the field and a field with no subscribers both give Nothing
                    ' and add nothing to the count.
                    Dim handlers = If(field Is Nothing, Nothing, DirectCast(field.GetValue(item), [Delegate]))
                    ' Each subscriber counts once; only a total of zero fails the test.
                    If handlers IsNot Nothing Then count += handlers.GetInvocationList().Length
                Next
                ' The loop ends after Object, whose BaseType is Nothing.
                t = t.BaseType
            End While
            Return count
        End Function

        <Fact>
        Public Sub EveryRibbonCommandOfTheJobsReachesAHandler()
            Dim commands = {"btn_contact_licensing_support", "btn_borrow_designer", "btn_licensing_help", "btn_unlock_all", "aboutButton", "ActiveBlastComboBox", "ActiveHostRockButton", "ActiveHostRockComboBox", "ActiveOreButton", _
                "ActiveOreComboBox", "addRingSetReportButton", "addScenarioButton", "addScenarioReportButton", _
                "AdjacentRingDisplaySettingsMenu", "appendRingsMenuItem", "AppMenu_Send_EmailMenuItem", "ApproximationButton", _
                "assignMeshToBlastButton", "BackupSettingsButton", "batchRenameHolesButton", "BatchRenameRingsButton", _
                "bestFitMenuItem", "bi_split_ring_plane", "bi_split_single_plane", "Blast_AddNewBlastButton", _
                "Blast_AddReportActiveButton", "Blast_ChangeColorActiveButton", "Blast_DeleteActiveButton", _
                "Blast_EditActiveButton", "Blast_IsosurfaceActiveButton", "BlockModelEvaluationButton", _
                "blockModelOpacitySlider", "blockModelValueCOmboBox", "BMEConnectRingsButton", "BMEIsosurfaceButton", _
                "BMESplitMeshButton", "btnApplicationExit", "btnApplicationPreferences", "btn_active_drill", _
                "btn_add_drill_to_database", "btn_aegis_license_connection", "btn_aegis_license_settings", _
                "btn_analyzer_advanced_isosurface", "btn_analyzer_license", "btn_apply_cost_model", _
                "btn_automatically_on_startup", "btn_bit_diameters", "btn_borrow_analyzer", "btn_break_workbook", _
                "btn_bulk_priming", "btn_charge_grid_view", "btn_connection_diagnostics_form", "btn_cost_model_manager", _
                "btn_create_field", "btn_delete_field", "btn_drill_properties", "btn_dump_convention", _
                "btn_edit_blast_plan_view_timing", "btn_host_database", "btn_manage_blasts", "btn_mesh_field", _
                "btn_ore_database", "btn_priming_point_grid_view", "btn_read_only", "btn_remove_cost_model", _
                "btn_return_analyzer", "btn_rotation_convention", "btn_save_a_copy", "btn_scenario_costs", "btn_view_field", _
                "btn_voxelize", "ButtonItem3", "cbo_analyzer_active_blast", "cbo_analyzer_active_scenario", _
                "changeExplosiveTypeMenuItem", "changeHoleDiametersMenuItem", "chargeParameters2Button", _
                "ClearSelectedLegendButton", "cloneScenarioButton", "CloseProjectMenuItem", "CopyToClipboardMenuItem", _
                "createRingSetButton", "CustomViewDeleteButton", "CustomViewSaveButton", "CustomViewsComboBox", _
                "DefaultView1Button", "DefaultView2Button", "DefaultView4Button", "DefaultViewButton", _
                "DeleteActiveRingSetMenuItem", "deleteBreakCavityButton", "DeleteMultipleRingsMenuItem", "deleteRingButton", _
                "deleteRingSetButton", "deleteScenarioButton", "deleteSlotButton", "DeleteUserSettingsButton", _
                "DeleteWireframesButton", "DetonatorDatamanagementButton", "dilutionButton", "Display3DViewButton", _
                "DisplayAdjacentRingsButton", "DisplayBackupFolderMenuItem", "DisplayLongSectionViewButton", _
                "DisplayPlanViewButton", "DisplayRingGridViewButton", "DisplayRingSectionViewButton", _
                "DisplayStopeGridViewButton", "driftApproximationButton", "DrillDirection_FromElevationMenuItem", _
                "DrillDirection_FromTopVIewMenuItem", "drillParameters2Button", "DrillRigDataManagementButton", _
                "ElevationRefLineMenuItem", "emailButton", "EmailLogsAllButton", "EmailLogsMostRecentButton", _
                "EmailProjectAndTemplatesMenuItem", "ExplosiveDataManagementButton", "ExportAllTemplatesMenuItem", _
                "exportRingSetToIREDESButton", "ExportWireframesButton", "ExtrudeAlongReferenceLineMenuItem", "ExtrudeButton", _
                "FileImportMenuItem", "FromPolylineProjectedToMeshMenuItem", "FromRingsMenuItem", "helpTopicsButton", _
                "HorizontalPlaneButton", "HostRockDataManagementButton", "HostRockFragmentationButton", _
                "HostRockFragmentationCostButton", "importBlockModelButton", "ImportScenariosButton", _
                "ImportSurveyedHolesButton", "ImportWireframesButton", "isoValueMenuItem", "legendComboBox", _
                "LightTableButton", "LightTableSettingsMenuItem", "LockRingSet_Button", "ManualImport", _
                "menu_item_auto_redrill", "menu_item_auto_reload", "menu_item_auto_reprime", "MeshCloseButton", _
                "meshGradeFieldButton", "MeshMergeButton", "MeshSplitButton", "MeshWeldButton", "MineDatabaseButton", _
                "mi_all_mesh_properties", "mi_integer_hole_rotation", "mi_sort_hole_list_ccw", "mi_sort_hole_list_cw", _
                "moveRingsMenuItem", "newPolylineButton", "newProjectMainMenuItem", "OpenLogsDirectoryButton", _
                "openProjectMainMenuItem", "OreFragmentationButton", "OreFragmentationCostButton", "PlaceReferenceLineButton", _
                "PlannedHoleOverlaySettings", "Polyline_FromElevationMenuItem", "Polyline_FromTopViewMenuItem", _
                "PrimerDatamanagementButton", "primerParameters2Button", "PrintButton", "PrintPreviewMenuItem", _
                "projectFieldWhiteSlider", "ReleaseNotesButton", "RestoreSettingsButton", "ringComboBox", "RingPlanViewButton", _
                "ringSetComboBox", "RockDataManagementButton", "SaveAllSettingsMainMenuItem", "saveProjectAsMainMenuItem", _
                "saveProjectMainMenuItem", "SaveToDesktopMenuItem", "SaveToMenuItem", "scenarioComboBox", _
                "SelectOreContactButton", "SelectStopeOutlineButton", "SelectVoidsButton", "SendtoMenuItem", "Shortcut2", _
                "Shourtcut1", "showGradeFieldButton", "ShowPlannedHoleOverlayButton", "showProjectFieldButton", _
                "slotParameters2Button", "slotPatternButton", "SurveyedInfo_ImportedFilesButton", _
                "SurveyedInfo_UndrilledHolesButton", "targetLineButton", "ToggleTransparencyButton", "TopViewRefLineMenuItem", _
                "transparentBreakCavityButton", "VerticalPlaneButton", "VerticalPlaneExtrudeMenuItem", "visitUsButton", _
                "wireframeBlockModelButton", "WireframeColorButton", "WireframePropertiesButton"}
            Dim settings As New Global.Aegis.GlobalSettings()
            Using main As New Global.Aegis.Main(settings)
                ' Shown as the start shows it (the database loaded first): its Load ties the tool states to their buttons.
                main.FlatFileRepository = New Global.UUBase.Data.Core.Files.CompressedFlatFileRepositoryService(Global.Aegis.ProjectConstants.DefaultDatabasePath)
                main.FlatFileRepository.Load()
                settings.ActiveRepository = main.FlatFileRepository
                main.Show()
                Dim ribbon = DirectCast(main.Controls.Find("Ribbon1", False).Single(), RibbonControl)
                ' The ribbon's own items, such as the application menu and quick access, come
                ' first, followed by the items of every bar inside the ribbon.
                Dim shown = ItemsOf(ribbon.Items).Concat(BarsOf(ribbon).SelectMany(Function(b) ItemsOf(b.Items))).ToList()
                Dim faults As New List(Of String)
                For Each name In commands
                    ' If two items share a name, only the first in this order is checked.
                    Dim item = shown.FirstOrDefault(Function(i) i.Name = name)
                    If item Is Nothing Then
                        ' Problems are gathered rather than asserted one by one, so a single run
                        ' names every command that fails.
                        faults.Add(name & " (not on the window)")
                    ElseIf HandlerCount(item) = 0 Then
                        faults.Add(name & " (no handler)")
                    End If
                Next
                ' The message joins the problems, for example "X (no handler), Y (not on the
                ' window)".
                Assert.True(faults.Count = 0, String.Join(", ", faults))
            End Using
        End Sub

    End Class

End Namespace
