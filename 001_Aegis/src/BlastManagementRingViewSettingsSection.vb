' Settings page for the blast management ring view: it edits the BlastManagementRingViewSettings
' passed to the constructor and syncs the charge colouring combo box with ChargeDisplaySettings in
' both directions. Combo changes are written to ColoringStyle, and ColoringStyle changes made
' elsewhere are pushed back into the combo. Tree nodes carry their tab in Tag, and the override
' methods hand the base class the root node, tabs and panels. InitializeControlBindings binds
' checkboxes, colour pickers and the text style picker directly to sub-settings objects.
Imports DevComponents.AdvTree
Imports DevComponents.DotNetBar
Public Class BlastManagementRingViewSettingsSection

    Private objBlastManagementRingsViewSettings As BlastManagementRingViewSettings

    Public Sub New(gs As GlobalSettings, settings As BlastManagementRingViewSettings)
        MyBase.New(gs, settings)
        InitializeComponent()
        ' Store the settings before InitializeControls, which reads ChargeDisplaySettings from
        ' this field.
        objBlastManagementRingsViewSettings = settings
        InitializeControls()
    End Sub


    Private Sub InitializeControls()
        ' Fills the combo from the ColoringType enum and preselects the current ColoringStyle.
        cbo_charge_color_mode.Initialize(GetType(ChargePolylineDisplaySettings.ColoringType), CType(objBlastManagementRingsViewSettings.ChargeDisplaySettings.ColoringStyle, [Enum]), False)

        ' The handler is attached only after the initial selection is set, so that first selection
        ' is not routed back into the settings.
        AddHandler cbo_charge_color_mode.SelectedIndexChanged, AddressOf cbo_charge_color_mode_SelectedIndexChanged

        ' Keeps the combo current when ColoringStyle is changed by anything other than this combo.
        AddHandler objBlastManagementRingsViewSettings.ChargeDisplaySettings.PropertyChanged, AddressOf ChargePolylineDisplaySettings_PropertyChanged

        ' Each node's Tag holds the tab it shows; both node_general and node_parent open the
        ' general tab.
        node_general.Tag = Me.tab_general
        node_parent.Tag = tab_general
        node_charge_markers.Tag = tab_charge_markers
        node_hole_labels.Tag = tab_hole_labels

    End Sub

    ''' <summary>
    ''' Each control's bindings are cleared before adding, so repeated calls do not add a second
    ''' binding to the same property, which WinForms rejects. With OnPropertyChanged, the settings
    ''' object is updated as soon as the control value changes, not on validation.
    ''' </summary>
    Private Sub InitializeControlBindings()
        chk_show_hole_ids.DataBindings.Clear()
        If objBlastManagementRingsViewSettings IsNot Nothing Then
            chk_show_hole_ids.DataBindings.Add(New System.Windows.Forms.Binding("Checked", objBlastManagementRingsViewSettings.HoleTextSettings, "ShowHoleLabels", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        End If

        chk_grid_show.DataBindings.Clear()
        If objBlastManagementRingsViewSettings IsNot Nothing Then
            chk_grid_show.DataBindings.Add(New System.Windows.Forms.Binding("Checked", objBlastManagementRingsViewSettings.GridDisplaySettings, "ShowGridLines", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        End If

        chk_scale.DataBindings.Clear()
        If objBlastManagementRingsViewSettings IsNot Nothing Then
            chk_scale.DataBindings.Add(New System.Windows.Forms.Binding("Checked", objBlastManagementRingsViewSettings.ScaleSettings, "ShowScaleGrids", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        End If

        cp_unassigned_charges.DataBindings.Clear()
        If objBlastManagementRingsViewSettings IsNot Nothing Then
            cp_unassigned_charges.DataBindings.Add(New System.Windows.Forms.Binding("NotNullSelectedColor", objBlastManagementRingsViewSettings.ChargeDisplaySettings, "BlastingUnassignedColor", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        End If

        cp_unavailable_charges.DataBindings.Clear()
        If objBlastManagementRingsViewSettings IsNot Nothing Then
            cp_unavailable_charges.DataBindings.Add(New System.Windows.Forms.Binding("NotNullSelectedColor", objBlastManagementRingsViewSettings.ChargeDisplaySettings, "BlastingUnavailableColor", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        End If

        ts_ids.DataBindings.Clear()
        If objBlastManagementRingsViewSettings IsNot Nothing Then
            ' The text style is stored in the settings as an XML string.
            ts_ids.DataBindings.Add(New System.Windows.Forms.Binding("SelectedTextStyle", objBlastManagementRingsViewSettings.HoleTextSettings, "TextStyleXml", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        End If
    End Sub

#Region " Overrides "

    Public Overrides Function GetRootNode() As DevComponents.AdvTree.Node
        Return node_parent
    End Function

    ''' <summary>
    ''' Get all super item tabs in the secetions.
    ''' </summary>
    Protected Overrides Function GetSuperTabs() As DevComponents.DotNetBar.SuperTabItem()
        ' Tabs are listed in the same order as the panels in GetSuperTabPanels: general, charge
        ' markers, hole labels.
        Return New DevComponents.DotNetBar.SuperTabItem() {tab_general, tab_charge_markers, tab_hole_labels}
    End Function

    ''' <summary>
    ''' Get all super item panels in the section.
    ''' </summary>
    Protected Overrides Function GetSuperTabPanels() As DevComponents.DotNetBar.SuperTabControlPanel()
        Return New DevComponents.DotNetBar.SuperTabControlPanel() {SuperTabControlPanel_general, SuperTabControlPanel_charge_markers, SuperTabControlPanel_hole_labels}
    End Function

#End Region

#Region " Events "

    Private Sub cbo_charge_color_mode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Converts the enum value from the combo back to ColoringType before writing it to the
        ' settings.
        Dim newType = CType(cbo_charge_color_mode.SelectedEnumValue, ChargePolylineDisplaySettings.ColoringType)
        objBlastManagementRingsViewSettings.ChargeDisplaySettings.ColoringStyle = newType
    End Sub

    Private Sub ChargePolylineDisplaySettings_PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        If e.PropertyName = "ColoringStyle" Then
            ' The handler is detached while the combo is set from the settings. Otherwise the
            ' combo would write ColoringStyle back and could raise PropertyChanged again in a
            ' loop.
            RemoveHandler cbo_charge_color_mode.SelectedIndexChanged, AddressOf cbo_charge_color_mode_SelectedIndexChanged
            cbo_charge_color_mode.SelectedEnumValue = CType(objBlastManagementRingsViewSettings.ChargeDisplaySettings.ColoringStyle, [Enum])
            AddHandler cbo_charge_color_mode.SelectedIndexChanged, AddressOf cbo_charge_color_mode_SelectedIndexChanged
        End If
    End Sub

#End Region
End Class
