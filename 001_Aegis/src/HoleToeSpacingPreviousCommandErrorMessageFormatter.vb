' Maps error codes from UpdateHoleToeSpacingPreviousCommand to localized UI resource strings
' through the IErrorCodeMessageFormatter contract. ErrorCodeType reports the enum type this
' formatter accepts, and GetErrorString validates each code against it before selecting a message.
' Most messages are the same resources used by the next-spacing formatter.
Imports UUBase.Commands
Imports Aegis.Commands.Holes
Public Class HoleToeSpacingPreviousCommandErrorMessageFormatter
    Implements IErrorCodeMessageFormatter

    Public ReadOnly Property ErrorCodeType As Type Implements IErrorCodeMessageFormatter.ErrorCodeType
        Get
            Return GetType(UpdateHoleToeSpacingPreviousCommand.Errors)
        End Get
    End Property

    Public Function GetErrorString(errorCode As [Enum]) As String Implements IErrorCodeMessageFormatter.GetErrorString
        Dim message As String
        ' Codes that are not named members, such as an integer cast to the enum, bypass the Select
        ' and get the unknown-error text; an enum of another type makes IsDefined throw
        ' ArgumentException.
        If [Enum].IsDefined(ErrorCodeType, errorCode) Then
            Select Case CType(errorCode, UpdateHoleToeSpacingPreviousCommand.Errors)
                Case UpdateHoleToeSpacingPreviousCommand.Errors.NoHole
                    message = My.Resources.UI_Strings.str_Cannot_update_the_hole_toe_spacing4

                Case UpdateHoleToeSpacingPreviousCommand.Errors.NoRing
                    message = My.Resources.UI_Strings.str_Cannot_update_the_hole_toe_spacing5

                Case UpdateHoleToeSpacingPreviousCommand.Errors.NoRingSet
                    message = My.Resources.UI_Strings.str_Cannot_update_the_hole_toe_spacing2

                Case UpdateHoleToeSpacingPreviousCommand.Errors.NoPlane
                    message = My.Resources.UI_Strings.str_Cannot_update_the_hole_toe_spacing6

                Case UpdateHoleToeSpacingPreviousCommand.Errors.NoPivotRegion
                    message = My.Resources.UI_Strings.str_Cannot_update_the_hole_toe_spacing

                ' This is the only case whose resource differs from the next-spacing formatter,
                ' which maps NoNextHole to spacing1 instead of spacing7.
                Case UpdateHoleToeSpacingPreviousCommand.Errors.NoNextHole
                    message = My.Resources.UI_Strings.str_Cannot_update_the_hole_toe_spacing7

                Case UpdateHoleToeSpacingPreviousCommand.Errors.NoRingGenerator
                    message = My.Resources.UI_Strings.str_Cannot_update_the_hole_toe_spacing3

                Case Else
                    message = String.Empty
            End Select
        Else
            ' Same unknown-error resource as the next-spacing formatter (while9), not the while12
            ' text the toe-offset formatter returns.
            message = My.Resources.UI_Strings.str_An_unknown_error_has_occurred_while9
        End If

        Return message
    End Function
End Class
