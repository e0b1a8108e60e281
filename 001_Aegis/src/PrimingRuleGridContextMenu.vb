' Builds a right-click menu for a SuperGrid panel with five entries (add new row, delete,
' duplicate, copy, paste) and re-raises each entry's click as a public event for the owning form
' to handle. Before the menu opens, Popup reads the panel's current selection together with the
' caller-set RowSelected flag to decide which entries are enabled, then hands off to the base
' class to show the menu. Callers should set RowSelected before calling Popup, because Popup reads
' the flag at that moment.
Imports DevComponents.DotNetBar.SuperGrid
Imports DevComponents.DotNetBar
Imports System.Drawing
Imports CalteNor


Public Class PrimingRuleGridContextMenu
    Inherits BasicGridContextMenu


#Region "Events"

    Public Event CopyPressed(sender As Object, e As System.EventArgs)
    Public Event PastePressed(sender As Object, e As System.EventArgs)
    Public Event NewRowPressed(sender As Object, e As System.EventArgs)
    Public Event DeletePressed(sender As Object, e As System.EventArgs)
    Public Event DuplicatePressed(sender As Object, e As System.EventArgs)


#End Region

#Region "Members"

    ''' <summary>
    ''' Read by Popup each time the menu opens. While it is False, copy, delete and duplicate stay
    ''' disabled whatever the grid selection is.
    ''' </summary>
    Private m_row_selected As Boolean

    Private m_new_row_button As DevComponents.DotNetBar.ButtonItem
    Private m_delete_rows_button As DevComponents.DotNetBar.ButtonItem
    Private m_duplicate_rows_button As DevComponents.DotNetBar.ButtonItem
    Private m_copy_button As DevComponents.DotNetBar.ButtonItem
    Private m_paste_cells_button As DevComponents.DotNetBar.ButtonItem

#End Region

    ''' <summary>The menu's entries: new row, delete, duplicate, copy and paste, each raising its event.</summary>
    Public Sub New()
        m_new_row_button = MenuEntry(My.Resources.UI_Strings.str_Add_New_Row, AddressOf OnNewRowPressed)
        m_delete_rows_button = MenuEntry(My.Resources.UI_Strings.str_Delete, AddressOf OnDeletePressed)
        m_duplicate_rows_button = MenuEntry(My.Resources.UI_Strings.str_Duplicate, AddressOf OnDuplicatePressed)
        m_copy_button = MenuEntry(My.Resources.UI_Strings.str_Copy, AddressOf OnCopyPressed)
        m_paste_cells_button = MenuEntry(My.Resources.UI_Strings.str_Paste, AddressOf OnPastePressed)
        ' The order in this array is the order the entries appear in the menu.
        SubItems.AddRange({m_new_row_button, m_delete_rows_button, m_duplicate_rows_button, m_copy_button, m_paste_cells_button})
    End Sub

#Region "Properties"
    Public Property RowSelected As Boolean
        Get
            Return m_row_selected
        End Get
        Set(value As Boolean)
            ' The flag is only stored here. Nothing is raised or refreshed, so a change takes
            ' effect at the next Popup.
            If (value <> m_row_selected) Then
                m_row_selected = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Each of these properties returns the same ButtonItem created in New, so changes a caller
    ''' makes to it persist across openings.
    ''' </summary>
    Public ReadOnly Property NewRowButton As DevComponents.DotNetBar.ButtonItem
        Get
            Return m_new_row_button
        End Get
    End Property

    Public ReadOnly Property DeleteRowsButton As DevComponents.DotNetBar.ButtonItem
        Get
            Return m_delete_rows_button
        End Get
    End Property

    Public ReadOnly Property DuplicateRowsButton As DevComponents.DotNetBar.ButtonItem
        Get
            Return m_duplicate_rows_button
        End Get
    End Property

    Public ReadOnly Property CopyButton As DevComponents.DotNetBar.ButtonItem
        Get
            Return m_copy_button
        End Get
    End Property

    Public ReadOnly Property PasteCellsButton As DevComponents.DotNetBar.ButtonItem
        Get
            Return m_paste_cells_button
        End Get
    End Property


#End Region

#Region "virtual"

    ''' <summary>
    ''' Enabling is worked out fresh on every call from the selection at that moment, then the base
    ''' Popup shows the menu at point p.
    ''' </summary>
    Public Overloads Overrides Sub Popup(p As Point, grid_panel As GridPanel)
        Dim b As Boolean = True
        Dim gcell As GridCell

        ' b ends False as soon as any selected cell is read-only. It stays True when no cells are
        ' selected.
        For Each gcell In grid_panel.SelectedCells
            If gcell.IsReadOnly Then
                b = False
                Exit For
            End If
        Next

        ' Paste and new row do not depend on the selection or the RowSelected flag.
        m_paste_cells_button.Enabled = True

        ' Example: 0 selected rows and 2 selected cells with RowSelected True gives (False OrElse
        ' True OrElse False) AndAlso True, which is True. With no selected rows or cells the
        ' result is False.
        m_copy_button.Enabled = ((grid_panel.SelectedRowCount > 0 AndAlso b) OrElse grid_panel.SelectedCellCount > 0 OrElse grid_panel.SelectedRowCount > 0) AndAlso m_row_selected

        m_delete_rows_button.Enabled = ((grid_panel.SelectedRowCount > 0 AndAlso b) OrElse grid_panel.SelectedCellCount > 0 OrElse grid_panel.SelectedRowCount > 0) AndAlso m_row_selected
        m_duplicate_rows_button.Enabled = ((grid_panel.SelectedRowCount > 0 AndAlso b) OrElse grid_panel.SelectedCellCount > 0 OrElse grid_panel.SelectedRowCount > 0) AndAlso m_row_selected
        m_new_row_button.Enabled = True

        ' Runs last, so the menu appears with the enabled states just set.
        MyBase.Popup(p)

    End Sub

#End Region

#Region "Events"

    ''' <summary>
    ''' Each handler forwards the sender and args it receives unchanged, so subscribers see whatever
    ''' sender the menu entry's click supplied.
    ''' </summary>
    Private Sub OnNewRowPressed(sender As Object, e As System.EventArgs)
        RaiseEvent NewRowPressed(sender, e)
    End Sub

    Private Sub OnDeletePressed(sender As Object, e As System.EventArgs)
        RaiseEvent DeletePressed(sender, e)
    End Sub

    Private Sub OnDuplicatePressed(sender As Object, e As System.EventArgs)
        RaiseEvent DuplicatePressed(sender, e)
    End Sub
    Private Sub OnCopyPressed(sender As Object, e As System.EventArgs)
        RaiseEvent CopyPressed(sender, e)

    End Sub

    Private Sub OnPastePressed(sender As Object, e As System.EventArgs)
        RaiseEvent PastePressed(sender, e)

    End Sub
#End Region


End Class
