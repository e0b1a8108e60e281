' Options page that lists a table's column settings in a multi-select tree and edits visibility,
' decimal digits, trailing zeros and unit for the selected columns through a view model. Tree
' selection changes push the chosen settings into the view model. Mouse-up and arrow-key handlers
' then call UpdatePanelVisibility, which shows the panels that fit the selection and reloads every
' editor from the view model. Editor changes call the view model's Update methods while the
' matching view model event is unhooked, and view model events refresh editors while the control
' event is unhooked, so neither side echoes back into the other.
Imports DevComponents.AdvTree

Public Class ColumnSettingsSection
    Inherits Aegis.AbstractTreeBasedOptionsSection

    ''' <summary>
    ''' Holds the current selection and raises the change events that this page mirrors into its
    ''' controls.
    ''' </summary>
    Private ReadOnly _view_model As ColumnSettingsSectionViewModel
    Private ReadOnly _list_of_columns As IContainListOfColumnSettings
    ''' <summary>
    ''' Reset to False on mouse down and set True when the selection changes, so MouseUp can tell
    ''' whether the left click changed the selection.
    ''' </summary>
    Private _node_clicked As Boolean

#Region "Methods"

    ''' <summary>
    ''' Builds only the designer controls, with both fields left Nothing and the tree neither
    ''' configured nor bound.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>The columns page of a table's options: visibility, digits, trailing zeros and unit of the chosen columns.</summary>
    Public Sub New(global_settings As GlobalSettings, settings As IContainListOfColumnSettings)
        MyBase.New(global_settings, settings)
        InitializeComponent()
        ' Both fields must be assigned before InitializeTree, which reads the view model and binds
        ' the tree to the column list.
        _list_of_columns = settings
        _view_model = New ColumnSettingsSectionViewModel(settings)
        InitializeTree()
    End Sub

    Public Overrides Function GetRootNode() As DevComponents.AdvTree.Node
        Return node_root
    End Function

    ''' <summary>
    ''' Returns one panel, matching the single tab returned by GetSuperTabs.
    ''' </summary>
    Protected Overrides Function GetSuperTabPanels() As DevComponents.DotNetBar.SuperTabControlPanel()
        Return New DevComponents.DotNetBar.SuperTabControlPanel() {supertab_charges_columns}
    End Function

    Protected Overrides Function GetSuperTabs() As DevComponents.DotNetBar.SuperTabItem()
        Return New DevComponents.DotNetBar.SuperTabItem() {tab_columns}
    End Function

    Public Overrides Function GetHelpId() As TopicIds.HelpTopicIds
        Return TopicIds.HelpTopicIds.IDH_TOPIC_TABLE_COLUMNS_OPTIONS
    End Function

    ''' <summary>
    ''' Erstellt das Treeview fuer die Columneinstellungen.
    ''' </summary>
    Private Sub InitializeTree()

        tree_columns.FullRowSelect = True
        tree_columns.AllowDrop = False
        tree_columns.ExpandWidth = 0
        tree_columns.SelectedNodes.Clear()
        ' With sorting off, the rows keep the order of the bound ColumnSettings list.
        tree_columns.Columns(0).SortingEnabled = False

        ' Wired before the tree is bound, so selection changes raised during binding are already
        ' forwarded to the view model.
        AddHandler tree_columns.SelectionChanged, AddressOf OnTreeColumnsSelectionChanged
        AddHandler tree_columns.MouseUp, AddressOf OnTreeColumnsMouseUp
        AddHandler tree_columns.MouseDown, AddressOf OnTreeColumnsMouseDown
        AddHandler tree_columns.KeyUp, AddressOf OnTreeColumnsKeyUp

        ' Runs before the tree has data, so the panels reflect the view model's initial selection;
        ' with none, only the info panel shows.
        UpdatePanelVisibility()

        lbl_info.Visible = _view_model.GetInfoMessageVisibility()

        ' Is the combobox-field enabled?
        cbo_units.Enabled = _view_model.GetIsUnitComboEnabled()

        supertab_charges_columns.Tag = Me

        node_root.Tag = tab_columns

        ' These subscriptions let changes that start in the view model reach the editors.
        AddHandler _view_model.ColumnVisibilityChanged, AddressOf OnColumnVisibilityChanged
        AddHandler _view_model.ColumnDecimalDigitsChanged, AddressOf OnColumnDecimalDigitsChanged
        AddHandler _view_model.ColumnUnitsChanged, AddressOf OnColumnUnitsChanged
        AddHandler _view_model.ColumnShowTrailingZerosChanged, AddressOf OnColumnShowTrailingZerosChanged
        AddHandler _view_model.InfoVisibilityChanged, AddressOf OnInfoVisibilityChanged
        AddHandler _view_model.EnableColumnUnitsComboChanged, AddressOf OnEnableColumnUnitsComboChanged

        'Select this DisplayMember to show as hierarchy text
        tree_columns.DisplayMembers = My.Resources.UI_Strings.str_columnsettings_displaymember_hierarchy_text
        tree_columns.ValueMember = My.Resources.UI_Strings.str_columnsettings_valuemember_tag
        ' The data source is set after the display and value members, so the binding uses them.
        tree_columns.DataSource = _list_of_columns.ColumnSettings

        tree_columns.Columns(0).Text = My.Resources.UI_Strings.str_Columns

        With tree_columns
            .GridColumnLines = False
            .AllowUserToReorderColumns = False
            .AllowUserToResizeColumns = False
            .MultiSelect = True
        End With

    End Sub

    Private Sub OnInfoVisibilityChanged()

        'hide or show description for selection
        lbl_info.Visible = _view_model.GetInfoMessageVisibility()

    End Sub

    Private Sub OnEnableColumnUnitsComboChanged()

        cbo_units.Enabled = _view_model.GetIsUnitComboEnabled()

    End Sub

    Private Sub OnColumnVisibilityChanged()
        ' Without unhooking, setting CheckValue would fire OnVisibleCheckChange and write the same
        ' value back into the view model.
        RemoveHandler chk_visible.CheckedChanged, AddressOf OnVisibleCheckChange

        With chk_visible
            If Not _view_model Is Nothing Then
                .CheckValue = _view_model.GetVisibility()
            End If
        End With

        AddHandler chk_visible.CheckedChanged, AddressOf OnVisibleCheckChange
    End Sub

    Private Sub OnColumnDecimalDigitsChanged()
        ' Same unhook and rehook pattern as the visibility checkbox, for the digits input.
        RemoveHandler ii_digits.ValueChanged, AddressOf OnDecimalDigitsChanged

        If Not _view_model Is Nothing Then
            ii_digits.ValueObject = _view_model.GetDigits()
        End If

        AddHandler ii_digits.ValueChanged, AddressOf OnDecimalDigitsChanged
    End Sub

    Private Sub OnColumnShowTrailingZerosChanged()
        ' Same unhook and rehook pattern, for the trailing-zeros checkbox.
        RemoveHandler chk_trailing_zeros.CheckedChanged, AddressOf OnTrailingZerosChanged

        If Not _view_model Is Nothing Then
            chk_trailing_zeros.CheckValue = _view_model.GetTrailingZeros()
        End If

        AddHandler chk_trailing_zeros.CheckedChanged, AddressOf OnTrailingZerosChanged
    End Sub

    Private Sub OnColumnUnitsChanged()
        RemoveHandler cbo_units.SelectedIndexChanged, AddressOf OnUnitsChanged

        If Not _view_model Is Nothing Then
            ' The unit list is rebuilt on every refresh. GetUnit is used as an index into that
            ' list, so it is applied only when the list has items.
            cbo_units.DataSource = _view_model.GetUnitStrings()
            If cbo_units.Items.Count > 0 Then
                cbo_units.SelectedIndex = _view_model.GetUnit()
            End If
        End If

        AddHandler cbo_units.SelectedIndexChanged, AddressOf OnUnitsChanged
    End Sub

    ''' <summary>
    ''' A panel is shown only when every selected column supports it. For example, 3 selected
    ''' columns with 3 decimal and 2 unit columns show the general and decimal panels and hide the
    ''' unit panel.
    ''' </summary>
    Private Sub UpdatePanelVisibility()
        ' Show and hide the correct panels

        Dim column_display_settings As List(Of BasicColumnDisplaySettings)
        Dim decimal_column_settings As List(Of DecimalColumnDisplaySettings)
        Dim unit_column_settings As List(Of DecimalUnitColumnDisplaySettings)
        Dim general_settings_visible As Boolean, decimal_settings_visible As Boolean, unit_settings_visible As Boolean

        column_display_settings = _view_model.SelectedColumns
        decimal_column_settings = _view_model.GetSelectedDecimalColumns()
        unit_column_settings = _view_model.GetSelectedDecimalUnitColumns()

        general_settings_visible = (column_display_settings IsNot Nothing AndAlso column_display_settings.Count > 0)
        decimal_settings_visible = (column_display_settings IsNot Nothing AndAlso column_display_settings.Count = decimal_column_settings.Count AndAlso column_display_settings.Count > 0)
        If Not column_display_settings Is Nothing AndAlso column_display_settings.Count = unit_column_settings.Count Then
            unit_settings_visible = (column_display_settings.Count > 0)
        Else
            unit_settings_visible = False
        End If

        panel_colum_general_settings.Visible = general_settings_visible
        panel_decimal_settings.Visible = decimal_settings_visible
        panel_unit_settings.Visible = unit_settings_visible

        ' General settings are visible whenever anything is selected, so the info panel appears
        ' only when the selection is empty or Nothing.
        panel_info.Visible = Not general_settings_visible AndAlso Not decimal_settings_visible AndAlso Not unit_settings_visible

        ' Reloads each editor from the new selection and then sets whether the unit combo is
        ' enabled.
        OnColumnVisibilityChanged()
        OnColumnDecimalDigitsChanged()
        OnColumnShowTrailingZerosChanged()
        OnColumnUnitsChanged()
        OnEnableColumnUnitsComboChanged()

    End Sub
