' Presents the hole grid display settings as one page of a tree-based options dialog, with the
' column settings nested beneath it as a subsection. Binding runs both ways: control events pass
' new values through a small nested presenter that writes them to the settings object, and the
' settings' PropertyChanged event copies changed values back into the controls. The presenter must
' exist before the controls are loaded, since loading them can raise their change events.
Imports DevComponents.AdvTree
Imports DevComponents.DotNetBar
Imports CalteNor
Imports CalteNor.AwesomeGridEnumerations

Public Class HoleGridSettingsSection
    Inherits AbstractTreeBasedOptionsSection

    Private column_settings_section As ColumnSettingsSection
    Private Display_settings As HoleGridDisplaySettings
    Private presentation As HoleGridSettingsSection_pres

    Public Sub New(global_settings As GlobalSettings, settings As HoleGridDisplaySettings)
        MyBase.New(global_settings, settings)
        InitializeComponent()
        Display_settings = settings
        ' Created before Initialize because setting the checkbox and the unit list there can fire
        ' their change handlers, which call into the presenter.
        presentation = New HoleGridSettingsSection_pres(settings)
        Initialize()
        ' Keeps both controls in step when the settings are changed from outside this page.
        AddHandler settings.PropertyChanged, AddressOf On_PropertyChanged
    End Sub

    Public Overrides Function GetHelpId() As TopicIds.HelpTopicIds
        Return TopicIds.HelpTopicIds.IDH_TOPIC_HOLES_GRID___SETTINGS
    End Function

    Public Overrides Function GetRootNode() As Node
        Return node_root
    End Function

    Protected Overrides Function GetSuperTabs() As SuperTabItem()
        Return New SuperTabItem() _
            {tab_hole_grid_general}
    End Function

    Protected Overrides Function GetSuperTabPanels() As SuperTabControlPanel()
        Return New SuperTabControlPanel() _
            {supertab_hole_general}
    End Function

    Private Sub Initialize()
        supertab_hole_general.Tag = Me

        column_settings_section = New ColumnSettingsSection(_global, Display_settings)
        InsertSubSection(node_root, 1, column_settings_section)

        node_hole_grid_general.Tag = tab_hole_grid_general
        node_root.Tag = tab_hole_grid_general

        'load the unit dropdown
        cbo_units.Initialize(GetType(GridUnits), Display_settings.Units, 0)

        chk_prompt_to_keep_manual_edits.Checked = Display_settings.PromptToKeepManualEdits

    End Sub

    Private Sub UnitsComboBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbo_units.SelectedIndexChanged
        ' The selected index is used as the GridUnits value itself, which holds when the list was
        ' filled from the enum starting at 0, so index 2 becomes the unit whose value is 2.
        presentation.Set_units(cbo_units.SelectedIndex)
    End Sub

    Private Sub chk_prompt_to_keep_manual_edits_CheckedChanged(sender As Object, e As EventArgs) Handles chk_prompt_to_keep_manual_edits.CheckedChanged
        presentation.Set_prompt_to_keep_manual_edits_flag(chk_prompt_to_keep_manual_edits.Checked)
    End Sub

    Private Sub On_PropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs)
        If e.PropertyName = NameOf(Display_settings.Units) Then
            ' This is the inverse of the mapping in UnitsComboBox_SelectedIndexChanged: the unit's
            ' integer value is used directly as the list position.
            cbo_units.SelectedIndex = CInt(Display_settings.Units)
            Return
        End If

        If e.PropertyName = NameOf(Display_settings.PromptToKeepManualEdits) Then
            chk_prompt_to_keep_manual_edits.Checked = Display_settings.PromptToKeepManualEdits
        End If
    End Sub

    Private Class HoleGridSettingsSection_pres
        Private m_Display_settings As HoleGridDisplaySettings

        Public Sub New(settings As HoleGridDisplaySettings)
            m_Display_settings = settings
        End Sub

        Public Sub Set_units(index As Integer)
            ' With no settings object, both setters do nothing.
            If m_Display_settings Is Nothing Then Return
            m_Display_settings.Units = CType(index, GridUnits)
        End Sub

        Public Sub Set_prompt_to_keep_manual_edits_flag(value As Boolean)
            If m_Display_settings Is Nothing Then Return
            m_Display_settings.PromptToKeepManualEdits = value
        End Sub

    End Class

End Class
