' Reloads the checked rings of the active ring set with the loading parameters chosen in the form,
' and either keeps or reverts the result when the form closes. The constructor snapshots every
' ring, the scenario's blasts and the project's comparisons. Selection and parameter events keep
' _thereAreChanges and the Apply button in step. ApplyChanges asks about affected blasts and
' manually edited rings before reloading. FormClosing then commits pending changes after Apply or
' OK, or restores the snapshot otherwise, while _isApplying and _wasClosed defer a close that
' arrives mid-apply.
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Metro
Imports System.ComponentModel
Imports UUBase.Common.Core
Imports Aegis.Common

Public Class ChangeLoadingParameters
    Inherits ChildFormSuperClass

    ''' <summary>
    ''' Ring selected when the dialog opened. OK puts it back, because ApplyChanges moves the
    ''' selection to each ring it reloads.
    ''' </summary>
    Private _initialSelectedRing As RingEntity
    ''' <summary>
    ''' List copies taken at construction so that ResetBlastsAndComparisons can restore the
    ''' membership after AlertDeleteOfBlasts has deleted blasts.
    ''' </summary>
    Private _initialBlasts As List(Of Blast)
    Private _initialComparisons As List(Of Comparison)
    ''' <summary>
    ''' Per ring: a clone of its Ring and LoadingParameters plus its edit state. A ring with Nothing
    ''' in either property keeps Nothing, because of the null-conditional Clone.
    ''' </summary>
    Private _originalRingProperties As Dictionary(Of RingEntity, Tuple(Of Ring, UUBase.RingGeneration.LoadingParameters, RingEntity.EditStates))
    ''' <summary>
    ''' Decides whether FormClosing commits or reverts. Cancel sets it back to False, so even rings
    ''' reloaded by an earlier Apply are restored.
    ''' </summary>
    Private _applyPerformed As Boolean
    Private _thereAreChanges As Boolean
    Private _isInitialised As Boolean
    ''' <summary>
    ''' True only while Apply_Clicked runs ApplyChanges. A close request arriving through DoEvents
    ''' in that time is deferred via _wasClosed.
    ''' </summary>
    Private _isApplying As Boolean
    Private _wasClosed As Boolean

    ''' <summary>
    ''' Reloads the checked rings of the active ring set with the loading parameters set in the form. The rings,
    ''' their loading parameters and edit states, the scenario's blasts and the project's comparisons come back if
    ''' the form is cancelled. All rings are checked at first when selectAll, else the active ring.
    ''' </summary>
    Public Sub New(globalSettings As GlobalSettings, selectAll As Boolean)
        MyBase.New(globalSettings)
        InitializeComponent()

        Dim ringSet As RingSet = _global.ActiveProject.ActiveScenario.ActiveRingSet
        _initialSelectedRing = ringSet.SelectedRing
        _initialBlasts = New List(Of Blast)(_global.ActiveProject.ActiveScenario.Blasts)
        _initialComparisons = New List(Of Comparison)(_global.ActiveProject.Comparisons)
        _originalRingProperties = New Dictionary(Of RingEntity, Tuple(Of Ring, UUBase.RingGeneration.LoadingParameters, RingEntity.EditStates))
        For Each r As RingEntity In ringSet.RingEntities
            ' Cloned before anything is changed, so a revert gets the state from before the dialog
            ' rather than references that later reloads would alter.
            _originalRingProperties.Add(r, Tuple.Create(r.Ring?.Clone(), r.LoadingParameters?.Clone(), r.EditState))
        Next

        IndeterminateLoadingParametersControl1.DisplayBaseUnits = _global.ActiveProject.Metric
        IndeterminateLoadingParametersControl1.ExplosiveProvider = _global.ExplosiveProvider
        ringSelectionControl.RingSet = ringSet
        ringSelectionControl.SelectedRing = _initialSelectedRing
        ringSelectionControl.MarkRingsAsEdited(Function(r) (r.EditState <> RingEntity.EditStates.Unedited) _
            And (r.EditState <> RingEntity.EditStates.Holes) And (r.EditState <> RingEntity.EditStates.SlotPlacement))
        ringSelectionControl.MarkRingsAsSurveyed()
        ringSelectionControl.MarkBlastRings()
        ' Handlers are attached before the initial selection, so that selection is handled like
        ' any later one.
        AddHandler ringSelectionControl.Rings.CollectionChanged, AddressOf rings_RowChanged
        AddHandler IndeterminateLoadingParametersControl1.ParametersChanged, AddressOf LoadingParameters_Changed
        AddHandler ringsGroupBox.Click, AddressOf ringsGroupBox_Click
        AddHandler Me.HelpButtonClicked, AddressOf SuperTooltip1_BeforeTooltipDisplay
        If selectAll Then
            ringSelectionControl.SelectAll()
        Else
            ringSelectionControl.SelectActiveRing()
        End If
        _isInitialised = True
        ' Reflects whatever the initial selection left in _thereAreChanges.
        ApplyButton.Enabled = _thereAreChanges
    End Sub

    Private Sub LoadingParameters_Changed(ByVal sender As Object, ByVal e As System.EventArgs)
        ApplyButton.Enabled = True
        _thereAreChanges = True
    End Sub

    Private Sub rings_RowChanged(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        'Some of the controls would reset the SelectedLoadingParameters, so make sure SelectedLoadingParameters is accurate at all times
        IndeterminateLoadingParametersControl1.SelectedLoadingParameters = ringSelectionControl.Rings.Select(Function(r) r.LoadingParameters)
        ' Recomputed from the selection alone, which drops an earlier parameter edit. It is True
        ' when a checked ring has Charges or Primers state or no charges. For example, checking
        ' two rings where one has zero charges enables Apply.
        _thereAreChanges = False
        If ringSelectionControl.Rings.Where(Function(r) r.EditState = RingEntity.EditStates.Charges OrElse
            r.EditState = RingEntity.EditStates.Primers OrElse
            RingEntityCalculations.GetChargeCount(r) = 0).Count > 0 Then
            _thereAreChanges = True
        End If
        ApplyButton.Enabled = _thereAreChanges
    End Sub

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        ' Forces the revert path in FormClosing.
        _applyPerformed = False
        Me.Close()
    End Sub

    Private Sub Apply_Clicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles ApplyButton.Click
        _isApplying = True
        _applyPerformed = True
        ApplyChanges()
        _isApplying = False
        ' _applyPerformed is already True here, so the deferred close takes the commit path.
        If _wasClosed Then Me.Close()
    End Sub

    Private Sub OKButton_Click(sender As Object, e As EventArgs) Handles OkButton.Click
        _applyPerformed = True
        ' Close raises FormClosing synchronously, which applies outstanding changes before the
        ' lines below restore the selected ring.
        Me.Close()
        _global.ActiveProject.ActiveScenario.ActiveRingSet.SelectedRing = _initialSelectedRing
        ' The first selected parameter set becomes the project's loading parameters. When nothing
        ' is selected, the project value is left as it was.
        If IndeterminateLoadingParametersControl1.SelectedLoadingParameters.Count > 0 Then
            _global.ActiveProject.LoadingParameters = IndeterminateLoadingParametersControl1.SelectedLoadingParameters(0)
        End If
    End Sub

    Private Sub ChangeLoadingParameters_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'Closing while changes are being applied: close once applying has finished.
        If _isApplying Then
            _wasClosed = True
            e.Cancel = True
            Return
        End If

        ' Commit path: a pending change left since the last Apply is applied now, with the same
        ' confirmation prompts.
        If _applyPerformed Then
            If _thereAreChanges Then
                ApplyChanges()
            End If
            Return
        End If

        ' Only rings present when the dialog opened are restored. Each is notified so that
        ' geometry views redraw.
        For Each r In _global.ActiveProject.ActiveScenario.ActiveRingSet.RingEntities
            If _originalRingProperties.ContainsKey(r) Then
                r.Ring = _originalRingProperties(r).Item1
                r.LoadingParameters = _originalRingProperties(r).Item2
                r.EditState = _originalRingProperties(r).Item3
                r.notifyGeometryChange()
            End If
        Next
        ResetBlastsAndComparisons()
        ' Blast charge lists are rebuilt after rings and blasts are both back in their original
        ' state.
        ScenarioExtensions.UpdateBlastsChargeList(_global.ActiveProject.ActiveScenario)
    End Sub

    Private Sub ringsGroupBox_Click(sender As Object, e As EventArgs)
        If _isInitialised Then
            Return
        End If
        ringSelectionControl.ClearSelection()
        ringSelectionControl.SelectActiveRing()
    End Sub

#Region "Private Functions"
    Private Sub ApplyChanges()
        ' Rings whose state is none of SurveyedHolesImported, Unedited, SlotPlacement or Holes
        ' count as manually edited and trigger a warning.
        Dim manualEditedRings = ringSelectionControl.Rings.Where(Function(r) (r.EditState <> RingEntity.EditStates.SurveyedHolesImported) _
                                                               And (r.EditState <> RingEntity.EditStates.Unedited) _
                                                               And (r.EditState <> RingEntity.EditStates.SlotPlacement) _
                                                               And (r.EditState <> RingEntity.EditStates.Holes))

        ' Either prompt answered No aborts and leaves _thereAreChanges untouched. AndAlso means
        ' the manual-edit prompt is only shown once the blast prompt passed, so blasts confirmed
        ' for deletion stay deleted if the second prompt is refused, until a revert on close.
        If Not AlertDeleteOfBlasts() AndAlso Not AlertRingsWithManualEdits(manualEditedRings) Then
            _thereAreChanges = False
            ApplyButton.Enabled = _thereAreChanges

            For Each r In ringSelectionControl.Rings
                ' Or evaluates both sides, so the control's ApplyChanges is called for every
                ' checked ring. A ring is reloaded when that call reports a change, or when it has
                ' Charges or Primers state or no charges.
                If (IndeterminateLoadingParametersControl1.ApplyChanges(r.LoadingParameters)) _
                    Or (r.EditState = RingEntity.EditStates.Charges OrElse
                    r.EditState = RingEntity.EditStates.Primers OrElse
                    RingEntityCalculations.GetChargeCount(r) = 0) Then

                    ' Per-hole loading parameters are cleared so that ReLoad starts without them.
                    r.Ring.ClearHoleLoadingParameters()
                    r.RingSet.ReLoad(r)
                    r.RingSet.SelectedRing = r
                    ' Those edits are replaced by the reload, so the ring drops back to Holes.
                    If r.EditState = RingEntity.EditStates.Charges OrElse r.EditState = RingEntity.EditStates.Primers Then
                        r.EditState = RingEntity.EditStates.Holes
                    End If
                    ' Lets the UI repaint between rings. This can also dispatch a close request,
                    ' which FormClosing defers while _isApplying is set.
                    Windows.Forms.Application.DoEvents()
                End If
            Next
            ' Markings are rebuilt because reloading changed edit states.
            ringSelectionControl.ClearMarkings()
            ringSelectionControl.MarkRingsAsEdited(Function(r) (r.EditState <> RingEntity.EditStates.Unedited) _
                                                                   And (r.EditState <> RingEntity.EditStates.SlotPlacement) _
                                                                   And (r.EditState <> RingEntity.EditStates.Holes))
            ringSelectionControl.MarkRingsAsSurveyed()
            ringSelectionControl.MarkBlastRings()
        End If
    End Sub

    ''' <summary>
    ''' Returns True when the user refuses, which aborts applying. Blasts are selected if they
    ''' contain any checked ring. Their ids are listed comma-separated, e.g. "3,7".
    ''' </summary>
    Private Function AlertDeleteOfBlasts() As Boolean
        Dim selectedRingBlasts = _global.ActiveProject.ActiveScenario.Blasts.Where(Function(b) b.RingEntities.Intersect(ringSelectionControl.Rings).Count > 0)
        If selectedRingBlasts.Count > 0 Then
            Dim msg As New Text.StringBuilder
            msg.AppendLine(My.Resources.UI_Strings.str_The_selected_rings_belong_to_the1)
            For Each b In selectedRingBlasts
                msg.Append(If(selectedRingBlasts(0) Is b, "", ",") & b.Id)
            Next
            msg.AppendLine()
            msg.AppendLine(My.Resources.UI_Strings.str_Delete_these_blasts1)

            If MessageBox.Show(Me, msg.ToString, My.Resources.UI_Strings.str_Warning, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.No Then
                Return True
            Else
                ' ToArray snapshots the lazy query, because DeleteBlast changes the Blasts
                ' collection it reads from.
                For Each b In selectedRingBlasts.ToArray
                    _global.ActiveProject.ActiveScenario.DeleteBlast(b)
                Next
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Re-adds the same blast and comparison objects in their original order, replacing anything
    ''' added or removed meanwhile.
    ''' </summary>
    Private Sub ResetBlastsAndComparisons()
        _global.ActiveProject.ActiveScenario.Blasts.Clear()
        _global.ActiveProject.Comparisons.Clear()
        For Each b In _initialBlasts
            _global.ActiveProject.ActiveScenario.Blasts.Add(b)
        Next
        For Each c In _initialComparisons
            _global.ActiveProject.Comparisons.Add(c)
        Next
    End Sub

    ''' <summary>
    ''' Returns True when the user answers No to losing manual edits. An empty sequence passes
    ''' silently.
    ''' </summary>
    Private Function AlertRingsWithManualEdits(ByVal manualEditedRings As IEnumerable(Of RingEntity)) As Boolean
        If manualEditedRings.Count > 0 Then
            Dim msg As New Text.StringBuilder
            msg.AppendLine(My.Resources.UI_Strings.str_The_following_rings_have_manual_edits1)
            For Each r In manualEditedRings
                msg.Append(If(manualEditedRings(0) Is r, "", ",") & r.Id)
            Next
            msg.AppendLine()
            msg.AppendLine(My.Resources.UI_Strings.str_All_changes_will_be_lost)
            msg.AppendLine(My.Resources.UI_Strings.str_Proceed)
            If MessageBox.Show(Me, msg.ToString, My.Resources.UI_Strings.str_Warning, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.No Then
                Return True
            End If
        End If
        Return False
    End Function

#End Region

#Region "Ribbon Select"

    ''' <summary>
    ''' Each ribbon button only changes the ring selection. Pending-change state follows from the
    ''' selection events.
    ''' </summary>
    Private Sub selectAllButton_Click(sender As Object, e As EventArgs) Handles selectAllButton.Click
        ringSelectionControl.SelectAll()
    End Sub

    Private Sub selectBeforeButton_Click(sender As Object, e As EventArgs) Handles selectBeforeButton.Click
        ringSelectionControl.SelectAllBeforeSelected()
    End Sub

    Private Sub selectAfterButton_Click(sender As Object, e As EventArgs) Handles selectAfterButton.Click
        ringSelectionControl.SelectAllAfterSelected()
    End Sub

    Private Sub selectNoneButton_Click(sender As Object, e As EventArgs) Handles selectNoneButton.Click
        ringSelectionControl.ClearSelection()
    End Sub

    Private Sub invertSelectionButton_Click(sender As Object, e As EventArgs) Handles invertSelectionButton.Click
        ringSelectionControl.InvertSelection()
    End Sub

    Private Sub selectEvenButton_Click(sender As Object, e As EventArgs) Handles selectEvenButton.Click
        ringSelectionControl.SelectEven()
    End Sub

#End Region

#Region "Ribbon tab PrintButton"

    Private Sub PrintButton_Click(sender As Object, e As EventArgs) Handles PrintButton.Click
        Preview()
    End Sub

    Private Sub CopyToClipboardMenuItem_Click(sender As Object, e As EventArgs) Handles CopyToClipboardMenuItem.Click
        CopyToClipboard()
    End Sub

    Private Sub PrintMenuItem_Click(sender As Object, e As EventArgs) Handles PrintMenuItem.Click
        Preview()
    End Sub

    Private Sub Preview()
        ' Prints the form with the project's creator taken from the header.
        PrintHelper.DisplayPrintPreview(PrintHelper.CreatePrintableFormDocument(Me, _global.ActiveProject.Header.CreatedBy))
    End Sub

    Private Sub CopyToClipboard()
        Using bmp = ScreenCapture.Capture(Me)
            ' Copy=True keeps the image on the clipboard after the bitmap is disposed and the
            ' application exits.
            System.Windows.Forms.Clipboard.SetDataObject(bmp, True)
        End Using
    End Sub
#End Region

#Region "Superform Tooltip"

    ''' <summary>
    ''' Wired to HelpButtonClicked in the constructor. It opens this window's help topic.
    ''' </summary>
    Private Sub SuperTooltip1_BeforeTooltipDisplay(sender As Object, e As CancelEventArgs)
        AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_RE_LOAD_RINGS_WINDOW)
    End Sub

#End Region

End Class
