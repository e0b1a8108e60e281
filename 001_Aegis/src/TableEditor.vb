' Edits an EditableTableItem's string table in a SuperGrid dialog. The constructor keeps a
' snapshot of the item's rows and fills the grid. Every cell value change then rebuilds the whole
' table from the grid and writes it straight into the item, so the item reflects edits while the
' form is open. Ribbon buttons run grid operations, and their enabled state follows the current
' selection. On closing, any result other than OK writes the snapshot back, and once the form has
' closed the item reference is dropped so later grid events no longer touch it.
Imports System.ComponentModel
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.SuperGrid
Imports CalteNor.DotNetBarExtensions

Public Class TableEditor
    Inherits ChildFormSuperClass

#Region "Private members"

    ''' <summary>
    ''' The item being edited; set to Nothing after the form closes, which
    ''' StoreTableDataFromStromaGrid checks before writing anything.
    ''' </summary>
    Private _sourceElement As EditableTableItem
    ''' <summary>
    ''' Snapshot of the item's table at open: a new outer array with each non-null row cloned. It
    ''' stays Nothing when the item had no table, and then Nothing is what a cancelled edit
    ''' restores.
    ''' </summary>
    Private _tableData As String()()

#End Region

    ''' <summary>
    ''' The editor of an editable report table: the grid shows the item's cells and every edit goes
    ''' straight into the item; a copy of the table is kept to put back unless OK closes it.
    ''' </summary>
    Public Sub New(item As EditableTableItem)
        MyBase.New()
        InitializeComponent()
        _sourceElement = item
        If item.TableData IsNot Nothing Then
            ' Rows that are Nothing stay Nothing in the snapshot; the strings themselves are
            ' shared, which is enough because strings are immutable.
            _tableData = item.TableData.Select(Function(r) If(r Is Nothing, Nothing, CType(r.Clone(), String()))).ToArray()
            ' The length check keeps LoadTableIntoGrid's Max call away from an empty sequence,
            ' which would throw.
            If item.TableData.Length > 0 Then LoadTableIntoGrid(item.TableData)
        End If
        AddHandler FormClosed, AddressOf TableEditor_FormClosed
        AddHandler HelpButtonClicked, AddressOf esql_HelpRequested
    End Sub

#Region "Private methods"
    ''' <summary>One grid column per cell of the longest row, one grid row per table row.</summary>
    Private Sub LoadTableIntoGrid(table As String()())
        ' The column count comes from the longest row, with Nothing rows counting as 0. For rows
        ' of lengths 3, Nothing and 1, this gives 3 columns.
        Dim columnCount = table.Max(Function(r) If(r Is Nothing, 0, r.Length))
        For i As Integer = 1 To columnCount
            StromaGrid1.PrimaryGrid.Columns.Add(New GridColumn With {.MinimumWidth = 50, .AutoSizeMode = ColumnAutoSizeMode.Fill,
                                                                    .ResizeMode = ColumnResizeMode.None, .AllowEdit = True})
        Next
        For Each r In table
            Dim values(columnCount - 1) As Object
            For i As Integer = 0 To columnCount - 1
                ' Short and Nothing rows are padded with empty strings, so the row of length 1
                ' above becomes its value followed by two empty cells. A later store writes these
                ' padded rows back into the item.
                values(i) = If(r IsNot Nothing AndAlso i < r.Length, r(i), String.Empty)
            Next
            StromaGrid1.PrimaryGrid.Rows.Add(New GridRow(values))
        Next
    End Sub

    Private Sub TableEditor_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs)
        ' FormClosed runs after OnFormClosing has done any restore, so clearing the reference here
        ' turns later CellValueChanged events into no-ops.
        _sourceElement = Nothing
    End Sub

    Private Sub okButton_Click(sender As Object, e As System.EventArgs) Handles okButton.Click
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub abortButton_Click(sender As Object, e As System.EventArgs) Handles abortButton.Click
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

#End Region

#Region "Protected methods"

    ''' <summary>
    ''' Override to restore the original table data when the changes are not confirmed.
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnFormClosing(e As FormClosingEventArgs)
        MyBase.OnFormClosing(e)
        ' Any close without DialogResult OK puts the snapshot back and discards the edits already
        ' written into the item while the form was open.
        If DialogResult <> Windows.Forms.DialogResult.OK Then
            _sourceElement.TableData = _tableData
        End If
    End Sub

#End Region

#Region "Ribbon controls"

