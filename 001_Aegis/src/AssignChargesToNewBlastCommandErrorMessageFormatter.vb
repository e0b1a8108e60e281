' Turns an undoable-command error code into a localized message for assigning charges to a new
' blast. Callers can read ErrorCodeType to see which enum it understands and then pass a code to
' GetErrorString.
Imports UUBase
Imports UUBase.Commands
Imports UUBase.Common.Math.Units
Public Class AssignChargesToNewBlastCommandErrorMessageFormatter
Implements IErrorCodeMessageFormatter
	Public Function GetErrorString(errorCode As [Enum]) As String Implements IErrorCodeMessageFormatter.GetErrorString
		' This default is kept when the code is not defined in ErrorCodes, or when it is defined
		' but has no case below.
		Dim result = My.Resources.UI_Strings.str_An_unknown_error_has_occurred
		Dim theCode = CType(Convert.ToInt32(errorCode), AbstractUndoableCommand.ErrorCodes)
		' The check uses the original errorCode, not the converted value. It decides whether any
		' specific message can be chosen.
		If [Enum].IsDefined(Me.ErrorCodeType, errorCode) Then
			Select Case theCode
				' Both selection-related codes give the same no-selected-charges message.
				Case AbstractUndoableCommand.ErrorCodes.NoSelectionForPredicateExecution
					result = My.Resources.UI_Strings.str_No_selected_charges_found
				Case AbstractUndoableCommand.ErrorCodes.NoSelectionExistsInParent
					result = My.Resources.UI_Strings.str_No_selected_charges_found

				Case AbstractUndoableCommand.ErrorCodes.NoScenarioSelectedForGroupingCommand
					result = My.Resources.UI_Strings.str_CannotPreformTheOperationBecauseThereIsNoScenarioSelected
				Case AbstractUndoableCommand.ErrorCodes.FailureToCreateNewBlast
					result = My.Resources.UI_Strings.str_CannotPreformTheOperationBecauseWeWereUnableToCreateANewBlast
				Case AbstractUndoableCommand.ErrorCodes.BlastAlreadyAddedToScenario
					result = My.Resources.UI_Strings.str_CannotPreformTheOperationBecauseTheBlastIsAlreadyAddedToTheScenario

				Case Else
			End Select
		End If
		Return result
	End Function

	''' <summary>
	''' This is the enum type that GetErrorString checks incoming codes against.
	''' </summary>
	Public ReadOnly Property ErrorCodeType As Type Implements IErrorCodeMessageFormatter.ErrorCodeType
		Get
			Return GetType(AbstractUndoableCommand.ErrorCodes)
		End Get
	End Property
End Class
