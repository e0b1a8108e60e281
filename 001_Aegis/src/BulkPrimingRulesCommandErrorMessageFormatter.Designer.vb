Imports UUBase.Commands
Imports Aegis.Commands.RingEntityList
Public Class BulkPrimingRulesCommandErrorMessageFormatter
    Implements IErrorCodeMessageFormatter

    Public ReadOnly Property ErrorCodeType As Type Implements IErrorCodeMessageFormatter.ErrorCodeType
        Get
            Return GetType(UpdateSelectedRingsWithPrimingRulesCommand.Errors)
        End Get
    End Property

    Public Function GetErrorString(errorCode As [Enum]) As String Implements IErrorCodeMessageFormatter.GetErrorString
        Dim message As String
        If [Enum].IsDefined(ErrorCodeType, errorCode) Then

            Select Case CType(errorCode, UpdateSelectedRingsWithPrimingRulesCommand.Errors)
                Case UpdateSelectedRingsWithPrimingRulesCommand.Errors.NoRingset
                    message = My.Resources.UI_Strings.str_Cannot_update_the_priming_points

                Case UpdateSelectedRingsWithPrimingRulesCommand.Errors.NoRingsSelected
                    message = My.Resources.UI_Strings.str_Cannot_update_the_priming_points_of

                Case UpdateSelectedRingsWithPrimingRulesCommand.Errors.ViolateBlastPrimingPoints
                    message = My.Resources.UI_Strings.str_Invalidation_No_Priming_InBlast

                Case Else
                    message = My.Resources.UI_Strings.str_Unknown_error_has_occurred_while
            End Select

        Else
            message = My.Resources.UI_Strings.str_An_unknown_error_has_occurred_while20
        End If
        Return message
    End Function
End Class
