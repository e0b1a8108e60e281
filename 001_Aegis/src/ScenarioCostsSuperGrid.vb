' Shows a scenario's cost items in a read-only, filterable and groupable SuperGrid, with a
' subtotal row under each group and a total in the footer. Setting CostModelAppliedToScenario,
' AggregateColumns or FilterFunction to a new value rebuilds the grid. SetupDatasource asks the
' ScenarioCosts for a grouped, filtered item list, SetupColumns rebuilds the columns from the
' column descriptors, and the list then becomes the data source. Grid events drive the rest:
' GetGroupId labels groups whose id is empty, FormatCostCell colours rows whose total is NaN,
' GetGroupDetailRows adds the subtotal rows, and DataFilteringComplete recomputes the footer. The
' column fields are shared state: each is Nothing when its column is not shown, and the handlers
' read column indexes from them.
Imports System.ComponentModel
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.SuperGrid
Imports calmeZo.Utilities
Imports Newtonsoft.Json
Imports calmeZo.Aegis.Base

Public Class ScenarioCostsSuperGrid

    ''' <summary>
    ''' Each column field is Nothing when SetupColumns leaves that column out, so the code that
    ''' reads ColumnIndex from one checks it for Nothing first.
    ''' </summary>
    Private BlastColumn As GridColumn
    Private RingSetColumn As GridColumn
    Private RingColumn As GridColumn
    Private SlotColumn As GridColumn
    Private HoleColumn As GridColumn
    Private ChargeColumn As GridColumn
    Private PrimingPointColumn As GridColumn
    Private GroupColumn As GridColumn
    Private CostRuleColumn As GridColumn
    Private CostColumn As GridColumn
    Private UnitColumn As GridColumn
    Private QuantityColumn As GridColumn
    Private TotalColumn As GridColumn
    ''' <summary>
    ''' Rebuilt from the applied model's currency symbol each time CostModelAppliedToScenario
    ''' changes. Until then it is Nothing, and RefreshFooter returns without touching the footer.
    ''' </summary>
    Private CurrencyFormatterUnsigned As CurrencyFormatter

    ''' <summary>The grid set up once: its filtering and footer totals (InitializeGrid), its look (GridConfig), the labels of empty groups and the colour of unpriced items.</summary>
    Public Sub New()
        InitializeComponent()
        InitializeGrid()
        GridConfig()
        AddHandler StromaGrid1.SuperGridControl1.GetGroupId, AddressOf GetGroupId
        AddHandler StromaGrid1.SuperGridControl1.GetCellStyle, AddressOf FormatCostCell
    End Sub

    ''' <summary>
    ''' Makes the grid read-only with column and row filtering, and hooks RefreshFooter to
    ''' DataFilteringComplete so the footer total follows each change of filter.
    ''' </summary>
    Private Sub InitializeGrid()
        With StromaGrid1.PrimaryGrid
            StromaGrid1.RetainEmptyEntries = True
            ' Columns come only from SetupColumns, never from the properties of the bound items.
            .AutoGenerateColumns = False
            .DefaultVisualStyles.CellStyles.Default.Padding.Left = 10
            .EnableColumnFiltering = True
            .EnableFiltering = True
            .EnableRowFiltering = True
            .ReadOnly = True
        End With

        AddHandler StromaGrid1.SuperGridControl1.DataFilteringComplete, AddressOf RefreshFooter
    End Sub

    ''' <summary>
    ''' Sets up appearance, columns, etc.
    ''' </summary>
    Private Sub SetupColumns()
        Dim grid As GridPanel = StromaGrid1.SuperGridControl1.PrimaryGrid

        '------------------
        ' Remove all columns
        '------------------
        BlastColumn = Nothing
        RingSetColumn = Nothing
        RingColumn = Nothing
        SlotColumn = Nothing
        HoleColumn = Nothing
        ChargeColumn = Nothing
        PrimingPointColumn = Nothing
        GroupColumn = Nothing
        CostRuleColumn = Nothing
        CostColumn = Nothing
        QuantityColumn = Nothing
        TotalColumn = Nothing
        UnitColumn = Nothing
        ' The fields and the grid columns are cleared before the rebuild because only the columns
        ' the descriptors ask for are created. A field left over from the last build would make
        ' the add and grouping steps treat a dropped column as present.
        grid.Columns.Clear()
        ' The group header added at the end spans display indexes of the old column set, so it
        ' must go as well.
        grid.ColumnHeader.GroupHeaders.Clear()

        ' Example: descriptors {BlastId, CostRate} hold a cost column but no
        ' AssociatedCostModelItemId. The descriptor is appended to the AggregateColumns list
        ' itself, so the Cost Rule column shows now and the descriptor stays for later rebuilds.
        If CostsColumns IsNot Nothing AndAlso CostsColumns.Count > 0 AndAlso
            CostsColumns.Where(Function(s) s.Property_Identifier = "CostRate" OrElse s.Property_Identifier = "CostModelRuleGroup" OrElse s.Property_Identifier = "Quantity").Count > 0 AndAlso
            CostsColumns.Where(Function(s) s.Property_Identifier = "AssociatedCostModelItemId").Count = 0 Then
            ' Add a cost model item column if the columns list holds cost columns and doesn't contain the model item column
            CostsColumns.Add(New ColumnDescriptor(My.Resources.UI_Strings.str_Cost_Model_Item, "AssociatedCostModelItemId"))
        End If

        '-------------------
        ' Create the columns
        '-------------------
        If CostsColumns Is Nothing OrElse CostsColumns.Where(Function(s) s.Property_Identifier = "BlastId").Count > 0 Then
            ' When CostsColumns is Nothing, every column is created. Otherwise a column exists
            ' only when some descriptor carries its property id, and this rule holds for each
            ' block below except Units.
            BlastColumn = New GridColumn(My.Resources.UI_Strings.str_Blast)
            BlastColumn.FilterAutoScan = True
            BlastColumn.DataPropertyName = "BlastId"
            BlastColumn.ResizeMode = ColumnResizeMode.MoveFollowingElements
        End If

        If CostsColumns Is Nothing OrElse CostsColumns.Where(Function(s) s.Property_Identifier = "RingSetId").Count > 0 Then
            RingSetColumn = New GridColumn(My.Resources.UI_Strings.str_Ring_Set2)
            RingSetColumn.FilterAutoScan = True
            RingSetColumn.DataPropertyName = "RingSetId"
            RingSetColumn.ResizeMode = ColumnResizeMode.MoveFollowingElements
        End If

        If CostsColumns Is Nothing OrElse CostsColumns.Where(Function(s) s.Property_Identifier = "RingId").Count > 0 Then
            RingColumn = New GridColumn(My.Resources.UI_Strings.str_Ring)
            RingColumn.FilterAutoScan = True
            RingColumn.DataPropertyName = "RingId"
            RingColumn.ResizeMode = ColumnResizeMode.MoveFollowingElements
        End If

        If CostsColumns Is Nothing OrElse CostsColumns.Where(Function(s) s.Property_Identifier = "SlotId").Count > 0 Then
            SlotColumn = New GridColumn(My.Resources.UI_Strings.str_Slot)
            SlotColumn.FilterAutoScan = True
            SlotColumn.DataPropertyName = "SlotId"
            SlotColumn.ResizeMode = ColumnResizeMode.MoveFollowingElements
        End If

        If CostsColumns Is Nothing OrElse CostsColumns.Where(Function(s) s.Property_Identifier = "HoleId").Count > 0 Then
            HoleColumn = New GridColumn(My.Resources.UI_Strings.str_Hole)
            HoleColumn.FilterAutoScan = True
            HoleColumn.DataPropertyName = "HoleId"
            HoleColumn.ResizeMode = ColumnResizeMode.MoveFollowingElements
        End If

        If CostsColumns Is Nothing OrElse CostsColumns.Where(Function(s) s.Property_Identifier = "ChargeId").Count > 0 Then
            ChargeColumn = New GridColumn(My.Resources.UI_Strings.str_Charge4)
            ChargeColumn.FilterAutoScan = True
            ChargeColumn.DataPropertyName = "ChargeId"
            ChargeColumn.ResizeMode = ColumnResizeMode.MoveFollowingElements
        End If

        If CostsColumns Is Nothing OrElse CostsColumns.Where(Function(s) s.Property_Identifier = "PrimingPointId").Count > 0 Then
            PrimingPointColumn = New GridColumn(My.Resources.UI_Strings.str_Priming_Point4)
            PrimingPointColumn.FilterAutoScan = True
            PrimingPointColumn.DataPropertyName = "PrimingPointId"
            PrimingPointColumn.ResizeMode = ColumnResizeMode.MoveFollowingElements
        End If

        If CostsColumns Is Nothing OrElse CostsColumns.Where(Function(s) s.Property_Identifier = "CostModelRuleGroup").Count > 0 Then
            GroupColumn = New GridColumn(My.Resources.UI_Strings.str_Group)
            GroupColumn.FilterAutoScan = True
            GroupColumn.DataPropertyName = "CostModelRuleGroup"
            GroupColumn.ResizeMode = ColumnResizeMode.MoveFollowingElements
        End If

        If CostsColumns Is Nothing OrElse CostsColumns.Where(Function(s) s.Property_Identifier = "AssociatedCostModelItemId").Count > 0 Then
            CostRuleColumn = New GridColumn(My.Resources.UI_Strings.str_Cost_Rule)
            CostRuleColumn.FilterAutoScan = True
            CostRuleColumn.DataPropertyName = "AssociatedCostModelItemId"
            CostRuleColumn.ResizeMode = ColumnResizeMode.MoveFollowingElements
        End If

        If CostsColumns Is Nothing OrElse CostsColumns.Where(Function(s) s.Property_Identifier = "Quantity").Count > 0 Then
            QuantityColumn = New GridColumn(My.Resources.UI_Strings.str_Quantity)
            QuantityColumn.DataPropertyName = "Quantity"
            QuantityColumn.ResizeMode = ColumnResizeMode.MoveFollowingElements
            QuantityColumn.EditorType = GetType(DevComponents.DotNetBar.SuperGrid.GridTextBoxXEditControl)
            QuantityColumn.CellStyles.Default.Alignment = Style.Alignment.MiddleRight
        End If

        If CostsColumns Is Nothing OrElse CostsColumns.Where(Function(s) s.Property_Identifier = "CostRate").Count > 0 Then
            CostColumn = New GridColumn(My.Resources.UI_Strings.str_Cost1)
            ' The header shows the currency symbol, or none while SelectedCost or its
            ' AppliedCostModel is not set.
            CostColumn.HeaderText = String.Format(My.Resources.UI_Strings.str_Cost, CurrencySymbolOrEmpty())
            CostColumn.DataPropertyName = "CostRate"
            CostColumn.ResizeMode = ColumnResizeMode.MoveFollowingElements
            CostColumn.EditorType = GetType(DevComponents.DotNetBar.SuperGrid.GridTextBoxXEditControl)
            CostColumn.CellStyles.Default.Alignment = Style.Alignment.MiddleRight
        End If

        ' Units has no descriptor of its own: it shows whenever Cost or Quantity shows, and reads
        ' CostUnitType.
        If CostColumn IsNot Nothing OrElse QuantityColumn IsNot Nothing Then
            UnitColumn = New GridColumn(My.Resources.UI_Strings.str_Units1)
            UnitColumn.ResizeMode = ColumnResizeMode.MoveFollowingElements
            UnitColumn.DataPropertyName = "CostUnitType"
        End If

        If CostsColumns Is Nothing OrElse CostsColumns.Where(Function(s) s.Property_Identifier = "TotalCostOfItem").Count > 0 Then
            TotalColumn = New GridColumn(My.Resources.UI_Strings.str_Total)
            ' Same as the Cost header: the symbol is shown only when SelectedCost and its
            ' AppliedCostModel are set.
            TotalColumn.HeaderText = String.Format(My.Resources.UI_Strings.str_Total1, CurrencySymbolOrEmpty())
            ' Only the Total column turns filtering off, so filters act on ids, groups, quantities
            ' and rates, while the footer sums the totals that remain.
            TotalColumn.EnableFiltering = Style.Tbool.False
            TotalColumn.DataPropertyName = "TotalCostOfItem"
            TotalColumn.ResizeMode = ColumnResizeMode.MoveFollowingElements
            TotalColumn.EditorType = GetType(DevComponents.DotNetBar.SuperGrid.GridTextBoxXEditControl)
            TotalColumn.CellStyles.Default.Alignment = Style.Alignment.MiddleRight
        End If

        '--------------------
        ' Add the columns
        '--------------------
        If BlastColumn IsNot Nothing Then
            ' The add order fixes each ColumnIndex: the six id columns first, then Group, Cost
            ' Rule, Quantity, Units, Cost and Total. This places Group through Cost side by side
            ' for the shared header built below.
            grid.Columns.Add(BlastColumn)
        End If
        If RingSetColumn IsNot Nothing Then
            grid.Columns.Add(RingSetColumn)
        End If
        If RingColumn IsNot Nothing Then
            grid.Columns.Add(RingColumn)
        End If
        If SlotColumn IsNot Nothing Then
            grid.Columns.Add(SlotColumn)
        End If
        If HoleColumn IsNot Nothing Then
            grid.Columns.Add(HoleColumn)
        End If
        If ChargeColumn IsNot Nothing Then
            grid.Columns.Add(ChargeColumn)
        End If
        If PrimingPointColumn IsNot Nothing Then
            grid.Columns.Add(PrimingPointColumn)
        End If
        If GroupColumn IsNot Nothing Then
            grid.Columns.Add(GroupColumn) 'Because grouping resets the column positions, we need to add the column we'll use for grouping early.
        End If
        If CostRuleColumn IsNot Nothing Then
            grid.Columns.Add(CostRuleColumn)
        End If
        If QuantityColumn IsNot Nothing Then
            grid.Columns.Add(QuantityColumn)
        End If
        If UnitColumn IsNot Nothing Then
            grid.Columns.Add(UnitColumn)
        End If
        If CostColumn IsNot Nothing Then
            grid.Columns.Add(CostColumn)
        End If
        If TotalColumn IsNot Nothing Then
            grid.Columns.Add(TotalColumn)
        End If

        ' Collects the indexes of the Group, Cost Rule, Quantity, Cost and Units columns that were
        ' created, to span them with one header.
        Dim colRowGroup As List(Of Integer) = New List(Of Integer)(New Integer() {})
        If GroupColumn IsNot Nothing Then
            colRowGroup.Add(GroupColumn.ColumnIndex)
        End If
        If CostRuleColumn IsNot Nothing Then
            colRowGroup.Add(CostRuleColumn.ColumnIndex)
        End If
        If QuantityColumn IsNot Nothing Then
            colRowGroup.Add(QuantityColumn.ColumnIndex)
        End If
        If CostColumn IsNot Nothing Then
            colRowGroup.Add(CostColumn.ColumnIndex)
        End If
        If UnitColumn IsNot Nothing Then
            colRowGroup.Add(UnitColumn.ColumnIndex)
        End If

        '-------------------
        ' Now we set up grouping
        '-------------------
        If colRowGroup.Count > 1 Then
            'Only set up groups if all the columns are next to each other
            If colRowGroup.Max() - colRowGroup.Min() = colRowGroup.Count - 1 Then
                ' Example: with CostsColumns Nothing, Blast to Priming Point take indexes 0 to 6
                ' and Group to Cost take 7 to 11. The check gives 11 − 7 = 4 = 5 − 1, so one
                ' header spans display indexes 7 to 11. With only Group among them the count is 1
                ' and no header is added.
                Dim chargeGroupHeader = New ColumnGroupHeader With {.Name = My.Resources.UI_Strings.str_Cost_Model_Item, .HeaderText = My.Resources.UI_Strings.str_Cost_Model_Item, .StartDisplayIndex = colRowGroup.Min, .EndDisplayIndex = colRowGroup.Max}
                StromaGrid1.PrimaryGrid.ColumnHeader.GroupHeaders.Add(chargeGroupHeader)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Sets the grid's datasource, using the passed-in object.
    ''' </summary>
    Private Sub SetupDatasource()
        ' With no ScenarioCosts set, ScenarioCostList keeps its previous list (Nothing at first)
        ' and only the columns are rebuilt.
        If SelectedCost IsNot Nothing Then
            ' Starts as an empty list, so CreateGroupedFilteredList gets a list even when no
            ' descriptors are set.
            Dim columnIds As IEnumerable(Of String) = New List(Of String)
            If CostsColumns IsNot Nothing Then
                columnIds = CostsColumns.Select(Function(item) item.Property_Identifier)
            End If
            ' The filter goes through as it is and is Nothing until FilterFunction is set.
            ScenarioCostList = SelectedCost.CreateGroupedFilteredList(columnIds.ToList, filter)
        End If

        With StromaGrid1.PrimaryGrid
            ' The columns are rebuilt before the data source is assigned, so the items are bound
            ' through the new column set.
            SetupColumns()
            AddHandler StromaGrid1.SuperGridControl1.GetGroupDetailRows, AddressOf AddGroupDetailRows
            .DataSource = ScenarioCostList
        End With
    End Sub

    ''' <summary>
    ''' Here, we put in all the properties that affect the grid as a whole.
    ''' </summary>
    Private Sub GridConfig()
        ' Only look and feel is set here: colours, horizontal grid lines, the group-by row, the
        ' footer and title styles, and selection by cell.
        With StromaGrid1.SuperGridControl1
            Dim headerBackground = New DevComponents.DotNetBar.SuperGrid.Style.Background With {.Color1 = SystemColors.GradientInactiveCaption}
            Dim rowBackground = New DevComponents.DotNetBar.SuperGrid.Style.Background With {.Color1 = Color.Gainsboro}
            Dim titleBackground = New DevComponents.DotNetBar.SuperGrid.Style.Background With {.Color1 = SystemColors.GradientActiveCaption}
            Dim footerBackground = New DevComponents.DotNetBar.SuperGrid.Style.Background With {.Color1 = SystemColors.ControlLight}
            .FilterExprColors.SysFunction = Color.DarkRed

            .PrimaryGrid.Filter.ShowPanelFilterExpr = True
            .PrimaryGrid.FocusCuesEnabled = False
            .PrimaryGrid.GridLines = GridLines.Horizontal
            .PrimaryGrid.ShowRowHeaders = False
            .PrimaryGrid.ShowTreeButtons = True

            .DefaultVisualStyles.TitleStyles.Default.Background = titleBackground
            .DefaultVisualStyles.TitleStyles.Default.TextColor = Color.Black

            .DefaultVisualStyles.ColumnHeaderStyles.Default.Background = headerBackground
            .DefaultVisualStyles.ColumnHeaderStyles.Default.TextColor = Color.Black

            ' The group-by row lets the user group by a column, and that grouping is what
            ' GetGroupId and AddGroupDetailRows react to.
            .PrimaryGrid.GroupByRow.Visible = True
            .PrimaryGrid.Header.Visible = False
            .DefaultVisualStyles.HeaderStyles.Default.Background = rowBackground
            .DefaultVisualStyles.HeaderStyles.Default.Image = My.Resources.info_32x32
            .DefaultVisualStyles.HeaderStyles.Default.TextColor = Color.Black

            .PrimaryGrid.DefaultVisualStyles.FooterStyles.Default.Background = footerBackground
            .PrimaryGrid.DefaultVisualStyles.FooterStyles.Default.TextColor = SystemColors.ActiveCaptionText
            .PrimaryGrid.DefaultVisualStyles.FooterStyles.Default.AllowWrap = Style.Tbool.True
            .PrimaryGrid.DefaultVisualStyles.FooterStyles.Default.ImagePadding.All = 15
            .PrimaryGrid.DefaultVisualStyles.FooterStyles.Default.Background.Color1 = Color.White
            .PrimaryGrid.DefaultVisualStyles.FooterStyles.Default.Padding.All = 15
            ' RefreshFooter writes formatted text into the footer, and markup must be on for that
            ' text to render as markup.
            .PrimaryGrid.Footer.EnableMarkup = True
            .PrimaryGrid.UseAlternateRowStyle = True
            .PrimaryGrid.SelectionGranularity = SelectionGranularity.Cell
            .PrimaryGrid.ShowRowHeaders = False
            .PrimaryGrid.ActiveRowIndicatorStyle = ActiveRowIndicatorStyle.Highlight
            .PrimaryGrid.Title.EnableMarkup = True
            .PrimaryGrid.DefaultVisualStyles.RowStyles.Default.RowHeaderStyle.Background = rowBackground

            .DefaultVisualStyles.RowStyles.Default.RowHeaderStyle.DirtyMarkerBackground.Color1 = Color.DarkCyan
            .DefaultVisualStyles.RowStyles.Default.RowHeaderStyle.ActiveRowBackground.Color1 = Color.LightBlue
            .DefaultVisualStyles.RowStyles.Selected.RowHeaderStyle.Background.Color1 = Color.LightBlue
            .DefaultVisualStyles.RowStyles.Selected.RowHeaderStyle.ActiveRowBackground.Color1 = Color.LightBlue

            .PrimaryGrid.DefaultVisualStyles.HeaderStyles.Default.Font = New Font(System.Drawing.SystemFonts.MessageBoxFont.FontFamily, 8)
        End With
    End Sub


    ''' <summary>
    ''' Sets each column's width to its maximum cell width over the displayed rows. Entries that are
    ''' not GridColumns are skipped.
    ''' </summary>
    Private Sub AutosizeColumns(sender As Object, e As EventArgs)
        For Each item As Object In StromaGrid1.PrimaryGrid.Columns
            Dim c As GridColumn = TryCast(item, GridColumn)
            If c Is Nothing Then Continue For
            c.Width = c.GetMaximumCellSize(RowScope.DisplayedRows, True).Width
        Next
    End Sub

    ''' <summary>
    ''' When the grid groups by one of the id columns or by the rule group and an item's value is
    ''' Nothing or "", the group gets a readable label from the resources in place of a blank id.
    ''' For example, items with no HoleId gather under the "not in hole" label. Every other case
    ''' keeps the GroupId the grid supplied.
    ''' </summary>
    Private Sub GetGroupId(sender As Object, e As GridGetGroupIdEventArgs)
        Dim gridRow As GridRow = TryCast(e.GridItem, GridRow)
        ' Rows not bound to a ScenarioCostItem, such as the subtotal rows, are left to the grid.
        If gridRow Is Nothing Then Return
        Dim cost = TryCast(gridRow.DataItem, ScenarioCostItem)
        If cost Is Nothing Then Return

        If e.GridColumn.DataPropertyName = "BlastId" AndAlso String.IsNullOrEmpty(cost.BlastId) Then
            e.GroupId = My.Resources.UI_Strings.str_Not_in_Blast
        ElseIf e.GridColumn.DataPropertyName = "ChargeId" AndAlso String.IsNullOrEmpty(cost.ChargeId) Then
            e.GroupId = My.Resources.UI_Strings.str_Not_in_Charge
        ElseIf e.GridColumn.DataPropertyName = "HoleId" AndAlso String.IsNullOrEmpty(cost.HoleId) Then
            e.GroupId = My.Resources.UI_Strings.str_Not_in_Hole
        ElseIf e.GridColumn.DataPropertyName = "CostModelRuleGroup" AndAlso String.IsNullOrEmpty(cost.CostModelRuleGroup) Then
            e.GroupId = My.Resources.UI_Strings.str_No_Group
        ElseIf e.GridColumn.DataPropertyName = "PrimingPointId" AndAlso String.IsNullOrEmpty(cost.PrimingPointId) Then
            e.GroupId = My.Resources.UI_Strings.str_Not_in_Priming_Point
        ElseIf e.GridColumn.DataPropertyName = "RingId" AndAlso String.IsNullOrEmpty(cost.RingId) Then
            e.GroupId = My.Resources.UI_Strings.str_Not_in_Ring
        ElseIf e.GridColumn.DataPropertyName = "RingSetId" AndAlso String.IsNullOrEmpty(cost.RingSetId) Then
            e.GroupId = My.Resources.UI_Strings.str_Not_in_Ringset
        ElseIf e.GridColumn.DataPropertyName = "SlotId" AndAlso String.IsNullOrEmpty(cost.SlotId) Then
            e.GroupId = My.Resources.UI_Strings.str_Not_in_Slot
        End If
    End Sub

    ''' <summary>
    ''' Only the ReadOnly and ReadOnlyMouseOver styles are changed. For a data row, a NaN
    ''' TotalCostOfItem selects StromaGrid's error colour for the row index, and any other total
    ''' selects its standard alternating colour.
    ''' </summary>
    Private Sub FormatCostCell(sender As Object, e As GridGetCellStyleEventArgs)
        If e.GridCell Is Nothing Then Return
        If e.StyleType <> Style.StyleType.ReadOnly AndAlso e.StyleType <> Style.StyleType.ReadOnlyMouseOver Then
            Return
        Else
            Dim gridRow = e.GridCell.GridRow
            If gridRow Is Nothing Then
                Return
            End If

            Dim cost_item As ScenarioCostItem = TryCast(gridRow.DataItem, ScenarioCostItem)

            ' Subtotal rows fail both tests: they are detail rows and have no ScenarioCostItem.
            ' They keep the light blue that AddGroupDetailRows gives them.
            If Not cost_item Is Nothing AndAlso Not gridRow.IsDetailRow Then
                'Set the background color
                Dim backColor = CalteNor.StromaGrid.GetRowErrorColor(gridRow.Index, True)
                Dim originalColor As Color = CalteNor.StromaGrid.GetRowStandardAlternatingColor(gridRow.Index, True)
                e.Style.Background.Color1 = If(Double.IsNaN(cost_item.TotalCostOfItem), backColor, originalColor)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Sums the Total cells of the rows left after filtering and counts those rows, then writes the
    ''' count and the total, formatted without a symbol, into the footer. When any item in the
    ''' scenario has a NaN total, the footer also gets an error image, a taller row and the error
    ''' text.
    ''' </summary>
    Private Sub RefreshFooter(sender As Object, e As EventArgs)
        ' With no Total column or no formatter there is nothing to sum or format, so the footer
        ' keeps its previous text.
        If TotalColumn Is Nothing OrElse CurrencyFormatterUnsigned Is Nothing Then Return
        Dim column_index As Integer = TotalColumn.ColumnIndex

        StromaGrid1.PrimaryGrid.Footer.Visible = True 'For some reason this randomly gets turned off, so make sure it stays on.

        Dim totalCost As Double = 0
        Dim rowCount As Integer = 0

        ' Iterate across filtered rows
        For Each flatRow As Object In StromaGrid1.PrimaryGrid.FlatRows
            Dim row As GridRow = TryCast(flatRow, GridRow)
            ' Group elements are not GridRows and drop out here, along with rows removed by a
            ' filter.
            If row Is Nothing OrElse row.IsRowFilteredOut Then Continue For

            ' Subtotal rows are detail rows and are skipped, so no amount is counted twice.
            ' Example: visible totals of 10, 20 and 5.5 give a totalCost of 35.5 and a rowCount of
            ' 3.
            If row.IsDetailRow = False Then
                totalCost = totalCost + CDbl(row.Cells(column_index).Value)
                rowCount = rowCount + 1
            End If

        Next

        ' Checks every item in the scenario, filtered out or not, so the error text can show even
        ' when no visible row has a NaN total. A visible NaN row also turns totalCost into NaN.
        Dim hasErrors As Boolean = CostModelAppliedToScenario.AllCosts.Where(Function(c) Double.IsNaN(c.TotalCostOfItem)).ElementAtOrDefault(0) IsNot Nothing

        ' The bold copy of the font below needs a base font, so a 10-point message-box font is set
        ' once when none exists.
        If StromaGrid1.SuperGridControl1.PrimaryGrid.DefaultVisualStyles.FooterStyles.Default.Font Is Nothing Then
            StromaGrid1.SuperGridControl1.PrimaryGrid.DefaultVisualStyles.FooterStyles.Default.Font = New Font(System.Drawing.SystemFonts.MessageBoxFont.FontFamily, 10)
        End If

        Dim siz As Size
        ' The bold row-count text is measured so that its width, plus 20 pixels, can go into the
        ' footer format. The temporary font is disposed right after.
        Using boldFont As New Font(StromaGrid1.SuperGridControl1.PrimaryGrid.DefaultVisualStyles.FooterStyles.Default.Font, FontStyle.Bold)
            siz = TextRenderer.MeasureText(String.Format(My.Resources.UI_Strings.str_Rows1, rowCount.ToString), boldFont)
        End Using
        Dim rowLostWidth As Integer = siz.Width

        Dim cmSymbol As String = CurrencySymbolOrEmpty()
        ' The footer is 125 pixels high when there are errors, to make room for the 48-pixel error
        ' image and the message, and 50 pixels otherwise.
        StromaGrid1.SuperGridControl1.PrimaryGrid.Footer.RowHeight = If(hasErrors, 125, 50)
        StromaGrid1.SuperGridControl1.PrimaryGrid.DefaultVisualStyles.FooterStyles.Default.Image = If(hasErrors, My.Resources.error_red_48x48, Nothing)
        CType(StromaGrid1.PrimaryGrid.Footer, GridTextRow).Text = String.Format(My.Resources.UI_Strings.str_div_align_center_span_width_Rows_span3, rowCount.ToString, CurrencyFormatterUnsigned.FormatWithoutSymbol(totalCost), rowLostWidth + 20, cmSymbol)
        ' With errors, the normal footer text is put inside the error format, so the count and
        ' total still show beneath the warning.
        If hasErrors Then CType(StromaGrid1.PrimaryGrid.Footer, GridTextRow).Text = String.Format(My.Resources.UI_Strings.str_div_align_center_The_total_cost_could, CType(StromaGrid1.PrimaryGrid.Footer, GridTextRow).Text)
    End Sub

    ''' <summary>
    ''' The list last built by SetupDatasource and assigned as the data source. It stays unchanged
    ''' while no ScenarioCosts is set.
    ''' </summary>
    Private ScenarioCostList As List(Of ScenarioCostItem)
    ''' <summary>
    ''' For each group that has rows, adds one subtotal row after them. The row has a cell for every
    ''' column, only its Total cell holds a value, and it is shaded light blue from the grouped
    ''' column to the right. Nothing is added when no Total column exists.
    ''' </summary>
    Private Sub AddGroupDetailRows(sender As Object, e As GridGetGroupDetailRowsEventArgs)
        If TotalColumn IsNot Nothing Then
            Dim grid As GridPanel = StromaGrid1.PrimaryGrid
            If grid.GroupColumns IsNot Nothing AndAlso e.GridGroup.Rows.Count > 0 Then
                Dim group_index As Integer = e.GridGroup.Column.ColumnIndex
                Dim value_cell_index As Integer = TotalColumn.ColumnIndex
                Dim detailRows As New List(Of GridRow)
                Dim colData = New List(Of Object)
                ' The Total cell starts as a Double, 0.0, and every other cell starts as Nothing,
                ' so those cells show blank.
                For c As Integer = 0 To grid.Columns.Count - 1
                    If c = value_cell_index Then
                        colData.Add(0.0)
                    Else
                        colData.Add(Nothing)
                    End If
                Next
                Dim groupFooterRow = New GridRow(colData)
                groupFooterRow.CellStyles.Default.Font = SystemFonts.CaptionFont
                ' Shading starts at the grouped column's index, so the columns to its left stay
                ' unshaded.
                For c As Integer = group_index To grid.Columns.Count - 1
                    Dim cell As GridCell = groupFooterRow.Cells(c)
                    If cell Is Nothing Then Continue For
                    If (QuantityColumn IsNot Nothing AndAlso cell.ColumnIndex = QuantityColumn.ColumnIndex) OrElse
                        (CostColumn IsNot Nothing AndAlso CostColumn.ColumnIndex = cell.ColumnIndex) Then
                        cell.EditorType = GetType(GridDoubleInputEditControl)
                    End If
                    cell.CellStyles.Default.Background.Color1 = Color.LightBlue
                Next

                ' The subtotal is computed with showDetailRows False, so it adds this group's own
                ' data rows plus the subtotal rows of any nested groups.
                groupFooterRow.Cells(value_cell_index).Value = GetSubtotalForGroup(e.GridGroup, False, value_cell_index)
                groupFooterRow.Cells(value_cell_index).AllowEdit = False
                detailRows.Add(groupFooterRow)

                e.PostDetailRows = detailRows
            End If
        End If

    End Sub

    ''' <summary>
    ''' With showDetailRows False, it sums the data rows and, for each nested group, recurses with
    ''' True. That recursion sums only the rows marked IsDetailRow, so each nested group counts
    ''' once, through its subtotal row. Example: an outer group holding subgroups whose subtotal
    ''' rows read 25 and 5 totals 30.
    ''' </summary>
    Private Function GetSubtotalForGroup(group As GridGroup, showDetailRows As Boolean, value_cell_index As Integer) As Double
        Dim total_value = 0.0
        For Each row_element As GridElement In group.Rows
            If TypeOf row_element Is GridGroup AndAlso showDetailRows = False Then
                total_value = total_value + GetSubtotalForGroup(CType(row_element, GridGroup), True, value_cell_index)
                Continue For
            End If

            Dim row As GridRow = TryCast(row_element, GridRow)
            ' Hidden rows, filtered-out rows and rows of the other kind are skipped, so subtotals
            ' follow the current filter.
            If row Is Nothing OrElse Not row.Visible OrElse row.IsRowFilteredOut OrElse row.IsDetailRow <> showDetailRows Then
                Continue For
            End If

            ' Only Double values are added, so empty cells add nothing. A NaN Double makes the
            ' subtotal NaN.
            If TypeOf row.Cells(value_cell_index).Value Is Double Then
                total_value = total_value + CDbl(row.Cells(value_cell_index).Value)
            End If
        Next

        Return total_value
    End Function

    ''' <summary>
    ''' The backing field of CostModelAppliedToScenario. While it is Nothing there is no data to
    ''' load and no currency symbol.
    ''' </summary>
    Private SelectedCost As ScenarioCosts

    ''' <summary>
    ''' The applied cost model's currency symbol, or an empty string while SelectedCost or its
    ''' AppliedCostModel is not set.
    ''' </summary>
    Private Function CurrencySymbolOrEmpty() As String
        Return If(SelectedCost Is Nothing OrElse SelectedCost.AppliedCostModel Is Nothing, String.Empty, SelectedCost.AppliedCostModel.CurrencySymbol)
    End Function

    Public Property CostModelAppliedToScenario As ScenarioCosts
        Get
            Return SelectedCost
        End Get
        Set(ByVal value As ScenarioCosts)
            ' Setting the same instance again does not rebuild anything. To show changed contents,
            ' a different instance must be assigned.
            If value Is SelectedCost Then
                Return
            Else
                SelectedCost = value
                ' The formatter is rebuilt before the grid so RefreshFooter uses the new model's
                ' symbol. With Nothing, or with no applied model, it gets an empty symbol and is
                ' not left Nothing.
                CurrencyFormatterUnsigned = New CurrencyFormatter(If(value?.AppliedCostModel?.CurrencySymbol, String.Empty))
                SetupDatasource()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The column descriptors for the grid; Nothing shows every column. SetupColumns may append an
    ''' AssociatedCostModelItemId descriptor to this same list.
    ''' </summary>
    Private CostsColumns As List(Of ColumnDescriptor)
    Public Property AggregateColumns As List(Of ColumnDescriptor)
        Get
            Return CostsColumns
        End Get
        Set(value As List(Of ColumnDescriptor))
            ' Setting the same list instance again does not rebuild, even if its contents have
            ' changed.
            If value Is CostsColumns Then Return
            CostsColumns = value
            SetupDatasource()
        End Set
    End Property

    ''' <summary>
    ''' Applied by CreateGroupedFilteredList to the scenario's items on each rebuild. It may be
    ''' Nothing.
    ''' </summary>
    Private filter As Func(Of List(Of ScenarioCostItem), List(Of ScenarioCostItem))
    Public Property FilterFunction As Func(Of List(Of ScenarioCostItem), List(Of ScenarioCostItem))
        Get
            Return filter
        End Get
        Set(value As Func(Of List(Of ScenarioCostItem), List(Of ScenarioCostItem)))
            ' Rebuilds only when a different delegate instance is assigned.
            If value IsNot filter Then
                filter = value
                SetupDatasource()
            End If
        End Set
    End Property

End Class
