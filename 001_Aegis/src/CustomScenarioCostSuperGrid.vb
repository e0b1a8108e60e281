''' <summary>
''' Builds the column layout of a scenario costs grid from five check boxes and a level-of-detail
''' combo box. Assigning a different Scenario, changing the combo selection, or toggling an enabled
''' check box calls ApplyColumns. ApplyColumns rebuilds the whole column list and hands it to the
''' embedded grid, together with the scenario's applied costs. PopulateCombobox fills the combo with
''' the six levels, coarsest first, and selects the finest. The cost-item box gates the group, cost
''' and quantity boxes, which are cleared and disabled whenever it is unchecked.
''' </summary>
Public Class CustomScenarioCostSuperGrid
    ''' <summary>
    ''' The Tag of each combo entry holds one of these values. A finer level adds its own name
    ''' column followed by every coarser one, so PrimingPoint yields six location columns and
    ''' Ringset yields one.
    ''' </summary>
    Public Enum LevelOfDetail
        Ringset
        Ring
        Slot
        Hole
        Charge
        PrimingPoint
    End Enum

    Private _Scenario As Scenario
    Public Property Scenario() As Scenario
        Get
            Return _Scenario
        End Get
        Set(ByVal value As Scenario)
            ' This is a reference comparison, so assigning the same scenario object again does not
            ' rebuild the columns.
            If _Scenario IsNot value Then
                _Scenario = value
                Me.ApplyColumns()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Builds the list in a fixed order: the checked item columns, then the location columns from
    ''' finest to coarsest, then Total. For example, with only Blast checked and Hole selected, the
    ''' result is Blast, Hole, Slot, Ring, Ringset, Total.
    ''' </summary>
    Private Sub ApplyColumns()

        Dim superGrid As ScenarioCostsSuperGrid = Me.CostedItemSuperGrid1

        Dim columns As New List(Of ColumnDescriptor)

        ' With no scenario, the grid keeps whatever columns and cost model it already had,
        ' including after Scenario is set back to Nothing.
        If Scenario Is Nothing Then Return

        If Me.chb_blast.Checked Then columns.Add(New ColumnDescriptor(My.Resources.UI_Strings.str_Blast, "Blast"))

        If Me.chb_group.Checked Then columns.Add(New ColumnDescriptor(My.Resources.UI_Strings.str_Group, "Group.ToString"))

        If Me.chb_cost_item.Checked Then columns.Add(New ColumnDescriptor(My.Resources.UI_Strings.str_Item1, "Item.Item"))

        If Me.chb_item_cost.Checked Then columns.Add(New ColumnDescriptor(My.Resources.UI_Strings.str_Cost1, "Item.ChosenCostItem.Cost"))

        If Me.chb_quantity.Checked Then columns.Add(New ColumnDescriptor(My.Resources.UI_Strings.str_Quantity, "Item.SequencedQuantity"))

        ' TryCast gives Nothing when no entry is selected, and then no location columns are added.
        ' DirectCast on Tag needs every combo entry to carry a LevelOfDetail, which
        ' PopulateCombobox guarantees.
        Dim selectedItem As DevComponents.DotNetBar.ButtonItem = TryCast(Me.cmb_level_of_detail.SelectedItem, DevComponents.DotNetBar.ButtonItem)

        If selectedItem IsNot Nothing Then
            Select Case DirectCast(selectedItem.Tag, LevelOfDetail)
                Case LevelOfDetail.Ringset
                    columns.Add(New ColumnDescriptor(My.Resources.UI_Strings.str_Ringset1, "Ringset.Name"))
                Case LevelOfDetail.Ring
                    columns.Add(New ColumnDescriptor(My.Resources.UI_Strings.str_Ring, "Ring.Name"))
                    columns.Add(New ColumnDescriptor(My.Resources.UI_Strings.str_Ringset1, "Ringset.Name"))
                Case LevelOfDetail.Slot
                    columns.Add(New ColumnDescriptor(My.Resources.UI_Strings.str_Slot, "Slot.Name"))
                    columns.Add(New ColumnDescriptor(My.Resources.UI_Strings.str_Ring, "Ring.Name"))
                    columns.Add(New ColumnDescriptor(My.Resources.UI_Strings.str_Ringset1, "Ringset.Name"))
                Case LevelOfDetail.Hole
                    columns.Add(New ColumnDescriptor(My.Resources.UI_Strings.str_Hole, "Hole.Name"))
                    columns.Add(New ColumnDescriptor(My.Resources.UI_Strings.str_Slot, "Slot.Name"))
                    columns.Add(New ColumnDescriptor(My.Resources.UI_Strings.str_Ring, "Ring.Name"))
                    columns.Add(New ColumnDescriptor(My.Resources.UI_Strings.str_Ringset1, "Ringset.Name"))
                Case LevelOfDetail.Charge
                    columns.Add(New ColumnDescriptor(My.Resources.UI_Strings.str_Charge4, "Charge.Charge"))
                    columns.Add(New ColumnDescriptor(My.Resources.UI_Strings.str_Hole, "Hole.Name"))
                    columns.Add(New ColumnDescriptor(My.Resources.UI_Strings.str_Slot, "Slot.Name"))
                    columns.Add(New ColumnDescriptor(My.Resources.UI_Strings.str_Ring, "Ring.Name"))
                    columns.Add(New ColumnDescriptor(My.Resources.UI_Strings.str_Ringset1, "Ringset.Name"))
                Case LevelOfDetail.PrimingPoint
                    columns.Add(New ColumnDescriptor(My.Resources.UI_Strings.str_Priming_Point4, "PrimingPoint.PrimingPointNumberText"))
                    columns.Add(New ColumnDescriptor(My.Resources.UI_Strings.str_Charge4, "Charge.Charge"))
                    columns.Add(New ColumnDescriptor(My.Resources.UI_Strings.str_Hole, "Hole.Name"))
                    columns.Add(New ColumnDescriptor(My.Resources.UI_Strings.str_Slot, "Slot.Name"))
                    columns.Add(New ColumnDescriptor(My.Resources.UI_Strings.str_Ring, "Ring.Name"))
                    columns.Add(New ColumnDescriptor(My.Resources.UI_Strings.str_Ringset1, "Ringset.Name"))
            End Select
        End If


        ' Total is added whatever the check boxes or level are, so the list is never empty once a
        ' scenario is set.
        columns.Add(New ColumnDescriptor(My.Resources.UI_Strings.str_Total, "OurTotalForEachPrimingPoint"))

        ' Both values come from the current scenario, so switching scenarios refreshes the cost
        ' model as well as the columns.
        superGrid.CostModelAppliedToScenario = Me.Scenario.CostsApplied
        superGrid.AggregateColumns = columns

    End Sub

    ''' <summary>
    ''' Clearing first means repeated calls do not duplicate entries. The default selection is
    ''' PrimingPoint, the most detailed level.
    ''' </summary>
    Public Sub PopulateCombobox()
        Dim line As New DevComponents.DotNetBar.ButtonItem(My.Resources.UI_Strings.str_Priming_Point4, My.Resources.UI_Strings.str_Priming_Point4)
        line.Tag = LevelOfDetail.PrimingPoint

        Dim charge As New DevComponents.DotNetBar.ButtonItem(My.Resources.UI_Strings.str_Charge4, My.Resources.UI_Strings.str_Charge4)
        charge.Tag = LevelOfDetail.Charge

        Dim hole As New DevComponents.DotNetBar.ButtonItem(My.Resources.UI_Strings.str_Hole, My.Resources.UI_Strings.str_Hole)
        hole.Tag = LevelOfDetail.Hole

        Dim slot As New DevComponents.DotNetBar.ButtonItem(My.Resources.UI_Strings.str_Slot, My.Resources.UI_Strings.str_Slot)
        slot.Tag = LevelOfDetail.Slot

        Dim ring As New DevComponents.DotNetBar.ButtonItem(My.Resources.UI_Strings.str_Ring, My.Resources.UI_Strings.str_Ring)
        ring.Tag = LevelOfDetail.Ring

        Dim ringset As New DevComponents.DotNetBar.ButtonItem(My.Resources.UI_Strings.str_Ringset1, My.Resources.UI_Strings.str_Ringset1)
        ringset.Tag = LevelOfDetail.Ringset

        cmb_level_of_detail.Items.Clear()

        cmb_level_of_detail.Items.Add(ringset)
        cmb_level_of_detail.Items.Add(ring)
        Me.cmb_level_of_detail.Items.Add(slot)
        Me.cmb_level_of_detail.Items.Add(hole)
        Me.cmb_level_of_detail.Items.Add(charge)
        Me.cmb_level_of_detail.Items.Add(line)

        Me.cmb_level_of_detail.SelectedItem = line
    End Sub

    ''' <summary>
    ''' This one handler serves all five boxes. When cost item is unchecked, the child boxes are
    ''' disabled before they are unchecked. Their own CheckedChanged events therefore fail the
    ''' Enabled test, and ApplyColumns runs only once.
    ''' </summary>
    Private Sub CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chb_item_cost.CheckedChanged, chb_blast.CheckedChanged, chb_cost_item.CheckedChanged, chb_group.CheckedChanged, chb_quantity.CheckedChanged
        If CType(sender, DevComponents.DotNetBar.Controls.CheckBoxX).Enabled Then

            ' The group, cost and quantity columns are only selectable while the cost-item column
            ' is shown.
            Me.chb_item_cost.Enabled = Me.chb_cost_item.Checked
            Me.chb_quantity.Enabled = Me.chb_cost_item.Checked
            Me.chb_group.Enabled = Me.chb_cost_item.Checked

            ' ApplyColumns reads Checked, not Enabled, so disabled children must also be unchecked
            ' to keep their columns out of the grid.
            If Not chb_cost_item.Checked Then
                'reset check values on child boxes
                chb_item_cost.Checked = False
                chb_quantity.Checked = False
                chb_group.Checked = False
            End If

            Me.ApplyColumns()
        End If
    End Sub

    Private Sub LevelOfDetailChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_level_of_detail.SelectedIndexChanged
        Me.ApplyColumns()
    End Sub
End Class
