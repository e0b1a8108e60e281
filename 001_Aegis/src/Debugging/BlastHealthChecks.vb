' Extends Scenario with a check that scans one blast's charges for priming points whose prime time
' is below zero. It returns an OperationResult that passes unless such a point is found, and each
' one found adds its own line to the description. A null blast or scenario fails at once, and the
' scenario is only tested for null.
Imports System.Runtime.CompilerServices
Imports System.Text
Imports UUBase.Common
Imports UUBase.Common.Core

Namespace Debugging
Public Module BlastHealthChecks

	'------------------------------------------------------------------------------------
	''' <summary>
	''' Checks for priming points in the blast that have a negative prime time.
	''' </summary>
	''' <param name="scenario">The scenario object.</param>
	''' <param name="blast">The blast.</param>
	''' <returns>An OperationResult.</returns>
	<Extension()>
	Public Function CheckForInvalidDelays([scenario] As Scenario, blast As Blast) As OperationResult

		' Starts as a pass; a negative time sets it to fail, but the loop keeps going so that
		' every offending point is listed.
		Dim result As OperationResult = New OperationResult("InvalidDelays") With {.Pass = True}

		If blast Is Nothing Then
			result.Pass = False
			result.Description = "Nothing was supplied to the check."
			Return result
		End If

		If [scenario] Is Nothing Then
			result.Pass = False
			result.Description = "No active scenario."
			Return result
		End If

		Dim sb As New StringBuilder()
		sb.AppendLine()

		For Each charge As Charge In blast.Charges
			' Charges whose BlastId differs from the blast's index are skipped, as are charges
			' with no priming points.
			If charge IsNot Nothing AndAlso charge.BlastId = blast.Index AndAlso charge.primingPoints IsNot Nothing Then

				' Position is 1-based within the hole, so the third charge gives 3; a charge with
				' no hole gives -1 and an empty hole id.
				Dim chargeIndex As Integer = If(charge.Hole IsNot Nothing, charge.Hole.Charges.IndexOf(charge) + 1, -1)
				Dim holeId As String = If(charge.Hole IsNot Nothing, charge.Hole.Id, String.Empty)
				Dim typeName As String = If(charge.Hole IsNot Nothing AndAlso charge.Hole.IsSlotHole, "Slot", String.Empty)

				For Each pp As PrimingPoint In charge.primingPoints

					Dim time As Double

					If pp IsNot Nothing Then
						time = pp.PrimeTime
						If time < 0.0 Then
							' For example, the second of four points at -5 gives "Primer Point 2
							' (4) ...". The type text is empty unless the hole is a slot hole.
							sb.AppendLine(String.Format("Primer Point {0} ({1}) in Cartridge {2} in Hole {3}: has a negative prime time of {4}ms in {5} delayed",
														  charge.primingPoints.IndexOf(pp) + 1,
														  charge.primingPoints.Count,
														  chargeIndex,
														  holeId,
														  time,
														  typeName))


							result.Pass = False

						End If
					End If

				Next

			End If
		Next
		' With no offenders the description holds only the leading blank line.
		result.Description = sb.ToString()

		Return result

	End Function

End Module
End Namespace
