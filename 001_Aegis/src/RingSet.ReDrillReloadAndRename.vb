' Re-drills, reloads, primes and renames the rings of a ring set. A single-ring re-drill makes
' sure the ring has a pivoting region, may recompute its offset line and may place a slot. It then
' generates holes with a cloned drill rig, reloads charges through a loading module that is
' created on first use, and renames the holes. Drilling failures are stored on the ring entity as
' a DrillingException, and the ring is replaced by an empty ring in the same plane, while
' cancellation is rethrown to the caller. Ring renaming can first order the ring entities along
' the reference line before names are handed out.
Imports System.ComponentModel
Imports System.Math
Imports System.Threading
Imports System.Windows
Imports Aegis.Licensing
Imports UUBase.Common
Imports UUBase.Common.Core
Imports UUBase.Common.Core.Interfaces
Imports UUBase.Common.DataStructures
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Names
Imports UUBase.Common.Utilities
Imports UUBase.RingGeneration
Imports UUBase.UU_CAD.Import

Partial Public Class RingSet
	Implements ICoreEntity, INotifyPropertyChanged, ICloneable, IExportable, Aegis.UIInterfaces.IBinaryReportsCollection


#Region " Re-generate"

	Private regenerateRingsOnPropertyChanges As Boolean



#Region " ReDrill"

