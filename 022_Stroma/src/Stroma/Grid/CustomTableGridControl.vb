' Wraps UU_UnitGrid1 and exposes part of its primary grid: row deletion, selection, deleted rows,
' clipboard copy and paste. RowHeaderClick and RowDeleted from the inner grid are raised again
' with this control as sender. Pasting reads tab-separated clipboard text and writes it over
' existing rows from the insertion cell, trimmed to the grid's bounds. It can optionally append
' new rows for lines that did not fit.
Option Strict On
Option Explicit On

Imports DevComponents.DotNetBar.SuperGrid

Namespace Stroma.Grid
<System.ComponentModel.LicenseProvider(GetType(Licensing.ProtectedLicenseProvider))> _
Partial Public Class CustomTableGridControl
    Inherits GridControl

#Region " Additional Member support "

    '
    ' support RowHeaderClick event through to the primary grid element
    '
    Public Event RowHeaderClick(sender As Object, e As GridRowHeaderClickEventArgs)
    Public Event RowDeleted(sender As Object, e As GridRowDeletedEventArgs)
    '
    ' support Record Deletion
    '
    Public Property AllowRowDelete() As Boolean
        Get
            Return Me.UU_UnitGrid1.PrimaryGrid.AllowRowDelete
        End Get
        Set(value As Boolean)
            Me.UU_UnitGrid1.PrimaryGrid.AllowRowDelete = value
        End Set
    End Property

    ''' <summary>
    ''' Returns a new list on each call, copied from the inner grid's current selection.
    ''' </summary>
    Public Overrides ReadOnly Property SelectedElements As List(Of Object)
        Get
            Dim returnVal As New List(Of Object)

            For Each element As GridElement In Me.UU_UnitGrid1.GetSelectedElements()
                returnVal.Add(element)
            Next

            Return returnVal
        End Get
    End Property

    Public Sub PasteFromClipboard(ByVal insertionPoint As DevComponents.DotNetBar.SuperGrid.GridCell, Optional expandRows As Boolean = False)

        If Clipboard.ContainsText() Then
            ' Blank lines are dropped, so they never write or create a row.
            Dim lines As String() = Clipboard.GetText().Split(New String() {Environment.NewLine}, StringSplitOptions.RemoveEmptyEntries)
            Dim startRow As Integer = insertionPoint.RowIndex
            Dim startCol As Integer = insertionPoint.ColumnIndex

            For row As Integer = 0 To (System.Math.Min(Me.UU_UnitGrid1.PrimaryGrid.Rows.Count - startRow, lines.Length) - 1)
                Dim currentRow As GridRow
                Dim values As String()
                Dim cellCount As Integer

                ' DirectCast throws if a row at this index is not a GridRow.
                currentRow = DirectCast(Me.UU_UnitGrid1.PrimaryGrid.Rows(row + startRow), GridRow)

                values = lines(row).Split(ControlChars.Tab)

                ' Values past the row's last cell are ignored.
                cellCount = System.Math.Min(currentRow.Cells.Count - startCol, values.Length) - 1

                For column As Integer = 0 To cellCount
                    currentRow.Cells(column + startCol).Value = values(column)
                Next
            Next
            ' add extra rows (OUTSIDE of the above logic) if we have them
            If expandRows Then
                Dim firstNewRowIndex = Me.UU_UnitGrid1.PrimaryGrid.Rows.Count - startRow
                For i As Integer = firstNewRowIndex To lines.Length - 1
                    Dim nextRow As New GridRow()
                    Dim values As String() = lines(i).Split(ControlChars.Tab)
                    Dim cellCount As Integer = System.Math.Min(Me.UU_UnitGrid1.PrimaryGrid.Columns.Count - startCol, values.Length) - 1
                    ' Empty leading cells keep pasted values lined up under the insertion column.
                    For column As Integer = 0 To startCol - 1
                        nextRow.Cells.Add(New GridCell())
                    Next
                    For column As Integer = 0 To cellCount
                        Dim nextCell As New GridCell()
                        nextCell.Value = values(column)
                        nextRow.Cells.Add(nextCell)
                    Next
                    'Otherwise the cell is NOT "automatically" added to the grid when a cell is changed
                    Me.UU_UnitGrid1.PrimaryGrid.Rows.Add(nextRow)
                Next
            End If

        End If
    End Sub

    Public Sub CopySelectedCellsToClipboard()
        ' Copied cells are separated by tabs, matching the format that PasteFromClipboard splits.
        UU_UnitGrid1.PrimaryGrid.CopySelectedCellsToClipboard(False, False, ControlChars.Tab, False)
    End Sub

    '
    ' Hide/Show deleted records
    '
    Public Sub PurgeDeletedRows()
        Me.UU_UnitGrid1.PrimaryGrid.PurgeDeletedRows()
    End Sub
    Public ReadOnly Property DeletedRows As IEnumerable
        Get
            Return Me.UU_UnitGrid1.PrimaryGrid.DeletedRows
        End Get
    End Property
    '
    ' Fine tune the UU_UnitGrid to handle the events we want to handle 
    ' - RowHeaderClick
    ' - RowDeleted
    '
    Private Sub CustomTableGridControl_RowHeaderClick(sender As Object, e As GridRowHeaderClickEventArgs) Handles UU_UnitGrid1.RowHeaderClick
        ' Re-raised with Me as sender, so subscribers see this control rather than the inner grid.
        RaiseEvent RowHeaderClick(Me, e)
    End Sub
    Private Sub CustomTableGridControl_RowDeleted(sender As Object, e As GridRowDeletedEventArgs) Handles UU_UnitGrid1.RowDeleted
        RaiseEvent RowDeleted(Me, e)
    End Sub

#End Region

    Shared Sub New()
        ' Runs once per type before first use, and throws if the license provider rejects the
        ' type.
        System.ComponentModel.LicenseManager.Validate(GetType(CustomTableGridControl))
    End Sub

End Class
End Namespace
