' Lets the user edit a TimingGridSettings object through a tree of option nodes and tabbed panels.
' The settings are stored first, then setupUI and then setupBindings run. The check boxes and the
' digit input are bound to the settings. The two enum combo boxes are kept in step by hand in both
' directions: their SelectedIndexChanged handlers write into the settings, and the settings'
' PropertyChanged handler writes back into the combos with the combo handler detached so the
' change does not echo.
Imports CalteNor.AwesomeGridEnumerations

''' <summary>
''' Options section for the timing grid.
''' </summary>
Public Class TimingGridSettingsSection
    Private _settings As TimingGridSettings

#Region " Constructor "

    ''' <summary>The timing grid's page of the timing manager's options, with the program's settings.</summary>
    Public Sub New(ByVal global_settings As GlobalSettings, ByVal settings As TimingGridSettings)
        ' Delegates to the single-argument constructor, so all UI and binding setup has already
        ' run before _global is assigned.
        Me.New(settings)
        _global = global_settings
    End Sub

    Public Sub New(ByVal settings As TimingGridSettings)
        InitializeComponent()
        ' Must be set before setupUI and setupBindings, because both read it.
        Me._settings = settings
        Me.setupUI()
        Me.setupBindings()
    End Sub

#End Region

#Region " Setup UI "

    Private Sub setupUI()
        ' Each tree node's Tag holds the tab it opens; both the parent node and the general node
        ' lead to the general tab.
        Me.node_columns.Tag = tab_columns
        Me.node_parent.Tag = tab_general
        node_general.Tag = tab_general


        ' An empty exclusion list leaves every GridUnits value selectable.
        cbo_units.ExcludedEnums = (New [Enum]() {}).ToList()


        Me.cbo_units.Initialize(GetType(CalteNor.AwesomeGridEnumerations.GridUnits), Me._settings.Units, 0)
        ' Attached only after Initialize, so selecting the initial value does not write it back
        ' into the settings.
        AddHandler Me.cbo_units.SelectedIndexChanged, AddressOf cbo_units_SelectedIndexChanged

        Me.cbo_hole_drawing_mode.Initialize(GetType(TimingGridSettings.GridLevelDetail), Me._settings.LevelOfDetail, 0)
        AddHandler Me.cbo_hole_drawing_mode.SelectedIndexChanged, AddressOf cbo_hole_drawing_mode_SelectedIndexChanged

        AddHandler Me._settings.PropertyChanged, AddressOf settings_PropertyChanged

    End Sub

    Private Sub setupBindings()
        ' Bind all UI controls to the underlying settings object
#Region " SETTINGS-BOUND CONTROLS "
        ' All controls below this point are bound to the active settings object.  They
        ' should be disposed or set to a different settings object as necessary.

        chk_show_hole_length_column.DataBindings.Clear()
        ' Clearing before adding keeps a repeated call from stacking a second binding on the
        ' control; with no settings object the control is left unbound.
        If _settings IsNot Nothing Then
            chk_show_hole_length_column.DataBindings.Add(New Binding("", _settings, "", True, DataSourceUpdateMode.OnPropertyChanged))
        End If

        chk_show_charge_length_column.DataBindings.Clear()
        If _settings IsNot Nothing Then
            chk_show_charge_length_column.DataBindings.Add(New Binding("", _settings, "", True, DataSourceUpdateMode.OnPropertyChanged))
        End If

        chk_show_isslot_column.DataBindings.Clear()
        If _settings IsNot Nothing Then
            chk_show_isslot_column.DataBindings.Add(New Binding("", _settings, "", True, DataSourceUpdateMode.OnPropertyChanged))
        End If

        chk_show_trailing_zeros.DataBindings.Clear()
        If _settings IsNot Nothing Then
            chk_show_trailing_zeros.DataBindings.Add(New Binding("", _settings, "", True, DataSourceUpdateMode.OnPropertyChanged))
        End If

        ii_sig_digits.DataBindings.Clear()
        If _settings IsNot Nothing Then
            ii_sig_digits.DataBindings.Add(New Binding("", _settings, "", True, DataSourceUpdateMode.OnPropertyChanged))
        End If

#End Region

    End Sub

#End Region

#Region " Bindings subs "

    Private Sub cbo_units_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' The cast relies on the combo holding GridUnits values, as set up by Initialize in
        ' setupUI.
        Dim units As GridUnits = CType(cbo_units.SelectedEnumValue, GridUnits)
        _settings.Units = units
    End Sub

    Private Sub cbo_hole_drawing_mode_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim levelOfDetail As TimingGridSettings.GridLevelDetail = CType(cbo_hole_drawing_mode.SelectedEnumValue, TimingGridSettings.GridLevelDetail)
        _settings.LevelOfDetail = levelOfDetail
    End Sub

    Private Sub settings_PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        If "" = e.PropertyName Then
            ' Detaching the handler while the combo is updated stops the new selection from being
            ' written back into the settings, which would raise PropertyChanged again.
            RemoveHandler cbo_units.SelectedIndexChanged, AddressOf cbo_units_SelectedIndexChanged
            cbo_units.SelectedEnumValue = _settings.Units
            AddHandler cbo_units.SelectedIndexChanged, AddressOf cbo_units_SelectedIndexChanged
        ElseIf "" = e.PropertyName Then
            RemoveHandler cbo_hole_drawing_mode.SelectedIndexChanged, AddressOf cbo_hole_drawing_mode_SelectedIndexChanged
            cbo_hole_drawing_mode.SelectedEnumValue = _settings.LevelOfDetail
            AddHandler cbo_hole_drawing_mode.SelectedIndexChanged, AddressOf cbo_hole_drawing_mode_SelectedIndexChanged
        End If
    End Sub

#End Region


    Public Overrides Function GetRootNode() As DevComponents.AdvTree.Node
        ' Supplies the tree node for this section to the inherited code; its child nodes' Tags
        ' name the tabs they open.
        Return node_parent
    End Function

    Protected Overrides Function GetSuperTabs() As DevComponents.DotNetBar.SuperTabItem()
        ' Tabs and panels this section supplies to the inherited code.
        Return {tab_columns, tab_general}
    End Function

    Protected Overrides Function GetSuperTabPanels() As DevComponents.DotNetBar.SuperTabControlPanel()
        Return {SuperTabControlPanel_General, SuperTabControlPanel_Columns}
    End Function
End Class
