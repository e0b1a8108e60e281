' Keeps the toe glyph position of a ring glyph settings object and a combo box in step both ways:
' the constructor fills the combo box from the position enum and the current value, the combo
' box's selection writes back to the settings, and each PropertyChanged resets the selection. The
' overrides give the base class this page's node, tab, panel and help topic.
Partial Public Class RingGlyphDisplaySettingsSection
    Inherits AbstractTreeBasedOptionsSection

    Private m_ring_glyph_display_settings As Settings.NewProjectSettings.RingSetLevelDisplaySettings.RingView.ToeGlyphPositions.RingGlyphDisplaySettings

    Public Sub New(global_settings As GlobalSettings, settings As Settings.NewProjectSettings.RingSetLevelDisplaySettings.RingView.ToeGlyphPositions.RingGlyphDisplaySettings)
        MyBase.New(global_settings, settings)
        InitializeComponent()
        m_ring_glyph_display_settings = settings
        node_glyph.Tag = tab_ring_glyphs
        InitUIWithSettingVals()
        ' Subscribed only after the combo box is initialized.
        AddHandler settings.PropertyChanged, AddressOf Handle_model_prop_changed
    End Sub

    Private Sub InitUIWithSettingVals()
        cbo_position.Initialize(GetType(Settings.NewProjectSettings.RingSetLevelDisplaySettings.RingView.ToeGlyphPositions.RingGlyphDisplaySettings.ToeGlyphPositions), m_ring_glyph_display_settings.ToeGlyphPosition, 0)
    End Sub

    Private Sub Handle_cbo_position_changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbo_position.SelectedIndexChanged
        ' A Nothing selection leaves the stored position unchanged.
        If cbo_position.SelectedEnumValue IsNot Nothing Then
            m_ring_glyph_display_settings.ToeGlyphPosition = cbo_position.SelectedEnumValue
        End If
    End Sub

    Public Overrides Function GetRootNode() As DevComponents.AdvTree.Node
        Return node_glyph
    End Function

    Protected Overrides Function GetSuperTabs() As DevComponents.DotNetBar.SuperTabItem()
        Return {tab_ring_glyphs}
    End Function

    Protected Overrides Function GetSuperTabPanels() As DevComponents.DotNetBar.SuperTabControlPanel()
        Return {panel_glyphs}
    End Function

    Public Overrides Function GetHelpId() As TopicIds.HelpTopicIds
        Return TopicIds.HelpTopicIds.IDH_CONTROL_GLYPH_OFFSET_POSITION
    End Function

    Private Sub Handle_model_prop_changed(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        ' Runs for every property name, not only the position.
        cbo_position.SelectedEnumValue = m_ring_glyph_display_settings.ToeGlyphPosition
    End Sub

End Class