#Region " Single ring "

	''' <summary>
	''' Re-drills one ring. ignore_drill_fixed_pivots copies the ring's own fixed pivots onto the
	''' cloned rig, and forceSlotReDrill places the slot again even on an edited ring.
	''' </summary>
	Public Sub ReDrill(ringEntity As RingEntity,
	   cancellationToken As CancellationToken,
	   Optional ignore_drill_fixed_pivots As Boolean = True,
	   Optional forceSlotReDrill As Boolean = False)

		' Exits before anything is modified, so a cancelled ring keeps its current state.
		If cancellationToken.IsCancellationRequested Then
			Exit Sub
		End If

		Try

			If ringEntity IsNot Nothing AndAlso Not (ringEntity.getDrillDirection.isValid) Then
				Throw New DrillingException("Ring must have a valid drill direction")
			End If

			' A region is set up only when none exists, so an existing manual or earlier region is
			' kept.
			If ringEntity.PivotingRegion Is Nothing AndAlso DrillPlacementModule IsNot Nothing Then

				ringEntity.PivotingRegion = DrillPlacementModule.SetupDrill(ringEntity.getPlane,
									0, 0,
									ringEntity.ReferencePoint,
									ringEntity.Azimuth,
									ringEntity.DrillingParameters.IsDrillRegionAlignedReferencePoint)


			End If

			' The offset is recomputed only when the set has an offset line and the ring's
			' drilling parameters ask for it.
			If OffsetLine IsNot Nothing AndAlso ringEntity.DrillingParameters.UseOffsetLine Then
				ringEntity.ComputeOffsetFromLine()
			End If

			If ringEntity.SlotParameters IsNot Nothing Then
				' Edited rings keep their slot unless forced. A slot error string becomes a
				' DrillingException on the ring, but drilling still continues.
				If ringEntity.EditState = RingEntity.EditStates.Unedited OrElse forceSlotReDrill Then
					' The null-conditional chain yields False when any link from ring to theme is
					' missing.
					Dim ignoreDrillRegion As Boolean = If(ringEntity?.RingSet?.Scenario?.Project?.GlobalSettings?.Theme?.IgnoreDrillRegionForSlotPlacement, False)
					ringEntity.Ring.Slot = Me.SlotModule.PlaceSlot(ringEntity.getPlane, ringEntity.getDrillDirection, ringEntity.SlotParameters, ringEntity.Azimuth, If(ringEntity.PivotingRegionIsManual, ringEntity.PivotingRegion, Nothing), ringEntity.UsePivotingRegionAsDrift, ignoreDrillRegion)
					If ringEntity?.Ring?.Slot IsNot Nothing AndAlso Not String.IsNullOrEmpty(ringEntity.Ring.Slot.ErrorData) Then
						ringEntity.ErrorData = New DrillingException(ringEntity.Ring.Slot.ErrorData)
					End If
				End If
			End If

			' Without a drill rig no holes are generated, and the ring only gets slot placement
			' and renaming.
			If _drillRig IsNot Nothing Then

				' The pivot overrides below are assigned to the object returned by Clone, not to
				' _drillRig itself.
				Dim newDrill As Core.DrillRig = _drillRig.Clone

				'Pivots
				If ringEntity.Ring IsNot Nothing AndAlso ignore_drill_fixed_pivots Then
					' The ring's own pivot settings replace the rig's on the clone.
					newDrill.FixedPivots = ringEntity.Ring.FixedPivots
					newDrill.UseFixedPivots = ringEntity.Ring.UseFixedPivots
				End If

				Me.ReDrillAroundSlot(ringEntity, newDrill, cancellationToken)	'drill the ring
				' A slot error is recorded only if drilling left none, since a successful
				' generation clears ErrorData.
				If ringEntity.ErrorData Is Nothing AndAlso
                   ringEntity.Ring IsNot Nothing AndAlso
                   ringEntity.Ring.Slot IsNot Nothing AndAlso
                   ringEntity.Ring.Slot.ErrorData IsNot Nothing Then
					ringEntity.ErrorData = New DrillingException(ringEntity.Ring.Slot.ErrorData)
				End If

			End If

			' Renaming runs after drilling so the newly generated holes get names.
			Me.RenameHoles(ringEntity)

		Catch ex As DrillingException
			' The empty replacement ring keeps the plane and Id so the ring stays identifiable in
			' the set.
			ringEntity.ErrorData = ex
			ringEntity.Ring = New Ring() With {.plane = ringEntity.getPlane, .Id = ringEntity.Id}
		Catch ex As Exception
			' Cancellation must reach the caller so a batch of re-drills can stop. Any other
			' exception is recorded on the ring as a drilling error and the ring is reset.
			If TypeOf ex Is OperationCanceledException OrElse ringEntity Is Nothing Then
				Throw
			End If
			ringEntity.ErrorData = New DrillingException(ex.Message)
			ringEntity.Ring = New Ring() With {.plane = ringEntity.getPlane, .Id = ringEntity.Id}
		End Try

	End Sub


	''' <summary>
	''' Fixed pivots are applied to the pivoting region with this precedence: the rig's pivots when
	''' it uses them, otherwise the current ring's pivots when it uses them. The ring is then
	''' generated with the rig's maximum hole length and the existing slot.
	''' </summary>
	Private Sub ReDrillAroundSlot(ring_to_redrill As RingEntity, new_drill As Core.DrillRig, rg As RingGenerator, cancellation_token As CancellationToken)

		Try

			Dim plane = ring_to_redrill.getPlane

			Dim drill_direction As Vector3 = ring_to_redrill.getDrillDirection

			Dim drilling_parameters As DrillingParameters = ring_to_redrill.DrillingParameters

			Dim my_slot = If(ring_to_redrill.Ring IsNot Nothing, ring_to_redrill.Ring.Slot, Nothing)
			Dim new_ring As Ring = Nothing
			If new_drill IsNot Nothing Then

				Dim pivoting_region = ring_to_redrill.PivotingRegion
				If (new_drill.UseFixedPivots) Then
					pivoting_region.FixedPivots = new_drill.FixedPivots
				ElseIf (ring_to_redrill.Ring IsNot Nothing AndAlso ring_to_redrill.Ring.UseFixedPivots) Then
					pivoting_region.FixedPivots = ring_to_redrill.Ring.FixedPivots
				End If
				new_ring = rg.GenearateRing(drilling_parameters, plane, ring_to_redrill.ReferencePoint, drill_direction, ring_to_redrill.PivotingRegion, ring_to_redrill.UsePivotingRegionAsDrift, new_drill.MaximumHoleLength, cancellation_token, my_slot)

			End If

			' When generation fails the ring becomes an empty ring in its plane. The message
			' depends on the parameters: for example, max 10 and min 12 gives the hole-length
			' message, while max 12 and min 10 gives the no-holes message.
			If new_ring Is Nothing Then		'No ring could be generated
				new_ring = New Ring() With {.plane = plane}

				If drilling_parameters.MaxHoleLength < drilling_parameters.MinHoleLength Then
					ring_to_redrill.ErrorData = New DrillingException(My.Resources.UI_Strings.str_Ring_Failed_Maximum_hole_length_is)
				Else
					ring_to_redrill.ErrorData = New DrillingException(My.Resources.UI_Strings.str_Ring_Failed_No_holes_could_be)
				End If

			Else

				' A successful generation clears any error left by an earlier drill.
				ring_to_redrill.ErrorData = Nothing

			End If

			' The new ring inherits the entity's Id, and the rig's pivot settings are stored on it
			' so they travel with the ring.
			new_ring.Id = ring_to_redrill.Id

			ring_to_redrill.RevertEditStateToUneditedOrSlot()
			new_ring.FixedPivots = new_drill.FixedPivots
			new_ring.UseFixedPivots = new_drill.UseFixedPivots
			ring_to_redrill.Ring = new_ring

			' Reload must come after the assignment because ReLoad reads ringEntity.Ring.Holes.
			Me.ReLoad(ring_to_redrill)

			ring_to_redrill.notifyGeometryChange()

		Catch e As OperationCanceledException
			' Only cancellation is caught here, and it is rethrown. Other exceptions reach the
			' handlers of the calling ReDrill.
			Throw
		End Try

	End Sub

	''' <summary>
	''' Sets the flag in regenerateRingsOnPropertyChanges.
	''' </summary>
	Public Sub SetRegenerateRingsOnPropertyChanges(val As Boolean)
		Me.regenerateRingsOnPropertyChanges = val
	End Sub

