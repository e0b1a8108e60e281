' Shows the remote drilling boundaries of a RemoteDrillingSettings object in a grid, as one tab
' page under one tree node of the options tree. The constructor stores the settings before
' building the UI, because InitializeUi reads them. After that, each ValuesLoaded event from the
' settings points the grid at the boundaries again. The overrides hand the base section its root
' node, its tab and panel, and its help topic.
Imports DevComponents.AdvTree, DevComponents.DotNetBar
Imports System.Windows.Forms
Imports calmeZo.Aegis.UI
Imports System.Drawing, System.ComponentModel, System.Collections.ObjectModel

Public Class RemoteDrillingSettingsSection
    Inherits Aegis.AbstractTreeBasedOptionsSection

    Private axesSettings As AxisDisplaySettingsSection
    Private primingPointSettings As PrimingPointDisplaySettingsSection
    Private granularity As SettingsEnumerations.GridType
    Private remoteDrillingSettings As RemoteDrillingSettings

    ''' <summary>The remote drilling boundaries of a report's ring views, in a grid.</summary>
    Public Sub New(global_settings As GlobalSettings, settings As RemoteDrillingSettings)
        MyBase.New(global_settings, settings)
        InitializeComponent()
        ' Must be set before InitializeUi, which reads remoteDrillingSettings and would otherwise
        ' fail on a Nothing reference.
        remoteDrillingSettings = settings
        InitializeUi()
    End Sub

    Private Sub InitializeUi()

        Me.RemoteDrillingGrid1.Controller.RemoteDrillingBoundaries = remoteDrillingSettings.RemoteDrillingBoundaries

        Me.RemoteDrillingGrid1.GlobalSettings = Me._global


        ' The root node carries the overlays tab in its Tag.
        Me.node_parent.Tag = Me.tab_overlays

        ' Keeps the grid in step when the settings are reloaded, for example by a reset or a
        ' delete of defaults.
        AddHandler remoteDrillingSettings.ValuesLoaded, AddressOf OnValuesLoaded

    End Sub


    Private Sub OnValuesLoaded(sender As Object, e As EventArgs)
        ' Points the grid's controller at the boundaries the settings hold after the load.
        Me.RemoteDrillingGrid1.Controller.RemoteDrillingBoundaries = remoteDrillingSettings.RemoteDrillingBoundaries
    End Sub


    Public Overrides Function GetRootNode() As DevComponents.AdvTree.Node
        Return Me.node_parent
    End Function


    Protected Overrides Function GetSuperTabs() As DevComponents.DotNetBar.SuperTabItem()
        Return New DevComponents.DotNetBar.SuperTabItem() {Me.tab_overlays}
    End Function

    Public Overrides Function GetHelpId() As TopicIds.HelpTopicIds
        Return TopicIds.HelpTopicIds.IDH_TOPIC_REMOTE_DRILLING_2
    End Function

    Protected Overrides Function GetSuperTabPanels() As DevComponents.DotNetBar.SuperTabControlPanel()
        Return New DevComponents.DotNetBar.SuperTabControlPanel() {Me.SuperTabControlPanel_Overlays}
    End Function

End Class
