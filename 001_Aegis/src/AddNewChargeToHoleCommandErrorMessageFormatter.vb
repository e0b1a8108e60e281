' Maps an AbstractUndoableCommand.ErrorCodes value from a failed attempt to add a charge to a hole
' to a localized message from My.Resources.UI_Strings. ErrorCodeType names the enum this formatter
' accepts, and GetErrorString checks each value against that type before choosing a message. The
' class holds no state, so one instance can serve any number of calls.
Imports UUBase
Imports UUBase.Commands

Public Class AddNewChargeToHoleCommandErrorMessageFormatter
    Implements IErrorCodeMessageFormatter

    ''' <summary>
    ''' Names the enum whose values GetErrorString understands; the IsDefined check below uses the
    ''' same type.
    ''' </summary>
    Public ReadOnly Property ErrorCodeType As Type Implements IErrorCodeMessageFormatter.ErrorCodeType
        Get
            Return GetType(AbstractUndoableCommand.ErrorCodes)
        End Get
    End Property

    Public Function GetErrorString(errorCode As [Enum]) As String Implements IErrorCodeMessageFormatter.GetErrorString
        ' A numeric value with no named member of ErrorCodes gets the generic unknown-error text.
        ' The argument must be an ErrorCodes value: an enum of another type makes Enum.IsDefined
        ' throw ArgumentException instead of returning False, and Nothing makes it throw
        ' ArgumentNullException.
        If Not [Enum].IsDefined(ErrorCodeType, errorCode) Then
            Return My.Resources.UI_Strings.str_An_unknown_error_has_occurred
        End If

        Select Case CType(errorCode, AbstractUndoableCommand.ErrorCodes)
            Case AbstractUndoableCommand.ErrorCodes.NO_EXPLOSIVE_FOR_LOADING
                Return My.Resources.UI_Strings.str_CannotAddChargeToTheSelectedHoleBecauseThereIsNoExplosiveDefinedForTheLoadingParametersOfTheSelectedRing
            Case AbstractUndoableCommand.ErrorCodes.CHARGES_OVERLAP
                Return My.Resources.UI_Strings.str_CannotAddAChargeToTheHoleAtTheSelectedLocationBecauseItWouldOverlapWithAnotherChargeAlreadyInTheHole
            Case AbstractUndoableCommand.ErrorCodes.ITEM_MISSING_LOCATION
                Return My.Resources.UI_Strings.str_NoLocationDefinedToAddTheChargeToTheHole
            Case AbstractUndoableCommand.ErrorCodes.INVALID_LENGTH
                Return My.Resources.UI_Strings.str_CannotAddChargeToTheSelectedLocationBecauseTheResultingChargeIsSmallerThanTheMinimumChargeLength
            ' These codes are listed explicitly but give the same generic text that any defined
            ' code without a case gets from the final return.
            Case AbstractUndoableCommand.ErrorCodes.CAN_NOT_TRIM_TEMP_OR_SUBHOLE_FOUND_CHARGES,
                 AbstractUndoableCommand.ErrorCodes.INVALID_STOPE_CUT_CHARGE_ALREADY_EXISTS,
                 AbstractUndoableCommand.ErrorCodes.STOPE_HOLE_START_MIRG,
                 AbstractUndoableCommand.ErrorCodes.ENTITY_NOT_IN_PARENT,
                 AbstractUndoableCommand.ErrorCodes.ITEM_NO_LOC_DETAILS
                Return My.Resources.UI_Strings.str_An_unknown_error_has_occurred
            Case AbstractUndoableCommand.ErrorCodes.NO_HOLE_SELECTED
                Return My.Resources.UI_Strings.str_ChargeCannotBeAddedNoHoleIsSelected
            ' The hole and subhole ring-membership codes share one message.
            Case AbstractUndoableCommand.ErrorCodes.ITEM_NOT_IN_RING,
                 AbstractUndoableCommand.ErrorCodes.ITEM_NOT_IN_RING_SUBHOLE
                Return My.Resources.UI_Strings.str_CannotAddChargeToTheSelectedHoleBecauseTheHoleIsNotAPartOfARing
            Case AbstractUndoableCommand.ErrorCodes.ITEM_NOT_IN_STOPE_CUT_SUBHOLE
                Return My.Resources.UI_Strings.str_CannotAddChargeToTheSelectedHoleBecauseTheHoleIsNotAPartOfAStope
            Case AbstractUndoableCommand.ErrorCodes.NO_LOADING_FOUND_PRIMING_CONDITIONS
                Return My.Resources.UI_Strings.str_CannotAddChargeToTheSelectedHoleBecauseThereAreNoLoadingParametersSetForTheSelectedRing
            Case AbstractUndoableCommand.ErrorCodes.NO_LOADING_FOUND_NO_PRIMING_CONDITIONS
                Return My.Resources.UI_Strings.str_CannotAddChargeToTheSelectedHoleBecauseThereAreNoPrimingParametersSetForTheSelectedRing
        End Select
        ' Reached by any defined code not named above, for example HOLES_ARE_READY_TO_DRILL.
        Return My.Resources.UI_Strings.str_An_unknown_error_has_occurred
    End Function
End Class
