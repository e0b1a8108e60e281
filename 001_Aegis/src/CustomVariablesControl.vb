' A user control for editing a list of named custom variables in a two-column grid bound to the
' Variables list. Scenario variables are copied in through SetupVariables, and rows are then
' added, deleted, pasted or edited. After each change, HighlightErrorRows checks the rows for
' empty, invalid and duplicate names, marks bad rows and sets RowsInErrors. DiscardInvalidRows
' later drops those rows from the list. Rows can be copied to the clipboard as one "name,
' separator, value" line per row, and pasted back as tab-separated lines. The right-click menu
' works only after AttachBasicCellContextMenu has been called.
Imports System.ComponentModel
Imports System.Text
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.SuperGrid
Imports UUBase

Public Class CustomVariablesControl

    ''' <summary>
    ''' The grid's data source, which RefreshItems binds. Validation and DiscardInvalidRows read and
    ''' change this list, not the grid rows.
    ''' </summary>
    Public Variables As BindingList(Of CustomVariable)

    Private Const DEFAULT_NUM_BINDING_LIST As Integer = 5

    ''' <summary>
    ''' Colours only the Name cell of a row with an error; HighlightErrorRows sets the cell back to
    ''' white when the row is valid.
    ''' </summary>
    Private ReadOnly InvalidRowBackColor As Color = Color.DarkSalmon

    Private _rowContextMenu As CustomVariablesGridContextMenu

    ''' <summary>
    ''' Recomputed on every HighlightErrorRows pass; it is True when at least one bound row had an
    ''' error on the latest pass.
    ''' </summary>
    Public RowsInErrors As Boolean

    ''' <summary>
    ''' The grid shows Variables, an empty list until SetupVariables copies a scenario's variables in.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        ' The initial capacity of the backing list is only a sizing hint; the list starts empty.
        Variables = New BindingList(Of CustomVariable)(New List(Of CustomVariable)(DEFAULT_NUM_BINDING_LIST))
        VariablesGrid_Init()
        RefreshItems()
    End Sub

    ''' <summary>
    ''' Binds the columns by DataPropertyName to CustomVariable.Name and Value, with auto-generation
    ''' off, so the grid shows just these two columns. The order they are added in sets their
    ''' ColumnIndex (Name 0, Value 1), which ImportFromClipboard uses to index pasted fields.
    ''' HighlightErrorRows looks up the cell by the name "mColumnName".
    ''' </summary>
    Private Sub VariablesGrid_Init()
        Dim nameColumn = New GridColumn() With {
            .AutoSizeMode = ColumnAutoSizeMode.AllCellsExceptHeader,
            .AllowEdit = True,
            .ReadOnly = False,
            .Name = "mColumnName",
            .HeaderText = My.Resources.UI_Strings.str_Name1,
            .DataType = GetType(String),
            .EnableHeaderMarkup = True,
            .FilterEditType = FilterEditType.Default,
            .DataPropertyName = NameOf(CustomVariable.Name)
        }
        Dim valueColumn = New GridColumn() With {
            .AutoSizeMode = ColumnAutoSizeMode.ColumnHeader,
            .AllowEdit = True,
            .ReadOnly = False,
            .HeaderText = My.Resources.UI_Strings.str_Value1,
            .Name = "mColumnValue",
            .DataType = GetType(String),
            .EnableHeaderMarkup = True,
            .FilterEditType = FilterEditType.Default,
            .DataPropertyName = NameOf(CustomVariable.Value)
        }

        nameColumn.CellStyles.Default.Margin.Left = 5
        valueColumn.CellStyles.Default.Margin.Left = 5
        VariablesGrid.PrimaryGrid.AutoGenerateColumns = False
        VariablesGrid.PrimaryGrid.Columns.Clear()
        VariablesGrid.PrimaryGrid.Columns.Add(nameColumn)
        VariablesGrid.PrimaryGrid.Columns.Add(valueColumn)
    End Sub

    ''' <summary>
    ''' Appends new CustomVariable instances built from each name and value, so later grid edits
    ''' change these copies and not the caller's objects. Existing entries are not cleared, and a
    ''' Nothing argument does nothing.
    ''' </summary>
    Public Sub SetupVariables(variablesList As IEnumerable(Of CustomVariable))
        If variablesList Is Nothing Then Return
        For Each variable As CustomVariable In variablesList
            Variables.Add(New CustomVariable(variable.Name, variable.Value))
        Next
    End Sub

    Private Sub AddNewRow() Handles AddRowButton.Click
        Variables.AddNew()
        ' The new item is validated right away, so it gets an error mark if its defaults break a
        ' rule.
        HighlightErrorRows()

        'Set the newly selected row
        VariablesGrid.PrimaryGrid.SetSelectedRows(VariablesGrid.PrimaryGrid.Rows.Count - 1, 1, True)
        ' The Delete button is enabled only while at least one row is selected; the same check
        ' follows deletes and clicks.
        DeleteRowButton.Enabled = VariablesGrid.PrimaryGrid.SelectedRows.OfType(Of GridRow)().ToList().Any()
    End Sub

    Private Sub DeleteRow() Handles DeleteRowButton.Click
        Dim selectedRows As List(Of GridRow) = (VariablesGrid.PrimaryGrid.SelectedRows.OfType(Of GridRow)()).ToList()
        ' No selection means nothing happens. Confirmation is asked only when more than one row is
        ' selected, and a No answer cancels the delete.
        If selectedRows.Count = 0 OrElse (selectedRows.Count > 1 AndAlso Windows.Forms.MessageBox.Show(Me.ParentForm, String.Format(My.Resources.UI_Strings.str_Are_you_sure_you_want_to_delete_the18, selectedRows.Count), My.Resources.UI_Strings.str_Delete_selected_rows, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.No) Then Return

        Dim oldKeepRowsSorted As Boolean = VariablesGrid.PrimaryGrid.KeepRowsSorted
        ' Sorting is switched off during removal so that the positions counted in the loop stay in
        ' step with the rows; the earlier setting is put back afterwards.
        VariablesGrid.PrimaryGrid.KeepRowsSorted = False
        Dim rowIndex As Integer = -1
        Dim rowToSelect As Integer = rowIndex
        Dim rowRemoved As Boolean = False
        ' rowIndex tracks each kept row's position after removals, and rowToSelect becomes the
        ' first kept row that follows a removed one. For rows r0..r3 with r1 selected: r1 is
        ' removed and rowIndex goes back to 0; then r2 gets index 1, which is chosen.
        For Each row As GridRow In VariablesGrid.PrimaryGrid.Rows.ToList()
            rowIndex += 1
            If selectedRows.Contains(row) Then
                VariablesGrid.PrimaryGrid.Rows.Remove(row)
                rowIndex -= 1
                rowRemoved = True
            ElseIf rowRemoved Then
                rowToSelect = rowIndex
                rowRemoved = False
            End If
        Next

        ' When nothing is kept after the last removal, the last remaining row is selected. For
        ' rows r0,r1 with r1 removed, rowIndex ends at 0, so r0 is selected. If every row was
        ' removed, rowIndex is -1 and nothing is selected.
        If rowToSelect < 0 AndAlso rowIndex >= 0 Then rowToSelect = rowIndex

        VariablesGrid.PrimaryGrid.KeepRowsSorted = oldKeepRowsSorted

        If rowToSelect >= 0 Then VariablesGrid.PrimaryGrid.SetSelectedRows(rowToSelect, 1, True)
        DeleteRowButton.Enabled = VariablesGrid.PrimaryGrid.SelectedRows.OfType(Of GridRow)().ToList().Any()

        HighlightErrorRows()
    End Sub

    ''' <summary>
    ''' The menu bar is cleared on every click. The row menu pops up at the cursor only for a
    ''' right-click and only after a menu has been attached.
    ''' </summary>
    Private Sub OnVariablesGridMouseClick(sender As Object, e As MouseEventArgs)
        Dim grid As GridPanel = VariablesGrid.PrimaryGrid
        MainContextMenuBar.Items.Clear()
        If (e.Button And MouseButtons.Right) <> MouseButtons.Right Then Return
        If RowContextMenu Is Nothing Then Return

        MainContextMenuBar.Items.AddRange(New BaseItem() {RowContextMenu})
        RowContextMenu.Popup(Control.MousePosition, grid)
    End Sub

    Private Sub VariablesGrid_MouseClick(sender As Object, e As MouseEventArgs) Handles VariablesGrid.MouseClick
        DeleteRowButton.Enabled = VariablesGrid.PrimaryGrid.SelectedRows.OfType(Of GridRow)().ToList().Any()
    End Sub

    ''' <summary>
    ''' Every finished cell edit validates the whole grid again, so a rename can clear or create
    ''' duplicate marks on other rows.
    ''' </summary>
    Private Sub VariablesGrid_EndEdit(sender As Object, e As GridEditEventArgs) Handles VariablesGrid.EndEdit
        HighlightErrorRows()
    End Sub

    Private Sub HighlightErrorRows()
        ' Names are grouped case-insensitively by invariant lowercase, so "Path" and "PATH" form
        ' one group of two, and both rows get the duplicate error.
        Dim groupedVariables = Variables.Where(Function(item) Not String.IsNullOrEmpty(item.Name)).GroupBy(Function(item) item.Name.ToLowerInvariant()).Where(Function(x) x.Count > 1).ToList()

        RowsInErrors = False

        For Each row As GridRow In VariablesGrid.PrimaryGrid.Rows.ToList()
            Dim variable As CustomVariable = TryCast(row.DataItem, CustomVariable)
            If variable Is Nothing Then Continue For

            Dim errorText As String = String.Empty
            ' A row whose name and value are both empty is not an error. An empty name is flagged
            ' only when a value is present. Invalid characters take priority over duplicates.
            If String.IsNullOrEmpty(variable.Name) AndAlso Not String.IsNullOrEmpty(variable.Value) Then
                errorText = My.Resources.UI_Strings.str_variable_cannot_have_empty_name
            ElseIf Not String.IsNullOrEmpty(variable.Name) Then
                If Not CustomVariable.IsVariableValid(variable.Name) Then
                    errorText = My.Resources.UI_Strings.str_variable_contains_invalid_characters
                ElseIf groupedVariables.Any(Function(grouping) grouping.Key = variable.Name.ToLowerInvariant()) Then
                    errorText = My.Resources.UI_Strings.str_variable_already_exists
                End If
            End If

            row.InfoText = errorText

            ' Latches: once one row has set the flag, later valid rows cannot clear it.
            If Not RowsInErrors Then
                RowsInErrors = Not String.IsNullOrEmpty(errorText)
            End If

            row.RowStyles.Default.RowHeaderStyle.InfoRowImage = If(Not String.IsNullOrEmpty(errorText), My.Resources.error_red_small_16x16, Nothing)
            row.Cells("mColumnName").CellStyles.Default.Background.Color1 = If(Not String.IsNullOrEmpty(errorText), InvalidRowBackColor, Color.White)
        Next
    End Sub

    ''' <summary>
    ''' Removes every variable with an empty name or invalid characters, and every member of a
    ''' case-insensitive duplicate group; none of the duplicates is kept. It works on a snapshot
    ''' because the live list is changed inside the loop.
    ''' </summary>
    Public Sub DiscardInvalidRows()
        Dim invalidGroupNames As List(Of String) = Variables.Where(Function(item) Not String.IsNullOrEmpty(item.Name)).GroupBy(Function(item) item.Name.ToLowerInvariant).Where(Function(grouping) grouping.Count() > 1).Select(Function(grouping) grouping.Key).ToList()

        For Each variable As CustomVariable In Variables.ToList()
            If String.IsNullOrEmpty(variable.Name) OrElse Not CustomVariable.IsVariableValid(variable.Name) OrElse invalidGroupNames.Contains(variable.Name.ToLowerInvariant()) Then
                Variables.Remove(variable)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Creates a fresh context menu and routes its Copy, Paste, New row and Delete events to the
    ''' same actions as the toolbar buttons.
    ''' </summary>
    Public Sub AttachBasicCellContextMenu()
        Dim cellContextMenu As CustomVariablesGridContextMenu
        cellContextMenu = New CustomVariablesGridContextMenu(False)
        RowContextMenu = cellContextMenu
        AddHandler cellContextMenu.CopyPressed, AddressOf OnCellCopyPressed
        AddHandler cellContextMenu.PastePressed, AddressOf OnCellPastePressed
        AddHandler cellContextMenu.NewRowPressed, AddressOf OnCellNewRow
        AddHandler cellContextMenu.DeletePressed, AddressOf OnCellDelete
    End Sub

    Public Property RowContextMenu() As CustomVariablesGridContextMenu
        Get
            Return _rowContextMenu
        End Get
        Set(value As CustomVariablesGridContextMenu)
            _rowContextMenu = value
        End Set
    End Property

    Private Sub OnCellNewRow(sender As Object, e As EventArgs)
        AddNewRow()
    End Sub

    Private Sub OnCellDelete(sender As Object, e As EventArgs)
        DeleteRow()
    End Sub

    Private Sub OnCellCopyPressed(sender As Object, e As EventArgs)
        CopySelectedToClipboard(ControlChars.Tab)
    End Sub

    Private Sub OnCellPastePressed(sender As Object, e As EventArgs)
        ImportFromClipboard()
    End Sub

    Private Sub OnCopyAllToClipboardButtonClick(sender As Object, e As EventArgs) Handles CopyAllToClipboardButton.Click
        CopyAllToClipboard(ControlChars.Tab)
    End Sub

    Private Sub OnCopyAllToClipboardExcelButtonClick(sender As Object, e As EventArgs) Handles CopyAllToClipboardExcelButton.Click
        CopyAllToClipboard(ControlChars.Tab)
    End Sub

    Private Sub OnCopyAllToClipboardCsvButtonClick(sender As Object, e As EventArgs) Handles CopyAllToClipboardCsvButton.Click
        ' The CSV button joins fields with a semicolon; the other two copy buttons use a tab.
        CopyAllToClipboard(";"c)
    End Sub

    Private Sub CopyAllToClipboard(Optional separator As Char = ControlChars.Tab)
        Dim allVariables As String = GetAllVariables(separator)
        ' The clipboard is set only when there is text, because SetText rejects an empty string.
        If Not String.IsNullOrEmpty(allVariables) Then My.Computer.Clipboard.SetText(allVariables)
    End Sub

    ''' <summary>
    ''' Builds one line per row, for example "A" and "1" joined by a tab. A row whose name and value
    ''' are both empty gives only a tab, which is whitespace and is skipped; with ';' that row is
    ''' kept as ";".
    ''' </summary>
    Private Function GetAllVariables(Optional separator As Char = ControlChars.Tab) As String
        Dim [error] As String
        Dim sb As New StringBuilder()
        If VariablesGrid.PrimaryGrid.Rows.Count > 0 Then
            Dim rowVarValue As String
            For Each item As GridElement In VariablesGrid.PrimaryGrid.Rows
                Dim row As GridRow = TryCast(item, GridRow)
                If row Is Nothing Then Continue For
                rowVarValue = GetVarNameValueString(row, separator)
                If Not String.IsNullOrWhiteSpace(rowVarValue) Then sb.AppendLine(rowVarValue)
            Next
            [error] = sb.ToString()
        Else
            [error] = String.Empty
        End If
        Return [error]
    End Function

    Private Sub CopySelectedToClipboard(Optional separator As Char = ControlChars.Tab)
        Dim selectedVariables As String = GetSelectedVariables(separator, False)
        If Not String.IsNullOrEmpty(selectedVariables) Then My.Computer.Clipboard.SetText(selectedVariables)
    End Sub

    ''' <summary>
    ''' Same format as GetAllVariables, but only for the selected rows, in the order the grid lists
    ''' them as selected.
    ''' </summary>
    Private Function GetSelectedVariables(Optional separator As Char = ControlChars.Tab, Optional reserved As Boolean = False) As String
        Dim result As String
        Dim sb As New StringBuilder()
        If VariablesGrid.PrimaryGrid.SelectedRowCount <> 0 Then
            Dim rowVarValue As String
            For Each item As Object In VariablesGrid.PrimaryGrid.SelectedRows
                Dim row As GridRow = TryCast(item, GridRow)
                If row Is Nothing Then Continue For
                rowVarValue = GetVarNameValueString(row, separator)
                If Not String.IsNullOrWhiteSpace(rowVarValue) Then sb.AppendLine(rowVarValue)
            Next
            result = sb.ToString()
        Else
            result = String.Empty
        End If
        Return result
    End Function

    Private Function GetVarNameValueString(row As GridRow, separator As Char) As String
        Dim rowVarValue As String
        ' DirectCast passes Nothing through, which yields an empty string; a data item of another
        ' type would throw here.
        Dim variableIn As CustomVariable = DirectCast(row.DataItem, CustomVariable)
        If variableIn IsNot Nothing Then
            Dim varName As String = If(variableIn Is Nothing, String.Empty, variableIn.Name)
            Dim varValue As String = If(variableIn Is Nothing, String.Empty, variableIn.Value)
            rowVarValue = String.Format("{0}{1}{2}", varName, separator, varValue)
        Else
            rowVarValue = String.Empty
        End If
        Return rowVarValue
    End Function

    Private Sub ImportFromClipboard()
        ' Splitting on CR and LF as separate characters turns "a<TAB>b CRLF c<TAB>d" into
        ' "a<TAB>b", "", "c<TAB>d"; the empty entries are skipped in the loop.
        Dim lines As String() = My.Computer.Clipboard.GetText().Split(vbCrLf.ToCharArray())
        If lines Is Nothing OrElse lines.Count = 0 Then Return

        Dim varNameColumnIndex As Integer
        Dim varValueColumnIndex As Integer

        ' Each pasted line is read by the grid's column indices, Name field at 0 and Value field
        ' at 1 with the current column setup.
        For Each column As GridColumn In VariablesGrid.PrimaryGrid.Columns
            Select Case column.DataPropertyName
                Case NameOf(CustomVariable.Name)
                    varNameColumnIndex = column.ColumnIndex
                Case NameOf(CustomVariable.Value)
                    varValueColumnIndex = column.ColumnIndex
            End Select
        Next

        ' Pasting overwrites rows starting from the lowest selected row and moving down. With no
        ' selection (-1), or once past the last row, each line is appended as a new variable
        ' instead.
        Dim rowIndex As Integer = GetSelectedRowIndex()
        Dim rowsToAdd As New List(Of CustomVariable)
        For Each strLine As String In lines
            'Attention: IF 2nd is the last row then it is still transferred to the variable list
            ' - even if empty you will get an unwanted (empty) variable in the list
            ' - when tf applications are called active/non active comparision does not report changes
            ' => User will think data is not saved
            If String.IsNullOrEmpty(strLine) Then Continue For

            Dim varList As String() = strLine.Split(ControlChars.Tab)
            ' Only lines with exactly one tab are used. Text copied with the semicolon separator
            ' has one field per line, so it is ignored.
            If varList.Count <> 2 Then Continue For

            If rowIndex >= VariablesGrid.PrimaryGrid.Rows.Count OrElse rowIndex < 0 Then
                Dim newVariable As New CustomVariable() With {.Name = varList(varNameColumnIndex), .Value = varList(varValueColumnIndex)}
                Variables.Add(newVariable)
                rowsToAdd.Add(newVariable)
            Else
                Dim row As GridRow = CType(VariablesGrid.PrimaryGrid.Rows(rowIndex), GridRow)
                Dim existingVariable As CustomVariable = DirectCast(row.DataItem, CustomVariable)
                rowIndex += 1
                existingVariable.Name = varList(varNameColumnIndex)
                existingVariable.Value = varList(varValueColumnIndex)
                rowsToAdd.Add(existingVariable)
            End If
        Next
        ' Rebinding shows the appended items; the pasted items are then selected and the whole
        ' grid is checked again.
        RefreshItems()
        AddSelectedRowItems(rowsToAdd)
        HighlightErrorRows()
    End Sub

    Private Sub RefreshItems()
        VariablesGrid.PrimaryGrid.DataSource = Variables
    End Sub

    ''' <summary>
    ''' Clears the old selection, then selects the row of each item; the first row found also
    ''' becomes the active row. Items with no matching row are skipped.
    ''' </summary>
    Private Sub AddSelectedRowItems(items As IReadOnlyCollection(Of CustomVariable))
        ClearCurrentSelection()
        If items.Count = 0 Then Return
        Dim firstRow = True
        Dim row As GridRow
        For Each variable In items
            row = GetRowForCustomVariable(variable)
            If row Is Nothing Then Continue For
            row.IsSelected = True
            If Not firstRow Then
                Continue For
            End If

            row.SetActive()
            firstRow = False
        Next
    End Sub

    ''' <summary>
    ''' Matches by object reference, so a different instance with the same name and value is not
    ''' found.
    ''' </summary>
    Private Function GetRowForCustomVariable(variable As CustomVariable) As GridRow
        If variable IsNot Nothing Then
            If VariablesGrid.PrimaryGrid.Rows.Count = 0 Then Return Nothing
            For Each item As GridElement In VariablesGrid.PrimaryGrid.Rows
                Dim row As GridRow = TryCast(item, GridRow)
                If row Is Nothing Then Continue For
                If TryCast(row.DataItem, CustomVariable) IsNot variable Then Continue For
                Return row
            Next
        End If
        Return Nothing
    End Function

    Private Sub ClearCurrentSelection()
        ' Pending window messages are processed first, so queued UI work runs before the selection
        ' is reset.
        Application.DoEvents()
        If VariablesGrid.PrimaryGrid.Rows.Count > 0 Then
            VariablesGrid.PrimaryGrid.SetSelectedCells(0, 0, VariablesGrid.PrimaryGrid.Rows.Count, VariablesGrid.PrimaryGrid.Columns.Count, False)
        End If
        If VariablesGrid.PrimaryGrid.Rows.Count > 0 Then
            VariablesGrid.PrimaryGrid.SetActiveCell(Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Returns the smallest RowIndex among the selected rows (selected rows 3 and 1 give 1), or -1
    ''' when no selected element is a GridRow.
    ''' </summary>
    Private Function GetSelectedRowIndex() As Integer
        If VariablesGrid.PrimaryGrid.SelectedRowCount = 0 Then Return -1
        Dim selectedRowIndex As Integer = Integer.MaxValue
        For Each item As Object In VariablesGrid.PrimaryGrid.SelectedRows
            Dim row As GridRow = TryCast(item, GridRow)
            If row Is Nothing Then Continue For
            selectedRowIndex = Math.Min(selectedRowIndex, row.RowIndex)
        Next
        If selectedRowIndex = Integer.MaxValue Then selectedRowIndex = -1
        Return selectedRowIndex
    End Function

    ''' <summary>
    ''' Only the link whose href is "help" opens the variables help topic; other links are ignored.
    ''' </summary>
    Private Sub OnVariablesGridLinkClicked(sender As Object, e As MarkupLinkClickEventArgs) Handles NotificationLabel1.LinkClicked
        Dim linkString As String = e.HRef
        If linkString = "help" Then
            AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_VARIABLES_TAB)
        End If
    End Sub

End Class
