' Builds the context menu for a stope layout grid, turns each of its nine button clicks into a
' matching public event, and sets which items are enabled and visible each time it opens. The
' constructor creates the items, wires their Click handlers and adds them to SubItems in display
' order. The owner subscribes to the events and reads the items through the read-only properties.
' Popup scans the selected rows for rings tied to a blast or holding locked holes, applies the
' results together with AllowEdit and the selection count, and only then shows the menu through
' the base Popup.
Imports DevComponents.DotNetBar.SuperGrid

Public Class StopeLayoutGrid_ContextMenu
    Inherits CalteNor.BasicGridContextMenu

    Private _gridColumn1 As GridColumn
    Private _gridColumn2 As GridColumn
    Private _gridColumn3 As GridColumn
    Private _gridColumn4 As GridColumn

    ''' <summary>
    ''' Protected, so derived menus can reach the items directly, while the owner gets them only
    ''' through the read-only properties below.
    ''' </summary>
    Protected _EditNextBurdens As DevComponents.DotNetBar.ButtonItem
    Protected _EditPreviousBurdens As DevComponents.DotNetBar.ButtonItem
    Protected _EditAzimuthAngles As DevComponents.DotNetBar.ButtonItem
    Protected _EditDumpAngles As DevComponents.DotNetBar.ButtonItem
    Protected _cellCopy As DevComponents.DotNetBar.ButtonItem
    Protected _addRingBefore As DevComponents.DotNetBar.ButtonItem
    Protected _addRingAfter As DevComponents.DotNetBar.ButtonItem
    Protected _deleteRings As DevComponents.DotNetBar.ButtonItem
    Protected _mergeRings As DevComponents.DotNetBar.ButtonItem

#Region " Public Event below "
    Public ReadOnly Property EditNextBurdens As DevComponents.DotNetBar.ButtonItem
        Get
            Return _EditNextBurdens
        End Get
    End Property

    Public ReadOnly Property EditPreviousBurdens As DevComponents.DotNetBar.ButtonItem
        Get
            Return _EditPreviousBurdens
        End Get
    End Property

    Public ReadOnly Property EditAzimuthAngles As DevComponents.DotNetBar.ButtonItem
        Get
            Return _EditAzimuthAngles
        End Get
    End Property

    Public ReadOnly Property EditDumpAngles As DevComponents.DotNetBar.ButtonItem
        Get
            Return _EditDumpAngles
        End Get
    End Property
