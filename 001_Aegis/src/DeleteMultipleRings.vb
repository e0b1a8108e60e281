' Lets the user pick rings from the active ring set and deletes them once the user confirms. The
' constructor binds the ring selection control to the active ring set, marks edited, surveyed and
' blast rings, and sets the first selection; the toolbar buttons then change that selection. OK
' asks for confirmation and stores the answer in DialogResult, and the FormClosing handler does
' the deleting only when that result is OK. Before any ring is removed, blasts that use a selected
' ring are found, and the user must either delete them or stop the whole deletion.
Option Strict On
Option Explicit On
Option Infer Off

Imports System
Imports System.ComponentModel
Imports System.Collections.Specialized
Imports System.Text
Imports Aegis.Common
Imports DevComponents.DotNetBar
Imports CalteNor.Common.Components

''' <summary>
''' Form for deleting multiple rings at once
''' </summary>
Partial Public Class DeleteMultipleRings

    ''' <summary>
    ''' Holds the selectAll argument; when it is False, entering the rings group box puts the
    ''' selection back to the active ring alone.
    ''' </summary>
    Private _hasSelectedAll As Boolean

    ''' <summary>
    ''' The rings of the active ring set, edited, surveyed and blast rings marked; all of them checked at first
    ''' when selectAll, else the active ring.
    ''' </summary>
    Public Sub New(globalSettings As GlobalSettings, selectAll As Boolean)
        MyBase.New(globalSettings)
        InitializeComponent()
        _hasSelectedAll = selectAll

        Dim ringSet As RingSet = ActiveProject.ActiveScenario.ActiveRingSet
        ringSelectionControl.RingSet = ringSet
        ringSelectionControl.SelectedRing = ringSet.SelectedRing
        ' A ring is marked as edited when its EditState is non-zero and is not SlotPlacement, so a
        ' ring whose only edit is slot placement is not marked.
        ringSelectionControl.MarkRingsAsEdited(Function(r As RingEntity) r.EditState <> 0 And Not (r.EditState = RingEntity.EditStates.SlotPlacement))
        ringSelectionControl.MarkRingsAsSurveyed()
        ringSelectionControl.MarkBlastRings()
        ' Keeps OK enabled only while at least one ring is selected.
        AddHandler ringSelectionControl.Rings.CollectionChanged, AddressOf rings_CollectionChanged
        AddHandler ringsGroupBox.Enter, AddressOf ringsGroupBox_Enter
        AddHandler Me.FormClosing, AddressOf DeleteMultipleRings_FormClosing
        AddHandler Me.HelpButtonClicked, AddressOf DeleteMultipleRingsForm_HelpRequested
        If selectAll Then
            ringSelectionControl.SelectAll()
        Else
            ringSelectionControl.SelectActiveRing()
        End If
        ' Sets the button state directly, so it is right even if the first selection call raises
        ' no change event.
        OkButton.Enabled = ringSelectionControl.Rings.Count > 0
    End Sub

#Region "Event handlers"

    Private Sub ringsGroupBox_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        ' This runs each time focus enters the group box, so in single-ring mode any manual
        ' selection made before is replaced by the active ring.
        If Not Me._hasSelectedAll Then
            Me.ringSelectionControl.ClearSelection()
            Me.ringSelectionControl.SelectActiveRing()
        End If
    End Sub

    Private Sub DeleteMultipleRings_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        ' Deletion happens here, not in the OK handler, and only when the result is OK; Cancel, or
        ' answering No, closes the form with nothing changed.
        If Me.DialogResult = System.Windows.Forms.DialogResult.OK Then
            Me.DeleteSelectedRings()
        End If
    End Sub

    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        Dim msg As String
        msg = My.Resources.UI_Strings.str_Do_you_wish_to_delete_the_selected2

        ' The extra warning about reports is added only when the ring set has at least one binary
        ' report.
        If ringSelectionControl.RingSet IsNot Nothing AndAlso ringSelectionControl.RingSet.BinaryReports IsNot Nothing AndAlso ringSelectionControl.RingSet.BinaryReports.Count > 0 Then
            msg &= Environment.NewLine & Environment.NewLine
            msg &= My.Resources.UI_Strings.str_The_ringset_reports_may_contain
        End If

        ' The default button is Button2 (No), so pressing Enter does not confirm the deletion.
        Dim result As DialogResult = MessageBox.Show(Me, msg, My.Resources.UI_Strings.str_Delete_Ring, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2)
        ' Yes is turned into OK and No into Cancel; DeleteMultipleRings_FormClosing reads this
        ' value when Close runs.
        Me.DialogResult = If(result = System.Windows.Forms.DialogResult.Yes, System.Windows.Forms.DialogResult.OK, System.Windows.Forms.DialogResult.Cancel)
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub rings_CollectionChanged(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        OkButton.Enabled = (ringSelectionControl.Rings.Count > 0)
    End Sub

    Private Sub _selectNoneButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles selectNoneButton.Click
        ringSelectionControl.ClearSelection()
    End Sub

    Private Sub _selectAfterButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles selectAfterButton.Click
        ringSelectionControl.SelectAllAfterSelected()
    End Sub

    Private Sub _selectBeforeButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles selectBeforeButton.Click
        ringSelectionControl.SelectAllBeforeSelected()
    End Sub

    Private Sub _selectAllButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles selectAllButton.Click
        ringSelectionControl.SelectAll()
    End Sub

    Private Sub _selectEvenButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles selectEvenButton.Click
        ringSelectionControl.SelectEven()
    End Sub

    Private Sub _invertSelectionButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles invertSelectionButton.Click
        ringSelectionControl.InvertSelection()
    End Sub

    Private Sub PrintButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintButton.Click
        ' The button and the menu item both print through Print.
        Print()
    End Sub

    Private Sub CopyToClipboardMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToClipboardMenuItem.Click
        CopyToClipboard()
    End Sub

    Private Sub PrintMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintMenuItem.Click
        Print()
    End Sub

#End Region 'Event handlers

#Region "Other Methods"
    Private Sub Print()
        ' Builds a printable document of this form, with the project's CreatedBy as the author,
        ' and shows it in print preview.
        PrintHelper.DisplayPrintPreview(PrintHelper.CreatePrintableFormDocument(Me, ActiveProject.Header.CreatedBy))
    End Sub

    Private Sub CopyToClipboard()
        ' Puts a screen capture of this form on the clipboard; True keeps the data there after the
        ' application exits.
        System.Windows.Forms.Clipboard.SetDataObject(ScreenCapture.Capture(Me), True)
    End Sub

    Private Sub DeleteSelectedRings()
        ' Stops before any ring is removed if the user refused to delete the blasts that use them.
        If Me.DoNotDeleteBlastsThatReferenceSelectedRings() Then
            Return
        End If

        For Each ring As RingEntity In Me.ringSelectionControl.Rings
            ' Each ring is removed from the RingEntities of its own RingSet.
            ring.RingSet.RingEntities.Remove(ring)
        Next

        ' Markings are rebuilt with the same rules as in the constructor, so the control shows the
        ' state of the remaining rings.
        Me.ringSelectionControl.ClearMarkings()
        Me.ringSelectionControl.MarkRingsAsEdited(Function(r As RingEntity) r.EditState <> 0 And Not (r.EditState = RingEntity.EditStates.SlotPlacement))
        Me.ringSelectionControl.MarkRingsAsSurveyed()
        Me.ringSelectionControl.MarkBlastRings()
        ActiveProject.IsDirty = True
    End Sub

    ''' <summary>
    ''' Verifies that the selected rings are not actively used 
    ''' by any blasts.  If any rings are used, the user is
    ''' prompted to delete those blasts.
    ''' </summary>
    ''' <returns>Returns true if the blasts that use the
    ''' selected rings should not be deleted; otherwise returns 
    ''' false.</returns>
    Private Function DoNotDeleteBlastsThatReferenceSelectedRings() As Boolean

        ' The query is deferred: a blast is included when any of its RingEntities is in the
        ' selection, and it is evaluated again each time it is counted, indexed or enumerated.
        Dim blastReferencingRings As IEnumerable(Of Blast) = From b In ActiveProject.ActiveScenario.Blasts
                                                        Where b.RingEntities.Intersect(ringSelectionControl.Rings).Count > 0

        If blastReferencingRings.Count > 0 Then
            Dim msg As New StringBuilder()
            msg.AppendLine(My.Resources.UI_Strings.str_The_selected_rings_belong_to_the1)

            For Each referencingBlast As Blast In blastReferencingRings
                ' A comma goes before every id except the first blast's; for blasts 3 and 7 the
                ' line reads "3,7".
                Dim str As String = If(blastReferencingRings(0) Is referencingBlast, "", ",") & referencingBlast.Id
                msg.Append(str)
            Next

            msg.AppendLine()

            msg.AppendLine(My.Resources.UI_Strings.str_Delete_these_blasts1)

            'Ask the user if its ok to delete the blasts
            Dim result As DialogResult = MessageBox.Show(Me, msg.ToString, My.Resources.UI_Strings.str_Warning, MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
            ' Answering No returns True, so no rings and no blasts are deleted, but the dialog
            ' still closes.
            If result = System.Windows.Forms.DialogResult.No Then
                Return True
            End If

            'Delete blasts that reference the rings
            For Each referencingBlast As Blast In blastReferencingRings.ToArray()
                ' The loop runs over a ToArray snapshot, so deleting blasts cannot change the
                ' deferred query while it is being enumerated.
                ActiveProject.ActiveScenario.DeleteBlast(referencingBlast)
            Next

        End If

        ' False tells DeleteSelectedRings to go on, either because no blast used the rings or
        ' because those blasts were just deleted.
        Return False

    End Function

    Private Sub DeleteMultipleRingsForm_HelpRequested(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        ' Shows the help topic for this dialog when the title-bar help button is clicked.
        AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_CONTROL_DELETE_MULTIPLE_RINGS)
    End Sub

#End Region 'Other Methods

End Class
