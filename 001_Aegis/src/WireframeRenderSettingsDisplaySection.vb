' Options section that shows the wireframe tab and panel under node_wireframes and keeps the
' shared WireframeRenderSettings informed of grid edits. Grid data changes are forwarded to
' StylesChanged, because the grid edits the list in place and the property setter never sees them.
Imports DevComponents.AdvTree

Public Class WireframeRenderSettingsDisplaySection
    Inherits AbstractTreeBasedOptionsSection

    Private ReadOnly _settings As WireframeRenderSettings

    Private Sub _wireframe_ConditionalStyleGrid1_DataChanged(sender As Object, e As EventArgs)
        _settings.StylesChanged()
    End Sub

    Public Overrides Function GetRootNode() As DevComponents.AdvTree.Node
        Return node_wireframes
    End Function

    ''' <summary>
    ''' HelpTopicId
    ''' </summary>
    Public Overrides Function GetHelpId() As TopicIds.HelpTopicIds
        Return Nothing
    End Function

    Protected Overrides Function GetSuperTabs() As DevComponents.DotNetBar.SuperTabItem()
        Return New DevComponents.DotNetBar.SuperTabItem() {Me.tab_wireframes}
    End Function

    Protected Overrides Function GetSuperTabPanels() As DevComponents.DotNetBar.SuperTabControlPanel()
        Return New DevComponents.DotNetBar.SuperTabControlPanel() {Me.SuperTabControlPanel_Wireframes}
    End Function

    Public Overrides Sub OnDisposeControl()
        MyBase.OnDisposeControl()
        ' Detaching here stops the grid from calling into the settings after the section is
        ' disposed.
        RemoveHandler WireframeConditionalStyleGrid1.DataChanged, AddressOf _wireframe_ConditionalStyleGrid1_DataChanged
    End Sub
End Class
