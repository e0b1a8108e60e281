' Binds a charges table's settings object to an options page in both directions. When the user
' changes the units combo, the row-mode combo or the prompt checkbox, the change is written into
' the settings through a small nested helper. When the settings object raises PropertyChanged, the
' matching control is updated from it. The constructor keeps the settings before filling the
' controls, and subscribes only after the controls are filled. The column options are added as a
' child section that shares the same settings object.
Imports DevComponents.AdvTree
Imports DevComponents.DotNetBar

Public Class ChargesGridSettingsSection

    ''' <summary>The charges table's page of the options: units, rows shown, the prompt, and its columns.</summary>
    Public Sub New(global_settings As GlobalSettings, settings As ChargeGridSettings)
        MyBase.New(global_settings, settings)
        InitializeComponent()
        ' This must be set before InitializeControlData runs, because that method reads the units,
        ' display mode and prompt flag from m_settings.
        m_settings = settings
        m_disable_list = New ChargesGridSettingsSectionDisabler(settings)
        InitializeControlData()
        ' The subscription comes after the controls are filled, so filling them does not run the
        ' handler.
        AddHandler settings.PropertyChanged, AddressOf HandleSettingsChanged
    End Sub

#Region "Base Class Methods"

    Public Overrides Function GetRootNode() As Node
        Return node_root
    End Function

    Protected Overrides Function GetSuperTabs() As SuperTabItem()
        Return {tab_charges_grid_general}
    End Function

    Protected Overrides Function GetSuperTabPanels() As SuperTabControlPanel()
        Return {supertab_charges_general}
    End Function

    Private Sub InitializeControlData()
        supertab_charges_general.Tag = Me

        m_column_settings_section = New ColumnSettingsSection(_global, m_settings)
        ' The column subsection is given the same settings object, so both pages edit one shared
        ' instance.
        InsertSubSection(node_root, 1, m_column_settings_section)

        node_charges_grid_general.Tag = tab_charges_grid_general 'Setting the tag for the first node to tell the program which section to display when that node is selected
        ' Selecting the root node opens the same general tab as its first child node.
        node_root.Tag = tab_charges_grid_general

        cbo_units.Initialize(GetType(CalteNor.AwesomeGridEnumerations.GridUnits), m_settings.Units, 0)
        cbo_row_mode.Initialize(GetType(ChargeGridSettings.ChargeGridDisplayMode), m_settings.DisplayMode, 0)
        chk_prompt_to_keep_manual_edits.Checked = m_settings.PromptToKeepManualEdits
    End Sub

    Private Sub HandleUnitsComboBoxChanged(sender As Object, e As EventArgs) Handles cbo_units.SelectedIndexChanged
        ' The combo's index is passed on as the enum value, so the list order must match the enum
        ' order. For example, index 2 becomes GridUnits value 2.
        m_disable_list.SetUnits(cbo_units.SelectedIndex)
    End Sub

    Private Sub HandleDisplayModeComboBoxChanged(sender As Object, e As EventArgs) Handles cbo_row_mode.SelectedIndexChanged
        m_disable_list.SetDisplayMode(cbo_row_mode.SelectedIndex)
    End Sub

    Private Sub ChkPromptToKeepManualEditsCheckedChanged(sender As Object, e As EventArgs) Handles chk_prompt_to_keep_manual_edits.CheckedChanged
        m_disable_list.SetPromptToKeepManualEdits(chk_prompt_to_keep_manual_edits.Checked)
    End Sub

    Private Sub HandleSettingsChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs)
        ' Property names are matched as exact strings, and any other name is ignored. Renaming a
        ' property on the settings class would silently stop this sync.
        Select Case e.PropertyName
            Case "Units"
                cbo_units.SelectedIndex = m_settings.Units
            Case "DisplayMode"
                cbo_row_mode.SelectedIndex = m_settings.DisplayMode
            Case "PromptToKeepManualEdits"
                chk_prompt_to_keep_manual_edits.Checked = m_settings.PromptToKeepManualEdits
        End Select

    End Sub

#End Region

#Region "Methods"

    ''' <summary>
    ''' Returns the Help Id for the current section.
    ''' </summary>
    Public Overrides Function GetHelpId() As TopicIds.HelpTopicIds
        Return TopicIds.HelpTopicIds.IDH_TOPIC_CHARGE_GRID_SETTINGS
    End Function

    Private m_column_settings_section As ColumnSettingsSection
    Private m_settings As ChargeGridSettings
    Private m_disable_list As ChargesGridSettingsSection.ChargesGridSettingsSectionDisabler

#End Region

    ''' <summary>
    ''' Writes control values into the settings. Each setter does nothing when the settings
    ''' reference is Nothing.
    ''' </summary>
    Private Class ChargesGridSettingsSectionDisabler

        Private m_settings As ChargeGridSettings

        Public Sub New(settings As ChargeGridSettings)
            m_settings = settings
        End Sub

        Public Sub SetUnits(value As Integer)
            If m_settings IsNot Nothing Then
                m_settings.Units = CType(value, CalteNor.AwesomeGridEnumerations.GridUnits)
            End If
        End Sub

        Public Sub SetDisplayMode(value As Integer)
            If m_settings IsNot Nothing Then
                m_settings.DisplayMode = CType(value, ChargeGridSettings.ChargeGridDisplayMode)
            End If
        End Sub

        Public Sub SetPromptToKeepManualEdits(value As Boolean)
            If m_settings IsNot Nothing Then
                m_settings.PromptToKeepManualEdits = value
            End If
        End Sub

    End Class

End Class
