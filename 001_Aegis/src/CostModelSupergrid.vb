' Shows a list of CostRule items in an editable, groupable SuperGrid hosted inside StromaGrid1,
' and flags rules whose names are empty or duplicated. SetDataSource must run first. It rebuilds
' the columns and binds the list. When the list is a BindingList(Of CostRule), it also subscribes
' to ListChanged, so every change re-runs the name validation over the grid rows. The grouping and
' cell-style callbacks read each row's CostRule to choose group keys and product icons. The title
' link toggles the description header, and UpdateGridTitle rewrites the title markup to match;
' RowStyle sets the visual defaults, including the initially hidden header that this toggle starts
' from.
Imports System.ComponentModel
Imports DevComponents.DotNetBar.SuperGrid
Imports DevComponents.DotNetBar.SuperGrid.Primitives
Imports UUBase.Common.Math.Units

Public Class CostModelSupergrid
    ''' <summary>
    ''' List bound in SetDataSource; it is Nothing when the data source is not a BindingList(Of
    ''' CostRule), and then no name validation runs.
    ''' </summary>
    Private _rules As BindingList(Of CostRule)
    Private _cost_model As CostModel
    ''' <summary>
    ''' Value column built in SetDataSource and exposed through CostColumn; each SetDataSource call
    ''' replaces it.
    ''' </summary>
    Private _col As GridColumn
    ''' <summary>
    ''' Bold heading text that UpdateGridTitle places ahead of the details link.
    ''' </summary>
    Private _CostModel_title As String

    ''' <summary>
    ''' Marks each newly added GridRow dirty so its row header shows the dirty marker colour set in
    ''' RowStyle. Only Add notifications are handled; removals, moves, resets and added items that
    ''' are not GridRow are ignored.
    ''' </summary>
    Private Sub OnRowsCollectionChangedHandler(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)

        If Not e.NewItems Is Nothing Then
            If e.Action = System.Collections.Specialized.NotifyCollectionChangedAction.Add Then
                Dim r As GridRow
                For Each g As Object In e.NewItems
                    r = TryCast(g, GridRow)
                    If Not r Is Nothing Then
                        r.RowDirty = True

                    End If
                Next
            End If

        End If
    End Sub
    Private Sub Grid_Enter(sender As Object, e As EventArgs)
        ' Hooks the row-collection handler so that rows added from now on are marked dirty.
        AddHandler Grid.Rows.CollectionChanged, AddressOf Me.OnRowsCollectionChangedHandler
    End Sub
    Private Sub Grid_VisibleChanged(sender As Object, e As EventArgs)

        'reset column width
        Dim col As GridColumn
        ' Sizes every column to its widest currently displayed cell, so widths follow the rows in
        ' view each time visibility changes rather than every row in the list.
        For Each obj As Object In SuperGridControl1.PrimaryGrid.Columns
            col = TryCast(obj, GridColumn)
            If col IsNot Nothing Then
                col.Width = col.GetMaximumCellSize(RowScope.Displayed, True).Width
            End If
        Next

    End Sub
    ''' <summary>
    ''' Supplies group keys when the user groups by a column. Rules with no Group or no Comments are
    ''' gathered under one localized heading instead of a null key, and CostUnit groups by the name
    ''' from Cost.getName rather than the raw value. For any other column, or a non-null Group or
    ''' Comments, GroupId is left as the grid provided it.
    ''' </summary>
    Private Sub Grid_GetGroupID(sender As Object, e As GridGetGroupIdEventArgs)
        Dim gr As GridRow
        Dim cr As CostRule

        gr = TryCast(e.GridItem, GridRow)
        If gr IsNot Nothing Then

            cr = TryCast(gr.DataItem, CostRule)

            If cr IsNot Nothing Then
                If e.GridColumn.DataPropertyName = "Group" Then
                    If cr.Group Is Nothing Then
                        e.GroupId = My.Resources.UI_Strings.str_No_Group
                    End If

                ElseIf e.GridColumn.DataPropertyName = "Comments" Then
                    If cr.Comments Is Nothing Then
                        e.GroupId = My.Resources.UI_Strings.str_No_Comments
                        Return
                    End If
                ElseIf e.GridColumn.DataPropertyName = "CostUnit" Then
                    e.GroupId = Cost.getName(cr.CostUnit)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Adds a product icon only to cells in the Group column, chosen from the row's
    ''' CostRule.Product. Rows whose DataItem is not a CostRule return before the image is touched,
    ''' leaving the style unchanged.
    ''' </summary>
    Private Sub Grid_GetCellStyle(sender As Object, e As GridGetCellStyleEventArgs)
        Dim gr As GridRow
        Dim gc As GridColumn
        Dim cr As CostRule
        Dim prod_type As CostRule.ProductType

        'set product image for group col
        If Not e.GridCell Is Nothing Then
            gr = e.GridCell.GridRow
            If Not gr Is Nothing Then
                gc = e.GridCell.GridColumn
                If Not gc Is Nothing Then
                    If gc.DataPropertyName = "Group" Then
                        cr = TryCast(gr.DataItem, CostRule)
                        If Not cr Is Nothing Then
                            prod_type = cr.Product
                        Else
                            Return
                        End If

                        Select Case prod_type
                            Case CostRule.ProductType.Primer
                                e.Style.Image = My.Resources.primer_small_16x16
                            Case CostRule.ProductType.Explosive
                                e.Style.Image = My.Resources.explosive_small_16x16
                            Case CostRule.ProductType.Detonator
                                e.Style.Image = My.Resources.detonator_small_16x16
                            ' Other product types get a blank image of the same size, which keeps
                            ' their Group text aligned with rows that show an icon.
                            Case Else
                                e.Style.Image = My.Resources.blank_16x16
                        End Select

                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Top-level panel of the SuperGridControl inside StromaGrid1; most members of this class
    ''' configure or read it.
    ''' </summary>
    ReadOnly Property Grid As GridPanel
        Get
            Return StromaGrid1.SuperGridControl1.PrimaryGrid
        End Get
    End Property
    ReadOnly Property SuperGridControl1 As SuperGridControl
        Get
            Return StromaGrid1.SuperGridControl1
        End Get
    End Property
    ''' <summary>
    ''' Value column from the last SetDataSource call; Nothing before the first call.
    ''' </summary>
    ReadOnly Property CostColumn As GridColumn
        Get
            Return _col
        End Get
    End Property
    ''' <summary>
    ''' Toggles the description header first and then rewrites the title, so the link text names the
    ''' action now available; reversing these steps would show the wrong link.
    ''' </summary>
    Private Sub Title_LinkClick(sender As Object, e As GridTextRowMarkupLinkClickEventArgs)
        'only the details row has expand/collapse
        Grid.Header.Visible = Not Grid.Header.Visible
        UpdateGridTitle()
    End Sub
    ''' <summary>
    ''' Rebuilds the title markup from _CostModel_title plus one of two link strings: the
    ''' hide-details link while the header is visible, the more-details link otherwise. The Font and
    ''' B tags render only because RowStyle sets EnableMarkup on the title row.
    ''' </summary>
    Private Sub UpdateGridTitle()

        If Grid.Header.Visible = True Then
            CType(Grid.Title, GridTextRow).Text = "<Font Size=""12"" Color=""DimGray""><B>" & _CostModel_title & "</B></Font>" & vbNewLine & My.Resources.UI_Strings.str_href_hide_details_div

        Else
            CType(Grid.Title, GridTextRow).Text = "<Font Size=""12"" Color=""DimGray""><B>" & _CostModel_title & "</B></Font>" & vbNewLine & My.Resources.UI_Strings.str_href_more_details_div
        End If
    End Sub
    ''' <summary>
    ''' Revalidates every top-level GridRow after any change to the bound list, not only the changed
    ''' item. A rule counts as duplicate when CompareCostRules matches it to more than one list
    ''' entry, itself included. With two matching rules, Count is 2 for each, so both rows are
    ''' flagged, while a lone rule gives 1. Elements that are not GridRow, and rows without a
    ''' CostRule, are skipped.
    ''' </summary>
    Private Sub OnDataSourceCollectionChangedHandler(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim isDuplicate As Boolean
        Dim hasNoName As Boolean
        Dim rowErrorColor As Color
        If Not _rules Is Nothing Then
            Dim gr As GridRow
            For Each item As GridElement In SuperGridControl1.PrimaryGrid.Rows

                gr = TryCast(item, GridRow)
                If Not gr Is Nothing Then
                    Dim r As CostRule = TryCast(gr.DataItem, CostRule)
                    If Not r Is Nothing Then
                        Dim comp As New CompareCostRules
                        isDuplicate = _rules.Where(Function(x) comp.Equals(r, x)).Count > 1
                        hasNoName = String.IsNullOrWhiteSpace(r.Name)
                        ' InfoText is cleared first so a row whose problem was corrected loses its
                        ' message; when a name is both empty and duplicated, the empty-name
                        ' message is written last and wins.
                        gr.InfoText = String.Empty
                        If isDuplicate Then gr.InfoText = My.Resources.UI_Strings.str_The_cost_rule_must_have_unique_name
                        If hasNoName Then gr.InfoText = My.Resources.UI_Strings.str_The_cost_rule_must_not_have_an_empty
                        ' The red row-header image appears when either check fails and is removed
                        ' otherwise.
                        gr.RowStyles.Default.RowHeaderStyle.InfoRowImage = If((isDuplicate Or hasNoName), My.Resources.error_red_small_16x16, Nothing)

                        ' Only the Name cell is recoloured. The error colour comes from
                        ' CalteNor.StromaGrid.GetRowErrorColor for this row index. A new Color
                        ' equals Color.Empty, which clears the override so the cell falls back to
                        ' its normal style.
                        For Each gc As GridCell In gr.Cells
                            If Not gc Is Nothing Then
                                If StrComp(gc.GridColumn.DataPropertyName, "Name") = 0 Then
                                    rowErrorColor = CalteNor.StromaGrid.GetRowErrorColor(gr.RowIndex, True)
                                    If isDuplicate OrElse hasNoName Then
                                        gc.CellStyles.Default.Background.Color1 = rowErrorColor
                                    Else
                                        gc.CellStyles.Default.Background.Color1 = New Color
                                    End If
                                End If
                            End If
                        Next
                    End If
                End If

            Next
        End If


    End Sub

    ''' <summary>
    ''' Rebinds the grid to a new data source. Columns, group columns and group headers are cleared
    ''' first so repeated calls do not stack duplicates, and AutoGenerateColumns is off so only the
    ''' seven columns defined below appear.
    ''' </summary>
    Public Sub SetDataSource(ByVal datasource As Object, ByVal cost_model As CostModel)
        _cost_model = cost_model

        Grid.Columns.Clear()
        Grid.GroupColumns.Clear()
        Grid.ColumnHeader.GroupHeaders.Clear()

        Grid.DataSource = datasource
        Grid.EnsureVisibleAfterGrouping = True
        Grid.EnableFiltering = True
        Grid.EnableColumnFiltering = True
        Grid.AutoGenerateColumns = False
        CType(Grid.Title, GridTextRow).RowHeight = 50
        Grid.DefaultRowHeight = 25

        ' Columns are added in display order Group, Name, Value, Per, Comments, Updated, Created,
        ' giving indices 0 to 6; the column group header below relies on this order.
        Grid.Columns.Add(New GridColumn(My.Resources.UI_Strings.str_Group) With {.EditorType = GetType(GridTextBoxXEditControl), .HeaderText = My.Resources.UI_Strings.str_Group, .DataPropertyName = "Group", .ResizeMode = ColumnResizeMode.AutoSizeAllCells})

        Grid.Columns.Add(New GridColumn(My.Resources.UI_Strings.str_Name1) With {.EditorType = GetType(GridTextBoxXEditControl), .HeaderText = My.Resources.UI_Strings.str_Name1, .DataPropertyName = "Name", .ResizeMode = ColumnResizeMode.AutoSizeAllCells})
        'add at end
        _col = New GridColumn(My.Resources.UI_Strings.str_Value) With {.HeaderText = String.Format(My.Resources.UI_Strings.str_Value2, cost_model.CurrencySymbol), .DataPropertyName = CostRule.PI_COST_VALUE, .EditorType = GetType(GridDoubleInputEditControl), .ResizeMode = ColumnResizeMode.AutoSizeAllCells}
        ' Right-aligns the Value column, whose header already carries cost_model.CurrencySymbol
        ' through the str_Value2 format, so cost_model must not be Nothing when this method is
        ' called.
        _col.CellStyles.Default.Alignment = Style.Alignment.MiddleRight

        Grid.Columns.Add(_col)
        Grid.Columns.Add(New GridColumn(My.Resources.UI_Strings.str_Per) With {.HeaderText = My.Resources.UI_Strings.str_Per, .DataPropertyName = "CostUnit", .EditorType = GetType(GridDropDownComboBoxSmallCostUnitChoices), .ResizeMode = ColumnResizeMode.AutoSizeAllCells})
        Grid.Columns.Add(New GridColumn(My.Resources.UI_Strings.str_Additional_Details) With {.HeaderText = My.Resources.UI_Strings.str_Comments, .DataPropertyName = "Comments", .ResizeMode = ColumnResizeMode.AutoSizeAllCells})
        Grid.Columns.Add(New GridColumn(My.Resources.UI_Strings.str_Date_Updated) With {.HeaderText = My.Resources.UI_Strings.str_Updated, .DataPropertyName = CostRule.PI_DATE_UPDATED, .ResizeMode = ColumnResizeMode.AutoSizeAllCells})
        Grid.Columns.Add(New GridColumn(My.Resources.UI_Strings.str_Date_Created) With {.HeaderText = My.Resources.UI_Strings.str_Created, .DataPropertyName = CostRule.PI_DATE_CREATED, .ResizeMode = ColumnResizeMode.AutoSizeAllCells})

        ' Spans display indices 2 and 3, the Value and Per columns, under a single Cost heading.
        Dim cg1 As New ColumnGroupHeader() With {
       .Name = My.Resources.UI_Strings.str_Cost1,
       .HeaderText = My.Resources.UI_Strings.str_Cost1,
       .StartDisplayIndex = 2,
       .EndDisplayIndex = 3
   }
        SuperGridControl1.PrimaryGrid.ColumnHeader.GroupHeaders.Add(cg1)

        ' Detaches validation from the previously bound list before replacing it, so edits to the
        ' old list no longer rewrite this grid's rows.
        If Not _rules Is Nothing Then
            RemoveHandler _rules.ListChanged, AddressOf OnDataSourceCollectionChangedHandler
        End If

        ' TryCast leaves _rules as Nothing for any other source type, and then no validation
        ' handler is attached.
        _rules = TryCast(datasource, BindingList(Of CostRule))
        If Not _rules Is Nothing Then
            AddHandler _rules.ListChanged, AddressOf OnDataSourceCollectionChangedHandler
        End If
    End Sub
    ''' <summary>
    ''' Applies the grid's visual defaults: backgrounds for title, column header, header and footer,
    ''' row-header highlight colours, and the filtering and grouping options.
    ''' </summary>
    Private Sub RowStyle()
        Dim col_header_bkg1 As Style.Background
        Dim col_header_bkg2 As Style.Background
        Dim summ_title_bkg As Style.Background
        Dim footer_bkg As Style.Background

        col_header_bkg1 = New Style.Background With {.Color1 = System.Drawing.SystemColors.GradientInactiveCaption}
        col_header_bkg2 = New Style.Background With {.Color1 = System.Drawing.Color.Gainsboro}
        summ_title_bkg = New Style.Background With {.Color1 = System.Drawing.SystemColors.GradientActiveCaption}
        footer_bkg = New Style.Background With {.Color1 = System.Drawing.SystemColors.ControlLight}
        StromaGrid1.SuperGridControl1.FilterExprColors.SysFunction = System.Drawing.Color.DarkRed

        Grid.Filter.ShowPanelFilterExpr = True
        'hybrid look
        Grid.FocusCuesEnabled = False
        Grid.GridLines = DevComponents.DotNetBar.SuperGrid.GridLines.Horizontal
        ' Row headers are switched off here and back on further down; the later assignment takes
        ' effect, and the validation image from OnDataSourceCollectionChangedHandler is drawn in
        ' those row headers.
        Grid.ShowRowHeaders = False
        Grid.ShowTreeButtons = True
        'changing grid title
        'http://catalog.grapecity.com/help/dnbwebhelp/gcdnbsupergrid_win_netframework/index.html?convert_grid_title.htm
        'http://catalog.grapecity.com/help/dnbwebhelp/gcdnbsupergrid_win_netframework/index.html?format_titles_and_headers.htm
        CType(StromaGrid1.SuperGridControl1.PrimaryGrid.Title, DevComponents.DotNetBar.SuperGrid.GridTextRow).Text = My.Resources.UI_Strings.str_div_align_center_Summary_of_Costs & vbNewLine
        StromaGrid1.SuperGridControl1.DefaultVisualStyles.TitleStyles.Default.Background = summ_title_bkg
        StromaGrid1.SuperGridControl1.DefaultVisualStyles.TitleStyles.Default.TextColor = System.Drawing.Color.Black
        StromaGrid1.SuperGridControl1.DefaultVisualStyles.ColumnHeaderStyles.Default.Background = col_header_bkg1
        StromaGrid1.SuperGridControl1.DefaultVisualStyles.ColumnHeaderStyles.Default.TextColor = System.Drawing.Color.Black

        'set header style
        StromaGrid1.SuperGridControl1.PrimaryGrid.Header.Visible = False
        ' The header row starts hidden, which matches the more-details link placed in the title
        ' below; Title_LinkClick toggles it.
        StromaGrid1.SuperGridControl1.DefaultVisualStyles.HeaderStyles.Default.Background = col_header_bkg2
        StromaGrid1.SuperGridControl1.DefaultVisualStyles.HeaderStyles.Default.Image = My.Resources.info_32x32
        StromaGrid1.SuperGridControl1.DefaultVisualStyles.HeaderStyles.Default.TextColor = System.Drawing.Color.Black

        StromaGrid1.SuperGridControl1.PrimaryGrid.ColumnHeader.FilterImage = My.Resources.filter_small_16x16
        StromaGrid1.SuperGridControl1.PrimaryGrid.DefaultVisualStyles.FooterStyles.Default.Background = footer_bkg

        'set image for footer
        StromaGrid1.SuperGridControl1.PrimaryGrid.DefaultVisualStyles.FooterStyles.Default.Image = My.Resources.info_32x32

        StromaGrid1.SuperGridControl1.PrimaryGrid.DefaultVisualStyles.FooterStyles.Default.TextColor = System.Drawing.SystemColors.ActiveCaptionText

        'set grid group by preference
        StromaGrid1.SuperGridControl1.PrimaryGrid.GroupByRow.Visible = True

        StromaGrid1.SuperGridControl1.PrimaryGrid.UseAlternateRowStyle = True
        StromaGrid1.SuperGridControl1.PrimaryGrid.SelectionGranularity = SelectionGranularity.Cell

        'set grid row header preference
        StromaGrid1.SuperGridControl1.PrimaryGrid.ShowRowHeaders = True
        StromaGrid1.SuperGridControl1.PrimaryGrid.RowHeaderWidth = 25

        ' Row selector column displays the active row indicator image
        StromaGrid1.SuperGridControl1.PrimaryGrid.ActiveRowIndicatorStyle = ActiveRowIndicatorStyle.ImageAndRowBorder
        ' enable html markup
        CType(StromaGrid1.SuperGridControl1.PrimaryGrid.Title, GridTextRow).EnableMarkup = True
        ' Overwrites the Summary of Costs title set earlier, now with markup enabled: an empty
        ' bold placeholder followed by the more-details link. UpdateGridTitle replaces this text
        ' whenever the link is clicked.
        CType(StromaGrid1.SuperGridControl1.PrimaryGrid.Title, GridTextRow).Text = My.Resources.UI_Strings.str_div_align_center_Cost_Model_Datasheet & "<Font Size=""12"" Color=""DimGray""><B></B></Font>" & vbNewLine & My.Resources.UI_Strings.str_href_more_details_div

        'set default row header style
        StromaGrid1.SuperGridControl1.PrimaryGrid.DefaultVisualStyles.RowStyles.Default.RowHeaderStyle.Background = col_header_bkg2

        'the row header style sets are used to set the highlight color.
        StromaGrid1.SuperGridControl1.DefaultVisualStyles.RowStyles.Default.RowHeaderStyle.DirtyMarkerBackground.Color1 = System.Drawing.Color.DarkCyan
        ' Active and selected row headers share one light blue, so the highlighted row reads the
        ' same whether it is active or selected.
        StromaGrid1.SuperGridControl1.DefaultVisualStyles.RowStyles.Default.RowHeaderStyle.ActiveRowBackground.Color1 = System.Drawing.Color.LightBlue
        StromaGrid1.SuperGridControl1.DefaultVisualStyles.RowStyles.Selected.RowHeaderStyle.Background.Color1 = System.Drawing.Color.LightBlue
        StromaGrid1.SuperGridControl1.DefaultVisualStyles.RowStyles.Selected.RowHeaderStyle.ActiveRowBackground.Color1 = System.Drawing.Color.LightBlue

        'set default gridtextrow style
        CType(StromaGrid1.SuperGridControl1.PrimaryGrid.Header, GridTextRow).Text = My.Resources.UI_Strings.str_cost_model_contains_all_of_the
        StromaGrid1.SuperGridControl1.PrimaryGrid.DefaultVisualStyles.HeaderStyles.Default.Font = New Font(System.Drawing.SystemFonts.MessageBoxFont.FontFamily, 8)
        StromaGrid1.MaxNumberOfGroups = 1

    End Sub
End Class
