' Extends SlotPattern with a check for loaded holes whose sequence is zero or negative. A null
' pattern or a null Holes collection fails at once. Otherwise each offender adds a line between
' blank lines, and the result passes only if none is found.
Imports System.Runtime.CompilerServices
Imports System.Text
Imports UUBase.Common
Imports UUBase.Common.Core

Namespace Debugging
Public Module SlotPatternHealthChecks

	'------------------------------------------------------------------------------------
	''' <summary>
	''' Checks for loaded holes whose sequence is 0 or less, which would indicate an invalid sequence.
	''' </summary>
	''' <param name="pattern">The slot pattern to check.</param>
	''' <returns>An OperationResult.</returns>
	<Extension()>
	Public Function CheckForInvalidHoleSequences(pattern As SlotPattern) As OperationResult

		Dim result As OperationResult = New OperationResult("PatternHoles") With {.Pass = True}

		If pattern Is Nothing Then
			result.Pass = False
			result.Description = "Nothing was supplied to the check."
			Return result
		End If

		' Only a null collection fails here; an empty collection reaches the loop and passes.
		If pattern.Holes Is Nothing Then
			result.Description = "This pattern does not have any loaded holes."
			result.Pass = False
			Return result
		End If

		Dim sb As New StringBuilder()
		sb.AppendLine()
		For Each h As SlotPatternHole In pattern.Holes
			' An unloaded hole is never flagged. A loaded hole with sequence 0 fails, and one with
			' sequence 1 passes.
			If h IsNot Nothing AndAlso h.Sequence <= 0 Then
				If h.Loaded Then
					sb.AppendLine(String.Format("Hole with ID {0} has a sequence of {1}", h.ID, h.Sequence))
					result.Pass = False
				End If
			End If
		Next
		sb.AppendLine()
		result.Description = sb.ToString()

		Return result

	End Function

End Module
End Namespace
