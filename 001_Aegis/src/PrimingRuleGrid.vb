Imports DevComponents.DotNetBar.SuperGrid
Imports UUBase.Common.Core

''' <summary>
''' The table of priming rules of the bulk priming form: one row per rule of the controller (on,
''' reference point, measurement type, distance and its unit, charge length range, primer and
''' detonator), a row menu to add, delete, duplicate, copy and paste rules, and the rules and the
''' table's settings kept in the settings' string map between sessions.
''' </summary>
Public Class PrimingRuleGrid
    Inherits CalteNor.StromaGrid

    Private Const RULES_KEY As String = "PrimingRuleGrid - Rules"
    Private Const DISPLAY_SETTINGS_KEY As String = "PrimingRuleGrid - DisplaySettings"

    ''' <summary>Raised when a rule is edited, so the form can check what the rules allow.</summary>
    Public Event RulesUpdated(sender As Object, e As EventArgs)

    Public ReadOnly Property Controller As New PrimingRuleGridController

    ''' <summary>Designer setting of the table; the rules keep the order the controller gives them.</summary>
    Public Property KeepRowsSortedByColumn As Boolean

    Private ReadOnly _menu As New PrimingRuleGridContextMenu

    Public Sub New()
        MyBase.New()
        AddHandler MouseClick, AddressOf ShowMenu
        AddHandler _menu.NewRowPressed, Sub() Controller.Rules?.Add(New PrimingRule())
        AddHandler _menu.DeletePressed, Sub() ForEachSelectedRule(AddressOf Controller.DeleteRule)
        AddHandler _menu.DuplicatePressed, Sub() ForEachSelectedRule(Sub(rule) Controller.Rules.Add(rule.Clone()))
        AddHandler _menu.CopyPressed, AddressOf ContextMenu_CopyPressed
        AddHandler _menu.PastePressed, AddressOf ContextMenu_PastePressed
        AddHandler Controller.RulesUpdated, Sub() RaiseEvent RulesUpdated(Me, EventArgs.Empty)
        AddHandler Controller.RebindGridRequired, AddressOf BindRules
        AddHandler Controller.PropertyChanged, AddressOf Controller_PropertyChanged
    End Sub

    ''' <summary>The rules and table settings saved by SaveToStringMap (none saved: no rules, default settings).</summary>
    Public Sub LoadFromStringMap(map As Dictionary(Of String, String))
        Dim settingsJson As String = Nothing
        Dim rulesJson As String = Nothing
        If map IsNot Nothing Then
            map.TryGetValue(DISPLAY_SETTINGS_KEY, settingsJson)
            map.TryGetValue(RULES_KEY, rulesJson)
        End If
        Controller.SetDisplaySettingsFromJson(settingsJson)
        Controller.SetRulesFromJson(rulesJson)
    End Sub

    Public Sub SaveToStringMap(map As Dictionary(Of String, String))
        If map Is Nothing Then Return
        map(DISPLAY_SETTINGS_KEY) = Controller.GetJSONFromDisplaySettings()
        map(RULES_KEY) = Controller.GetJSONFromRules()
    End Sub

    ''' <summary>True when the rules or the table settings differ from those loaded.</summary>
    Public Function CheckGridUpdated() As Boolean
        Return Controller.CheckRulesChanged() OrElse Controller.CheckSettingsChanged()
    End Function

    Private Sub Controller_PropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs)
        Select Case e.PropertyName
            Case PrimingRuleGridController.PI_RULES, PrimingRuleGridController.PI_PRIMERS, PrimingRuleGridController.PI_DETONATORS
                BindRules()
        End Select
    End Sub

    ''' <summary>The columns (the primer and detonator lists are the controller's) and one row per rule.</summary>
    Private Sub BindRules()
        PrimaryGrid.DataSource = Nothing
        PrimaryGrid.Columns.Clear()
        PrimaryGrid.AutoGenerateColumns = False
        PrimaryGrid.Columns.Add(New GridColumn(My.Resources.UI_Strings.str_Enabled) With {.DataPropertyName = NameOf(PrimingRule.Enabled), .EditorType = GetType(GridCheckBoxXEditControl)})
        PrimaryGrid.Columns.Add(EnumColumn(NameOf(PrimingRule.ReferencePoint), GetType(PrimingRule.ReferencePoints)))
        PrimaryGrid.Columns.Add(EnumColumn(NameOf(PrimingRule.MeasurementType), GetType(PrimingRule.MeasurementTypes)))
        PrimaryGrid.Columns.Add(New GridColumn(NameOf(PrimingRule.Distance)) With {.DataPropertyName = NameOf(PrimingRule.Distance), .EditorType = GetType(GridDoubleInputEditControl)})
        PrimaryGrid.Columns.Add(New GridColumnPrimingRulesLocalizedEnumerationUnitConverter() With {.Name = NameOf(PrimingRule.Unit), .HeaderText = My.Resources.UI_Strings.str_Unit, .DataPropertyName = NameOf(PrimingRule.Unit), .EditorType = GetType(EditControlPrimingRulesLocalizedEnumerationUnitConverter)})
        PrimaryGrid.Columns.Add(New GridColumn(NameOf(PrimingRule.MinChargeLength)) With {.DataPropertyName = NameOf(PrimingRule.MinChargeLength), .EditorType = GetType(GridDoubleInputEditControl)})
        PrimaryGrid.Columns.Add(New GridColumn(NameOf(PrimingRule.MaxChargeLength)) With {.DataPropertyName = NameOf(PrimingRule.MaxChargeLength), .EditorType = GetType(GridDoubleInputEditControl)})
        PrimaryGrid.Columns.Add(ListColumn(NameOf(PrimingRule.Primer), Controller.Primers))
        PrimaryGrid.Columns.Add(ListColumn(NameOf(PrimingRule.Detonator), Controller.Detonators))
        PrimaryGrid.DataSource = Controller.Rules
    End Sub

    Private Shared Function EnumColumn(propertyName As String, enumType As Type) As GridColumn
        Return New GridColumn(propertyName) With {.DataPropertyName = propertyName, .EditorType = GetType(ListEditControl),
                                                  .EditorParams = New Object() {[Enum].GetValues(enumType)}}
    End Function

    ''' <summary>A drop-down of the database's primers or detonators, shown by name.</summary>
    Private Shared Function ListColumn(propertyName As String, items As IEnumerable) As GridColumn
        Return New GridColumn(propertyName) With {.DataPropertyName = propertyName, .EditorType = GetType(ListEditControl),
                                                  .EditorParams = New Object() {items}}
    End Function

    ''' <summary>A drop-down cell editor of the values given (objects shown by their Name).</summary>
    Public Class ListEditControl
        Inherits GridComboBoxExEditControl

        Public Sub New(values As IEnumerable)
            DropDownStyle = ComboBoxStyle.DropDownList
            DisplayMember = "Name"
            If values Is Nothing Then Return
            For Each value In values
                Items.Add(value)
            Next
        End Sub
    End Class

    ''' <summary>A right click anywhere in the table opens the menu, so the first rule can be added to an empty table.</summary>
    Private Sub ShowMenu(sender As Object, e As MouseEventArgs)
        If e.Button <> MouseButtons.Right Then Return
        _menu.RowSelected = PrimaryGrid.SelectedRowCount > 0
        _menu.Popup(MousePosition, PrimaryGrid)
    End Sub

    Private Sub ForEachSelectedRule(action As Action(Of PrimingRule))
        Dim rules = PrimaryGrid.GetSelectedRows().OfType(Of GridRow)().Select(Function(r) TryCast(r.DataItem, PrimingRule)).Where(Function(r) r IsNot Nothing).ToList()
        For Each rule In rules
            action(rule)
        Next
    End Sub

End Class
