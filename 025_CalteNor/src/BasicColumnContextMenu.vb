' Serves as a column context menu for a SuperGrid panel. Popup sets which buttons are enabled from
' the panel's selection at the moment the menu opens, and each click handler re-raises a matching
' public event, so subscribers carry out copy, cut, paste, clear, insert, delete or column moves.
' No selection state is stored between popups.
Imports DevComponents.DotNetBar.SuperGrid
Imports System.ComponentModel
Imports DevComponents.DotNetBar
<LicenseProvider(GetType(a.ca))> _
Public Class BasicColumnContextMenu
    Inherits BasicGridContextMenu
    Private ButtonItem1 As DevComponents.DotNetBar.ButtonItem
    Private ButtonItem2 As DevComponents.DotNetBar.ButtonItem
    Private ButtonItem3 As DevComponents.DotNetBar.ButtonItem
    Private ButtonItem4 As DevComponents.DotNetBar.ButtonItem
    Private ButtonItem5 As DevComponents.DotNetBar.ButtonItem
    Private ButtonItem6 As DevComponents.DotNetBar.ButtonItem
    Private ButtonItem7 As DevComponents.DotNetBar.ButtonItem
    Private ButtonItem8 As DevComponents.DotNetBar.ButtonItem
    Public Event CopyPressed(ByVal sender As Object, ByVal Args As EventArgs)
    Public Event CutPressed(ByVal sender As Object, ByVal Args As EventArgs)
    Public Event ClearPressed(ByVal sender As Object, ByVal Args As EventArgs)
    Public Event PastePressed(ByVal sender As Object, ByVal Args As EventArgs)
    Public Event InsertPressed(ByVal sender As Object, ByVal Args As EventArgs)
    Public Event DeletePressed(ByVal sender As Object, ByVal Args As EventArgs)
    Public Event MoveColumnLeft(ByVal sender As Object, ByVal Args As EventArgs)
    Public Event MoveColumnRight(ByVal sender As Object, ByVal Args As EventArgs)

    ''' <summary>
    ''' Runs once before the type is first used; LicenseManager.Validate throws a LicenseException
    ''' if the attribute's provider grants no license, so no instance can be created without one.
    ''' </summary>
    Shared Sub New()
        LicenseManager.Validate(GetType(BasicColumnContextMenu))
    End Sub

    ''' <summary>
    ''' ButtonItem3 is set before the base popup and is disabled when grid_panel is Nothing. The
    ''' remaining buttons are changed only when c.bs.czw(640) is true and a panel is given;
    ''' otherwise this method leaves them as they were.
    ''' </summary>
    Public Overrides Sub Popup(ByVal p As System.Drawing.Point, ByVal grid_panel As DevComponents.DotNetBar.SuperGrid.GridPanel)

        ButtonItem3.Enabled = grid_panel IsNot Nothing AndAlso grid_panel.SelectedColumnCount = 1
        MyBase.Popup(p)
        If c.bs.czw(640) Then
            If grid_panel IsNot Nothing Then
                ' One read-only cell anywhere in the selection disables the paste-style buttons,
                ' and finding it ends the scan early.
                Dim eneble_paste As Boolean = True
                ' SelectedCells is enumerated as Object, so any item that is not a GridCell is
                ' ignored by the TryCast.
                For Each item As Object In grid_panel.SelectedCells
                    Dim gridCell As DevComponents.DotNetBar.SuperGrid.GridCell = TryCast(item, DevComponents.DotNetBar.SuperGrid.GridCell)
                    If gridCell IsNot Nothing Then
                        If gridCell.IsReadOnly Then
                            eneble_paste = False
                            Exit For
                        End If
                    End If
                Next
                ButtonItem7.Enabled = grid_panel.SelectedColumnCount > 0 OrElse grid_panel.SelectedCellCount > 0 OrElse grid_panel.SelectedRowCount > 0
                ' This needs some selection plus no read-only cell. For example, two selected rows
                ' with writable cells enable it.
                ButtonItem5.Enabled = eneble_paste AndAlso (grid_panel.SelectedColumnCount > 0 OrElse grid_panel.SelectedCellCount > 0 OrElse grid_panel.SelectedRowCount > 0)
                ButtonItem8.Enabled = eneble_paste AndAlso (grid_panel.SelectedColumnCount > 0 OrElse grid_panel.SelectedCellCount > 0 OrElse grid_panel.SelectedRowCount > 0)
                ButtonItem7.Enabled = eneble_paste AndAlso (grid_panel.SelectedColumnCount > 0 OrElse grid_panel.SelectedCellCount > 0 OrElse grid_panel.SelectedRowCount > 0)
                ' Only selected columns or cells count here, so a row-only selection leaves
                ' ButtonItem2 disabled.
                ButtonItem2.Enabled = grid_panel.SelectedColumnCount > 0 OrElse grid_panel.SelectedCellCount > 0
                ' This is enabled for exactly one selected column; zero or two leave it disabled.
                ButtonItem4.Enabled = grid_panel.SelectedColumnCount = 1
            End If

        End If

    End Sub


    ''' <summary>
    ''' Each handler passes the original sender and args unchanged; with no subscriber, RaiseEvent
    ''' does nothing.
    ''' </summary>
    Private Sub CopyItem_Click(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent CopyPressed(sender, e)
    End Sub

    Private Sub MoveLeftItem_Click(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent MoveColumnLeft(sender, e)
    End Sub

    Private Sub MoveRightItem_Click(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent MoveColumnRight(sender, e)
    End Sub

    Private Sub CutItem_Click(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent CutPressed(sender, e)
    End Sub

    Private Sub ClearItem_Click(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent ClearPressed(sender, e)
    End Sub

    Private Sub PasteItem_Click(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent PastePressed(sender, e)
    End Sub

    Private Sub InsertItem_Click(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent InsertPressed(sender, e)
    End Sub

    Private Sub DeleteItem_Click(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent DeletePressed(sender, e)
    End Sub
End Class
