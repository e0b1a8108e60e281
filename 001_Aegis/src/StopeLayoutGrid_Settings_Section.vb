' Links a StopeLayoutGrid_Settings object to the controls of one settings page. The check boxes
' and the digits input use Windows Forms data bindings that write to the settings on every
' property change. The five unit combo boxes are kept in step by hand in both directions. A combo
' change writes its enum value into the settings, and a PropertyChanged from the settings sets the
' matching combo's SelectedIndex with that combo's handler detached. Overrides hand the page's
' tree node and its single tab and panel to the base class.
Imports UUBase.Common.Math.Units
Imports CalteNor.AwesomeGridEnumerations

Partial Public Class StopeLayoutGrid_Settings_Section
    ''' <summary>
    ''' Shared by the combo handlers, the data bindings and the PropertyChanged listener; every edit
    ''' on this page lands in this one instance.
    ''' </summary>
    Private _settings As StopeLayoutGrid_Settings

    ''' <summary>
    ''' The stope layout grid's page for the settings given: table units, the unit of each distance
    ''' column, which columns show, digits and trailing zeros.
    ''' </summary>
    Public Sub New(global_settings As GlobalSettings, settings As StopeLayoutGrid_Settings)
        ' InitializeComponent has to run before BuildService and BuildFields, because those touch
        ' the designer-created controls.
        MyBase.New(global_settings, settings)
        InitializeComponent()
        ' Must be assigned before BuildService and BuildFields, which both read it to set initial
        ' values and binding sources.
        _settings = settings
        BuildService()
        BuildFields()
        ' Subscribed last, so the listener only runs once the combos have been initialized.
        AddHandler _settings.PropertyChanged, AddressOf _settings_PropertyChanged
    End Sub

    Private Sub BuildService()
        ' Units is passed as it is, while the four column units below are cast from stored
        ' integers to Length.Unit, since their handlers store Convert.ToInt32 of the selection.
        cbo_table_units.Initialize(GetType(CalteNor.AwesomeGridEnumerations.GridUnits), _settings.Units, 0)
        cbo_burden_next_units.Initialize(GetType(Length.Unit), CType(_settings.ColumnBurdenNextUnit, Length.Unit), 0)
        cbo_burden_previous_units.Initialize(GetType(Length.Unit), CType(_settings.ColumnBurdenPreviousUnit, Length.Unit), 0)
        cbo_dist_end_rl_units.Initialize(GetType(Length.Unit), CType(_settings.ColumnDistanceEndReferenceLineUnit, Length.Unit), 0)
        cbo_dist_start_rl_units.Initialize(GetType(Length.Unit), CType(_settings.ColumnDistanceStartReferenceLineUnit, Length.Unit), 0)

        ' Both the general node and the parent node are tagged with tab_general, the only tab
        ' returned by GetSuperTabs.
        node_general.Tag = tab_general


        node_parent.Tag = tab_general
    End Sub

    Private Sub BuildFields()

        ' Clearing first lets BuildFields run again without adding a second binding to the same
        ' control property, which Windows Forms rejects.
        chk_show_trailing_zeros.DataBindings.Clear()

        ' OnPropertyChanged pushes the value into the settings as soon as the box toggles rather
        ' than on validation; the property name here is a literal, so renaming the setting must be
        ' mirrored by hand.
        chk_show_trailing_zeros.DataBindings.Add(New Binding("Checked", _settings, "ShowTrailingZeros", True, DataSourceUpdateMode.OnPropertyChanged))

        ii_decimal_digits.DataBindings.Clear()

        ii_decimal_digits.DataBindings.Add(New Binding("Value", _settings, NameOf(StopeLayoutGrid_Settings.NumDecimalDigits), True, DataSourceUpdateMode.OnPropertyChanged))
        chk_show_burden_next.DataBindings.Clear()

        chk_show_burden_next.DataBindings.Add(New Binding("Checked", _settings, NameOf(StopeLayoutGrid_Settings.ShowBurdenNextColumn), True, DataSourceUpdateMode.OnPropertyChanged))

        chk_show_burden_previous.DataBindings.Clear()
        chk_show_burden_previous.DataBindings.Add(New Binding("Checked", _settings, NameOf(StopeLayoutGrid_Settings.ShowBurdenPreviousColumn), True, DataSourceUpdateMode.OnPropertyChanged))

        chk_show_dis_start.DataBindings.Clear()
        chk_show_dis_start.DataBindings.Add(New Binding("Checked", _settings, NameOf(StopeLayoutGrid_Settings.ShowDistanceStartReferenceLineColumn), True, DataSourceUpdateMode.OnPropertyChanged))

        chk_show_dist_end.DataBindings.Clear()
        chk_show_dist_end.DataBindings.Add(New Binding("Checked", _settings, NameOf(StopeLayoutGrid_Settings.ShowDistanceEndReferenceLineColumn), True, DataSourceUpdateMode.OnPropertyChanged))
    End Sub

    Private Sub _settings_PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        Select Case e.PropertyName
            ' Detaching the handler while the index is set stops the combo from writing the same
            ' value straight back into the settings and raising PropertyChanged again.
            Case NameOf(_settings.Units)
                RemoveHandler cbo_table_units.SelectedIndexChanged, AddressOf CBO_TABLE_UNITS_SelectedIndexChanged
                ' The stored value is used directly as the list position, so a value of 2 selects
                ' the third entry.
                cbo_table_units.SelectedIndex = _settings.Units
                AddHandler cbo_table_units.SelectedIndexChanged, AddressOf CBO_TABLE_UNITS_SelectedIndexChanged
            Case NameOf(_settings.ColumnBurdenNextUnit)
                RemoveHandler cbo_burden_next_units.SelectedIndexChanged, AddressOf CBO_burden_next_UNITS_Selected_IndexChanged
                cbo_burden_next_units.SelectedIndex = _settings.ColumnBurdenNextUnit
                AddHandler cbo_burden_next_units.SelectedIndexChanged, AddressOf CBO_burden_next_UNITS_Selected_IndexChanged
                Exit Sub
            Case NameOf(_settings.ColumnBurdenPreviousUnit)
                RemoveHandler cbo_burden_previous_units.SelectedIndexChanged, AddressOf CBO_burden_previous_UNITS_Selected_IndexChanged
                cbo_burden_previous_units.SelectedIndex = _settings.ColumnBurdenPreviousUnit
                AddHandler cbo_burden_previous_units.SelectedIndexChanged, AddressOf CBO_burden_previous_UNITS_Selected_IndexChanged
                Exit Sub
            Case NameOf(_settings.ColumnDistanceEndReferenceLineUnit)
                RemoveHandler cbo_dist_end_rl_units.SelectedIndexChanged, AddressOf cbo_dist_end_rl_units_Selected_IndexChanged
                cbo_dist_end_rl_units.SelectedIndex = _settings.ColumnDistanceEndReferenceLineUnit
                AddHandler cbo_dist_end_rl_units.SelectedIndexChanged, AddressOf cbo_dist_end_rl_units_Selected_IndexChanged

            Case NameOf(_settings.ColumnDistanceStartReferenceLineUnit)
                RemoveHandler cbo_dist_start_rl_units.SelectedIndexChanged, AddressOf cbo_dist_start_rl_units_Selected_IndexChanged
                cbo_dist_start_rl_units.SelectedIndex = _settings.ColumnDistanceStartReferenceLineUnit
                AddHandler cbo_dist_start_rl_units.SelectedIndexChanged, AddressOf cbo_dist_start_rl_units_Selected_IndexChanged
        End Select
    End Sub

    Private Sub CBO_TABLE_UNITS_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo_table_units.SelectedIndexChanged
        ' The enum selection is assigned without conversion, unlike the column-unit handlers
        ' below.
        _settings.Units = cbo_table_units.SelectedEnumValue
    End Sub

    Private Sub CBO_burden_next_UNITS_Selected_IndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo_burden_next_units.SelectedIndexChanged
        ' Stored as Int32, which is why BuildService casts it back to Length.Unit and the listener
        ' assigns it straight to SelectedIndex.
        _settings.ColumnBurdenNextUnit = Convert.ToInt32(cbo_burden_next_units.SelectedEnumValue)
    End Sub

    Private Sub CBO_burden_previous_UNITS_Selected_IndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo_burden_previous_units.SelectedIndexChanged
        _settings.ColumnBurdenPreviousUnit = Convert.ToInt32(cbo_burden_previous_units.SelectedEnumValue)
    End Sub

    Private Sub cbo_dist_end_rl_units_Selected_IndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo_dist_end_rl_units.SelectedIndexChanged
        _settings.ColumnDistanceEndReferenceLineUnit = Convert.ToInt32(cbo_dist_end_rl_units.SelectedEnumValue)
    End Sub

    Private Sub cbo_dist_start_rl_units_Selected_IndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo_dist_start_rl_units.SelectedIndexChanged
        _settings.ColumnDistanceStartReferenceLineUnit = Convert.ToInt32(cbo_dist_start_rl_units.SelectedEnumValue)
    End Sub


    ' overrides
    Public Overrides Function GetRootNode() As DevComponents.AdvTree.Node
        ' The parent node is the entry the base class places in its tree for this page.
        Return node_parent
    End Function

    Protected Overrides Function GetSuperTabs() As DevComponents.DotNetBar.SuperTabItem()
        ' A single tab; both tree nodes point to it through their Tag.
        Return New DevComponents.DotNetBar.SuperTabItem() {
                                        tab_general
                                    }
    End Function

    Protected Overrides Function GetSuperTabPanels() As DevComponents.DotNetBar.SuperTabControlPanel()
        ' A single panel, matching the single tab returned by GetSuperTabs.
        Return New DevComponents.DotNetBar.SuperTabControlPanel() {
        SuperTabControlPanel_General}
    End Function

End Class
