' Shows the holes of a ring as grid rows, one HoleRow per hole, and keeps two separate states on
' them: the grid's selection/active row and each row's check box. Setting Ring rebuilds the rows,
' SelectedHole tracks the active row in both directions through HolesGrid_SelectionChanged, and
' CheckedHoles reads the ticked rows back. The check helpers act on all rows or on the selected
' rows, and every one that ticks a row first requires its check box to be shown. Changes to Ring
' and SelectedHole are reported through PropertyChanged.
Imports DevComponents.DotNetBar.SuperGrid
Imports CalteNor
Imports UUBase.Common.DataStructures
Imports UUBase.Common.Core

Partial Public Class MultiHoleSelectionControl
    Implements System.ComponentModel.INotifyPropertyChanged

#Region "Context Menu"
    ''' <summary>
    ''' Popup menu whose item click handlers each re-raise a matching public event, passing the
    ''' original sender and arguments through unchanged.
    ''' </summary>
    Public Class MultiSelectionGridContextMenu
        Inherits BasicGridContextMenu
        Private m_selectAllItem As DevComponents.DotNetBar.ButtonItem
        Private m_markCheckedItem As DevComponents.DotNetBar.ButtonItem
        Private m_unmarkCheckedItem As DevComponents.DotNetBar.ButtonItem
        Private m_invertMarkedItem As DevComponents.DotNetBar.ButtonItem
        Public Event SelectAllPressed(sender As Object, e As System.EventArgs)
        Public Event CheckSelectedPressed(sender As Object, e As System.EventArgs)
        Public Event UncheckSelectedPressed(sender As Object, e As System.EventArgs)
        Public Event InvertSelectedPressed(sender As Object, e As System.EventArgs)
        ''' <summary>
        ''' Only the panel's presence is used; a Nothing panel shows no menu, and the point is
        ''' handed to the base Popup.
        ''' </summary>
        Public Overrides Sub Popup(ByVal p As Point, grid_panel As GridPanel)
            If grid_panel IsNot Nothing Then
                MyBase.Popup(p)
            End If
        End Sub
        Private Sub m_selectAllItem_Click(sender As Object, e As System.EventArgs)
            RaiseEvent SelectAllPressed(sender, e)
        End Sub
        Private Sub m_markCheckedItem_Click(sender As Object, e As System.EventArgs)
            RaiseEvent CheckSelectedPressed(sender, e)
        End Sub
        Private Sub m_unmarkCheckedItem_Click(sender As Object, e As System.EventArgs)
            RaiseEvent UncheckSelectedPressed(sender, e)
        End Sub
        Private Sub m_invertMarkedItem_Click(sender As Object, e As System.EventArgs)
            RaiseEvent InvertSelectedPressed(sender, e)
        End Sub
    End Class
