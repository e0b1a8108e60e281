' Helpers for DevComponents DotNetBar controls: clipboard copy, paste and delete for SuperGrid
' panels, standard cut/copy/paste menus for text boxes, menu group separators, a theme tweak and
' image replacement. Copying turns grid cells into delimiter-separated lines, formatted through
' each column's unit or angle conversion. Pasting reads the clipboard back into rows of fields and
' writes them into the grid from one anchor cell, converting numbers to base units on the way in.
' Copy output ends each row with a line break and pasting splits on CRLF, so with the default tab
' delimiter a copied block can be pasted back. The module keeps no state; each call works only on
' the control passed in.
Imports d = DevComponents.DotNetBar
Imports sg2 = DevComponents.DotNetBar.SuperGrid
Imports DevComponents.DotNetBar.SuperGrid

Public Module DotNetBarExtensions

    ''' <summary>
    ''' Returns the value of the first non-public instance field on the gallery's runtime type that
    ''' holds a ScrollBarCore, or Nothing when the gallery is Nothing or no such field is set.
    ''' GetFields promises no order, so if several fields qualify, which one wins is not fixed.
    ''' Private fields declared only on base classes are not returned for the derived type.
    ''' </summary>
    Public Function GetScrollBarInContainer(gallery As d.GalleryContainer) As d.ScrollBar.ScrollBarCore
        If gallery Is Nothing Then Return Nothing
        Dim scrollbar As d.ScrollBar.ScrollBarCore
        Dim found_scroll As d.ScrollBar.ScrollBarCore = Nothing
        For Each reflFieldInfo As System.Reflection.FieldInfo In gallery.GetType().GetFields(System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.GetField)
            If reflFieldInfo IsNot Nothing Then

                ' TryCast gives Nothing both for fields of other types and for unset fields, so
                ' both cases move on to the next field.
                found_scroll = TryCast(reflFieldInfo.GetValue(gallery), d.ScrollBar.ScrollBarCore)

                If found_scroll IsNot Nothing Then
                    scrollbar = found_scroll
                    Return scrollbar
                End If
            End If
        Next
        Return Nothing
    End Function


    ''' <summary>
    ''' Binds Cut, Copy and Paste straight to the rich text box's own methods through relaxed
    ''' delegates. Unlike the TextBoxX overload, these items are never enabled or disabled by
    ''' selection or read-only state. Assigning the menu replaces any menu the box already had.
    ''' </summary>
    Public Sub AddStandardContextMenu(rtb As d.Controls.RichTextBoxEx)
        Dim context_menu As New ContextMenu()
        Dim item_ut As MenuItem = New MenuItem(My.Resources.Strings.str_ut)
        AddHandler item_ut.Click, AddressOf rtb.Cut
        Dim item_copy As MenuItem = New MenuItem(My.Resources.Strings.str_Copy)
        AddHandler item_copy.Click, AddressOf rtb.Copy
        Dim item_paste As MenuItem = New MenuItem(My.Resources.Strings.str_Paste)
        AddHandler item_paste.Click, AddressOf rtb.Paste

        context_menu.MenuItems.Add(item_ut)
        context_menu.MenuItems.Add(item_copy)
        context_menu.MenuItems.Add(item_paste)
        rtb.ContextMenu = context_menu
    End Sub


    ''' <summary>
    ''' The items are created once, and their Enabled state is recomputed in the Opening handler
    ''' each time the menu opens, so it reflects the selection and clipboard at that moment.
    ''' Assigning the strip replaces any strip the box already had.
    ''' </summary>
    Public Sub AddStandardContextMenu(input_textbox As d.Controls.TextBoxX)
        Dim context_menu As New ContextMenuStrip()
        Dim item_ut As ToolStripMenuItem = New ToolStripMenuItem(My.Resources.Strings.str_ut)
        AddHandler item_ut.Click, Sub() input_textbox.Cut()

        Dim item_copy As ToolStripMenuItem = New ToolStripMenuItem(My.Resources.Strings.str_Copy)
        AddHandler item_copy.Click, Sub() input_textbox.Copy()

        Dim item_paste As ToolStripMenuItem = New ToolStripMenuItem(My.Resources.Strings.str_Paste)
        AddHandler item_paste.Click, Sub() input_textbox.Paste()

        Dim item_delete As ToolStripMenuItem = New ToolStripMenuItem(My.Resources.Strings.str_Delete1)
        ' Assigning an empty string to SelectedText removes the selected characters without
        ' touching the clipboard.
        AddHandler item_delete.Click, Sub() input_textbox.SelectedText = String.Empty

        context_menu.Items.Add(item_ut)
        context_menu.Items.Add(item_copy)
        context_menu.Items.Add(item_paste)
        context_menu.Items.Add(item_delete)
        AddHandler context_menu.Opening,
            Sub()
                ' Example: a read-only box with three characters selected opens with only Copy
                ' enabled. An editable box with no selection enables only Paste, and only when the
                ' clipboard holds text.
                Dim selection As Boolean = input_textbox.SelectionLength > 0
                item_ut.Enabled = If(input_textbox.ReadOnly, False, selection)
                item_copy.Enabled = selection ' don't care if it's readonly
                item_paste.Enabled = Not input_textbox.ReadOnly AndAlso Clipboard.ContainsText()
                item_delete.Enabled = If(input_textbox.ReadOnly, False, selection)
            End Sub

        input_textbox.ContextMenuStrip = context_menu
    End Sub

    ''' <summary>
    ''' The disabled-tab text colour is overridden only under the global Office2007Blue style; other
    ''' styles leave the tab untouched, and nothing resets the colour if the style changes later.
    ''' </summary>
    Public Sub ResolveStyleManagerWithTheme(tab As d.SuperTabItem)
        If d.StyleManager.Style = d.eStyle.Office2007Blue Then

            tab.TabColor.Default.Disabled.Text = SystemColors.ActiveCaption
        End If
    End Sub

    ''' <summary>
    ''' Shows image on the button and disposes the image it replaces, so a picker button that
    ''' redraws its preview on every change does not leave the old bitmaps to the finalizer.
    ''' </summary>
    Public Sub ReplaceImage(button As d.ButtonX, image As System.Drawing.Image)
        ' The new image is assigned before the old one is disposed, so the button never holds a
        ' disposed image. The image passed in must be a different instance from the current one,
        ' or it is disposed while shown.
        Dim oldImage As System.Drawing.Image = button.Image
        button.Image = image
        If oldImage IsNot Nothing Then oldImage.Dispose()
    End Sub

    ''' <summary>
    ''' Sets BeginGroup on an item wherever the group name differs from the previous item's, except
    ''' right after a run of the common group. Items that are not ContextMenuItem count as the
    ''' common group. Example: groups Common, Common, Edit, Edit, View give a separator only before
    ''' View, because the Common-to-Edit change is skipped. Flags that are already True are never
    ''' reset.
    ''' </summary>
    Public Sub SetGroupBeginForGroupName(topMenu As d.ButtonItem)
        If topMenu Is Nothing OrElse topMenu.SubItems.Count = 0 Then Return
        ' Seeding the current group from the first item means the first item never starts a group.
        Dim currentGroup As String = My.Resources.Strings.str_Common
        Dim cmi As d.BaseItem = TryCast(topMenu.SubItems(0), Components.ContextMenuItem)
        If cmi IsNot Nothing Then
            currentGroup = DirectCast(cmi, Components.ContextMenuItem).GroupName
        Else
            cmi = topMenu.SubItems(0)
        End If

        For Each di As d.BaseItem In topMenu.SubItems
            Dim groupname As String = My.Resources.Strings.str_Common
            cmi = TryCast(di, Components.ContextMenuItem)

            If cmi IsNot Nothing Then
                groupname = DirectCast(cmi, Components.ContextMenuItem).GroupName
            Else
                cmi = di
            End If

            If String.Equals(currentGroup, groupname, StringComparison.InvariantCulture) = False Then
                If String.Equals(currentGroup, My.Resources.Strings.str_Common) = False Then
                    cmi.BeginGroup = True
                End If

                currentGroup = groupname
            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes one text line per included row, with the delimiter between visible cells. Every
    ''' visible cell of every row is copied when copy_all_cells is True or when no cells, columns or
    ''' rows are selected. Otherwise only the selected cells of rows holding at least one are
    ''' copied. Rows that are not GridRow, deleted rows and the insert row are skipped. Returns
    ''' String.Empty when nothing is copied.
    ''' </summary>
    Public Function CopyCellsToString(panel As sg2.GridPanel, copy_all_cells As Boolean, Optional delimiter As Char = ControlChars.Tab) As String
        ' Example: with one column selected and no cells selected, the counts are not all zero, so
        ' copy_all_cells decides. When it is False, only rows with cells flagged IsSelected are
        ' copied.
        Dim copy_all_no_selection_case As Boolean = If(panel.SelectedCellCount = 0 AndAlso panel.SelectedColumnCount = 0 AndAlso panel.SelectedRowCount = 0, True, copy_all_cells)

        Dim copy_builder = New Text.StringBuilder()
        Dim found_cell_in_row As Boolean = False
        For Each obj_row In panel.FlatRows
            Dim row = TryCast(obj_row, GridRow)
            If row Is Nothing Then Continue For
            If row.IsDeleted Then Continue For
            If row.IsInsertRow Then Continue For

            found_cell_in_row = row.Cells.Where(Function(s) s.IsSelected = True).Count > 0

            If copy_all_no_selection_case OrElse found_cell_in_row Then
                Dim row_builder = New Text.StringBuilder()
                ' if the dataitem implements a rowcopy handler, use it instead
                If TypeOf row.DataItem Is ICopyRowData Then
                    ' A data item implementing ICopyRowData supplies the whole row text, so column
                    ' visibility, selection and unit formatting do not apply to that row.
                    row_builder = DirectCast(row.DataItem, ICopyRowData).CopyRowData(delimiter)
                Else
                    Dim cell_prev As GridCell = Nothing
                    For Each cell As GridCell In row.Cells
                        Dim go_col As GridColumn = cell.GridColumn
                        If Not go_col.Visible Then Continue For
                        If Not copy_all_no_selection_case AndAlso Not cell.IsSelected Then Continue For

                        ' cell_prev is fixed to the first included cell and never moves, so the
                        ' delimiter goes before every later included cell. Example: visible values
                        ' 1.5 and x plus a hidden 7 become "1.5<tab>x".
                        If cell_prev Is Nothing Then
                            cell_prev = cell
                        End If

                        If cell_prev IsNot cell Then
                            row_builder.Append(delimiter)
                        End If

                        ' Formatting takes the first match: display-units column, then
                        ' IDisplayDecimalsWithUnits, then a Cost unit value, then an angle column,
                        ' then plain ToString. Numbers are converted from base units to the
                        ' display unit unless base units are shown, and are written with
                        ' current-culture ToString.
                        Dim gobj = TryCast(go_col, StromaSuperGrid.Columns.ISupergridColumnDisplayUnits)

                        Dim u = TryCast(go_col, GridColumnAngle)
                        Dim val_cw As IDisplayDecimalsWithUnits = TryCast(go_col, IDisplayDecimalsWithUnits)

                        Dim result_item = String.Empty
                        If gobj IsNot Nothing AndAlso cell.Value IsNot Nothing Then
                            ' CDbl throws if a units column holds a value that cannot convert to
                            ' Double.
                            Dim init_value = CDbl(cell.Value)
                            If gobj.DisplayBaseUnits Then
                                result_item = init_value.ToString()
                            Else
                                Dim converted = gobj.UnitConverter.ConvertFromBase(init_value)
                                result_item = converted.ToString()
                            End If
                        ElseIf val_cw IsNot Nothing AndAlso cell.Value IsNot Nothing Then
                            Dim init_value = CDbl(cell.Value)
                            If val_cw.DisplayUnit = val_cw.UnitConverter.BaseIndex Then
                                result_item = init_value.ToString()
                            Else
                                Dim converted = val_cw.UnitConverter.ConvertFromBase(init_value)
                                result_item = converted.ToString()
                            End If
                        Else
                            If TypeOf cell.Value Is UUBase.Common.Math.Units.Cost.unit Then
                                result_item = UUBase.Common.Math.Units.Cost.getName(DirectCast(cell.Value, UUBase.Common.Math.Units.Cost.unit))
                            ElseIf u IsNot Nothing AndAlso cell.Value IsNot Nothing Then
                                Dim val = CDbl(cell.Value)
                                Dim ac As UUBase.Common.Math.IAngleConverter = u.AngleConvention
                                ' An angle column without a convention writes the resource message
                                ' in place of the value.
                                result_item = If(ac Is Nothing, My.Resources.Strings.str_No_Angle_Converter, ac.Format(val, u.isDumpAngle, Nothing, True))
                            Else
                                result_item = If(cell.Value Is Nothing, String.Empty, cell.Value.ToString())
                            End If
                        End If
                        row_builder.Append(result_item)
                    Next
                End If
                ' AppendLine ends every row, including the last, with Environment.NewLine.
                copy_builder.AppendLine(row_builder.ToString())
            End If
        Next

        If copy_builder IsNot Nothing AndAlso copy_builder.Length > 0 Then
            Return copy_builder.ToString()
        End If

        Return String.Empty
    End Function


    ''' <summary>
    ''' Passing False copies only the selection, or the whole grid when nothing is selected. The
    ''' clipboard is left as it was when that yields no text.
    ''' </summary>
    Public Sub CopyCellsToClipboard(panel As DevComponents.DotNetBar.SuperGrid.GridPanel, Optional delimiter As Char = ControlChars.Tab)

        Dim copy_value As String
        copy_value = CopyCellsToString(panel, False, delimiter)
        If Not String.IsNullOrEmpty(copy_value) AndAlso copy_value.Length > 0 Then
            My.Computer.Clipboard.SetText(copy_value)
        End If

    End Sub

    ''' <summary>
    ''' Pastes a clipboard block downward through FlatRows from the anchor row, and rightward from
    ''' the anchor's column index in every row. Hidden columns are skipped without using up a
    ''' clipboard field, while read-only cells still consume one. Every visible cell reached is
    ''' marked selected, so the pasted area shows as the selection. Example: lines "1&lt;tab&gt;2"
    ''' and "3&lt;tab&gt;4" with the anchor in column 2 fill columns 2 and 3 of the anchor row and
    ''' of the next row.
    ''' </summary>
    Public Sub PasteItemsIntoSelectedCells(panel As DevComponents.DotNetBar.SuperGrid.GridPanel,
                                           Optional numericOnly As Boolean = False,
                                           Optional retainEmptyEntries As Boolean = False,
                                           Optional delimiter As Char = ControlChars.Tab)
        Dim trim_chars() As String = {vbCrLf}

        Dim delim() As Char = {delimiter}
        Dim current_dest_cell As GridCell = Nothing
        Dim store_copy_values As List(Of List(Of String)) = Nothing
        Dim first_cell_pasted As Boolean = False
        Dim clipboard_row As Integer = 0
        Dim clipboard_col As Integer = 0
        If Clipboard.ContainsText() Then
            store_copy_values = DotNetBarExtensions.GetElementsFromClipboard(panel, delim, retainEmptyEntries)
            current_dest_cell = DotNetBarExtensions.GetTopLeftSelectedCell(panel)
        End If
        ' With no text on the clipboard the anchor stays Nothing and nothing changes;
        ' store_copy_values is set only together with the anchor.
        If current_dest_cell Is Nothing Then Return
        Dim new_value_load As String = Nothing
        For Each row_element In panel.FlatRows

            ' Stops once every clipboard line has been written; further grid rows keep their
            ' values.
            If clipboard_row > store_copy_values.Count - 1 Then Return
            Dim gridrow As GridRow = TryCast(row_element, GridRow)
            If gridrow Is Nothing Then Continue For
            ' Rows above the anchor row are passed over; from the anchor row on, each following
            ' GridRow takes the next clipboard line.
            If Not first_cell_pasted AndAlso Not gridrow.Cells.Contains(current_dest_cell) Then
                Continue For
            End If

            first_cell_pasted = True
            For col_index As Integer = current_dest_cell.ColumnIndex To gridrow.Cells.Count - 1

                ' A clipboard line shorter than the remaining columns ends that row early; a
                ' longer one is cut at the last grid column.
                If clipboard_col > store_copy_values(clipboard_row).Count - 1 Then Exit For
                Dim go As GridColumn = panel.Columns(col_index)
                If Not go.Visible Then Continue For

                Dim cell As GridCell = gridrow.Cells(col_index)
                If cell.IsReadOnly OrElse Not cell.AllowEdit OrElse Not go.AllowEdit Then
                    ' read-only cells still consume a clipboard column
                Else
                    Dim u = TryCast(go, GridColumnDoubleWithUnits)
                    new_value_load = store_copy_values(clipboard_row)(clipboard_col)
                    Dim parsed As Nullable(Of Double) = Nothing
                    Dim dbl As Double

                    ' Angle columns parse through their own convention, bypassing Double.TryParse
                    ' and numericOnly.
                    If TypeOf go Is GridColumnAngle Then
                        Dim angle_col As GridColumnAngle = DirectCast(go, GridColumnAngle)
                        cell.Value = angle_col.AngleConvention.Parse(new_value_load, False)
                    ElseIf Double.TryParse(new_value_load, dbl) Then
                        parsed = dbl
                        If u IsNot Nothing AndAlso parsed.HasValue Then
                            ' The number is taken to be in the displayed unit and converted to
                            ' base units, unless the display unit is the default metric unit, in
                            ' which case it is stored as typed.
                            cell.Value = If(u.DisplayUnit = u.DefaultMetricUnit, parsed, New Nullable(Of Double)(u.UnitConverter.ConvertToBase(parsed.Value)))
                        ElseIf u Is Nothing Then
                            cell.Value = parsed
                        End If
                    ElseIf TypeOf cell.Value Is Double Then
                        If Double.TryParse(new_value_load, dbl) Then
                            cell.Value = dbl
                        End If
                    ElseIf Not numericOnly AndAlso Not TypeOf go Is GridColumnDoubleWithUnits Then
                        cell.Value = new_value_load
                    End If
                End If
                cell.IsSelected = True

                clipboard_col += 1
            Next
            ' Each new grid row starts again from the first clipboard field.
            clipboard_col = 0
            clipboard_row = clipboard_row + 1
        Next
    End Sub


    ''' <summary>
    ''' Splits the clipboard's Unicode text into lines on CRLF, then each line into fields on the
    ''' delimiters. Empty lines are always dropped; retainEmptyEntries only keeps empty fields
    ''' inside a line. Example: "a&lt;tab&gt;&lt;tab&gt;b" gives a, empty, b with it and a, b
    ''' without it, which shifts where later fields land when pasting. Returns Nothing when panel is
    ''' Nothing and an empty list when the clipboard has no text.
    ''' </summary>
    Private Function GetElementsFromClipboard(panel As GridPanel,
                                              ByVal delimiters() As Char,
                                              Optional ByVal retainEmptyEntries As Boolean = False) _
        As List(Of List(Of String))

        If panel Is Nothing Then
            Return Nothing
        End If

        ' Only CRLF breaks lines, so text separated by bare LF arrives as a single line.
        Dim line() As String = {vbCrLf}

        Dim gcg As List(Of List(Of String)) = New List(Of List(Of String))

        If Clipboard.ContainsText() Then

            Dim lines = Clipboard.GetText(TextDataFormat.UnicodeText).ToString() _
                .Split(line,
                       If(retainEmptyEntries, StringSplitOptions.None, StringSplitOptions.RemoveEmptyEntries))
            For Each itema As String In lines
                Dim current_list As New List(Of String)
                If String.IsNullOrEmpty(itema) Then
                    Continue For
                End If
                Dim itema_stringarray = itema.ToString().Split(delimiters, If(retainEmptyEntries, StringSplitOptions.None, StringSplitOptions.RemoveEmptyEntries))
                For Each _item As String In itema_stringarray
                    current_list.Add(_item)
                Next
                gcg.Add(current_list)
            Next

        End If
        Return gcg

    End Function

    ''' <summary>
    ''' Picks the paste anchor in this order: the first element of the selected-cells collection,
    ''' then the first cell of the first selected row, then the cell in the first selected column of
    ''' the panel's first row, then the active cell, which may be Nothing.
    ''' </summary>
    Private Function GetTopLeftSelectedCell(panel As GridPanel) As GridCell
        Dim n = 0
        Dim current_dest_cell As GridCell = Nothing

        If panel.SelectedCellCount > 0 Then
            current_dest_cell = DirectCast(panel.SelectedCells(0), GridCell)
        ElseIf panel.SelectedRowCount > 0 AndAlso panel.Columns.Count > 0 Then
            current_dest_cell = DirectCast(panel.SelectedRows(0), GridRow).Cells(0)
        ElseIf panel.SelectedColumnCount > 0 AndAlso DirectCast(panel, GridContainer).Rows.Count > 0 Then
            Dim gc = DirectCast(panel.SelectedColumns(0), GridColumn).ColumnIndex
            current_dest_cell = DirectCast(DirectCast(DirectCast(panel, GridContainer).Rows(0), GridRow).Cells(gc), GridCell)
        Else
            current_dest_cell = panel.ActiveCell
        End If


        Return current_dest_cell
    End Function


    ''' <summary>
    ''' Skips elements that are not cells and, unless forceDelete, cells that are not editable or
    ''' are read-only. With nan True, double, units and angle columns get Double.NaN and other
    ''' columns get Nothing; both callers pass True.
    ''' </summary>
    Private Sub clearSelectedDoubles(ByVal SelectedElements As SelectedElementCollection, ByVal forceDelete As Boolean, nan As Boolean)
        For Each e As GridElement In SelectedElements
            Dim dest As GridCell = TryCast(e, GridCell)
            If dest Is Nothing Then Continue For
            If Not forceDelete AndAlso Not dest.AllowEdit Then Continue For
            If Not forceDelete AndAlso dest.IsReadOnly Then Continue For
            If Not nan OrElse (TypeOf dest.GridColumn Is GridColumnDoubleWithUnits OrElse TypeOf dest.GridColumn Is GridColumnDoubleWithUnitsCombo OrElse TypeOf dest.GridColumn Is GridColumnDoubleText) Then
                dest.Value = Double.NaN
            ElseIf TypeOf dest.GridColumn Is GridColumnAngle Then

                dest.Value = Double.NaN
            Else
                dest.Value = Nothing
            End If
        Next
    End Sub
    ''' <summary>
    ''' Only one kind of selection is cleared: selected cells win; otherwise each selected column is
    ''' cleared in every row of the panel. A selection of whole rows only changes nothing.
    ''' forceDelete defaults to True, which clears cells even if they are not editable.
    ''' </summary>
    Public Sub DeleteSelectedItems(ByVal panel As sg2.GridPanel, Optional ByVal forceDelete As Boolean = True)
        Select Case True
            Case panel.SelectedCellCount > 0
                Dim edit_dests As SelectedElementCollection = panel.GetSelectedCells()
                clearSelectedDoubles(edit_dests, forceDelete, True)
                Return
            Case panel.SelectedColumnCount > 0
                Dim edit_dests As New SelectedElementCollection()
                For Each go_col In panel.SelectedColumns
                    Dim gcol = TryCast(go_col, GridColumn)
                    If gcol Is Nothing Then Continue For
                    If (Not forceDelete) AndAlso ((Not gcol.AllowEdit) OrElse gcol.ReadOnly) Then Continue For

                    ' The one collection is reused for every column, so it is emptied before
                    ' gathering that column's cells.
                    edit_dests.Clear()

                    For Each gelem In DirectCast(panel, GridContainer).Rows
                        Dim grow = TryCast(gelem, GridRow)
                        If grow Is Nothing Then Continue For
                        edit_dests.Add(grow.GetCell(gcol.ColumnIndex))
                    Next

                    clearSelectedDoubles(edit_dests, forceDelete, True)
                Next
                Return
        End Select
    End Sub

    ''' <summary>
    ''' Takes the value of the cell directly above, in the same column of cell.GridPanel.Rows.
    ''' Nothing happens for the first row or a one-row panel. When forceUpdate is False, it also
    ''' does nothing for a cell that is not editable or is read-only. Example: a cell at row 3,
    ''' column 2 gets Rows(2).Cells(2).Value.
    ''' </summary>
    Public Sub CopyValueFromCellAbove(cell As GridCell, Optional forceUpdate As Boolean = True)

        If cell Is Nothing OrElse cell.GridPanel Is Nothing OrElse cell.GridPanel.Rows.Count <= 1 Then Return
        If forceUpdate = False AndAlso Not cell.AllowEdit Then Return
        If forceUpdate = False AndAlso cell.IsReadOnly Then Return

        Dim cell_above = DirectCast(Nothing, GridCell)
        Dim col_index As Integer = cell.ColumnIndex
        Dim row_index As Integer = cell.RowIndex
        If row_index = 0 Then Return

        Dim row_above As GridRow = TryCast(cell.GridPanel.Rows(row_index - 1), GridRow)

        If row_above Is Nothing Then Return

        cell_above = row_above.Cells(col_index)
        If cell_above Is Nothing Then Return

        cell.Value = cell_above.Value

    End Sub


End Module
