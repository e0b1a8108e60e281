Imports UUBase.Commands
Imports Aegis.Commands.Slots

Public Class SlotHorizontalPivotOffsetCommandErrorMessageFormatter
    Implements IErrorCodeMessageFormatter

    Public ReadOnly Property ErrorCodeType As Type Implements IErrorCodeMessageFormatter.ErrorCodeType
        Get
            Return GetType(UpdateSlotHorizontalPivotOffseCommand.Errors)
        End Get
    End Property

    Public Function GetErrorString(errorCode As [Enum]) As String Implements IErrorCodeMessageFormatter.GetErrorString
        Dim message As String
        If [Enum].IsDefined(ErrorCodeType, errorCode) Then

            Select Case CType(errorCode, UpdateSlotHorizontalPivotOffseCommand.Errors)

                Case UpdateSlotHorizontalPivotOffseCommand.Errors.NoRing
                    message = My.Resources.UI_Strings.str_Cannot_Update_the_slot_because_there

                Case UpdateSlotHorizontalPivotOffseCommand.Errors.InBlast
                    message = My.Resources.UI_Strings.str_Cannot_Update_the_slot_because_it_is

                Case UpdateSlotHorizontalPivotOffseCommand.Errors.NoSlot
                    message = My.Resources.UI_Strings.str_Cannot_Update_the_slot_because_there1

                Case UpdateSlotHorizontalPivotOffseCommand.Errors.SlotNotAPartOfRing
                    message = My.Resources.UI_Strings.str_Cannot_Update_the_slot_because_it_is1

                Case Else
                    message = String.Empty
            End Select
        Else
            message = My.Resources.UI_Strings.str_An_unknown_error_has_occurred_while21
        End If

        Return message
    End Function
End Class
