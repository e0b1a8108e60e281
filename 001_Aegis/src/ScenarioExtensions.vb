' Extension methods on Scenario that manage its blasts and roll up scenario-wide figures from its
' ring sets and blasts. Charges refer to a blast through an integer BlastId used as a position in
' s.Blasts, so UpdateBlastsChargeList rebuilds each blast's charge list from those ids and
' ClearInvalidChargeBlastIDs resets ids that fall past the end. Count getters mostly return -1
' when the scenario or its ring set list is missing, while measure getters return NaN. Tonnage is
' broken volume from the blasts multiplied by the project's material density.
Imports System.Runtime.CompilerServices
Imports UUBase
Imports UUBase.Common.Core
Imports UUBase.Common.Extensions

Public Module ScenarioExtensions

	''' <summary>
	''' Validates before changing anything: the blast is checked for Nothing before the scenario,
	''' and the blast must both point back to this scenario and be in its list.
	''' </summary>
	<Extension()>
	Public Sub DeleteBlast(s As Scenario, b As Blast)
		If b Is Nothing Then
			Throw New ArgumentException(My.Resources.UI_Strings.str_Scenario_DeleteBlast_BlastMustBeNonNothing)
		End If

		If s Is Nothing Then
			Throw New ArgumentException(My.Resources.UI_Strings.str_Scenario_DeleteBlast_ScenarioMustBeNonNothing)
		End If

		' Both conditions are checked because the back-reference and list membership can disagree;
		' either mismatch uses the same message.
		If b.Scenario IsNot s Then
			Throw New ArgumentException(My.Resources.UI_Strings.str_Scenario_DeleteBlast_BlastMustBeLinkedToScenario)
		End If

		If Not s.Blasts.Contains(b) Then
			Throw New ArgumentException(My.Resources.UI_Strings.str_Scenario_DeleteBlast_BlastMustBeLinkedToScenario)
		End If

		' The active blast is cleared before removal so ActiveBlast is not left referring to a
		' blast no longer in the list.
		If b Is s.ActiveBlast Then
			s.ActiveBlast = Nothing
		End If

		s.Blasts.Remove(b)
	End Sub

	''' <summary>
	''' Returns an empty string when the scenario or its blast list is missing.
	''' </summary>
	<Extension()>
	Public Function GetUniqueBlastName(s As Scenario) As String
		Dim numBlasts As Integer = 1
		Dim i As String
		If s Is Nothing OrElse s.Blasts Is Nothing Then
			Return String.Empty
		Else
			i = String.Empty
			numBlasts = s.Blasts.Count
			' Starts at count + 1 and increments until no blast's Id matches the formatted name;
			' with three blasts it tries 4, then 5 if an Id already uses 4.
			Do
				numBlasts += 1
				i = String.Format(My.Resources.UI_Strings.str_Blast1, numBlasts.ToString)
			Loop While s.Blasts.Where(Function(rSet) rSet.Id = i).Count() > 0
			Return i
		End If
	End Function

	''' <summary>
	''' Iterates over a copy because each DeleteBlast removes from s.Blasts. Routing through
	''' DeleteBlast also clears ActiveBlast.
	''' </summary>
	<Extension()>
	Public Sub DeleteAllBlasts(s As Scenario)
		If s IsNot Nothing Then
			Dim blastsLeft As List(Of Blast) = New List(Of Blast)(s.Blasts)
			For Each blast In blastsLeft
				s.DeleteBlast(blast)
			Next
		End If
	End Sub

	''' <summary>
	''' Blasts are removed first, then each ring set clears its own charges.
	''' </summary>
	<Extension()>
	Public Sub DeleteAllChargesAndBlasts(s As Scenario)
		If s Is Nothing Then Return
		s.DeleteAllBlasts()
		For Each rSet As RingSet In s.RingSets
			rSet.ClearCharges()
		Next
	End Sub

	''' <summary>
	''' Only the break meshes are dropped; the blasts themselves remain in the list.
	''' </summary>
	<Extension()>
	Public Sub DeleteAllBlastBreakMeshes(s As Scenario)
		If s IsNot Nothing Then
			For Each b As Blast In s.Blasts
				If b IsNot Nothing Then
					b.BreakMesh = Nothing
				End If
			Next
		End If
	End Sub

	''' <summary>
	''' Counts the per-blast charge lists that UpdateBlastsChargeList rebuilds, so it can differ
	''' from GetChargeCount, which sums the ring sets.
	''' </summary>
	<Extension()>
	Public Function GetNumberOfChargesInBlasts(s As Scenario) As Integer
		If s Is Nothing Then Return -1
		Dim numCharges = 0
		For Each b As Blast In s.Blasts
			numCharges += b.Charges.Count
		Next
		Return numCharges
	End Function

	''' <summary>
	''' Every blast's list is emptied first so repeated calls do not duplicate charges.
	''' </summary>
	<Extension()>
	Public Sub UpdateBlastsChargeList(s As Scenario)
		If s Is Nothing OrElse s.Blasts Is Nothing OrElse s.RingSets Is Nothing Then Return

		'clear blast charges
		For Each b As Blast In s.Blasts
			b.Charges.Clear()
		Next

		'loop through all charges with a blastid assigned, and add them to the corresponding blast
		For Each rSet As RingSet In s.RingSets
			If rSet.RingEntities IsNot Nothing Then
				For Each rEntity As RingEntity In rSet.RingEntities
					If rEntity.Ring IsNot Nothing Then
						' A ring's holes and its slot's holes are pooled, so charges in slot holes
						' are assigned too.
						Dim allHoles As New List(Of Hole)
						If rEntity.Ring.Holes IsNot Nothing Then allHoles.AddRange(rEntity.Ring.Holes)
						If rEntity.Ring.Slot IsNot Nothing AndAlso rEntity.Ring.Slot.Holes IsNot Nothing Then allHoles.AddRange(rEntity.Ring.Slot.Holes)
						For Each h As Hole In allHoles
							If h.Charges IsNot Nothing Then
								For Each charge As Charge In h.Charges
									' Only ids in the range 0 to count - 1 are used. With two
									' blasts, id 1 goes to the second blast, while id 2 or -1 is
									' skipped.
									If charge.BlastId >= 0 Then
										If charge.BlastId < s.Blasts.Count Then
											s.Blasts(charge.BlastId).Charges.Add(charge)
										End If
									End If
								Next
							End If
						Next
					End If
				Next
			End If
		Next
	End Sub

	''' <summary>
	''' Resets any BlastId at or beyond the current blast count to -1. With three blasts, id 3
	''' becomes -1, and negative ids are left unchanged.
	''' </summary>
	<Extension()>
	Public Sub ClearInvalidChargeBlastIDs(s As Scenario)
		If s IsNot Nothing Then
			Dim numBlasts = s.Blasts.Count
			For Each h As Hole In s.GetHoles()
				If h IsNot Nothing Then
					For Each ch As Charge In h.Charges
						If ch IsNot Nothing Then
							If ch.BlastId >= numBlasts Then
								ch.BlastId = -1
							End If
						End If
					Next
				End If
			Next
		End If
	End Sub

	''' <summary>
	''' Builds a new scenario with the same ID and new ring set and ring entity objects. These carry
	''' over the reference, target and offset lines and the downholes, but every entity is hidden
	''' and no blasts are copied.
	''' </summary>
	<Extension()>
	Public Function InitializeDummyScenario(scenario As Scenario) As Scenario
		Dim r As New Scenario(scenario.ID)
		For Each rs As RingSet In scenario.RingSets
			Dim newSet = New RingSet(rs.ID, rs.Source, rs.SourceFile, rs.ReferenceLine, rs.Drill)
			newSet.TargetLine = rs.TargetLine
			newSet.OffsetLine = rs.OffsetLine
			r.RingSets.Add(newSet)
			For Each ringE In rs.RingEntities
				Dim newE As New RingEntity(ringE.Ring)
				newE.Downholes = ringE.Downholes
				newE.Visible = False
				newSet.RingEntities.Add(newE)
			Next
		Next
		Return r
	End Function

	''' <summary>
	''' Like the other count getters below, returns -1 when the scenario or its ring sets are
	''' missing and otherwise sums the per-ring-set value.
	''' </summary>
	<Extension()>
	Public Function GetPrimerCount(s As Scenario) As Integer
		If s Is Nothing Then
			Return -1
		End If
		If s.RingSets Is Nothing Then
			Return -1
		End If
		Return s.RingSets.Sum(Function(rs) rs.PrimerCount)
	End Function

	<Extension()>
	Public Function GetBreakthroughCount(s As Scenario) As Integer
		If s Is Nothing OrElse s.RingSets Is Nothing Then Return -1
		Return s.RingSets.Sum(Function(rs) rs.BreakthroughCount)
	End Function

	<Extension()>
	Public Function GetPivotCount(s As Scenario) As Integer
		If s Is Nothing OrElse s.RingSets Is Nothing Then Return -1
		Return s.RingSets.Sum(Function(rs) rs.PivotCount)
	End Function

	<Extension()>
	Public Function GetChargeCount(s As Scenario) As Integer
		If s Is Nothing Then Return -1
		If s.RingSets Is Nothing Then Return -1
		Return s.RingSets.Sum(Function(rs) rs.ChargeCount)
	End Function

	<Extension()>
	Public Function GetHoleCount(s As Scenario) As Integer
		If s Is Nothing OrElse s.RingSets Is Nothing Then Return -1
		Return s.RingSets.Sum(Function(rs) rs.HoleCount)
	End Function

	<Extension()>
	Public Function GetRingSetCount(s As Scenario) As Integer
		If s Is Nothing OrElse s.RingSets Is Nothing Then Return -1
		Return s.RingSets.Count
	End Function

	<Extension()>
	Public Function GetRingCount(s As Scenario) As Integer
		If s Is Nothing OrElse s.RingSets Is Nothing Then Return -1
		Return s.RingSets.Sum(Function(rs) rs.RingCount)
	End Function

	<Extension()>
	Public Function GetSurveyedHoleCount(s As Scenario) As Integer
		If s Is Nothing OrElse s.RingSets Is Nothing Then Return -1
		Return s.RingSets.Sum(Function(rs) rs.SurveyedHoleCount)
	End Function

	''' <summary>
	''' Returns a Double but keeps the same -1 sentinel.
	''' </summary>
	<Extension()>
	Public Function GetDetonatorCount(s As Scenario) As Double
		If s Is Nothing OrElse s.RingSets Is Nothing Then Return -1
		Return s.RingSets.Sum(Function(rs) rs.DetonatorCount)
	End Function

	''' <summary>
	''' Unlike the other counts, a missing scenario or blast list gives 0 rather than -1.
	''' </summary>
	<Extension()>
	Public Function GetBlastCount(s As Scenario) As Integer
		If s Is Nothing OrElse s.Blasts Is Nothing Then Return 0
		Return s.Blasts.Count
	End Function

	''' <summary>
	''' Merges each ring set's mass-by-explosive table by adding masses per explosive; 10 and 5 of
	''' the same explosive in two sets give 15. A missing blast list also yields an empty result.
	''' </summary>
	<Extension()>
	Public Function GetMassByExplosiveDictionary(s As Scenario) As Dictionary(Of UUBase.Common.Core.Explosive, Double)
		Dim dictionary = New Dictionary(Of UUBase.Common.Core.Explosive, Double)()
		If s Is Nothing OrElse s.Blasts Is Nothing OrElse s.RingSets Is Nothing Then
			Return dictionary
		End If
		For Each rs As RingSet In s.RingSets
			For Each pair As KeyValuePair(Of UUBase.Common.Core.Explosive, Double) In rs.MassByExplosive
				If Not dictionary.ContainsKey(pair.Key) Then
					dictionary.Add(pair.Key, pair.Value)
				Else
					dictionary(pair.Key) += pair.Value
				End If
			Next
		Next
		Return dictionary
	End Function

	''' <summary>
	''' Measure sums return NaN, not -1, when the scenario or its ring sets are missing.
	''' </summary>
	<Extension()>
	Public Function CalculateMassOfExplosives(s As Scenario) As Double
		If s Is Nothing OrElse s.RingSets Is Nothing Then Return Double.NaN
		Return s.RingSets.Sum(Function(rs) rs.MassOfExplosives)
	End Function

	<Extension()>
	Public Function CalculateTotalChargeLength(s As Scenario) As Double
		If s Is Nothing OrElse s.RingSets Is Nothing Then Return Double.NaN
		Return s.RingSets.Sum(Function(rs) rs.TotalChargeLength)
	End Function

	<Extension()>
	Public Function CalculateLengthDrilled(s As Scenario) As Double
		If s Is Nothing OrElse s.RingSets Is Nothing Then Return Double.NaN
		Return s.RingSets.Sum(Function(rs) rs.LengthDrilled)
	End Function

	<Extension()>
	Public Function CalculateStemmingVolume(s As Scenario) As Double
		If s Is Nothing OrElse s.RingSets Is Nothing Then Return Double.NaN
		Return s.RingSets.Sum(Function(rs) rs.StemmingVolume)
	End Function

	''' <summary>
	''' Broken volumes are summed over blasts rather than ring sets.
	''' </summary>
	<Extension()>
	Public Function CalculateOreVolumeBroken(s As Scenario) As Double
		If s Is Nothing OrElse s.Blasts Is Nothing Then Return Double.NaN
		Return s.Blasts.Sum(Function(b) b.OreVolumeBroken)
	End Function

	<Extension()>
	Public Function CalculateHostRockVolumeBroken(s As Scenario) As Double
		If s Is Nothing OrElse s.Blasts Is Nothing Then Return Double.NaN
		Return s.Blasts.Sum(Function(b) b.HostRockVolumeBroken)
	End Function

	<Extension()>
	Public Function CalculateTotalVolumeBroken(s As Scenario) As Double
		If s Is Nothing OrElse s.Blasts Is Nothing Then Return Double.NaN
		Return s.Blasts.Sum(Function(b) b.TotalVolumeBroken)
	End Function

	''' <summary>
	''' Tonnage is volume times density; a broken ore volume of 100 at density 2.7 gives 270.
	''' </summary>
	<Extension()>
	Public Function CalculateOreTonnage(s As Scenario) As Double
		If s Is Nothing OrElse s.Project Is Nothing OrElse s.Project.Ore Is Nothing Then Return Double.NaN
		Return s.CalculateOreVolumeBroken * s.Project.Ore.Density
	End Function

	<Extension()>
	Public Function CalculateHostRockTonnage(s As Scenario) As Double
		If s Is Nothing OrElse s.Project Is Nothing OrElse s.Project.HostRock Is Nothing Then Return Double.NaN
		Return s.CalculateHostRockVolumeBroken * s.Project.HostRock.Density
	End Function

	''' <summary>
	''' Needs both ore and host rock; if either is missing the result is NaN, even when the other
	''' could be computed.
	''' </summary>
	<Extension()>
	Public Function CalculateTotalTonnage(s As Scenario) As Double
		If s Is Nothing OrElse s.Project Is Nothing OrElse s.Project.HostRock Is Nothing OrElse s.Project.Ore Is Nothing Then Return Double.NaN
		Return s.CalculateOreVolumeBroken * s.Project.Ore.Density + s.CalculateHostRockVolumeBroken * s.Project.HostRock.Density
	End Function
End Module
