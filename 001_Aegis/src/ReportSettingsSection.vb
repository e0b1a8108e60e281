Imports DevComponents.AdvTree
Imports DevComponents.DotNetBar
Imports UUBase.Common.Serialization
Imports calmeZo.Utilities.Serialization.Binary

''' <summary>
''' Builds an options-tree page that shows no tabs of its own and instead hosts two child sections,
''' remote drilling and explosive icons, each given its part of the ReportSettings passed in. The
''' constructor creates both children, adds them under node_parent, then sets node_parent's Tag to
''' the remote drilling overlays tab.
''' </summary>
Public Class ReportSettingsSection
    Inherits AbstractTreeBasedOptionsSection

#Region "Fields"
    Private RemoteDrillingSettingsSection As RemoteDrillingSettingsSection
    Private IconSettingsSection As IconSettingsSection
    Private ReportSettings As ReportSettings
#End Region


    Public ReadOnly Property RemoteDrillingSettingsNode As DevComponents.AdvTree.Node
        Get
            ' Delegates to the child section, so it is valid only once the constructor has created
            ' that section.
            Return RemoteDrillingSettingsSection.GetRootNode()
        End Get
    End Property

#Region "Methods"
    ''' <summary>The report's settings: the remote drilling and explosive icon pages.</summary>
    Public Sub New(global_settings As GlobalSettings, settings As ReportSettings)
        MyBase.New(global_settings, settings)
        InitializeComponent()
        ReportSettings = settings
        RemoteDrillingSettingsSection = New RemoteDrillingSettingsSection(global_settings, settings.RemoteDrillingSettings)
        IconSettingsSection = New IconSettingsSection(global_settings, settings.ExplosiveIconSettings)
        ' Both children go under node_parent, the same node that GetRootNode returns.
        AddSubSection(node_parent, RemoteDrillingSettingsSection)
        AddSubSection(node_parent, IconSettingsSection)
        ' Init must run after the remote drilling section is created, because it reads that
        ' section's tab_overlays.
        Init()
    End Sub
#End Region


    Private Sub Init()
        ' Ties the parent node to the overlays tab of the remote drilling section.
        node_parent.Tag = RemoteDrillingSettingsSection.tab_overlays
    End Sub


    Private Sub InitRings()

    End Sub

    Private Sub ChildFormClosed()
    End Sub

    Public Overrides Function GetRootNode() As DevComponents.AdvTree.Node
        Return node_parent
    End Function

    ''' <summary>
    ''' This section contributes no tabs or panels of its own.
    ''' </summary>
    Protected Overrides Function GetSuperTabs() As DevComponents.DotNetBar.SuperTabItem()
        ' Returns an empty array, never Nothing.
        Return New SuperTabItem() {}
    End Function

    Protected Overrides Function GetSuperTabPanels() As DevComponents.DotNetBar.SuperTabControlPanel()
        Return New SuperTabControlPanel() {}
    End Function
End Class
