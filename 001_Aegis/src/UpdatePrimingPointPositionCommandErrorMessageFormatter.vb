' Builds user messages for failures of UpdatePrimingPointPositionCommand. GetErrorString validates
' the code against ErrorCodeType, then maps each failure to a UI_Strings resource. The two
' relative-position range errors share one branch, whose wording depends on
' CommandAppliesToMultiplePrimingPoints, a read-only view of a private flag. Codes with no case
' and undefined values both return the same unknown-error text.
Imports Aegis.Commands.PrimingPoints

Public Class UpdatePrimingPointPositionCommandErrorMessageFormatter
    Implements UUBase.Commands.IErrorCodeMessageFormatter

    ''' <summary>
    ''' This is the backing field of CommandAppliesToMultiplePrimingPoints. It is not ReadOnly, so
    ''' code inside this class may change it, and its Boolean default of False selects the
    ''' single-point wording.
    ''' </summary>
    Private _applies_to_multiple_priming_points As Boolean
    ''' <summary>
    ''' Exposes the flag to callers for reading only. GetErrorString reads it through this property
    ''' rather than through the field.
    ''' </summary>
    Public ReadOnly Property CommandAppliesToMultiplePrimingPoints() As Boolean
        Get
            Return _applies_to_multiple_priming_points
        End Get
    End Property

    Public ReadOnly Property ErrorCodeType() As Type Implements UUBase.Commands.IErrorCodeMessageFormatter.ErrorCodeType
        Get
            Return GetType(UpdatePrimingPointPositionCommand.Errors)
        End Get
    End Property

    Public Function GetErrorString(ByVal errorCode As [Enum]) As String Implements UUBase.Commands.IErrorCodeMessageFormatter.GetErrorString
        If System.Enum.IsDefined(Me.ErrorCodeType, errorCode) Then
            Select Case CType(errorCode, UpdatePrimingPointPositionCommand.Errors)
                ' TooLarge and TooSmall produce the same message, so the text does not tell the
                ' user which bound the relative position broke.
                Case UpdatePrimingPointPositionCommand.Errors.RelativePositionTooLarge, _
                    UpdatePrimingPointPositionCommand.Errors.RelativePositionTooSmall
                    ' When the flag is True, a plural message about several positions is returned,
                    ' and otherwise the message for one position. For example, a
                    ' RelativePositionTooSmall code with the flag left at False returns
                    ' str_Cannot_update_the_position_because_it.
                    If CommandAppliesToMultiplePrimingPoints Then
                        Return My.Resources.UI_Strings.str_Cannot_update_positions_because_it
                    Else
                        Return My.Resources.UI_Strings.str_Cannot_update_the_position_because_it
                    End If
                Case UpdatePrimingPointPositionCommand.Errors.PointsInTheSameCharge
                    Return My.Resources.UI_Strings.str_Cannot_update_the_position_of

                Case UpdatePrimingPointPositionCommand.Errors.NullCharge
                    Return My.Resources.UI_Strings.str_Cannot_update_the_position_because2
                Case UpdatePrimingPointPositionCommand.Errors.NullRing
                    Return My.Resources.UI_Strings.str_Cannot_update_the_position_because3
                Case UpdatePrimingPointPositionCommand.Errors.NullPrimingPoint
                    Return My.Resources.UI_Strings.str_Cannot_update_the_position_because1
                Case UpdatePrimingPointPositionCommand.Errors.HoleNotInRing
                    Return My.Resources.UI_Strings.str_Cannot_update_the_position_because
                Case Else
                    Return My.Resources.UI_Strings.str_An_unknown_error_has_occurred_while17
            End Select
        Else
            Return My.Resources.UI_Strings.str_An_unknown_error_has_occurred_while17
        End If
    End Function
End Class
