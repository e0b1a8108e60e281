' Base for undoable hole edits that snapshot a ring before changing it and put it back on undo.
' Execute checks CanExecute, caches the current charges and primers in dictionaries keyed by
' object reference, then stores a binary clone of the ring entity and the hole's index within it.
' Undo works in a fixed order: it writes the clone's collar, toe and pivot data back into the live
' hole and ring, re-attaches cached charges and priming points according to the project's
' auto-reload and auto-reprime settings, restores charge polylines, primer positions and slot
' decks, and reselects the hole by index. Derived commands supply the name, CanExecute, the error
' code and whether a reload is needed.
Imports UUBase.Commands
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry

Namespace Commands.Holes
	''' <summary>
	''' Base command for manipulation commands 
	''' </summary>
	Public MustInherit Class AbstractHoleCommand
		Implements IUndoableCommand

		''' <summary>
		''' Live objects that are edited in place; undo writes back into these same instances.
		''' </summary>
		Protected ReadOnly Hole As Hole
		Protected ReadOnly RingEntity As RingEntity
		''' <summary>
		''' Index of Hole in RingEntity.Ring.Holes at Execute time, or -1 when there is no hole or
		''' hole list; Undo throws when it is negative.
		''' </summary>
		Protected _cachedHoleIndex As Integer
		''' <summary>
		''' Deep binary clone taken at Execute, so later edits to the live entity do not reach it;
		''' _cachedHole is the hole at the same index inside it.
		''' </summary>
		Protected _cachedRing As RingEntity
		Protected _cachedHole As Hole
		''' <summary>
		''' Keyed by reference to live holes and charges; undo puts these same instances back rather
		''' than copies.
		''' </summary>
		Protected _cachedCharges As Dictionary(Of Hole, List(Of Charge))
		Protected _cachedPrimers As Dictionary(Of Charge, List(Of PrimingPoint))
		''' <summary>
		''' New list, but it holds the same deck instances as the slot.
		''' </summary>
		Protected _cachedSlotDecks As List(Of SlotDeck)
		''' <summary>
		''' Limits stay 0 when the ring set has no drill or no diameters.
		''' </summary>
		Protected _MinimumHoleDiameter As Double
		Protected _MinimumHoleLength As Double
		Protected _MaximumHoleLength As Double
		''' <summary>
		''' Codes that derived commands report through GetErrorCode.
		''' </summary>
		Public Enum Errors
			None
			NoHole
			NoRing
			NoRingSet
			NoPlane
			NoRingGenerator
			NoPivotRegion
			NoPivotingRegion
			NoNextHole
			NoPrevHole
			NoDrill
			NoReferenceLine
			ResultingChangeIsSmallerThanMinimumHoleDiameter
			InBlast
			Surveyed
			Locked
		End Enum

		''' <summary>
		''' The hole and its ring; the limits come from the ring set's drill rig when it has one
		''' (its smallest hole diameter and its longest hole).
		''' </summary>
		Protected Sub New(hole As Hole, ringEntity As RingEntity)
			Me.Hole = hole
			Me.RingEntity = ringEntity
			Dim drill = ringEntity?.RingSet?.Drill
			If drill IsNot Nothing Then
				If drill.AvailableHoleDiameters IsNot Nothing AndAlso drill.AvailableHoleDiameters.Count > 0 Then
					' Smallest available diameter, e.g. diameters 89, 102 and 115 give 89.
					_MinimumHoleDiameter = drill.AvailableHoleDiameters.Min(Function(d) d.HoleDiameter)
				End If
				_MaximumHoleLength = drill.MaximumHoleLength
			End If
		End Sub

		''' <summary>
		''' When False, no charge snapshot is taken and both restore phases around the charge step
		''' do nothing.
		''' </summary>
		Protected MustOverride ReadOnly Property OperationRequiresReload As Boolean
		Public MustOverride ReadOnly Property CommandName As String Implements IUndoableCommand.CommandName
		Public MustOverride Function CanExecute() As Boolean Implements IUndoableCommand.CanExecute
		Public MustOverride Function GetErrorCode() As System.Enum Implements IUndoableCommand.GetErrorCode
		Public Overridable Sub Execute() Implements IUndoableCommand.Execute
			If Not CanExecute() Then
				Throw New Exception("Execute: Command cannot be executed")
			End If
			' Must run before the hole changes, because the dictionaries record which charge
			' instances belong to which hole right now.
			ClearCacheAndStoreCurrentState()
			_cachedRing = Nothing
			_cachedHoleIndex = -1
			' Clone taken after the guard, so a rejected command leaves no snapshot.
			_cachedRing = Aegis.RingEntityBinarySerialization.BinaryStreamClone(Me.RingEntity)
			If Me.Hole IsNot Nothing AndAlso Me.RingEntity?.Ring?.Holes IsNot Nothing Then
				' Reference lookup; the index finds the matching hole in the clone because the
				' clone keeps the hole order.
				_cachedHoleIndex = Me.RingEntity.Ring.Holes.IndexOf(Me.Hole)
				_cachedHole = Me._cachedRing.Ring.Holes(Me._cachedHoleIndex)
			End If
		End Sub
		Private Sub ClearCacheAndStoreCurrentState()
			' The dictionaries are recreated only here; when no reload is needed they keep
			' whatever they held before.
			If Me.RingEntity?.Ring?.Holes IsNot Nothing AndAlso Me.OperationRequiresReload Then
				_cachedCharges = New Dictionary(Of Hole, List(Of Charge))
				_cachedPrimers = New Dictionary(Of Charge, List(Of PrimingPoint))
				' When either auto flag is on, every ring hole (and slot hole) is cached; when
				' both are off, only the edited hole; when the settings are missing, the
				' dictionaries stay empty.
				If Me.RingEntity?.RingSet?.Scenario?.Project?.DisplaySettings?.AutomaticBehaviorSettings IsNot Nothing AndAlso
					(Me.RingEntity.RingSet.Scenario.Project.DisplaySettings.AutomaticBehaviorSettings.AutoReloadHoles OrElse
					Me.RingEntity.RingSet.Scenario.Project.DisplaySettings.AutomaticBehaviorSettings.AutoRePrimeCharges) Then
					CacheHolesAndRelated(Me.RingEntity.Ring.Holes)
					If Me.RingEntity.Ring.Slot IsNot Nothing Then
						' forceCache keeps slot-hole primers even when only reloading is enabled.
						CacheHolesAndRelated(Me.RingEntity.Ring.Slot.Holes, True)
						CacheSlotDecks()
					End If
				ElseIf Me.RingEntity?.RingSet?.Scenario?.Project?.DisplaySettings?.AutomaticBehaviorSettings IsNot Nothing AndAlso
					Not Me.RingEntity.RingSet.Scenario.Project.DisplaySettings.AutomaticBehaviorSettings.AutoReloadHoles AndAlso
					Not Me.RingEntity.RingSet.Scenario.Project.DisplaySettings.AutomaticBehaviorSettings.AutoRePrimeCharges Then
					CacheChargeAndPrimerValuesForHole()
				End If
			End If
		End Sub
		''' <summary>
		''' Stores the deck instances and the primers of deck charges whose primerCount is not 0,
		''' clearing any list already stored for a charge so its entries are not doubled.
		''' </summary>
		Private Sub CacheSlotDecks()
			_cachedSlotDecks = New List(Of SlotDeck)
			If _cachedPrimers Is Nothing Then
				_cachedPrimers = New Dictionary(Of Charge, List(Of PrimingPoint))
			End If
			If Me.RingEntity.Ring.Slot.Decks IsNot Nothing Then
				For Each deck In Me.RingEntity.Ring.Slot.Decks
					_cachedSlotDecks.Add(deck)
					If deck.Charges IsNot Nothing Then
						For Each currentCharge In deck.Charges
							If currentCharge.primingPoints IsNot Nothing AndAlso currentCharge.primerCount <> 0 Then
								If _cachedPrimers.ContainsKey(currentCharge) Then
									_cachedPrimers(currentCharge).Clear()
								Else
									_cachedPrimers.Add(currentCharge, New List(Of PrimingPoint))
								End If
								For Each primer In currentCharge.primingPoints
									_cachedPrimers(currentCharge).Add(primer)
								Next
							End If
						Next
					End If
				Next
			End If
		End Sub
		''' <summary>
		''' A charge is recorded when AutoReloadHoles is on or its hole is the edited one; its
		''' primers are recorded when only reprime is on, for the edited hole, or with forceCache.
		''' Example: with reload on and reprime off, a non-edited ring hole's charges are cached but
		''' not their primers. Assumes the settings chain was already checked non-null by the
		''' caller.
		''' </summary>
		Private Sub CacheHolesAndRelated(holes As HoleCollection, Optional forceCache As Boolean = False)
			If holes IsNot Nothing Then
				For Each currentHole In holes
					If currentHole.Charges IsNot Nothing Then
						For Each currentCharge In currentHole.Charges
							If Me.RingEntity.RingSet.Scenario.Project.DisplaySettings.AutomaticBehaviorSettings.AutoReloadHoles OrElse currentHole Is Me.Hole Then
								If Not _cachedCharges.ContainsKey(currentHole) Then
									_cachedCharges.Add(currentHole, New List(Of Charge))
								End If
								_cachedCharges(currentHole).Add(currentCharge)
							End If
							'	Loading primers if the charges are primed (even just default cached values)
							If (Not Me.RingEntity.RingSet.Scenario.Project.DisplaySettings.AutomaticBehaviorSettings.AutoReloadHoles AndAlso
								Me.RingEntity.RingSet.Scenario.Project.DisplaySettings.AutomaticBehaviorSettings.AutoRePrimeCharges) OrElse
								(currentHole Is Me.Hole OrElse forceCache) Then
								If currentCharge.primingPoints IsNot Nothing Then
									For Each primer In currentCharge.primingPoints
										If Not _cachedPrimers.ContainsKey(currentCharge) Then
											_cachedPrimers.Add(currentCharge, New List(Of PrimingPoint))
										End If
										_cachedPrimers(currentCharge).Add(primer)
									Next
								End If
							End If
						Next
					End If
				Next
			End If
		End Sub
		''' <summary>
		''' Both dictionaries must already exist; entries are appended, so a second call duplicates
		''' them.
		''' </summary>
		Protected Sub CacheChargeAndPrimerValuesForHole()
			If Me.Hole.Charges IsNot Nothing Then
				For Each currentCharge In Me.Hole.Charges
					If Not _cachedCharges.ContainsKey(Me.Hole) Then
						_cachedCharges.Add(Me.Hole, New List(Of Charge))
					End If
					_cachedCharges(Me.Hole).Add(currentCharge)
					If currentCharge.primingPoints IsNot Nothing Then
						For Each primer In currentCharge.primingPoints
							If Not _cachedPrimers.ContainsKey(currentCharge) Then
								_cachedPrimers.Add(currentCharge, New List(Of PrimingPoint))
							End If
							_cachedPrimers(currentCharge).Add(primer)
						Next
					End If
				Next
			End If
		End Sub
		''' <summary>
		''' First undo phase: restores geometry before charges are reattached.
		''' </summary>
		Public Overridable Sub RestoreHoleValuesBeforeCharges()
			If Me.OperationRequiresReload Then
				RestoreHoleValuesInRing()
			End If
		End Sub
		Protected Sub RestoreHoleValuesInRing()
			Me.Hole.Collar = _cachedHole.Collar
			Me.Hole.Toe = _cachedHole.Toe
			Me.Hole.PivotPoint = _cachedHole.PivotPoint
			' Reads the clone's pivot for the cached hole.
			RingEntityAccessors.FindPivot(_cachedRing, _cachedHole).Clone()
			If _cachedRing.Ring.PivotPoints IsNot Nothing Then
				' When the clone has pivot points, the live list is emptied and refilled with the
				' clone's instances; otherwise it is left as is.
				Me.RingEntity.Ring.PivotPoints.Clear()
				Me.RingEntity.Ring.PivotPoints.AddRange(_cachedRing.Ring.PivotPoints)
			End If
			' Reordered after the geometry is restored, so the hole order follows the restored
			' positions.
			Me.RingEntity.ReOrderHoles()
		End Sub
		''' <summary>
		''' Second undo phase: runs after charge references are back in place.
		''' </summary>
		Public Overridable Sub RestoreHoleValuesAfterCharges()
			If Me.OperationRequiresReload Then
				RestoreHoleChargePositionsFromCache()
				RestoreSlotDecksFromCache()
			End If
		End Sub
		Protected Sub RestoreSlotDecksFromCache()
			If _cachedSlotDecks IsNot Nothing Then
				Dim ss As Slot = If(Me.RingEntity Is Nothing, Nothing, Me.RingEntity.Ring?.Slot)
				If ss IsNot Nothing Then
					RestoreSlotDecks(Me.RingEntity, _cachedSlotDecks)
				End If
			End If
		End Sub
		Protected Sub RestoreSlotDecks(re As RingEntity, decks As List(Of SlotDeck))
			If decks IsNot Nothing AndAlso re?.Ring?.Slot IsNot Nothing Then
				' Replaces the deck contents with the cached deck instances.
				re.Ring.Slot.Decks.Clear()
				re.Ring.Slot.Decks.AddRange(decks)
			End If
		End Sub
		Public Overridable Sub Undo() Implements IUndoableCommand.Undo
			If Me.RingEntity?.Ring?.Holes Is Nothing OrElse Me.Hole Is Nothing OrElse _cachedHoleIndex < 0 Then Throw New Exception("Undo: Invalid Command Setup")
			' The order matters: geometry, then charge and primer references, then positions and
			' decks, then the change notice and edit state.
			RestoreHoleValuesBeforeCharges()
			RestoreChargeAndPrimingPointReferences()
			RestoreHoleValuesAfterCharges()
			Me.RingEntity.notifyGeometryChange()
			Me.RingEntity.EditState = _cachedRing.EditState
			UndoActiveHoleChanges()
		End Sub
		Protected Sub RestoreChargeAndPrimingPointReferences()
			' Unlike caching, restoring throws when the settings chain is missing.
			If Me.RingEntity?.RingSet?.Scenario?.Project?.DisplaySettings?.AutomaticBehaviorSettings Is Nothing Then Throw New ArgumentException("AutomaticBehaviorSettings are nothing")
			' Reload takes precedence: with both flags on, charges are restored for ring and slot
			' holes, but primers only for slot holes.
			If Me.RingEntity.RingSet.Scenario.Project.DisplaySettings.AutomaticBehaviorSettings.AutoReloadHoles AndAlso _cachedCharges IsNot Nothing Then
				RestoreChargesForCollection(Me.RingEntity.Ring.Holes)
				If Me.RingEntity.Ring.Slot IsNot Nothing Then
					RestoreChargesForCollection(Me.RingEntity.Ring.Slot.Holes)
					RestorePrimingPointsForCollection(Me.RingEntity.Ring.Slot.Holes)
				End If
			ElseIf Me.RingEntity.RingSet.Scenario.Project.DisplaySettings.AutomaticBehaviorSettings.AutoRePrimeCharges AndAlso _cachedPrimers IsNot Nothing Then
				RestorePrimingPointsForCollection(Me.RingEntity.Ring.Holes)
				If Me.RingEntity.Ring.Slot IsNot Nothing Then
					RestorePrimingPointsForCollection(Me.RingEntity.Ring.Slot.Holes)
				End If
			End If
		End Sub
		''' <summary>
		''' Every hole is emptied first, so a hole with no cache entry ends with no charges; each
		''' charge's Hole back-reference is reset to the live hole.
		''' </summary>
		Protected Sub RestoreChargesForCollection(holes As HoleCollection)
			If holes IsNot Nothing Then
				For Each currentHole In holes
					currentHole.Charges.Clear()
					If _cachedCharges.ContainsKey(currentHole) Then
						For Each currentCharge In _cachedCharges(currentHole)
							currentHole.Charges.Add(currentCharge)
							currentCharge.Hole = currentHole
						Next
					End If
				Next
			End If
		End Sub
		''' <summary>
		''' Primers are matched by charge reference, so only charges that are the same instances as
		''' at Execute get theirs back; other charges end with none.
		''' </summary>
		Private Sub RestorePrimingPointsForCollection(holes As HoleCollection)
			If holes IsNot Nothing Then
				For Each h In holes
					If h.Charges IsNot Nothing Then
						For Each c In h.Charges
							'	Remove Primers from the Charge
							c.primingPoints.Clear()
							'	Check if the newly built charge has primers Cached
							If _cachedPrimers.ContainsKey(c) Then
								For Each p In _cachedPrimers(c)
									c.primingPoints.Add(p)
									p.Charge = c
								Next
							End If
						Next
					End If
				Next
			End If
		End Sub
		''' <summary>
		''' Reselects by position in the active ring entity, which need not be this one; skipped
		''' when the index is past the end of its holes.
		''' </summary>
		Protected Sub UndoActiveHoleChanges()
			If Me.RingEntity?.RingSet?.Scenario?.Project?.GlobalSettings?.InteractionObject?.ActiveRingEntity IsNot Nothing AndAlso
				Me.RingEntity.RingSet.Scenario.Project.GlobalSettings.InteractionObject.ActiveRingEntity.Ring.Holes.Count > _cachedHoleIndex Then
				Me.RingEntity.RingSet.Scenario.Project.GlobalSettings.InteractionObject.ActiveRingEntity.SelectedHole = Me.RingEntity.RingSet.Scenario.Project.GlobalSettings.InteractionObject.ActiveRingEntity.Ring.Holes(_cachedHoleIndex)
			End If
		End Sub

		''' <summary>
		''' Pairs live and cached charges by position and throws if the counts differ. Each charge
		''' gets a clone of the cached polyline, and its primers come back in cached order, with
		''' primer k taking the relativePosition of primer k on the cached charge. Example: two
		''' cached primers take positions 0 and 1; if the cached charge has only one, it throws at k
		''' = 1.
		''' </summary>
		Protected Sub RestoreHoleChargePositionsFromCache()
			If _cachedHole.Charges IsNot Nothing AndAlso Me.Hole.Charges IsNot Nothing Then
				If Me.Hole.Charges.Count <> _cachedHole.Charges.Count Then
					Throw New ArgumentException("Cached Values error 2")
				End If
				'	Store recalculated values
				Dim tempC As Integer = _cachedHole.Charges.Count - 1
				For i = 0 To tempC
					Dim temp As Charge = Me.Hole.Charges(i)
					temp.chargePolyline = _cachedHole.Charges(i).chargePolyline.Clone
					If _cachedPrimers.ContainsKey(temp) Then
						temp.primingPoints.Clear()
						Dim tempPC As List(Of PrimingPoint) = _cachedPrimers(temp)
						If tempPC.Count > 0 Then
							Dim tempP As Integer = tempPC.Count - 1
							For k As Integer = 0 To tempP
								Dim tempPRef As PrimingPoint = tempPC(k)
								temp.primingPoints.Add(tempPRef)
								If _cachedHole.Charges.Count <= i OrElse _cachedHole.Charges(i).primingPoints.Count <= k Then
									Throw New ArgumentException("Cached priming point not found")
								End If
								tempPRef.relativePosition = _cachedHole.Charges(i).primingPoints(k).relativePosition
							Next
						End If
					End If
				Next
			End If
		End Sub
		''' <summary>
		''' Re-running Execute checks CanExecute again and takes a fresh snapshot.
		''' </summary>
		Public Sub Redo() Implements IUndoableCommand.Redo
			Execute()
		End Sub
		''' <summary>
		''' 0 when the drill gave no diameters.
		''' </summary>
		Public Function GetMinimumHoleDiameter() As Double
			Return _MinimumHoleDiameter
		End Function
		Public Function GetMinimumHoleLength() As Double
			Return _MinimumHoleLength
		End Function
		Public Function GetMaximumHoleLength() As Double
			Return _MaximumHoleLength
		End Function
	End Class
End Namespace
