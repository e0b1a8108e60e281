' A dialog for choosing holes on the active ring set's selected ring and deleting the checked
' ones. The selection buttons only change which holes are checked in the selection control.
' Deletion happens in the FormClosing handler, and only when the dialog closes with OK, so
' cancelling leaves the ring unchanged. Print and clipboard commands capture the form itself.
Imports DevComponents.DotNetBar
Imports UUBase.Common.Core

Public Class DeleteMultipleHoles

	''' <summary>The holes of the active ring set's selected ring; the active hole is selected at first.</summary>
	Public Sub New(globalSettings As GlobalSettings)
		MyBase.New(globalSettings)
		InitializeComponent()
		HoleSelectionControl.Ring = ActiveProject.ActiveScenario.ActiveRingSet.SelectedRing
		HoleSelectionControl.SelectedHole = _global.InteractionObject.ActiveHole(False)
	End Sub
	Private Sub DeleteHole()

		' Each checked hole is removed through its own Ring reference.
		For Each hole In HoleSelectionControl.CheckedHoles
			hole.Ring.Holes.Remove(hole)
		Next

		' The selected ring is notified once, after every removal has been made.
		ActiveProject.ActiveScenario.ActiveRingSet.SelectedRing.HolesManuallyChanged(Nothing)

	End Sub

	Private Sub OkButton_Click(sender As Object, e As EventArgs) Handles OkButton.Click
		' Setting DialogResult before Close lets FormClosing see OK and run the deletion.
		DialogResult = DialogResult.OK
		Close()
	End Sub

	Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
		DialogResult = DialogResult.Cancel
		Close()
	End Sub

	''' <summary>
	''' Runs on every close, so the DialogResult check is what keeps Cancel from deleting anything.
	''' </summary>
	Private Sub DeleteMultipleHoles_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
		If DialogResult = DialogResult.OK Then
			DeleteHole()
		End If
	End Sub

	Private Sub SelectNoneButton_Click(sender As Object, e As EventArgs) Handles selectNoneButton.Click
		HoleSelectionControl.ClearChecked()
	End Sub

	Private Sub SelectAfterButton_Click(sender As Object, e As EventArgs) Handles selectAfterButton.Click
		' "After" and "before" are relative to the control's selected hole, which starts as the
		' active hole.
		HoleSelectionControl.CheckAllAfterSelected()
	End Sub

	Private Sub SelectBeforeButton_Click(sender As Object, e As EventArgs) Handles selectBeforeButton.Click
		HoleSelectionControl.CheckAllBeforeSelected()
	End Sub

	Private Sub SelectAllButton_Click(sender As Object, e As EventArgs) Handles selectAllButton.Click
		HoleSelectionControl.CheckAll()
	End Sub

	Private Sub SelectEvenButton_Click(sender As Object, e As EventArgs) Handles selectEvenButton.Click
		HoleSelectionControl.CheckEven()
	End Sub

	Private Sub InvertSelectionButton_Click(sender As Object, e As EventArgs) Handles invertSelectionButton.Click
		HoleSelectionControl.InvertChecked()
	End Sub

	Private Sub PrintButton_Click(sender As Object, e As EventArgs) Handles PrintButton.Click
		PrintForm()
	End Sub

	Private Sub CopyToClipboardButton_Click(sender As Object, e As EventArgs) Handles CopyToClipboardMenuItem.Click
		CopyToClipboard()
	End Sub

	Private Sub PrintMenuItem_Click(sender As Object, e As EventArgs) Handles PrintMenuItem.Click
		PrintForm()
	End Sub

	Private Sub PrintForm()
		' The printable document carries the project header's CreatedBy value.
		Common.PrintHelper.DisplayPrintPreview(Common.PrintHelper.CreatePrintableFormDocument(Me, ActiveProject.Header.CreatedBy))
	End Sub

	Private Sub CopyToClipboard()
		' Passing True keeps the captured image on the clipboard after the application exits.
		Clipboard.SetDataObject(Common.ScreenCapture.Capture(Me), True)
	End Sub
End Class
