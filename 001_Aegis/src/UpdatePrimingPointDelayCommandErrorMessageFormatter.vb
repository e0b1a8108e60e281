''' <summary>
''' Supplies messages for priming point delay updates from the shared
''' AbstractUndoableCommand.ErrorCodes enum. GetErrorString casts a validated code into the local
''' myErrorCode and gives the null-content, null-detonator and slot failures their own resource
''' strings. Every other code goes to a single unknown-error string.
''' </summary>
Public Class UpdatePrimingPointDelayCommandErrorMessageFormatter
    Implements UUBase.Commands.IErrorCodeMessageFormatter

    Public ReadOnly Property ErrorCodeType() As Type Implements UUBase.Commands.IErrorCodeMessageFormatter.ErrorCodeType
        Get
            Return GetType(UUBase.AbstractUndoableCommand.ErrorCodes)
        End Get
    End Property

    Public Function GetErrorString(ByVal errorCode As [Enum]) As String Implements UUBase.Commands.IErrorCodeMessageFormatter.GetErrorString
        Dim myErrorCode As UUBase.AbstractUndoableCommand.ErrorCodes
        If System.Enum.IsDefined(Me.ErrorCodeType, errorCode) Then
            myErrorCode = CType(errorCode, UUBase.AbstractUndoableCommand.ErrorCodes)
            Select Case myErrorCode
                Case UUBase.AbstractUndoableCommand.ErrorCodes.NullProjectContent
                    Return My.Resources.UI_Strings.str_Cannot_update_the_delay_because_the2
                Case UUBase.AbstractUndoableCommand.ErrorCodes.NullDetonator
                    Return My.Resources.UI_Strings.str_Cannot_update_the_delay_because_the3
                Case UUBase.AbstractUndoableCommand.ErrorCodes.DetonatorNotInSHCSlot
                    Return My.Resources.UI_Strings.str_Cannot_update_the_delay_because_the1
                ' Every ErrorCodes member other than the three above ends here, including codes
                ' that other formatters of the same enum map to specific text.
                Case Else
                    Return My.Resources.UI_Strings.str_An_unknown_error_has_occurred_while13
            End Select
        Else
            Return My.Resources.UI_Strings.str_An_unknown_error_has_occurred_while13
        End If
    End Function
End Class