#End Region
    Partial Public Class HoleRow
        Inherits GridRow
        ''' <summary>
        ''' Rows are matched to holes by reference (Is), not by Id, in SelectedHole and the
        ''' check-range methods.
        ''' </summary>
        Private m_hole As Hole

        ''' <summary>The hole's row, showing its name.</summary>
        Public Sub New(hole As Hole)
            ' The hole's Id becomes the row's content, so hole must not be Nothing; the base call
            ' dereferences it before the field is set.
            MyBase.New(hole.Id)
            m_hole = hole
        End Sub
        Public ReadOnly Property Hole As Hole
            Get
                Return m_hole
            End Get
        End Property

    End Class
#Region "property"
    Private m_contextMenu As MultiSelectionGridContextMenu

    Public Const PI_RING As String = "Ring"
    Private m_ring As RingEntity


    Public Const PI_SELECTEDHOLE As String = "SelectedHole"
    ''' <summary>This property is set first and show selected hole in the grid
    ''' </summary>
    Private m_selectedHole As Hole

    ''' <summary>If dseintax used then all locked holes should not be selected and saved unless otherwise instructed
    ''' </summary>
    Private m_allowCheckLockedHoles As Boolean
#End Region

#Region "property events"
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

#End Region
#Region "Public Property"

    Public Property Ring() As RingEntity
        Get
            Return m_ring
        End Get
        Set(ByVal value As RingEntity)
            ' The same instance or Nothing leaves the rows and the ring untouched and raises no
            ' event, so this property cannot clear the grid.
            If m_ring Is value Then Exit Property
            If value Is Nothing Then Exit Property
            m_ring = value
            ' m_selectedHole is not reset here; if it belongs to the old ring, SelectActiveHole
            ' and the empty-selection paths of the range methods match no row until it is set
            ' again.
            HolesGrid.PrimaryGrid.Rows.Clear()
            ' Rows are already cleared here, and PropertyChanged is still raised for a ring without
            ' holes.
            If m_ring.Ring.Holes Is Nothing OrElse m_ring.Ring.Holes.Count = 0 Then
                OnPropertyChanged(PI_RING)
                Exit Property
            End If
            ' Rows follow the order of Ring.Holes, and that order is what CheckEven parity and the
            ' before/after ranges use.
            For Each hole As Hole In m_ring.Ring.Holes
                Dim row As New HoleRow(hole)
                HolesGrid.PrimaryGrid.Rows.Add(row)
            Next
            OnPropertyChanged(PI_RING)
        End Set
    End Property

    ''' <summary>This property is set first and show selected hole in the grid
    ''' </summary>
    Public Property SelectedHole() As Hole
        Get
            Return m_selectedHole
        End Get
        Set(ByVal value As Hole)
            ' The early return means that when the SelectionChanged handler hands back the hole
            ' already held, no refresh or event follows.
            If m_selectedHole Is value Then Exit Property
            m_selectedHole = value
            ' Earlier selections are not cleared here, unlike in SelectActiveHole; a Nothing value
            ' matches no row, so nothing is activated.
            For Each row As HoleRow In HolesGrid.PrimaryGrid.Rows
                If row.Hole Is m_selectedHole Then
                    HolesGrid.PrimaryGrid.SetActiveRow(row)
                    row.IsSelected = True
                End If
            Next
            HolesGrid.Refresh()
            OnPropertyChanged(PI_SELECTEDHOLE)
        End Set
    End Property

    ''' <summary>
    ''' A new collection is built on each read, in grid row order, so changing it does not touch the
    ''' grid; a checked row whose check box is hidden is left out.
    ''' </summary>
    Public ReadOnly Property CheckedHoles() As ObservableCollectionWithElementPropertyChanged(Of Hole)
        Get
            Dim holes As New ObservableCollectionWithElementPropertyChanged(Of Hole)()
            For Each h As HoleRow In HolesGrid.PrimaryGrid.Rows
                If h.Checked AndAlso h.ShowCheckBox Then
                    holes.Add(h.Hole)
                End If
            Next
            Return holes
        End Get
    End Property

    ''' <summary>If dseintax used then all locked holes should not be selected and saved unless otherwise instructed
    ''' </summary>
    ''' <value>True - if locked holes should be selected</value>
    Public Property AllowCheckLockedHoles() As Boolean
        Get
            Return m_allowCheckLockedHoles
        End Get
        Set(ByVal value As Boolean)
            ' Turning this off hides the check boxes of locked holes present now; it leaves their
            ' Checked value, though CheckedHoles then skips them. Turning it on does not show them
            ' again, and rows added later by Ring are not affected.
            If m_allowCheckLockedHoles = value Then Exit Property
            m_allowCheckLockedHoles = value
            If Not m_allowCheckLockedHoles Then
                HideAllLockedCheckBoxes()
            End If
        End Set
    End Property

