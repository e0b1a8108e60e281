' Builds the timing manager's settings dialog from a grid section and a scene section, both made
' from one settings object and shown in a tree. Two factory functions build the same form and
' differ only in which tree node starts selected and which branches start collapsed. Three button
' handlers copy values between the edited settings and the stored defaults. Each handler does
' nothing when _global or _settings is Nothing.
Imports DevComponents.AdvTree
Imports calmeZo.Utilities
Partial Public Class TimingManagerSettingsForm

#Region "Toolbar Events"
    ''' <summary>
    ''' Opens on the grid section's general node with the scene branch collapsed.
    ''' </summary>
    Shared Function CreateGridSettingsForm(ByVal gs As GlobalSettings, settings As TimingManagerSettings) As TimingManagerSettingsForm
        Dim sec1 As TimingGridSettingsSection = New TimingGridSettingsSection(gs, settings.GridSettings)
        Dim sec2 As TimingSceneSettingsSection = New TimingSceneSettingsSection(gs, settings.ViewSettings)

        Dim form As TimingManagerSettingsForm = New TimingManagerSettingsForm(gs, settings, sec1, sec2)
        form.AdvTree1.SelectedNode = sec1.node_general
        sec2.node_parent.Expanded = False
        Return form
    End Function
    Shared Function CreateViewSettingsForm(ByVal gs As GlobalSettings, settings As TimingManagerSettings) As TimingManagerSettingsForm
        Dim sec1 As TimingGridSettingsSection = New TimingGridSettingsSection(gs, settings.GridSettings)
        Dim sec2 As TimingSceneSettingsSection = New TimingSceneSettingsSection(gs, settings.ViewSettings)
        Dim form As TimingManagerSettingsForm = New TimingManagerSettingsForm(gs, settings, sec1, sec2)

        ' Selects the scene branch root and collapses the grid branch and the scene's holes and
        ' grid nodes, leaving only the view page open.
        form.AdvTree1.SelectedNode = sec2.node_parent
        sec2.node_holes.Expanded = False
        sec2.node_grid.Expanded = False
        sec1.node_parent.Expanded = False
        Return form
    End Function
#End Region
    Private _settings As TimingManagerSettings

    ''' <summary>The timing manager's options: the grid's page and the view's page.</summary>
    Public Sub New(ByVal gs As GlobalSettings, ByVal settings As TimingManagerSettings, ByVal gridSection As TimingGridSettingsSection, ByVal sceneSection As TimingSceneSettingsSection)
        MyBase.New(gs)
        InitializeComponent()
        _settings = settings
        ' The grid section is added before the scene section, and both are added before
        ' AddControls is called.
        _subSections.Add(gridSection)
        _subSections.Add(sceneSection)
        AddControls()
    End Sub
    Private Sub btn_save_to_defaults_pp_Click(sender As Object, e As EventArgs) Handles btn_save_to_defaults.Click
        If (_global Is Nothing) Then Return
        If (_settings Is Nothing) Then Return
        ' Loads the edited settings into the stored defaults; the reset handler below loads them
        ' the other way.
        GlobalSettings.DefaultObjectSettings.Project.TimingManager.Load(_settings)
    End Sub

    Private Sub btn_reset_to_defaults_pp_Click(sender As Object, e As EventArgs) Handles btn_reset_to_defaults.Click
        If (_global Is Nothing) Then Return
        If (_settings Is Nothing) Then Return
        _settings.Load(GlobalSettings.DefaultObjectSettings.Project.TimingManager)
    End Sub

    Private Sub btn_delete_default_settings_pp_Click(sender As Object, e As EventArgs) Handles btn_delete_default_settings.Click
        If (_global Is Nothing) Then Return
        If (_settings Is Nothing) Then Return
        Dim msg = My.Resources.UI_Strings.str_This_will_delete_the_user_specified2

        ' Button2 (No) is the default, so pressing Enter declines. Only on Yes are the stored
        ' defaults replaced by DefaultValue() and then loaded into the edited settings.
        If MessageBox.Show(Me, msg, My.Resources.UI_Strings.str_Delete_Defaults, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
            GlobalSettings.DefaultObjectSettings.Project.TimingManager.Load(TimingManagerSettings.DefaultValue())
            _settings.Load(GlobalSettings.DefaultObjectSettings.Project.TimingManager)
        End If
    End Sub
End Class
