Imports UUBase.Commands
Imports Aegis.Commands.Slots

Public Class SlotRotationCommandErrorMessageFormatter
    Implements IErrorCodeMessageFormatter

    Public ReadOnly Property ErrorCodeType As Type Implements IErrorCodeMessageFormatter.ErrorCodeType
        Get
            Return GetType(UpdateSlotRotationCommand.Errors)
        End Get
    End Property

    Public Function GetErrorString(errorCode As [Enum]) As String Implements IErrorCodeMessageFormatter.GetErrorString
        Dim message As String
        If [Enum].IsDefined(ErrorCodeType, errorCode) Then

            Select Case CType(errorCode, UpdateSlotRotationCommand.Errors)

                Case UpdateSlotRotationCommand.Errors.InBlast
                    message = My.Resources.UI_Strings.str_Cannot_update_the_slot_because_it_is2

                Case UpdateSlotRotationCommand.Errors.NoRing
                    message = My.Resources.UI_Strings.str_Cannot_update_the_slot_because_there2

                Case UpdateSlotRotationCommand.Errors.NoSlot
                    message = My.Resources.UI_Strings.str_Cannot_update_the_slot_because_there3

                Case UpdateSlotRotationCommand.Errors.SlotNotAPartOfRing
                    message = My.Resources.UI_Strings.str_Cannot_update_the_slot_because_it_is3

                Case UpdateSlotRotationCommand.Errors.DrillingException
                    message = My.Resources.UI_Strings.str_The_drilling_algorithm_cannot_find

                Case Else
                    message = My.Resources.UI_Strings.str_An_unknown_error_occurred
            End Select
        Else
            message = My.Resources.UI_Strings.str_An_unknown_error_has_occurred_while19
        End If
        Return message
    End Function
End Class
