' A Windows Forms dialog that lets the user check charges on the selected ring of the active ring
' set and delete them when the dialog is confirmed. The selection buttons only change which
' charges are checked in ChargeSelectionControl. Deletion happens in the FormClosing handler, and
' only if DialogResult is OK at that moment. The dialog can also be printed or copied to the
' clipboard as an image.
Imports calmeZo.Aegis.Base
Imports calmeZo.Utilities
Imports UUBase.Common.Core
Imports Aegis.Common
Public Class DeleteMultipleCharges

    ''' <summary>The charges of the active ring set's selected ring; the active charge is selected at first.</summary>
    Public Sub New(globalSettings As GlobalSettings)
        MyBase.New(globalSettings)
        InitializeComponent()
        ChargeSelectionControl.GlobalSettings = globalSettings
        ChargeSelectionControl.Ring = ActiveProject.ActiveScenario.ActiveRingSet.SelectedRing
        ChargeSelectionControl.SelectedCharge = _global.InteractionObject.ActiveCharge(False)
        ' Deletion is wired to closing rather than to the OK button, so it runs on any close that
        ' happens while DialogResult is OK.
        AddHandler Me.FormClosing, AddressOf Form_Closing
    End Sub

    Private Sub DeleteCharges()
        ' Each charge is removed from its own hole's Charges list, so checked charges may belong
        ' to different holes. The checked collection itself is not modified in the loop.
        For Each Charge In ChargeSelectionControl.CheckedCharges
            Charge.Hole.Charges.Remove(Charge)
        Next

        ' This runs once after the loop, even when no charge was checked.
        _global.ActiveProject.ActiveScenario.ActiveRingSet.SelectedRing.HolesManuallyChanged(Nothing) 'Invalidate everything, not sure if necessary
    End Sub

    Private Sub OkButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles OkButton.Click
        ' Close raises FormClosing, and Form_Closing reads this value, so it must be set before
        ' Close.
        DialogResult = DialogResult.OK  'Must do this to trigger validation
        Close()
    End Sub

    Private Sub CancelButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        ' Cancel makes Form_Closing skip deletion.
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    Private Sub Form_Closing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        If DialogResult = Windows.Forms.DialogResult.OK Then
            DeleteCharges()
        End If
    End Sub

    Private Sub selectNoneButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles selectNoneButton.Click
        ChargeSelectionControl.ClearChecked()
    End Sub

    Private Sub selectAllNeedDetonateButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles selectAfterButton.Click
        ChargeSelectionControl.CheckAllAfterSelected()
    End Sub

    Private Sub selectAllExistingChargesButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles selectBeforeButton.Click
        ChargeSelectionControl.CheckAllBeforeSelected()
    End Sub

    Private Sub SelectAllHolesButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles selectAllButton.Click
        ChargeSelectionControl.CheckAll()
    End Sub

    Private Sub selectEvenButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles selectEvenButton.Click
        ChargeSelectionControl.CheckEven()
    End Sub

    Private Sub invertSelectionButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles invertSelectionButton.Click
        ChargeSelectionControl.InvertChecked()
    End Sub


    Private Sub PrintButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintButton.Click
        PrintForm()
    End Sub

    Private Sub CopyToClipboardMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CopyToClipboardMenuItem.Click
        CopyToClipboard()
    End Sub


    Private Sub PrintMenuItemClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintMenuItem.Click
        PrintForm()
    End Sub

    Private Sub PrintForm()
        ' The preview is built from the form itself, with the project's CreatedBy passed to the
        ' document.
        PrintHelper.DisplayPrintPreview(PrintHelper.CreatePrintableFormDocument(Me, _global.ActiveProject.Header.CreatedBy))
    End Sub

    Private Sub CopyToClipboard()
        ' Passing True keeps the captured image on the clipboard after the application exits.
        Clipboard.SetDataObject(ScreenCapture.Capture(Me), True)
    End Sub

End Class
