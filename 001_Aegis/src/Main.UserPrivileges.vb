' Locks and unlocks the form's licensed features and finds the Vulcan install that the API loads
' from. AegisLicense_BlockPrivileges is the hub: it passes one lock flag to ten area methods,
' which enable or disable their controls and switch them to key or locked images, and then passes
' the current licence to the analyzer options. When unlocking, some buttons also follow individual
' licence flags read from myu.License. The browse handler resolves the Vulcan folder from the
' user's environment or a validated folder dialog, then starts the licence setup. Two licence
' events either offer a retry or close the form, or disable the form and then notify the licence
' manager.
#Region " Imports "

Imports DevComponents.DotNetBar
Imports System.IO
Imports Aegis.Licensing.EventArguments
Imports Aegis.Licensing.Managers

#End Region ' Imports

Partial Public Class Main
    Inherits DevComponents.DotNetBar.Office2007RibbonForm

#Region " Event Handlers "

    ''' <summary>
    ''' Resolves the Vulcan install folder for the API. The folder stored in the user's environment
    ''' is reused if it still exists. Otherwise the user is asked through GetVlcroot, and only a
    ''' non-empty answer is written back to the user variable, so a cancelled or rejected choice
    ''' leaves the stored value as it was.
    ''' </summary>
    Private Sub btn_browse_mining_API_path_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        ' The User target reads the per-user variable, which lasts between sessions, not the copy
        ' this process inherited when it started.
        Dim path = Environment.GetEnvironmentVariable(Aegis.VulcanBin.Constants.MILAREX_VULCAN_ENVIRONMENT_KEY, EnvironmentVariableTarget.User)

        If String.IsNullOrEmpty(path) OrElse
        Not Directory.Exists(path) Then

            ' GetVlcroot returns String.Empty on cancel or rejection, so path can end up empty
            ' here even when a stale folder was stored.
            path = GetVlcroot()

            If Not String.IsNullOrEmpty(path) Then

                Environment.SetEnvironmentVariable(Aegis.VulcanBin.Constants.MILAREX_VULCAN_ENVIRONMENT_KEY, path, EnvironmentVariableTarget.User)
            End If
        End If

        ' Process scope reaches only this process and what it starts. The startup variable gets
        ' whatever path now holds; when that is empty, .NET removes the variable instead of
        ' setting it, and the licence setup below still runs.
        Environment.SetEnvironmentVariable(Aegis.VulcanBin.Constants.MILAREX_VULCAN_STARTUP_KEY, path, EnvironmentVariableTarget.Process)

        'This resolves the need for a Vulcan Start.bat file for API usage.
        AegisLicenseManager.MilarexVulcanLicenseManager.VulcanLicenseSetup(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Asks for the Vulcan install folder and returns it only when CheckPathforViewer accepts it. A
    ''' cancelled dialog or a rejected folder falls through to String.Empty, never Nothing.
    ''' </summary>
    Private Function GetVlcroot() As String

        Dim path As String

        ' Create a new FolderBrowserDialog
        Using theDialog As New FolderBrowserDialog()

            theDialog.Description = My.Resources.UI_Strings.str_Select_Path_to_Vulcan_install

            ' Do not allow the user to create new files via the FolderBrowserDialog.
            theDialog.ShowNewFolderButton = False

            ' Show the FolderBrowserDialog.
            If theDialog.ShowDialog(Me) = DialogResult.OK Then

                Dim selectedPath = theDialog.SelectedPath

                ' A rejected folder shows an error and returns empty, whereas cancelling the
                ' dialog returns empty without a message.
                If CheckPathforViewer(selectedPath) Then

                    path = theDialog.SelectedPath
                    Return path
                Else

                    MessageBox.Show(Me,
                String.Format(My.Resources.UI_Strings.str_Not_Found, My.Resources.UI_Strings.str_VULCAN),
                My.Resources.UI_Strings.str_Vulcan_API_Issue,
                MessageBoxButtons.OK,
                MessageBoxIcon.Error,
                MessageBoxDefaultButton.Button1)
                End If
            End If
        End Using

        ' Reached on cancel or rejection; the browse handler treats an empty result as no choice
        ' and does not store it.
        path = String.Empty
        Return path
    End Function

    ''' <summary>
    ''' Raised when no license is found. Retry calls UseMilarexLicensing(False) and keeps the
    ''' form open. Any other choice closes the form, saving first only when e.SaveProject is
    ''' set.
    ''' </summary>
    Private Sub Main_SaveProject(sender As Object, e As SaveProjectEventArgs)

        ' A RetryCancel box owned by the form. Closing it with the title-bar button also yields
        ' Cancel, so that counts as giving up and leads to the close path.
        Dim result As DialogResult = MessageBox.Show(Me,
                My.Resources.UI_Strings.str_License_not_Found_Click_Retry_to,
                My.Resources.UI_Strings.str_Vulcan_API_Issue,
                    MessageBoxButtons.RetryCancel,
                MessageBoxIcon.Error,
                MessageBoxDefaultButton.Button1)
        If result = DialogResult.Retry Then

            Logger.Debug("Retry selected. Transparent Licensing set to false. Checking if MEDE is running")

            AegisLicenseManager.MilarexVulcanLicenseManager.UseMilarexLicensing(False)
        Else

            Logger.Debug("Cancel selected.")

            If e.SaveProject Then

                ' Save runs before Close, so the project is written while the form is still open.
                Save()
            End If

            Close()
        End If
    End Sub

    ''' <summary>
    ''' The form's own features are disabled first, and only then is the licence manager notified,
    ''' so the notice always follows a locked form.
    ''' </summary>
    Private Sub AegisLicensingDisabledEventHandler(sender As Object, e As EventArgs)

        DisableAegis()

        AegisLicenseManager.MilarexVulcanLicenseManager.AfterApplicationDisabled()
    End Sub

#End Region ' Event Handlers

#Region " Disabling MEDE Methods "

    ''' <summary>
    ''' Applies one lock flag across the form. True, the default, locks licensed features; False
    ''' unlocks them and then lets the current licence narrow what is offered. All ten area methods
    ''' receive the same flag, so every area ends in the same state, and the analyzer options are
    ''' then handed the licence, which may be Nothing.
    ''' </summary>
    Private Sub AegisLicense_BlockPrivileges(Optional enable As Boolean = True)

        Logger.Debug("AegisLicense_BlockPrivileges: {@enable}", enable)
        Logger.Debug("Enable or disable all controls.")

        ' enable the controls.
        ControlsEnabled = True
        ' enable/disable the project tree control.
        ProjectTreeControl.ReadOnlyMode = enable

        If enable Then
            Logger.Debug("Disabling the project tree.")

            ' disable all view dependent menu items.
            DisableAnalyser()

            ' remove keyboard bindings.
            saveProjectMainMenuItem.Shortcuts.Clear()
            ' Both save items lose their key bindings while locked, so Ctrl+S and Ctrl+Shift+S
            ' cannot reach the save commands.
            saveProjectAsMainMenuItem.Shortcuts.Clear()
        Else
            ' Each shortcut is added only when it is missing, so unlocking twice in a row does not
            ' register Ctrl+S or Ctrl+Shift+S a second time.
            If Not saveProjectMainMenuItem.Shortcuts.Contains(eShortcut.CtrlS) Then
                saveProjectMainMenuItem.Shortcuts.Add(eShortcut.CtrlS)
            End If
            If Not saveProjectAsMainMenuItem.Shortcuts.Contains(eShortcut.CtrlShiftS) Then
                saveProjectAsMainMenuItem.Shortcuts.Add(eShortcut.CtrlShiftS)
            End If

            Logger.Debug("Block Designer Model Views: {blocked}", myu.License.CurrentDesignerLicense.BlockModelView)
            Logger.Debug("Block Analyser Scenario Comparisons: {blocked}", myu.License.CurrentAnalyzerLicense.Comparisons)
            Logger.Debug("Advanced Isosurfaces: {enabled}", myu.License.CurrentAnalyzerLicense.AdvancedIsosurface)

            ' Each licence part is applied only when the whole chain up to it exists. A missing
            ' designer or analyzer licence leaves the ribbon visibility set by an earlier call as
            ' it was.
            If myu?.License?.CurrentDesignerLicense IsNot Nothing Then

                ' Am I viewing the block model?
                ApplyBlockModelRibbonVisibility(myu.License.CurrentDesignerLicense.BlockModelView)
            End If

            If myu?.License?.CurrentAnalyzerLicense IsNot Nothing Then

                mys_Comparisons(myu.License.CurrentAnalyzerLicense.Comparisons)
            End If

            If myu?.License?.CurrentAnalyzerLicense IsNot Nothing Then

                ApplyIsosurfaceActiveButtonVisiblePreference(myu.License.CurrentAnalyzerLicense.AdvancedIsosurface)
            End If
        End If

        Logger.Debug("Update Main Form Ribbon Controls Feature Access.")
        ' Each area method writes its own set of controls, so every call depends only on the flag
        ' and the licence, not on the calls before it.
        AdjustAegisShareBasedOnUserPriviliges(enable)
        AdjustModuleOperationsBasedOnUserPrivileges(enable)
        AdjustViewOperationsBasedOnUserPrivileges(enable)
        AdjustExportOperationsBasedOnUserPrivileges(enable)
        AdjustPlotOperationsBasedOnUserPrivileges(enable)
        AdjustManageDatabasesBasedOnUserPriviliges(enable)
        AdjustAnalyzeOperationsBasedOnUserPriviliges(enable)
        AdjustRibbonControlsBasedOnUserPriviliges(enable)
        AdjustVoidOperationsBasedOnUserPriviliges(enable)
        AdjustDesignOperationsBasedOnUserPriviliges(enable)

        AnalyzerOptions.UpdateCurrentLicense(myu?.License)
        RefreshLicenseState()

        ' Set the read only or edit enabled states for all action bars.
        Logger.Debug("Set all the ribbon main bars to read only: {readonlymode}", enable)
    End Sub

    ''' <summary>
    ''' Locks or unlocks the licensing ribbon group. The analyzer borrow and return buttons also
    ''' follow whether a licence is already borrowed. Unlocked with one held, only Return is
    ''' enabled; unlocked without one, only Borrow is enabled; locked, neither is.
    ''' </summary>
    Private Sub AdjustRibbonControlsBasedOnUserPriviliges(toggle As Boolean)

        Logger.Debug("AdjustRibbonControlsBasedOnUserPriviliges {toggle}")

        Dim analyzerLicenseAlreadyBorrowedByViewer = myu.HasAnalyzerLicense
        btn_borrow_analyzer.Enabled = Not analyzerLicenseAlreadyBorrowedByViewer AndAlso Not toggle
        ' Images switch to the key variants while locked and back when unlocked, whatever the
        ' borrowed state.
        btn_borrow_analyzer.Image = If(toggle, My.Resources.Borrow_Licenses_key_16x16, My.Resources.Borrow_Licenses_16x16)
        btn_return_analyzer.Enabled = analyzerLicenseAlreadyBorrowedByViewer AndAlso Not toggle
        btn_return_analyzer.Image = If(toggle, My.Resources.Return_Licenses_key_16x16, My.Resources.Return_Licenses_16x16)
        btn_aegis_license_connection.Enabled = Not toggle
        btn_aegis_license_connection.Image = If(toggle, My.Resources.calmeZoLicensing_key_48x48, My.Resources.calmeZoLicensing_48x48)
        btn_licensing_help.Enabled = Not toggle

        btn_licensing_help.Image = If(toggle, My.Resources.help_key_48x48, My.Resources.help_48x48)
        btn_aegis_license_settings.Enabled = Not toggle
        btn_aegis_license_settings.Image = If(toggle, My.Resources.settings_options_key_40x40, My.Resources.settings_options_40x40)
        btn_unlock_all.Enabled = Not toggle
        btn_unlock_all.Image = If(toggle, My.Resources.calmeZoLicensing_key_16x16, My.Resources.calmeZoLicensing_16x16)
        ' Unlike the other buttons here, designer borrowing is enabled only while locked: a toggle
        ' of True gives Enabled True.
        btn_borrow_designer.Enabled = toggle
        btn_automatically_on_startup.Enabled = Not toggle

        btn_read_only.Enabled = Not toggle
        Logger.Debug("Setting up the read only or edit enabled states for Help.")
    End Sub

    ''' <summary>
    ''' Locking disables every analyze command. Unlocking enables each one only if the licence
    ''' grants its feature, and a missing licence grants nothing. Example: toggle False with
    ''' AllowFields True and AllowAdvancedCosting False enables the three field buttons and leaves
    ''' the four cost buttons disabled.
    ''' </summary>
    Private Sub AdjustAnalyzeOperationsBasedOnUserPriviliges(toggle As Boolean)

        Logger.Debug("AdjustAnalyzeOperationsBasedOnUserPriviliges {toggle}")
        ' Read once and reused by the three field buttons and the four cost buttons; a null myu or
        ' licence gives False.
        Dim allowFields = myu?.License IsNot Nothing AndAlso myu.License.AllowFields
        Dim allowAdvancedCosting = myu?.License IsNot Nothing AndAlso myu.License.AllowAdvancedCosting

        btn_break_workbook.Enabled = Not toggle AndAlso myu?.License IsNot Nothing AndAlso myu.License.AllowBreak
        ' Images depend only on the lock flag, so a button the licence withholds keeps its normal
        ' image while disabled.
        btn_break_workbook.Image = If(toggle, My.Resources.break_workbook_locked_48x48, My.Resources.break_workbook_48x48)

        ' If(toggle, False, allowFields) gives the same result as Not toggle AndAlso allowFields.
        btn_mesh_field.Enabled = If(toggle, False, allowFields)
        btn_mesh_field.Image = If(toggle, My.Resources.field_mesh_locked_32x32, My.Resources.field_mesh_new_32x32)
        btn_delete_field.Enabled = If(toggle, False, allowFields)
        btn_delete_field.Image = If(toggle, My.Resources.field_delete_locked_32x32, My.Resources.field_delete_32x32)
        btn_create_field.Enabled = If(toggle, False, allowFields)
        btn_create_field.Image = If(toggle, My.Resources.field_add_locked_32x32, My.Resources.field_add_32x32)

        btn_analyzer_advanced_isosurface.Enabled = Not toggle AndAlso myu?.License IsNot Nothing AndAlso myu.License.AllowAdvancedIsosurface
        btn_analyzer_advanced_isosurface.Image = If(toggle, My.Resources.advanced_isosurface_locked_32x32, My.Resources.advanced_isosurface_32x32)

        btn_scenario_costs.Enabled = If(toggle, False, allowAdvancedCosting)
        btn_scenario_costs.Image = If(toggle, My.Resources.cost_statement_locked_32x32, My.Resources.cost_statement_32x32)
        btn_remove_cost_model.Enabled = If(toggle, False, allowAdvancedCosting)
        btn_remove_cost_model.Image = If(toggle, My.Resources.cost_model_remove_key_32x32, My.Resources.cost_model_remove_32x32)
        btn_apply_cost_model.Enabled = If(toggle, False, allowAdvancedCosting)
        btn_apply_cost_model.Image = If(toggle, My.Resources.cost_model_add_locked_32x32, My.Resources.cost_model_add_32x32)
        btn_cost_model_manager.Enabled = If(toggle, False, allowAdvancedCosting)
        btn_cost_model_manager.Image = If(toggle, My.Resources.cost_models_manager_locked_48x48, My.Resources.cost_models_manager_48x48)

        Logger.Debug("Analyze operations updated.")
    End Sub

    ''' <summary>
    ''' Sets the edit permission of the surface, workbook and layer managers from the lock flag
    ''' alone; the licence plays no part.
    ''' </summary>
    Private Sub AdjustDesignOperationsBasedOnUserPriviliges(toggle As Boolean)

        Logger.Debug("AdjustDesignOperationsBasedOnUserPriviliges {toggle}")
        mq_surface_manager.AllowEdit = Not toggle
        mq_Workbook_Manager.AllowEdit = Not toggle
        mq_Layer_manager.AllowEdit = Not toggle
        Logger.Debug("Design operations updated.")
    End Sub

    ''' <summary>
    ''' The void and ore managers, both the 3D and the model ones, become read-only while locked and
    ''' editable when unlocked, regardless of licence.
    ''' </summary>
    Private Sub AdjustVoidOperationsBasedOnUserPriviliges(toggle As Boolean)

        Logger.Debug("AdjustVoidOperationsBasedOnUserPriviliges {toggle}")
        mq_ThreeD_Void_Manager.AllowEdit = Not toggle
        mq_void_model_Manager.AllowEdit = Not toggle
        mq_ThreeD_Ore_Manager.AllowEdit = Not toggle
        mq_Ore_model_Manager.AllowEdit = Not toggle
        Logger.Debug("Void and ore managers updated.")
    End Sub

    ''' <summary>
    ''' Every mine-data button follows only the lock flag, and its enabled state and its key image
    ''' are switched together.
    ''' </summary>
    Private Sub AdjustManageDatabasesBasedOnUserPriviliges(toggle As Boolean)

        Logger.Debug("AdjustManageDatabasesBasedOnUserPriviliges {toggle}")
        MineDatabaseButton.Enabled = Not toggle

        MineDatabaseButton.Image = If(toggle, My.Resources.mine_database_key_48x48, My.Resources.mine_database_48x48)
        DrillRigDataManagementButton.Enabled = Not toggle
        DrillRigDataManagementButton.Image = If(toggle, My.Resources.drill_database_key_48x48, My.Resources.drill_database_add_48x48)
        RockDataManagementButton.Enabled = Not toggle
        RockDataManagementButton.Image = If(toggle, My.Resources.host_rock_database_key_48x48, My.Resources.rock_database_48x48)
        HostRockDataManagementButton.Enabled = Not toggle
        HostRockDataManagementButton.Image = If(toggle, My.Resources.host_rock_database_key_48x48, My.Resources.host_rock_database_48x48)
        ExplosiveDataManagementButton.Enabled = Not toggle
        ExplosiveDataManagementButton.Image = If(toggle, My.Resources.explosive_database_key_48x48, My.Resources.explosive_database_48x48)
        PrimerDatamanagementButton.Enabled = Not toggle

        PrimerDatamanagementButton.Image = If(toggle, My.Resources.primers_key_48x48, My.Resources.primers_48x48)
        DetonatorDatamanagementButton.Enabled = Not toggle
        DetonatorDatamanagementButton.Image = If(toggle, My.Resources.detonator_database_key_48x48, My.Resources.detonator_database_48x48)

        Logger.Debug("[Manage Databases] Mines, Drill Rig, Rocks, Host Rock, and Explosives databases.")
    End Sub

    ''' <summary>
    ''' Covers project creation, saving and sharing. The first six items switch to key images when
    ''' locked. The customize, email and template-export items change only their enabled state.
    ''' </summary>
    Private Sub AdjustAegisShareBasedOnUserPriviliges(toggle As Boolean)

        Logger.Debug("AdjustAegisShareBasedOnUserPriviliges {toggle}")
        newProjectMainMenuItem.Enabled = Not toggle

        newProjectMainMenuItem.Image = If(toggle, My.Resources.project_new_lock_24x24, My.Resources.project_new_24x241)
        saveProjectMainMenuItem.Enabled = Not toggle
        saveProjectMainMenuItem.Image = If(toggle, My.Resources.save_key_24x24, My.Resources.save_24x24)
        saveProjectAsMainMenuItem.Enabled = Not toggle
        saveProjectAsMainMenuItem.Image = If(toggle, My.Resources.save_as_key_24x24, My.Resources.save_as_24x24)
        btn_save_a_copy.Enabled = Not toggle
        btn_save_a_copy.Image = If(toggle, My.Resources.save_a_copy_key_24x24, My.Resources.save_a_copy_24x24)

        Me.Shortcut2.Enabled = Not toggle
        Me.Shortcut2.Image = If(toggle, My.Resources.Save_key_16x16, My.Resources.save_16x16)
        Me.MainMenuItem2.Enabled = Not toggle

        MainMenuItem2.Image = If(toggle, My.Resources.mail_24x24_key, My.Resources.mail_24x24)
        QatCustomizeItem1.Enabled = Not toggle
        AppMenu_Send_EmailMenuItem.Enabled = Not toggle
        EmailProjectAndTemplatesMenuItem.Enabled = Not toggle
        ExportAllTemplatesMenuItem.Enabled = Not toggle

        Logger.Debug("Share operations updated.")
    End Sub

    ''' <summary>
    ''' The wireframe, plane, line and mesh tools follow only the lock flag. The active ore and host
    ''' rock combo boxes change their enabled state but have no image to switch.
    ''' </summary>
    Private Sub AdjustModuleOperationsBasedOnUserPrivileges(toggle As Boolean)

        Logger.Debug("AdjustModuleOperationsBasedOnUserPrivileges {toggle}")

        ImportWireframesButton.Enabled = Not toggle
        ImportWireframesButton.Image = If(toggle, My.Resources.mesh_import_key_48x48, My.Resources.mesh_import_48x48)
        SelectVoidsButton.Enabled = Not toggle
        SelectVoidsButton.Image = If(toggle, My.Resources.Ribbon_Wireframe_Select_Void_key_48x48, My.Resources.Ribbon_Wireframe_Select_Void_48x48)
        SelectOreContactButton.Enabled = Not toggle
        SelectOreContactButton.Image = If(toggle, My.Resources.Ribbon_Wireframe_Select_Ore_key_48x48, My.Resources.Ribbon_Wireframe_Select_Ore_48x48)
        SelectStopeOutlineButton.Enabled = Not toggle
        SelectStopeOutlineButton.Image = If(toggle, My.Resources.Ribbon_Wireframe_Select_Stope_key_48x48, My.Resources.Ribbon_Wireframe_Select_Stope_48x48)

        Me.ActiveOreComboBox.Enabled = Not toggle
        Me.ActiveHostRockComboBox.Enabled = Not toggle

        PlaceReferenceLineButton.Enabled = Not toggle
        PlaceReferenceLineButton.Image = If(toggle, My.Resources.AEGIS_ReferenceLine_key_48x48, My.Resources.AEGIS_ReferenceLine_48x48)
        targetLineButton.Enabled = Not toggle
        targetLineButton.Image = If(toggle, My.Resources.target_line_key_48x48, My.Resources.target_line_48x48)
        newPolylineButton.Enabled = Not toggle
        newPolylineButton.Image = If(toggle, My.Resources.polyline_key_48x48, My.Resources.polyline_48x48)

        VerticalPlaneButton.Enabled = Not toggle
        VerticalPlaneButton.Image = If(toggle, My.Resources.plane_vertical_key_48x48, My.Resources.plane_vertical_48x48)

        HorizontalPlaneButton.Enabled = Not toggle

        HorizontalPlaneButton.Image = If(toggle, My.Resources.plane_horizontal_key_48x48, My.Resources.plane_horizontal_48x48)
        ExtrudeButton.Enabled = Not toggle
        ExtrudeButton.Image = If(toggle, My.Resources.Ribbon_Wireframe_Extrude_key_48x48, My.Resources.Ribbon_Wireframe_Extrude_48x48)
        DeleteWireframesButton.Enabled = Not toggle
        DeleteWireframesButton.Image = If(toggle, My.Resources.mesh_delete_key_48x48, My.Resources.mesh_delete_48x48)
        ApproximationButton.Enabled = Not toggle
        ApproximationButton.Image = If(toggle, My.Resources.mesh_approximate_key_48x48, My.Resources.mesh_approximate_48x48)
        MeshMergeButton.Enabled = Not toggle
        MeshMergeButton.Image = If(toggle, My.Resources.mesh_merge_key_48x48, My.Resources.mesh_merge_48x48)
        MeshCloseButton.Enabled = Not toggle
        MeshCloseButton.Image = If(toggle, My.Resources.mesh_close_key_48x48, My.Resources.mesh_close_48x48)
        MeshSplitButton.Enabled = Not toggle

        MeshSplitButton.Image = If(toggle, My.Resources.mesh_plane_slice_key_48x48, My.Resources.mesh_plane_slice_48x48)
        MeshWeldButton.Enabled = Not toggle
        MeshWeldButton.Image = If(toggle, My.Resources.mesh_clean_key_48x48, My.Resources.mesh_clean_48x48)

        Logger.Debug("Create Polygons Map Section.")
    End Sub


    ''' <summary>
    ''' The view commands that change the project's saved views follow only the lock flag.
    ''' </summary>
    Private Sub AdjustViewOperationsBasedOnUserPrivileges(toggle As Boolean)

        Logger.Debug("AdjustViewOperationsBasedOnUserPrivileges {toggle}", toggle)
        CustomViewSaveButton.Enabled = Not toggle
        Logger.Debug("View operations updated.")
    End Sub

    ''' <summary>
    ''' The export commands follow only the lock flag.
    ''' </summary>
    Private Sub AdjustExportOperationsBasedOnUserPrivileges(toggle As Boolean)

        Logger.Debug("AdjustExportOperationsBasedOnUserPrivileges {toggle}", toggle)
        ExportWireframesButton.Enabled = Not toggle
        exportRingSetToIREDESButton.Enabled = Not toggle
        Logger.Debug("Export operations updated.")
    End Sub

    ''' <summary>
    ''' The print commands follow only the lock flag.
    ''' </summary>
    Private Sub AdjustPlotOperationsBasedOnUserPrivileges(toggle As Boolean)

        Logger.Debug("AdjustPlotOperationsBasedOnUserPrivileges {toggle}", toggle)
        PrintButton.Enabled = Not toggle
        PrintPreviewMenuItem.Enabled = Not toggle
        Logger.Debug("Plot operations updated.")
    End Sub

    ''' <summary>
    ''' The analyzer ribbon's options follow the licence now held. It reads the licence only; it
    ''' locks and unlocks nothing.
    ''' </summary>
    Private Sub RefreshLicenseState()
        AnalyzerOptions.UpdateCurrentLicense(myu?.License)
    End Sub

#End Region ' Disabling MEDE Methods

#Region " Vulcan "

    ''' <summary>
    ''' Whether a folder is a Vulcan install the API can be loaded from: the folder exists and
    ''' holds the install's bin folder. It says nothing about a licence.
    ''' </summary>
    Private Function CheckPathforViewer(folder As String) As Boolean
        ' Short-circuits: an empty or missing name is rejected before any disk check, and a folder
        ' X passes only when both X and X\bin exist.
        Return Not String.IsNullOrEmpty(folder) AndAlso
            Directory.Exists(folder) AndAlso
            Directory.Exists(System.IO.Path.Combine(folder, Aegis.VulcanBin.Constants.VULCAN_BIN_FOLDER))
    End Function

#End Region ' Vulcan

#Region " Edit permissions of the design, void and ore managers "

    ''' <summary>Whether a manager of the design, void or ore tools lets its items be edited.</summary>
    Private NotInheritable Class EditPermission
        ''' <summary>
        ''' A plain auto-property with no change notification; it starts False until one of the
        ''' Adjust methods sets it.
        ''' </summary>
        Public Property AllowEdit As Boolean
    End Class

    ''' <summary>
    ''' ReadOnly fixes which instance each field holds, not its AllowEdit value, which the Adjust
    ''' methods rewrite on every lock change.
    ''' </summary>
    Private ReadOnly mq_surface_manager As New EditPermission()
    Private ReadOnly mq_Workbook_Manager As New EditPermission()
    Private ReadOnly mq_Layer_manager As New EditPermission()
    Private ReadOnly mq_ThreeD_Void_Manager As New EditPermission()
    Private ReadOnly mq_void_model_Manager As New EditPermission()
    Private ReadOnly mq_ThreeD_Ore_Manager As New EditPermission()
    Private ReadOnly mq_Ore_model_Manager As New EditPermission()

#End Region

End Class

Namespace VulcanBin

    ''' <summary>The names the Vulcan API setup reads: where Vulcan is installed, and its bin folder.</summary>
    Public NotInheritable Class Constants

        ''' <summary>
        ''' The private constructor keeps the class from being created; it only carries constants.
        ''' </summary>
        Private Sub New()
        End Sub

        ''' <summary>The user's environment variable that keeps the Vulcan install folder.</summary>
        Public Const MILAREX_VULCAN_ENVIRONMENT_KEY As String = "MILAREX_VULCAN"

        ''' <summary>The process's environment variable that the Vulcan API starts from.</summary>
        Public Const MILAREX_VULCAN_STARTUP_KEY As String = "MILAREX_VULCAN_STARTUP"

        ''' <summary>The folder of a Vulcan install that holds its binaries.</summary>
        Public Const VULCAN_BIN_FOLDER As String = "bin"

    End Class

End Namespace
