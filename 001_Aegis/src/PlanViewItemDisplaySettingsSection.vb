''' <summary>
''' Builds the plan view's overlays page and hangs the grid's page under it in the options tree. The
''' constructor creates an AxisDisplaySettingsSection for settings.GridSettings under node_parent.
''' BindPage then ties the grid checkbox to that same object, so both pages edit one value. The
''' overrides hand node_parent, the overlays tab and its panel to the base class.
''' </summary>
Public Class PlanViewItemDisplaySettingsSection
    Inherits AbstractTreeBasedOptionsSection

    Public ReadOnly Property GridSettingsNode() As DevComponents.AdvTree.Node
        Get
            Return Me.gridSettings.GetRootNode
        End Get
    End Property

    Private gridSettings As AxisDisplaySettingsSection
    Private displaySettings As PlanViewItemDisplaySettings

    ''' <summary>The plan view's overlays page, with the page of its grid under it.</summary>
    Public Sub New(global_settings As GlobalSettings, settings As PlanViewItemDisplaySettings)
        MyBase.New(global_settings, settings)
        InitializeComponent()
        displaySettings = settings
        gridSettings = New AxisDisplaySettingsSection(global_settings, settings.GridSettings)
        AddSubSection(node_parent, gridSettings)
        BindPage()
    End Sub

    Private Sub BindPage()
        ' Clearing first keeps a repeat call from binding Checked twice, which WinForms rejects.
        Me.chk_grid_visible.DataBindings.Clear()
        If _settings IsNot Nothing Then
            ' Visible is written as soon as the box toggles, not on validation.
            Me.chk_grid_visible.DataBindings.Add(New Binding("Checked", displaySettings.GridSettings, "Visible", True, DataSourceUpdateMode.OnPropertyChanged))
        End If
        Me.node_parent.Tag = Me.tab_overlays
    End Sub


    Public Overrides Function GetRootNode() As DevComponents.AdvTree.Node
        Return Me.node_parent
    End Function


    Protected Overrides Function GetSuperTabs() As DevComponents.DotNetBar.SuperTabItem()
        Return New DevComponents.DotNetBar.SuperTabItem() {Me.tab_overlays}
    End Function


    Protected Overrides Function GetSuperTabPanels() As DevComponents.DotNetBar.SuperTabControlPanel()
        Return New DevComponents.DotNetBar.SuperTabControlPanel() {Me.SuperTabControlPanel_Overlays}
    End Function

End Class