#End Region

#Region " Redrill around slot "

	''' <summary>
	''' With an explicit rig this skips pivoting-region setup, offset and slot placement, and drills
	''' around the existing slot. A Nothing rig falls back to the single-ring ReDrill.
	''' </summary>
	Public Sub ReDrill(ring_to_redrill As RingEntity, new_drill As Core.DrillRig, cancellation_token As CancellationToken)

		If ring_to_redrill IsNot Nothing Then

			Try

				If new_drill IsNot Nothing Then

					ReDrillAroundSlot(ring_to_redrill, new_drill, cancellation_token)	'drill the ring

				Else

					ReDrill(ring_to_redrill, cancellation_token)

				End If

				Me.RenameHoles(ring_to_redrill)

			Catch ex As DrillingException
				ring_to_redrill.ErrorData = ex
				ring_to_redrill.Ring = New Ring() With {.plane = ring_to_redrill.getPlane, .Id = ring_to_redrill.Id}
			Catch ex As Exception
				' Exceptions other than DrillingException and cancellation are caught here without
				' being recorded on the ring.
				If TypeOf ex Is OperationCanceledException Then
					Throw
				End If
			End Try

		End If

	End Sub

#End Region

#End Region


	''' <summary>
	''' Created on first access and then shared by every ring reloaded through this set.
	''' </summary>
	Public ReadOnly Property LoadingModule As LoadingModule4
		Get
			If _loadingModule Is Nothing Then
				_loadingModule = New LoadingModule4
			End If
			Return _loadingModule
		End Get
	End Property

#Region " ReLoad "

	''' <summary>
	''' Loads charges into the ring's holes, then into its slot. The ring entity must already have a
	''' Ring.
	''' </summary>
	Public Sub ReLoad(ringEntity As RingEntity)
		'Load the ring
		ringEntity.Reload(ringEntity.Ring.Holes, Me.LoadingModule, PrimingModule)
		ringEntity.ReloadSlot()
	End Sub

	''' <summary>
	''' Removes all charges from hole and slot holes, marks them unloaded, and also clears the
	''' explosive, detonator and primer choices on each ring. Null entries and rings without holes
	''' are skipped.
	''' </summary>
	Public Sub ClearCharges()
		If Me.RingEntities Is Nothing Then Exit Sub

		For Each re In Me.RingEntities

			If re Is Nothing Then Continue For

			If re.Ring IsNot Nothing AndAlso re.Ring.Holes IsNot Nothing AndAlso re.Ring.Holes.Count > 0 Then
				For Each hh In re.Ring.Holes
					hh.Charges.Clear()
					hh.Load = False
				Next
			End If

			If re.Ring IsNot Nothing AndAlso re.Ring.Slot IsNot Nothing Then
				re.Ring.Slot.Decks.Clear()
				For Each hh In re.Ring.Slot.Holes
					hh.Charges.Clear()
					hh.Load = False
				Next
			End If

			' Notifies after the holes change but before the parameter choices are cleared.
			re.notifyGeometryChange()

			re.LoadingParameters.Explosive = Nothing
			re.PrimingParameters.Detonator = Nothing
			re.PrimingParameters.Primer = Nothing

		Next
	End Sub


