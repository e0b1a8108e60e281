' Shows a scenario's costs under its applied cost model. The constructor fills a fixed summary
' grid and the header labels from the scenario's CostsApplied object. Ribbon buttons then open
' extra tabs, and each tab hosts a grid fed from that same CostsApplied object, with its own
' filter, aggregate columns and title markup. Every grid's title links go to one handler, which
' either toggles the grid's explanatory header or opens the cost model tab. The cost model tab is
' reused if it is already open, while the other tabs get unique names so they can be opened
' repeatedly. Closing the form switches cost caching off on the shared costs object.
Imports System.IO
Imports DevComponents.DotNetBar
Imports calmeZo.Utilities.Strings

Public Class ScenarioCostsForm
  Inherits ChildFormSuperClass

  ''' <summary>
  ''' Set once in the constructor from the ScenarioCosts passed in, and read by every grid, label
  ''' and handler below through its CostsApplied property.
  ''' </summary>
  Dim myScenario As Scenario
  Dim myCostModel As CostModel

  ''' <summary>The costs of the scenario under its applied cost model (Main's scenario costs button and the tree's costs node).</summary>
  Public Sub New(globalSettings As GlobalSettings, costsApplied As ScenarioCosts)
    MyBase.New(globalSettings)
    InitializeComponent()
    ' myScenario must be assigned before the two calls below, because both dereference
    ' myScenario.CostsApplied immediately.
    myScenario = costsApplied.Scenario
    myCostModel = costsApplied.AppliedCostModel
    PopulateDefaultSummaryTable()
    ProcessCostsSummary()
    ' Registered at run time rather than with Handles, so cost caching is switched off whenever
    ' the form closes by any route, not only through the close button.
    AddHandler FormClosing, AddressOf ScenarioCostsForm_Closing
  End Sub

  ''' <summary>
  ''' Configures the designer-placed summary grid to aggregate costs by blast, ring set and ring,
  ''' plus a grand total.
  ''' </summary>
  Private Sub PopulateDefaultSummaryTable()

    Me.CostsSummaryTable.CostModelAppliedToScenario = myScenario.CostsApplied

    Me.CostsSummaryTable.AggregateColumns = New List(Of ColumnDescriptor)({
      New ColumnDescriptor(My.Resources.UI_Strings.str_Blast, "Blast"),
      New ColumnDescriptor(My.Resources.UI_Strings.str_Ring_set1, "RingSet"),
      New ColumnDescriptor(My.Resources.UI_Strings.str_Ring, "Ring"),
      New ColumnDescriptor(My.Resources.UI_Strings.str_Total, "Total")
    })

    Me.CostsSummaryTable.StromaGrid1.MainTitle = My.Resources.UI_Strings.str_Summary_of_Scenario_Costs
    ' The "CostModel" key is passed again by StromaGrid_TextRowMarkupLinkClick when this title's
    ' link is clicked, so it must stay in that handler's Case list.
    Me.CostsSummaryTable.StromaGrid1.PrimaryGrid.Title.Text = Me.CostsSummaryTable.StromaGrid1.GetFullTitleWithShowDetails("CostModel")
    Me.CostsSummaryTable.StromaGrid1.PrimaryGrid.Title.EnableMarkup = True
    Me.CostsSummaryTable.StromaGrid1.PrimaryGrid.Title.RowHeight = 50
    Me.CostsSummaryTable.StromaGrid1.PrimaryGrid.Header.Text = My.Resources.UI_Strings.str_This_grid_shows_summary_of_the

    AddHandler Me.CostsSummaryTable.StromaGrid1.TextRowMarkupLinkClick, AddressOf StromaGrid_TextRowMarkupLinkClick

  End Sub

  Private Sub ProcessCostsSummary()

    ' The warning icon is set only here, at construction, while the label's text is bound below;
    ' if the missing count later changes, the icon does not follow.
    Me.lbl_items_without_costs.Image = If(myScenario.CostsApplied.NumberOfRulesMissing > 0, My.Resources.warning_16x16, Nothing)

    ' These counts are one-off string snapshots taken from the scenario, not bindings, so they
    ' keep their opening values.
    Me.lbl_ringset.Text = myScenario.GetRingSetCount.ToString
    Me.lbl_rings.Text = myScenario.GetRingCount.ToString
    Me.lbl_holes.Text = myScenario.GetHoleCount.ToString
    Me.lbl_primers.Text = myScenario.GetPrimerCount.ToString
    Me.lbl_charges.Text = myScenario.GetChargeCount.ToString

    ' Each binding has formatting enabled. The dotted member "CostItemsUsed.Count" is a navigation
    ' path through the data source, so the label shows the count of that collection.
    Me.lbl_costs_used.DataBindings.Add(New System.Windows.Forms.Binding("Text", myScenario.CostsApplied, "CostItemsUsed.Count", True, DataSourceUpdateMode.OnPropertyChanged))
    Me.lbl_costs_unused.DataBindings.Add(New System.Windows.Forms.Binding("Text", myScenario.CostsApplied, "CostItemsNotUsed.Count", True, DataSourceUpdateMode.OnPropertyChanged))
    Me.lbl_items_without_costs.DataBindings.Add(New System.Windows.Forms.Binding("Text", myScenario.CostsApplied, "NumberOfRulesMissing", True, DataSourceUpdateMode.OnPropertyChanged))
    Me.lbl_scenario_name.DataBindings.Add(New System.Windows.Forms.Binding("Text", myScenario, NameOf(Scenario.ID), True, DataSourceUpdateMode.OnPropertyChanged))

    Me.lbl_cost_model_name.DataBindings.Add(New System.Windows.Forms.Binding("Text", myScenario.CostsApplied.AppliedCostModel, "Name", True, DataSourceUpdateMode.OnPropertyChanged))
    ' OnValidation writes the comment back to CostsApplied.Comments only when the text box
    ' validates, typically on leaving it, not on every keystroke.
    Me.txt_comments.DataBindings.Add(New System.Windows.Forms.Binding("Text", myScenario.CostsApplied, "Comments", True, DataSourceUpdateMode.OnValidation))
    Me.lbl_currency.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.myScenario.CostsApplied.AppliedCostModel, "CurrencySymbol", True, DataSourceUpdateMode.OnPropertyChanged))

  End Sub

  ''' <summary>
  ''' Walks a folder tree recursively and loads every file as a cost model, whatever its extension.
  ''' Models from subfolders are added before the files of the current folder. A missing root folder
  ''' is created first, so an empty tree returns an empty list instead of throwing.
  ''' </summary>
  Private Function GetSavedCostModels(ByVal savedCostModelsFolder As String) As List(Of CostModel)

    Directory.CreateDirectory(savedCostModelsFolder)

    Dim filePaths() = Directory.GetFiles(savedCostModelsFolder)
    Dim directoryNames() = Directory.GetDirectories(savedCostModelsFolder)

    Dim costModels = New List(Of CostModel)()

    For Each directory As String In directoryNames
      costModels.AddRange(GetSavedCostModels(directory))
    Next

    For Each cm In filePaths

      Dim cmm = New CostModelManagedItem(cm, Nothing)
      costModels.Add(cmm.CostModelItem)

    Next

    Return costModels

  End Function

  ''' <summary>
  ''' Opens the read-only cost model tab, or selects it if it is already open. It lists the applied
  ''' model's rules together with placeholder rows for rules that costs refer to but the model
  ''' lacks.
  ''' </summary>
  Private Sub OpenCostModelsTable()

    Dim costModelTabName As String = My.Resources.UI_Strings.str_Cost_Model

    For Each item In SuperTabControl1.Tabs

      Dim existingTab = TryCast(item, SuperTabItem)

      ' Tabs are matched on their visible text only, so any tab titled like the cost model tab is
      ' reused.
      If existingTab Is Nothing OrElse existingTab.Text <> costModelTabName Then
        Continue For
      End If

      Me.SuperTabControl1.SelectedTab = existingTab
      Return

    Next

    Dim tab = Me.SuperTabControl1.CreateTab(costModelTabName, SuperTabControl1.Tabs.Count)
    Dim costModelTable = New CostModelSupergrid()

    tab.AttachedControl.Controls.Add(costModelTable)
    costModelTable.Dock = DockStyle.Fill
    Me.SuperTabControl1.SelectedTab = tab

    ' The rules are copied into a new list so that adding the placeholders does not alter the cost
    ' model's own CostRules collection.
    Dim costRules = New List(Of CostRule)(Me.myScenario.CostsApplied.AppliedCostModel.CostRules)
    costRules.AddRange(GetMissingCostRules())
    costModelTable.SetDataSource(costRules, Me.myScenario.CostsApplied.AppliedCostModel)

    costModelTable.SuperGridControl1.PrimaryGrid.AllowEdit = False
    costModelTable.SuperGridControl1.PrimaryGrid.ReadOnly = True
    ' Rows are coloured when the grid reports that data binding is complete, because row objects
    ' with their DataItem are needed for SetDataGridColors.
    AddHandler costModelTable.SuperGridControl1.DataBindingComplete, AddressOf SetDataGridColors

  End Sub

#Region "Handles"
  ''' <summary>
  ''' Get a list of items in all rules that are not provided in the active
  ''' cost model. 
  ''' </summary>
  ''' <returns></returns>
  Public Function GetMissingCostRules() As List(Of CostRule)

    ' Builds one placeholder rule for each distinct rule name that has a cost item priced as NaN,
    ' i.e. with no rule in the model. Example: NaN items named A, A and B give two placeholders, A
    ' and B. Each placeholder gets CostDoubleValue NaN, which SetDataGridColors later turns into a
    ' red error row.
    Dim ccr = New List(Of CostRule)

    For Each cost In Me.myScenario.CostsApplied.AllCosts.Where(Function(c) Double.IsNaN(c.CostModelRuleCost))

      ' Names are compared case-sensitively. For duplicates, the first item's group and product
      ' type are the ones kept.
      If ccr.Where(Function(s) String.Equals(s.Name, cost.CostModelRuleName)).Count > 0 Then Continue For

      Dim missingRuleName As New CostRule With {
        .Name = cost.CostModelRuleName,
        .Group = cost.CostModelRuleGroup,
        .Product = cost.CostModelRuleProductType,
        .CostDoubleValue = Double.NaN
      }

      ccr.Add(missingRuleName)

    Next

    Return ccr

  End Function

  ''' <summary>
  ''' After binding new data to the grid, set the color of stale items to red
  ''' </summary>
  Private Sub SetDataGridColors(sender As Object, e As DevComponents.DotNetBar.SuperGrid.GridDataBindingCompleteEventArgs)

    ' Senders that are not a SuperGridControl, and rows that are not bound to a CostRule, are left
    ' untouched.
    Dim grid = TryCast(sender, DevComponents.DotNetBar.SuperGrid.SuperGridControl)
    If grid IsNot Nothing Then

      If Me.myScenario IsNot Nothing Then

        'CostModel is bound to the grid
        For Each element In grid.PrimaryGrid.Rows

          Dim row = TryCast(element, DevComponents.DotNetBar.SuperGrid.GridRow)
          If row Is Nothing Then Continue For

          Dim cr = TryCast(row.DataItem, CostRule)
          If cr Is Nothing Then Continue For

          ' A rule the model defines but the scenario never used gets the info icon. This check
          ' comes first, so such a rule is never marked as undefined, even if its cost is NaN.
          If Me.myScenario.CostsApplied.CostItemsNotUsed.Contains(cr) Then
            '.. existing cost item, has been deleted from CostModel
            row.RowStyles.Default.RowHeaderStyle.InfoRowImage = My.Resources.info_16x16
            row.InfoText = String.Format(My.Resources.UI_Strings.str_This_cost_rule_could_not_be_applied, cr.Name)
          Else

            ' NaN marks a placeholder from GetMissingCostRules. It gets the error icon, the
            ' row-index-based error colour on its read-only cells, and the message naming the
            ' rule.
            If Double.IsNaN(cr.CostDoubleValue) Then
              row.RowStyles.Default.RowHeaderStyle.InfoRowImage = My.Resources.error_red_16x16
              row.InfoText = String.Format(My.Resources.UI_Strings.str_This_cost_rule_is_not_defined_in_the, cr.Name)
              row.CellStyles.ReadOnly.Background.Color1 = CalteNor.StromaGrid.GetRowErrorColor(row.RowIndex, True)
            Else
              ' Rules that are defined and used have any earlier icon and info text cleared, so
              ' rebinding does not leave stale markers.
              row.RowStyles.Default.RowHeaderStyle.InfoRowImage = Nothing
              row.InfoText = String.Empty
            End If

          End If

        Next

      End If
    End If

  End Sub

  ''' <summary>
  ''' Create a proposed tab name and checks if the tab name exists, creating a new
  ''' one of does not exist
  ''' </summary>
  ''' <returns></returns>
  Private Function CreateUniqueTabName(ByVal baseName As String) As String

    ' Only SuperTabItem entries count as existing names; other objects in Tabs are ignored.
    Dim existingTabNames = From t As Object In Me.SuperTabControl1.Tabs
                           Where TypeOf t Is SuperTabItem AndAlso t IsNot Nothing
                           Select DirectCast(t, SuperTabItem).Text

    ' GetUniqueName comes from the imported calmeZo.Utilities.Strings extensions. Its result is
    ' used as the caption so that repeated clicks on the same button do not produce two tabs with
    ' the same title.
    Dim uniqueName = baseName.GetUniqueName(existingTabNames.ToList, False, 1, False)
    Return uniqueName

  End Function
