''' <summary>
''' Maps AbstractUndoableCommand.ErrorCodes raised while changing a priming point's delay number to
''' UI_Strings messages. For DetonatorNotDelayNumberCompatible, m_applies_to_multiple_priming_points
''' decides between a wording for several selected priming points and one for a single detonator.
''' All other codes map to fixed strings.
''' </summary>
Public Class UpdatePrimingPointDelayNumberCommandErrorMessageFormatter
    Implements UUBase.Commands.IErrorCodeMessageFormatter

    ''' <summary>
    ''' This flag chooses between the plural and the single wording in GetErrorString. Because it is
    ''' ReadOnly, it can only be given a value where it is declared or in a constructor of this
    ''' class, and otherwise it holds the Boolean default of False.
    ''' </summary>
    Private ReadOnly m_applies_to_multiple_priming_points As Boolean

    Public ReadOnly Property ErrorCodeType() As Type Implements UUBase.Commands.IErrorCodeMessageFormatter.ErrorCodeType
        Get
            Return GetType(UUBase.AbstractUndoableCommand.ErrorCodes)
        End Get
    End Property

    Public Function GetErrorString(ByVal errorCode As [Enum]) As String Implements UUBase.Commands.IErrorCodeMessageFormatter.GetErrorString
        If System.Enum.IsDefined(Me.ErrorCodeType, errorCode) Then
            Select Case CType(errorCode, UUBase.AbstractUndoableCommand.ErrorCodes)
                Case UUBase.AbstractUndoableCommand.ErrorCodes.NewValueInvalid
                    Return My.Resources.UI_Strings.str_Cannot_update_the_delay_number
                Case UUBase.AbstractUndoableCommand.ErrorCodes.DetonatorNotDelayNumberCompatible
                    ' True returns str_One_of_the_selected_priming_points and False returns
                    ' str_The_selected_Detonator_is_not. With the default False, the second is
                    ' returned.
                    If m_applies_to_multiple_priming_points Then
                        Return My.Resources.UI_Strings.str_One_of_the_selected_priming_points
                    Else
                        Return My.Resources.UI_Strings.str_The_selected_Detonator_is_not
                    End If
                ' Unknown is listed explicitly but returns the same string as Case Else and as
                ' undefined codes, so removing this case would not change any output.
                Case UUBase.AbstractUndoableCommand.ErrorCodes.Unknown
                    Return My.Resources.UI_Strings.str_An_unknown_error_has_occurred_while16
                Case UUBase.AbstractUndoableCommand.ErrorCodes.NullProjectContent
                    Return My.Resources.UI_Strings.str_Cannot_update_the_delay_number4
                Case UUBase.AbstractUndoableCommand.ErrorCodes.NullDetonator
                    Return My.Resources.UI_Strings.str_Cannot_update_the_delay_number1
                Case UUBase.AbstractUndoableCommand.ErrorCodes.NullElement
                    Return My.Resources.UI_Strings.str_Cannot_update_the_delay_number3
                Case Else
                    Return My.Resources.UI_Strings.str_An_unknown_error_has_occurred_while16
            End Select
        Else
            Return My.Resources.UI_Strings.str_An_unknown_error_has_occurred_while16
        End If
    End Function
End Class
