' Builds the right-click menu for a priming-point grid, whose buttons only re-raise their clicks
' as public events so the owning code performs the actual copy, edit or view. ShowContextMenu
' first sets the two view entries from caller-supplied flags and then calls Popup. Popup scans the
' selected rows to decide which edit entries are enabled, while AllowEdit decides whether the edit
' entries appear at all. A row tied to a slot turns off the grouped edits, and lock bits on a
' charge's blast turn off individual edits.
Imports CalteNor
Imports UUBase.Common.Core
Imports Aegis.Extensions

Public Class PrimingPointGridContextMenu
  Inherits BasicGridContextMenu
  Protected _copy, _delete As DevComponents.DotNetBar.ButtonItem
  Protected _updateDelay, _updateDelayNumber, _updateDetonator, _updatePrimer, _updatePosition As DevComponents.DotNetBar.ButtonItem
  Protected _viewDetonator, _viewPrimer As DevComponents.DotNetBar.ButtonItem
  Protected _updateLabel, _viewLabel As DevComponents.DotNetBar.LabelItem

  ' Events
  Public Event CopyPressed As EventHandler
  Public Event DeletePressed As EventHandler
  Public Event UpdateDelayPressed As EventHandler
  Public Event UpdateDelayNumberPressed As EventHandler
  Public Event UpdateDetonatorPressed As EventHandler
  Public Event UpdatePrimerPressed As EventHandler
  Public Event UpdatePositionPressed As EventHandler
  Public Event ViewSelectedDetonatorPressed As EventHandler
  Public Event ViewSelectedPrimerPressed As EventHandler

  ''' <summary>
  ''' Read on every Popup, so changing it after construction takes effect the next time the menu
  ''' opens; when False the edit entries and the Update label are hidden, but Copy and the view
  ''' entries stay.
  ''' </summary>
  Public Property AllowEdit As Boolean

  ''' <summary>
  ''' The priming points table's menu: copy, the edits (delete, delay, delay number, detonator,
  ''' primer, position) and the views of the selected detonator and primer.
  ''' </summary>
  Public Sub New(allowEdit As Boolean)
    Me.AllowEdit = allowEdit
    _copy = MenuEntry(My.Resources.UI_Strings.str_Copy, AddressOf RaiseCopyPressed)
    _updateLabel = New DevComponents.DotNetBar.LabelItem(String.Empty, My.Resources.UI_Strings.str_Update) With {.BeginGroup = True, .FontBold = True}
    _delete = MenuEntry(My.Resources.UI_Strings.str_Delete, AddressOf RaiseDeletePressed)
    _updateDelay = MenuEntry(My.Resources.UI_Strings.str_Delay, AddressOf RaiseUpdateDelayPressed)
    _updateDelayNumber = MenuEntry(My.Resources.UI_Strings.str_Delay_Number, AddressOf RaiseUpdateDelayNumberPressed)
    _updateDetonator = MenuEntry(My.Resources.UI_Strings.str_Detonator1, AddressOf RaiseUpdateDetonatorPressed)
    _updatePrimer = MenuEntry(My.Resources.UI_Strings.str_Primer, AddressOf RaiseUpdatePrimerPressed)
    _updatePosition = MenuEntry(My.Resources.UI_Strings.str_Position, AddressOf RaiseUpdatePositionPressed)
    _viewLabel = New DevComponents.DotNetBar.LabelItem(String.Empty, My.Resources.UI_Strings.str_View) With {.BeginGroup = True, .FontBold = True}
    _viewDetonator = MenuEntry(My.Resources.UI_Strings.str_Detonator1, AddressOf RaiseViewSelectedDetonatorPressed)
    _viewPrimer = MenuEntry(My.Resources.UI_Strings.str_Primer, AddressOf RaiseViewSelectedPrimerPressed)
    ' The array order is the on-screen order; the two labels have BeginGroup set, so each starts a
    ' separated section (Update, then View).
    SubItems.AddRange({_copy, _updateLabel, _delete, _updateDelay, _updateDelayNumber, _updateDetonator, _updatePrimer, _updatePosition, _viewLabel, _viewDetonator, _viewPrimer})
  End Sub


  ''' <summary>
  ''' Entry point for callers, because it updates the view entries before Popup recomputes the edit
  ''' entries from the current selection.
  ''' </summary>
  Public Sub ShowContextMenu(p As Point, gridPanel As DevComponents.DotNetBar.SuperGrid.GridPanel, singleDetonatorSelected As Boolean, singlePrimerSelected As Boolean)
    SetViewDetonatorAndPrimerListEnabled(singleDetonatorSelected, singlePrimerSelected)
    Popup(p, gridPanel)
  End Sub

#Region "Private Routines"
  ''' <summary>
  ''' Visibility is forced on each time, so the view section shows even when AllowEdit hides the
  ''' edit entries; only the enabled state depends on the single-selection flags.
  ''' </summary>
  Private Sub SetViewDetonatorAndPrimerListEnabled(singleDetonatorSelected As Boolean, singlePrimerSelected As Boolean)
    _viewDetonator.Enabled = singleDetonatorSelected
    _viewPrimer.Enabled = singlePrimerSelected
    _viewDetonator.Visible = True
    _viewPrimer.Visible = True
    _viewLabel.Visible = True
  End Sub

  Public Overrides Sub Popup(p As Point, grid_panel As DevComponents.DotNetBar.SuperGrid.GridPanel)
    ' The menu opens only when a grid panel is given.
      If Not grid_panel Is Nothing Then
        ' Each flag starts True and can only be cleared, so one locked row disables that edit for
        ' the whole selection; e.g. with three selected rows and only one whose blast has the
        ' Primer lock, _updatePrimer ends disabled.
        Dim groupEnabled As Boolean = True
        Dim singlePrimer As Boolean = True

        Dim editDetonator As Boolean = True
        Dim editPrimer As Boolean = True
        Dim editPosition As Boolean = True

        Dim rowSlot As Slot
        Dim tag As PrimingPointGridBindingRow
        ' Items that are not GridRows, and rows whose data item is not a
        ' PrimingPointGridBindingRow, are skipped and leave every flag unchanged.
        For Each selected As Object In grid_panel.SelectedRows
          Dim row As DevComponents.DotNetBar.SuperGrid.GridRow = TryCast(selected, DevComponents.DotNetBar.SuperGrid.GridRow)
          If row Is Nothing Then
            Continue For
          End If
          tag = TryCast(row.DataItem, PrimingPointGridBindingRow)
          If tag Is Nothing Then
            Continue For
          Else
            rowSlot = tag.AssociatedSlot
            ' A slot-backed row disables all four grouped edits, and the loop stops early because
            ' no later row could re-enable them.
            If Not rowSlot Is Nothing Then
              groupEnabled = False
              Exit For
            Else
              Dim associatedCharge As Charge = tag.AssociatedCharge
              Dim chargeBlast As Blast = Nothing
              If Not associatedCharge Is Nothing Then
                ' The blast is resolved for the scenario of the row's ring entity's ring set, so
                ' lock bits are read per scenario.
                chargeBlast = associatedCharge.Blast(tag.AssociatedRingEntity.RingSet.Scenario)
              End If
              If chargeBlast.IsSafeLocked(Blast.LockedBit.Primer) Then
                editPrimer = False
              End If
              If chargeBlast.IsSafeLocked(Blast.LockedBit.Detonator) Then
                editDetonator = False
              End If
              If chargeBlast.IsSafeLocked(Blast.LockedBit.PrimingPosition) Then
                editPosition = False
              End If
              ' The PrimingRemove lock clears singlePrimer, which only gates Delete below.
              If chargeBlast.IsSafeLocked(Blast.LockedBit.PrimingRemove) Then
                singlePrimer = False
              End If
            End If
          End If
        Next

        ' This pass applies the group flag and AllowEdit visibility to the four entries; the lines
        ' after it narrow each entry's enabled state by its own lock flag.
        Dim items As DevComponents.DotNetBar.ButtonItem() = {_delete, _updatePosition, _updateDetonator, _updatePrimer}
        For Each item As DevComponents.DotNetBar.ButtonItem In items
          item.Enabled = groupEnabled
          item.Visible = AllowEdit
        Next

        ' Each edit needs both the group flag and its matching lock flag, e.g. groupEnabled True
        ' with editPosition False disables only Update Position.
        _updatePrimer.Enabled = groupEnabled AndAlso editPrimer
        _updateDetonator.Enabled = groupEnabled AndAlso editDetonator
        _updatePosition.Enabled = groupEnabled AndAlso editPosition
        _delete.Enabled = groupEnabled AndAlso singlePrimer

        ' Delay and delay-number entries are not gated by the selection or lock bits; only their
        ' visibility follows AllowEdit.
        _updateDelay.Visible = AllowEdit
        _updateDelayNumber.Visible = AllowEdit
        _updateLabel.Visible = AllowEdit

        MyBase.Popup(p)
      End If
  End Sub

  ''' <summary>
  ''' The sender passed on is the clicked menu item's sender, not this menu, and the same holds for
  ''' every Raise handler below.
  ''' </summary>
  Private Sub RaiseCopyPressed(sender As Object, e As EventArgs)
    RaiseEvent CopyPressed(sender, e)
  End Sub
  Private Sub RaiseDeletePressed(sender As Object, e As EventArgs)
    RaiseEvent DeletePressed(sender, e)
  End Sub
  Private Sub RaiseUpdateDelayPressed(sender As Object, e As EventArgs)
    RaiseEvent UpdateDelayPressed(sender, e)
  End Sub
  Private Sub RaiseUpdateDelayNumberPressed(sender As Object, e As EventArgs)
    RaiseEvent UpdateDelayNumberPressed(sender, e)
  End Sub
  Private Sub RaiseUpdateDetonatorPressed(sender As Object, e As EventArgs)
    RaiseEvent UpdateDetonatorPressed(sender, e)
  End Sub
  Private Sub RaiseUpdatePrimerPressed(sender As Object, e As EventArgs)
    RaiseEvent UpdatePrimerPressed(sender, e)
  End Sub
  Private Sub RaiseUpdatePositionPressed(sender As Object, e As EventArgs)
    RaiseEvent UpdatePositionPressed(sender, e)
  End Sub
  Private Sub RaiseViewSelectedDetonatorPressed(sender As Object, e As EventArgs)
    RaiseEvent ViewSelectedDetonatorPressed(sender, e)
  End Sub
  Private Sub RaiseViewSelectedPrimerPressed(sender As Object, e As EventArgs)
    RaiseEvent ViewSelectedPrimerPressed(sender, e)
  End Sub
#End Region

End Class
