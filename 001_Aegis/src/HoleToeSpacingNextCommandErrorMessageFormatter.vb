' Maps error codes from UpdateHoleToeSpacingNextCommand to localized UI resource strings through
' the IErrorCodeMessageFormatter contract. ErrorCodeType exposes the enum type this formatter
' handles. GetErrorString uses that type to validate a code before casting it and choosing one
' message per member.
Imports UUBase.Commands
Imports Aegis.Commands.Holes
Public Class HoleToeSpacingNextCommandErrorMessageFormatter
    Implements IErrorCodeMessageFormatter

    Public ReadOnly Property ErrorCodeType As Type Implements IErrorCodeMessageFormatter.ErrorCodeType
        Get
            Return GetType(UpdateHoleToeSpacingNextCommand.Errors)
        End Get
    End Property

    Public Function GetErrorString(errorCode As [Enum]) As String Implements IErrorCodeMessageFormatter.GetErrorString
        Dim message As String
        ' A number outside the enum's members, such as 99 cast to the enum, fails this check and
        ' returns the unknown-error string; passing another enum type makes IsDefined throw
        ' ArgumentException.
        If [Enum].IsDefined(ErrorCodeType, errorCode) Then
            Select Case CType(errorCode, UpdateHoleToeSpacingNextCommand.Errors)
                Case UpdateHoleToeSpacingNextCommand.Errors.NoHole
                    message = My.Resources.UI_Strings.str_Cannot_update_the_hole_toe_spacing4

                Case UpdateHoleToeSpacingNextCommand.Errors.NoRing
                    message = My.Resources.UI_Strings.str_Cannot_update_the_hole_toe_spacing5

                Case UpdateHoleToeSpacingNextCommand.Errors.NoRingSet
                    message = My.Resources.UI_Strings.str_Cannot_update_the_hole_toe_spacing2

                Case UpdateHoleToeSpacingNextCommand.Errors.NoPlane
                    message = My.Resources.UI_Strings.str_Cannot_update_the_hole_toe_spacing6

                Case UpdateHoleToeSpacingNextCommand.Errors.NoPivotRegion
                    message = My.Resources.UI_Strings.str_Cannot_update_the_hole_toe_spacing

                ' Every other case uses the same resource string as the previous-spacing
                ' formatter; only this one differs, using spacing1 where that formatter uses
                ' spacing7.
                Case UpdateHoleToeSpacingNextCommand.Errors.NoNextHole
                    message = My.Resources.UI_Strings.str_Cannot_update_the_hole_toe_spacing1

                Case UpdateHoleToeSpacingNextCommand.Errors.NoRingGenerator
                    message = My.Resources.UI_Strings.str_Cannot_update_the_hole_toe_spacing3

                ' Only a defined member not listed above reaches this branch, and it yields an
                ' empty string rather than the unknown-error text.
                Case Else
                    message = String.Empty
            End Select
        Else
            message = My.Resources.UI_Strings.str_An_unknown_error_has_occurred_while9
        End If

        Return message
    End Function
End Class
