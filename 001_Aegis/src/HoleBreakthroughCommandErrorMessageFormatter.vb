''' <summary>
''' Gives user messages for failures of a hole breakthrough update, using the shared
''' AbstractUndoableCommand.ErrorCodes enum rather than a command-specific one. Only
''' HoleNotInProject and CouldNotFindHole get their own resource strings, and every other code gets
''' the generic unknown-error string.
''' </summary>
Public Class HoleBreakthroughCommandErrorMessageFormatter
    Implements UUBase.Commands.IErrorCodeMessageFormatter

    Public ReadOnly Property ErrorCodeType() As Type Implements UUBase.Commands.IErrorCodeMessageFormatter.ErrorCodeType
        Get
            Return GetType(UUBase.AbstractUndoableCommand.ErrorCodes)
        End Get
    End Property

    Public Function GetErrorString(ByVal errorCode As [Enum]) As String Implements UUBase.Commands.IErrorCodeMessageFormatter.GetErrorString
        ' ErrorCodes is also the ErrorCodeType of the delay and delay-number formatters, so most
        ' of its members pass this check here and then fall to Case Else.
        If System.Enum.IsDefined(Me.ErrorCodeType, errorCode) Then
            Dim my_error_code = CType(errorCode, UUBase.AbstractUndoableCommand.ErrorCodes)
            Select Case my_error_code
                Case UUBase.AbstractUndoableCommand.ErrorCodes.HoleNotInProject
                    Return My.Resources.UI_Strings.str_Cannot_update_the_hole_breakthrough
                Case UUBase.AbstractUndoableCommand.ErrorCodes.CouldNotFindHole
                    Return My.Resources.UI_Strings.str_Cannot_update_the_hole_breakthrough1
                Case Else
                    Return My.Resources.UI_Strings.str_An_unknown_error_has_occurred_while2
            End Select
        Else
            Return My.Resources.UI_Strings.str_An_unknown_error_has_occurred_while2
        End If
    End Function
End Class