#End Region

#Region "TreeviewHandling"

    Private Sub OnTreeColumnsKeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs)
        'update choosen columnview-node settings

        'for up- and downkey
        If e.KeyCode = Keys.Up OrElse e.KeyCode = Keys.Down Then
            UpdatePanelVisibility()
        End If

    End Sub

    Private Sub OnTreeColumnsMouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs)

        With tree_columns
            If e.Button = Windows.Forms.MouseButtons.Left Then
                ' A left click that did not change the selection clears it. The panels are
                ' refreshed afterwards for any button.
                If _node_clicked = False Then
                    .SelectedNodes.Clear()
                End If
            End If
            UpdatePanelVisibility()
        End With
    End Sub

    Private Sub OnTreeColumnsMouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs)
        _node_clicked = False
    End Sub


    Private Sub OnTreeColumnsSelectionChanged(sender As Object, e As EventArgs)
        Dim selected_columns As New List(Of BasicColumnDisplaySettings)

        ' Marks that the selection changed between the last mouse down and mouse up.
        _node_clicked = True

        For Each node In tree_columns.SelectedNodes
            ' Collects only Node items whose DataKey is a BasicColumnDisplaySettings and skips
            ' everything else.
            If TypeOf node Is Node Then
                Dim disp_setting As BasicColumnDisplaySettings

                disp_setting = TryCast(TryCast(node, DevComponents.AdvTree.Node).DataKey, BasicColumnDisplaySettings)

                If disp_setting IsNot Nothing Then
                    selected_columns.Add(disp_setting)
                End If
            End If
        Next

        ' Replaces the view model's selection. The panels are refreshed later, by the mouse-up or
        ' key-up handler.
        _view_model.SelectedColumns = selected_columns
    End Sub

    Private Sub OnUnitsChanged(sender As Object, e As EventArgs)
        If Not _view_model Is Nothing Then
            ' Unhooked so the view model's own event does not rebuild the combo's data source
            ' while the user is still choosing a unit.
            RemoveHandler _view_model.ColumnUnitsChanged, AddressOf OnColumnUnitsChanged

            _view_model.UpdateUnit(cbo_units.SelectedIndex)

            AddHandler _view_model.ColumnUnitsChanged, AddressOf OnColumnUnitsChanged
        End If
    End Sub

    Private Sub OnDecimalDigitsChanged(ByVal sender As Object, e As System.EventArgs)
        If Not _view_model Is Nothing Then
            ' Unhooked so the event caused by this update does not write the value back into
            ' ii_digits.
            RemoveHandler _view_model.ColumnDecimalDigitsChanged, AddressOf OnColumnDecimalDigitsChanged

            _view_model.UpdateDigits(ii_digits.Value)

            AddHandler _view_model.ColumnDecimalDigitsChanged, AddressOf OnColumnDecimalDigitsChanged
        End If
    End Sub

    Private Sub OnTrailingZerosChanged(ByVal sender As Object, e As System.EventArgs)
        If _view_model IsNot Nothing Then
            ' Same guard as the other editors, so the view model's event does not reset the
            ' checkbox during the update.
            RemoveHandler _view_model.ColumnShowTrailingZerosChanged, AddressOf OnColumnShowTrailingZerosChanged

            _view_model.UpdateTrailingZeros(chk_trailing_zeros.Checked)

            AddHandler _view_model.ColumnShowTrailingZerosChanged, AddressOf OnColumnShowTrailingZerosChanged
        End If
    End Sub

    Private Sub OnVisibleCheckChange(ByVal sender As Object, e As System.EventArgs)
        If Not _view_model Is Nothing Then
            ' Unhooked so the event caused by UpdateVisibility does not set CheckValue again.
            RemoveHandler _view_model.ColumnVisibilityChanged, AddressOf OnColumnVisibilityChanged

            _view_model.UpdateVisibility(chk_visible.Checked)

            AddHandler _view_model.ColumnVisibilityChanged, AddressOf OnColumnVisibilityChanged
        End If
    End Sub

#End Region
End Class
