' Maps error codes from UpdateHoleToeOffsetCommand to localized UI resource strings through the
' IErrorCodeMessageFormatter contract. ErrorCodeType names the enum this formatter handles, and
' GetErrorString checks each incoming code against that same type before translating it.
Imports UUBase.Commands
Imports Aegis.Commands.Holes
Public Class HoleToeOffsetCommandErrorMessageFormatter
    Implements IErrorCodeMessageFormatter

    Public ReadOnly Property ErrorCodeType As Type Implements IErrorCodeMessageFormatter.ErrorCodeType
        Get
            Return GetType(UpdateHoleToeOffsetCommand.Errors)
        End Get
    End Property

    Public Function GetErrorString(errorCode As [Enum]) As String Implements IErrorCodeMessageFormatter.GetErrorString
        Dim message As String
        ' Values that match no member, such as an integer cast to the enum, skip the Select and
        ' get the generic unknown-error text; a code of a different enum type makes IsDefined
        ' throw ArgumentException.
        If [Enum].IsDefined(ErrorCodeType, errorCode) Then
            Select Case CType(errorCode, UpdateHoleToeOffsetCommand.Errors)
                Case UpdateHoleToeOffsetCommand.Errors.NoHole
                    message = My.Resources.UI_Strings.str_Cannot_update_the_hole_toe_offset2

                Case UpdateHoleToeOffsetCommand.Errors.NoRing
                    message = My.Resources.UI_Strings.str_Cannot_update_the_hole_toe_offset3

                Case UpdateHoleToeOffsetCommand.Errors.NoRingSet
                    message = My.Resources.UI_Strings.str_Cannot_update_the_hole_toe_offset

                Case UpdateHoleToeOffsetCommand.Errors.NoPlane
                    message = My.Resources.UI_Strings.str_Cannot_update_the_hole_toe_offset1

                Case Else
                    message = String.Empty
            End Select
        Else
            message = My.Resources.UI_Strings.str_An_unknown_error_has_occurred_while12
        End If

        Return message
    End Function
End Class
