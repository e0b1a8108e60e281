''' <summary>
''' Keeps the ring view's overlay choice in the combo box and the grid settings' ShowGridLines flag
''' in step, in both directions. The constructor builds the axis and priming point sub-sections
''' under node_parent, then BindItemData loads the combo and wires the two handlers. Choosing Grid
''' turns grid lines on, and choosing any other overlay turns them off and remembers that overlay.
''' When the grid settings change, the combo is reset to Grid or to the remembered overlay.
''' </summary>
Public Class RingViewItemDisplaySettingsSection : Inherits AbstractTreeBasedOptionsSection

#Region " declarations "
    Private m_AxesDisplaySettingsSection As AxisDisplaySettingsSection

    Private m_PrimingPointSettingsSection As PrimingPointDisplaySettingsSection
    ''' <summary>
    ''' Last overlay chosen other than Grid, so the combo can return to it when grid lines are
    ''' switched off. Until one is chosen it holds the stored overlay, or the zero value of
    ''' GridType when the stored overlay is Grid.
    ''' </summary>
    Private m_LastGridType As SettingsEnumerations.GridType

    Private m_RingViewItemDisplaySettings As RingViewItemDisplaySettings
#End Region

    ''' <summary>The ring view's overlays page (grid type), with the grid and priming point pages under it.</summary>
    Public Sub New(global_settings As GlobalSettings, settings As RingViewItemDisplaySettings)
        MyBase.New(global_settings, settings)
        InitializeComponent()
        ' Stored before BindItemData, which reads it.
        m_RingViewItemDisplaySettings = settings
        m_AxesDisplaySettingsSection = New AxisDisplaySettingsSection(global_settings, settings.GridSettings)
        m_PrimingPointSettingsSection = New PrimingPointDisplaySettingsSection(global_settings, settings.PrimingPointDisplaySettings)
        ' Both sub-section pages hang under node_parent, the node that GetRootNode returns.
        AddSubSection(node_parent, m_AxesDisplaySettingsSection)
        AddSubSection(node_parent, m_PrimingPointSettingsSection)
        BindItemData()
    End Sub

#Region " properties "

    Public ReadOnly Property GridSettingsNode As DevComponents.AdvTree.Node
        Get
            Return Me.m_AxesDisplaySettingsSection.GetRootNode()
        End Get
    End Property

    Public ReadOnly Property PrimingPointSettingsNode As DevComponents.AdvTree.Node
        Get
            Return Me.m_PrimingPointSettingsSection.GetRootNode
        End Get
    End Property

#End Region

#Region " methods "
    Private Sub BindItemData()
        ' Both handlers treat the combo index as the GridType value, so the items must be in enum
        ' order.
        Me.cbo_grid_type.Initialize(GetType(SettingsEnumerations.GridType), Me.m_RingViewItemDisplaySettings.GridOverlayToDisplay, 0)
        If Me.m_RingViewItemDisplaySettings.GridOverlayToDisplay <> SettingsEnumerations.GridType.Grid Then
            Me.m_LastGridType = Me.m_RingViewItemDisplaySettings.GridOverlayToDisplay
        End If

        ' Attached after Initialize, so loading the combo does not run HandleOverlaysChanged and
        ' write back to the settings.
        AddHandler Me.cbo_grid_type.SelectedIndexChanged, AddressOf HandleOverlaysChanged
        AddHandler Me.m_RingViewItemDisplaySettings.GridSettings.PropertyChanged, AddressOf RingView_Overlays_PropertyChanged
        ' Set after the PropertyChanged handler is attached. If this raises the event, the handler
        ' only reselects the stored overlay.
        Me.m_RingViewItemDisplaySettings.GridSettings.ShowGridLines = Me.m_RingViewItemDisplaySettings.GridOverlayToDisplay = SettingsEnumerations.GridType.Grid

        Me.node_overlays.Tag = Me.tab_overlays
        Me.node_parent.Tag = Me.tab_overlays
    End Sub

    Private Sub AttachItemChangedHandlers()

    End Sub

#End Region

#Region " event handlers "

    Private Sub HandleOverlaysChanged(sender As Object, e As EventArgs)
        Dim _selectedOverlayType As SettingsEnumerations.GridType
        ' The index is cast straight to the enum, so index 1 becomes GridType value 1.
        _selectedOverlayType = CType(Me.cbo_grid_type.SelectedIndex, SettingsEnumerations.GridType)

        Me.m_RingViewItemDisplaySettings.GridOverlayToDisplay = _selectedOverlayType

        If Me.m_RingViewItemDisplaySettings.GridOverlayToDisplay <> SettingsEnumerations.GridType.Grid Then
            Me.m_LastGridType = Me.m_RingViewItemDisplaySettings.GridOverlayToDisplay
        End If

        ' Choosing Grid sets this to True. Choosing another overlay first records it in
        ' m_LastGridType, then sets this to False. If PropertyChanged fires, the handler selects
        ' that same index again.
        Me.m_RingViewItemDisplaySettings.GridSettings.ShowGridLines = Me.m_RingViewItemDisplaySettings.GridOverlayToDisplay = SettingsEnumerations.GridType.Grid
    End Sub

    Private Sub RingView_Overlays_PropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs)
        ' Runs on any grid property change, since e.PropertyName is not checked. Turning grid
        ' lines off on the grid page brings back the last non-Grid overlay. Setting SelectedIndex
        ' re-enters HandleOverlaysChanged, which writes that same overlay back.
        Me.cbo_grid_type.SelectedIndex = If(Me.m_RingViewItemDisplaySettings.GridSettings.ShowGridLines, SettingsEnumerations.GridType.Grid, Me.m_LastGridType)
    End Sub

#End Region

#Region " inherited methods "

    Public Overrides Function GetRootNode() As DevComponents.AdvTree.Node
        Return Me.node_parent

    End Function

    Protected Overrides Function GetSuperTabs() As DevComponents.DotNetBar.SuperTabItem()
        ' Only the overlays tab and its panel belong to this section.
        Return New DevComponents.DotNetBar.SuperTabItem() {Me.tab_overlays}
    End Function

    Protected Overrides Function GetSuperTabPanels() As DevComponents.DotNetBar.SuperTabControlPanel()
        Return New DevComponents.DotNetBar.SuperTabControlPanel() {Me.SuperTabControlPanel_Overlays}
    End Function

#End Region

End Class