#Region "StromaGrid1 events"

    Private Sub StromaGrid1_SelectionChanged(sender As Object, e As EventArgs) Handles StromaGrid1.SelectionChanged
        ' Moving rows or columns needs exactly one selected row or column; removing, cutting,
        ' copying, pasting and clearing need only some selection, and single cells count too.
        rowUpButton.Enabled = StromaGrid1.PrimaryGrid.SelectedRowCount = 1
        moveRowDown.Enabled = StromaGrid1.PrimaryGrid.SelectedRowCount = 1
        columnRightButton.Enabled = StromaGrid1.PrimaryGrid.SelectedColumnCount = 1
        columnLeftButton.Enabled = StromaGrid1.PrimaryGrid.SelectedColumnCount = 1
        removeColumnButton.Enabled = StromaGrid1.PrimaryGrid.SelectedColumnCount > 0 OrElse StromaGrid1.PrimaryGrid.SelectedCellCount > 0
        removeRowButton.Enabled = StromaGrid1.PrimaryGrid.SelectedRowCount > 0 OrElse StromaGrid1.PrimaryGrid.SelectedCellCount > 0
        btn_paste.Enabled = StromaGrid1.PrimaryGrid.SelectedColumnCount > 0 OrElse StromaGrid1.PrimaryGrid.SelectedCellCount > 0 OrElse StromaGrid1.PrimaryGrid.SelectedRowCount > 0
        btn_cut.Enabled = StromaGrid1.PrimaryGrid.SelectedColumnCount > 0 OrElse StromaGrid1.PrimaryGrid.SelectedCellCount > 0 OrElse StromaGrid1.PrimaryGrid.SelectedRowCount > 0
        btn_copy.Enabled = StromaGrid1.PrimaryGrid.SelectedColumnCount > 0 OrElse StromaGrid1.PrimaryGrid.SelectedCellCount > 0 OrElse StromaGrid1.PrimaryGrid.SelectedRowCount > 0
        clearCellContents.Enabled = StromaGrid1.PrimaryGrid.SelectedColumnCount > 0 OrElse StromaGrid1.PrimaryGrid.SelectedCellCount > 0 OrElse StromaGrid1.PrimaryGrid.SelectedRowCount > 0
    End Sub


    Private Sub StromaGrid1_CellValueChanged(sender As Object, e As EventArgs) Handles StromaGrid1.CellValueChanged
        ' Each change rebuilds the whole table rather than patching one cell, so the item takes on
        ' the grid's full current contents, including its current row and column layout.
        StoreTableDataFromStromaGrid()
    End Sub

#End Region

#Region "Button events"

    Private Sub btn_paste_Click(sender As Object, e As EventArgs) Handles btn_paste.Click
        StromaGrid1.PasteItemsIntoSelectedCells(False, False, True)
    End Sub

    Private Sub btn_cut_Click(sender As Object, e As EventArgs) Handles btn_cut.Click
        ' Copying comes first, as tab-separated text, because the next call deletes the selected
        ' items.
        CopyCellsToClipboard(StromaGrid1.PrimaryGrid, ControlChars.Tab)
        StromaGrid1.DeleteSelectedItems()
    End Sub

    Private Sub btn_copy_Click(sender As Object, e As EventArgs) Handles btn_copy.Click
        CopyCellsToClipboard(StromaGrid1.PrimaryGrid, ControlChars.Tab)
    End Sub

    Private Sub removeColumnButton_Click(sender As Object, e As EventArgs) Handles removeColumnButton.Click
        StromaGrid1.RemoveSelectedColumns()
    End Sub

    Private Sub removeRowButton_Click(sender As Object, e As EventArgs) Handles removeRowButton.Click
        StromaGrid1.RemoveSelectedRows()
    End Sub

    Private Sub insertRowButton_Click(sender As Object, e As EventArgs) Handles insertRowButton.Click
        StromaGrid1.InsertEmptyRowBelow()
    End Sub


    Private Sub insertColumnButton_Click(sender As Object, e As EventArgs) Handles insertColumnButton.Click
        StromaGrid1.InsertEmptyColumnOnRight()
    End Sub

    Private Sub columnRightButton_Click(sender As Object, e As EventArgs) Handles columnRightButton.Click
        StromaGrid1.MoveSelectedColumnRight()
    End Sub

    Private Sub columnLeftButton_Click(sender As Object, e As EventArgs) Handles columnLeftButton.Click
        StromaGrid1.MoveSelectedColumnLeft()
    End Sub

    Private Sub rowUpButton_Click(sender As Object, e As EventArgs) Handles rowUpButton.Click
        StromaGrid1.MoveSelectedRowUp()
    End Sub

    Private Sub moveRowDown_Click(sender As Object, e As EventArgs) Handles moveRowDown.Click
        StromaGrid1.MoveSelectedRowDown()
    End Sub

    Private Sub clearCellContents_Click(sender As Object, e As EventArgs) Handles clearCellContents.Click
        StromaGrid1.DeleteSelectedItems()
    End Sub

#End Region

#End Region

#Region "Non-ribbon controls"


#End Region

#Region "Helper methods"
    ''' <summary>
    ''' Builds a column with the same editing and sizing settings that LoadTableIntoGrid uses
    ''' inline.
    ''' </summary>
    Private Function CreateStromaGridTableColumn() As GridColumn
        Return New GridColumn() With {.AllowEdit = True, .ResizeMode = ColumnResizeMode.None, .AutoSizeMode = ColumnAutoSizeMode.Fill, .MinimumWidth = 50}
    End Function

    Private Sub StoreTableDataFromStromaGrid()
        If _sourceElement Is Nothing Then
            Return
        End If
        Dim tableGrid As New List(Of String())
        For Each row As DevComponents.DotNetBar.SuperGrid.GridRow In StromaGrid1.PrimaryGrid.Rows
            Dim dataRow As New List(Of String)
            For Each cell As DevComponents.DotNetBar.SuperGrid.GridCell In row.Cells
                ' Cells holding Nothing are stored as empty strings, and each stored row holds
                ' exactly as many strings as its grid row has cells.
                dataRow.Add(If(cell.Value Is Nothing, String.Empty, cell.Value.ToString))
            Next
            tableGrid.Add(dataRow.ToArray)
        Next
        ' Replaces the item's table with newly built arrays, so the snapshot's arrays are left as
        ' they were.
        _sourceElement.TableData = tableGrid.ToArray
    End Sub

#End Region

#Region "Help context"

    Private Sub esql_HelpRequested(sender As Object, hevent As System.ComponentModel.CancelEventArgs)

        ' Opens the help topic for this editor window when the title bar help button is clicked.
        AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_EDITABLE_TABLE___EDITOR_WINDOW)

    End Sub

#End Region

End Class
