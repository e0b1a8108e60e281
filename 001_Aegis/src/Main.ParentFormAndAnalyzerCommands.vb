' Runs the main window's role as parent of child forms, along with its analyzer, cost-model, field
' and tooltip commands. ControlsEnabled switches the ribbon, grids, section views, CAD viewport,
' project tree and docking bars on or off together. When the controls are enabled again,
' RefreshControls rebuilds the ribbon from the active project. Most command handlers read the
' active project, scenario and blast through _local_settings and open a form with ShowChildForm,
' which keeps the last one in _child. The cost commands work on the active scenario's
' CostsApplied, and the tooltip helpers build hover help that marks editing commands in read-only
' mode.
Imports Aegis.Debugging
Imports Aegis.Extensions
Imports Aegis.IO
Imports Aegis.Licensing.Managers
Imports Aegis.Logging
Imports Aegis.My.Resources
Imports System.Reflection
Imports calmeZo.Utilities.Extensions
Imports UU_CAD
Imports UUBase
Imports UUBase.Common
Imports UUBase.Common.Core
Imports UUBase.Common.files
Partial Public Class Main
    Inherits DevComponents.DotNetBar.Office2007RibbonForm
    Implements IParentForm
    Implements ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' Settings shared by every handler here. Most handlers reach the active project, scenario or
    ''' blast through it without a null check, so it must be set before those commands run.
    ''' </summary>
    Private _local_settings As GlobalSettings
    ''' <summary>The controls start enabled, as InitializeComponent creates them, so that disabling them (DisableAegis at the start) takes effect.</summary>
    Private _controls_enabled As Boolean = True
    ''' <summary>
    ''' Enabled state per bar item, written back to each item when the controls are enabled again.
    ''' Disabling replaces it with an empty dictionary.
    ''' </summary>
    Private _disabled_bar_items As New Dictionary(Of DevComponents.DotNetBar.BaseItem, Boolean)
    ''' <summary>
    ''' Last child form shown through ShowChildForm.
    ''' </summary>
    Private _child As ChildFormSuperClass
    Private _analyzer_options As AnalyzerOptionsManager
    ''' <summary>
    ''' Window title without the project part, rebuilt by changemaintxt.
    ''' </summary>
    Private _base_title As String
    ''' <summary>
    ''' Project part of the window title, set through ProjectText. A blank or whitespace value
    ''' leaves it out of the title.
    ''' </summary>
    Private _project_text As String

    Public Property ControlsEnabled As Boolean Implements IParentForm.ControlsEnabled
        Set(value As Boolean)
            Logger.Debug(MethodBase.GetCurrentMethod().Name, _controls_enabled, value)

            ' Setting the same value does nothing, so the refresh at the end runs only on a real
            ' change from disabled to enabled.
            If _controls_enabled = value Then
                Exit Property
            End If

            _controls_enabled = value

            ' A NullReferenceException inside this block skips the remaining assignments but not
            ' the refresh that follows. Any other exception is rethrown.
            Try
                Ribbon1.Enabled = _controls_enabled

                If Not _controls_enabled Then
                    ' On disabling, the saved states are dropped, so the loop below has nothing to
                    ' restore. On enabling, every item in the dictionary gets its stored Enabled
                    ' value back.
                    _disabled_bar_items = New Dictionary(Of DevComponents.DotNetBar.BaseItem, Boolean)
                End If

                For Each pair As KeyValuePair(Of DevComponents.DotNetBar.BaseItem, Boolean) In _disabled_bar_items
                    pair.Key.Enabled = pair.Value
                Next

                ' Editing needs enabled controls and settings that are present and not read-only.
                ' With no settings, nothing is editable.
                Dim allow_edit = _local_settings IsNot Nothing AndAlso Not _local_settings.ReadOnlyMode
                Logger.Debug(MethodBase.GetCurrentMethod().Name, _controls_enabled AndAlso allow_edit)

                Dim all_section_views As StopeSectionControl2() = {StopeLayoutControl, StopeLayoutControl_other, HoleLayoutControl}
                For Each view In all_section_views
                    view.AllowEdit = _controls_enabled AndAlso allow_edit
                Next

                Logger.Debug(MethodBase.GetCurrentMethod().Name, _controls_enabled AndAlso _local_settings?.License?.CurrentDesignerLicense IsNot Nothing)
                Logger.Debug(MethodBase.GetCurrentMethod().Name, _local_settings?.License?.CurrentDesignerLicense?.Basic)

                HoleGridControl.AllowEdit = _controls_enabled AndAlso allow_edit
                ChargeGrid.AllowEdit = _controls_enabled AndAlso allow_edit
                PrimingPointGrid.AllowEdit = _controls_enabled AndAlso allow_edit
                StopeLayoutGridControl.AllowEdit = _controls_enabled AndAlso allow_edit

                ' Viewport, tree and docking follow only the enabled flag, not read-only mode, so
                ' they stay enabled in read-only mode.
                CadViewport.Enabled = _controls_enabled
                ProjectTreeControl.Enabled = _controls_enabled
                DotNetBarManager1.EnabledDockingAllBars = _controls_enabled
            Catch ex As NullReferenceException

            Catch ex As Exception
                Throw ex
            End Try

            ' Only enabling goes on to RefreshControls.
            If Not _controls_enabled Then
                Exit Property
            End If

            RefreshControls()
        End Set
        Get
            Return _controls_enabled
        End Get
    End Property

    Public Sub ShowChildForm(child As ChildFormSuperClass) Implements IParentForm.ShowChildForm
        ' A disposed form is ignored and not stored. Otherwise it is shown non-modally and owned
        ' by this window.
        If Not child.IsDisposed Then
            _child = child
            _child.Show(Me)
        End If
    End Sub

    Public Sub focus() Implements IParentForm.focus
        MyBase.Focus()
    End Sub

    Public ReadOnly Property BottomRight As System.Drawing.Point Implements IParentForm.BottomRight
        Get
            ' Right and Bottom of a top-level form are screen coordinates, so this is the window's
            ' lower-right corner on screen.
            Return New System.Drawing.Point(Me.Right, Me.Bottom)
        End Get
    End Property

    Public Sub Save() Implements IParentForm.Save
        ' Writes only when automatic project save is on in the theme; otherwise the call does
        ' nothing. This includes the call made after deleting a field.
        If _local_settings.Theme.AutomaticProjectSave Then
            SaveAs(False)
        End If
    End Sub

    Private Sub mi_sort_hole_list_ccw_Click(sender As Object, e As EventArgs) Handles mi_sort_hole_list_ccw.Click
        ' The two sort items work as a pair: each click sets the theme flag and both checks are
        ' derived from it, so exactly one of them is checked.
        _local_settings.Theme.SortHoleListingsTableCW = False
        mi_sort_hole_list_ccw.Checked = Not _local_settings.Theme.SortHoleListingsTableCW
        mi_sort_hole_list_cw.Checked = _local_settings.Theme.SortHoleListingsTableCW
    End Sub

    Private Sub mi_sort_hole_list_cw_Click(sender As Object, e As EventArgs) Handles mi_sort_hole_list_cw.Click
        _local_settings.Theme.SortHoleListingsTableCW = True
        mi_sort_hole_list_ccw.Checked = Not _local_settings.Theme.SortHoleListingsTableCW
        mi_sort_hole_list_cw.Checked = _local_settings.Theme.SortHoleListingsTableCW
    End Sub

    Private Sub _theme_PropertyChanged(sender As Object, e As ComponentModel.PropertyChangedEventArgs)
        ' Keeps the menu checks in step when the flag changes elsewhere. The property name is
        ' matched as a literal string.
        If e.PropertyName = "SortHoleListingsTableCW" Then
            mi_sort_hole_list_ccw.Checked = Not _local_settings.Theme.SortHoleListingsTableCW
            mi_sort_hole_list_cw.Checked = _local_settings.Theme.SortHoleListingsTableCW
        End If
    End Sub

    Public ReadOnly Property AnalyzerOptions As AnalyzerOptionsManager
        Get
            ' The manager is created on first access and the handler is attached only then, so it
            ' is subscribed once.
            If _analyzer_options Is Nothing Then
                _analyzer_options = New AnalyzerOptionsManager()
                AddHandler _analyzer_options.PropertyChanged, AddressOf _analyzer_options_PropertyChanged
            End If

            Return _analyzer_options
        End Get
    End Property

    Private Sub _analyzer_options_PropertyChanged(sender As Object, e As ComponentModel.PropertyChangedEventArgs)
        Dim allow_edit = _local_settings?.LicenseSettings IsNot Nothing AndAlso Not _local_settings.ReadOnlyMode
        ' Invoke runs the handler on the window's UI thread and blocks the raising thread until it
        ' finishes. The window handle must exist for Invoke to succeed.
        Me.Invoke(Sub() handleXyzChangedEvent(sender, e))
    End Sub

    Private Sub btn_analyzer_license_Click(sender As Object, e As EventArgs) Handles btn_analyzer_license.Click
        Dim package_loaded As Boolean

        Logger.Debug("information for loaded license for analyze modes")

        ' Only an Advanced licence type does anything; for other types the handler just logs.
        If AegisLicenseManager.LicenseType = LicenseFileType.LicenseType.Advanced Then
            package_loaded = Me.GlobalSettings.License.CurrentAnalyzerLicense IsNot Nothing
            Logger.Debug("Analyzer license loaded: {0}", package_loaded)

            Dim design_context As UUBase.Licensing.Entities.AegisLicense = Me.GlobalSettings.License

            If design_context.CurrentAnalyzerLicense IsNot Nothing Then
                Logger.Debug("Since the analyzer tree is loaded correctly, global settings does NOT need to deal with loading an analyzer license at all")

                Logger.Debug("Current Analyzer license version: {0}", design_context.AllowAdvancedCosting)
                Logger.Debug("Current Analyzer license version: {0}", design_context.AllowAdvancedIsosurface)
                Logger.Debug("Current Analyzer license version: {0}", design_context.AllowBreak)
                Logger.Debug("Current Analyzer license version: {0}", design_context.AllowComparisons)
                Logger.Debug("Current Analyzer license version: {0}", design_context.AllowFields)
            End If

            ' The analyzer licence is unlocked when the current licence carries an analyzer
            ' licence and locked otherwise, and then the licence state is refreshed.
            If package_loaded Then
                Logger.Debug("unlocking analyze advanced license")
                AegisLicenseManager.DatamineLicenseManager.UnlockDatamineAnalyzerLicense()
            Else
                Logger.Debug("locking analyze advanced license")
                AegisLicenseManager.DatamineLicenseManager.LockDatamineAnalyzerLicense(Nothing)
            End If

            RefreshLicenseState()
        End If

        Logger.Debug("loaded license information into controls")
    End Sub

    Private Sub btn_cost_model_manager_Click(sender As Object, e As EventArgs) Handles btn_cost_model_manager.Click
        Me.ShowChildForm(New CostModelManager(_local_settings))
    End Sub

    Private Sub btn_scenario_costs_Click(sender As Object, e As EventArgs) Handles btn_scenario_costs.Click
        ' Passes the scenario's applied cost model, which may be Nothing.
        Me.ShowChildForm(New ScenarioCostsForm(Me._local_settings, Me._local_settings.ActiveProject.ActiveScenario.CostsApplied))
    End Sub

    Private Sub _apply_cost_dialog()
        ' Asks before replacing only when a model is already applied. With none applied, the
        ' selector opens straight away.
        If _local_settings.ActiveProject.ActiveScenario.CostsApplied IsNot Nothing Then
            Dim results As DialogResult = MessageBox.Show(Me, UI_Strings.str_Are_you_sure_you_want_to_replace_the, UI_Strings.str_Replace_Cost_Model, MessageBoxButtons.YesNo, MessageBoxIcon.Warning)

            If results = DialogResult.No Then
                Exit Sub
            End If
        End If

        Dim previous_costs = Me._local_settings.ActiveProject.ActiveScenario.CostsApplied
        ' Clearing the model before the selector runs means any non-Nothing value afterwards was
        ' applied by the selector. Example: model A is applied and the user closes the selector
        ' without choosing; CostsApplied is still Nothing, so A is restored. If nothing was
        ' applied before, it stays Nothing.
        If Me._local_settings.ActiveProject.ActiveScenario.CostsApplied IsNot Nothing Then
            Me._local_settings.ActiveProject.ActiveScenario.CostsApplied = Nothing
        End If

        Dim csv As New CostModelSelector(Me._local_settings)
        csv.ShowDialog(Me)

        ' If the selector applied no model, the previously applied model is put back.
        If Me._local_settings.ActiveProject.ActiveScenario.CostsApplied Is Nothing Then
            Me._local_settings.ActiveProject.ActiveScenario.CostsApplied = previous_costs
            Exit Sub
        End If

        ' A newly applied model is shown at once in the scenario costs form.
        If Me._local_settings.ActiveProject.ActiveScenario.CostsApplied IsNot Nothing Then
            Me.ShowChildForm(New ScenarioCostsForm(Me._local_settings, Me._local_settings.ActiveProject.ActiveScenario.CostsApplied))
        End If
    End Sub

    Private Sub _remove_cost_dialog()
        ' Nothing happens when no model is applied; otherwise only a Yes answer clears it.
        If Not Me._local_settings.ActiveProject.ActiveScenario.CostsApplied Is Nothing Then
            Dim results As DialogResult = MessageBox.Show(Me, UI_Strings.str_Are_you_sure_you_want_to_remove_the, UI_Strings.str_Remove_Cost_Model1, MessageBoxButtons.YesNo, MessageBoxIcon.Warning)

            If results = DialogResult.Yes Then
                Me._local_settings.ActiveProject.ActiveScenario.CostsApplied = Nothing
            End If
        End If
    End Sub

    Private Sub btn_apply_cost_Click(sender As Object, e As EventArgs) Handles btn_apply_cost_model.Click
        _apply_cost_dialog()
    End Sub

    Private Sub btn_remove_cost_model_Click(sender As Object, e As EventArgs) Handles btn_remove_cost_model.Click
        _remove_cost_dialog()
    End Sub

    Private Sub btn_analyzer_advanced_isosurface_Click(sender As Object, e As EventArgs) Handles btn_analyzer_advanced_isosurface.Click
        ' Every link of the chain is checked, so the command does nothing without settings, a
        ' project, a scenario or an active blast.
        If Me._local_settings IsNot Nothing AndAlso Me._local_settings.ActiveProject IsNot Nothing AndAlso Me._local_settings.ActiveProject.ActiveScenario IsNot Nothing Then
            If Me._local_settings.ActiveProject.ActiveScenario.ActiveBlast IsNot Nothing Then
                Me.ShowChildForm(New AdvancedIsosurfaceForm(Me._local_settings, Me._local_settings.ActiveProject.ActiveScenario.ActiveBlast, Me.CadViewport))
            End If
        End If
    End Sub

    Private Sub btn_create_field_Click(sender As Object, e As EventArgs) Handles btn_create_field.Click
        ' Only the active blast is checked; the settings, project and scenario are dereferenced
        ' directly.
        If Me._local_settings.ActiveProject.ActiveScenario.ActiveBlast IsNot Nothing Then
            Me.ShowChildForm(New CreateFieldForm2(Me._local_settings, Me._local_settings.ActiveProject.ActiveScenario.ActiveBlast, Me.CadViewport))
        End If
    End Sub

    Private Sub btn_mesh_field_Click(sender As Object, e As EventArgs) Handles btn_mesh_field.Click
        ' Unlike the other field commands, this opens the form with the active blast as it is,
        ' without a check, and also passes the state manager.
        Me.ShowChildForm(New MeshFieldForm2(Me._local_settings, Me._local_settings.ActiveProject.ActiveScenario.ActiveBlast, Me.CadViewport, Me.StateManager))
    End Sub

    Private Sub btn_delete_field_Click(sender As Object, e As EventArgs) Handles btn_delete_field.Click
        If Me._local_settings.ActiveProject.ActiveScenario IsNot Nothing Then
            If Me._local_settings.ActiveProject.ActiveScenario.ActiveBlast IsNot Nothing Then
                Dim str_query = UI_Strings.str_Are_you_sure_you_want_to_delete_the6
                ' The blast Id fills the message's placeholder. The default button is No, so
                ' pressing Enter keeps the field.
                Dim user_response = MessageBox.Show(Me, String.Format(str_query, Me._local_settings.ActiveProject.ActiveScenario.ActiveBlast.Id), UI_Strings.str_Aegis_Delete_Field, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2)

                If user_response = DialogResult.No Then
                    Exit Sub
                End If

                ' Removes the field from the blast, then saves, which writes only when automatic
                ' save is on.
                Me._local_settings.ActiveProject.ActiveScenario.ActiveBlast.Field = Nothing

                Me.Save()
            End If
        End If
    End Sub

    Private Sub btn_show_fields_Click(sender As Object, e As EventArgs) Handles btn_view_field.Click
        If Me.GlobalSettings IsNot Nothing Then
            ' Toggles field display; nothing happens without settings.
            Me.GlobalSettings.ShowFields = Not Me.GlobalSettings.ShowFields
        End If
    End Sub

    Private Sub btn_manage_wireframes_Click(sender As Object, e As EventArgs) Handles mi_all_mesh_properties.Click
        ' Opens a modal dialog over every mesh of the active project.
        Dim form = New MeshPropertiesForm(_local_settings, _local_settings.ActiveProject.GetAllMeshes(), UI_Strings.str_Project_Wireframes_Properties)
        form.ShowDialog(Me)
    End Sub

    Private Sub btn_bulk_priming_Click(sender As Object, e As EventArgs) Handles btn_bulk_priming.Click
        If _local_settings IsNot Nothing Then
            ' The null-conditional chain yields Nothing for both lists when there is no active
            ' repository, and the form then receives them as Nothing.
            Dim list_of_all_primers = _local_settings?.ActiveRepository?.Primers.Items().ToList()
            Dim list_of_all_detonators = _local_settings?.ActiveRepository?.Detonators.Items().ToList()

            Dim form = New BulkOperationsApplyPrimingRulesForm(_local_settings, list_of_all_primers, list_of_all_detonators)

            ' The handler is attached before Show so that the form is centred once it appears.
            ' Show is non-modal.
            AddHandler form.Shown, AddressOf _primer_form_shown
            form.Show(Me)
        End If
    End Sub

    Public Shared Sub OpenBinaryReportInEditor(bn As BinaryReport, gs As GlobalSettings, scenario As Scenario, rs As RingSet, blast As Blast, parent As Form)
        ' A project with empty database product references is refused: the check's description is
        ' shown and no editor opens.
        Dim operation_result = ProjectHealthChecks.CheckForNullDatabaseProducts(gs.ActiveProject)

        If Not operation_result.Pass Then
            TextBoxMessageForm.ShowMessage(parent, UI_Strings.str_Invalid_PrimingPoints_Text_Message, UI_Strings.str_Invalid_Objects_in_Project, operation_result.Description)
            Exit Sub
        End If

        ' The rehydrated report and the editor are both disposed when the modal editor closes, the
        ' editor first.
        Using rp As Report = bn.RehydrateReport()
            Using ed As ReportEditor = New ReportEditor(gs, scenario, rs, blast, rp, bn)
                ed.ShowDialog(parent)
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Setting this rebuilds the window title at once.
    ''' </summary>
    Public WriteOnly Property ProjectText As String
        Set(value As String)
            _project_text = value
            changemaintxt()
        End Set
    End Property

    Private Sub changemaintxt()
        ' Builds the base title from the resource format with the version and the licence type's
        ' description. A non-blank project text T added to base B gives "B - T"; a blank one gives
        ' just B.
        _base_title = String.Format(UI_Strings.str_calmeZo_Aegis, ProductInformation.VERSION, AegisLicenseManager.LicenseType.GetDescription())

        If Not String.IsNullOrWhiteSpace(_project_text) Then
            Me.Text = String.Format("{0} - {1}", _base_title, _project_text)
        Else
            Me.Text = String.Format("{0}", _base_title)
        End If
    End Sub

    Private Property RibbonMinimized As Boolean
        Get
            ' Minimized simply means the ribbon is not expanded; setting it flips Expanded.
            Return Me.Ribbon1.Expanded = False
        End Get
        Set(value As Boolean)
            Me.Ribbon1.Expanded = Not value
        End Set
    End Property

    Private Sub ActiveOreComboBox_Click(sender As Object, e As EventArgs) Handles ActiveOreComboBox.Click

    End Sub

    Private Shared Function NotesToolTipCreator(ByVal header As String, ByVal body As String, Optional tips As Boolean = False, Optional ByVal button As DevComponents.DotNetBar.BaseItem = Nothing) As DevComponents.DotNetBar.SuperTooltipInfo
        header = setuptypestr(header, tips, button)
        ' Header and body are marked for read-only mode before the tooltip is built. The colour
        ' comes from a fixed enum value.
        Return New DevComponents.DotNetBar.SuperTooltipInfo(header, String.Empty, prcolor(header, body, tips, button), Nothing, Nothing, CType(17, DevComponents.DotNetBar.eTooltipColor))
    End Function

    Private Shared Function NotesToolTipCreator(ByVal header As String, ByVal body As String, ByVal image As System.Drawing.Image, Optional tips As Boolean = False, Optional ByVal button As DevComponents.DotNetBar.BaseItem = Nothing) As DevComponents.DotNetBar.SuperTooltipInfo
        header = setuptypestr(header, tips, button)
        ' Same as the overload above, with an image added to the tooltip.
        Return New DevComponents.DotNetBar.SuperTooltipInfo(header, String.Empty, prcolor(header, body, tips, button), image, Nothing, CType(17, DevComponents.DotNetBar.eTooltipColor))
    End Function

    ''' <summary>
    ''' Title of a command's hover help: in read-only mode a command that edits the project (one
    ''' that passes its item) says so after its title.
    ''' </summary>
    Private Shared Function setuptypestr(ByVal header As String, ByVal tips As Boolean, ByVal button As DevComponents.DotNetBar.BaseItem) As String
        ' Marks only when tips is True and an item is given. With both, header "Delete" becomes
        ' "Delete" followed by a space and the read-only text in parentheses. With tips True but
        ' no item, the header is unchanged.
        If tips AndAlso button IsNot Nothing Then Return String.Format("{0} ({1})", header, UI_Strings.str_ReadOnly)
        Return header
    End Function

    ''' <summary>
    ''' Body of a command's hover help: in read-only mode the body of a command that edits the
    ''' project ends with the read-only notice in red.
    ''' </summary>
    Private Shared Function prcolor(ByVal header As String, ByVal body As String, ByVal tips As Boolean, ByVal button As DevComponents.DotNetBar.BaseItem) As String
        ' The line break and font tags are tooltip markup, so the notice appears on its own red
        ' line under the body.
        If tips AndAlso button IsNot Nothing Then Return String.Format("{0}<br/><font color=""red"">{1}</font>", body, UI_Strings.str_ReadOnly)
        Return body
    End Function

    ''' <summary>
    ''' Plain-text hover help of a menu item, marked in read-only mode like the titles above.
    ''' </summary>
    Private Shared Function NotesToolTipTextCreator(ByVal text As String, ByVal tips As Boolean, ByVal button As DevComponents.DotNetBar.BaseItem) As String
        ' Marks plain text the same way as tooltip titles, with no markup added.
        Return setuptypestr(text, tips, button)
    End Function
    ''' <summary>Whether the licence belongs to the licensing tab's kind (a server licence): the tab shows then.</summary>
    Private ReadOnly Property IsLicensingTabCategory As Boolean
        Get
            ' Read from the tab's current visibility, so it reflects whatever last set that tab.
            Return ribbon_licensing.Visible
        End Get
    End Property

    ''' <summary>Once the controls are enabled, the ribbon follows the active project again.</summary>
    Private Sub RefreshControls()
        ' Returns early when myu or its active project is Nothing.
        If myu?.ActiveProject Is Nothing Then Return
        ' Calls the scenario collection handler directly with Nothing arguments. It then rebuilds
        ' the blast combobox for the active scenario and updates the ribbons and the automatic
        ' menu.
        ActiveProject_ActiveScenario_CollectionChanged(Nothing, Nothing)
        BuildActiveBlastCombobox(ActiveScenario)
        UpdateRibbons()
        UpdateAutomaticMenu()
    End Sub

    ''' <summary>The bulk priming window opens centred over the main window.</summary>
    Private Sub _primer_form_shown(sender As Object, e As EventArgs)
        Dim form = DirectCast(sender, Form)
        ' Integer division centres the form over this window: Left 100, Width 1000 and a form 400
        ' wide give X = 100 + 600 \ 2 = 400. Because this is set on Shown, it replaces the
        ' position Show chose.
        form.Location = New System.Drawing.Point(Left + (Width - form.Width) \ 2, Top + (Height - form.Height) \ 2)
    End Sub
End Class
