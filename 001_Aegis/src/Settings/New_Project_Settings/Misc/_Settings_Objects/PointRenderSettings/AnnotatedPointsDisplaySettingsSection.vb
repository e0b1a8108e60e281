' Settings section that shows one grid tab and passes data changes from the conditional style grid
' on to the shared annotated point display settings, so styles refresh whenever the grid's data
' changes.
Imports System.ComponentModel

Namespace Settings.New_Project_Settings.Misc._Settings_Objects.PointRenderSettings
Public Class AnnotatedPointsDisplaySettingsSection
    Private ReadOnly displaySettings As AnnotatedPointDisplaySettings

    ''' <summary>
    ''' Sends any grid data change on to the display settings and ignores the sender and event
    ''' arguments.
    ''' </summary>
    Private Sub OnItemChangedEventHandler(sender As Object, e As EventArgs)
        displaySettings.StylesChanged()
    End Sub

    Public Overrides Function GetRootNode() As DevComponents.AdvTree.Node
        Return node_parent
    End Function

    Public Overrides Function GetHelpId() As TopicIds.HelpTopicIds
        Return TopicIds.HelpTopicIds.IDH_TOPIC_GRID_OPTIONS__GENERAL_
    End Function

    Protected Overrides Function GetSuperTabs() As DevComponents.DotNetBar.SuperTabItem()
        Return {tab_grid}
    End Function

    Protected Overrides Function GetSuperTabPanels() As DevComponents.DotNetBar.SuperTabControlPanel()
        Return {tab_grid_panel}
    End Function

    Public Overrides Sub OnDisposeControl()
        MyBase.OnDisposeControl()
        ' Unsubscribing stops the grid from calling into displaySettings after this section is
        ' disposed.
        RemoveHandler PointConditionalStyleGrid1.DataChanged, AddressOf OnItemChangedEventHandler
    End Sub

End Class
End Namespace
