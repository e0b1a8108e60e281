' Maps each failure code of DeletePrimingPointsCommand to a message from the UI_Strings resources.
' ErrorCodeType names that enum, and GetErrorString validates against the same property, so the
' accepted type and the cast stay in step. Every branch returns directly. Codes that are not
' defined members, and defined members that have no case of their own, get the same unknown-error
' string.
Imports Aegis.Commands.PrimingPoints

Public Class DeletePrimingPointCommandErrorMessageFormatter
    Implements UUBase.Commands.IErrorCodeMessageFormatter

    Public ReadOnly Property ErrorCodeType() As Type Implements UUBase.Commands.IErrorCodeMessageFormatter.ErrorCodeType
        Get
            Return GetType(DeletePrimingPointsCommand.Errors)
        End Get
    End Property

    Public Function GetErrorString(ByVal errorCode As [Enum]) As String Implements UUBase.Commands.IErrorCodeMessageFormatter.GetErrorString
        ' A value of a different enum type makes Enum.IsDefined throw an ArgumentException instead
        ' of falling through to the unknown-error branch, and a Nothing errorCode makes it throw
        ' as well.
        If System.Enum.IsDefined(Me.ErrorCodeType, errorCode) Then
            Select Case CType(errorCode, DeletePrimingPointsCommand.Errors)
                Case DeletePrimingPointsCommand.Errors.PrimingPointNotInRing
                    Return My.Resources.UI_Strings.str_Cannot_delete_the_priming_point2
                Case DeletePrimingPointsCommand.Errors.ChargeInBlastNeedsAtLeaveOnePrimingPoint
                    Return My.Resources.UI_Strings.str_Error_ChargeInBlastNeedsAtLeaveOnePrimingPoint
                Case DeletePrimingPointsCommand.Errors.InSlot
                    Return My.Resources.UI_Strings.str_Cannot_delete_the_priming_point4
                Case DeletePrimingPointsCommand.Errors.NullCharge
                    Return My.Resources.UI_Strings.str_Cannot_delete_the_priming_point3
                Case DeletePrimingPointsCommand.Errors.NullRing
                    Return My.Resources.UI_Strings.str_Cannot_delete_the_priming_point
                Case DeletePrimingPointsCommand.Errors.NullPrimingPoints
                    Return My.Resources.UI_Strings.str_Cannot_delete_the_priming_point1
                ' No None member is handled here, so any defined member without its own case
                ' returns the unknown-error text rather than an empty string.
                Case Else
                    Return My.Resources.UI_Strings.str_An_unknown_error_has_occurred_while14
            End Select
        Else
            Return My.Resources.UI_Strings.str_An_unknown_error_has_occurred_while14
        End If
    End Function
End Class
