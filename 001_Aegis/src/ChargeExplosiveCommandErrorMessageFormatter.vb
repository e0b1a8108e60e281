' Turns an AbstractUndoableCommand.ErrorCodes value from a failed explosive update into a
' localized message from My.Resources.UI_Strings. Five codes each map to their own resource. Any
' other value, defined or not, yields the generic unknown-error text.
Imports UUBase
Imports UUBase.Commands

Public Class ChargeExplosiveCommandErrorMessageFormatter
    Implements IErrorCodeMessageFormatter

    Private ReadOnly isPlural As Boolean

    Public ReadOnly Property ErrorCodeType As Type Implements IErrorCodeMessageFormatter.ErrorCodeType
        Get
            Return GetType(AbstractUndoableCommand.ErrorCodes)
        End Get
    End Property

    Public Function GetErrorString(errorCode As [Enum]) As String Implements IErrorCodeMessageFormatter.GetErrorString
        ' Values with no named ErrorCodes member get the generic message, while an enum of another
        ' type makes Enum.IsDefined throw ArgumentException.
        If Not [Enum].IsDefined(ErrorCodeType, errorCode) Then
            Return My.Resources.UI_Strings.str_An_unknown_error_has_occurred
        End If
        ' The cast only runs after IsDefined has confirmed that the value is a member of
        ' ErrorCodes.
        Dim code As AbstractUndoableCommand.ErrorCodes = CType(errorCode, AbstractUndoableCommand.ErrorCodes)
        Select Case code
            Case AbstractUndoableCommand.ErrorCodes.BACK_BREAK_LOWER_THAN_DRILLED
                Return My.Resources.UI_Strings.str_Cannot_update_the_explosive_because
            Case AbstractUndoableCommand.ErrorCodes.NO_HOLES_FOUND
                Return My.Resources.UI_Strings.str_Cannot_update_the_explosive_because3
            Case AbstractUndoableCommand.ErrorCodes.ITEM_NOT_IN_RING
                Return My.Resources.UI_Strings.str_Cannot_update_the_explosive_because4
            Case AbstractUndoableCommand.ErrorCodes.BLAST_ALREADY_LOADED
                Return My.Resources.UI_Strings.str_Cannot_update_the_explosive_because1
            Case AbstractUndoableCommand.ErrorCodes.HOLES_ARE_READY_TO_DRILL
                Return My.Resources.UI_Strings.str_Cannot_update_the_explosive_because2
        End Select
        ' Reached for defined codes without a case, such as CHARGES_OVERLAP.
        Return My.Resources.UI_Strings.str_An_unknown_error_has_occurred
    End Function

    Public Sub New(isPlural As Boolean)
        Me.isPlural = isPlural
    End Sub
End Class
