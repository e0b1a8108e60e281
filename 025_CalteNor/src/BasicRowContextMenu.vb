' Builds a right-click menu for a SuperGrid panel with row and cell commands, and turns each click
' into a public event so the owning code does the actual work. The constructor creates the buttons
' through the base class's MenuEntry helper and wires each one to a private handler. Popup then
' enables or disables them from the panel's current selection before showing the menu. The menu
' itself never edits the grid, so listeners must handle the events. The shared constructor runs
' license validation once, before the first instance is made.
Imports System.ComponentModel
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.SuperGrid
<LicenseProvider(GetType(VisualLicenseProvider))>
Public Class BasicRowContextMenu
    Inherits BasicGridContextMenu

    ''' <summary>
    ''' Each event is raised with the clicked ButtonItem as sender and the click's EventArgs
    ''' unchanged, so the arguments say nothing about the grid and listeners must read the selection
    ''' themselves.
    ''' </summary>
    Public Event CopyPressed(sender As Object, e As EventArgs)
    Public Event CutPressed(sender As Object, e As EventArgs)
    Public Event ClearPressed(sender As Object, e As EventArgs)
    Public Event PastePressed(sender As Object, e As EventArgs)
    Public Event InsertPressed(sender As Object, e As EventArgs)
    Public Event DeletePressed(sender As Object, e As EventArgs)
    Public Event MoveRowUp(sender As Object, e As EventArgs)
    Public Event MoveRowDown(sender As Object, e As EventArgs)

    ''' <summary>
    ''' Each button is created once in the constructor and exposed read-only, so callers can restyle
    ''' or hide it but cannot replace it.
    ''' </summary>
    Private _insert_row_button As ButtonItem
    Public ReadOnly Property InsertRowButton As ButtonItem
        Get
            Return CType(_insert_row_button, ButtonItem)
        End Get
    End Property

    Private _delete_row_button As ButtonItem
    Public ReadOnly Property DeleteRowsButton As ButtonItem
        Get
            Return CType(_delete_row_button, ButtonItem)
        End Get
    End Property

    Private _row_move_up As ButtonItem
    Public ReadOnly Property MoveRowUpButton As ButtonItem
        Get
            Return CType(_row_move_up, ButtonItem)
        End Get
    End Property

    Private _row_move_down As ButtonItem
    Public ReadOnly Property MoveRowDownButton As ButtonItem
        Get
            Return CType(_row_move_down, ButtonItem)
        End Get
    End Property

    Private _clear_cells As ButtonItem
    Public ReadOnly Property ClearCellsButton As ButtonItem
        Get
            Return CType(_clear_cells, ButtonItem)
        End Get
    End Property

    Private _copy_cells As ButtonItem
    Public ReadOnly Property CellsCopyButton As ButtonItem
        Get
            Return CType(_copy_cells, ButtonItem)
        End Get
    End Property

    Private _paste_cells As ButtonItem
    Public ReadOnly Property PasteCellsButton As ButtonItem
        Get
            Return CType(_paste_cells, ButtonItem)
        End Get
    End Property

    Private _cut_cells As ButtonItem
    Public ReadOnly Property CutCellsButton As ButtonItem
        Get
            Return CType(_cut_cells, ButtonItem)
        End Get
    End Property

    ''' <summary>The menu's entries: insert, delete, move up and down, copy, cut, paste and clear, each raising its event.</summary>
    Public Sub New()
        _insert_row_button = MenuEntry("Insert", AddressOf InsertRowButton_Click)
        _delete_row_button = MenuEntry(My.Resources.Strings.str_Delete, AddressOf DeleteRowsButton_Click)
        _row_move_up = MenuEntry(My.Resources.Strings.str_Move_Up, AddressOf MoveRowUpButton_Click)
        _row_move_down = MenuEntry(My.Resources.Strings.str_Move_Down, AddressOf MoveRowDownButton_Click)
        _copy_cells = MenuEntry(My.Resources.Strings.str_Copy, AddressOf CellsCopyButton_Click)
        _cut_cells = MenuEntry(My.Resources.Strings.str_Cut, AddressOf CutCellsButton_Click)
        _paste_cells = MenuEntry(My.Resources.Strings.str_Paste, AddressOf PasteCellsButton_Click)
        _clear_cells = MenuEntry(My.Resources.Strings.str_Clear, AddressOf ClearCellsButton_Click)
        ' The order of this array is the order in which the entries appear in the menu.
        SubItems.AddRange(New BaseItem() {_insert_row_button, _delete_row_button, _row_move_up, _row_move_down, _copy_cells, _cut_cells, _paste_cells, _clear_cells})
    End Sub

    ''' <summary>
    ''' When grid_panel is Nothing the method does nothing and the menu is not shown. Popup never
    ''' changes Insert, so its Enabled state stays as the caller left it.
    ''' </summary>
    Public Overrides Sub Popup(p As Point, grid_panel As GridPanel)
        If Not grid_panel Is Nothing Then
            ' Starts True and turns False at the first read-only cell; selected items that are not
            ' GridCell objects are skipped.
            Dim can_clear_cells As Boolean = True
            For Each item As Object In grid_panel.SelectedCells
                Dim cell As GridCell = TryCast(item, GridCell)
                If cell IsNot Nothing AndAlso cell.IsReadOnly Then
                    can_clear_cells = False
                    Exit For
                End If
            Next

            ' Example: three cells are selected, one of them read-only, and no rows. Copy, paste
            ' and delete are enabled, and cut and clear are disabled. Both move entries are
            ' disabled because SelectedRowCount is 0.
            Dim has_selection As Boolean = (grid_panel.SelectedRowCount > 0) OrElse (grid_panel.SelectedCellCount > 0)
            ' Paste and copy are enabled whenever at least one row or cell is selected; clear and
            ' cut also need a selection with no read-only cell.
            Me._paste_cells.Enabled = has_selection
            Me._clear_cells.Enabled = can_clear_cells AndAlso has_selection
            Me._cut_cells.Enabled = can_clear_cells AndAlso has_selection
            Me._copy_cells.Enabled = has_selection

            Me._delete_row_button.Enabled = has_selection
            ' Moving needs exactly one selected row; two or more rows, or a cell-only selection,
            ' disable both directions.
            Me._row_move_down.Enabled = grid_panel.SelectedRowCount = 1
            Me._row_move_up.Enabled = grid_panel.SelectedRowCount = 1

            ' The menu is shown only after the Enabled flags are set, so it opens in the state
            ' that matches the current selection.
            MyBase.Popup(p)
        End If
    End Sub

    ''' <summary>
    ''' Each click handler only forwards to its event; with no subscriber the click has no effect.
    ''' </summary>
    Private Sub InsertRowButton_Click(sender As Object, e As EventArgs)
        RaiseEvent InsertPressed(sender, e)
    End Sub

    Private Sub DeleteRowsButton_Click(sender As Object, e As EventArgs)
        RaiseEvent DeletePressed(sender, e)
    End Sub

    Private Sub MoveRowUpButton_Click(sender As Object, e As EventArgs)
        RaiseEvent MoveRowUp(sender, e)
    End Sub

    Private Sub MoveRowDownButton_Click(sender As Object, e As EventArgs)
        RaiseEvent MoveRowDown(sender, e)
    End Sub

    Private Sub ClearCellsButton_Click(sender As Object, e As EventArgs)
        RaiseEvent ClearPressed(sender, e)
    End Sub

    Private Sub CellsCopyButton_Click(sender As Object, e As EventArgs)
        RaiseEvent CopyPressed(sender, e)
    End Sub

    Private Sub PasteCellsButton_Click(sender As Object, e As EventArgs)
        RaiseEvent PastePressed(sender, e)
    End Sub

    Private Sub CutCellsButton_Click(sender As Object, e As EventArgs)
        RaiseEvent CutPressed(sender, e)
    End Sub

    ''' <summary>
    ''' LicenseManager.Validate throws when no valid license is granted, so a failure here stops the
    ''' type from initializing and no menu can be created.
    ''' </summary>
    Shared Sub New()
        LicenseManager.Validate(GetType(BasicRowContextMenu))
    End Sub

End Class
