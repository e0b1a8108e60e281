' Keeps a bindable set of ribbon state for the analyzer screen: enabled flags, images, tooltip
' texts and titles, each derived from the current license, the selected scenario, the selected
' blast and the global settings. Callers push these four inputs in through the public Update
' methods. The scenario, blast and settings objects are then watched through their PropertyChanged
' events, so a later change to costs applied, the blast field, the settings license or the
' show-fields flag recomputes only the group it affects. Each result goes into a property that
' raises PropertyChanged with its matching PI_ constant, so a bound UI follows along. Several
' helpers read the stored _SelectedLicense and _Settings fields directly, so those fields must be
' current before the helpers run.
Imports Aegis.Licensing.Managers
Imports DevComponents.DotNetBar
Imports System.ComponentModel
Imports System.Windows.Forms
Imports Serilog
Imports System.Drawing
Imports UUBase.Common

''' <summary>
''' Each instance keeps its own selection and its own event subscriptions. Only the logger is shared
''' between instances. A bound view reads the public properties and listens for the PropertyChanged
''' event declared below.
''' </summary>
Public Class AnalyzerOptionsManager : Implements INotifyPropertyChanged
    ''' <summary>
    ''' Raised once for each property whose value actually changes. The exception is the lock and
    ''' unlock button flags, which raise on every assignment. The event argument carries the
    ''' matching PI_ constant.
    ''' </summary>
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' Every setter in this class reports its change through this method. Because it is public,
    ''' outside code can also raise a notification for any name, including names that match no
    ''' property here; listeners then see a change with no new value.
    ''' </summary>
    Public Sub OnPropertyChanged(ByVal str As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(str))
    End Sub

    ''' <summary>
    ''' Creates the logger on first access and caches it in the shared _log field. Every instance of
    ''' this class then logs through the same logger for this type.
    ''' </summary>
    Private Shared ReadOnly Property log As ILogger
        Get
            If _log Is Nothing Then _log = calmeZo.Utilities.Logging.LogManager.GetLogger(Of AnalyzerOptionsManager)()
            Return _log
        End Get
    End Property
    ''' <summary>
    ''' Stays Nothing until the log property is first read. Read it only through log, never
    ''' directly.
    ''' </summary>
    Private Shared _log As ILogger

    ' =========================================================================================================
    ' = actual license
    ' =========================================================================================================
    Private _SelectedLicense As UUBase.Licensing.Entities.AegisLicense
    ''' <summary>
    ''' The scenario whose PropertyChanged event is currently subscribed. It is Nothing until
    ''' UpdateCurrentScenario receives a scenario, and in that state both cost flags stay False.
    ''' </summary>
    Private _SelectedScenario As Scenario
    ''' <summary>
    ''' The blast whose PropertyChanged event is currently subscribed. UpdateBlastLicense reads it,
    ''' together with _SelectedLicense and _Settings, to decide the field and isosurface flags.
    ''' </summary>
    Private _SelectedBlast As Blast
    ''' <summary>
    ''' The settings object that is watched for license and show-fields changes. UpdateLicense also
    ''' reads it for the lock and unlock buttons, and UpdateBlastLicense reads it for read-only
    ''' mode.
    ''' </summary>
    Private _Settings As GlobalSettings

    ''' <summary>
    ''' Replaces the license and recomputes all four groups of ribbon state from it. Passing Nothing
    ''' is allowed: every licensed feature then shows its locked image and disabled tooltip, but the
    ''' view-field button stays enabled.
    ''' </summary>
    Public Sub UpdateCurrentLicense(ByVal license As UUBase.Licensing.Entities.AegisLicense)
        ' Stored before the helpers run, because the analyzer-license branch of UpdateLicense and
        ' all of UpdateBlastLicense read the _SelectedLicense field rather than a value handed to
        ' them.
        _SelectedLicense = license
        UpdateLicense(_SelectedLicense)
        ' The three helpers after UpdateLicense set different properties from those UpdateLicense
        ' sets. Their order among themselves therefore does not change the outcome.
        UpdateBlastLicense(_SelectedLicense, _SelectedBlast)
        UpdateScenarioLicense(_SelectedLicense, _SelectedScenario)
        ' Recomputes the view-field button text, which depends on both the license and the
        ' show-fields setting.
        UpdateGlobalSettingsLicense(_SelectedLicense, _Settings)
    End Sub

    ''' <summary>
    ''' Switches the watched scenario and refreshes the scenario cost flags. Passing Nothing stops
    ''' the watching and turns both flags off.
    ''' </summary>
    Public Sub UpdateCurrentScenario(ByVal scenario As Scenario)
        If _SelectedScenario IsNot Nothing Then
            ' Detaching first means the old scenario no longer drives this manager. It also means
            ' that selecting the same scenario again leaves exactly one subscription instead of
            ' two.
            RemoveHandler _SelectedScenario.PropertyChanged, AddressOf OnScenarioPropertyChanged
        End If
        _SelectedScenario = scenario
        If _SelectedScenario IsNot Nothing Then
            AddHandler _SelectedScenario.PropertyChanged, AddressOf OnScenarioPropertyChanged
        End If
        ' Scenario and license decide the two cost flags together. For example, a scenario with
        ' costs applied and a license without advanced costing gives isRemoveCostsEnabled True and
        ' isScenarioCostsEnabled False.
        UpdateScenarioLicense(_SelectedLicense, scenario)
    End Sub

    ''' <summary>
    ''' Switches the watched blast so that later field changes on it refresh the field buttons.
    ''' Passing Nothing disables generate, mesh, delete and advanced isosurface.
    ''' </summary>
    Public Sub UpdateCurrentBlast(ByVal blast As Blast)
        ' Same detach-then-attach pattern as for the scenario, so reselecting a blast never leaves
        ' a duplicate handler behind.
        If _SelectedBlast IsNot Nothing Then
            RemoveHandler _SelectedBlast.PropertyChanged, AddressOf OnBlastPropertyChanged
        End If
        _SelectedBlast = blast
        If _SelectedBlast IsNot Nothing Then
            AddHandler _SelectedBlast.PropertyChanged, AddressOf OnBlastPropertyChanged
        End If
        ' The enabled flags set here depend on _Settings.ReadOnlyMode whenever the blast has a
        ' field; without settings, deleting the field stays disabled.
        UpdateBlastLicense(_SelectedLicense, blast)
    End Sub

    ''' <summary>
    ''' Switches the watched settings. Only the view-field text is recomputed here. The lock and
    ''' unlock buttons, which UpdateLicense derives from _Settings, and the delete-field flag are
    ''' refreshed only the next time UpdateCurrentLicense or UpdateCurrentBlast runs.
    ''' </summary>
    Public Sub UpdateGlobalSettings(ByVal gs As GlobalSettings)
        ' Detaching the old settings object stops its license changes from overwriting
        ' _SelectedLicense afterwards.
        If _Settings IsNot Nothing Then
            RemoveHandler _Settings.PropertyChanged, AddressOf OnGlobalSettingsPropertyChanged
        End If
        _Settings = gs
        If _Settings IsNot Nothing Then
            AddHandler _Settings.PropertyChanged, AddressOf OnGlobalSettingsPropertyChanged
        End If
        ' With settings set to Nothing the text falls back to the display variant, because the
        ' hide variant requires ShowFields.
        UpdateGlobalSettingsLicense(_SelectedLicense, _Settings)
    End Sub

    ' =========================================================================================================
    ' = Respond to other changes
    ' =========================================================================================================
    Private Sub OnScenarioPropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
        ' Only a change to the costs applied is handled. Every other property name is ignored.
        Select Case e.PropertyName
            ' A change in costs applied can add or remove a scenario's eligibility for both cost
            ' flags, so both flags are recomputed together.
            Case Scenario.PI_COSTS_APPLIED
                UpdateScenarioLicense(_SelectedLicense, _SelectedScenario)
        End Select
    End Sub

    ''' <summary>
    ''' Recomputes the blast-dependent flags when the watched blast reports a field change. Other
    ''' property names are ignored.
    ''' </summary>
    Private Sub OnBlastPropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
        Select Case e.PropertyName
            ' The presence of a field decides the mesh and delete flags. Generate and advanced
            ' isosurface only need a blast, so they do not change here.
            Case Blast.FIELD_PROPERTY_IDENTIFIER
                UpdateBlastLicense(_SelectedLicense, _SelectedBlast)
        End Select
    End Sub

    ''' <summary>
    ''' Reacts to two settings properties; any other name is ignored. A license change on the
    ''' settings replaces this manager's license, and a show-fields change only relabels the
    ''' view-field button.
    ''' </summary>
    Private Sub OnGlobalSettingsPropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
        Select Case e.PropertyName
            Case GlobalSettings.PI_LICENSE
                ' The new license is read from _Settings, the watched object, not from the event's
                ' sender.
                _SelectedLicense = _Settings.License
                ' Runs the full refresh. This also recomputes the view-field text and the lock and
                ' unlock buttons from the current _Settings.
                UpdateCurrentLicense(_SelectedLicense)
            Case GlobalSettings.PI_SHOW_FIELDS
                ' Only the button text depends on ShowFields. The view-field enabled flag, image
                ' and tooltips are left as they are.
                UpdateGlobalSettingsLicense(_SelectedLicense, _Settings)
        End Select
    End Sub

    ' =========================================================================================================
    ' = Update Status Accordingly
    ' =========================================================================================================
    Private Sub UpdateLicense(ByVal license As UUBase.Licensing.Entities.AegisLicense)

        ' -------------------------------------------------------------------------
        ' - get the current analyer status.
        ' -------------------------------------------------------------------------
        isCostModelManagerEnabled = license IsNot Nothing AndAlso license.AllowAdvancedCosting
        ' Each feature group below follows one pattern: a single license flag picks between the
        ' normal and the locked image, text and title. A missing license counts as not allowed.
        ' For example, with license Nothing the cost model manager gets its locked 48x48 image and
        ' its disabled title.
        CostModelManagerImage = If(license IsNot Nothing AndAlso license.AllowAdvancedCosting,
                            My.Resources.cost_models_manager_48x48,
                            My.Resources.cost_models_manager_locked_48x48)
        CostModelManagerTooltipText = If(license IsNot Nothing AndAlso license.AllowAdvancedCosting,
                            My.Resources.UI_Strings.str_The_Cost_Model_Manager_allows_the_user,
                            My.Resources.UI_Strings.str_Required_license_could_not_be_found7)
        CostModelManagerTooltipTitle = If(license IsNot Nothing AndAlso license.AllowAdvancedCosting,
                            My.Resources.UI_Strings.str_Cost_Model_Manager,
                            My.Resources.UI_Strings.str_Cost_Model_Manager_Disabled)
        ' Apply costs needs only advanced costing. The scenario costs group that follows sets only
        ' its visuals here; its enabled flag lives in UpdateScenarioLicense because it also needs
        ' a scenario with costs applied.
        isApplyCostsEnabled = license IsNot Nothing AndAlso license.AllowAdvancedCosting
        ApplyCostsImage = If(license IsNot Nothing AndAlso license.AllowAdvancedCosting,
                            My.Resources.cost_model_add_32x32,
                            My.Resources.cost_model_add_locked_32x32)
        ApplyCostsTooltipText = If(license IsNot Nothing AndAlso license.AllowAdvancedCosting,
                            My.Resources.UI_Strings.str_Select_cost_model_to_apply_to_the1,
                            My.Resources.UI_Strings.str_Required_license_could_not_be_found6)
        ApplyCostsTooltipTitle = If(license IsNot Nothing AndAlso license.AllowAdvancedCosting,
                            My.Resources.UI_Strings.str_Apply_Cost_Model,
                            My.Resources.UI_Strings.str_Apply_Cost_Model_Disabled)
        ' The image and tooltips follow the license alone. They can therefore show the unlocked
        ' look while isScenarioCostsEnabled is still False, for example when no costs have been
        ' applied yet.
        ScenarioCostsImage = If(license IsNot Nothing AndAlso license.AllowAdvancedCosting,
                            My.Resources.cost_statement_32x32,
                            My.Resources.cost_statement_locked_32x32)
        ScenarioCostsTooltipText = If(license IsNot Nothing AndAlso license.AllowAdvancedCosting,
                            My.Resources.UI_Strings.str_View_the_scenario_costs_calculated,
                            My.Resources.UI_Strings.str_Required_license_could_not_be_found5)
        ScenarioCostsTooltipTitle = If(license IsNot Nothing AndAlso license.AllowAdvancedCosting,
                            My.Resources.UI_Strings.str_Open_Scenario_Costs,
                            My.Resources.UI_Strings.str_Open_Scenario_Costs_Disabled)
        ' add break 
        isBreakEnabled = license IsNot Nothing AndAlso license.AllowBreak
        ' Break is the only group here whose enabled flag depends on the license alone, apart from
        ' the cost model manager and apply costs above.
        BreakButtonImage = If(license IsNot Nothing AndAlso license.AllowBreak,
                            My.Resources.break_workbook_48x48,
                            My.Resources.break_workbook_locked_48x48)
        BreakButtonTooltipText = If(license IsNot Nothing AndAlso license.AllowBreak,
                            My.Resources.UI_Strings.str_Open_the_break_workbook_to_access,
                            My.Resources.UI_Strings.str_Required_license_could_not_be_found4)
        BreakButtonTooltipTitle = If(license IsNot Nothing AndAlso license.AllowBreak,
                            My.Resources.UI_Strings.str_Break_Workbook,
                            My.Resources.UI_Strings.str_Break_Workbook_Disabled)
        ' update advanced isosurface button
        AdvancedIsosurfaceButtonImage = If(license IsNot Nothing AndAlso license.AllowAdvancedIsosurface,
                            My.Resources.advanced_isosurface_32x32,
                            My.Resources.advanced_isosurface_locked_32x32)
        ' Only visuals are set for advanced isosurface. Its enabled flag comes from
        ' UpdateBlastLicense, which also requires a selected blast.
        AdvancedIsosurfaceButtonTooltipText = If(license IsNot Nothing AndAlso license.AllowAdvancedIsosurface,
                            My.Resources.UI_Strings.str_Create_an_isosurface_mesh_using,
                            My.Resources.UI_Strings.str_Required_license_could_not_be_found3)
        AdvancedIsosurfaceButtonTooltipTitle = If(license IsNot Nothing AndAlso license.AllowAdvancedIsosurface,
                            My.Resources.UI_Strings.str_Advanced_Isosurface,
                            My.Resources.UI_Strings.str_Advanced_Isosurface_Disabled)
        ' update generate field button
        GenerateFieldButtonImage = If(license IsNot Nothing AndAlso license.AllowFields,
                            My.Resources.field_add_32x32,
                            My.Resources.field_add_locked_32x32)
        ' Same split as advanced isosurface: the generate-field enabled flag is set in
        ' UpdateBlastLicense because it needs a blast.
        GenerateFieldButtonTooltipText = If(license IsNot Nothing AndAlso license.AllowFields,
                            My.Resources.UI_Strings.str_Generate_field_for_the_selected_blast,
                            My.Resources.UI_Strings.str_Required_license_could_not_be_found2)
        GenerateFieldButtonTooltipTitle = If(license IsNot Nothing AndAlso license.AllowFields,
                            My.Resources.UI_Strings.str_Generate_Field,
                            My.Resources.UI_Strings.str_Generate_Field_Disabled)
        'Update mesh field button
        MeshFieldButtonImage = If(license IsNot Nothing AndAlso license.AllowFields,
                            My.Resources.field_mesh_32x32,
                            My.Resources.field_mesh_locked_32x32)
        ' Mesh field shares AllowFields with generate field. Its enabled flag additionally needs a
        ' blast that has a field.
        MeshFieldButtonTooltipText = If(license IsNot Nothing AndAlso license.AllowFields,
                            My.Resources.UI_Strings.str_Mesh_the_field_at_specific_isovalue,
                            My.Resources.UI_Strings.str_Required_license_could_not_be_found1)
        MeshFieldButtonTooltipTitle = If(license IsNot Nothing AndAlso license.AllowFields,
                            My.Resources.UI_Strings.str_Mesh_Field,
                            My.Resources.UI_Strings.str_Mesh_Field_Disabled)
        ' Update view field button
        isViewFieldEnabled = (license IsNot Nothing AndAlso license.AllowFields) OrElse license Is Nothing
        ' The image and tooltips read isViewFieldEnabled, so that flag must be set just before.
        ' The flag is False only when a license exists and disallows fields: Nothing gives True,
        ' AllowFields False gives False, and AllowFields True gives True.
        ViewFieldButtonImage = If(isViewFieldEnabled,
                            My.Resources.field_view_32x32,
                            My.Resources.field_view_locked_32x32)
        ViewFieldButtonTooltipText = If(isViewFieldEnabled,
                            My.Resources.UI_Strings.str_Display_hide_the_fields_in_all_views,
                            My.Resources.UI_Strings.str_Required_license_could_not_be_found)
        ViewFieldButtonTooltipTitle = If(isViewFieldEnabled,
                            My.Resources.UI_Strings.str_Display_Hide_Fields,
                            My.Resources.UI_Strings.str_Display_Hide_Fields_Disabled)
        ' =========================================================================================================
        ' = Update license buttons visibility
        ' =========================================================================================================
        ShowLicenseRibbonBar = AegisLicenseManager.LicenseType = UUBase.Common.files.LicenseFileType.LicenseType.Permanent OrElse
                                    AegisLicenseManager.LicenseType = UUBase.Common.files.LicenseFileType.LicenseType.Analyzer OrElse
                                    AegisLicenseManager.LicenseType = UUBase.Common.files.LicenseFileType.LicenseType.AnalyzerTemporary OrElse
                                    AegisLicenseManager.LicenseType = UUBase.Common.files.LicenseFileType.LicenseType.ServerTemporary
        ' The two ribbon areas overlap for the Analyzer, AnalyzerTemporary and ServerTemporary
        ' types. Permanent shows only the license ribbon bar and Server shows only the
        ' client-server chunk; any other type shows neither.
        IsClientServerLicenseRibbonChunkVisible = AegisLicenseManager.LicenseType = UUBase.Common.files.LicenseFileType.LicenseType.Analyzer OrElse
                                    AegisLicenseManager.LicenseType = UUBase.Common.files.LicenseFileType.LicenseType.AnalyzerTemporary OrElse
                                    AegisLicenseManager.LicenseType = UUBase.Common.files.LicenseFileType.LicenseType.Server OrElse
                                    AegisLicenseManager.LicenseType = UUBase.Common.files.LicenseFileType.LicenseType.ServerTemporary
        ' This value reads the settings, not the license. With _Settings Nothing it is False, so
        ' the unlock button is disabled.
        Dim AnalyzerLicenseIsReleased As Boolean = (_Settings IsNot Nothing AndAlso _Settings.HasAnalyzerLicense)
        UnlockAnalyzerButtonEnabled = AnalyzerLicenseIsReleased
        ' The lock button needs settings that are present, not read-only and without an analyzer
        ' license. With _Settings Nothing both lock and unlock are therefore disabled.
        LockAnalyzerButtonEnabled = Not AnalyzerLicenseIsReleased AndAlso _Settings IsNot Nothing AndAlso Not _Settings.ReadOnlyMode
        ' Only a Permanent license type makes the license area visible. Every other type,
        ' temporary ones included, hides it.
        isLicenseVisible = AegisLicenseManager.LicenseType = UUBase.Common.files.LicenseFileType.LicenseType.Permanent

        ' Checks the stored _SelectedLicense, not the license argument. The two are the same
        ' object when this runs from UpdateCurrentLicense. An attached analyzer license switches
        ' the license button to its release form.
        If _SelectedLicense IsNot Nothing AndAlso _SelectedLicense.CurrentAnalyzerLicense IsNot Nothing Then

            ' The debug lines below log the license's allow flags and then the analyzer license's
            ' own feature flags, one per line. They are only a trace and change no state.
            log.Debug("Current Advanced License")

            With _SelectedLicense
                log.Debug($"allow advanced costing: {.AllowAdvancedCosting}")
                log.Debug($"allow advanced isosurface: {.AllowAdvancedIsosurface}")
                log.Debug($"allow block model view: {.AllowBlockModelView}")
                log.Debug($"allow break: {.AllowBreak}")
                log.Debug($"allow comparisions: {.AllowComparisons}")
                log.Debug($"allow fields: {.AllowFields}")
            End With

            With _SelectedLicense.CurrentAnalyzerLicense
                log.Debug($"advanced costing: {.AdvancedCosting}")
                log.Debug($"advanced isosurface: {.AdvancedIsosurface}")
                log.Debug($"break: {.Break}")
                log.Debug($"comparisons: {.Comparisons}")
                log.Debug($"fields: {.Fields}")
            End With

            ' Environment.NewLine is passed as the only format argument, so a {0} placeholder in
            ' the resource text becomes a line break in the button caption.
            LicenseButtonText = String.Format(My.Resources.UI_Strings.str_Release0Analyzer, Environment.NewLine)
            LicenseButtonImage = My.Resources.key_remove_32x32
            LicenseButtonTooltipText = My.Resources.UI_Strings.str_ReleaseTheCurrentAnalyzerLicense
            LicenseButtonTooltipTitle = My.Resources.UI_Strings.str_ReleaseAnalyzerLicense
            ' Returning here keeps the release settings. Without it, the retrieve settings below
            ' would overwrite them.
            Return
        End If

        log.Debug("No analyzer license present within the given license")
        log.Debug("So lets present the lock/release analyzer license buttons")

        ' Reached when there is no license or the license has no analyzer license. The button then
        ' offers to retrieve one, using the same line-break formatting as the release caption.
        LicenseButtonText = String.Format(My.Resources.UI_Strings.str_Retrieve0Analyzer, Environment.NewLine)
        LicenseButtonImage = My.Resources.key_add_32x32
        LicenseButtonTooltipText = My.Resources.UI_Strings.str_Attempt_to_lock_an_Analyzer_license
        LicenseButtonTooltipTitle = My.Resources.UI_Strings.str_Retrieve_Analyzer_License
    End Sub

    ''' <summary>
    ''' Sets the two scenario cost flags. A scenario counts only when its CostsApplied is not
    ''' Nothing.
    ''' </summary>
    Private Sub UpdateScenarioLicense(ByVal license As UUBase.Licensing.Entities.AegisLicense, scenario As Scenario)
        Dim ScenarioAvailable As Boolean = scenario IsNot Nothing AndAlso scenario.CostsApplied IsNot Nothing
        ' Needs a scenario with costs applied, a license, and advanced costing. For example, a
        ' license with AllowAdvancedCosting False gives False even when costs are applied.
        isScenarioCostsEnabled = ScenarioAvailable AndAlso license IsNot Nothing AndAlso license.AllowAdvancedCosting
        ' Removing costs needs only some license, not advanced costing. This lets costs applied
        ' earlier be removed under a lesser license.
        isRemoveCostsEnabled = ScenarioAvailable AndAlso license IsNot Nothing
    End Sub

    ''' <summary>
    ''' Sets the four blast-dependent flags. They are read from the _SelectedLicense and _Settings
    ''' fields, so both must already hold the intended values when this runs.
    ''' </summary>
    Private Sub UpdateBlastLicense(ByVal license As UUBase.Licensing.Entities.AegisLicense, blast As Blast)
        ' True only for a selected blast whose Field is set. Mesh and delete both require this,
        ' because they act on an existing field.
        Dim BlastWithField As Boolean = blast IsNot Nothing AndAlso blast.Field IsNot Nothing
        ' Deleting needs no license feature, only a field and settings that are not read-only. For
        ' example, a blast with a field and ReadOnlyMode True gives False.
        isDeleteFieldEnabled = BlastWithField AndAlso _Settings IsNot Nothing AndAlso Not _Settings.ReadOnlyMode
        isMeshFieldEnabled = BlastWithField AndAlso _SelectedLicense IsNot Nothing AndAlso _SelectedLicense.AllowFields
        ' Generating needs a blast but no existing field, so it stays enabled while a field is
        ' already present, as long as AllowFields holds.
        isGenerateFieldEnabled = blast IsNot Nothing AndAlso _SelectedLicense IsNot Nothing AndAlso _SelectedLicense.AllowFields
        ' Like generate, this needs a blast but no field. It is gated on AllowAdvancedIsosurface
        ' instead of AllowFields.
        isAdvancedIsosurfaceEnabled = blast IsNot Nothing AndAlso _SelectedLicense IsNot Nothing AndAlso _SelectedLicense.AllowAdvancedIsosurface
    End Sub

    ''' <summary>
    ''' Picks the view-field button caption. The hide caption is chosen only when fields are
    ''' permitted and currently shown.
    ''' </summary>
    Private Sub UpdateGlobalSettingsLicense(ByVal license As UUBase.Licensing.Entities.AegisLicense, settings As GlobalSettings)
        ' A missing license counts as permitted here, matching isViewFieldEnabled. For example,
        ' license Nothing with ShowFields True gives the hide caption, while a license with
        ' AllowFields False always gives the display caption.
        ViewFieldButtonText = If((license Is Nothing OrElse license.AllowFields) AndAlso (settings IsNot Nothing AndAlso settings.ShowFields),
                                String.Format(My.Resources.UI_Strings.str_Hide_Fields, Environment.NewLine),
                                String.Format(My.Resources.UI_Strings.str_Display_Fields, Environment.NewLine))
    End Sub

    ' =========================================================================================================
    ' = exposed status
    ' =========================================================================================================
    ' ===========================================================================
    ' = show license button in ribbon
    ' ===========================================================================
    Public Const PI_SHOW_LICENSE_RIBBON_BAR As String = "ShowLicenseRibbonBar"
    ''' <summary>
    ''' Defaults to False and stays so until UpdateLicense first runs.
    ''' </summary>
    Private _ShowLicenseRibbonBar As Boolean
    ''' <summary>
    ''' Unlike most properties here, the setter is public, so outside code can also set it. The next
    ''' UpdateLicense overwrites the value from the license type.
    ''' </summary>
    Public Property ShowLicenseRibbonBar As Boolean
        Get
            Return _ShowLicenseRibbonBar
        End Get
        Set(ByVal value As Boolean)
            ' Raises PropertyChanged only on a real change, so repeated refreshes with the same
            ' license type stay silent.
            If value = _ShowLicenseRibbonBar Then Return
            _ShowLicenseRibbonBar = value
            OnPropertyChanged(PI_SHOW_LICENSE_RIBBON_BAR)
        End Set
    End Property
    ' ===========================================================================
    ' = license property
    ' ===========================================================================
    Public Const PI_IS_LICENSE_VISIBLE As String = "isLicenseVisible"
    Private _isLicenseVisible As Boolean
    ''' <summary>
    ''' The setter is private, so the value can only come from UpdateLicense.
    ''' </summary>
    Public Property isLicenseVisible As Boolean
        Get
            Return _isLicenseVisible
        End Get
        Private Set(ByVal value As Boolean)
            If _isLicenseVisible = value Then Return
            _isLicenseVisible = value
            OnPropertyChanged(PI_IS_LICENSE_VISIBLE)
        End Set
    End Property
    ' ===========================================================================
    ' = CLAIM License Property
    ' ===========================================================================
    Public Const PI_LICENSE_BUTTON_TEXT As String = "LicenseButtonText"
    Private _LicenseButtonText As String
    ''' <summary>
    ''' Holds either the release or the retrieve caption, depending on whether an analyzer license
    ''' is attached.
    ''' </summary>
    Public Property LicenseButtonText As String
        Get
            Return _LicenseButtonText
        End Get
        Private Set(ByVal value As String)
            ' The shared String.Equals compares ordinally and accepts Nothing on either side. Two
            ' Nothing values count as equal, and no event is raised.
            If String.Equals(value, _LicenseButtonText) Then Return
            _LicenseButtonText = value
            OnPropertyChanged(PI_LICENSE_BUTTON_TEXT)
        End Set
    End Property

    Public Const PI_LICENSE_BUTTON_IMAGE As String = "LicenseButtonImage"
    Private _LicenseButtonImage As Image
    ''' <summary>
    ''' Switches between the key-remove and key-add images together with the caption above.
    ''' </summary>
    Public Property LicenseButtonImage As Image
        Get
            Return _LicenseButtonImage
        End Get
        Private Set(ByVal value As Image)
            ' Object.Equals handles Nothing on either side before it compares the images.
            If Object.Equals(value, _LicenseButtonImage) Then Return
            _LicenseButtonImage = value
            OnPropertyChanged(PI_LICENSE_BUTTON_IMAGE)
        End Set
    End Property

    Public Const PI_LICENSE_BUTTON_TOOLTIP_TEXT As String = "LicenseButtonTooltipText"
    Private _LicenseButtonTooltipText As String
    ''' <summary>
    ''' Set together with the caption and image, in the same branch of UpdateLicense.
    ''' </summary>
    Public Property LicenseButtonTooltipText As String
        Get
            Return _LicenseButtonTooltipText
        End Get
        Private Set(ByVal value As String)
            If String.Equals(value, _LicenseButtonTooltipText) Then Return
            _LicenseButtonTooltipText = value
            OnPropertyChanged(PI_LICENSE_BUTTON_TOOLTIP_TEXT)
        End Set
    End Property

    Public Const PI_LICENSE_BUTTON_TOOLTIP_TITLE As String = "LicenseButtonTooltipTitle"
    Private _LicenseButtonTooltipTitle As String
    ''' <summary>
    ''' Completes the four license-button values. Each of them raises its own event, so a listener
    ''' may see the caption change before the title does.
    ''' </summary>
    Public Property LicenseButtonTooltipTitle As String
        Get
            Return _LicenseButtonTooltipTitle
        End Get
        Private Set(ByVal value As String)
            If String.Equals(value, _LicenseButtonTooltipTitle) Then Return
            _LicenseButtonTooltipTitle = value
            OnPropertyChanged(PI_LICENSE_BUTTON_TOOLTIP_TITLE)
        End Set
    End Property

    ' ============================================================================================================
    ' = IsClientServerLicenseRibbonChunkVisible
    ' ============================================================================================================
    Public Const PI_IS_CLIENT_SERVER_LICENSE_RIBBON_CHUNK_VISIBLE As String = "IsClientServerLicenseRibbonChunkVisible"
    Private _isClientServerLicenseRibbonChunkVisible As Boolean
    ''' <summary>
    ''' Has a public setter like ShowLicenseRibbonBar, and UpdateLicense recomputes it the same way
    ''' on each run.
    ''' </summary>
    Public Property IsClientServerLicenseRibbonChunkVisible As Boolean
        Get
            Return _isClientServerLicenseRibbonChunkVisible
        End Get
        Set(ByVal value As Boolean)
            If _isClientServerLicenseRibbonChunkVisible = value Then Return
            _isClientServerLicenseRibbonChunkVisible = value
            OnPropertyChanged(PI_IS_CLIENT_SERVER_LICENSE_RIBBON_CHUNK_VISIBLE)
        End Set
    End Property

    ' ============================================================================================================
    ' = Lock Analyzer Button
    ' ============================================================================================================
    Public Const PI_LOCK_ANALYZER_BUTTON_ENABLED As String = "LockAnalyzerButtonEnabled"
    Private _LockAnalyzerButtonEnabled As Boolean
    ''' <summary>
    ''' This setter has no equality check. Every UpdateLicense run therefore raises PropertyChanged
    ''' for it, even when the value did not change.
    ''' </summary>
    Public Property LockAnalyzerButtonEnabled As Boolean
        Get
            Return _LockAnalyzerButtonEnabled
        End Get
        Set(ByVal value As Boolean)
            _LockAnalyzerButtonEnabled = value
            OnPropertyChanged(PI_LOCK_ANALYZER_BUTTON_ENABLED)
        End Set
    End Property

    ' ============================================================================================================
    ' = UnLock Analyzer Button
    ' =============================================================================================================
    Public Const PI_UNLOCK_ANALYZER_BUTTON_ENABLED As String = "UnlockAnalyzerButtonEnabled"
    Private _UnlockAnalyzerButtonEnabled As Boolean
    ''' <summary>
    ''' Also raises on every assignment. It is set just before the lock flag, and the two are never
    ''' both True.
    ''' </summary>
    Public Property UnlockAnalyzerButtonEnabled As Boolean
        Get
            Return _UnlockAnalyzerButtonEnabled
        End Get
        Set(ByVal value As Boolean)
            _UnlockAnalyzerButtonEnabled = value
            OnPropertyChanged(PI_UNLOCK_ANALYZER_BUTTON_ENABLED)
        End Set
    End Property

    ' =======================================================================================================
    ' = is remove cost item enabled 
    ' =======================================================================================================
    Public Const PI_IS_REMOVE_COSTS_ENABLED As String = "isRemoveCostsEnabled"
    Private _isRemoveCostsEnabled As Boolean
    ''' <summary>
    ''' Private-set; its value comes only from UpdateScenarioLicense.
    ''' </summary>
    Public Property isRemoveCostsEnabled As Boolean
        Get
            Return _isRemoveCostsEnabled
        End Get
        Private Set(ByVal value As Boolean)
            If _isRemoveCostsEnabled = value Then Return
            _isRemoveCostsEnabled = value
            OnPropertyChanged(PI_IS_REMOVE_COSTS_ENABLED)
        End Set
    End Property

    ' =======================================================================================================
    ' = is cost model manager enabled 
    ' =======================================================================================================
    Public Const PI_IS_COSTMODEL_MANAGER_ENABLED As String = "isCostModelManagerEnabled"
    Private _isCostModelManagerEnabled As Boolean
    ''' <summary>
    ''' Set only by UpdateLicense and follows AllowAdvancedCosting directly.
    ''' </summary>
    Public Property isCostModelManagerEnabled As Boolean
        Get
            Return _isCostModelManagerEnabled
        End Get
        Private Set(ByVal value As Boolean)
            If _isCostModelManagerEnabled = value Then Return
            _isCostModelManagerEnabled = value
            OnPropertyChanged(PI_IS_COSTMODEL_MANAGER_ENABLED)
        End Set
    End Property

    Public Const PI_COST_MODEL_MANAGER_IMAGE As String = "CostModelManagerImage"
    Private _CostModelManagerImage As Image
    ''' <summary>
    ''' One of the 48x48 images: normal or locked, matching the ribbon size of the cost model
    ''' manager button.
    ''' </summary>
    Public Property CostModelManagerImage As Image
        Get
            Return _CostModelManagerImage
        End Get
        Private Set(ByVal value As Image)
            If Object.Equals(value, _CostModelManagerImage) Then Return
            _CostModelManagerImage = value
            OnPropertyChanged(PI_COST_MODEL_MANAGER_IMAGE)
        End Set
    End Property

    Public Const PI_COST_MODEL_MANAGER_TOOLTIP_TEXT As String = "CostModelManagerTooltipText"
    Private _CostModelManagerTooltipText As String
    ''' <summary>
    ''' Holds the feature description when costing is allowed, and the required-license message
    ''' otherwise.
    ''' </summary>
    Public Property CostModelManagerTooltipText As String
        Get
            Return _CostModelManagerTooltipText
        End Get
        Private Set(ByVal value As String)
            If String.Equals(value, _CostModelManagerTooltipText) Then Return
            _CostModelManagerTooltipText = value
            OnPropertyChanged(PI_COST_MODEL_MANAGER_TOOLTIP_TEXT)
        End Set
    End Property

    Public Const PI_COST_MODEL_MANAGER_TOOLTIP_TITLE As String = "CostModelManagerTooltipTitle"
    Private _CostModelManagerTooltipTitle As String
    Public Property CostModelManagerTooltipTitle As String
        Get
            Return _CostModelManagerTooltipTitle
        End Get
        Private Set(ByVal value As String)
            If String.Equals(value, _CostModelManagerTooltipTitle) Then Return
            _CostModelManagerTooltipTitle = value
            OnPropertyChanged(PI_COST_MODEL_MANAGER_TOOLTIP_TITLE)
        End Set
    End Property

    ' =======================================================================================================
    ' = is apply cost model enabled 
    ' =======================================================================================================
    Public Const PI_IS_APPLY_COSTS_ENABLED As String = "isApplyCostsEnabled"
    Private _isApplyCostsEnabled As Boolean
    ''' <summary>
    ''' Uses the same flag as the cost model manager, but it is a separate property so each button
    ''' can be bound on its own.
    ''' </summary>
    Public Property isApplyCostsEnabled As Boolean
        Get
            Return _isApplyCostsEnabled
        End Get
        Private Set(ByVal value As Boolean)
            If _isApplyCostsEnabled = value Then Return
            _isApplyCostsEnabled = value
            OnPropertyChanged(PI_IS_APPLY_COSTS_ENABLED)
        End Set
    End Property

    Public Const PI_APPLY_COSTS_IMAGE As String = "ApplyCostsImage"
    Private _ApplyCostsImage As Image
    ''' <summary>
    ''' Apply costs uses the 32x32 cost-model-add image or its locked version.
    ''' </summary>
    Public Property ApplyCostsImage As Image
        Get
            Return _ApplyCostsImage
        End Get
        Private Set(ByVal value As Image)
            If Object.Equals(value, _ApplyCostsImage) Then Return
            _ApplyCostsImage = value
            OnPropertyChanged(PI_APPLY_COSTS_IMAGE)
        End Set
    End Property

    Public Const PI_APPLY_COSTS_TOOLTIP_TEXT As String = "ApplyCostsTooltipText"
    Private _ApplyCostsTooltipText As String
    ''' <summary>
    ''' Shows the selection hint when costing is allowed, and the required-license message
    ''' otherwise.
    ''' </summary>
    Public Property ApplyCostsTooltipText As String
        Get
            Return _ApplyCostsTooltipText
        End Get
        Private Set(ByVal value As String)
            If String.Equals(value, _ApplyCostsTooltipText) Then Return
            _ApplyCostsTooltipText = value
            OnPropertyChanged(PI_APPLY_COSTS_TOOLTIP_TEXT)
        End Set
    End Property

    Public Const PI_APPLY_COSTS_TOOLTIP_TITLE As String = "ApplyCostsTooltipTitle"
    Private _ApplyCostsTooltipTitle As String
    Public Property ApplyCostsTooltipTitle As String
        Get
            Return _ApplyCostsTooltipTitle
        End Get
        Private Set(ByVal value As String)
            If String.Equals(value, _ApplyCostsTooltipTitle) Then Return
            _ApplyCostsTooltipTitle = value
            OnPropertyChanged(PI_APPLY_COSTS_TOOLTIP_TITLE)
        End Set
    End Property

    ' =======================================================================================================
    ' = is scenario costs enabled
    ' =======================================================================================================
    Public Const PI_IS_SCENARIO_COSTS_ENABLED As String = "isScenarioCostsEnabled"
    Private _isScenarioCostsEnabled As Boolean
    ''' <summary>
    ''' Unlike apply costs, this flag also depends on the selected scenario. It is refreshed
    ''' whenever costs applied changes on that scenario.
    ''' </summary>
    Public Property isScenarioCostsEnabled As Boolean
        Get
            Return _isScenarioCostsEnabled
        End Get
        Private Set(ByVal value As Boolean)
            If _isScenarioCostsEnabled = value Then Return
            _isScenarioCostsEnabled = value
            OnPropertyChanged(PI_IS_SCENARIO_COSTS_ENABLED)
        End Set
    End Property

    Public Const PI_SCENARIO_COSTS_IMAGE As String = "ScenarioCostsImage"
    Private _ScenarioCostsImage As Image
    ''' <summary>
    ''' Follows only the license, so the image may look unlocked while the button is still disabled
    ''' for lack of applied costs.
    ''' </summary>
    Public Property ScenarioCostsImage As Image
        Get
            Return _ScenarioCostsImage
        End Get
        Private Set(ByVal value As Image)
            If Object.Equals(value, _ScenarioCostsImage) Then Return
            _ScenarioCostsImage = value
            OnPropertyChanged(PI_SCENARIO_COSTS_IMAGE)
        End Set
    End Property

    Public Const PI_SCENARIO_COSTS_TOOLTIP_TEXT As String = "ScenarioCostsTooltipText"
    Private _ScenarioCostsTooltipText As String
    Public Property ScenarioCostsTooltipText As String
        Get
            Return _ScenarioCostsTooltipText
        End Get
        Private Set(ByVal value As String)
            If String.Equals(value, _ScenarioCostsTooltipText) Then Return
            _ScenarioCostsTooltipText = value
            OnPropertyChanged(PI_SCENARIO_COSTS_TOOLTIP_TEXT)
        End Set
    End Property

    Public Const PI_SCENARIO_COSTS_TOOLTIP_TITLE As String = "ScenarioCostsTooltipTitle"
    Private _ScenarioCostsTooltipTitle As String
    Public Property ScenarioCostsTooltipTitle As String
        Get
            Return _ScenarioCostsTooltipTitle
        End Get
        Private Set(ByVal value As String)
            If String.Equals(value, _ScenarioCostsTooltipTitle) Then Return
            _ScenarioCostsTooltipTitle = value
            OnPropertyChanged(PI_SCENARIO_COSTS_TOOLTIP_TITLE)
        End Set
    End Property

    ' =======================================================================================================
    ' = is generate field enabled
    ' =======================================================================================================
    Public Const PI_IS_GENERATE_FIELD_ENABLED As String = "isGenerateFieldEnabled"
    Private _isGenerateFieldEnabled As Boolean
    ''' <summary>
    ''' Written as an If block rather than an early Return, but it behaves the same: the event is
    ''' raised only when the value differs.
    ''' </summary>
    Public Property isGenerateFieldEnabled As Boolean
        Get
            Return _isGenerateFieldEnabled
        End Get
        Private Set(ByVal value As Boolean)
            If _isGenerateFieldEnabled <> value Then
                _isGenerateFieldEnabled = value
                OnPropertyChanged(PI_IS_GENERATE_FIELD_ENABLED)
            End If
        End Set
    End Property

    Public Const PI_GENERATE_FIELD_BUTTON_IMAGE As String = "GenerateFieldButtonImage"
    Private _GenerateFieldButtonImage As Image
    ''' <summary>
    ''' Switches on AllowFields alone. The enabled flag above also requires a selected blast.
    ''' </summary>
    Public Property GenerateFieldButtonImage As Image
        Get
            Return _GenerateFieldButtonImage
        End Get
        Private Set(ByVal value As Image)
            If Object.Equals(value, _GenerateFieldButtonImage) Then Return
            _GenerateFieldButtonImage = value
            OnPropertyChanged(PI_GENERATE_FIELD_BUTTON_IMAGE)
        End Set
    End Property

    Public Const PI_GENERATE_FIELD_BUTTON_TOOLTIP_TEXT As String = "GenerateFieldButtonTooltipText"
    Private _GenerateFieldButtonTooltipText As String
    Public Property GenerateFieldButtonTooltipText As String
        Get
            Return _GenerateFieldButtonTooltipText
        End Get
        Private Set(ByVal value As String)
            If String.Equals(value, _GenerateFieldButtonTooltipText) Then Return
            _GenerateFieldButtonTooltipText = value
            OnPropertyChanged(PI_GENERATE_FIELD_BUTTON_TOOLTIP_TEXT)
        End Set
    End Property

    Public Const PI_GENERATE_FIELD_BUTTON_TOOLTIP_TITLE As String = "GenerateFieldButtonTooltipTitle"
    Private _GenerateFieldButtonTooltipTitle As String
    Public Property GenerateFieldButtonTooltipTitle As String
        Get
            Return _GenerateFieldButtonTooltipTitle
        End Get
        Private Set(ByVal value As String)
            If String.Equals(value, _GenerateFieldButtonTooltipTitle) Then Return
            _GenerateFieldButtonTooltipTitle = value
            OnPropertyChanged(PI_GENERATE_FIELD_BUTTON_TOOLTIP_TITLE)
        End Set
    End Property

    ' =======================================================================================================
    ' = is mesh field enabled
    ' =======================================================================================================
    Public Const PI_IS_MESH_FIELD_ENABLED As String = "isMeshFieldEnabled"
    Private _isMeshFieldEnabled As Boolean
    ''' <summary>
    ''' Private-set; recomputed whenever the license, the selected blast or that blast's field
    ''' changes.
    ''' </summary>
    Public Property isMeshFieldEnabled As Boolean
        Get
            Return _isMeshFieldEnabled
        End Get
        Private Set(ByVal value As Boolean)
            If _isMeshFieldEnabled = value Then Return
            _isMeshFieldEnabled = value
            OnPropertyChanged(PI_IS_MESH_FIELD_ENABLED)
        End Set
    End Property

    Public Const PI_MESH_FIELD_BUTTON_IMAGE As String = "MeshFieldButtonImage"
    Private _MeshFieldButtonImage As Image
    ''' <summary>
    ''' Shares AllowFields with the generate image, so the two images always switch together.
    ''' </summary>
    Public Property MeshFieldButtonImage As Image
        Get
            Return _MeshFieldButtonImage
        End Get
        Private Set(ByVal value As Image)
            If Object.Equals(value, _MeshFieldButtonImage) Then Return
            _MeshFieldButtonImage = value
            OnPropertyChanged(PI_MESH_FIELD_BUTTON_IMAGE)
        End Set
    End Property

    Public Const PI_MESH_FIELD_BUTTON_TOOLTIP_TEXT As String = "MeshFieldButtonTooltipText"
    Private _MeshFieldButtonTooltipText As String
    Public Property MeshFieldButtonTooltipText As String
        Get
            Return _MeshFieldButtonTooltipText
        End Get
        Private Set(ByVal value As String)
            If String.Equals(value, _MeshFieldButtonTooltipText) Then Return
            _MeshFieldButtonTooltipText = value
            OnPropertyChanged(PI_MESH_FIELD_BUTTON_TOOLTIP_TEXT)
        End Set
    End Property

    Public Const PI_MESH_FIELD_BUTTON_TOOLTIP_TITLE As String = "MeshFieldButtonTooltipTitle"
    Private _MeshFieldButtonTooltipTitle As String
    Public Property MeshFieldButtonTooltipTitle As String
        Get
            Return _MeshFieldButtonTooltipTitle
        End Get
        Private Set(ByVal value As String)
            If String.Equals(value, _MeshFieldButtonTooltipTitle) Then Return
            _MeshFieldButtonTooltipTitle = value
            OnPropertyChanged(PI_MESH_FIELD_BUTTON_TOOLTIP_TITLE)
        End Set
    End Property

    ' =======================================================================================================
    ' = is delete field enabled
    ' =======================================================================================================
    Public Const PI_IS_DELETE_FIELD_ENABLED As String = "isDeleteFieldEnabled"
    Private _isDeleteFieldEnabled As Boolean
    ''' <summary>
    ''' Has no matching image or tooltip properties; only the enabled state is exposed for delete.
    ''' </summary>
    Public Property isDeleteFieldEnabled As Boolean
        Get
            Return _isDeleteFieldEnabled
        End Get
        Private Set(ByVal value As Boolean)
            If _isDeleteFieldEnabled = value Then Return
            _isDeleteFieldEnabled = value
            OnPropertyChanged(PI_IS_DELETE_FIELD_ENABLED)
        End Set
    End Property

    ' =======================================================================================================
    ' = is advanced isosurface enabled
    ' =======================================================================================================
    Public Const PI_IS_ADVANCED_ISOSURFACE_ENABLED As String = "isAdvancedIsosurfaceEnabled"
    Private _isAdvancedIsosurfaceEnabled As Boolean
    ''' <summary>
    ''' Private-set; recomputed when the license or the selected blast changes, but not on a field
    ''' change because it ignores the field.
    ''' </summary>
    Public Property isAdvancedIsosurfaceEnabled As Boolean
        Get
            Return _isAdvancedIsosurfaceEnabled
        End Get
        Private Set(ByVal value As Boolean)
            If _isAdvancedIsosurfaceEnabled = value Then Return
            _isAdvancedIsosurfaceEnabled = value
            OnPropertyChanged(PI_IS_ADVANCED_ISOSURFACE_ENABLED)
        End Set
    End Property

    Public Const PI_ADVANCED_ISOSURFACE_BUTTON_IMAGE As String = "AdvancedIsosurfaceButtonImage"
    Private _AdvancedIsosurfaceButtonImage As Image
    ''' <summary>
    ''' Chosen from AllowAdvancedIsosurface, while the enabled flag above also needs a blast.
    ''' </summary>
    Public Property AdvancedIsosurfaceButtonImage As Image
        Get
            Return _AdvancedIsosurfaceButtonImage
        End Get
        Private Set(ByVal value As Image)
            If Object.Equals(value, _AdvancedIsosurfaceButtonImage) Then Return
            _AdvancedIsosurfaceButtonImage = value
            OnPropertyChanged(PI_ADVANCED_ISOSURFACE_BUTTON_IMAGE)
        End Set
    End Property

    Public Const PI_ADVANCED_ISOSURFACE_BUTTON_TOOLTIP_TEXT As String = "AdvancedIsosurfaceButtonTooltipText"
    Private _AdvancedIsosurfaceButtonTooltipText As String
    Public Property AdvancedIsosurfaceButtonTooltipText As String
        Get
            Return _AdvancedIsosurfaceButtonTooltipText
        End Get
        Private Set(ByVal value As String)
            If String.Equals(value, _AdvancedIsosurfaceButtonTooltipText) Then Return
            _AdvancedIsosurfaceButtonTooltipText = value
            OnPropertyChanged(PI_ADVANCED_ISOSURFACE_BUTTON_TOOLTIP_TEXT)
        End Set
    End Property

    Public Const PI_ADVANCED_ISOSURFACE_BUTTON_TOOLTIP_TITLE As String = "AdvancedIsosurfaceButtonTooltipTitle"
    Private _AdvancedIsosurfaceButtonTooltipTitle As String
    Public Property AdvancedIsosurfaceButtonTooltipTitle As String
        Get
            Return _AdvancedIsosurfaceButtonTooltipTitle
        End Get
        Private Set(ByVal value As String)
            If String.Equals(value, _AdvancedIsosurfaceButtonTooltipTitle) Then Return
            _AdvancedIsosurfaceButtonTooltipTitle = value
            OnPropertyChanged(PI_ADVANCED_ISOSURFACE_BUTTON_TOOLTIP_TITLE)
        End Set
    End Property

    ' =======================================================================================================
    ' = is view field enabled
    ' =======================================================================================================
    Public Const PI_IS_VIEW_FIELD_ENABLED As String = "isViewFieldEnabled"
    Private _isViewFieldEnabled As Boolean
    ''' <summary>
    ''' Only UpdateLicense sets this. The view-field image and tooltips read it right after
    ''' assignment, so their locked look always matches it.
    ''' </summary>
    Public Property isViewFieldEnabled As Boolean
        Get
            Return _isViewFieldEnabled
        End Get
        Private Set(ByVal value As Boolean)
            If _isViewFieldEnabled = value Then Return
            _isViewFieldEnabled = value
            OnPropertyChanged(PI_IS_VIEW_FIELD_ENABLED)
        End Set
    End Property

    Public Const PI_VIEW_FIELD_BUTTON_IMAGE As String = "ViewFieldButtonImage"
    Private _ViewFieldButtonImage As Image
    ''' <summary>
    ''' Chosen from isViewFieldEnabled rather than from the license directly. A missing license
    ''' therefore shows the unlocked image.
    ''' </summary>
    Public Property ViewFieldButtonImage As Image
        Get
            Return _ViewFieldButtonImage
        End Get
        Private Set(ByVal value As Image)
            If Object.Equals(value, _ViewFieldButtonImage) Then Return
            _ViewFieldButtonImage = value
            OnPropertyChanged(PI_VIEW_FIELD_BUTTON_IMAGE)
        End Set
    End Property

    Public Const PI_VIEW_FIELD_BUTTON_TEXT As String = "ViewFieldButtonText"
    Private _ViewFieldButtonText As String
    ''' <summary>
    ''' The only view-field value that also depends on settings. It is recomputed on license changes
    ''' and on show-fields changes.
    ''' </summary>
    Public Property ViewFieldButtonText As String
        Get
            Return _ViewFieldButtonText
        End Get
        Private Set(ByVal value As String)
            If String.Equals(value, _ViewFieldButtonText) Then Return
            _ViewFieldButtonText = value
            OnPropertyChanged(PI_VIEW_FIELD_BUTTON_TEXT)
        End Set
    End Property

    Public Const PI_VIEW_FIELD_BUTTON_TOOLTIP_TEXT As String = "ViewFieldButtonTooltipText"
    Private _ViewFieldButtonTooltipText As String
    ''' <summary>
    ''' The tooltip does not follow ShowFields. It stays the same whether the caption reads display
    ''' or hide.
    ''' </summary>
    Public Property ViewFieldButtonTooltipText As String
        Get
            Return _ViewFieldButtonTooltipText
        End Get
        Private Set(ByVal value As String)
            If String.Equals(value, _ViewFieldButtonTooltipText) Then Return
            _ViewFieldButtonTooltipText = value
            OnPropertyChanged(PI_VIEW_FIELD_BUTTON_TOOLTIP_TEXT)
        End Set
    End Property

    Public Const PI_VIEW_FIELD_BUTTON_TOOLTIP_TITLE As String = "ViewFieldButtonTooltipTitle"
    Private _ViewFieldButtonTooltipTitle As String
    Public Property ViewFieldButtonTooltipTitle As String
        Get
            Return _ViewFieldButtonTooltipTitle
        End Get
        Private Set(ByVal value As String)
            If String.Equals(value, _ViewFieldButtonTooltipTitle) Then Return
            _ViewFieldButtonTooltipTitle = value
            OnPropertyChanged(PI_VIEW_FIELD_BUTTON_TOOLTIP_TITLE)
        End Set
    End Property

    ' =======================================================================================================
    ' = is break enabled
    ' =======================================================================================================
    Public Const PI_IS_BREAK_ENABLED As String = "isBreakEnabled"
    Private _isBreakEnabled As Boolean
    ''' <summary>
    ''' Uses the If block style of the generate-field flag, and likewise raises only on change.
    ''' </summary>
    Public Property isBreakEnabled As Boolean
        Get
            Return _isBreakEnabled
        End Get
        Private Set(ByVal value As Boolean)
            If _isBreakEnabled <> value Then
                _isBreakEnabled = value
                OnPropertyChanged(PI_IS_BREAK_ENABLED)
            End If
        End Set
    End Property

    Public Const PI_BREAK_BUTTON_IMAGE As String = "BreakButtonImage"
    Private _BreakButtonImage As Image
    ''' <summary>
    ''' The 48x48 break-workbook image or its locked version, chosen from AllowBreak.
    ''' </summary>
    Public Property BreakButtonImage As Image
        Get
            Return _BreakButtonImage
        End Get
        Private Set(ByVal value As Image)
            If Object.Equals(value, _BreakButtonImage) Then Return
            _BreakButtonImage = value
            OnPropertyChanged(PI_BREAK_BUTTON_IMAGE)
        End Set
    End Property

    Public Const PI_BREAK_BUTTON_TOOLTIP_TEXT As String = "BreakButtonTooltipText"
    Private _BreakButtonTooltipText As String
    ''' <summary>
    ''' Shows the break workbook description when break is allowed, and the required-license message
    ''' otherwise.
    ''' </summary>
    Public Property BreakButtonTooltipText As String
        Get
            Return _BreakButtonTooltipText
        End Get
        Private Set(ByVal value As String)
            If String.Equals(value, _BreakButtonTooltipText) Then Return
            _BreakButtonTooltipText = value
            OnPropertyChanged(PI_BREAK_BUTTON_TOOLTIP_TEXT)
        End Set
    End Property

    Public Const PI_BREAK_BUTTON_TOOLTIP_TITLE As String = "BreakButtonTooltipTitle"
    Private _BreakButtonTooltipTitle As String
    ''' <summary>
    ''' The last of the three break visuals. All of them, and the enabled flag, are decided by
    ''' AllowBreak alone.
    ''' </summary>
    Public Property BreakButtonTooltipTitle As String
        Get
            Return _BreakButtonTooltipTitle
        End Get
        Private Set(ByVal value As String)
            If String.Equals(value, _BreakButtonTooltipTitle) Then Return
            _BreakButtonTooltipTitle = value
            OnPropertyChanged(PI_BREAK_BUTTON_TOOLTIP_TITLE)
        End Set
    End Property


End Class