#End Region

#Region " RePrime "

	''' <summary>
	''' Created on first access, like LoadingModule.
	''' </summary>
	Public ReadOnly Property PrimingModule As PrimingModule
		Get
			If _primingModule Is Nothing Then
				_primingModule = New PrimingModule
			End If
			Return _primingModule
		End Get
	End Property

	''' <summary>
	''' Primes the ring's holes. notifyChange lets callers skip the change notification.
	''' </summary>
	Public Sub RePrime(ringEntity As RingEntity, Optional notifyChange As Boolean = True)
		'Load the ring
		ringEntity.RePrime(ringEntity.Ring.Holes, Me.PrimingModule, notifyChange)
	End Sub

	''' <summary>
	''' Slot holes are primed only when a primer is chosen; otherwise nothing changes and no
	''' notification is raised.
	''' </summary>
	Public Sub RePrimeSlot(ringEntity As RingEntity)
		'Load the ring
		If ringEntity?.Ring?.Slot?.Holes IsNot Nothing AndAlso ringEntity.PrimingParameters IsNot Nothing AndAlso ringEntity.PrimingParameters.Primer IsNot Nothing Then
			PrimingModule?.primeHoles(ringEntity.Ring.Slot.Holes, ringEntity.PrimingParameters)
			ringEntity.notifyGeometryChange()
		End If
	End Sub

#End Region


