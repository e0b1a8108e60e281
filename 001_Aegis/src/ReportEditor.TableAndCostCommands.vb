' Handles the report editor's ribbon and menu commands for report identity, view display settings
' and inserting tables. The report-info command edits the printer's report ID and description
' through a modal dialog. The grid and settings commands act on the items selected in
' report_editor: they either change their display settings directly or open a modal settings form
' for a single selected item. Most handlers only set report_editor.InsertionParameter and
' InsertionType and do nothing else here. InsertionParameter is shared by all these handlers and
' is never reset, so a handler that sets only InsertionType leaves the value from the last command
' in place.
Imports System.ComponentModel
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.SuperGrid
Imports calmeZo.GlobalResources.strRes
Imports calmeZo.Utilities
Imports UUBase.Common.DataStructures

Partial Public Class ReportEditor
    Inherits ChildFormSuperClass
    Implements INotifyPropertyChanged


#Region "Command_Handlers"

    ''' <summary>
    ''' Does nothing when either report object is missing. The dialog is seeded with the current ID
    ''' and description. On OK both values are written back; on any other result the report is left
    ''' unchanged.
    ''' </summary>
    Private Sub btn_report_info_Click(sender As Object, e As EventArgs) Handles btn_report_info.Click
        Dim title As String
        Dim name As String
        Dim description As String
        Dim existing_names As List(Of String)
        Dim duplicate_named_error_msg As String
        Dim return_form As IdAndDescriptionDialog3
        ' The unconditional Exit Do at the end of the body means the loop body runs exactly once.
        Do
            ' The template flag is read from m_Report, but the ID and description are read from
            ' and written to printer.Report.
            If m_Report Is Nothing = False AndAlso printer?.Report Is Nothing = False Then
                ' Templates and ordinary reports differ in three places: the dialog title, the
                ' list of existing names passed in and the duplicate-name message.
                title = If(m_Report.Template = True, My.Resources.UI_Strings.str_Name_Report_Template, My.Resources.UI_Strings.str_New_Report_Name)
                name = printer.Report.ID
                description = printer.Report.Description
                ' For a template, the list holds the IDs of the templates loaded for the same
                ' report Type. For an ordinary report, Nothing is passed instead of a list.
                existing_names = If(m_Report.Template = False, Nothing, ReportBinarySaveFactory.LoadReportTemplatesOfType(printer.Report.Type, String.Empty, True).Select(Function(re) re.ID).ToList)
                duplicate_named_error_msg = If(m_Report.Template = True, My.Resources.UI_Strings.str_report_template_with_that_name1, My.Resources.UI_Strings.str_report_with_that_name_already_exists)
                return_form = New IdAndDescriptionDialog3(title, name, description, existing_names, duplicate_named_error_msg)
                ' The dialog is modal, so the results below are read only after it closes.
                return_form.ShowDialog(Me)
                If return_form.DialogResult = Windows.Forms.DialogResult.OK Then
                    printer.Report.ID = return_form.Id
                    ' A description returned as Nothing is stored as an empty string, so this
                    ' dialog never sets the report's Description to Nothing.
                    printer.Report.Description = If(return_form.Description Is Nothing = True, String.Empty, return_form.Description)
                End If
            End If
            Exit Do
        Loop
    End Sub

#Region "Settings"


    ''' <summary>
    ''' Copies the button's checked state to the grid-lines setting of every selected ring view,
    ''' plan view and blast plan view. Selected items of other types are left alone. Each type gets
    ''' its own query over SelectedItemsCollection, so each item is changed once even when several
    ''' types are selected together.
    ''' </summary>
    Private Sub btn_ring_view_grid_Click(sender As Object, e As EventArgs) Handles btn_ring_view_grid.Click
        Dim rs As IEnumerable(Of IReportItem)

        rs = From ri As Aegis.IReportItem In report_editor.SelectedItemsCollection Where TypeOf ri Is Aegis.RingViewItem
        For Each r In rs
            Dim rvi As RingViewItem = DirectCast(r, RingViewItem)
            rvi.DisplaySettings.GridSettings.ShowGridLines = Me.btn_ring_view_grid.Checked
            ' Only ring views also have their overlay set to Grid, and this happens whether the
            ' button is being checked or unchecked.
            rvi.DisplaySettings.GridOverlayToDisplay = SettingsEnumerations.GridType.Grid
        Next

        rs = From ri As Aegis.IReportItem In report_editor.SelectedItemsCollection Where TypeOf ri Is Aegis.PlanViewItem
        For Each r In rs
            DirectCast(r, PlanViewItem).DisplaySettings.GridSettings.ShowGridLines = Me.btn_ring_view_grid.Checked
        Next

        rs = From ri As Aegis.IReportItem In report_editor.SelectedItemsCollection Where TypeOf ri Is Aegis.BlastPlanViewItem
        For Each r In rs
            DirectCast(r, BlastPlanViewItem).DisplaySettings.GridSettings.ShowGridLines = Me.btn_ring_view_grid.Checked
        Next

    End Sub


    ''' <summary>
    ''' Opens at most one settings form. It tries the types in this order: long section, blast plan
    ''' view, ring view, plan view, and opens the form for the first type that has exactly one
    ''' selected item. Types with zero or several selected items are skipped. For example, two long
    ''' sections and one plan view open the plan view form; two ring views alone open nothing.
    ''' </summary>
    Private Sub btn_ring_view_item_settings_Click(sender As Object, e As EventArgs) Handles btn_ring_view_item_settings.Click

        Dim rvs = From ri As Aegis.IReportItem In report_editor.SelectedItemsCollection Where TypeOf ri Is Aegis.LongSectionView


        If rvs.Count = 1 Then
            ' The form is given _global and the item's own DisplaySettings object. Each Return
            ' ends the handler after its form closes, so no later type is tried.
            Dim rvidf As New LongSectionViewItemDisplaySettingsForm(Me._global, DirectCast(rvs(0), LongSectionView).DisplaySettings)
            rvidf.ShowDialog(Me)
            Return
        End If

        Dim bpvis = From ri As Aegis.IReportItem In report_editor.SelectedItemsCollection Where TypeOf ri Is Aegis.BlastPlanViewItem

        If bpvis.Count() = 1 Then
            Dim bidf As New BlastPlanViewItemDisplaySettingsForm(Me._global, DirectCast(bpvis(0), BlastPlanViewItem).DisplaySettings)
            bidf.ShowDialog(Me)
            Return
        End If
        Dim rrvs = From ri As Aegis.IReportItem In report_editor.SelectedItemsCollection Where TypeOf ri Is Aegis.RingViewItem


        If rrvs.Count = 1 Then

            ' Only the ring view form is also passed the report's ReportSettings, taken from
            ' printer.Report, so this branch reads printer and its Report.
            Dim rvidf As New RingViewItemDisplaySettingsForm(Me._global, DirectCast(rrvs(0), RingViewItem).DisplaySettings, Me.printer.Report.ReportSettings)
            rvidf.ShowDialog(Me)
            Return
        End If

        Dim prvs = From ri As Aegis.IReportItem In report_editor.SelectedItemsCollection Where TypeOf ri Is Aegis.PlanViewItem


        If prvs.Count = 1 Then

            Dim pvidf As New PlanViewItemDisplaySettingsForm(Me._global, DirectCast(prvs(0), PlanViewItem).DisplaySettings)
            pvidf.ShowDialog(Me)
            Return
        End If

    End Sub


    ''' <summary>
    ''' Sets ShowGrid on every selected slot view to the button's state. TryCast yields Nothing for
    ''' other item types, and those items are skipped.
    ''' </summary>
    Private Sub btn_slot_grid_Click(sender As Object, e As EventArgs) Handles btn_slot_grid.Click
        If Me.report_editor Is Nothing Then Return
        For Each i In Me.report_editor.SelectedItemsCollection
            Dim svi As SlotViewItem = TryCast(i, SlotViewItem)
            If svi Is Nothing = False Then
                svi.ShowGrid = Me.btn_slot_grid.Checked
            End If
        Next
    End Sub


    ''' <summary>
    ''' Acts only when exactly one selected item is a slot view; with none or several, nothing
    ''' opens.
    ''' </summary>
    Private Sub mi_slot_grid_settings_Click(sender As Object, e As EventArgs) Handles mi_slot_grid_settings.Click
        Dim svis As IEnumerable(Of IReportItem) = Me.report_editor.SelectedItemsCollection.Where(Function(i As IReportItem) As Boolean
                                                                                                          Return TypeOf i Is SlotViewItem
                                                                                                      End Function)

        If Not svis.Count() = 1 Then
            Return
        Else
            ' The form is built by a factory method from _global and the slot view, then centred
            ' before being shown modally.
            Dim ogsf As OriginGridSettingsForm = OriginGridSettingsForm.CreatePlanViewItemGridSettingsForm(Me._global, DirectCast(svis(0), SlotViewItem))
            ogsf.Center()
            ogsf.ShowDialog(Me)
        End If
    End Sub


    ''' <summary>
    ''' The ProjectTableItem handlers differ only in the parameter: 1 from the project explosives
    ''' item, 2 from the scenario explosive table, 3 from the ring set explosives item and 4 from
    ''' MenuItem26. Each handler sets InsertionParameter before InsertionType.
    ''' </summary>
    Private Sub mi_project_explosives_Click(sender As Object, e As EventArgs) Handles mi_project_explosives.Click
        report_editor.InsertionParameter = 1
        report_editor.InsertionType = GetType(Aegis.ProjectTableItem)
    End Sub


    Private Sub mi_scenario_explosive_table_Click(sender As Object, e As EventArgs) Handles mi_scenario_explosive_table.Click
        report_editor.InsertionParameter = 2
        report_editor.InsertionType = GetType(Aegis.ProjectTableItem)
    End Sub


    Private Sub mi_ringset_explosives_Click(sender As Object, e As EventArgs) Handles mi_ringset_explosives.Click
        report_editor.InsertionParameter = 3
        report_editor.InsertionType = GetType(Aegis.ProjectTableItem)
    End Sub

    Private Sub ProjectTableSegment4_Click(sender As Object, e As EventArgs) Handles MenuItem26.Click
        report_editor.InsertionParameter = 4
        report_editor.InsertionType = GetType(Aegis.ProjectTableItem)
    End Sub

    ''' <summary>
    ''' For the ProductTable types the parameter picks the product. Handlers named for primers pass
    ''' 1, for detonators 2 and for explosives 3. The same numbering holds in the scenario, ring
    ''' set, ring and blast contexts and in ProjectContext_CompareProductTable.
    ''' </summary>
    Private Sub mi_scenario_detonator_cost_Click(sender As Object, e As EventArgs) Handles mi_scenario_detonator_cost.Click
        report_editor.InsertionParameter = 2
        report_editor.InsertionType = GetType(Aegis.ScenarioContext_ProductTable)
    End Sub

    Private Sub mi_ringset_detonator_costs_Click(sender As Object, e As EventArgs) Handles mi_ringset_detonator_costs.Click
        report_editor.InsertionParameter = 2
        report_editor.InsertionType = GetType(Aegis.RingsetContext_ProductTable)
    End Sub

    Private Sub mi_ring_explosive_costs_Click(sender As Object, e As EventArgs) Handles mi_ring_explosive_costs.Click
        report_editor.InsertionParameter = 3
        report_editor.InsertionType = GetType(Aegis.RingContext_ProductTable)
    End Sub

    Private Sub mi_blast_explosive_costs_Click(sender As Object, e As EventArgs) Handles mi_blast_explosive_costs.Click
        report_editor.InsertionParameter = 3
        report_editor.InsertionType = GetType(Aegis.BlastContext_ProductTable)
    End Sub


    ''' <summary>
    ''' This handler and the other cost-table handlers that set only InsertionType leave
    ''' InsertionParameter at whatever the last command set, for example 3 after the blast explosive
    ''' costs item.
    ''' </summary>
    Private Sub mi_scenario_costs_Click(sender As Object, e As EventArgs) Handles mi_scenario_costs.Click
        report_editor.InsertionType = GetType(Aegis.ScenarioContext_AllCostItemsTable)
    End Sub

    Private Sub mi_ringset_costs_Click(sender As Object, e As EventArgs) Handles mi_ringset_costs.Click
        report_editor.InsertionType = GetType(Aegis.RingsetContext_AllCostItemsTable)
    End Sub

    Private Sub RingTotalCosts_Click(sender As Object, e As EventArgs) Handles mi_ring_costs.Click
        report_editor.InsertionType = GetType(Aegis.RingContext_AllCostItemsTable)
    End Sub


    Private Sub mi_blast_costs_Click(sender As Object, e As EventArgs) Handles mi_blast_costs.Click
        report_editor.InsertionType = GetType(Aegis.BlastContext_AllCostItemsTable)
    End Sub


    ''' <summary>
    ''' SlotTableItem uses the same numbering as the product tables: primer costs pass 1, detonator
    ''' costs 2 and explosive costs 3.
    ''' </summary>
    Private Sub mi_slot_explosive_costs_Click(sender As Object, e As EventArgs) Handles mi_slot_explosive_costs.Click
        report_editor.InsertionParameter = 3
        report_editor.InsertionType = GetType(Aegis.SlotTableItem)
    End Sub

    Private Sub BlastDetonatorCosts_Click(sender As Object, e As EventArgs) Handles mi_blast_detonator_costs.Click
        report_editor.InsertionParameter = 2
        report_editor.InsertionType = GetType(Aegis.BlastContext_ProductTable)
    End Sub


    Private Sub mi_blast_primer_costs_Click(sender As Object, e As EventArgs) Handles mi_blast_primer_costs.Click
        report_editor.InsertionParameter = 1
        report_editor.InsertionType = GetType(Aegis.BlastContext_ProductTable)
    End Sub

    ''' <summary>
    ''' The scenario-level summaries by blast, ring and ring set each have their own table type and
    ''' pass no parameter.
    ''' </summary>
    Private Sub ScenarioBlastCosts_Click(sender As Object, e As EventArgs) Handles mi_scenario_blast_costs.Click
        report_editor.InsertionType = GetType(Aegis.ScenarioContext_BlastCostsItemsTable)
    End Sub


    Private Sub mi_scenario_ring_costs_Click(sender As Object, e As EventArgs) Handles mi_scenario_ring_costs.Click
        report_editor.InsertionType = GetType(Aegis.ScenarioContext_RingCostItemsTable)
    End Sub

    Private Sub ScenarioRingSetCosts_Click(sender As Object, e As EventArgs) Handles mi_scenario_ring_costs_summary.Click
        report_editor.InsertionType = GetType(Aegis.ScenarioContext_RingsetCostsItemsTable)
    End Sub

    Private Sub mi_ring_context_hole_costs_Click(sender As Object, e As EventArgs) Handles mi_ring_context_hole_costs.Click
        report_editor.InsertionType = GetType(Aegis.RingContext_HoleCostItemsTable)
    End Sub

    ''' <summary>
    ''' Slot costs use SlotContext_CostTable, a separate type from the SlotTableItem used for slot
    ''' product costs.
    ''' </summary>
    Private Sub SlotCosts_Click(sender As Object, e As EventArgs) Handles mi_slot_costs.Click
        report_editor.InsertionType = GetType(Aegis.SlotContext_CostTable)
    End Sub

    Private Sub mi_ringset_ring_costs_Click(sender As Object, e As EventArgs) Handles mi_ringset_ring_costs.Click
        report_editor.InsertionType = GetType(Aegis.RingsetContext_RingCostItemsTable)
    End Sub

    Private Sub SlotDetonatorCosts_Click(sender As Object, e As EventArgs) Handles mi_slot_detonator_costs.Click
        Me.report_editor.InsertionParameter = 2
        report_editor.InsertionType = GetType(Aegis.SlotTableItem)
    End Sub

    Private Sub mi_slot_primer_costs_Click(sender As Object, e As EventArgs) Handles mi_slot_primer_costs.Click
        report_editor.InsertionParameter = 1
        report_editor.InsertionType = GetType(Aegis.SlotTableItem)
    End Sub


    Private Sub mi_ring_primer_costs_Click(sender As Object, e As EventArgs) Handles mi_ring_primer_costs.Click
        Me.report_editor.InsertionParameter = 1
        report_editor.InsertionType = GetType(Aegis.RingContext_ProductTable)
    End Sub

    Private Sub mi_ring_detonator_costs_Click(sender As Object, e As EventArgs) Handles mi_ring_detonator_costs.Click
        Me.report_editor.InsertionParameter = 2
        report_editor.InsertionType = GetType(Aegis.RingContext_ProductTable)
    End Sub


    Private Sub mi_ringset_primer_costs_Click(sender As Object, e As EventArgs) Handles mi_ringset_primer_costs.Click
        Me.report_editor.InsertionParameter = 1
        report_editor.InsertionType = GetType(Aegis.RingsetContext_ProductTable)
    End Sub

    Private Sub mi_ringset_explosive_costs_Click(sender As Object, e As EventArgs) Handles mi_ringset_explosive_costs.Click
        Me.report_editor.InsertionParameter = 3
        report_editor.InsertionType = GetType(Aegis.RingsetContext_ProductTable)
    End Sub

    Private Sub mi_scenario_explosive_cost_Click(sender As Object, e As EventArgs) Handles mi_scenario_explosive_cost.Click

        Me.report_editor.InsertionParameter = 3
        report_editor.InsertionType = GetType(Aegis.ScenarioContext_ProductTable)

    End Sub

    Private Sub mi_scenario_primer_cost_Click(sender As Object, e As EventArgs) Handles mi_scenario_primer_cost.Click

        Me.report_editor.InsertionParameter = 1
        report_editor.InsertionType = GetType(Aegis.ScenarioContext_ProductTable)

    End Sub


    ''' <summary>
    ''' The project comparison handlers pick the table by type rather than by parameter. Only
    ''' ProjectContext_CompareProductTable takes a parameter, using the product numbering above.
    ''' </summary>
    Private Sub mi_project_compare_ringset_costs_Click(sender As Object, e As EventArgs) Handles mi_project_compare_ringset_costs.Click
        report_editor.InsertionType = GetType(Aegis.ProjectContext_RingsetCostsItemsTable)
    End Sub

    Private Sub mi_project_compare_scenario_costs_Click(sender As Object, e As EventArgs) Handles mi_project_compare_scenario_costs.Click
        report_editor.InsertionType = GetType(Aegis.ProjectContext_ScenarioCostsItemsTable)
    End Sub

    Private Sub ProjectCompareExplosiveCosts_Click(sender As Object, e As EventArgs) Handles mi_project_compare_explosive_costs.Click
        report_editor.InsertionParameter = 3
        report_editor.InsertionType = GetType(Aegis.ProjectContext_CompareProductTable)
    End Sub


    Private Sub mi_project_compare_detonator_costs_Click(sender As Object, e As EventArgs) Handles mi_project_compare_detonator_costs.Click
        report_editor.InsertionParameter = 2
        report_editor.InsertionType = GetType(Aegis.ProjectContext_CompareProductTable)
    End Sub


    Private Sub mi_project_compare_primer_costs_Click(sender As Object, e As EventArgs) Handles mi_project_compare_primer_costs.Click
        report_editor.InsertionParameter = 1
        report_editor.InsertionType = GetType(Aegis.ProjectContext_CompareProductTable)
    End Sub

    Private Sub ProjectComparisonTable_Click(sender As Object, e As EventArgs) Handles MenuItem23.Click
        report_editor.InsertionType = GetType(Aegis.ComparisonTableItem)
    End Sub

    ''' <summary>
    ''' MenuItem25 sets the same ProjectContext_ScenarioCostsItemsTable as
    ''' mi_project_compare_scenario_costs, so both entries request the same table type.
    ''' </summary>
    Private Sub ProjectCosts_Click(sender As Object, e As EventArgs) Handles MenuItem25.Click
        report_editor.InsertionType = GetType(Aegis.ProjectContext_ScenarioCostsItemsTable)
    End Sub


    ''' <summary>
    ''' PrimerTableItem takes 0 from the blast primer count button, 1 from the ring set primer table
    ''' and 2 from the ring primer table. This numbering differs from the product tables, where 1
    ''' means primers.
    ''' </summary>
    Private Sub btn_blast_primer_count_Click(sender As Object, e As EventArgs) Handles btn_blast_primer_count.Click
        Me.report_editor.InsertionParameter = 0
        report_editor.InsertionType = GetType(Aegis.PrimerTableItem)
    End Sub


    Private Sub btn_r_primer_table_Click(sender As Object, e As EventArgs) Handles btn_r_primer_table.Click
        Me.report_editor.InsertionParameter = 2
        report_editor.InsertionType = GetType(Aegis.PrimerTableItem)
    End Sub

    Private Sub btn_rs_primer_table_Click(sender As Object, e As EventArgs) Handles btn_rs_primer_table.Click
        Me.report_editor.InsertionParameter = 1
        report_editor.InsertionType = GetType(Aegis.PrimerTableItem)
    End Sub

    ''' <summary>
    ''' RingTableItem takes 0 to 3 from MenuItem18, MenuItem19, the ring detonator-by-leg-length
    ''' button and MenuItem20, in that order.
    ''' </summary>
    Private Sub RingTableSegment0_Click(sender As Object, e As EventArgs) Handles MenuItem18.Click
        Me.report_editor.InsertionParameter = 0
        report_editor.InsertionType = GetType(Aegis.RingTableItem)
    End Sub

    Private Sub RingTableSegment1_Click(sender As Object, e As EventArgs) Handles MenuItem19.Click
        Me.report_editor.InsertionParameter = 1
        report_editor.InsertionType = GetType(Aegis.RingTableItem)
    End Sub


    Private Sub btn_r_detonator_by_leg_length_Click(sender As Object, e As EventArgs) Handles btn_r_detonator_by_leg_length.Click
        Me.report_editor.InsertionParameter = 2
        report_editor.InsertionType = GetType(Aegis.RingTableItem)
    End Sub

    Private Sub MenuItem20_Click(sender As Object, e As EventArgs) Handles MenuItem20.Click
        report_editor.InsertionParameter = 3
        report_editor.InsertionType = GetType(Aegis.RingTableItem)
    End Sub

    ''' <summary>
    ''' The detonator tables of the ring, ring set and blast menus (count, by delay, by leg length and delay); the
    ''' parameter is the table's context.
    ''' </summary>
    Private Sub DetonatorCountTable_Click(sender As Object, e As EventArgs) Handles MenuItem6.Click, MenuItem10.Click, MenuItem11.Click
        ' One handler serves three menu items, and the sender is compared by reference. Any sender
        ' other than MenuItem6 or MenuItem10 falls through to Blast, so MenuItem11 gives Blast.
        ' The enum value goes into the same InsertionParameter that the numeric codes above use.
        report_editor.InsertionParameter = If(sender Is MenuItem6, IReportItem.ItemContext.Ring, If(sender Is MenuItem10, IReportItem.ItemContext.RingSet, IReportItem.ItemContext.Blast))
        report_editor.InsertionType = GetType(Aegis.DetonatorCountTable)
    End Sub

    Private Sub DetonatorByDelayTable_Click(sender As Object, e As EventArgs) Handles MenuItem7.Click, MenuItem8.Click, MenuItem9.Click
        ' Uses the same mapping by sender as the count table: MenuItem7 gives Ring, MenuItem8
        ' gives RingSet, and any other sender, here MenuItem9, gives Blast.
        report_editor.InsertionParameter = If(sender Is MenuItem7, IReportItem.ItemContext.Ring, If(sender Is MenuItem8, IReportItem.ItemContext.RingSet, IReportItem.ItemContext.Blast))
        report_editor.InsertionType = GetType(Aegis.DetonatorByDelayTable)
    End Sub

    Private Sub DetonatorByLegLengthAndDelayTable_Click(sender As Object, e As EventArgs) Handles btn_detonator_by_leg_length_and_delay_ring.Click, btn_detonator_by_leg_length_and_delay_rs.Click, btn_detonator_by_leg_length_and_delay.Click
        ' The _ring button gives Ring and the _rs button gives RingSet. Every other sender, here
        ' btn_detonator_by_leg_length_and_delay, falls through to Blast.
        report_editor.InsertionParameter = If(sender Is btn_detonator_by_leg_length_and_delay_ring, IReportItem.ItemContext.Ring, If(sender Is btn_detonator_by_leg_length_and_delay_rs, IReportItem.ItemContext.RingSet, IReportItem.ItemContext.Blast))
        report_editor.InsertionType = GetType(Aegis.DetonatorByLegLengthAndDelayTable)
    End Sub

    ''' <summary>A ring view of the ring picked by its index in the ring set or blast (the item takes its context from which it is given).</summary>
    Private Sub mi_ring_view_by_index_Click(sender As Object, e As EventArgs) Handles mi_ring_view_by_index_rs.Click, mi_ring_view_by_index_blast.Click
        ' Both menu items share this handler, which neither inspects the sender nor sets
        ' InsertionParameter. The two items therefore make the same request, with the parameter
        ' left from the previous command.
        report_editor.InsertionType = GetType(Aegis.RingSetRingViewItem)
    End Sub

#End Region

#End Region



End Class
