' Options page for the priming points grid. The constructor builds a view model over the settings
' object, seeds the controls from it, and adds a column-settings subsection under the root tree
' node. Control edits go through the view model as a selected index or checked state, and the
' settings object's PropertyChanged events push values back into the controls so both sides stay
' in step.
Imports DevComponents.DotNetBar.SuperGrid
Imports DevComponents.DotNetBar.Controls

Public Class PrimingPointsGridSettingsSection
    Inherits AbstractTreeBasedOptionsSection

    Private m_subSection_ColumnSettings As ColumnSettingsSection
    ''' <summary>
    ''' The same object is given to the base class, the view model and the column subsection, and
    ''' the property-changed handler reads it.
    ''' </summary>
    Private m_primingPointGridSettings As PrimingPointsGridSettings
    Private m_viewModel As PrimingPointsGridSettingsSectionViewModel

    ''' <summary>The priming points table's page of the options: units, rows shown, the prompt, and its columns.</summary>
    Public Sub New(ByVal global_settings As GlobalSettings, ByVal settings As PrimingPointsGridSettings)
        MyBase.New(global_settings, settings)
        InitializeComponent()
        m_primingPointGridSettings = settings
        ' Created before the controls are seeded, since seeding can raise their change events,
        ' whose handlers call into the view model.
        m_viewModel = New PrimingPointsGridSettingsSectionViewModel(settings)
        InitializeGridSettings()
        ' Subscribed after seeding, so that later changes made elsewhere update the controls.
        AddHandler settings.PropertyChanged, AddressOf HandlePropertyChanged
    End Sub

    Public Overrides Function GetHelpId() As TopicIds.HelpTopicIds
        Return TopicIds.HelpTopicIds.IDH_TOPIC_CHARGE_GRID_SETTINGS
    End Function

    Public Overrides Function GetRootNode() As DevComponents.AdvTree.Node
        Return node_root
    End Function

    Protected Overrides Function GetSuperTabs() As DevComponents.DotNetBar.SuperTabItem()
        Return New DevComponents.DotNetBar.SuperTabItem() {tab_general}
    End Function

    Protected Overrides Function GetSuperTabPanels() As DevComponents.DotNetBar.SuperTabControlPanel()
        Return {supertabcontrolpanel_general}
    End Function

    Private Sub InitializeGridSettings()

        Me.supertabcontrolpanel_general.Tag = Me
        m_subSection_ColumnSettings = New ColumnSettingsSection(_global, m_primingPointGridSettings)
        ' Inserted at position 1 under the root node.
        Me.InsertSubSection(Me.node_root, 1, m_subSection_ColumnSettings)
        ' The root and the general node both carry the general tab as their tag.
        Me.node_general.Tag = Me.tab_general

        Me.node_root.Tag = Me.tab_general

        Me.cbo_units.Initialize(GetType(CalteNor.AwesomeGridEnumerations.GridUnits), m_primingPointGridSettings.Units, 0)
        Me.cbo_row_mode.Initialize(GetType(PrimingPointsGridSettings.PrimingPointGridDisplayMode), m_primingPointGridSettings.DisplayMode, 0)
        Me.chk_prompt_to_keep_manual_edits.Checked = m_primingPointGridSettings.PromptToKeepManualEdits

    End Sub
    Private Sub HandleUnitsChanged(ByVal a As System.Object, ByVal b As System.EventArgs) Handles cbo_units.SelectedIndexChanged
        ' The combo index is passed on as the units value, so item order must match the enum
        ' values.
        Me.m_viewModel.UpdateUnitsToDisplay(Me.cbo_units.SelectedIndex)
    End Sub
    Private Sub HandleRowModeChanged(ByVal a As System.Object, ByVal b As System.EventArgs) Handles cbo_row_mode.SelectedIndexChanged
        Me.m_viewModel.UpdateRowMode(Me.cbo_row_mode.SelectedIndex)
    End Sub

    Private Sub HandleDiscardChangesPromptChanged(ByVal a As System.Object, ByVal b As System.EventArgs) Handles chk_prompt_to_keep_manual_edits.CheckedChanged
        Me.m_viewModel.UpdateDiscardChangesPrompt(Me.chk_prompt_to_keep_manual_edits.Checked)
    End Sub

    Private Sub HandlePropertyChanged(ByVal a As System.Object, ByVal b As System.ComponentModel.PropertyChangedEventArgs)
        Select Case (b.PropertyName)
            Case NameOf(PrimingPointsGridSettings.Units)
                ' The enum value is used directly as the index; for example, a value of 2 selects
                ' the third item.
                Me.cbo_units.SelectedIndex = m_primingPointGridSettings.Units
            Case NameOf(PrimingPointsGridSettings.DisplayMode)
                Me.cbo_row_mode.SelectedIndex = m_primingPointGridSettings.DisplayMode
            Case NameOf(PrimingPointsGridSettings.PromptToKeepManualEdits)
                Me.chk_prompt_to_keep_manual_edits.Checked = m_primingPointGridSettings.PromptToKeepManualEdits
        End Select

    End Sub

End Class
