Imports UUBase
Imports UUBase.Commands

''' <summary>
''' Only MISSING_SCENARIO_SETTING has a specific message. Every other defined or undefined code
''' gives the unknown-error text.
''' </summary>
Public Class GenericCommandErrorMessageFormatter
    Implements IErrorCodeMessageFormatter

    ''' <summary>
    ''' Names the enum this formatter handles; GetErrorString also passes it to Enum.IsDefined, so
    ''' both refer to the same type.
    ''' </summary>
    Public ReadOnly Property ErrorCodeType As Type Implements IErrorCodeMessageFormatter.ErrorCodeType
        Get
            Return GetType(AbstractUndoableCommand.ErrorCodes)
        End Get
    End Property

    Public Function GetErrorString(errorCode As [Enum]) As String Implements IErrorCodeMessageFormatter.GetErrorString
        ' Enum.IsDefined returns false for values with no named member, such as an integer cast to
        ' ErrorCodes outside its list, while an argument of another enum type makes it throw
        ' instead.
        If Not [Enum].IsDefined(ErrorCodeType, errorCode) Then
            Return My.Resources.UI_Strings.str_An_unknown_error_has_occurred
        End If

        ' Reached only by named members of ErrorCodes.
        Select Case CType(errorCode, AbstractUndoableCommand.ErrorCodes)
            Case AbstractUndoableCommand.ErrorCodes.MISSING_SCENARIO_SETTING
                Return My.Resources.UI_Strings.str_CannotPreformTheOperationBecauseThereIsNoScenarioSelected
            Case Else
                Return My.Resources.UI_Strings.str_An_unknown_error_has_occurred
        End Select
    End Function
End Class
