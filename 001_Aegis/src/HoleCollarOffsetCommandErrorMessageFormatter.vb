' Converts UpdateHoleCollarOffsetCommand failure codes into UI_Strings messages, with one message
' each for a missing ring, ring set, plane or hole. GetErrorString checks the code against
' ErrorCodeType before casting it, so only values of that enum are mapped.
Imports Aegis.Commands.Holes

Public Class HoleCollarOffsetCommandErrorMessageFormatter
    Implements UUBase.Commands.IErrorCodeMessageFormatter

    Public ReadOnly Property ErrorCodeType() As Type Implements UUBase.Commands.IErrorCodeMessageFormatter.ErrorCodeType
        Get
            Return GetType(UpdateHoleCollarOffsetCommand.Errors)
        End Get
    End Property

    Public Function GetErrorString(ByVal errorCode As [Enum]) As String Implements UUBase.Commands.IErrorCodeMessageFormatter.GetErrorString
        If System.Enum.IsDefined(Me.ErrorCodeType, errorCode) Then
            Select Case CType(errorCode, UpdateHoleCollarOffsetCommand.Errors)
                Case UpdateHoleCollarOffsetCommand.Errors.NoRing
                    Return My.Resources.UI_Strings.str_Cannot_update_the_hole_collar_offset3
                Case UpdateHoleCollarOffsetCommand.Errors.NoRingSet
                    Return My.Resources.UI_Strings.str_Cannot_update_the_hole_collar_offset1
                Case UpdateHoleCollarOffsetCommand.Errors.NoPlane
                    Return My.Resources.UI_Strings.str_Cannot_update_the_hole_collar_offset2
                Case UpdateHoleCollarOffsetCommand.Errors.NoHole
                    Return My.Resources.UI_Strings.str_Cannot_update_the_hole_collar_offset
                Case UpdateHoleCollarOffsetCommand.Errors.None
                    Return String.Empty
                ' None and any other defined member without a case both return an empty string. As
                ' a result, the unknown-error text appears only for values with no matching
                ' member.
                Case Else
                    Return String.Empty
            End Select
        Else
            Return My.Resources.UI_Strings.str_An_unknown_error_has_occurred_while5
        End If
    End Function
End Class
