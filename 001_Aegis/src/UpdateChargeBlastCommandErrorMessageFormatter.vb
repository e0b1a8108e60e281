' Turns an AbstractUndoableCommand.ErrorCodes value from a failed charge blast update into a
' message. NO_CHARGE_SELECTED and NO_HOLES_FOUND both yield the no-selected-charges text, and
' every other value yields the generic unknown-error text.
Imports UUBase
Imports UUBase.Commands

Public Class UpdateChargeBlastCommandErrorMessageFormatter
    Implements IErrorCodeMessageFormatter

    Public ReadOnly Property ErrorCodeType As Type Implements IErrorCodeMessageFormatter.ErrorCodeType
        Get
            Return GetType(AbstractUndoableCommand.ErrorCodes)
        End Get
    End Property

    Public Function GetErrorString(errorCode As [Enum]) As String Implements IErrorCodeMessageFormatter.GetErrorString
        If Not [Enum].IsDefined(ErrorCodeType, errorCode) Then
            Return My.Resources.UI_Strings.str_An_unknown_error_has_occurred
        End If

        Select Case CType(errorCode, AbstractUndoableCommand.ErrorCodes)
            Case AbstractUndoableCommand.ErrorCodes.NO_CHARGE_SELECTED, AbstractUndoableCommand.ErrorCodes.NO_HOLES_FOUND
                Return My.Resources.UI_Strings.str_No_selected_charges_found
            ' Case Else catches all remaining defined codes, so the function always returns from
            ' inside the Select.
            Case Else
                Return My.Resources.UI_Strings.str_An_unknown_error_has_occurred
        End Select
    End Function
End Class