#End Region

    Public ReadOnly Property ButtonCopy As DevComponents.DotNetBar.ButtonItem
        Get
            Return _cellCopy
        End Get
    End Property

    Public ReadOnly Property AddRingBefore As DevComponents.DotNetBar.ButtonItem
        Get
            Return _addRingBefore
        End Get
    End Property

    Public ReadOnly Property AddRingAfter As DevComponents.DotNetBar.ButtonItem
        Get
            Return _addRingAfter
        End Get
    End Property

    Public ReadOnly Property DeleteRings As DevComponents.DotNetBar.ButtonItem
        Get
            Return _deleteRings
        End Get
    End Property

    Public ReadOnly Property MergeRings As DevComponents.DotNetBar.ButtonItem
        Get
            Return _mergeRings
        End Get
    End Property


    ''' <summary>
    ''' Each event is raised from the matching Click handler with that handler's sender and
    ''' arguments, so sender is the clicked ButtonItem, not this menu.
    ''' </summary>
    Public Event CopyPressed(sender As Object, e As EventArgs)

    Public Event EditNextBurdensPressed(sender As Object, e As EventArgs)
    Public Event EditPreviousBurdensPressed(sender As Object, e As EventArgs)
    Public Event EditDumpAnglesPressed(sender As Object, e As EventArgs)
    Public Event EditAzimuthAnglesPressed(sender As Object, e As EventArgs)


    Public Event AddRingBeforePressed(sender As Object, e As EventArgs)
    Public Event AddRingAfterPressed(sender As Object, e As EventArgs)
    Public Event DeleteRingPressed(sender As Object, e As EventArgs)
    Public Event MergeRingsPressed(sender As Object, e As EventArgs)


    Private _bAllowEdit As Boolean

    ''' <summary>
    ''' The setter only stores the flag and returns early when it is unchanged. Nothing reacts at
    ''' once; the new value takes effect at the next Popup, which reads it to show or hide the
    ''' editing items.
    ''' </summary>
    Public Property AllowEdit As Boolean
        Set(value As Boolean)
            If value = _bAllowEdit Then
                Return
            End If

            _bAllowEdit = value
        End Set
        Get
            Return _bAllowEdit
        End Get
    End Property


    ''' <summary>
    ''' The menu of the stope layout grid for its next/previous burden, azimuth and dump columns:
    ''' copy, the four column edits, add a ring before/after, delete and merge rings. allowEdit is
    ''' the grid's AllowEdit at creation (Popup hides the editing items without it).
    ''' </summary>
    Public Sub New(nextBurdenColumn As GridColumn, previousBurdenColumn As GridColumn, azimuthColumn As GridColumn, dumpColumn As GridColumn, allowEdit As Boolean)
        _gridColumn1 = nextBurdenColumn
        _gridColumn2 = previousBurdenColumn
        _gridColumn3 = azimuthColumn
        _gridColumn4 = dumpColumn
        _bAllowEdit = allowEdit

        _cellCopy = New DevComponents.DotNetBar.ButtonItem(String.Empty, My.Resources.UI_Strings.str_Copy)
        ' BeginGroup on the first edit item and on the first ring item splits the menu into three
        ' groups: copy, the four column edits, and the ring operations.
        _EditNextBurdens = New DevComponents.DotNetBar.ButtonItem(String.Empty, My.Resources.UI_Strings.str_Edit_Burden_Next) With {.BeginGroup = True}
        _EditPreviousBurdens = New DevComponents.DotNetBar.ButtonItem(String.Empty, My.Resources.UI_Strings.str_Edit_Burden_Previous)
        _EditAzimuthAngles = New DevComponents.DotNetBar.ButtonItem(String.Empty, My.Resources.UI_Strings.str_Edit_Azimuths)
        _EditDumpAngles = New DevComponents.DotNetBar.ButtonItem(String.Empty, My.Resources.UI_Strings.str_Edit_Dump_Angle)
        _addRingBefore = New DevComponents.DotNetBar.ButtonItem(String.Empty, My.Resources.UI_Strings.str_Add_Ring_Before) With {.BeginGroup = True}
        _addRingAfter = New DevComponents.DotNetBar.ButtonItem(String.Empty, My.Resources.UI_Strings.str_Add_Ring_After)
        _deleteRings = New DevComponents.DotNetBar.ButtonItem(String.Empty, My.Resources.UI_Strings.str_Delete_Ring)
        _mergeRings = New DevComponents.DotNetBar.ButtonItem(String.Empty, My.Resources.UI_Strings.str_MergeRings)

        ' Handlers are wired once here, so each click raises its event exactly once per item.
        AddHandler _cellCopy.Click, AddressOf _cellCopy_Click
        AddHandler _EditNextBurdens.Click, AddressOf _EditNextBurdens_Click
        AddHandler _EditPreviousBurdens.Click, AddressOf _EditPreviousBurdens_Click
        AddHandler _EditAzimuthAngles.Click, AddressOf _EditAzimuthAngles_Click
        AddHandler _EditDumpAngles.Click, AddressOf _EditDumpAngles_Click
        AddHandler _addRingBefore.Click, AddressOf _addRingBefore_click
        AddHandler _addRingAfter.Click, AddressOf _addRingAfter_click
        AddHandler _deleteRings.Click, AddressOf _deleteRings_click
        AddHandler _mergeRings.Click, AddressOf _mergeRings_click

        ' The order in this array is the order the items appear in the menu.
        SubItems.AddRange({_cellCopy, _EditNextBurdens, _EditPreviousBurdens, _EditAzimuthAngles, _EditDumpAngles,
                           _addRingBefore, _addRingAfter, _deleteRings, _mergeRings})
    End Sub

    ''' <summary>
    ''' Sets each item's state from the current selection and AllowEdit and then opens the menu.
    ''' When grid_panel is Nothing it returns before the base Popup, so no menu appears.
    ''' </summary>
    Public Overrides Sub Popup(p As Point, grid_panel As GridPanel)
        ' Example: Simple visibility control based on selection:
        ' Here we disable certain menu items if a row is not selected. Note that this code
        ' can also be part of the menu commands themselves instead of the Popup event
        ' of the menu. 

        If grid_panel Is Nothing Then Exit Sub

        Dim bContainsLockedRow As Boolean = False
        Dim bEditDisabled As Boolean = False
        ' SelectedRowCount counts every selected row, including rows the loop below skips, so
        ' merge and add-ring decisions use the raw count.
        Dim bShowMergeRingsMenuItem As Boolean = grid_panel.SelectedRowCount > 1


        ' Skips entries that are not live, visible grid rows or that have no
        ' StopeLayoutGrid_BindingRow as their data item. Both flags only ever go from False to
        ' True.
        For Each oRow As Object In grid_panel.SelectedRows
            Dim gRow As GridRow = TryCast(oRow, GridRow)
            If gRow Is Nothing OrElse gRow.IsDeleted OrElse gRow.IsInsertRow OrElse gRow.Visible = False Then
                Continue For
            End If
            Dim gBindRow As StopeLayoutGrid_BindingRow = TryCast(gRow.DataItem, StopeLayoutGrid_BindingRow)

            If gBindRow Is Nothing = True Then
                Continue For
            End If

            ' One ring associated with a blast is enough to disable the column edits and delete
            ' for the whole selection. The check runs before the locked-row early continue, so
            ' every remaining row is still tested for it.
            If bEditDisabled = False AndAlso RingEntityAccessors.RingAssociatedWithBlast(gBindRow.AssociatedRingEntity) Then
                bEditDisabled = True
            End If

            ' Once a locked ring is found, the locked-hole test is skipped for the remaining rows;
            ' the blast test above still runs for them.
            If bContainsLockedRow = True Then
                Continue For
            End If
            If gBindRow.AssociatedRingEntity.ContainsLockedHoles = True Then
                bContainsLockedRow = True
            End If
        Next
        ' Adding a ring needs exactly one selected row and ignores the blast and lock flags.
        _addRingAfter.Enabled = grid_panel.SelectedRowCount = 1
        _addRingBefore.Enabled = grid_panel.SelectedRowCount = 1

        Dim bEnableMenuItem As Boolean
        ' The edits and delete are enabled only when no selected ring is blast-linked or locked.
        ' For example, with one locked row and one clean row selected, bContainsLockedRow is True
        ' and all five items are disabled. An empty selection leaves both flags False, so they
        ' stay enabled.
        If bEditDisabled Then
            bEnableMenuItem = False
        Else
            bEnableMenuItem = Not bContainsLockedRow
        End If

        _EditNextBurdens.Enabled = bEnableMenuItem
        _EditPreviousBurdens.Enabled = bEnableMenuItem
        _EditDumpAngles.Enabled = bEnableMenuItem
        _EditAzimuthAngles.Enabled = bEnableMenuItem

        ' A count of exactly 1 gives the singular label. Zero or two or more selected rows give
        ' the plural label.
        _deleteRings.Text = If(grid_panel.SelectedRowCount = 1, My.Resources.UI_Strings.str_Delete_Ring, My.Resources.UI_Strings.str_Delete_Rings)
        _deleteRings.Enabled = bEnableMenuItem

        ' Merge needs at least two selected rows and ignores blast and lock state. It is visible
        ' only if editing is also allowed.
        _mergeRings.Enabled = bShowMergeRingsMenuItem
        _mergeRings.Visible = bShowMergeRingsMenuItem AndAlso Me.AllowEdit


        ' These seven items are hidden when AllowEdit is False, whatever their Enabled state. Copy
        ' is left out of the array, so it is always shown. Merge is left out because its
        ' visibility is set above.
        Dim ics() As DevComponents.DotNetBar.ButtonItem = New DevComponents.DotNetBar.ButtonItem() {_addRingAfter, _addRingBefore, _EditNextBurdens, _EditPreviousBurdens, _EditDumpAngles, _EditAzimuthAngles, _deleteRings}

        For idx As Integer = 0 To ics.Length - 1
            ics(idx).Visible = Me.AllowEdit
        Next

        ' Show the menu now.
        MyBase.Popup(p)
    End Sub




    ''' <summary>
    ''' The Click handlers pass sender and e through unchanged. Any logic that acts on the selection
    ''' belongs to the subscriber, not the menu.
    ''' </summary>
    Private Sub _cellCopy_Click(sender As Object, e As EventArgs)
        RaiseEvent CopyPressed(sender, e)
    End Sub

    Private Sub _EditNextBurdens_Click(sender As Object, e As EventArgs)
        RaiseEvent EditNextBurdensPressed(sender, e)
    End Sub

    Private Sub _EditPreviousBurdens_Click(sender As Object, e As EventArgs)
        RaiseEvent EditPreviousBurdensPressed(sender, e)
    End Sub
    Private Sub _EditDumpAngles_Click(sender As Object, e As EventArgs)
        RaiseEvent EditDumpAnglesPressed(sender, e)
    End Sub

    Private Sub _EditAzimuthAngles_Click(sender As Object, e As EventArgs)
        RaiseEvent EditAzimuthAnglesPressed(sender, e)
    End Sub


    Private Sub _addRingBefore_click(sender As Object, e As EventArgs)
        RaiseEvent AddRingBeforePressed(sender, e)
    End Sub

    Private Sub _addRingAfter_click(sender As Object, e As EventArgs)
        RaiseEvent AddRingAfterPressed(sender, e)
    End Sub

    ''' <summary>
    ''' Raised for one or several selected rows alike. Only the item's label changes between
    ''' singular and plural.
    ''' </summary>
    Private Sub _deleteRings_click(sender As Object, e As EventArgs)
        RaiseEvent DeleteRingPressed(sender, e)
    End Sub

    Private Sub _mergeRings_click(sender As Object, e As EventArgs)
        RaiseEvent MergeRingsPressed(sender, e)
    End Sub

End Class
