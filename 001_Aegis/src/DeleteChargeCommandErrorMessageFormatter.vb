' Maps an AbstractUndoableCommand.ErrorCodes value from a failed charge deletion to a localized
' message from My.Resources.UI_Strings. Six codes have a dedicated resource. Undefined values and
' every other defined code return the generic unknown-error text. The constructor stores the
' plural flag with the instance.
Imports UUBase
Imports UUBase.Commands

Public Class DeleteChargeCommandErrorMessageFormatter
    Implements IErrorCodeMessageFormatter

    Private ReadOnly isPlural As Boolean

    Public ReadOnly Property ErrorCodeType As Type Implements IErrorCodeMessageFormatter.ErrorCodeType
        Get
            Return GetType(AbstractUndoableCommand.ErrorCodes)
        End Get
    End Property

    Public Function GetErrorString(errorCode As [Enum]) As String Implements IErrorCodeMessageFormatter.GetErrorString
        ' An enum of a type other than ErrorCodes makes Enum.IsDefined throw ArgumentException
        ' rather than return False.
        If Not [Enum].IsDefined(ErrorCodeType, errorCode) Then
            Return My.Resources.UI_Strings.str_An_unknown_error_has_occurred
        End If
        Dim errorcode2 As AbstractUndoableCommand.ErrorCodes = CType(errorCode, AbstractUndoableCommand.ErrorCodes)
        Select Case errorcode2
            Case AbstractUndoableCommand.ErrorCodes.HOLES_ARE_READY_TO_DRILL
                Return My.Resources.UI_Strings.str_Cannot_delete_the_charge_because_the2
            Case AbstractUndoableCommand.ErrorCodes.DESIGN_NOT_SELECTED
                Return My.Resources.UI_Strings.str_Cannot_delete_the_charge_because_the1
            Case AbstractUndoableCommand.ErrorCodes.BACK_BREAK_LOWER_THAN_DRILLED
                Return My.Resources.UI_Strings.str_Cannot_delete_the_charge_because_the
            Case AbstractUndoableCommand.ErrorCodes.NO_HOLE_SELECTED
                Return My.Resources.UI_Strings.str_Cannot_delete_the_charge_because_hole
            Case AbstractUndoableCommand.ErrorCodes.ITEM_NOT_IN_RING
                Return My.Resources.UI_Strings.str_Cannot_delete_the_charge_because_ring
            Case AbstractUndoableCommand.ErrorCodes.NO_HOLES_FOUND
                Return My.Resources.UI_Strings.str_Cannot_delete_the_charge_because_no
        End Select

        ' Defined but unhandled codes, such as CHARGES_OVERLAP, get the same generic text as
        ' undefined ones.
        Return My.Resources.UI_Strings.str_An_unknown_error_has_occurred
    End Function

    Public Sub New(isPlural As Boolean)
        Me.isPlural = isPlural
    End Sub
End Class
