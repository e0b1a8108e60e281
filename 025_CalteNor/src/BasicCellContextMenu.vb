' Shows a context menu for grid cells with copy, cut, paste and clear items, and raises one public
' event per item so the owner carries out the action. Before showing, Popup checks every selected
' cell, including cells selected inside selected rows. If any of them is read-only, it disables
' clear, cut and paste, while copy stays enabled.
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.SuperGrid

Public Class BasicCellContextMenu
    Inherits BasicGridContextMenu
    ''' <summary>
    ''' Protected so subclasses can reach the items; outside code gets them through the read-only
    ''' properties below.
    ''' </summary>
    Protected _cellClear, _cellCopy, _cellPaste, _cellCut As ButtonItem

    Public ReadOnly Property ButtonClear() As ButtonItem
        Get
            Return _cellClear
        End Get
    End Property

    Public ReadOnly Property ButtonCopy() As ButtonItem
        Get
            Return _cellCopy
        End Get
    End Property

    Public ReadOnly Property ButtonPaste() As ButtonItem
        Get
            Return _cellPaste
        End Get
    End Property

    Public ReadOnly Property ButtonCut() As ButtonItem
        Get
            Return _cellCut
        End Get
    End Property

    ''' <summary>
    ''' Each event passes on the sender and arguments of the item's click unchanged.
    ''' </summary>
    Public Event CopyPressed(ByVal sender As Object, ByVal e As EventArgs)
    Public Event CutPressed(ByVal sender As Object, ByVal e As EventArgs)
    Public Event ClearPressed(ByVal sender As Object, ByVal e As EventArgs)
    Public Event PastePressed(ByVal sender As Object, ByVal e As EventArgs)

    ''' <summary>The menu's copy, cut, paste and clear items, each raising its event.</summary>
    Public Sub New()
        _cellCopy = MenuEntry(My.Resources.Strings.str_Copy, AddressOf OnCopyClick)
        _cellCut = MenuEntry(My.Resources.Strings.str_Cut, AddressOf OnCutClick)
        _cellPaste = MenuEntry(My.Resources.Strings.str_Paste, AddressOf OnPasteClick)
        _cellClear = MenuEntry(My.Resources.Strings.str_Clear, AddressOf OnClearClick)
        ' The order of this array sets the order of the items in the menu.
        SubItems.AddRange(New BaseItem() {_cellCopy, _cellCut, _cellPaste, _cellClear})
    End Sub

    Public Overrides Sub Popup(ByVal p As System.Drawing.Point, ByVal grid_panel As DevComponents.DotNetBar.SuperGrid.GridPanel)
        ' With no panel the menu is not shown at all.
        If Not grid_panel Is Nothing Then
            Dim enable As Boolean = True
            For Each item As Object In grid_panel.SelectedCells
                Dim cell As GridCell = TryCast(item, GridCell)
                If Not cell Is Nothing Then
                    If cell.IsReadOnly Then
                        enable = False
                        Exit For
                    End If
                End If
            Next
            ' Exit For below leaves only this row's cell loop, so later rows are still scanned;
            ' enable only ever changes from True to False, so the outcome is the same.
            For Each rowItem As Object In grid_panel.SelectedRows
                Dim row As GridRow = TryCast(rowItem, GridRow)
                If Not row Is Nothing Then
                    For Each c As GridCell In row.SelectedCells
                        If Not c Is Nothing Then
                            If c.IsReadOnly Then
                                enable = False
                                Exit For
                            End If
                        End If
                    Next
                End If
            Next

            ' All three items are set on every popup, so a state left from an earlier popup never
            ' carries over.
            _cellClear.Enabled = enable
            _cellCut.Enabled = enable
            _cellPaste.Enabled = enable

            ' The base popup runs only after the enabled states are final.
            MyBase.Popup(p)
        End If
    End Sub

    Private Sub OnClearClick(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent ClearPressed(sender, e)
    End Sub

    Private Sub OnCopyClick(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent CopyPressed(sender, e)
    End Sub

    Private Sub OnPasteClick(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent PastePressed(sender, e)
    End Sub

    Private Sub OnCutClick(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent CutPressed(sender, e)
    End Sub
End Class
