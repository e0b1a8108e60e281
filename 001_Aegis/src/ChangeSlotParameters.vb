' A dialog for editing one ring's slot parameters. The user edits a clone held by SPControl, and
' Apply writes a further clone onto the ring. The ring is then redrilled in full, or, after
' confirmation, only its slot holes are redrilled. OK applies any pending edit and closes. Cancel
' restores the snapshot taken at construction, but only if Apply ran, and it does so through the
' same apply path.
Imports System.ComponentModel
Imports Aegis.Common
Imports UUBase.Common.Core
Imports UUBase.RingGeneration
Imports UU_CAD.Common

Public Class ChangeSlotParameters

    Private ring As RingEntity
    ''' <summary>
    ''' Snapshot taken in InitForm before any edit; Cancel writes it back.
    ''' </summary>
    Private oldSlotParameters As SlotParameters
    ''' <summary>
    ''' apply_clicked stays True after the first Apply so Cancel knows to restore; values_changed is
    ''' cleared after each Apply and read by OK.
    ''' </summary>
    Private apply_clicked, values_changed As Boolean

    ''' <summary>The slot parameters of the ring (a ring in no blast); Cancel gives back those it had.</summary>
    Public Sub New(globalSettings As GlobalSettings, ring As RingEntity)
        MyBase.New(globalSettings)
        InitializeComponent()
        Me.ring = ring
        ' InitForm throws before the Load handler is attached, so a ring with no slot parameters
        ' or one tied to a blast fails during construction.
        InitForm()
        AddHandler Me.Load, AddressOf ChangeSlotParameters_Load
    End Sub

    Private Sub ChangeSlotParameters_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Apply starts disabled; only a property change on the control's copy enables it.
        ApplyHasBeenClicked()
    End Sub

    Private Sub ApplyButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ApplyButton.Click
        ApplyClicked()
        apply_clicked = True
        values_changed = False
    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        ' With Apply disabled and values_changed False, OK closes without touching the ring.
        If ApplyButton.Enabled OrElse values_changed Then ApplyClicked()
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        ' Restoring runs the full ApplyClicked path, so it may redrill or prompt again.
        If apply_clicked Then
            ApplyClicked(Me.oldSlotParameters)
        End If
        Me.Close()
    End Sub

    Private Sub InitForm()
        If ring.SlotParameters Is Nothing Then Throw New ArgumentNullException()

        If RingAssociatedWithBlast(ring) Then Throw New ArgumentException("This form cannot be used after blasting.")

        ' Cloned so that later writes to the ring's parameters leave the snapshot as it was.
        Me.oldSlotParameters = ring.SlotParameters.Clone

        'slot params
        SPControl.DisplayBaseUnits = _global.ActiveProject.Metric
        ' The control edits its own clone; the ring is unchanged until Apply.
        SPControl.SlotParameters = ring.SlotParameters.Clone
        SPControl.ExplosiveProvider = _global.ExplosiveProvider

        ' Bound to the clone assigned just above, so any property change on it enables Apply.
        AddHandler SPControl.SlotParameters.PropertyChanged, Sub() ApplyButton.Enabled = True
    End Sub

    Private Function PromptConfirm() As Boolean
        Dim mbr As DialogResult

        mbr = MessageBox.Show(Me, My.Resources.UI_Strings.str_This_will_overwrite_all_changes_you, _
                               My.Resources.UI_Strings.str_Warning, MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation)

        ' True only when the user picks OK; Cancel or closing the box gives False.
        Return mbr = DialogResult.OK

    End Function

    Private Sub ApplyClicked(ByVal slot_parameters As SlotParameters)
        Dim ring_slot As Slot

        ' Stored before the prompt, so declining keeps the new parameters on the ring but does no
        ' drilling.
        ring.SlotParameters = slot_parameters
        ' Unedited or SlotPlacement rings are redrilled in full without asking; any other edit
        ' state means manual work that slot redrilling overwrites, hence the prompt.
        If ring.EditState = RingEntity.EditStates.Unedited OrElse ring.EditState = RingEntity.EditStates.SlotPlacement Then
            _global.ActiveProject.ActiveScenario.ActiveRingSet.SelectedRing.SlotWasManuallyChanged = False
            ring.EditState = RingEntity.EditStates.Unedited
            _global.ActiveProject.ActiveScenario.ActiveRingSet.ReDrill(_global.ActiveProject.ActiveScenario.ActiveRingSet.SelectedRing, Nothing, True, False)
        ElseIf PromptConfirm() Then
            _global.ActiveProject.ActiveScenario.ActiveRingSet.SelectedRing.SlotWasManuallyChanged = False

            ring_slot = _global.ActiveProject.ActiveScenario.ActiveRingSet.SelectedRing.Ring.Slot

            ' With no slot, only the parameters and the changed flag are updated.
            If Not ring_slot Is Nothing Then

                'drill the slot
                _global.ActiveProject.ActiveScenario.ActiveRingSet.SlotModule.DrillSlotHoles(ring_slot, slot_parameters, _global.ActiveProject.ActiveScenario.ActiveRingSet.SelectedRing.Azimuth, If(Me.ring.PivotingRegionIsManual, Me.ring.PivotingRegion, Nothing), Me.ring.UsePivotingRegionAsDrift, If(_global?.Theme IsNot Nothing, _global.Theme.IgnoreDrillRegionForSlotPlacement, False))
                ' Decks are set up before they are loaded, on the freshly drilled slot.
                _global.ActiveProject.ActiveScenario.ActiveRingSet.SlotModule.SetupSlotDecks(ring_slot, slot_parameters)
                _global.ActiveProject.ActiveScenario.ActiveRingSet.SlotModule.LoadSlotDecks(ring_slot, slot_parameters)

                'show edited flags
                _global.ActiveProject.ActiveScenario.ActiveRingSet.SelectedRing.HolesManuallyChanged(ring_slot.Holes)

                'if drilling failed, reflect that in this ring
                If Not String.IsNullOrEmpty(ring_slot.ErrorData) Then
                    _global.ActiveProject.ActiveScenario.ActiveRingSet.SelectedRing.ErrorData = New DrillingException(ring_slot.ErrorData)
                End If
            End If
        End If

        ' Runs after every apply, including Cancel's restore.
        ApplyHasBeenClicked()

    End Sub

    Private Sub ApplyClicked()
        ' Validation commits values still pending in the child controls before the clone is taken.
        SPControl.ValidateChildren()
        ' A fresh clone keeps the ring from sharing an object with the control, so later edits
        ' don't reach the ring unapplied.
        ApplyClicked(SPControl.SlotParameters.Clone)
    End Sub

    Private Sub ApplyHasBeenClicked()
        ApplyButton.Enabled = False
    End Sub

    Private Sub PrintButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintButton.Click
        Print()
    End Sub

    Private Sub CopyToClipboardMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToClipboardMenuItem.Click
        CopyToClipboard()
    End Sub

    Private Sub PrintPreviewMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintPreviewMenuItem.Click
        Print()
    End Sub

    Private Sub Print()
        Dim printable_form_document = PrintHelper.CreatePrintableFormDocument(Me, _global.ActiveProject.Header.CreatedBy)

        PrintHelper.DisplayPrintPreview(printable_form_document)
    End Sub

    Private Sub CopyToClipboard()
        Dim bmp As Bitmap

        bmp = ScreenCapture.Capture(Me)
        ' True keeps the data on the clipboard after the application exits, so the bitmap can be
        ' disposed right after.
        Clipboard.SetDataObject(bmp, True)
        bmp.Dispose()
    End Sub

    Private Sub ChangeSlotParameters_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_NEW_SLOT_PARAMETERS_WINDOW)
    End Sub

End Class