#End Region


	''' <summary>
	''' The list is created on the first non-null entry, and Nothing is ignored.
	''' </summary>
	Public Sub AddSurveyedRingImportInformation(data As SurveyedHoleData)
		If data IsNot Nothing Then
			If Me._surveyedHoleData Is Nothing Then
				Me._surveyedHoleData = New List(Of SurveyedHoleData)
			End If
			Me._surveyedHoleData.Add(data)
		End If
	End Sub

	''' <summary>
	''' Discards the cached ring generator and drill placement module fields.
	''' </summary>
	Public Sub ResetMeshDependancies()
		Me._ringGenerator = Nothing
		Me._drillPlacementModule = Nothing
	End Sub

	''' <summary>
	''' Resets the naming convention, reorders the holes, then names a copy of the list. The copy is
	''' reversed when UseReverseOrder is False: with holes A, B, C, C gets the first name. Null
	''' holes are skipped and use up no name.
	''' </summary>
	Public Sub RenameHoles(ringEntity As RingEntity)

		If ringEntity.Ring IsNot Nothing AndAlso ringEntity.Ring.Holes.Count > 0 AndAlso ringEntity.HoleNamingConvention IsNot Nothing Then

			ringEntity.HoleNamingConvention.Reset()
			ringEntity.ReOrderHoles()
			' Working on a copy leaves the ring's own hole order untouched by the reversal.
			Dim hh As List(Of Hole) = New List(Of Hole)(ringEntity.Ring.Holes)
			If ringEntity.HoleNamingConvention.UseReverseOrder Then

			Else
				hh.Reverse()
			End If
			For Each tmp_hole In hh
				If tmp_hole IsNot Nothing Then
					tmp_hole.Id = ringEntity.HoleNamingConvention.GetNextName
				End If
			Next
		End If

	End Sub

	''' <summary>
	''' Keyword conventions name rings in stored order from their reference points. Otherwise, for
	''' any origin except Cartesian_Origin, rings are sorted along the reference line and optionally
	''' reversed before naming.
	''' </summary>
	Public Sub RenameRings()

		If RingEntities.Count = 0 Then Exit Sub

		RingNamingConvention.Reset()

		With RingNamingConvention

			If .ContainsKeywords Then
				For Each my_ring In RingEntities
					my_ring.Id = .GetNextName(my_ring.ReferencePoint)
				Next
				' Keyword naming skips the ordering entirely.
				Exit Sub
			End If

			Dim myRingEntities As New List(Of RingEntity)
			If .RingNameOriginPosition <> SequentialNamingConvention.RingNamingOriginPosition.Cartesian_Origin Then
				For Each f In RingEntities
					PositionRingInList(myRingEntities, f)
				Next
			Else
				myRingEntities.AddRange(RingEntities.ToList)
			End If
			If Not .UseReverseOrder Then
			Else
				myRingEntities.Reverse()
			End If

			If myRingEntities.Count > 0 Then
				For Each xr In myRingEntities
					xr.Id = .GetNextName(xr.ReferencePoint)
				Next
			End If

		End With

	End Sub

	''' <summary>
	''' One insertion step of a sort along the reference line. A plane is built from the line's
	''' first point and first segment direction, and each ring is compared by the P2.X of its marker
	''' line in that plane. With existing values 2, 5 and 9, a ring at 6 is inserted at index 2. If
	''' no larger value is found, the ring is appended.
	''' </summary>
	Public Sub PositionRingInList(ByRef re As List(Of RingEntity), ring As RingEntity)

		If ring Is Nothing Then
			Exit Sub
		End If

		If re Is Nothing Then
			re = New List(Of RingEntity)
		End If
		' The first ring needs no geometry and goes straight in.
		If re.Count = 0 Then
			re.Add(ring)
			Exit Sub
		End If

		Dim v0 = ring.RingSet.ReferenceLine.points(0)
		Dim v1 = CType(ring.RingSet.ReferenceLine.getSegmentAt(0.0), Line).Direction

		Dim plane = PlaneWithRightFacingX(v1, v0, 0)

		Dim ring_line As Line = Nothing
		If Not ring.Ring.plane.IsParallelTo(plane) Then
			ring_line = New Line(plane, ring.Ring.plane)
		End If

		' A ring whose plane is parallel to the reference plane has no intersection line and is
		' left out of the list.
		If ring_line Is Nothing Then
			Exit Sub
		End If

		Dim rml = GetRingMarkerLine(ring, plane, ring_line)

		Dim insert_pos As Integer = 0
		Dim insert_before As Boolean = False
		For ii As Integer = 0 To re.Count - 1
			insert_pos = ii

			Dim comp_line As Line = Nothing
			If Not re(ii).Ring.plane.IsParallelTo(plane) Then
				comp_line = New Line(plane, re(ii).Ring.plane)
			End If

			' List entries parallel to the plane are passed over in the comparison.
			If comp_line IsNot Nothing Then

				Dim rml2 = GetRingMarkerLine(re(ii), plane, comp_line)

				If rml.P2.X < rml2.P2.X Then
					insert_before = True
					Exit For
				End If

			End If

		Next

		If insert_before Then
			re.Insert(insert_pos, ring)
		Else
			re.Add(ring)
		End If

	End Sub

End Class
