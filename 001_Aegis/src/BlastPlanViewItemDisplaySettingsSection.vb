' Builds the overlays page of the blast plan view options as a tree node, with a child node for
' the grid's axis settings. It binds the grid-visibility checkbox directly to the grid settings
' object. The base class gets the page's tabs and panels through the overrides at the end.
Imports System.ComponentModel
Public Class BlastPlanViewItemDisplaySettingsSection
    Inherits AbstractTreeBasedOptionsSection

    Private GridSettingsSection As AxisDisplaySettingsSection
    Private _global As BlastPlanViewItemDisplaySettings

    ''' <summary>The blast plan view's overlays page, with the page of its grid under it.</summary>
    Public Sub New(global_settings As GlobalSettings, settings As BlastPlanViewItemDisplaySettings)
        MyBase.New(global_settings, settings)
        InitializeComponent()
        Me._global = settings
        ' The grid page edits settings.GridSettings, the same object the checkbox is bound to.
        GridSettingsSection = New AxisDisplaySettingsSection(global_settings, settings.GridSettings)
        ' This needs node_parent, which InitializeComponent creates, so it must stay after that
        ' call.
        AddSubSection(node_parent, GridSettingsSection)
        BindAllControls()
    End Sub

    Public ReadOnly Property GridSettingsNode As DevComponents.AdvTree.Node
        Get
            Return GridSettingsSection.GetRootNode
        End Get
    End Property

    Private Sub BindAllControls()

        ' Clearing first stops a repeated call from adding a second Checked binding, which
        ' WinForms rejects.
        chk_grid_visible.DataBindings.Clear()

        If _settings Is Nothing Then

        Else

            ' OnPropertyChanged writes each check change to GridSettings.Visible at once, not when
            ' the checkbox loses focus.
            chk_grid_visible.DataBindings.Add(New Binding("Checked", _global.GridSettings, "Visible", True, DataSourceUpdateMode.OnPropertyChanged))

        End If

        ' The tag ties the root tree node to the overlays tab.
        Me.node_parent.Tag = tab_overlays

    End Sub

    Public Overrides Function GetRootNode() As DevComponents.AdvTree.Node
        Return node_parent
    End Function


    Protected Overrides Function GetSuperTabs() As DevComponents.DotNetBar.SuperTabItem()
        Return New DevComponents.DotNetBar.SuperTabItem() {tab_overlays}
    End Function

    Protected Overrides Function GetSuperTabPanels() As DevComponents.DotNetBar.SuperTabControlPanel()
        Return New DevComponents.DotNetBar.SuperTabControlPanel() {SuperTabControlPanel_Overlays}
    End Function
End Class
