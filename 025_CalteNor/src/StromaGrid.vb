' Wraps an inner grid control in a licensed user control and adds spreadsheet-style editing to its
' top-level panel: clipboard copy, cut and paste, clear, fill-down, row and column insert, move
' and delete, and row check toggling. Most events of the inner grid are handled here and raised
' again to subscribers of this control. The keyboard handler and the context-menu handlers call
' the same editing methods, so a shortcut and its menu item behave alike. Paste reads three flag
' properties that must be set before the shortcut or menu item fires. KeyDown_CopyPaste_Handler
' and MouseClickHandler_Click have no Handles clause, so they run only when subscribed to an
' event, and the menus appear only after the matching Attach method has been called.
Imports System.ComponentModel
Imports CalteNor.StromaSuperGrid
Imports CalteNor.StromaSuperGrid.Editors
Imports CalteNor.StromaSuperGrid.Columns
Imports DevComponents.DotNetBar.SuperGrid
Imports DevComponents.DotNetBar.SuperGrid.Primitives
Imports UUBase.Common
Imports UUBase.Common.Math
Imports DevComponents.DotNetBar

<LicenseProvider(GetType(UUBase.License.UUControlsLicenseProvider))>
Public Class StromaGrid

    ''' <summary>
    ''' These events mirror the inner grid's. SelectionChanged, RowDeleted, MouseDoubleClick,
    ''' CellValueChanged and the remaining grid-specific events are raised with this control as
    ''' sender. MouseClick, KeyDown, KeyUp and DataBindingComplete pass along the inner grid's own
    ''' sender unchanged.
    ''' </summary>
    Public Event SelectionChanged(sender As StromaGrid, e As GridEventArgs)
    Public Event RowDeleted(sender As StromaGrid, e As GridRowDeletedEventArgs)
    Public Event MouseClick(sender As Object, e As MouseEventArgs)
    Public Event MouseDoubleClick(sender As Object, e As MouseEventArgs)
    Public Event KeyDown(sender As Object, e As KeyEventArgs)
    Public Event KeyUp(sender As Object, e As KeyEventArgs)
    Public Event DataBindingComplete(sender As Object, e As GridDataBindingCompleteEventArgs)
    Public Event CellValueChanged(sender As Object, e As GridCellValueChangedEventArgs)
    Public Event UpdateCellDisplayRanges(sender As Object, e As GridUpdateCellDisplayRangesEventArgs)
    Public Event GetCellFormattedValue(sender As Object, e As GridGetCellFormattedValueEventArgs)
    Public Event TextRowMarkupLinkClick(sender As Object, e As GridTextRowMarkupLinkClickEventArgs)
    Public Event RowDoubleClick(sender As Object, e As GridRowDoubleClickEventArgs)

    ''' <summary>
    ''' MouseClickHandler_Click chooses among these by what was right-clicked. Each field stays
    ''' Nothing until an Attach method fills it, and while it is Nothing a right-click on that kind
    ''' of element shows no menu.
    ''' </summary>
    Public CellContextMenu As BasicGridContextMenu
    Public ColumnContextMenu As BasicGridContextMenu
    Public RowContextMenu As BasicGridContextMenu
    Public RowCheckContextMenu As BasicGridContextMenu

    ''' <summary>
    ''' Runs once, when the type is first used. LicenseManager.Validate throws if the provider named
    ''' in the class attribute rejects the type, so the failure surfaces from type initialization
    ''' and no instance can be created.
    ''' </summary>
    Shared Sub New()
        LicenseManager.Validate(GetType(StromaGrid))
    End Sub

    ''' <summary>
    ''' Every editing method below reads and changes this panel.
    ''' </summary>
    Public ReadOnly Property PrimaryGrid As GridPanel
        Get
            Return Me.SuperGridControl1.PrimaryGrid
        End Get
    End Property
    ''' <summary>
    ''' Hidden from the designer and the property grid, so it is never serialized and has to be set
    ''' in code at run time.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    <System.ComponentModel.Browsable(False)>
    Public Property DataSource As Object
        Get
            Return Me.SuperGridControl1.PrimaryGrid.DataSource
        End Get
        Set(value As Object)
            ' Assigning the object that is already bound returns here, so the existing columns and
            ' their settings survive. Any new source clears the old column set right after it is
            ' bound.
            If Me.DataSource Is value Then
                Return
            End If
            Me.SuperGridControl1.PrimaryGrid.DataSource = value
            Me.PrimaryGrid.Columns.Clear()
        End Set
    End Property

    Dim test_bool As Boolean
    ''' <summary>
    ''' Passed as allowableTableGrowth by the Ctrl+V shortcut and the Paste menu item. When True,
    ''' rows and columns are added so that the whole clipboard block fits below and right of the
    ''' anchor cell.
    ''' </summary>
    Public Property AllowableTableGrowth As Boolean
        Get
            Return test_bool
        End Get
        Set(value As Boolean)
            If value = test_bool Then
                Return
            End If
            test_bool = value
        End Set
    End Property

    Public ReadOnly Property GridControl As SuperGridControl
        Get
            Return SuperGridControl1
        End Get
    End Property
    Dim test2_bool As Boolean
    ''' <summary>
    ''' Passed as numericOnly to PasteItemsIntoSelectedCells. When True, clipboard text that does
    ''' not parse as a number is not written into plain cells. Numeric text is still pasted.
    ''' </summary>
    Public Property PreventNonNumericPaste As Boolean
        Get
            Return test2_bool
        End Get
        Set(value As Boolean)
            test2_bool = value
        End Set
    End Property
    Dim test3_bool As Boolean
    ''' <summary>
    ''' Passed to the clipboard split. When True, empty tab-separated fields are kept, so a blank
    ''' source cell keeps its position instead of shifting later values one column to the left.
    ''' </summary>
    Public Property RetainEmptyEntries As Boolean
        Get
            Return test3_bool
        End Get
        Set(value As Boolean)
            If value = test3_bool Then
                Return
            End If
            test3_bool = value
        End Set
    End Property

    Dim m_displayBaseUnits As Boolean
    ''' <summary>
    ''' Setting this pushes the new value to every column present at that moment that implements
    ''' ISupergridColumnDisplayUnits. Columns added later keep their own setting. The early return
    ''' skips the loop when the value does not change.
    ''' </summary>
    Public Overridable Property DisplayBaseUnits() As Boolean
        Get
            Return m_displayBaseUnits
        End Get
        Set(ByVal value As Boolean)
            If value = m_displayBaseUnits Then Return

            m_displayBaseUnits = value
            Dim edit_grid As GridPanel = PrimaryGrid
            For Each column As GridColumn In edit_grid.Columns
                Dim dct As ISupergridColumnDisplayUnits = TryCast(column, ISupergridColumnDisplayUnits)
                If dct IsNot Nothing Then dct.DisplayBaseUnits = DisplayBaseUnits
            Next
        End Set
    End Property

    Public Const PI_DISPLAY_BASE_UNITS As String = "DisplayBaseUnits"
    Public Const PI_MAIN_TITLE As String = "MainTitle"

    Dim m_sMainTitle As String
    ''' <summary>
    ''' Read by GetFullTitleWithShowDetails when it builds the title markup. Setting it changes
    ''' nothing on screen by itself.
    ''' </summary>
    Public Property MainTitle() As String
        Get
            Return m_sMainTitle
        End Get
        Set(ByVal value As String)
            If Not String.Equals(value, m_sMainTitle) Then
                m_sMainTitle = value
            End If
        End Set
    End Property

    Dim m_maxgroup As Integer
    ''' <summary>
    ''' Upper limit used by Supergrid_GroupChanged. It starts at 0. Changing it removes all current
    ''' grouping, so the new limit starts from an ungrouped panel.
    ''' </summary>
    Public Property MaxNumberOfGroups() As Integer
        Get
            Return m_maxgroup
        End Get
        Set(ByVal value As Integer)
            If m_maxgroup = value Then
                Return
            End If
            m_maxgroup = value
            SuperGridControl1.PrimaryGrid.ClearGroup()
        End Set
    End Property

    ''' <summary>
    ''' When the grid does not ask for the exception to be thrown, the error is ignored here and
    ''' editing goes on.
    ''' </summary>
    Public Sub Supergrid_DataError(ByVal sender As Object, ByVal e As GridDataErrorEventArgs) Handles SuperGridControl1.DataError
        If e.ThrowException Then
            Throw e.Exception
        End If
    End Sub

    Public Sub OnMouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles SuperGridControl1.MouseClick
        RaiseEvent MouseClick(sender, e)
    End Sub

    Public Sub OnKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles SuperGridControl1.KeyDown
        RaiseEvent KeyDown(sender, e)
    End Sub

    Public Sub OnKeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles SuperGridControl1.KeyUp
        RaiseEvent KeyUp(sender, e)
    End Sub

    Public Sub OnDataBindingComplete(ByVal sender As Object, ByVal e As GridDataBindingCompleteEventArgs) Handles SuperGridControl1.DataBindingComplete
        RaiseEvent DataBindingComplete(sender, e)
    End Sub

    ''' <summary>
    ''' Button columns report a press through a change of the cell's value. That change is turned
    ''' into a ButtonPressed call and is not forwarded to subscribers. Every other column's change
    ''' is raised again with this control as sender.
    ''' </summary>
    Public Sub Supergrid_CellValueChanged(ByVal sender As Object, ByVal e As GridCellValueChangedEventArgs) Handles SuperGridControl1.CellValueChanged
        Dim table_column As ColumnButton

        table_column = TryCast(e.GridCell.GridColumn, ColumnButton)

        If table_column Is Nothing Then
            ' Pass on to my subscribers the event.
            RaiseEvent CellValueChanged(Me, e)
            Return
        End If

        Dim new_value As String

        ' Both the old and the new value of a button cell must be strings or Nothing. DirectCast
        ' throws InvalidCastException for any other type.
        new_value = DirectCast(e.NewValue, String)

        ' Only the change from the not-pressed value to the pressed value counts as a press.
        ' Changing the value back, or setting the same value again, does nothing.
        If DirectCast(e.OldValue, String) = table_column.ValueWhenNotPressed AndAlso new_value = table_column.ValueWhenPressed Then
            table_column.ButtonPressed(e.GridCell)
        End If
    End Sub

    Public Sub Supergrid_SelectionChanged(ByVal sender As Object, ByVal e As GridEventArgs) Handles SuperGridControl1.SelectionChanged
        RaiseEvent SelectionChanged(Me, e)
    End Sub

    Private Sub Supergrid_RowDeleted(sender As Object, e As GridRowDeletedEventArgs) Handles SuperGridControl1.RowDeleted
        RaiseEvent RowDeleted(Me, e)
    End Sub
    Public Sub Supergrid_MouseDoubleClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles SuperGridControl1.MouseDoubleClick
        RaiseEvent MouseDoubleClick(Me, e)
    End Sub

    Public Sub Supergrid_RowDoubleClick(ByVal sender As Object, ByVal e As GridRowDoubleClickEventArgs) Handles SuperGridControl1.RowDoubleClick
        RaiseEvent RowDoubleClick(Me, e)
    End Sub

    Public Sub Supergrid_UpdateCellDisplayRanges(ByVal sender As Object, ByVal e As GridUpdateCellDisplayRangesEventArgs) Handles SuperGridControl1.UpdateCellDisplayRanges
        RaiseEvent UpdateCellDisplayRanges(Me, e)
    End Sub

    Public Sub Supergrid_GetCellFormattedValue(ByVal sender As Object, ByVal e As GridGetCellFormattedValueEventArgs) Handles SuperGridControl1.GetCellFormattedValue
        RaiseEvent GetCellFormattedValue(Me, e)
    End Sub

    Private Sub Supergrid_TextRowMarkupLinkClick(sender As Object, e As GridTextRowMarkupLinkClickEventArgs) Handles SuperGridControl1.TextRowMarkupLinkClick
        RaiseEvent TextRowMarkupLinkClick(Me, e)
    End Sub

    ''' <summary>
    ''' Undoes the newest grouping step once the number of group columns goes above
    ''' MaxNumberOfGroups.
    ''' </summary>
    Private Sub Supergrid_GroupChanged(sender As Object, e As GridGroupChangedEventArgs)
        ' Prevent more than the maximum number of permitted columns from being put in the group field.
        If e Is Nothing OrElse e.GridPanel Is Nothing OrElse e.GridPanel.GroupColumns Is Nothing Then Return
        ' Example: with a limit of 2, adding a third column makes the count 3, which is above 2,
        ' so that column is taken out again. With the default limit of 0, any grouping at all
        ' gives a count of 1 or more and is removed.
        If e.GridPanel.GroupColumns.Count = 0 OrElse e.GridPanel.GroupColumns.Count <= MaxNumberOfGroups Then Return

        ' The last grouped column no longer forms part of the group, so display it again
        Dim selected_column As GridColumn = e.GridPanel.GroupColumns.Last
        ' Grouping by a column can hide it, so the removed column is made visible again to put it
        ' back where it was.
        e.GridPanel.GroupColumns.Remove(selected_column)
        selected_column.Visible = True
    End Sub

    ''' <summary>
    ''' Replaces the grid's default comparison with a natural sort when cell A holds a string. Every
    ''' other case falls through to the default comparison.
    ''' </summary>
    Private Sub Supergrid_CompareElements(sender As Object, e As GridCompareElementsEventArgs)
        Dim index_cell_a As GridCell = TryCast(e.ElementA, GridCell)
        If index_cell_a Is Nothing OrElse Not TypeOf index_cell_a.Value Is String Then Return

        ' Cancel tells the grid to use e.Result instead of its own comparison. From here on
        ' ElementB is cast with CType, so it must also be a GridCell.
        e.Cancel = True
        Dim index_cell_b As GridCell = CType(e.ElementB, GridCell)

        ' http://www.codeproject.com/Tips/198013/Sort-DataGridview-Numbers-as-Text

        If index_cell_b.Value Is Nothing AndAlso index_cell_a.Value Is Nothing Then
            e.Result = 0
            Return
        End If
        ' A cell with a value sorts after one without a value, so empty cells come first in
        ' ascending order.
        If index_cell_b.Value Is Nothing AndAlso index_cell_a.Value IsNot Nothing Then
            e.Result = 1
            Return
        End If
        If index_cell_b.Value IsNot Nothing AndAlso index_cell_a.Value Is Nothing Then
            e.Result = -1
            Return
        End If

        Dim first_refdes As String = index_cell_a.Value.ToString
        Dim second_refdes As String = index_cell_b.Value.ToString
        ' A case-insensitive match counts as equal. This also means the two strings below always
        ' differ ignoring case.
        If String.Compare(first_refdes, second_refdes, True) = 0 Then
            e.Result = 0
            Return
        End If

        ' The NaturalSortComparer puts the pair in order, and the position of first_refdes gives
        ' the result. For example, if it sorts "R2" before "R10", then comparing "R2" with "R10"
        ' leaves "R2" at index 0 and gives -1. IndexOf cannot match the wrong entry, because equal
        ' strings already returned above.
        Dim nsc As New UUBase.Common.Sorting.NaturalSortComparer(True)
        Dim str_list As New List(Of String)({first_refdes, second_refdes})
        str_list.Sort(nsc)
        Dim store As Integer = str_list.IndexOf(first_refdes)
        e.Result = If(store = 0, -1, 1)
    End Sub

    ''' <summary>
    ''' Fill-down used by Ctrl+D: copies the value from the same column one row up in the cell's own
    ''' panel. It does nothing for a missing cell, a panel with only one row, the first row, or a
    ''' previous element that is not a GridRow, such as a group header.
    ''' </summary>
    Public Sub CopyValueFromCellAbove(ByVal cell As GridCell)
        Dim current_row_index As Integer
        Dim above_grid_row As GridRow
        Dim desired_column_index As Integer
        Dim above_cell As GridCell

        If cell Is Nothing OrElse cell.GridPanel Is Nothing OrElse cell.GridPanel.Rows.Count <= 1 Then Return

        desired_column_index = cell.ColumnIndex
        current_row_index = cell.RowIndex
        If current_row_index = 0 Then Return

        above_grid_row = TryCast(cell.GridPanel.Rows.Item(current_row_index - 1), GridRow)
        If above_grid_row Is Nothing Then Return

        ' The column is matched by ColumnIndex, so the row above must have at least as many cells
        ' as this row.
        above_cell = above_grid_row.Cells(desired_column_index)
        If above_cell Is Nothing Then Return
        ' The value object is assigned as it is; no conversion is made to fit this cell's column.
        cell.Value = above_cell.Value
    End Sub

    ''' <summary>
    ''' Returns default_value for a missing cell or a null value. Otherwise DirectCast needs the
    ''' stored value to be exactly of type T. For example, a boxed Integer read as Double throws
    ''' InvalidCastException instead of being converted.
    ''' </summary>
    Public Function RetrieveValueFromCell(Of T)(ByVal cell As GridCell, ByVal default_value As T) As T
        If cell Is Nothing OrElse cell.IsValueNull Then
            Return default_value
        End If
        Return DirectCast(cell.Value, T)
    End Function

    ''' <summary>
    ''' Splits clipboard text into rows on CR LF and into fields on tab. Example: the text
    ''' "a{tab}b{CRLF}{tab}c{CRLF}" gives [[a,b],[c]] by default. With retainEmptyEntries it gives
    ''' [[a,b],["",c]], and the trailing empty line is still dropped by the IsNullOrEmpty check. A
    ''' lone LF does not split lines. The result is an empty list when the clipboard holds no text,
    ''' and Nothing only when there is no PrimaryGrid.
    ''' </summary>
    Public Function ClipboardStringValues(Optional retainEmptyEntries As Boolean = False) As List(Of List(Of String))
        If PrimaryGrid Is Nothing Then Return Nothing

        Dim row_seperator_array As String() = New String() {vbCrLf}
        Dim column_seperator_array As Char() = New Char() {ControlChars.Tab}

        Dim grid As GridPanel = PrimaryGrid

        Dim clipboard_row_array As New List(Of List(Of String))

        If Clipboard.ContainsText() Then
            Dim line_array As String()
            line_array = Clipboard.GetText.ToString().Split(row_seperator_array, If(retainEmptyEntries, StringSplitOptions.None, StringSplitOptions.RemoveEmptyEntries))
            For i As Integer = 0 To line_array.Length - 1
                Dim a_row As String = line_array(i)
                Dim clipboard_column_list As New List(Of String)
                If Not String.IsNullOrEmpty(a_row) Then
                    Dim clipboard_string_array As String()
                    clipboard_string_array = a_row.ToString.Split(column_seperator_array, If(retainEmptyEntries, StringSplitOptions.None, StringSplitOptions.RemoveEmptyEntries))
                    For Each t As String In clipboard_string_array
                        clipboard_column_list.Add(t)
                    Next t
                    clipboard_row_array.Add(clipboard_column_list)
                End If
            Next
        End If
        Return clipboard_row_array
    End Function

    ''' <summary>
    ''' Returns the bound DataItem of each selected GridRow, cast to T. It returns Nothing, not an
    ''' empty list, when no row is selected. Selected entries that are not GridRows are skipped, and
    ''' DirectCast throws if a DataItem is not a T.
    ''' </summary>
    Public Function SelectedElements(Of T)() As List(Of T)
        Dim my_enum As IEnumerable
        Dim my_list As List(Of T)

        If PrimaryGrid.SelectedRowCount = 0 Then
            Return Nothing
        End If

        my_enum = PrimaryGrid.SelectedRows
        my_list = New List(Of T)
        For Each index As Object In my_enum
            Dim selected_grid_element As GridRow = TryCast(index, GridRow)
            If selected_grid_element Is Nothing Then
                Continue For
            End If
            my_list.Add(DirectCast(selected_grid_element.DataItem, T))
        Next
        Return my_list
    End Function

    ''' <summary>
    ''' The count is taken from SelectedElements, so it covers selected GridRows only and ignores
    ''' cell-only and column selections.
    ''' </summary>
    Public Function SelectedElementsCount() As Integer
        Dim selected_element As List(Of Object) = SelectedElements(Of Object)()
        If selected_element Is Nothing Then
            Return 0
        End If
        Return selected_element.Count
    End Function

    ''' <summary>
    ''' Clears values in three passes: the selected cells, every cell of the selected rows, and the
    ''' cells of each selected column in every top-level row. Empty cells are skipped, and so are
    ''' cells that are read-only or not editable, or whose column is not editable. A cell in more
    ''' than one selection is simply cleared again.
    ''' </summary>
    Public Sub DeleteSelectedItems()
        Dim current_grid As GridPanel
        current_grid = PrimaryGrid
        Dim current_grid_row As GridRow
        Dim current_column As GridColumn
        Dim current_cell As GridCell

        For Each current_cell In current_grid.SelectedCells
            If current_cell.IsEmptyCell Then Continue For
            If Not current_cell.IsReadOnly AndAlso current_cell.AllowEdit AndAlso current_cell.GridColumn.AllowEdit Then
                current_cell.Value = Nothing
                current_cell.Value = Nothing
            End If
        Next
        For Each current_element As Object In current_grid.SelectedRows
            current_grid_row = TryCast(current_element, GridRow)
            If current_grid_row IsNot Nothing Then
                For Each current_cell In current_grid_row.Cells
                    If current_cell Is Nothing Then Continue For
                    If current_cell.IsEmptyCell OrElse current_cell.IsReadOnly OrElse Not current_cell.AllowEdit OrElse Not current_cell.GridColumn.AllowEdit Then
                        Continue For
                    End If

                    current_cell.Value = Nothing
                    current_cell.Value = Nothing
                Next
            End If
        Next

        For Each current_element As Object In current_grid.SelectedColumns
            current_column = TryCast(current_element, GridColumn)
            If current_column IsNot Nothing Then
                Dim current_column_index As Integer = current_column.ColumnIndex
                ' The column's AllowEdit is checked once for the whole column; each row's cell is
                ' then checked for its own flags.
                If Not current_column.AllowEdit Then Continue For
                For Each grid_element As GridElement In current_grid.Rows
                    current_grid_row = TryCast(grid_element, GridRow)
                    If current_grid_row Is Nothing OrElse current_grid_row.Cells.Item(current_column_index).IsEmptyCell OrElse current_grid_row.Cells.Item(current_column_index).IsReadOnly OrElse Not current_grid_row.Cells.Item(current_column_index).AllowEdit Then Continue For
                    current_grid_row.Cells.Item(current_column_index).Value = Nothing
                    current_grid_row.Cells.Item(current_column_index).Value = Nothing
                Next
            End If
        Next
    End Sub


    ''' <summary>
    ''' Writes the clipboard grid into the panel, starting at the cell from GetTopLeftSelectedCell.
    ''' Each later GridRow in FlatRows takes the next clipboard line, and each visible column to the
    ''' right takes the next field. It is reached from Ctrl+V and the Paste menu item, with the
    ''' three flag properties as arguments.
    ''' </summary>
    Public Sub PasteItemsIntoSelectedCells(Optional ByVal numericOnly As Boolean = False, Optional ByVal retainEmptyEntries As Boolean = False, Optional ByVal allowableTableGrowth As Boolean = False)

        Dim grid As GridPanel
        grid = PrimaryGrid
        Dim row_seperator_array As String() = New String() {vbCrLf}
        Dim column_seperator_array As Char() = New Char() {ControlChars.Tab}

        If Not System.Windows.Forms.Clipboard.ContainsText() Then Return

        Dim clipboard_row_array As List(Of List(Of String)) = ClipboardStringValues(retainEmptyEntries)

        ' Without a selection or an active cell there is no anchor, so nothing is pasted.
        Dim selected_cell As GridCell = GetTopLeftSelectedCell()

        If selected_cell Is Nothing Then Return

        Dim current_row_pasted As Boolean = False
        Dim base_clip_row_index As Integer = 0
        Dim base_clip_column_index As Integer = 0

        If allowableTableGrowth Then
            ' These are the row and column counts needed to hold the block. Example: anchor at row
            ' 3, column 1, with 4 clipboard lines whose widest has 3 fields, needs 7 rows and 4
            ' columns. A 5-row grid therefore gains 2 rows. DefaultIfEmpty keeps Max from throwing
            ' when the clipboard list is empty.
            Dim insert_row_count As Integer = selected_cell.RowIndex + clipboard_row_array.Count
            Dim clipboard_column_count As Integer = selected_cell.ColumnIndex + clipboard_row_array.Select(Function(x) x.Count).DefaultIfEmpty(0).Max()
            Dim existing_row_count As Integer = grid.Rows.Count
            Dim existing_column_count As Integer = grid.Columns.Count
            Dim last_grid_row_index As Integer = grid.Rows.Count - 1
            Dim last_grid_column_index As Integer = grid.Columns.Count - 1

            If insert_row_count > existing_row_count Then
                ' Each new row gets one Nothing-valued cell per column and is inserted at the old
                ' end position. Later insertions push earlier ones down, which does not matter
                ' because all of them are empty.
                For missing_index As Integer = existing_row_count To insert_row_count - 1
                    Dim new_grid_row As New GridRow
                    For k = 1 To PrimaryGrid.Columns.Count
                        new_grid_row.Cells.Add(New GridCell(Nothing))
                    Next
                    CType(grid.Rows, CustomCollection(Of GridElement)).Insert(last_grid_row_index + 1, new_grid_row)
                Next
            End If

            ' Rows are added before columns, so this loop also gives the new rows their extra
            ' empty-string cell along with the existing rows.
            If clipboard_column_count > existing_column_count Then
                For missing_column_index As Integer = existing_column_count To clipboard_column_count - 1
                    For Each grid_row As GridRow In PrimaryGrid.Rows
                        grid_row.Cells.Insert(last_grid_column_index + 1, New GridCell(String.Empty))
                    Next

                    grid.Columns.Add(New GridColumn With {.MinimumWidth = 50, .AutoSizeMode = ColumnAutoSizeMode.Fill, _
                                                          .ResizeMode = ColumnResizeMode.None, .AllowEdit = True})
                Next
            End If
        End If

        Dim current_cell As GridCell
        Dim current_grid_column As Integer
        Dim raw_data_string As String
        Dim converter_object As ISupergridColumnDisplayUnits

        ' FlatRows is used so that the next clipboard line goes to the next row in the order it is
        ' shown. The loop stops once every clipboard line has been used.
        For Each grid_element As Object In grid.FlatRows
            If base_clip_row_index > clipboard_row_array.Count - 1 Then Exit For

            Dim current_grid_row_base As GridRow = TryCast(grid_element, GridRow)
            ' The precedence here is (not a GridRow) OrElse (anchor row not reached yet AndAlso
            ' this row does not hold the anchor). Once the anchor row has been found, every later
            ' GridRow is pasted into.
            If current_grid_row_base Is Nothing OrElse Not current_row_pasted AndAlso Not current_grid_row_base.Cells.Contains(selected_cell) Then Continue For

            current_row_pasted = True
            current_grid_column = selected_cell.ColumnIndex
            Dim current_column_count As Integer = current_grid_row_base.Cells.Count - 1
            ' Set values starting from the top most row
            While current_grid_column <= current_column_count
                If base_clip_column_index > clipboard_row_array(base_clip_row_index).Count - 1 Then
                    Exit While
                End If
                Dim current_grid_column_base As GridColumn = grid.Columns.Item(current_grid_column)
                ' A hidden column uses no clipboard field, because the jump skips the field-index
                ' increment. Example: anchor in column 0 and column 1 hidden, so "a{tab}b" puts a
                ' in column 0 and b in column 2.
                If Not current_grid_column_base.Visible Then
                    GoTo continue_handler
                End If
                current_cell = current_grid_row_base.Cells.Item(current_grid_column)
                If Not current_cell.IsReadOnly AndAlso current_cell.AllowEdit AndAlso current_grid_column_base.AllowEdit Then
                    converter_object = TryCast(current_grid_column_base, ISupergridColumnDisplayUnits)
                    raw_data_string = clipboard_row_array(base_clip_row_index)(base_clip_column_index)
                    Dim test_result As Double
                    Dim test_fresult As Double? = Nothing

                    ' The conversion is chosen by the cell's current value. A CostUnitValue cell
                    ' takes the raw string through CType. Otherwise, text that parses as a Double
                    ' is stored as a Double whatever the cell held before, with numericOnly not
                    ' applying. Other text goes to the later branches. Double.TryParse uses the
                    ' current culture.
                    If TypeOf current_cell.Value Is CostUnitValue Then
                        Dim n_value As CostUnitValue = CType(raw_data_string, CostUnitValue)
                        current_cell.Value = n_value
                    ElseIf Double.TryParse(raw_data_string, test_result) Then
                        test_fresult = test_result
                        ' For unit-aware columns the number is stored in base units. It is kept as
                        ' typed when the column already displays base units, and is otherwise
                        ' converted from the display unit by the column's UnitConverter.
                        If converter_object IsNot Nothing AndAlso test_fresult.HasValue Then
                            current_cell.Value = If(converter_object.DisplayBaseUnits, test_fresult, _
                                                    converter_object.UnitConverter.ConvertToBase(test_fresult.Value))
                        ElseIf converter_object IsNot Nothing Then
                        Else
                            current_cell.Value = test_fresult
                        End If

                    ElseIf TypeOf current_cell.Value Is UUBase.Common.Math.Units.Cost.unit Then
                        current_cell.Value = Units.Cost.ParseString(raw_data_string)

                    ElseIf TypeOf current_cell.Value Is Double Then
                        If Double.TryParse(raw_data_string, test_result) Then
                            current_cell.Value = test_result
                        End If

                    ElseIf Not numericOnly AndAlso Not TypeOf current_grid_column_base Is CalteNor.StromaSuperGrid.Columns.ColumnDouble Then
                        current_cell.Value = raw_data_string
                    End If
                End If
                ' Pasted cells are selected, including read-only ones that were skipped. Those
                ' skipped cells still use up their clipboard field, so later fields stay in line
                ' with the source columns.
                current_cell.IsSelected = True
                base_clip_column_index += 1
continue_handler:
                current_grid_column += 1
            End While
            ' The next row starts again at the first field of the next clipboard line.
            base_clip_column_index = 0
            base_clip_row_index += 1
        Next grid_element

    End Sub

    ''' <summary>
    ''' Exchanges the cell objects of two columns in every top-level GridRow. The GridColumn objects
    ''' themselves stay in place. Indices outside the column range make it do nothing, which is how
    ''' the Move methods stop at the edges.
    ''' </summary>
    Public Sub SwapColumns(ByVal selected_column_index As Integer, ByVal other_column_index As Integer)
        Dim current_grid_row As GridRow
        Dim current_cell As GridCell

        If selected_column_index >= 0 AndAlso selected_column_index <= PrimaryGrid.Columns.Count - 1 AndAlso other_column_index >= 0 AndAlso other_column_index <= PrimaryGrid.Columns.Count - 1 Then
        Else
            Return
        End If

        Dim cell_list As New List(Of GridCell)
        Dim target_cell_list As New List(Of GridCell)

        ' The lists are filled in row order, so position i holds the cell from the i-th GridRow
        ' that had one. The second loop looks each row up by its Index.
        For Each grid_element As GridElement In PrimaryGrid.Rows
            current_grid_row = TryCast(grid_element, GridRow)
            If current_grid_row IsNot Nothing Then
                For Each current_cell In current_grid_row.Cells
                    If current_cell.ColumnIndex = selected_column_index Then
                        cell_list.Add(current_cell)
                    End If
                    If current_cell.ColumnIndex = other_column_index Then
                        target_cell_list.Add(current_cell)
                    End If
                Next
            End If
        Next

        For Each grid_element As GridElement In PrimaryGrid.Rows
            current_grid_row = TryCast(grid_element, GridRow)
            If current_grid_row IsNot Nothing Then
                current_grid_row.Cells.Item(selected_column_index) = target_cell_list(current_grid_row.Index)
                current_grid_row.Cells.Item(other_column_index) = cell_list(current_grid_row.Index)
            End If
        Next

        ' The selection moves with the data: the source column is deselected and the target column
        ' becomes selected.
        PrimaryGrid.SetSelectedColumns(selected_column_index, 1, False)
        PrimaryGrid.SetSelectedColumns(other_column_index, 1, True)

    End Sub
    Public Sub MoveSelectedColumnRight()
        Dim first_column As Integer

        ' Runs only with exactly one column selected. At the last column the index is out of range
        ' and SwapColumns ignores it.
        If PrimaryGrid.SelectedColumnCount <> 1 Then Return

        first_column = CType(CType(PrimaryGrid.SelectedColumns(0), GridColumn).ColumnIndex, Integer)
        SwapColumns(first_column, first_column + 1)

    End Sub
    Public Sub MoveSelectedColumnLeft()
        Dim first_column As Integer

        ' At column 0 the target index -1 fails the range check in SwapColumns, so nothing
        ' happens.
        If PrimaryGrid.SelectedColumnCount <> 1 Then Return
        first_column = CType(CType(PrimaryGrid.SelectedColumns(0), GridColumn).ColumnIndex, Integer)
        SwapColumns(first_column, first_column - 1)

    End Sub
    ''' <summary>
    ''' Out-of-range indices return quietly. Both rows are cast with CType, so the elements at those
    ''' indices must be GridRows or the cast throws.
    ''' </summary>
    Public Sub SwapRows(ByVal selected_row_index As Integer, ByVal other_row_index As Integer)

        If selected_row_index < 0 OrElse _
             selected_row_index > PrimaryGrid.Rows.Count - 1 OrElse _
             other_row_index < 0 OrElse other_row_index > PrimaryGrid.Rows.Count - 1 Then Return

        Dim selected_grid_row As GridRow
        selected_grid_row = CType(PrimaryGrid.Rows.Item(selected_row_index), GridRow)
        Dim other_grid_row As GridRow
        other_grid_row = CType(PrimaryGrid.Rows.Item(other_row_index), GridRow)

        PrimaryGrid.Rows.Item(selected_row_index) = other_grid_row
        PrimaryGrid.Rows.Item(other_row_index) = selected_grid_row

        ' The selection follows the moved row, from its old position to its new one.
        PrimaryGrid.SetSelectedRows(selected_row_index, 1, False)
        PrimaryGrid.SetSelectedRows(other_row_index, 1, True)

    End Sub
    Public Sub MoveSelectedRowUp()
        ' Only a single selected row can be moved. The first and last rows are left in place by
        ' the range check in SwapRows.
        If PrimaryGrid.SelectedRowCount <> 1 Then Return
        Dim selected_row_index As Integer = CType(CType(PrimaryGrid.SelectedRows(0), GridRow).Index, Integer)
        SwapRows(selected_row_index, selected_row_index - 1)
    End Sub

    Public Sub MoveSelectedRowDown()
        If PrimaryGrid.SelectedRowCount <> 1 Then Return
        Dim selected_row_index As Integer = CType(CType(PrimaryGrid.SelectedRows(0), GridRow).Index, Integer)
        SwapRows(selected_row_index, selected_row_index + 1)
    End Sub

    ''' <summary>
    ''' The position comes from the rightmost index among selected columns and selected cells, or
    ''' from the last column when nothing is selected. An empty-string cell goes in at last_column +
    ''' 1 in each row, and a new editable fill-width GridColumn is added to the end of the column
    ''' collection. Example: 3 columns and a cell in column 0 selected puts the cells at index 1.
    ''' </summary>
    Public Sub InsertEmptyColumnOnRight()
        Dim last_column As Integer = -1
        For Each grid_element As GridElement In PrimaryGrid.SelectedColumns
            last_column = System.Math.Max(CType(grid_element, GridColumn).ColumnIndex, last_column)
        Next

        For Each grid_element As GridElement In PrimaryGrid.SelectedCells
            last_column = System.Math.Max(CType(grid_element, GridCell).ColumnIndex, last_column)
        Next

        If last_column = -1 Then
            last_column = PrimaryGrid.Columns.Count - 1
        End If

        For Each grid_element As GridElement In PrimaryGrid.Rows
            ' Each element of Rows is cast with CType, so the panel must hold only GridRows here.
            CType(grid_element, GridRow).Cells.Insert(last_column + 1, New GridCell(String.Empty))
        Next

        PrimaryGrid.Columns.Add(New GridColumn With {.MinimumWidth = 50, .AutoSizeMode = ColumnAutoSizeMode.Fill, _
                                                      .ResizeMode = ColumnResizeMode.None, .AllowEdit = True})
        ' ClearAll drops the old selection before the new column is selected, so later edits act
        ' on it.
        PrimaryGrid.ClearAll()
        PrimaryGrid.SetSelectedColumns(last_column + 1, 1, True)
    End Sub

    ''' <summary>
    ''' Inserts a row of Nothing-valued cells, one per column, below the lowest selected row or
    ''' selected cell's row. With no selection it goes below the last row. The new row then becomes
    ''' the only selection.
    ''' </summary>
    Public Sub InsertEmptyRowBelow()
        Dim last_row_index As Integer

        last_row_index = -1

        For Each grid_element As GridRow In PrimaryGrid.SelectedRows
            last_row_index = System.Math.Max(CType(grid_element, GridRow).Index, last_row_index)
        Next

        For Each grid_element As GridCell In PrimaryGrid.SelectedCells
            last_row_index = System.Math.Max(CType(grid_element, GridCell).RowIndex, last_row_index)
        Next

        If last_row_index = -1 Then
            last_row_index = PrimaryGrid.Rows.Count - 1
        End If

        Dim new_grid_row As GridRow
        new_grid_row = New GridRow()
        Dim current_count As Integer = PrimaryGrid.Columns.Count
        For k = 1 To current_count
            new_grid_row.Cells.Add(New GridCell(Nothing))
        Next
        CType(PrimaryGrid.Rows, CustomCollection(Of GridElement)).Insert(last_row_index + 1, new_grid_row)

        PrimaryGrid.ClearAll()
        PrimaryGrid.SetSelectedRows(last_row_index + 1, 1, True)

    End Sub

    ''' <summary>
    ''' Removes selected rows and the rows of selected cells, then selects the row above the removed
    ''' block's lowest index, with 0 as the floor.
    ''' </summary>
    Public Sub RemoveSelectedRows()
        Dim selected_grid_row_collection As List(Of GridRow)
        Dim index As Integer
        Dim is_sorted As Boolean

        selected_grid_row_collection = New List(Of GridRow)
        ' Store the selected rows
        For Each grid_element As Object In PrimaryGrid.SelectedRows
            Dim selected_grid_row As GridRow = TryCast(grid_element, GridRow)
            If selected_grid_row Is Nothing Then Continue For
            selected_grid_row_collection.Add(selected_grid_row)
        Next
        ' If all rows are to be deleted, then keep the first one
        If selected_grid_row_collection.Count = PrimaryGrid.Rows.Count AndAlso PrimaryGrid.Rows.Count > 0 Then
            selected_grid_row_collection.RemoveAt(0)
        End If

        For Each grid_cell_element As Object In PrimaryGrid.SelectedCells
            Dim selected_grid_cell As GridCell = TryCast(grid_cell_element, GridCell)
            If selected_grid_cell Is Nothing Then Continue For

            ' Finish any edit in progress
            If selected_grid_cell.IsEditorCell Then
                ' Ends any open edit before its row can be removed.
                selected_grid_cell.EndEdit()
            End If

            If selected_grid_row_collection.Contains(selected_grid_cell.GridRow) Then Continue For
            selected_grid_row_collection.Add(selected_grid_cell.GridRow)
        Next
        If selected_grid_row_collection.Count = 0 Then Return
        is_sorted = PrimaryGrid.KeepRowsSorted
        ' Sorting is paused during removal and restored afterwards, so rows are not reordered
        ' between Remove calls.
        PrimaryGrid.KeepRowsSorted = False
        For Each selected_grid_row As GridRow In selected_grid_row_collection
            ' This check keeps at least one row even when rows added through selected cells bring
            ' the collection back to the full row set. Example: 2 rows with a cell selected in
            ' each: the first row is removed, and the second is kept because the count is then 1.
            If PrimaryGrid.Rows.Count <= 1 Then
                Continue For
            End If
            PrimaryGrid.Rows.Remove(selected_grid_row)
        Next
        PrimaryGrid.KeepRowsSorted = is_sorted
        index = CType(selected_grid_row_collection.Min(Function(s) s.Index), Integer) - 1
        PrimaryGrid.ClearAll()
        PrimaryGrid.SetSelectedRows(If(index < 0, 0, index), 1, True)
    End Sub

    ''' <summary>
    ''' Removes columns that are selected or hold a selected cell. It never reduces the panel below
    ''' one column and does nothing if it already has only one. The removed cells go from every row
    ''' first, then the GridColumn objects are removed, in that order. The selection then moves to
    ''' the column left of the lowest removed index, with 0 as the floor.
    ''' </summary>
    Public Sub RemoveSelectedColumns()
        Dim selected_grid_column_collection As List(Of GridColumn)
        Dim selected_grid_column As GridColumn
        Dim current_grid_row As GridRow
        Dim selected_grid_cell_collection As List(Of GridCell)
        Dim index As Integer

        If PrimaryGrid.Columns.Count <= 1 Then
            Return
        End If

        ' Store the columns that are selected or hold a selected cell
        selected_grid_column_collection = New List(Of GridColumn)
        For Each grid_element As GridColumn In PrimaryGrid.Columns
            selected_grid_column = TryCast(grid_element, GridColumn)
            ' Precedence is (no selected cells AndAlso not selected) OrElse already collected, so
            ' a column is kept when it has either kind of selection.
            If Not selected_grid_column.SelectedCellCount > 0 AndAlso Not selected_grid_column.IsSelected OrElse selected_grid_column_collection.Contains(selected_grid_column) Then
                Continue For
            End If
            selected_grid_column_collection.Add(selected_grid_column)
        Next
        ' If all columns are to be deleted, then keep the first one
        If selected_grid_column_collection.Count = PrimaryGrid.Columns.Count Then
            selected_grid_column_collection.RemoveAt(0)
        End If
        If selected_grid_column_collection.Count = 0 Then Return

        ' Step 1) For each row in table remove all the selected cells
        For Each grid_element As GridElement In PrimaryGrid.Rows
            current_grid_row = TryCast(grid_element, GridRow)
            If current_grid_row Is Nothing Then Continue For
            ' Matching cells are gathered first and then removed, because removing them while
            ' enumerating Cells would change the collection during the loop.
            selected_grid_cell_collection = New List(Of GridCell)
            For Each selected_grid_cell As GridCell In current_grid_row.Cells
                If selected_grid_cell Is Nothing OrElse Not selected_grid_column_collection.Contains(selected_grid_cell.GridColumn) Then
                    Continue For
                End If
                selected_grid_cell_collection.Add(selected_grid_cell)
            Next
            For Each selected_grid_cell As GridCell In selected_grid_cell_collection
                current_grid_row.Cells.Remove(selected_grid_cell)
            Next
        Next

        ' Remove selected columns from the primary grid but not from the underlying datasource.
        For Each grid_element As GridColumn In selected_grid_column_collection
            If PrimaryGrid.Columns.Count <= 1 Then
                Continue For
            End If
            ' ColumnIndex is read for each removal, after the earlier removals. The count check
            ' keeps the last remaining column.
            PrimaryGrid.Columns.RemoveAt(grid_element.ColumnIndex)
        Next
        index = selected_grid_column_collection.Min(Function(s) s.ColumnIndex) - 1
        PrimaryGrid.ClearAll()
        PrimaryGrid.SetSelectedColumns(If(index < 0, 0, index), 1, True)
    End Sub

    ''' <summary>
    ''' Finds the paste anchor. In order: the first entry of SelectedCells, the first cell of the
    ''' first selected row, the row-0 cell of the first selected column, and then the active cell.
    ''' It may return Nothing. Derived controls can override it to choose another anchor.
    ''' </summary>
    Protected Overridable Function GetTopLeftSelectedCell() As GridCell
        Dim top_left_selected_cell As GridCell

        If PrimaryGrid.SelectedCellCount > 0 Then
            top_left_selected_cell = CType(PrimaryGrid.SelectedCells(0), GridCell)
        ElseIf PrimaryGrid.SelectedRowCount > 0 AndAlso PrimaryGrid.Columns.Count > 0 Then
            top_left_selected_cell = CType(CType(PrimaryGrid.SelectedRows(0), GridRow).Cells(0), GridCell)
        ElseIf PrimaryGrid.SelectedColumnCount > 0 AndAlso PrimaryGrid.Rows.Count > 0 Then
            Dim selected_column_index As Integer = CType(CType(PrimaryGrid.SelectedColumns(0), GridColumn).ColumnIndex, Integer)
            top_left_selected_cell = CType(CType(PrimaryGrid.Rows(0), GridRow).Cells(selected_column_index), GridCell)
        Else
            ' Nothing is selected
            top_left_selected_cell = PrimaryGrid.ActiveCell
        End If

        Return top_left_selected_cell
    End Function

    ''' <summary>
    ''' Checks every selected top-level row that shows a check box and is not yet checked. Rows
    ''' already checked are skipped, so their Checked value is not set again.
    ''' </summary>
    Public Sub CheckSelectedRows()
        Dim grid_element As GridRow
        For Each element As GridElement In PrimaryGrid.Rows
            grid_element = TryCast(element, GridRow)
            If grid_element Is Nothing OrElse Not grid_element.IsSelected OrElse grid_element.Checked OrElse Not grid_element.ShowCheckBox Then
                Continue For
            End If
            grid_element.Checked = True
        Next element
    End Sub

    ''' <summary>
    ''' The opposite of CheckSelectedRows: clears the check on selected top-level rows that show a
    ''' check box and are checked.
    ''' </summary>
    Public Sub UnCheckSelectedRows()
        Dim grid_element As GridRow
        For Each element As GridElement In PrimaryGrid.Rows
            grid_element = TryCast(element, GridRow)
            If grid_element Is Nothing OrElse Not grid_element.IsSelected Then Continue For
            If Not grid_element.ShowCheckBox OrElse Not grid_element.Checked Then Continue For
            grid_element.Checked = False
        Next element
    End Sub

    ''' <summary>
    ''' Gives odd rows the alternate tint when alternation is on, and the normal tint otherwise.
    ''' Example: row 3 gets the alternate color and row 4 the normal one. A negative odd index also
    ''' counts as odd, because -1 Mod 2 is -1, which is not 0.
    ''' </summary>
    Public Shared Function GetRowErrorColor(ByVal rowIndex As Integer, Optional alternateRowColors As Boolean = True) As System.Drawing.Color

        Dim normalColor As System.Drawing.Color = System.Drawing.Color.FromArgb(243, 230, 230)
        Dim alternateColor As System.Drawing.Color = System.Drawing.Color.FromArgb(235, 214, 214)

        If rowIndex Mod 2 <> 0 Then
            If alternateRowColors Then Return alternateColor
        End If
        Return normalColor
    End Function

    ''' <summary>
    ''' Same odd and even rule as GetRowErrorColor, with grey tints for read-only rows.
    ''' </summary>
    Public Shared Function GetRowReadOnlyColor(ByVal rowIndex As Integer, Optional alternateRowColors As Boolean = True) As System.Drawing.Color
        Dim normalColor As Color = Color.FromArgb(235, 237, 239)
        Dim alternateColor As Color = Color.FromArgb(220, 225, 230)

        If rowIndex Mod 2 <> 0 Then
            If alternateRowColors Then Return alternateColor
        End If
        Return normalColor
    End Function

    ''' <summary>
    ''' Same odd and even rule, using white and a very light grey.
    ''' </summary>
    Public Shared Function GetRowStandardAlternatingColor(ByVal rowIndex As Integer, Optional alternateRowColors As Boolean = True) As System.Drawing.Color
        Dim normalColor As Color = Color.White
        Dim alternateColor As Color = Color.FromArgb(249, 249, 249)

        If rowIndex Mod 2 <> 0 Then
            If alternateRowColors Then Return alternateColor
        End If
        Return normalColor
    End Function

    ''' <summary>
    ''' Makes sure the BeginEdit handler below is attached only once, however many times the key
    ''' handler runs.
    ''' </summary>
    Private m_ctrlBeginEditAttached As Boolean

    ''' <summary>
    ''' Keyboard shortcuts for the grid: Ctrl+C, Ctrl+V, Ctrl+X, Ctrl+D fill-down, Ctrl+A, and
    ''' Delete or Backspace to clear. ModifierKeys must be exactly Control, so Ctrl+Shift
    ''' combinations fall through. Every key pressed with Control alone is marked handled, even one
    ''' that is not a shortcut.
    ''' </summary>
    Public Overridable Sub KeyDown_CopyPaste_Handler(ByVal sender As Object, ByVal e As KeyEventArgs)
        Dim current_table_cell As GridCell
        ' Get the row and cell of the active element
        Dim explicitly_selected_row As GridRow

        If Not m_ctrlBeginEditAttached Then
            m_ctrlBeginEditAttached = True
            ' While Control alone is held, cell editing is refused, so a Ctrl shortcut does not
            ' open an editor on the active cell.
            AddHandler SuperGridControl1.BeginEdit, Sub(s As Object, eargs As GridEditEventArgs)
                                                        If ModifierKeys = Keys.Control Then
                                                            eargs.Cancel = True
                                                        End If
                                                    End Sub
        End If

        ' With an editor open, the keys are left to the editor so that text editing and its own
        ' copy and paste still work.
        If GridControl.ActiveEditor IsNot Nothing Then Return

        current_table_cell = TryCast(GridControl.ActiveElement, GridCell)
        explicitly_selected_row = TryCast(GridControl.ActiveElement, GridRow)
        ' Shortcuts need an active cell or row. Ctrl+D with an active row passes Nothing, and
        ' CopyValueFromCellAbove then does nothing.
        If current_table_cell Is Nothing And explicitly_selected_row Is Nothing Then Return

        If ModifierKeys = Keys.Control AndAlso e.KeyValue = Keys.C Then
            CopyCellsToClipboard(PrimaryGrid, ControlChars.Tab)
            e.Handled = True
        ElseIf ModifierKeys = Keys.Control AndAlso e.KeyValue = Keys.V Then
            PasteItemsIntoSelectedCells(PreventNonNumericPaste, RetainEmptyEntries, AllowableTableGrowth)
            e.Handled = True
        ElseIf ModifierKeys = Keys.Control AndAlso e.KeyValue = Keys.X Then
            ' Cut copies first and then clears, so the clipboard holds the values from before they
            ' were cleared.
            CopyCellsToClipboard(PrimaryGrid, ControlChars.Tab)
            DeleteSelectedItems()
            e.Handled = True
        ElseIf ModifierKeys = Keys.Control AndAlso e.KeyValue = Keys.D Then
            CopyValueFromCellAbove(current_table_cell)
            e.Handled = True
        ElseIf ModifierKeys = Keys.Control AndAlso e.KeyValue = Keys.A Then
            PrimaryGrid.SelectAll()
            e.Handled = True
        ElseIf ModifierKeys = Keys.None Then
            If e.KeyValue = Keys.Delete OrElse e.KeyValue = Keys.Back Then
                DeleteSelectedItems()
                e.Handled = True
            End If
        End If

        If ModifierKeys = Keys.Control Then
            e.Handled = True
        End If

    End Sub

#Region " ContextMenu "

    ''' <summary>
    ''' Chooses the cell, column or row menu from the element under a right-click and shows it at
    ''' the screen position of the mouse. The shared menu bar is emptied on every click, including
    ''' clicks that show no menu. A chosen menu that is Nothing, because it was never attached, also
    ''' shows nothing.
    ''' </summary>
    Public Sub MouseClickHandler_Click(ByVal sender As Object, ByVal e As MouseEventArgs)

        Dim group_panel As GridPanel
        group_panel = PrimaryGrid
        MainContextMenuBar.Items.Clear()

        If (e.Button And MouseButtons.Right) = MouseButtons.Right And TypeOf Me.GridControl.GetElementAt(e.Location) Is GridCell Then
            Me.GridContextMenu = Me.CellContextMenu
        ElseIf (e.Button And MouseButtons.Right) = MouseButtons.Right And TypeOf Me.GridControl.GetElementAt(e.Location) Is GridColumnHeader Then
            Me.GridContextMenu = Me.ColumnContextMenu
        ElseIf (e.Button And MouseButtons.Right) = MouseButtons.Right And TypeOf Me.GridControl.GetElementAt(e.Location) Is GridRow Then
            Me.GridContextMenu = Me.RowContextMenu
        Else
            Return
        End If

        If Me.GridContextMenu Is Nothing Then Return
        ' The chosen menu is added to the bar's items before Popup is called, with PrimaryGrid
        ' passed to Popup.
        MainContextMenuBar.Items.AddRange(New BaseItem() {Me.GridContextMenu})
        Me.GridContextMenu.Popup(MousePosition, group_panel)
    End Sub
    ''' <summary>
    ''' Creates a new cell menu and routes its Clear, Copy, Paste and Cut items to the same methods
    ''' used by the keyboard shortcuts. Calling it again replaces the menu with a fresh one.
    ''' </summary>
    Public Sub AttachBasicCellContextMenu()
        Dim result As New BasicCellContextMenu
        CellContextMenu = result
        AddHandler result.ClearPressed, AddressOf ContextMenu_ClearPressed
        AddHandler result.CopyPressed, AddressOf ContextMenu_CopyPressed
        AddHandler result.PastePressed, AddressOf ContextMenu_PastePressed
        AddHandler result.CutPressed, AddressOf ContextMenu_CutPressed
    End Sub

    ''' <summary>
    ''' Column menu: the four clipboard items plus move left or right, insert to the right, and
    ''' delete. Each goes to the matching column method.
    ''' </summary>
    Public Sub AttachBasicColumnContextMenu()
        Dim result As New BasicColumnContextMenu
        ColumnContextMenu = result
        AddHandler result.ClearPressed, AddressOf ContextMenu_ClearPressed
        AddHandler result.CopyPressed, AddressOf ContextMenu_CopyPressed
        AddHandler result.PastePressed, AddressOf ContextMenu_PastePressed
        AddHandler result.CutPressed, AddressOf ContextMenu_CutPressed
        AddHandler result.MoveColumnLeft, AddressOf ContextMenu_MoveColumnLeft
        AddHandler result.MoveColumnRight, AddressOf ContextMenu_MoveColumnRight
        AddHandler result.InsertPressed, AddressOf ContextMenu_InsertColumn
        AddHandler result.DeletePressed, AddressOf ContextMenu_DeleteColumn
    End Sub

    ''' <summary>
    ''' Row menu: the four clipboard items plus move up or down, insert below, and delete. Each goes
    ''' to the matching row method.
    ''' </summary>
    Public Sub AttachBasicRowContextMenu()
        Dim result As New BasicRowContextMenu
        RowContextMenu = result
        AddHandler result.ClearPressed, AddressOf ContextMenu_ClearPressed
        AddHandler result.CopyPressed, AddressOf ContextMenu_CopyPressed
        AddHandler result.PastePressed, AddressOf ContextMenu_PastePressed
        AddHandler result.CutPressed, AddressOf ContextMenu_CutPressed
        AddHandler result.MoveRowUp, AddressOf ContextMenu_MoveRowUp
        AddHandler result.MoveRowDown, AddressOf ContextMenu_MoveRowDown
        AddHandler result.InsertPressed, AddressOf ContextMenu_InsertRow
        AddHandler result.DeletePressed, AddressOf ContextMenu_DeleteRow
    End Sub

    ''' <summary>
    ''' Replaces whatever cell menu is attached with a menu that checks or unchecks the selected
    ''' rows. After this call a right-click on a cell offers only those two actions.
    ''' </summary>
    Public Sub AttachCheckUncheckMenu()
        Dim new_check_row_handler As New RowCheckingContextMenu
        CellContextMenu = new_check_row_handler
        AddHandler new_check_row_handler.CheckPressed, AddressOf CheckSelectedRows
        AddHandler new_check_row_handler.UnCheckPressed, AddressOf UnCheckSelectedRows
    End Sub


    ''' <summary>
    ''' Clear does the same as the Delete key: editable values are set to Nothing, and rows and
    ''' columns stay in place.
    ''' </summary>
    Public Sub ContextMenu_ClearPressed(ByVal sender As Object, ByVal e As EventArgs)
        DeleteSelectedItems()
    End Sub
    Public Sub ContextMenu_CopyPressed(ByVal sender As Object, ByVal e As EventArgs)
        CopyCellsToClipboard(PrimaryGrid, ControlChars.Tab)
    End Sub

    Public Sub ContextMenu_CutPressed(ByVal sender As Object, ByVal e As EventArgs)
        CopyCellsToClipboard(PrimaryGrid, ControlChars.Tab)
        DeleteSelectedItems()
    End Sub

    Public Sub ContextMenu_PastePressed(ByVal sender As Object, ByVal e As EventArgs)
        PasteItemsIntoSelectedCells(PreventNonNumericPaste, RetainEmptyEntries, AllowableTableGrowth)
    End Sub

    Public Sub ContextMenu_DeleteRow(ByVal sender As Object, ByVal e As EventArgs)
        RemoveSelectedRows()
    End Sub
    Public Sub ContextMenu_MoveRowUp(ByVal sender As Object, ByVal e As EventArgs)
        MoveSelectedRowUp()
    End Sub
    Public Sub ContextMenu_MoveRowDown(ByVal sender As Object, ByVal e As EventArgs)
        MoveSelectedRowDown()
    End Sub
    Public Sub ContextMenu_InsertRow(ByVal sender As Object, ByVal e As EventArgs)
        InsertEmptyRowBelow()
    End Sub

    Public Sub ContextMenu_DeleteColumn(ByVal sender As Object, ByVal e As EventArgs)
        RemoveSelectedColumns()
    End Sub
    Public Sub ContextMenu_MoveColumnRight(ByVal sender As Object, ByVal e As EventArgs)
        MoveSelectedColumnRight()
    End Sub
    Public Sub ContextMenu_MoveColumnLeft(ByVal sender As Object, ByVal e As EventArgs)
        MoveSelectedColumnLeft()
    End Sub
    Public Sub ContextMenu_InsertColumn(ByVal sender As Object, ByVal e As EventArgs)
        InsertEmptyColumnOnRight()
    End Sub
#End Region

    ''' <summary>
    ''' Shows the panel's title row with the given text. The height is changed only when a positive
    ''' value is passed, so the default of -1 keeps the current height.
    ''' </summary>
    Public Sub AddTitle(ByVal title As String, Optional height As Integer = -1)
        PrimaryGrid.Title.Visible = True

        CType(PrimaryGrid.Title, GridTextRow).Text = title
        If height > 0 Then
            CType(PrimaryGrid.Title, GridTextRow).RowHeight = height
        End If
    End Sub
    ''' <summary>
    ''' Builds the title markup: MainTitle in bold and centered, followed by a resource format
    ''' string. That string receives href_str as argument 1, and as argument 2 the hide or show
    ''' text, chosen by whether the header is currently visible.
    ''' </summary>
    Public Function GetFullTitleWithShowDetails(ByVal href_str As String) As String
        Return String.Format("<div align=center><b>{0}</b>" & My.Resources.Strings.str_href_details_div, Me.MainTitle, href_str, _
                             If(PrimaryGrid.Header.Visible, My.Resources.Strings.str_hide, My.Resources.Strings.str_show))
    End Function
End Class
