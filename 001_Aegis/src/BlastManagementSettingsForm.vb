' Hosts the blast management options, with one settings section for the ring view and one for the
' plan view, both built on the same BlastManagementFormSettings object. The two shared factory
' functions build an identical form and differ only in which section's tree node starts selected
' and which is collapsed. Three buttons move settings between that object and
' GlobalSettings.DefaultObjectSettings.Project.BlastManagement through Load calls: save pushes the
' form's settings into the defaults, reset pulls the defaults back, and delete first replaces the
' defaults with a new BlastManagementFormSettings and then reloads the form from them.
Imports calmeZo.UI.Controls.Data
Imports calmeZo.GlobalResources
Imports calmeZo.Utilities.IO.Serialization
Imports calmeZo.UI.Controls.Timing

Partial Public Class BlastManagementSettingsForm

    Private m_blast_settings As BlastManagementFormSettings

    ''' <summary>The options window of the blast management views: the ring view's page, then the plan view's.</summary>
    Public Sub New(gs As GlobalSettings, settings As BlastManagementFormSettings, planSection As BlastManagementPlanViewSettingsSection, ringSection As BlastManagementRingViewSettingsSection)
        MyBase.New(gs)
        m_blast_settings = settings
        _subSections.Add(ringSection)
        _subSections.Add(planSection)
        ' Called only after the settings field and both sections are in place.
        AddControls()
    End Sub
    Public Shared Function CreatePlanViewSettingsForm(gs As GlobalSettings, settings As BlastManagementFormSettings) As BlastManagementSettingsForm
        ' Each section is given the matching part of the one settings object, so both pages and
        ' the default buttons share the same data.
        Dim ring_section = New BlastManagementRingViewSettingsSection(gs, settings.RingViewSettings)
        Dim plan_section = New BlastManagementPlanViewSettingsSection(gs, settings.PlanViewSettings)

        Dim form = New BlastManagementSettingsForm(gs, settings, plan_section, ring_section)
        ' The plan page opens selected while the ring branch is collapsed; the ring factory below
        ' does the reverse.
        form.AdvTree1.SelectedNode = plan_section.node_parent
        ring_section.node_parent.Expanded = False

        Return form
    End Function
    Public Shared Function CreateRingViewSettingsForm(gs As GlobalSettings, settings As BlastManagementFormSettings) As BlastManagementSettingsForm
        Dim ring_section = New BlastManagementRingViewSettingsSection(gs, settings.RingViewSettings)
        Dim plan_section = New BlastManagementPlanViewSettingsSection(gs, settings.PlanViewSettings)

        Dim form = New BlastManagementSettingsForm(gs, settings, plan_section, ring_section)
        form.AdvTree1.SelectedNode = ring_section.node_parent
        plan_section.node_parent.Expanded = False

        Return form
    End Function
    Private Sub On_DefaultsSave(sender As Object, e As EventArgs) Handles btn_save_to_defaults.Click
        ' The button does nothing when the form has no global settings or no settings object to
        ' copy.
        If _global Is Nothing Then Return

        If m_blast_settings Is Nothing Then Return

        ' The direction is form to defaults, the reverse of the reset handler below.
        GlobalSettings.DefaultObjectSettings.Project.BlastManagement.Load(m_blast_settings)
    End Sub
    Private Sub On_DefaultsReset(sender As Object, e As EventArgs) Handles btn_reset_to_defaults.Click
        If _global Is Nothing Then Return

        If m_blast_settings Is Nothing Then Return

        m_blast_settings.Load(GlobalSettings.DefaultObjectSettings.Project.BlastManagement)
    End Sub
    Private Sub On_DeleteDefaultSettings(sender As Object, e As EventArgs) Handles btn_delete_default_settings.Click
        If _global Is Nothing Then Return
        If m_blast_settings Is Nothing Then Return

        Dim message = My.Resources.UI_Strings.str_This_will_delete_the_user_specified2
        ' The second button (No) is the default, so pressing Enter does not delete anything.
        If MessageBox.Show(Me, message, My.Resources.UI_Strings.str_Delete_Defaults,
                           MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

            ' The defaults are cleared first, so the reload that follows leaves the form showing
            ' the same fresh values.
            GlobalSettings.DefaultObjectSettings.Project.BlastManagement.Load(New BlastManagementFormSettings())
            m_blast_settings.Load(GlobalSettings.DefaultObjectSettings.Project.BlastManagement)
        End If
    End Sub

End Class