#Region "Summary Table"
  ''' <summary>
  ''' Default summary table, no custom filer provided
  ''' </summary>
  Private Sub SummaryCostsPerBlast(sender As Object, e As EventArgs) Handles btn_view_all_costs_tab.Click

    ' Every click adds a new tab, and no FilterFunction or AggregateColumns is set, so the grid
    ' shows all cost items with its own defaults.
    Dim uniqueName = CreateUniqueTabName(My.Resources.UI_Strings.str_All_Costs)
    Dim tab = Me.SuperTabControl1.CreateTab(uniqueName, SuperTabControl1.Tabs.Count)
    Dim allCosts = New ScenarioCostsSuperGrid()

    tab.AttachedControl.Controls.Add(allCosts)

    allCosts.Dock = DockStyle.Fill
    Me.SuperTabControl1.SelectedTab = tab

    ' The grid is given the shared CostsApplied object, so it reflects the same applied costs as
    ' the summary table.
    allCosts.CostModelAppliedToScenario = Me.myScenario.CostsApplied

    allCosts.StromaGrid1.MainTitle = My.Resources.UI_Strings.str_Calculated_Scenario_Costs
    ' "AllCosts" must match a key in StromaGrid_TextRowMarkupLinkClick for the title's
    ' show-details link to toggle the header.
    allCosts.StromaGrid1.PrimaryGrid.Title.Text = allCosts.StromaGrid1.GetFullTitleWithShowDetails("AllCosts")
    allCosts.StromaGrid1.PrimaryGrid.Title.EnableMarkup = True
    allCosts.StromaGrid1.PrimaryGrid.Title.RowHeight = 50

    allCosts.StromaGrid1.PrimaryGrid.Header.Text = My.Resources.UI_Strings.str_This_grid_shows_all_cost_rules_as_they

    AddHandler allCosts.StromaGrid1.TextRowMarkupLinkClick, AddressOf StromaGrid_TextRowMarkupLinkClick

  End Sub

  Private Sub ShowAllQuantitiesAndCosts(sender As Object, e As EventArgs) Handles btn_product_list.Click

    Dim uniqueName = CreateUniqueTabName(My.Resources.UI_Strings.str_Quantities_and_Costs)
    Dim tab = Me.SuperTabControl1.CreateTab(uniqueName, SuperTabControl1.Tabs.Count)
    Dim quantitiesAndCosts = New ScenarioCostsSuperGrid()

    tab.AttachedControl.Controls.Add(quantitiesAndCosts)

    quantitiesAndCosts.Dock = DockStyle.Fill
    Me.SuperTabControl1.SelectedTab = tab

    quantitiesAndCosts.CostModelAppliedToScenario = Me.myScenario.CostsApplied
    ' Using column names consistent with StromaGrid for consistency when binding
    quantitiesAndCosts.FilterFunction = Function(original_list As List(Of ScenarioCostItem)) As List(Of ScenarioCostItem)

                                          Dim filtered = original_list?.Where(Function(s) s.CostModelRuleProductType = CostRule.ProductType.Primer OrElse s.CostModelRuleProductType = CostRule.ProductType.Detonator OrElse s.CostModelRuleProductType = CostRule.ProductType.Explosive)

                                          If filtered Is Nothing OrElse filtered.Count = 0 Then
                                            Return New List(Of ScenarioCostItem)
                                          Else
                                            Return filtered.ToList
                                          End If

                                        End Function

    ' The rows are aggregated per product name, with quantity, unit cost and total.
    quantitiesAndCosts.AggregateColumns = New List(Of ColumnDescriptor)({
      New ColumnDescriptor(My.Resources.UI_Strings.str_Products, "Name"),
      New ColumnDescriptor(My.Resources.UI_Strings.str_Quantity, "Quantity"),
      New ColumnDescriptor(My.Resources.UI_Strings.str_Cost1, "Cost"),
      New ColumnDescriptor(My.Resources.UI_Strings.str_Total, "Total")
    })

    quantitiesAndCosts.StromaGrid1.MainTitle = My.Resources.UI_Strings.str_Costs_and_Quantities_of_Consumable
    quantitiesAndCosts.StromaGrid1.PrimaryGrid.Title.Text = quantitiesAndCosts.StromaGrid1.GetFullTitleWithShowDetails("ConsumablesList")
    quantitiesAndCosts.StromaGrid1.PrimaryGrid.Title.EnableMarkup = True
    quantitiesAndCosts.StromaGrid1.PrimaryGrid.Title.RowHeight = 50

    quantitiesAndCosts.StromaGrid1.PrimaryGrid.Header.Text = My.Resources.UI_Strings.str_This_grid_shows_all_cost_rules_related

    ' This addhandler displays header rows when clicked
    AddHandler quantitiesAndCosts.StromaGrid1.TextRowMarkupLinkClick, AddressOf StromaGrid_TextRowMarkupLinkClick

  End Sub

  Private Sub OpenCostedBlastsTable(sender As Object, e As EventArgs) Handles btn_view_blast_costs.Click

    Dim uniqueName = CreateUniqueTabName(My.Resources.UI_Strings.str_Blast_Costs)
    Dim tab = Me.SuperTabControl1.CreateTab(uniqueName, SuperTabControl1.Tabs.Count)
    Dim blastCosts = New ScenarioCostsSuperGrid()

    tab.AttachedControl.Controls.Add(blastCosts)

    blastCosts.Dock = DockStyle.Fill
    Me.SuperTabControl1.SelectedTab = tab

    blastCosts.CostModelAppliedToScenario = Me.myScenario.CostsApplied
    ' Keeps only cost items attached to a blast. As above, a null list or no matches gives an
    ' empty list.
    blastCosts.FilterFunction = Function(original_list As List(Of ScenarioCostItem)) As List(Of ScenarioCostItem)

                                  Dim filtered = original_list?.Where(Function(s) s.Blast IsNot Nothing)

                                  If filtered Is Nothing OrElse filtered.Count = 0 Then
                                    Return New List(Of ScenarioCostItem)
                                  Else
                                    Return filtered.ToList
                                  End If

                                End Function

    ' Blast is the first aggregate column, so products are grouped within each blast.
    blastCosts.AggregateColumns = New List(Of ColumnDescriptor)({
      New ColumnDescriptor(My.Resources.UI_Strings.str_Blast, "Blast"),
      New ColumnDescriptor(My.Resources.UI_Strings.str_Product, "Name"),
      New ColumnDescriptor(My.Resources.UI_Strings.str_Quantity, "Quantity"),
      New ColumnDescriptor(My.Resources.UI_Strings.str_Cost1, "Cost"),
      New ColumnDescriptor(My.Resources.UI_Strings.str_Total, "Total")
    })

    blastCosts.StromaGrid1.MainTitle = My.Resources.UI_Strings.str_Costs_Associated_with_Blasts
    blastCosts.StromaGrid1.PrimaryGrid.Title.Text = blastCosts.StromaGrid1.GetFullTitleWithShowDetails("BlastSummary")

    blastCosts.StromaGrid1.PrimaryGrid.Title.EnableMarkup = True
    blastCosts.StromaGrid1.PrimaryGrid.Title.RowHeight = 50
    blastCosts.StromaGrid1.PrimaryGrid.Header.Text = My.Resources.UI_Strings.str_This_grid_shows_the_costs_associated

    AddHandler blastCosts.StromaGrid1.TextRowMarkupLinkClick, AddressOf StromaGrid_TextRowMarkupLinkClick

  End Sub

  Private Sub OpenCostRingSetTable(sender As Object, e As EventArgs) Handles btn_ring_costs.Click

    Dim uniqueName = CreateUniqueTabName(My.Resources.UI_Strings.str_Ring_Costs)
    Dim tab = Me.SuperTabControl1.CreateTab(uniqueName, SuperTabControl1.Tabs.Count)
    Dim costRingSets = New ScenarioCostsSuperGrid()

    tab.AttachedControl.Controls.Add(costRingSets)

    costRingSets.Dock = DockStyle.Fill
    Me.SuperTabControl1.SelectedTab = tab

    costRingSets.CostModelAppliedToScenario = Me.myScenario.CostsApplied

    ' No filter is set, so every cost item is aggregated through ring set, ring, slot and hole
    ' down to a total.
    costRingSets.AggregateColumns = New List(Of ColumnDescriptor)({
      New ColumnDescriptor(My.Resources.UI_Strings.str_RingSet, "RingSet"),
      New ColumnDescriptor(My.Resources.UI_Strings.str_Ring, "Ring"),
      New ColumnDescriptor(My.Resources.UI_Strings.str_Slot, "Slot"),
      New ColumnDescriptor(My.Resources.UI_Strings.str_Hole, "Hole"),
      New ColumnDescriptor(My.Resources.UI_Strings.str_Total, "Total")
    })

    costRingSets.StromaGrid1.MainTitle = My.Resources.UI_Strings.str_Detailed_Ring_Costs
    costRingSets.StromaGrid1.PrimaryGrid.Title.Text = costRingSets.StromaGrid1.GetFullTitleWithShowDetails("RingList")
    costRingSets.StromaGrid1.PrimaryGrid.Title.EnableMarkup = True
    costRingSets.StromaGrid1.PrimaryGrid.Title.RowHeight = 50
    costRingSets.StromaGrid1.PrimaryGrid.Header.Text = My.Resources.UI_Strings.str_This_grid_shows_all_costs_applied_to

    ' This addhandler displays header rows when clicked
    AddHandler costRingSets.StromaGrid1.TextRowMarkupLinkClick, AddressOf StromaGrid_TextRowMarkupLinkClick

  End Sub

  Private Sub OpenCostTableFromRibbonPanel(sender As Object, e As EventArgs) Handles btn_custom_table.Click

    Dim uniqueName = CreateUniqueTabName(My.Resources.UI_Strings.str_Custom_Table)
    Dim tab = Me.SuperTabControl1.CreateTab(uniqueName, SuperTabControl1.Tabs.Count)
    ' Unlike the other tabs, the custom grid receives the whole scenario, and its title is
    ' configured on its inner CostedItemSuperGrid1.
    Dim customCostTable = New CustomScenarioCostSuperGrid()

    tab.AttachedControl.Controls.Add(customCostTable)

    customCostTable.Dock = DockStyle.Fill
    Me.SuperTabControl1.SelectedTab = tab
    customCostTable.Scenario = Me.myScenario

    customCostTable.CostedItemSuperGrid1.StromaGrid1.MainTitle = My.Resources.UI_Strings.str_Custom_Cost_Table
    customCostTable.CostedItemSuperGrid1.StromaGrid1.PrimaryGrid.Title.Text = customCostTable.CostedItemSuperGrid1.StromaGrid1.GetFullTitleWithShowDetails("CustomTable")
    customCostTable.CostedItemSuperGrid1.StromaGrid1.PrimaryGrid.Title.EnableMarkup = True
    customCostTable.CostedItemSuperGrid1.StromaGrid1.PrimaryGrid.Title.RowHeight = 50
    ' The header text tells the user how to choose columns, because this grid has no fixed
    ' AggregateColumns.
    customCostTable.CostedItemSuperGrid1.StromaGrid1.PrimaryGrid.Header.Text = My.Resources.UI_Strings.str_Select_the_columns_to_display_by

    AddHandler customCostTable.CostedItemSuperGrid1.StromaGrid1.TextRowMarkupLinkClick, AddressOf StromaGrid_TextRowMarkupLinkClick

  End Sub

  Private Sub btn_open_cost_model_Click(sender As Object, e As EventArgs) Handles btn_open_cost_model.Click
    ' Same action as the explanation label's link below.
    OpenCostModelsTable()
  End Sub

  Private Sub lbl_explanation_MarkupLinkClick(sender As Object, e As EventArgs) Handles lbl_explanation.MarkupLinkClick
    OpenCostModelsTable()
  End Sub

  ''' <summary>
  ''' Handles links in every grid title created by this form. Senders other than a StromaGrid are
  ''' ignored.
  ''' </summary>
  Private Sub StromaGrid_TextRowMarkupLinkClick(sender As Object, e As DevComponents.DotNetBar.SuperGrid.GridTextRowMarkupLinkClickEventArgs)

    Dim stromaGrid = TryCast(sender, CalteNor.StromaGrid)
    If stromaGrid IsNot Nothing Then

      Select Case e.HRef
        ' The cost model link is matched on the str_costmodel resource value, so changing that
        ' resource string changes which HRef opens the cost model tab.
        Case My.Resources.UI_Strings.str_costmodel

          OpenCostModelsTable()

        ' These keys are the ones passed to GetFullTitleWithShowDetails when each grid was set up;
        ' an HRef outside this list and the case above does nothing.
        Case "CostModel",
             "AllCosts",
             "ConsumablesList",
             "BlastSummary",
             "RingList",
             "CustomTable"

          ' Clicking toggles the explanatory header, and the title is rebuilt from the same key so
          ' the link stays in place for the next click.
          stromaGrid.PrimaryGrid.Header.Visible = Not stromaGrid.PrimaryGrid.Header.Visible
          stromaGrid.PrimaryGrid.Title.Text = stromaGrid.GetFullTitleWithShowDetails(e.HRef)

          ' The header height is reset to 100 on each toggle, taller than the 50 used for title
          ' rows, so the longer explanatory text has room.
          stromaGrid.PrimaryGrid.Header.RowHeight = 100

      End Select

    End If

  End Sub

#End Region

  Private Sub CloseWindow(sender As Object, e As EventArgs) Handles btn_close_window.Click
    ' Close raises FormClosing, which runs ScenarioCostsForm_Closing.
    Me.Close()
  End Sub

  ''' <summary>
  ''' The EventArgs parameter is accepted for the FormClosing event through Visual Basic's relaxed
  ''' delegate conversion in AddHandler.
  ''' </summary>
  Private Sub ScenarioCostsForm_Closing(sender As Object, e As EventArgs)

    ' Cost caching stays on only while this window is open; it is turned off on the shared costs
    ' object as the form closes.
    Me.myScenario.CostsApplied.CacheCosts = False

  End Sub

#Region "Ribbon Bar2"

  Private Sub ShowWindowHelp(sender As Object, e As EventArgs) Handles btn_help.Click
    ' Opens the help topic for this window by its fixed topic ID.
    AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_SCENARIO_COSTS_WINDOW)

  End Sub

#End Region

#End Region

End Class
