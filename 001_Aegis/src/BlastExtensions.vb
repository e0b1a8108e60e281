' Extension methods on Blast rebuild its charge list from a scenario and summarize those charges
' into totals. UpdateBlastCharges refills b.Charges by walking every ring hole and slot hole in
' the scenario and keeping the charges tagged with the blast's index. The summary functions read
' b.Charges, so their results match the most recent rebuild. Each summary returns an empty
' collection for a null blast. Entries that share a key are merged by adding their mass or count.
Imports UUBase.Common.Core

Public Module BlastExtensions
	<Runtime.CompilerServices.Extension>
	Public Function IsSafeLocked(b As Blast, flag As Blast.LockedBit) As Boolean
		' A missing blast counts as not locked rather than raising an error.
		Return If(b Is Nothing, False, b.IsLocked(flag))
	End Function

	<Runtime.CompilerServices.Extension>
	Public Sub UpdateBlastCharges(b As Blast, s As Scenario)
		'update the references to this blast on the charges
		If s Is Nothing OrElse b Is Nothing OrElse b.Charges Is Nothing Then Return
		' Charges are only gathered for a blast that belongs to the scenario being walked.
		If b.Scenario IsNot s Then
			Throw New Exception(My.Resources.UI_Strings.BlastMustHaveCharges)
		End If
		' Clearing first makes this a full replacement. The Contains check below stops a charge
		' that is reachable from two holes from being listed twice.
		b.Charges.Clear()
		For Each rst As RingSet In s.RingSets
			For Each rng As RingEntity In rst.RingEntities
				If rng.Ring Is Nothing Then Continue For
				' Ring holes are copied into a new list, so appending the slot holes leaves the
				' ring's own collection unchanged.
				Dim listHoles As New List(Of Hole)(rng.Ring.Holes)
				If rng.Ring.Slot IsNot Nothing Then
					listHoles.AddRange(rng.Ring.Slot.Holes)
				End If
				For Each h As Hole In listHoles
					For Each c As Charge In h.Charges
						If c.BlastId = b.Index AndAlso Not b.Charges.Contains(c) Then
							b.Charges.Add(c)
						End If
					Next
				Next
			Next
		Next
		' Runs after every rebuild, even when no charge matched and the list stays empty.
		b.ChangesMade()
	End Sub

	<Runtime.CompilerServices.Extension>
	Public Function GetMassByExplosive(b As Blast) As Dictionary(Of UUBase.Common.Core.Explosive, Double)
		Dim massByExplosive As New Dictionary(Of Explosive, Double)()
		If b Is Nothing Then
			Return massByExplosive
		End If
		For Each c As Charge In b.Charges
			If c.Explosive Is Nothing Then Continue For
			' Mass is summed per explosive, so charges of 10 and 15 with the same explosive give
			' one entry of 25. Charges with no explosive are left out.
			If Not massByExplosive.ContainsKey(c.Explosive) Then
				massByExplosive.Add(c.Explosive, c.mass)
			Else
				massByExplosive(c.Explosive) += c.mass
			End If
		Next
		Return massByExplosive
	End Function
	<Runtime.CompilerServices.Extension>
	Public Function GetCountByPrimer(b As Blast) As Dictionary(Of Primer, Integer)
		Dim countByPrimer As New Dictionary(Of Primer, Integer)()
		If b Is Nothing Then Return countByPrimer
		For Each c As Charge In b.Charges
			For Each p As PrimingPoint In c.primingPoints
				If p.Primer IsNot Nothing Then
					If Not countByPrimer.ContainsKey(p.Primer) Then
						' The count adds NumberOfPrimers, not one per point. Points holding 2 and
						' 1 of the same primer total 3.
						countByPrimer.Add(p.Primer, p.NumberOfPrimers)
					Else
						countByPrimer(p.Primer) += p.NumberOfPrimers
					End If
				End If
			Next
		Next
		Return countByPrimer
	End Function
	<Runtime.CompilerServices.Extension>
	Public Function GetCountByDetonator(b As Blast) As Dictionary(Of Detonator, Integer)
		Dim countByPrimer As New Dictionary(Of Detonator, Integer)()
		If b Is Nothing Then Return countByPrimer
		For Each c As Charge In b.Charges
			For Each p As PrimingPoint In c.primingPoints
				If p.Detonator IsNot Nothing Then
					Dim det As Detonator = p.Detonator
					If Not countByPrimer.ContainsKey(det) Then
						' Totals are per detonator, summing NumberOfDetonators across all priming
						' points of all charges.
						countByPrimer.Add(det, p.NumberOfDetonators)
					Else
						countByPrimer(det) += p.NumberOfDetonators
					End If
				End If
			Next
		Next
		Return countByPrimer
	End Function
	<Runtime.CompilerServices.Extension>
	Public Function GetCountByDetonatorLegLength(b As Blast) As Dictionary(Of Tuple(Of Detonator, Double), Integer)
		Dim countByPrimer As New Dictionary(Of Tuple(Of Detonator, Double), Integer)()
		If b Is Nothing Then Return countByPrimer
		For Each c As Charge In b.Charges
			For Each p As PrimingPoint In c.primingPoints
				If p.Detonator IsNot Nothing Then
					' Leg length comes from the point's distance to the collar, so one detonator
					' used at different depths can fall under separate keys. Tuple keys compare by
					' value, so the same detonator with an equal length is merged.
					Dim legLength As Double = p.Detonator.GetLegLength(p.distanceToCollar)
					Dim count As New Tuple(Of Detonator, Double)(p.Detonator, legLength)
					If Not countByPrimer.ContainsKey(count) Then
						countByPrimer.Add(count, p.NumberOfDetonators)
					Else
						countByPrimer(count) += p.NumberOfDetonators
					End If
				End If
			Next
		Next
		Return countByPrimer
	End Function
	<Runtime.CompilerServices.Extension>
	Public Function GetCountByDetonatorDelay(b As Blast) As Dictionary(Of Tuple(Of Detonator, Double), Integer)
		Dim countByPrimer As New Dictionary(Of Tuple(Of Detonator, Double), Integer)()
		If b Is Nothing Then Return countByPrimer
		For Each c As Charge In b.Charges
			For Each p As PrimingPoint In c.primingPoints
				If p.Detonator IsNot Nothing Then
					Dim d As Double = p.PrimeTime
					' Points whose prime time is NaN are left out of the delay totals.
					If Not Double.IsNaN(d) Then
						Dim count As New Tuple(Of Detonator, Double)(p.Detonator, d)
						If Not countByPrimer.ContainsKey(count) Then
							countByPrimer.Add(count, p.NumberOfDetonators)
						Else
							countByPrimer(count) += p.NumberOfDetonators
						End If
					End If
				End If
			Next
		Next
		Return countByPrimer
	End Function
	<Runtime.CompilerServices.Extension>
	Public Function GetCountByDetonatorLegLengthAndDelay(b As Blast) As Dictionary(Of Tuple(Of Detonator, Double, Double), Integer)
		Dim countByPrimer As New Dictionary(Of Tuple(Of Detonator, Double, Double), Integer)()
		If b Is Nothing Then Return countByPrimer
		For Each c As Charge In b.Charges
			For Each p As PrimingPoint In c.primingPoints
				If p.Detonator IsNot Nothing Then
					Dim d As Double = p.Detonator.GetLegLength(p.distanceToCollar)
					' The key pairs leg length with prime time. Unlike the delay-only grouping, a
					' NaN prime time is not filtered here.
					Dim count As New Tuple(Of Detonator, Double, Double)(p.Detonator, d, p.PrimeTime)
					If Not countByPrimer.ContainsKey(count) Then
						countByPrimer.Add(count, p.NumberOfDetonators)
					Else
						countByPrimer(count) += p.NumberOfDetonators
					End If
				End If
			Next
		Next
		Return countByPrimer
	End Function
	<Runtime.CompilerServices.Extension>
	Public Function GetExplosivesAndRadii(b As Blast) As HashSet(Of Tuple(Of Double, Explosive))
		Dim exps As New HashSet(Of Tuple(Of Double, Explosive))()
		If b Is Nothing OrElse b.Charges Is Nothing Then Return exps
		For Each c As Charge In b.Charges
			Dim t As New Tuple(Of Double, Explosive)(c.Radius, c.Explosive)
			' A radius and explosive pair is kept once, however many charges share it. Charges
			' without an explosive still add a pair holding Nothing.
			If Not exps.Contains(t) Then exps.Add(t)
		Next
		Return exps
	End Function

End Module