#End Region
#Region "ContextMenu methods"
    Public Sub ContextMenu_SelectAllPressed(ByVal sender As Object, ByVal e As System.EventArgs)
        HolesGrid.PrimaryGrid.SelectAll()
    End Sub
    Public Sub ContextMenu_CheckSelectedPressed(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Acts only on rows currently selected in the grid, not on all rows.
        For Each row As HoleRow In HolesGrid.PrimaryGrid.SelectedRows
            If Not row.Checked AndAlso row.ShowCheckBox Then
                row.Checked = True
            End If
        Next
    End Sub
    Public Sub ContextMenu_UncheckSelectedPressed(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Unchecks even rows whose check box is hidden.
        For Each row As HoleRow In HolesGrid.PrimaryGrid.SelectedRows
            If row.Checked Then
                row.Checked = False
            End If
        Next
    End Sub
    ''' <summary>
    ''' A row with a hidden check box can go from checked to unchecked here but never back.
    ''' </summary>
    Public Sub ContextMenu_InvertSelectedPressed(ByVal sender As Object, ByVal e As System.EventArgs)
        For Each row As HoleRow In HolesGrid.PrimaryGrid.SelectedRows
            If Not row.Checked Then
                If row.ShowCheckBox Then
                    row.Checked = True
                End If
            Else
                row.Checked = False
            End If
        Next
    End Sub
#End Region
    Public Sub HolesGrid_SelectionChanged(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.SuperGrid.GridEventArgs) Handles HolesGrid.SelectionChanged
        ' The active row must exist because it, not the whole selection, decides SelectedHole.
        If e.GridPanel.SelectedRowCount > 0 AndAlso e.GridPanel.ActiveRow IsNot Nothing Then
            SelectedHole = CType(e.GridPanel.ActiveRow, HoleRow).Hole
        End If
    End Sub
    Public Sub CheckAll()
        For Each row As HoleRow In HolesGrid.PrimaryGrid.Rows
            If Not row.Checked AndAlso row.ShowCheckBox Then
                row.Checked = True
            End If
        Next
    End Sub

    ''' <summary>
    ''' Checks rows at even zero-based indexes and unchecks the others; with 5 rows, rows 0, 2 and 4
    ''' end checked and rows 1 and 3 unchecked.
    ''' </summary>
    Public Sub CheckEven()
        For i As Integer = 0 To HolesGrid.PrimaryGrid.Rows.Count - 1
            Dim row As HoleRow = CType(HolesGrid.PrimaryGrid.Rows(i), HoleRow)

            If i Mod 2 = 0 Then
                If Not row.Checked AndAlso row.ShowCheckBox Then
                    row.Checked = True
                End If
            Else
                If row.Checked Then
                    row.Checked = False
                End If
            End If
        Next
    End Sub
    Public Sub InvertChecked()
        For Each row As HoleRow In HolesGrid.PrimaryGrid.Rows
            If row.Checked Then
                row.Checked = False
            Else
                If row.ShowCheckBox Then
                    row.Checked = True
                End If
            End If
        Next
    End Sub

    ''' <summary>check all holes prior to selected
    ''' </summary>
    Public Sub CheckAllBeforeSelected()
        ' The selection count picks the boundary: none uses the stored SelectedHole, one uses that
        ' row, several use the selected row lowest in the grid.
        Dim selectedRow As HoleRow = Nothing
        If HolesGrid.PrimaryGrid.SelectedRowCount = 0 Then
            CheckBeforeActive(m_selectedHole)
        ElseIf HolesGrid.PrimaryGrid.SelectedRowCount = 1 Then
            selectedRow = CType(HolesGrid.PrimaryGrid.SelectedRows.Cast(Of Object)().ElementAtOrDefault(0), HoleRow)
            CheckBeforeActive(selectedRow.Hole)
        Else
            Dim selectedRows As New List(Of HoleRow)()
            For Each selectRow As Object In HolesGrid.PrimaryGrid.SelectedRows
                Dim selHoleRow As HoleRow = TryCast(selectRow, HoleRow)
                If selHoleRow Is Nothing Then Continue For
                selectedRows.Add(selHoleRow)
            Next
            ' Sorting by Index makes Last the bottom-most row; selected indexes 5, 2 and 8 give
            ' row 8, so the range reaches down to it.
            selectedRows.Sort(Function(a, b) a.Index.CompareTo(b.Index))
            selectedRow = selectedRows.Last()
            CheckBeforeActive(selectedRow.Hole)
        End If
    End Sub

    ''' <summary>
    ''' The flag is raised after handling the matching row, so rows up to and including it get
    ''' checked and later rows get unchecked. With 5 rows and the hole at index 2, rows 0 to 2 end
    ''' checked and 3 to 4 unchecked. If no row matches, every row with a shown check box is checked
    ''' and none is unchecked.
    ''' </summary>
    Public Sub CheckBeforeActive(selected_hole As Hole)
        Dim isActive As Boolean = False
        For Each row As HoleRow In HolesGrid.PrimaryGrid.Rows
            If isActive And row.Checked Then
                row.Checked = False
            ElseIf Not isActive AndAlso Not row.Checked AndAlso row.ShowCheckBox Then
                row.Checked = True
            End If
            If row.Hole Is selected_hole Then
                isActive = True
            End If
        Next
    End Sub
    Public Sub CheckAllAfterSelected()
        Dim selectedRow As HoleRow = Nothing
        If HolesGrid.PrimaryGrid.SelectedRowCount = 0 Then
            CheckAfterActive(m_selectedHole)
        ElseIf HolesGrid.PrimaryGrid.SelectedRowCount = 1 Then
            selectedRow = CType(HolesGrid.PrimaryGrid.SelectedRows.Cast(Of Object)().ElementAtOrDefault(0), HoleRow)
            CheckAfterActive(selectedRow.Hole)
        Else
            Dim selectedRows As New List(Of HoleRow)()
            For Each selectRow As Object In HolesGrid.PrimaryGrid.SelectedRows
                Dim selHoleRow As HoleRow = TryCast(selectRow, HoleRow)
                If selHoleRow Is Nothing Then Continue For
                selectedRows.Add(selHoleRow)
            Next
            selectedRows.Sort(Function(a, b) a.Index.CompareTo(b.Index))
            ' First after sorting by Index is the top-most selected row, so the range starts
            ' there.
            selectedRow = selectedRows.First()
            CheckAfterActive(selectedRow.Hole)
        End If

    End Sub
    ''' <summary>
    ''' The flag is raised before handling the matching row, so that row and all later ones get
    ''' checked while earlier ones get unchecked. With 5 rows and the hole at index 2, rows 0 to 1
    ''' end unchecked and 2 to 4 checked. If no row matches, every row ends unchecked.
    ''' </summary>
    Public Sub CheckAfterActive(selected_hole As Hole)
        Dim isActive As Boolean = False
        For Each row As HoleRow In HolesGrid.PrimaryGrid.Rows
            If row.Hole Is selected_hole Then
                isActive = True
            End If
            If isActive AndAlso Not row.Checked AndAlso row.ShowCheckBox Then
                row.Checked = True
                ' Rows inside the range skip the unchecking step below, whether or not they were
                ' ticked just now.
                Continue For
            End If
            If isActive Then
                Continue For
            End If
            If row.Checked Then
                row.Checked = False
            End If

        Next
    End Sub

    ''' <summary>
    ''' Clears every row, including those whose check box is hidden.
    ''' </summary>
    Public Sub ClearChecked()
        For Each row As HoleRow In HolesGrid.PrimaryGrid.Rows
            If row.Checked Then
                row.Checked = False
            End If
        Next
    End Sub
    ''' <summary>
    ''' Makes the stored hole's row the only selected row and the active row, ticking it when its
    ''' check box is shown.
    ''' </summary>
    Public Sub SelectActiveHole()
        For Each row As HoleRow In HolesGrid.PrimaryGrid.Rows
            If row.Hole Is m_selectedHole Then
                If row.ShowCheckBox Then
                    row.Checked = True
                End If
                HolesGrid.PrimaryGrid.ClearSelectedRows()
                HolesGrid.PrimaryGrid.SetSelected(row, True)
                HolesGrid.PrimaryGrid.SetActiveRow(row)
            End If
        Next
    End Sub
    Private Sub HideAllLockedCheckBoxes()
        ' Only visibility changes; a locked row that was checked stays Checked.
        For Each row As HoleRow In HolesGrid.PrimaryGrid.Rows
            If row.Hole.IsLocked Then
                row.ShowCheckBox = False
            End If
        Next
    End Sub

    Protected Sub OnPropertyChanged(ByVal propertyName As String)
        ' Called with PI_RING or PI_SELECTEDHOLE, the names listeners compare against.
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub

End Class
