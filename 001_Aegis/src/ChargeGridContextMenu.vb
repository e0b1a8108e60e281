' Builds the right-click menu of a charges grid and turns each item click into a public event for
' whoever owns the grid. The constructor creates the fixed items, and each click is routed through
' a private handler that re-raises its event with the clicked item as sender. ShowContextMenu must
' run before each display: it rebuilds the blast submenu from the scenario and sets the explosive
' view item. Popup then enables or hides the edit items from the grid's selected rows and
' AllowEdit.
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.SuperGrid
Imports CalteNor

Public Class ChargeGridContextMenu
  Inherits BasicGridContextMenu
  Protected _copy As ButtonItem
  Protected _delete As ButtonItem
  Protected _updateDiameter As ButtonItem
  Protected _updateCollar As ButtonItem
  Protected _updateToe As ButtonItem
  Protected _updateExplosive As ButtonItem
  Protected _updateLength As ButtonItem
  Protected _updateBlast As ButtonItem
  Protected _viewExplosive As ButtonItem
  Protected _updateLabel As LabelItem
  Protected _viewLabel As LabelItem

  Public Event CopyPressed As EventHandler
  Public Event DeletePressed As EventHandler
  Public Event UpdateDiameterPressed As EventHandler
  Public Event UpdateCollarPressed As EventHandler
  Public Event UpdateToePressed As EventHandler
  Public Event UpdateExplosivePressed As EventHandler
  Public Event UpdateLengthPressed As EventHandler
  Public Event UpdateBlastToNonePressed As EventHandler
  Public Event UpdateBlastPressed As EventHandler
  Public Event UpdateNewBlastPressed As EventHandler
  Public Event ViewSelectedExplosivePressed As EventHandler

  ''' <summary>
  ''' Read on every Popup, so a change after construction takes effect the next time the menu opens.
  ''' </summary>
  Public Property AllowEdit As Boolean

  ''' <summary>The menu of the charges table: copy, the edits of the selected charges and the view of their explosive.</summary>
  Public Sub New(allowEdit As Boolean)
    Me.AllowEdit = allowEdit
    _copy = MenuEntry(My.Resources.UI_Strings.str_Charge_Grid_Copy, AddressOf OnCopyPressed)
    _updateLabel = New LabelItem(String.Empty, My.Resources.UI_Strings.str_Charge_Grid_Update) With {.BeginGroup = True, .FontBold = True}
    _delete = MenuEntry(My.Resources.UI_Strings.str_Charge_Grid_Delete, AddressOf OnDeletePressed)
    _updateCollar = MenuEntry(My.Resources.UI_Strings.str_Charge_Collar, AddressOf OnUpdateCollarPressed)
    _updateToe = MenuEntry(My.Resources.UI_Strings.str_Charge_Grid_Toe, AddressOf OnUpdateToePressed)
    _updateLength = MenuEntry(My.Resources.UI_Strings.str_Charge_Grid_Length, AddressOf OnUpdateLengthPressed)
    _updateDiameter = MenuEntry(My.Resources.UI_Strings.str_Charge_Grid_Diameter, AddressOf OnUpdateDiameterPressed)
    _updateExplosive = MenuEntry(My.Resources.UI_Strings.str_Charge_Grid_Explosive, AddressOf OnUpdateExplosivePressed)
    ' Gets no click handler; it is only the parent of the per-scenario submenu filled by
    ' SetEditItems.
    _updateBlast = New ButtonItem(String.Empty, My.Resources.UI_Strings.str_Charge_Grid_Blast)
    _viewLabel = New LabelItem(String.Empty, My.Resources.UI_Strings.str_Charge_Grid_View) With {.BeginGroup = True, .FontBold = True}
    _viewExplosive = MenuEntry(My.Resources.UI_Strings.str_Charge_Grid_Explosive, AddressOf OnViewSelectedExplosivePressed)
    ' The order here is the display order; each label starts a new group, so copy, update and view
    ' appear as separate sections.
    SubItems.AddRange({_copy, _updateLabel, _delete, _updateCollar, _updateToe, _updateLength, _updateDiameter, _updateExplosive, _updateBlast, _viewLabel, _viewExplosive})
  End Sub


  ''' <summary>
  ''' The submenu and explosive item are set before Popup, which then decides which edit items are
  ''' enabled and visible.
  ''' </summary>
  Public Sub ShowContextMenu(scenario As Scenario, p As Point, gridPanel As GridPanel, singleExplosiveSelected As Boolean)
    SetEditItems(scenario)
    SetExplosiveItem(singleExplosiveSelected)
    Popup(p, gridPanel)
  End Sub

  Private Sub SetEditItems(scenario As Scenario)
    Dim noneItem As ButtonItem
    Dim newBlastItem As ButtonItem

    ' Cleared on every call so that blasts from an earlier scenario are not shown again.
    _updateBlast.SubItems.Clear()
    noneItem = New ButtonItem(k.agb.awqd(27292), My.Resources.UI_Strings.str_None1)
    AddHandler noneItem.Click, AddressOf OnUpdateBlastToNonePressed
    _updateBlast.SubItems.Add(noneItem)
    ' With no scenario or no blast list, the submenu holds only the None and New entries.
    If (scenario?.Blasts IsNot Nothing) Then
      For Each blastItem In scenario.Blasts
        Dim _n = New ButtonItem(blastItem.Id, blastItem.Id)
        ' Puts a separator before the first blast, so blasts A and B give None | A, B | New.
        If blastItem Is scenario.Blasts.First() Then
          _n.BeginGroup = True
        End If
        ' The sender of UpdateBlastPressed is this item, so a listener can read the chosen blast
        ' from its Tag.
        _n.Tag = blastItem
        AddHandler _n.Click, AddressOf OnUpdateBlastPressed
        _updateBlast.SubItems.Add(_n)
      Next
    End If
    newBlastItem = New ButtonItem(k.agb.awqd(27296), My.Resources.UI_Strings.str_New_Blast)
    newBlastItem.BeginGroup = True
    AddHandler newBlastItem.Click, AddressOf OnUpdateNewBlastPressed
    _updateBlast.SubItems.Add(newBlastItem)
  End Sub

  Private Sub SetExplosiveItem(singleExplosiveSelected As Boolean)
    ' The item stays visible but can only be clicked when one explosive is selected.
    _viewExplosive.Enabled = singleExplosiveSelected
    _viewExplosive.Visible = True
    _viewLabel.Visible = True
  End Sub

  Public Overrides Sub Popup(p As Point, grid_panel As GridPanel)
    ' A missing panel shows nothing at all, not even the base menu.
    If grid_panel Is Nothing Then Exit Sub
    Dim enable = True
    For Each item As Object In grid_panel.SelectedRows
      Dim row As GridRow = TryCast(item, GridRow)
      If row Is Nothing Then Continue For
      Dim bindingRow As ChargeGridBindingRow = TryCast(row.DataItem, ChargeGridBindingRow)
      ' A row locks editing when its charge has a BlastId of zero or more, or has a slot. For
      ' example, BlastId -1 with no slot is skipped, while BlastId 3 disables the edits. Rows that
      ' are not charge binding rows are ignored.
      If bindingRow Is Nothing OrElse (bindingRow.AssociatedCharge.BlastId < 0 AndAlso bindingRow.AssociatedSlot Is Nothing) Then Continue For
      enable = False
      Exit For
    Next
    ' The blast submenu is not in this list, so it stays enabled even when these edits are locked.
    For Each i In {_delete, _updateDiameter, _updateCollar, _updateToe, _updateLength, _updateExplosive}
      i.Enabled = enable
      i.Visible = AllowEdit
    Next
    _updateLabel.Visible = AllowEdit
    _updateBlast.Visible = AllowEdit
    MyBase.Popup(p)
  End Sub

  ''' <summary>
  ''' Each handler passes on the clicked item as sender, not this menu.
  ''' </summary>
  Private Sub OnCopyPressed(sender As Object, e As EventArgs)
    RaiseEvent CopyPressed(sender, e)
  End Sub

  Private Sub OnDeletePressed(sender As Object, e As EventArgs)
    RaiseEvent DeletePressed(sender, e)
  End Sub

  Private Sub OnUpdateDiameterPressed(sender As Object, e As EventArgs)
    RaiseEvent UpdateDiameterPressed(sender, e)
  End Sub

  Private Sub OnUpdateCollarPressed(sender As Object, e As EventArgs)
    RaiseEvent UpdateCollarPressed(sender, e)
  End Sub

  Private Sub OnUpdateToePressed(sender As Object, e As EventArgs)
    RaiseEvent UpdateToePressed(sender, e)
  End Sub

  Private Sub OnUpdateExplosivePressed(sender As Object, e As EventArgs)
    RaiseEvent UpdateExplosivePressed(sender, e)
  End Sub

  Private Sub OnUpdateLengthPressed(sender As Object, e As EventArgs)
    RaiseEvent UpdateLengthPressed(sender, e)
  End Sub

  Private Sub OnViewSelectedExplosivePressed(sender As Object, e As EventArgs)
    RaiseEvent ViewSelectedExplosivePressed(sender, e)
  End Sub

  Private Sub OnUpdateBlastToNonePressed(sender As Object, e As EventArgs)
    RaiseEvent UpdateBlastToNonePressed(sender, e)
  End Sub

  Private Sub OnUpdateBlastPressed(sender As Object, e As EventArgs)
    RaiseEvent UpdateBlastPressed(sender, e)
  End Sub

  Private Sub OnUpdateNewBlastPressed(sender As Object, e As EventArgs)
    RaiseEvent UpdateNewBlastPressed(sender, e)
  End Sub

End Class
