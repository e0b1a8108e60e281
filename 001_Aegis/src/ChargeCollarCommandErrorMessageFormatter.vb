Imports UUBase
Imports UUBase.Commands
Imports UUBase.Common.Math.Units
Imports UUBase.Extensions

''' <summary>
''' Maps charge collar update error codes to messages. _multiselect chooses wording for several
''' selected charges over wording for a single charge.
''' </summary>
Public Class ChargeCollarCommandErrorMessageFormatter
    Implements IErrorCodeMessageFormatter

#Region "Private Fields"
    ''' <summary>
    ''' Passed to FormatDecimal as the decimal-place count when the out-of-range value is formatted.
    ''' </summary>
    Private ReadOnly _numberOfDecimals As Integer
    ''' <summary>
    ''' Passed to FormatDecimal next to _numberOfDecimals, as its second decimal-place setting.
    ''' </summary>
    Private ReadOnly _numberOfDecimalsEbs As Integer
    ''' <summary>
    ''' Passed to FormatDecimal as its force-decimal-display flag.
    ''' </summary>
    Private ReadOnly _forceDecimalDisplay As Boolean
    ''' <summary>
    ''' Only the ResultingValueIsNotInAllowedRange message reads this value, embedding it as its {0}
    ''' argument.
    ''' </summary>
    Private ReadOnly _value As Double
    ''' <summary>
    ''' True selects the wording for several selected charges and False the single-charge wording,
    ''' in every case that offers both.
    ''' </summary>
    Private ReadOnly _multiselect As Boolean
#End Region

    ''' <summary>
    ''' Gets the message by converting the code to its integer value, casting it to
    ''' AbstractUndoableCommand.ErrorCodes and, if ErrorCodeType defines it, choosing a resource
    ''' string. Enum.IsDefined throws ArgumentException when errorCode belongs to a different enum
    ''' type, so callers must pass an ErrorCodes value.
    ''' </summary>
    Public Function GetErrorString(ByVal errorCode As [Enum]) As String Implements IErrorCodeMessageFormatter.GetErrorString
        ' Preset so that any code rejected by the IsDefined check still returns the unknown-error
        ' text.
        Dim result = My.Resources.UI_Strings.str_An_unknown_error_has_occurred
        ' The cast runs before the IsDefined check, so theCode is only compared against case
        ' labels once the value is known to be defined.
        Dim theCode = CType(Convert.ToInt32(errorCode), AbstractUndoableCommand.ErrorCodes)
        ' Values not defined in ErrorCodes, and defined codes with no case below, return the
        ' unknown-error text.
        If [Enum].IsDefined(Me.ErrorCodeType, errorCode) Then
            ' Except for StemToColumnLengthRatioHasBeenExceeded and Case Else, each case pairs a
            ' multiselect resource with a single-charge resource through If(_multiselect, …, …).
            Select Case theCode
                Case AbstractUndoableCommand.ErrorCodes.NoSelectionExistsInParent
                    result = If(_multiselect, My.Resources.UI_Strings.str_No_selected_charges_found, My.Resources.UI_Strings.str_Cannot_update_the_charge_collar2)
                Case AbstractUndoableCommand.ErrorCodes.NoSelectablesFoundWithID
                    result = If(_multiselect, My.Resources.UI_Strings.str_One_or_more_of_the_selected_charges_do, My.Resources.UI_Strings.str_Cannot_update_the_charge_collar)
                Case AbstractUndoableCommand.ErrorCodes.ChargeCollarNotValidForNonBottomLoadingCharge
                    result = If(_multiselect, My.Resources.UI_Strings.str_One_or_more_of_the_selected_charges_are1, My.Resources.UI_Strings.str_Cannot_update_the_charge_collar6)
                Case AbstractUndoableCommand.ErrorCodes.MultipleSelectablesFound
                    result = If(_multiselect, My.Resources.UI_Strings.str_One_or_more_of_the_selected_charges_are, My.Resources.UI_Strings.str_Cannot_update_the_charge_collar3)
                Case AbstractUndoableCommand.ErrorCodes.CannotUpdateChargesWhenDeckTypeDoesNotExist
                    result = If(_multiselect, My.Resources.UI_Strings.str_Cannot_update_the_charges_because_the, My.Resources.UI_Strings.str_Cannot_update_the_charge_collar8)
                Case AbstractUndoableCommand.ErrorCodes.ChargeCollarDoesNotExistForDeckType
                    result = If(_multiselect, My.Resources.UI_Strings.str_The_selected_charges_cannot_be1, My.Resources.UI_Strings.str_Cannot_update_the_charge_collar4)
                ' A single charge has no specific message for this code and falls back to the
                ' unknown-error text.
                Case AbstractUndoableCommand.ErrorCodes.StemToColumnLengthRatioHasBeenExceeded
                    result = If(_multiselect, My.Resources.UI_Strings.str_Cannot_update_the_collar_value_on, My.Resources.UI_Strings.str_An_unknown_error_has_occurred)
                Case AbstractUndoableCommand.ErrorCodes.ResultingValueIsNotInAllowedRange
                    Dim converter = New LengthConverter(1)
                    ' _value is formatted through LengthConverter(1) with the configured decimal
                    ' settings.
                    Dim formattedDecimal = _value.FormatDecimal(converter, _numberOfDecimals, _numberOfDecimalsEbs, _forceDecimalDisplay, True, " "c)
                    ' The formatted value is passed as {0} to whichever message _multiselect
                    ' selects, so both resources must be format patterns.
                    result = If(_multiselect, String.Format(My.Resources.UI_Strings.str_The_selected_charges_cannot_be2, formattedDecimal), String.Format(My.Resources.UI_Strings.str_Cannot_update_the_charge_collar7, formattedDecimal))
                ' Negative collars get their own message, separate from the allowed-range case,
                ' and no value is formatted into it.
                Case AbstractUndoableCommand.ErrorCodes.CollarCannotBeNegative
                    result = If(_multiselect, My.Resources.UI_Strings.str_The_selected_charges_cannot_be, My.Resources.UI_Strings.str_Cannot_update_the_charge_collar5)
                Case AbstractUndoableCommand.ErrorCodes.NoSelectablesFound
                    result = If(_multiselect, My.Resources.UI_Strings.str_One_or_more_of_the_selected_charges_do1, My.Resources.UI_Strings.str_Cannot_update_the_charge_collar1)
                Case Else
                    result = My.Resources.UI_Strings.str_An_unknown_error_has_occurred
            End Select
        End If
        ' Never Nothing from this method's own logic: every path assigns a resource string,
        ' including the preset default.
        Return result
    End Function

    ''' <summary>
    ''' GetErrorString passes this same type to Enum.IsDefined, so the defined-code check and the
    ''' cast both refer to AbstractUndoableCommand.ErrorCodes.
    ''' </summary>
    Public ReadOnly Property ErrorCodeType As Type Implements IErrorCodeMessageFormatter.ErrorCodeType
        Get
            Return GetType(AbstractUndoableCommand.ErrorCodes)
        End Get
    End Property
End Class
