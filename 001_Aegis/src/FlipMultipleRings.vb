' Lets the user check a set of rings from the active ring set and flips each checked ring when the
' dialog is confirmed. The constructor wires the ring selection control to the active ring set and
' records whether that set is empty. Load then resets the checks to the active ring. The OK button
' stays disabled until the checked collection holds a ring. Flipping runs from FormClosing only
' when DialogResult is OK, so any path that closes with OK applies the change.
Imports System.Collections.Specialized
Imports DevComponents.DotNetBar
Imports calmeZo.IO.IREDESExtensions, calmeZo.IO.UU_CADExtensions
Imports Common = Aegis.Common

Public Class FlipMultipleRings
    Inherits ChildFormSuperClass

    ''' <summary>
    ''' True when the active ring set had no ring entities at construction; Load reads it to skip
    ''' the initial selection on an empty set.
    ''' </summary>
    Dim emptyRingSetMessage As Boolean

    ''' <summary>Flips the checked rings of the active ring set; the active ring is checked at first.</summary>
    Public Sub New(globalSettings As GlobalSettings)
        MyBase.New(globalSettings)
        InitializeComponent()
        Dim ringSet As RingSet = _global.ActiveProject.ActiveScenario.ActiveRingSet
        ringSelectionControl.RingSet = ringSet
        ringSelectionControl.SelectedRing = ringSet.SelectedRing
        emptyRingSetMessage = ringSet.RingEntities.Count = 0
        ' Subscribed after RingSet and SelectedRing are assigned; from here on every change to the
        ' checked rings re-evaluates whether OK is enabled.
        AddHandler ringSelectionControl.Rings.CollectionChanged, AddressOf ringSelectionControl_Rings_CollectionChanged
        ' OK starts disabled and is enabled only by the CollectionChanged handler, so the flip
        ' cannot be confirmed until the checked collection has changed to hold at least one ring.
        OkButton.Enabled = False
    End Sub

    Private Sub FlipMultipleRings_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        If Not emptyRingSetMessage Then
            ' Clearing first discards whatever checks the control holds after setup, so the active
            ' ring ends up as the only checked ring.
            ringSelectionControl.ClearSelection()
            ringSelectionControl.SelectActiveRing()
        End If
    End Sub

    Private Sub FlipMultipleRings_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Closing by the window's close box or Cancel leaves DialogResult other than OK, so
        ' nothing is flipped in those cases.
        If DialogResult = System.Windows.Forms.DialogResult.OK Then
            Flip()
        End If
    End Sub

    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles OkButton.Click
        DialogResult = System.Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles Cancel_Button.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Close()
    End Sub


    Private Sub ringSelectionControl_Rings_CollectionChanged(sender As Object, e As NotifyCollectionChangedEventArgs)
        ' For example, unchecking the last checked ring drops Count to 0 and disables OK again;
        ' checking any ring re-enables it.
        OkButton.Enabled = ringSelectionControl.Rings.Count > 0
    End Sub


    Private Sub selectNoneButton_Click(sender As Object, e As EventArgs) Handles selectNoneButton.Click
        ringSelectionControl.ClearSelection()
    End Sub

    Private Sub selectAfterButton_Click(sender As Object, e As EventArgs) Handles selectAfterButton.Click
        ringSelectionControl.SelectAllAfterSelected()
    End Sub

    Private Sub selectBeforeButton_Click(sender As Object, e As EventArgs) Handles selectBeforeButton.Click
        ringSelectionControl.SelectAllBeforeSelected()
    End Sub

    Private Sub selectAllButton_Click(sender As Object, e As EventArgs) Handles selectAllButton.Click
        ringSelectionControl.SelectAll()
    End Sub

    Private Sub selectEvenButton_Click(sender As Object, e As EventArgs) Handles selectEvenButton.Click
        ringSelectionControl.SelectEven()
    End Sub

    Private Sub invertSelectionButton_Click(sender As Object, e As EventArgs) Handles invertSelectionButton.Click
        ringSelectionControl.InvertSelection()
    End Sub

    Private Sub PrintButton_Click(sender As Object, e As EventArgs) Handles PrintButton.Click
        PrintWindow()
    End Sub

    Private Sub CopyToClipboardMenuItem_Click(sender As Object, e As EventArgs) Handles CopyToClipboardMenuItem.Click
        CopyToClipboard()
    End Sub

    Private Sub PrintMenuItem_Click(sender As Object, e As EventArgs) Handles PrintMenuItem.Click
        PrintWindow()
    End Sub

    Private Sub PrintWindow()
        ' Builds a printable document from this form, passing the project header's creator, and
        ' opens it in a print preview.
        Common.PrintHelper.DisplayPrintPreview(Common.PrintHelper.CreatePrintableFormDocument(Me, _Global.ActiveProject.Header.CreatedBy))
    End Sub

    Private Sub CopyToClipboard()
        ' Passing True to SetDataObject keeps the captured image on the clipboard after the
        ' application exits.
        System.Windows.Forms.Clipboard.SetDataObject(Common.ScreenCapture.Capture(Me), True)
    End Sub

    Private Sub Flip()
        ' OK can only be pressed with at least one ring checked, so this loop runs at least once
        ' when reached through OK.
        For Each r As RingEntity In ringSelectionControl.Rings
            RingsetActions.FlipRing(_Global.ActiveProject.ActiveScenario.ActiveRingSet(), r)
        Next
        ' Marked dirty after all flips so the project is flagged as needing a save.
        _Global.ActiveProject.IsDirty = True
    End Sub

    Private Function HasRingsToDelete() As Boolean
        Dim blastsToDelete = From b As Blast In _Global.ActiveProject.ActiveScenario.Blasts _
            Where b.RingEntities().Intersect(Me.ringSelectionControl.Rings()).Count() > 0

        ' A blast qualifies when it shares at least one ring with the checked rings; the function
        ' returns True only when the user answers No and nothing is deleted.
        If blastsToDelete.Count() > 0 Then
            Dim msg = New System.Text.StringBuilder()
            msg.AppendLine(My.Resources.UI_Strings.str_The_selected_rings_belong_to_the1)
            For Each blastItem As Blast In blastsToDelete
                msg.Append(If(blastsToDelete(0) Is blastItem, "", ", ") & blastItem.Id)
            Next
            msg.AppendLine()
            msg.AppendLine(My.Resources.UI_Strings.str_Delete_these_blasts1)

            If MessageBox.Show(Me, msg.ToString(), My.Resources.UI_Strings.str_Warning, _
                               MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.No Then
                Return True
            End If

            ' The query is lazy over the scenario's blasts, so it is copied to an array before
            ' deleting to avoid changing that collection while it is being enumerated.
            For Each blastToDelete As Blast In blastsToDelete.ToArray()
                _Global.ActiveProject.ActiveScenario.DeleteBlast(blastToDelete)
            Next
        End If
        Return False
    End Function

    Private Function HasRingsWithModifiedDepth() As Boolean
        ' A Dump within 0.0001 of zero counts as unchanged, and only rings whose EditState is not
        ' Unedited are listed.
        Dim modifiedRings = From s In Me.ringSelectionControl.Rings _
            Where Math.Abs(s.Dump) > 0.0001 AndAlso s.EditState <> RingEntity.EditStates.Unedited
        ' Sorted by Id so the warning lists the rings in ascending order.
        modifiedRings = modifiedRings.OrderBy(Function(s) s.Id)

        Dim msgStringBuilder As New Text.StringBuilder()
        msgStringBuilder.AppendLine(My.Resources.UI_Strings.str_The_following_rings_have_manual_edits1)

        For Each r As RingEntity In modifiedRings
            If modifiedRings(0) Is r Then
                msgStringBuilder.Append(r.Id)
            Else
                msgStringBuilder.Append(String.Format(", {0}", r.Id))
            End If
            If modifiedRings.Last() Is r Then
                msgStringBuilder.Append("? ")
            End If
        Next

        msgStringBuilder.AppendLine(My.Resources.UI_Strings.str_All_changes_will_be_lost).AppendLine(My.Resources.UI_Strings.str_Proceed)
        If modifiedRings.Count() > 0 AndAlso MessageBox.Show(msgStringBuilder.ToString(), _
                                                    My.Resources.UI_Strings.str_Warning, _
                                                      MessageBoxButtons.YesNo, _
                                                      MessageBoxIcon.Warning, _
                                                      MessageBoxDefaultButton.Button2) = DialogResult.No Then
            Return False
        End If
        Return True
    End Function

    Private Sub BlastHole_HelpRequested(sender As Object, _
                                        hlpevent As System.ComponentModel.CancelEventArgs) _
                                            Handles Me.HelpButtonClicked
        ' e.Cancel is left unset, so the standard Windows Forms help-button handling continues
        ' after the help is shown.
        Call AegisHelp.ShowHelp()
    End Sub
End Class
