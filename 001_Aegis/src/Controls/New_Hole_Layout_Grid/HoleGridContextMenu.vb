' A right-click menu for the hole layout grid that turns menu clicks into public events for the
' owning grid to handle. The constructor builds the buttons and wires each Click handler to a
' private method that re-raises it as the matching event, passing the original sender and
' arguments. Popup then checks the selected rows, enables or disables the editing items, and hides
' them when AllowEdit is False before showing the menu at the given point.
Imports Aegis.UI
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.SuperGrid
Imports UUBase.Common.Core
Imports CalteNor

Namespace Controls.New_Hole_Layout_Grid
	Public Class HoleGridContextMenu
		Inherits BasicGridContextMenu

		Private ReadOnly btnCopy As ButtonItem
		Private ReadOnly btnUpdateLength As ButtonItem
		Private ReadOnly btnRodCount As ButtonItem
		Private ReadOnly btnResetDagGroup As ButtonItem
		Private ReadOnly btnSetBreakthrough As ButtonItem
		Private ReadOnly lblSetBreakthrough As LabelItem
		Public Event CopyPressed(sender As Object, e As EventArgs)
		Public Event UpdateLengthPressed(sender As Object, e As EventArgs)
		Public Event UpdateBreakthroughTruePressed(sender As Object, e As EventArgs)
		Public Event UpdateBreakthroughFalsePressed(sender As Object, e As EventArgs)
		Public Event UpdateRodCountPressed(sender As Object, e As EventArgs)

		Public Sub New(allowEdit As Boolean)
			Me.AllowEdit = allowEdit
			btnCopy = New ButtonItem(String.Empty, My.Resources.UI_Strings.str_Copy)
			AddHandler btnCopy.Click, AddressOf OnCopyClick
			btnUpdateLength = New ButtonItem(String.Empty, My.Resources.UI_Strings.str_Update_Hole_Length) With {.BeginGroup = True}
			AddHandler btnUpdateLength.Click, AddressOf OnUpdateLength
			btnRodCount = New ButtonItem(String.Empty, My.Resources.UI_Strings.str_Rod_Count)
			' Rod count clicks go through OnUpdateShootingThickness, which raises
			' UpdateRodCountPressed.
			AddHandler btnRodCount.Click, AddressOf OnUpdateShootingThickness
			lblSetBreakthrough = New LabelItem(String.Empty, My.Resources.UI_Strings.str_Set_Breakthrough) With {.BeginGroup = True, .FontBold = True}
			btnSetBreakthrough = New ButtonItem(String.Empty, My.Resources.UI_Strings.str_Breakthrough)
			AddSetBreakthroughButtonItems()
			SubItems.AddRange({btnCopy, btnUpdateLength, btnRodCount, lblSetBreakthrough, btnSetBreakthrough})
		End Sub

		Public Property AllowEdit As Boolean
		Private Sub OnUpdateLength(sender As Object, e As EventArgs)
			RaiseEvent UpdateLengthPressed(sender, e)
		End Sub

		Private Sub OnUpdateShootingThickness(sender As Object, e As EventArgs)
			RaiseEvent UpdateRodCountPressed(sender, e)
		End Sub

		Private Sub OnCopyClick(sender As Object, e As EventArgs)
			RaiseEvent CopyPressed(sender, e)
		End Sub

		Private Sub OnUpdateBreakthroughTrue(sender As Object, e As EventArgs)
			RaiseEvent UpdateBreakthroughTruePressed(sender, e)
		End Sub

		Private Sub OnUpdateBreakthroughFalse(sender As Object, e As EventArgs)
			RaiseEvent UpdateBreakthroughFalsePressed(sender, e)
		End Sub

		Private Sub AddSetBreakthroughButtonItems()
			' Clearing first keeps repeated calls from adding duplicate Yes/No entries.
			btnSetBreakthrough.SubItems.Clear()

			' The Yes and No sub-items are not kept as fields. Each has its own handler, so the
			' breakthrough choice arrives as two separate events and subscribers need not inspect
			' the sender.
			Dim btnSetBreakthrough_True As New ButtonItem("MassEdit_Breakthrough_True", My.Resources.UI_Strings.str_Yes)
			AddHandler btnSetBreakthrough_True.Click, AddressOf OnUpdateBreakthroughTrue

			Dim btnSetBreakthrough_False As New ButtonItem("MassEdit_Breakthrough_False", My.Resources.UI_Strings.str_No)
			AddHandler btnSetBreakthrough_False.Click, AddressOf OnUpdateBreakthroughFalse

			btnSetBreakthrough.SubItems.Add(btnSetBreakthrough_True)
			btnSetBreakthrough.SubItems.Add(btnSetBreakthrough_False)
		End Sub

		Public Overrides Sub Popup(p As Point, gridPanel As GridPanel)
			' When DSSettings.EditingAndBlasting is True, or no grid is given, the menu is not
			' shown at all.
			If DSSettings.EditingAndBlasting = True Then Return
			If gridPanel Is Nothing Then Return

			Dim enable = True
			' With no selected rows, enable stays True. Selected items that are not GridRow are
			' skipped.
			For Each row As Object In gridPanel.SelectedRows
				Dim gridRow As GridRow = TryCast(row, GridRow)
				If gridRow IsNot Nothing Then
					Dim holeRow As HoleGridHoleRow = TryCast(gridRow.DataItem, HoleGridHoleRow)
					Dim slotRow As HoleGridSlotRow = TryCast(gridRow.DataItem, HoleGridSlotRow)
					' A single slot row, or a hole row whose hole is in a blast or locked,
					' disables editing for the whole selection.
					If (CType(holeRow IsNot Nothing AndAlso holeRow.AssociatedHole.isInBlast(), Boolean)) OrElse holeRow?.AssociatedHole.IsLocked = True OrElse slotRow IsNot Nothing Then
						enable = False
						Exit For
					End If
				End If
			Next

			' Only these two items follow enable and AllowEdit. Copy and rod count stay enabled
			' and visible.
			Dim items As ButtonItem() = {btnUpdateLength, btnSetBreakthrough}
			For Each item In items
				item.Enabled = enable
				item.Visible = AllowEdit
			Next

			lblSetBreakthrough.Visible = AllowEdit
			Me.Popup(p)
		End Sub
	End Class
End Namespace
