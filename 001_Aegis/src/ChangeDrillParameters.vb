' Lets the user check rings of the active ring set and re-drill them with the drilling parameters,
' fixed pivot settings and offsets set here. The constructor snapshots every ring's state, the
' scenario's blasts and the project's comparisons, and closing without OK or Apply puts them all
' back. Apply and OK both go through CommitChanges, which asks before deleting blasts that use the
' checked rings and before discarding manual edits, then re-drills ring by ring.
' Application.DoEvents runs between rings, so a close request can arrive mid-commit;
' parametersChanged and windowClosed hold it back until the commit ends.
Imports System.Drawing.Printing
Imports System.ComponentModel
Imports System.Text
Imports System.Threading
Imports Aegis.Common
Imports UUBase.RingGeneration

Public Class ChangeDrillParameters

#Region " Private Members "

	Private selectedRing As RingEntity
	''' <summary>
	''' Snapshot keyed by ring entity: cloned ring, cloned drilling parameters, edit state and
	''' cloned pivoting region. Any item is Nothing when the ring had none, and is restored as
	''' Nothing.
	''' </summary>
	Private savedRingState As Dictionary(Of RingEntity, Tuple(Of UUBase.Common.Core.Ring, DrillingParameters, RingEntity.EditStates, PivotingRegion2))
	''' <summary>
	''' Holds every blast the scenario had when the form opened, not only deleted ones;
	''' RestoreBlasts re-adds all of them.
	''' </summary>
	Private blastsDeleted As List(Of Blast)
	Private savedComparisons As List(Of Comparison)
	Private parametersOK As Boolean
	Private applyNeeded As Boolean
	Private ignoreSelectedRingChange As Boolean
	''' <summary>
	''' Stays Nothing until the fixed pivot settings dialog is first opened. Once it is set,
	''' CommitChanges re-drills every checked ring with this drill.
	''' </summary>
	Private savedDrill As UUBase.Common.Core.DrillRig
	Private parametersChanged As Boolean
	Private windowClosed As Boolean
	Private _ringSet As RingSet

#End Region

	''' <summary>
	''' Re-drills the checked rings of the active ring set with the drilling parameters set in the form. The
	''' rings, their parameters, edit states and pivoting regions, the scenario's blasts and the project's
	''' comparisons are kept as they are now, and come back if the form is cancelled. All rings are checked at
	''' first when selectAll, else the active ring.
	''' </summary>
	Public Sub New(globalSettings As GlobalSettings, selectAll As Boolean)
		MyBase.New(globalSettings)
		InitializeComponent()

		Dim ringSet As RingSet = _global.ActiveProject.ActiveScenario.ActiveRingSet
		_ringSet = ringSet
		selectedRing = ringSet.SelectedRing
		savedRingState = New Dictionary(Of RingEntity, Tuple(Of UUBase.Common.Core.Ring, DrillingParameters, RingEntity.EditStates, PivotingRegion2))
		For Each ringEntity As RingEntity In ringSet.RingEntities
			savedRingState.Add(ringEntity, Tuple.Create(ringEntity.Ring?.Clone(), ringEntity.DrillingParameters?.Clone(), ringEntity.EditState, ringEntity.PivotingRegion?.Clone()))
		Next
		' New lists copy the element references, so later DeleteBlast calls or clearing the live
		' collections leave these snapshots intact.
		blastsDeleted = New List(Of Blast)(_global.ActiveProject.ActiveScenario.Blasts)
		savedComparisons = New List(Of Comparison)(_global.ActiveProject.Comparisons)

		IndeterminateDrillingParametersControl1.DisplayBaseUnits = _global.ActiveProject.Metric
		IndeterminateDrillingParametersControl1.Drill = ringSet.Drill
		ringSelectionControl.RingSet = ringSet
		ringSelectionControl.SelectedRing = selectedRing
		' A ring counts as edited when its edit state is neither zero nor SlotPlacement; the same
		' test is used in RingsChanged and CommitChanges.
		ringSelectionControl.MarkRingsAsEdited(Function(r As RingEntity) r.EditState <> 0 And r.EditState <> RingEntity.EditStates.SlotPlacement)
		ringSelectionControl.MarkRingsAsSurveyed()
		ringSelectionControl.MarkBlastRings()
		ringSelectionControl.MarkRingsAsLocked()
		' The handlers are attached before the initial selection below, so that selection can
		' already reach ringSelectionControl_RingsChanged.
		AddHandler ringSelectionControl.Rings.CollectionChanged, AddressOf ringSelectionControl_RingsChanged
		AddHandler ringSelectionControl.SelectedRingChanged, AddressOf ringSelectionControl_SelectedRingChanged
		' Detached again in OnFormClosed, so the ring set stops calling into a closed form.
		AddHandler ringSet.PropertyChanged, AddressOf ActiveRingSet_PropertyChanged
		AddHandler Me.FormClosing, AddressOf ChangeDrillParameters_FormClosing
		AddHandler Me.HelpButtonClicked, AddressOf ChangeDrillParameters_HelpButtonClicked
		If selectAll Then
			ringSelectionControl.SelectAll()
		Else
			ringSelectionControl.SelectActiveRing()
		End If
		ApplyButton.Enabled = ringSelectionControl.Rings.Count > 0
	End Sub

	Private Sub ActiveRingSet_PropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
		If e.PropertyName = RingSet.SELECTED_RING_PROPERTY_IDENTIFIER Then ActiveRingSet_SelectedRingChanged(sender, e)
	End Sub

	Protected Overrides Sub OnFormClosed(e As FormClosedEventArgs)
		RemoveHandler _ringSet.PropertyChanged, AddressOf ActiveRingSet_PropertyChanged
		MyBase.OnFormClosed(e)
	End Sub

#Region " Events "

	Private Sub ringSelectionControl_SelectedRingChanged(ByVal sender As Object, ByVal e As EventArgs)
		ApplyButton.Enabled = ringSelectionControl.Rings.Count > 0
		applyNeeded = True
	End Sub

	Private Sub IndeterminateDrillingParametersControl1_ParametersChanged(sender As Object, e As EventArgs) _
	Handles IndeterminateDrillingParametersControl1.ParametersChanged
		ApplyButton.Enabled = ringSelectionControl.Rings.Count > 0
		applyNeeded = True
	End Sub

	Private Sub ringSelectionControl_RingsChanged(ByVal sender As Object, _
	ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
		' The parameters control always shows the drilling parameters of the checked rings in
		' their current order.
		IndeterminateDrillingParametersControl1. _
		SelectedDrillingParameters = ringSelectionControl.Rings.Select(Function(r As RingEntity) r.DrillingParameters)
		' Checking rings alone leaves Apply off unless one of them has manual edits. For example,
		' two checked rings with edit state zero disable Apply, while adding a manually edited
		' ring enables it.
		applyNeeded = False
		If ringSelectionControl.Rings.Where(Function(r As RingEntity) r.EditState <> 0 And _
		r.EditState <> RingEntity.EditStates.SlotPlacement).Count > 0 Then
			applyNeeded = True
		End If
		ApplyButton.Enabled = applyNeeded
	End Sub

	Private Sub ringSelectionControl_SelectedRingsChanged(ByVal sender As Object, _
	ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
	End Sub

	Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
	Handles Cancel_Button.Click
		parametersOK = False
		Close()
	End Sub

	Private Sub ApplyButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
	Handles ApplyButton.Click
		' Stays True for the whole commit, so a close request raised through DoEvents is cancelled
		' in FormClosing and repeated below. parametersOK also stays True, so a later close keeps
		' the applied changes unless Cancel is pressed.
		parametersChanged = True
		parametersOK = True
		CommitChanges()
		parametersChanged = False
		If windowClosed Then
			Close()
		End If
	End Sub

	Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
	Handles OkButton.Click
		parametersOK = True
		' Close raises FormClosing at once, which commits if applyNeeded is set. Only after that
		' is the ring that was active at open made active again. The project's default parameters
		' are then taken from the first selected entry, and only when there is one.
		Close()
		_global.ActiveProject.ActiveScenario.ActiveRingSet.SelectedRing = selectedRing
		If IndeterminateDrillingParametersControl1.SelectedDrillingParameters.Count > 0 Then
			_global.ActiveProject.DrillingParameters = IndeterminateDrillingParametersControl1.SelectedDrillingParameters(0)
		End If
	End Sub

	Private Sub ChangeDrillParameters_FormClosing(ByVal sender As Object, _
	ByVal e As System.Windows.Forms.FormClosingEventArgs)
		' Refuses to close during a commit and flags the close for ApplyButton_Click to repeat.
		If parametersChanged Then
			windowClosed = True
			e.Cancel = True
			Return
		End If
		If parametersOK Then
			If applyNeeded Then
				CommitChanges()
			End If
		Else
			' Rings missing from the snapshot were added after opening, for example by copying
			' ring planes. They are collected first and removed after the loop, so the collection
			' being enumerated is not changed mid-loop.
			Dim blankRings As New List(Of RingEntity)()
			For Each row As RingEntity In _global.ActiveProject.ActiveScenario.ActiveRingSet.RingEntities
				If savedRingState.ContainsKey(row) Then
					row.Ring = savedRingState(row).Item1
					row.DrillingParameters = savedRingState(row).Item2
					row.EditState = savedRingState(row).Item3
					row.PivotingRegion = savedRingState(row).Item4
					' Raised after all four values are restored, so listeners see the rolled-back
					' geometry.
					row.notifyGeometryChange()
				Else
					blankRings.Add(row)
				End If
			Next
			For Each row As RingEntity In blankRings
				_global.ActiveProject.ActiveScenario.ActiveRingSet.RingEntities.Remove(row)
			Next
			RestoreBlasts()
			_global.ActiveProject.ActiveScenario.UpdateBlastsChargeList()
		End If
	End Sub

	Private Sub ActiveRingSet_SelectedRingChanged(ByVal sender As Object, ByVal e As EventArgs)
		' Set only while CommitChanges makes each ring active in turn; otherwise an outside change
		' of the active ring resets the checks to that ring.
		If Not ignoreSelectedRingChange Then
			ringSelectionControl.ClearSelection()
			ringSelectionControl.SelectActiveRing()
		End If
	End Sub

	Private Sub ChangeDrillParameters_HelpButtonClicked(ByVal sender As Object, _
	ByVal e As CancelEventArgs)
		AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_RE_DRILL_RINGS_WINDOW)
	End Sub

	Private Sub OffsetModeButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
	Handles OffsetModeButton.Click
		Dim offsetDialog As New OffsetMode(_global)
		offsetDialog.ShowDialog(Me)
	End Sub

	Private Sub CopyRingPlanesRibbonButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
	Handles CopyRingPlanesButton.Click
		Dim oldCount As Integer
		' The copy dialog may add rings. A change in ring count clears the checks, rebuilds the
		' rows and marks an apply as needed.
		oldCount = _global.ActiveProject.ActiveScenario.ActiveRingSet.RingCount
		Using copyRingPlanesDialog As New CopyRingPlanes(_global, True)
			copyRingPlanesDialog.ShowDialog(Me)
			If oldCount <> _global.ActiveProject.ActiveScenario.ActiveRingSet.RingCount Then
				ringSelectionControl.ClearSelection()
				ringSelectionControl.RebuildRingRows()
				ApplyButton.Enabled = ringSelectionControl.Rings.Count > 0
				applyNeeded = True
			End If
		End Using
	End Sub

	Private Sub PrintButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
	Handles PrintButton.Click
		PrintMe()
	End Sub

	Private Sub CopyToClipMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
	Handles CopyToClipboardMenuItem.Click
		CopyMe()
	End Sub

	Private Sub PrintMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
	Handles PrintMenuItem.Click
		PrintMe()
	End Sub

#End Region

#Region " Select All Methods "

	Private Sub selectAfterButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
	Handles selectAfterButton.Click
		ringSelectionControl.SelectAllAfterSelected()
	End Sub

	Private Sub selectBeforeButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
	Handles selectBeforeButton.Click
		ringSelectionControl.SelectAllBeforeSelected()
	End Sub

	Private Sub selectAllButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
	Handles selectAllButton.Click
		ringSelectionControl.SelectAll()
	End Sub

	Private Sub selectNoneButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
	Handles selectNoneButton.Click
		ringSelectionControl.ClearSelection()
	End Sub

	Private Sub selectEvenButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
	Handles selectEvenButton.Click
		ringSelectionControl.SelectEven()
	End Sub

	Private Sub invertSelectionButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
	Handles invertSelectionButton.Click
		ringSelectionControl.InvertSelection()
	End Sub

	Private Sub FixedPivotSettingsButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
	Handles FixedPivotSettingsButton.Click
		' The drill is cloned once per form. If every checked ring agrees on UseFixedPivots, the
		' set holds a single value and it seeds the clone. For example, rings True, True, False
		' give two values, so the drill's own setting is kept. No checked rings give zero values,
		' with the same result.
		If savedDrill Is Nothing Then
			savedDrill = _global.ActiveProject.ActiveScenario.ActiveRingSet.Drill.Clone()
			Dim usingFixedPivots As New HashSet(Of Boolean)
			For Each currentData As RingEntity In ringSelectionControl.Rings
				usingFixedPivots.Add(currentData.Ring.UseFixedPivots)
			Next
			If usingFixedPivots.Count = 1 Then
				savedDrill.UseFixedPivots = usingFixedPivots.First
			End If
		End If
		' The dialog gets savedDrill. On OK its fixed pivot values are also copied onto the ring
		' set's live drill.
		Using fixedPivotSettingsDialog As New FixedPivotSettings(_global, savedDrill, True)
			If fixedPivotSettingsDialog.ShowDialog(Me) = DialogResult.OK Then
				ApplyButton.Enabled = ringSelectionControl.Rings.Count > 0
				applyNeeded = True
				_global.ActiveProject.ActiveScenario.ActiveRingSet.Drill.UseFixedPivots = savedDrill.UseFixedPivots
				_global.ActiveProject.ActiveScenario.ActiveRingSet.Drill.FixedPivots = savedDrill.FixedPivots
			End If
		End Using
	End Sub

	''' <summary>
	''' Does nothing when either argument is Nothing. Otherwise it copies the drill's fixed pivots
	''' onto the ring, re-drills it with that drill and makes it the active ring.
	''' </summary>
	Private Sub reDrillWithSavedDrill(ByVal ringToDrill As RingEntity, ByVal drill As UUBase.Common.Core.DrillRig)
		If ringToDrill IsNot Nothing Then
			If drill IsNot Nothing Then
				ringToDrill.Ring.FixedPivots = drill.FixedPivots
				ringToDrill.Ring.UseFixedPivots = drill.UseFixedPivots
				' A default CancellationToken can never be cancelled, so the re-drill always runs
				' to the end.
				ringToDrill.RingSet.ReDrill(ringToDrill, drill, New CancellationToken())
				ringToDrill.RingSet.SelectedRing = ringToDrill
				' Lets the UI repaint between rings; this is also where a pending close request
				' can run.
				Application.DoEvents()
			End If
		End If
	End Sub

#End Region

#Region " Private Methods "

	Private Sub CommitChanges()
		' The edited rings are worked out before the prompts, while edit states are still
		' unchanged.
		Dim editedRings As IEnumerable(Of RingEntity) = ringSelectionControl.Rings.Where(Function(r As RingEntity) r.EditState <> 0 And _
		r.EditState <> RingEntity.EditStates.SlotPlacement)
		' The blast check deletes the affected blasts before the manual-edit prompt is shown. A No
		' to the second prompt therefore returns with those blasts already gone, and only a Cancel
		' brings them back through RestoreBlasts.
		If blastDeletionCancelled() OrElse manualEditsLossCancelled(editedRings) Then
			Return
		End If
		' Cleared before the empty check, so an apply with no checked rings also turns Apply off.
		applyNeeded = False
		ApplyButton.Enabled = applyNeeded
		If ringSelectionControl.Rings.Count = 0 Then
			Return
		End If
		ringSelectionControl.Rings(0).RingSet.ResetMeshDependancies()
		' Each re-drilled ring is made active in turn; the checked rings stay as they are meanwhile.
		ignoreSelectedRingChange = True
		For Each currentRing As RingEntity In ringSelectionControl.Rings
			' The theme's stope-limit, true-offset and true-burden settings are written onto each
			' ring before it is drilled.
			currentRing.RingSet.StopeLayoutParameters.StopDrillingIfOutsideStopeLimit = _global.Theme.StopDrillingIfOutsideStopeLimit
			currentRing.DrillingParameters.UseTrueOffset = _global.Theme.UseTrueOffset
			If currentRing.SlotParameters IsNot Nothing Then
				currentRing.SlotParameters.UseTrueOffset = _global.Theme.UseTrueOffset
			End If
			currentRing.DrillingParameters.UseTrueBurdens = _global.Theme.UseTrueBurdens
			' With a saved drill, each checked ring gets the form's parameters and is re-drilled,
			' whatever ApplyChanges returns.
			If savedDrill IsNot Nothing Then
				IndeterminateDrillingParametersControl1.ApplyChanges(currentRing.DrillingParameters)
				reDrillWithSavedDrill(currentRing, savedDrill)
				Continue For
			End If
			' A ring is skipped only when ApplyChanges returns False, the ring has no manual edits
			' and it already has holes. For example, an unedited ring with 12 holes is skipped,
			' while the same ring with 0 holes is re-drilled.
			If Not IndeterminateDrillingParametersControl1.ApplyChanges(currentRing.DrillingParameters) AndAlso _
			((currentRing.EditState = 0 OrElse currentRing.EditState = RingEntity.EditStates.SlotPlacement) AndAlso _
			RingEntityCalculations.GetHoleCount(currentRing) <> 0) Then
				Continue For
			End If
			currentRing.RingSet.ReDrill(currentRing, New CancellationToken(), True, False)
			currentRing.RingSet.SelectedRing = currentRing
			Application.DoEvents()
		Next
		ignoreSelectedRingChange = False
		' Markings are rebuilt from each ring's state after re-drilling instead of keeping the
		' ones set when the form opened.
		ringSelectionControl.ClearMarkings()
		ringSelectionControl.MarkRingsAsEdited(Function(r As RingEntity) r.EditState <> 0 And _
		r.EditState <> RingEntity.EditStates.SlotPlacement)
		ringSelectionControl.MarkRingsAsSurveyed()
		ringSelectionControl.MarkBlastRings()
		ringSelectionControl.MarkRingsAsLocked()
	End Sub

	Private Function blastDeletionCancelled() As Boolean
		' Picks the blasts that share at least one ring with the checked rings. Yes deletes them
		' and returns False; No returns True with nothing deleted.
		Dim affectedBlasts As IEnumerable(Of Blast) = _global.ActiveProject.ActiveScenario.Blasts.Where( _
		Function(b As Blast) b.RingEntities.Intersect(ringSelectionControl.Rings).Count > 0)
		If affectedBlasts.Count > 0 Then
			Dim message As New StringBuilder()
			message.AppendLine(My.Resources.UI_Strings.str_The_selected_rings_belong_to_the1)
			For Each currentBlast As Blast In affectedBlasts
				message.Append(If(affectedBlasts(0) Is currentBlast, "", "") & currentBlast.Id)
			Next
			message.AppendLine()
			message.AppendLine(My.Resources.UI_Strings.str_Delete_these_blasts1)
			If MessageBox.Show(Me, message.ToString(), My.Resources.UI_Strings.str_Warning, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.No Then
				Return True
			End If
			' ToArray fixes the list first, because the query reads Blasts, which DeleteBlast
			' changes.
			For Each blastToDelete As Blast In affectedBlasts.ToArray()
				_global.ActiveProject.ActiveScenario.DeleteBlast(blastToDelete)
			Next
		End If
		Return False
	End Function

	''' <summary>
	''' Clears and refills both collections from the lists taken at open. Blasts or comparisons
	''' created while the form was open are dropped.
	''' </summary>
	Private Sub RestoreBlasts()
		_global.ActiveProject.ActiveScenario.Blasts.Clear()
		_global.ActiveProject.Comparisons.Clear()
		For Each deletedBlast As Blast In blastsDeleted
			_global.ActiveProject.ActiveScenario.Blasts.Add(deletedBlast)
		Next
		For Each savedComparison As Comparison In savedComparisons
			_global.ActiveProject.Comparisons.Add(savedComparison)
		Next
	End Sub

	''' <summary>
	''' Returns True only when there are edited rings and the user answers No; with no edited rings
	''' it asks nothing.
	''' </summary>
	Private Function manualEditsLossCancelled(ByVal editedRings As IEnumerable(Of RingEntity)) As Boolean
		If editedRings.Count > 0 Then
			Dim message As New StringBuilder()
			message.AppendLine(My.Resources.UI_Strings.str_The_following_rings_have_manual_edits1)
			For Each editedRing As RingEntity In editedRings
				message.Append(If(editedRings(0) Is editedRing, "", "") & editedRing.Id)
			Next
			message.AppendLine()
			message.AppendLine(My.Resources.UI_Strings.str_All_changes_will_be_lost).AppendLine(My.Resources.UI_Strings.str_Proceed)
			If MessageBox.Show(Me, message.ToString(), My.Resources.UI_Strings.str_Warning, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.No Then
				Return True
			End If
		End If
		Return False
	End Function

	Private Sub PrintMe()
		PrintHelper.DisplayPrintPreview(PrintHelper.CreatePrintableFormDocument(Me, _global.ActiveProject.Header.CreatedBy))
	End Sub

	Private Sub CopyMe()
		Using bmp = ScreenCapture.Capture(Me)
			' With copy set to True the clipboard keeps its own copy of the image, so the bitmap
			' can be disposed when the Using block ends.
			Clipboard.SetDataObject(bmp, True)
		End Using
	End Sub

#End Region

End Class
