' Turns error codes from several hole update commands into user-facing messages. Each class pairs
' one error enum, exposed through ErrorCodeType, with a GetErrorString that does three things: it
' checks the code against that enum, returns a generic unknown-error resource when the code is not
' a named member, and otherwise picks a UI_Strings resource for that member. The diameter and
' length formatters also put a number into their limit messages, formatting a stored read-only
' limit through a LengthConverter and passing it to String.Format. The classes share no state with
' each other, and no call changes an instance's fields.
Option Explicit On
Option Strict On

Imports Aegis.Commands.Holes
Imports Aegis.Commands.Rings
Imports UUBase
Imports UUBase.Commands
Imports UUBase.Common.Math.Units
Imports UUBase.Extensions

''' <summary>
''' Formats errors from UpdateHoleCollarSpacingNextCommand; its unknown-error text and its per-code
''' texts are the same resources the previous-hole formatter below uses, apart from the
''' missing-neighbour message.
''' </summary>
Public Class HoleCollarSpacingNextCommandErrorMessageFormatter
    Implements IErrorCodeMessageFormatter
#Region "Implementation of IErrorCodeMessageFormatter"

    ''' <summary>
    ''' This type plays two roles: GetErrorString validates codes against it, and then casts them to
    ''' it. Changing one without the other would send every code to the unknown-error branch or fail
    ''' the cast.
    ''' </summary>
    Public ReadOnly Property ErrorCodeType As System.Type Implements IErrorCodeMessageFormatter.ErrorCodeType
        Get
            Return GetType(UpdateHoleCollarSpacingNextCommand.Errors)
        End Get
    End Property

    ''' <summary>
    ''' The result is never Nothing. It is either the unknown-error resource, a specific resource,
    ''' or String.Empty for a named member that the Select Case does not list.
    ''' </summary>
    Public Function GetErrorString(errorCode As System.Enum) As String Implements IErrorCodeMessageFormatter.GetErrorString
        Dim error_string As String

        ' Enum.IsDefined throws ArgumentException when errorCode belongs to a different enum type,
        ' so callers must pass a value of ErrorCodeType. A value of the right type with no named
        ' member, such as one cast from an unused integer, returns False and gets the generic
        ' message.
        If Not System.Enum.IsDefined(ErrorCodeType, errorCode) Then
            error_string = My.Resources.UI_Strings.str_An_unknown_error_has_occurred_while3
        Else
            ' The cast is safe at this point because IsDefined has already confirmed the value
            ' belongs to this enum type.
            Select Case CType(errorCode, UpdateHoleCollarSpacingNextCommand.Errors)
                Case UpdateHoleCollarSpacingNextCommand.Errors.NoHole
                    error_string = My.Resources.UI_Strings.str_Cannot_update_the_hole_collar_spacing3
                Case UpdateHoleCollarSpacingNextCommand.Errors.NoRing
                    error_string = My.Resources.UI_Strings.str_Cannot_update_the_hole_collar_spacing1
                Case UpdateHoleCollarSpacingNextCommand.Errors.NoRingSet
                    error_string = My.Resources.UI_Strings.str_Cannot_update_the_hole_collar_spacing4
                Case UpdateHoleCollarSpacingNextCommand.Errors.NoPlane
                    error_string = My.Resources.UI_Strings.str_Cannot_update_the_hole_collar_spacing
                Case UpdateHoleCollarSpacingNextCommand.Errors.NoPivotRegion
                    error_string = My.Resources.UI_Strings.str_Cannot_update_the_hole_collar_spacing5
                Case UpdateHoleCollarSpacingNextCommand.Errors.NoNextHole
                    error_string = My.Resources.UI_Strings.str_Cannot_update_the_hole_collar_spacing2
                Case UpdateHoleCollarSpacingNextCommand.Errors.NoRingGenerator
                    error_string = My.Resources.UI_Strings.str_Cannot_update_the_hole_collar_spacing7
                ' Reached only by named members not listed above, because undefined values were
                ' handled before the Select Case; adding a member to the enum without a case here
                ' yields an empty message.
                Case Else
                    error_string = String.Empty
            End Select
        End If

        Return error_string
    End Function

#End Region
End Class

''' <summary>
''' Mirrors the next-hole formatter for UpdateHoleCollarSpacingPreviousCommand. It swaps NoNextHole
''' for NoPrevHole and reuses the same resources for the shared codes, including the unknown-error
''' text.
''' </summary>
Public Class HoleCollarSpacingPreviousCommandErrorMessageFormatter
    Implements IErrorCodeMessageFormatter
#Region "Implementation of IErrorCodeMessageFormatter"

    Public ReadOnly Property ErrorCodeType As System.Type Implements IErrorCodeMessageFormatter.ErrorCodeType
        Get
            Return GetType(UpdateHoleCollarSpacingPreviousCommand.Errors)
        End Get
    End Property

    Public Function GetErrorString(errorCode As System.Enum) As String Implements IErrorCodeMessageFormatter.GetErrorString
        Dim error_string As String

        If Not System.Enum.IsDefined(ErrorCodeType, errorCode) Then
            error_string = My.Resources.UI_Strings.str_An_unknown_error_has_occurred_while3
        Else
            Select Case CType(errorCode, UpdateHoleCollarSpacingPreviousCommand.Errors)
                ' The case order differs from the next-hole formatter, but Select Case matches by
                ' value, so order has no effect on the result.
                Case UpdateHoleCollarSpacingPreviousCommand.Errors.NoPrevHole
                    error_string = My.Resources.UI_Strings.str_Cannot_update_the_hole_collar_spacing6
                Case UpdateHoleCollarSpacingPreviousCommand.Errors.NoRingGenerator
                    error_string = My.Resources.UI_Strings.str_Cannot_update_the_hole_collar_spacing7
                Case UpdateHoleCollarSpacingPreviousCommand.Errors.NoHole
                    error_string = My.Resources.UI_Strings.str_Cannot_update_the_hole_collar_spacing3
                Case UpdateHoleCollarSpacingPreviousCommand.Errors.NoRing
                    error_string = My.Resources.UI_Strings.str_Cannot_update_the_hole_collar_spacing1
                Case UpdateHoleCollarSpacingPreviousCommand.Errors.NoRingSet
                    error_string = My.Resources.UI_Strings.str_Cannot_update_the_hole_collar_spacing4
                Case UpdateHoleCollarSpacingPreviousCommand.Errors.NoPlane
                    error_string = My.Resources.UI_Strings.str_Cannot_update_the_hole_collar_spacing
                Case UpdateHoleCollarSpacingPreviousCommand.Errors.NoPivotRegion
                    error_string = My.Resources.UI_Strings.str_Cannot_update_the_hole_collar_spacing5
                Case Else
                    error_string = String.Empty
            End Select
        End If

        Return error_string
    End Function

#End Region
End Class

''' <summary>
''' Formats errors from UpdateHoleCommentCommand. Only NoHole has its own text; any other named
''' member yields String.Empty.
''' </summary>
Public Class HoleCommentCommandErrorMessageFormatter
    Implements IErrorCodeMessageFormatter
#Region "Implementation of IErrorCodeMessageFormatter"

    Public ReadOnly Property ErrorCodeType As System.Type Implements IErrorCodeMessageFormatter.ErrorCodeType
        Get
            Return GetType(UpdateHoleCommentCommand.Errors)
        End Get
    End Property

    Public Function GetErrorString(errorCode As System.Enum) As String Implements IErrorCodeMessageFormatter.GetErrorString
        Dim error_string As String

        ' Undefined codes get a different unknown-error resource from the collar spacing
        ' formatters, so each command keeps its own fallback wording.
        If Not System.Enum.IsDefined(ErrorCodeType, errorCode) Then
            error_string = My.Resources.UI_Strings.str_An_unknown_error_has_occurred_while4
        Else
            Select Case CType(errorCode, UpdateHoleCommentCommand.Errors)
                Case UpdateHoleCommentCommand.Errors.NoHole
                    error_string = My.Resources.UI_Strings.str_Cannot_update_the_hole_comments
                Case Else
                    error_string = String.Empty
            End Select
        End If

        Return error_string
    End Function

#End Region
End Class

''' <summary>
''' Formats errors from UpdateHoleDiameterCommand. Its one limit message builds its text at call
''' time from the read-only formatting fields and the minimum diameter.
''' </summary>
Public Class HoleDiameterCommandErrorMessageFormatter
    Implements IErrorCodeMessageFormatter

    ''' <summary>
    ''' This field and the two after it are passed unchanged to FormatDecimal, so together they
    ''' decide how many decimals the minimum diameter shows and whether trailing zeros are kept.
    ''' </summary>
    Private ReadOnly _max_after_decimal As Integer
    Private ReadOnly _min_after_decimal As Integer
    Private ReadOnly _remove_trailing_zeros As Boolean
    ''' <summary>
    ''' The limit inserted into the ResultingChangeIsSmallerThanMinimumHoleDiameter message; this
    ''' class only formats it and never compares anything against it.
    ''' </summary>
    Private ReadOnly _min_hole_diameter As Double

#Region "Implementation of IErrorCodeMessageFormatter"

    Public ReadOnly Property ErrorCodeType As System.Type Implements IErrorCodeMessageFormatter.ErrorCodeType
        Get
            Return GetType(UpdateHoleDiameterCommand.Errors)
        End Get
    End Property

    Public Function GetErrorString(errorCode As System.Enum) As String Implements IErrorCodeMessageFormatter.GetErrorString
        Dim error_string As String
        Dim formatted_min_hole_diameter As String
        If Not System.Enum.IsDefined(ErrorCodeType, errorCode) Then
            error_string = My.Resources.UI_Strings.str_An_unknown_error_has_occurred_while7
        Else
            Select Case CType(errorCode, UpdateHoleDiameterCommand.Errors)
                Case UpdateHoleDiameterCommand.Errors.NoHole
                    error_string = My.Resources.UI_Strings.str_Cannot_update_the_hole_diameter3
                Case UpdateHoleDiameterCommand.Errors.NoRing
                    error_string = My.Resources.UI_Strings.str_Cannot_update_the_hole_diameter1
                Case UpdateHoleDiameterCommand.Errors.NoRingSet
                    error_string = My.Resources.UI_Strings.str_Cannot_update_the_hole_diameter
                Case UpdateHoleDiameterCommand.Errors.NoDrill
                    error_string = My.Resources.UI_Strings.str_Cannot_update_the_hole_diameter2
                ' The converter is built with no arguments, unlike the length formatter, which
                ' passes LengthConverter.IDX_mm. It is created fresh on each call that hits this
                ' case and is used only to format the limit.
                Case UpdateHoleDiameterCommand.Errors.ResultingChangeIsSmallerThanMinimumHoleDiameter
                    Dim length_converter = New LengthConverter()
                    formatted_min_hole_diameter = _min_hole_diameter.FormatDecimal(length_converter, _max_after_decimal, _min_after_decimal, _remove_trailing_zeros)
                    ' The formatted limit is the single argument to String.Format, so the resource
                    ' text must place it with a {0} placeholder.
                    error_string = String.Format(My.Resources.UI_Strings.str_Hole_diameter_cannot_be_less_than, formatted_min_hole_diameter)
                Case Else
                    error_string = String.Empty
            End Select
        End If
        Return error_string
    End Function

#End Region
End Class

''' <summary>
''' Formats errors from UpdateHoleRotationCommand for three codes, with a separate unknown-error
''' resource for undefined values.
''' </summary>
Public Class HoleRotationCommandErrorMessageFormatter
    Implements IErrorCodeMessageFormatter

#Region "Implementation of IErrorCodeMessageFormatter"

    Public ReadOnly Property ErrorCodeType As System.Type Implements IErrorCodeMessageFormatter.ErrorCodeType
        Get
            Return GetType(UpdateHoleRotationCommand.Errors)
        End Get
    End Property

    Public Function GetErrorString(errorCode As System.Enum) As String Implements IErrorCodeMessageFormatter.GetErrorString
        Dim error_string As String
        If Not System.Enum.IsDefined(ErrorCodeType, errorCode) Then
            error_string = My.Resources.UI_Strings.str_An_unknown_error_has_occurred_while11
        Else
            Select Case CType(errorCode, UpdateHoleRotationCommand.Errors)
                Case UpdateHoleRotationCommand.Errors.NoHole
                    error_string = My.Resources.UI_Strings.str_Cannot_update_the_hole_rotation1
                Case UpdateHoleRotationCommand.Errors.NoRing
                    error_string = My.Resources.UI_Strings.str_Cannot_update_the_hole_rotation
                Case UpdateHoleRotationCommand.Errors.NoRingSet
                    ' Unlike every other message in these formatters, this text is an inline
                    ' literal rather than a UI_Strings resource, so it stays the same whichever
                    ' resource set is loaded.
                    error_string = "Cannot update the hole rotation because there is no drill ring set in the bench."
                Case Else
                    error_string = String.Empty
            End Select
        End If

        Return error_string
    End Function

#End Region
End Class

''' <summary>
''' Formats errors from UpdateHoleHorizontalPivotOffsetCommand. It has six specific messages,
''' including the NoDrill, NoPivotingRegion and NoPlane codes this command can report.
''' </summary>
Public Class HoleHorizontalPivotOffsetCommandErrorMessageFormatter
    Implements IErrorCodeMessageFormatter

#Region "Implementation of IErrorCodeMessageFormatter"

    Public ReadOnly Property ErrorCodeType As System.Type Implements IErrorCodeMessageFormatter.ErrorCodeType
        Get
            Return GetType(UpdateHoleHorizontalPivotOffsetCommand.Errors)
        End Get
    End Property

    Public Function GetErrorString(errorCode As System.Enum) As String Implements IErrorCodeMessageFormatter.GetErrorString
        Dim error_string As String
        If Not System.Enum.IsDefined(ErrorCodeType, errorCode) Then
            ' This fallback uses the unsuffixed unknown-error resource, not one of the numbered
            ' variants the other formatters use.
            error_string = My.Resources.UI_Strings.str_An_unknown_error_has_occurred
        Else
            Select Case CType(errorCode, UpdateHoleHorizontalPivotOffsetCommand.Errors)
                Case UpdateHoleHorizontalPivotOffsetCommand.Errors.NoHole
                    error_string = My.Resources.UI_Strings.str_Cannot_update_the_horizontal_pivot4
                Case UpdateHoleHorizontalPivotOffsetCommand.Errors.NoRing
                    error_string = My.Resources.UI_Strings.str_Cannot_update_the_horizontal_pivot
                Case UpdateHoleHorizontalPivotOffsetCommand.Errors.NoRingSet
                    error_string = My.Resources.UI_Strings.str_Cannot_update_the_horizontal_pivot3
                Case UpdateHoleHorizontalPivotOffsetCommand.Errors.NoDrill
                    error_string = My.Resources.UI_Strings.str_Cannot_update_the_horizontal_pivot5
                Case UpdateHoleHorizontalPivotOffsetCommand.Errors.NoPivotingRegion
                    error_string = My.Resources.UI_Strings.str_Cannot_update_the_horizontal_pivot1
                Case UpdateHoleHorizontalPivotOffsetCommand.Errors.NoPlane
                    error_string = My.Resources.UI_Strings.str_Cannot_update_the_horizontal_pivot2
                Case Else
                    error_string = String.Empty
            End Select
        End If

        Return error_string
    End Function

#End Region
End Class

''' <summary>
''' Formats errors from UpdateHoleNameCommand. Only NoHole has specific text; any other named member
''' returns an empty string.
''' </summary>
Public Class HoleNameCommandErrorMessageFormatter
    Implements IErrorCodeMessageFormatter

#Region "Implementation of IErrorCodeMessageFormatter"

    Public ReadOnly Property ErrorCodeType As System.Type Implements IErrorCodeMessageFormatter.ErrorCodeType
        Get
            Return GetType(UpdateHoleNameCommand.Errors)
        End Get
    End Property

    Public Function GetErrorString(errorCode As System.Enum) As String Implements IErrorCodeMessageFormatter.GetErrorString
        Dim error_string As String
        If Not System.Enum.IsDefined(ErrorCodeType, errorCode) Then
            error_string = My.Resources.UI_Strings.str_An_unknown_error_has_occurred_while8
        Else
            Select Case CType(errorCode, UpdateHoleNameCommand.Errors)
                Case UpdateHoleNameCommand.Errors.NoHole
                    error_string = My.Resources.UI_Strings.str_Cannot_update_the_hole_name_because
                Case Else
                    error_string = String.Empty
            End Select
        End If
        Return error_string
    End Function

#End Region
End Class

''' <summary>
''' Formats hole length errors. Unlike the other formatters, it is keyed to the shared
''' AbstractUndoableCommand.ErrorCodes enum rather than a command-specific Errors enum, so it
''' accepts any value of that wider enum.
''' </summary>
Public Class HoleLengthCommandErrorMessageFormatter
    Implements IErrorCodeMessageFormatter

    ''' <summary>
    ''' These three fields go straight to FormatDecimal for both length limit messages, so both
    ''' limits are shown with the same decimal rules.
    ''' </summary>
    Private ReadOnly _max_after_decimal As Integer
    Private ReadOnly _min_after_decimal As Integer
    Private ReadOnly _remove_trailing_zeros As Boolean

    ''' <summary>
    ''' This limit and the next are only formatted into the two out-of-range messages; nothing in
    ''' this class checks a length against them.
    ''' </summary>
    Private ReadOnly _min_hole_length As Double
    Private ReadOnly _max_hole_length As Double

#Region "Implementation of IErrorCodeMessageFormatter"

    Public ReadOnly Property ErrorCodeType As System.Type Implements IErrorCodeMessageFormatter.ErrorCodeType
        Get
            ' Because this is the shared enum, IsDefined passes for every named ErrorCodes member.
            ' Any member without a case below, even one unrelated to hole length, ends in the Case
            ' Else and returns String.Empty.
            Return GetType(AbstractUndoableCommand.ErrorCodes)
        End Get
    End Property

    Public Function GetErrorString(errorCode As System.Enum) As String Implements IErrorCodeMessageFormatter.GetErrorString
        Dim error_string As String
        Dim formatted_hole_length As String
        Dim length_converter As LengthConverter

        If Not System.Enum.IsDefined(ErrorCodeType, errorCode) Then
            error_string = My.Resources.UI_Strings.str_An_unknown_error_has_occurred_while6
        Else
            Select Case CType(errorCode, AbstractUndoableCommand.ErrorCodes)
                ' NoActiveHole has its own message, separate from the NoHole case below.
                Case AbstractUndoableCommand.ErrorCodes.NoActiveHole
                    error_string = My.Resources.UI_Strings.str_Cannot_update_the_hole_length_because
                ' NoHole and NoRing share one message, so a user cannot tell these two causes
                ' apart from the text alone.
                Case AbstractUndoableCommand.ErrorCodes.NoHole, AbstractUndoableCommand.ErrorCodes.NoRing
                    error_string = My.Resources.UI_Strings.str_Cannot_update_the_hole_length_because1
                Case AbstractUndoableCommand.ErrorCodes.NoDrill
                    error_string = My.Resources.UI_Strings.str_Cannot_update_the_hole_length_because2
                Case AbstractUndoableCommand.ErrorCodes.NoRingSet
                    error_string = My.Resources.UI_Strings.str_Cannot_update_the_hole_length_because3
                ' Lower-bound case. The converter is built with LengthConverter.IDX_mm and a fresh
                ' one is made on each call, and the formatted minimum becomes the {0} argument of
                ' the resource text.
                Case AbstractUndoableCommand.ErrorCodes.AResultingChangeWouldMakeTheHoleLengthLessThanTheSmallestHoleLength
                    length_converter = New LengthConverter(LengthConverter.IDX_mm)
                    formatted_hole_length = _min_hole_length.FormatDecimal(length_converter, _max_after_decimal, _min_after_decimal, _remove_trailing_zeros)
                    error_string = String.Format(My.Resources.UI_Strings.str_Hole_length_cannot_be_less_than_or, formatted_hole_length)
                ' Upper-bound counterpart of the case above. It uses the same converter setup and
                ' decimal rules but formats the maximum length and a different resource, so both
                ' bounds read consistently.
                Case AbstractUndoableCommand.ErrorCodes.AResultingChangeWouldMakeTheHoleLengthGreaterThanTheLongestHoleLength
                    length_converter = New LengthConverter(LengthConverter.IDX_mm)
                    formatted_hole_length = _max_hole_length.FormatDecimal(length_converter, _max_after_decimal, _min_after_decimal, _remove_trailing_zeros)
                    error_string = String.Format(My.Resources.UI_Strings.str_Hole_length_cannot_be_greater_than, formatted_hole_length)
                Case Else
                    error_string = String.Empty
            End Select
        End If
        Return error_string
    End Function

#End Region
End Class

''' <summary>
''' Formats errors from UpdateHoleTiltCommand, covering NoHole, NoRing and NoRingSet, with its own
''' unknown-error resource for values that are not named members.
''' </summary>
Public Class HoleTiltCommandErrorMessageFormatter
    Implements IErrorCodeMessageFormatter

#Region "Implementation of IErrorCodeMessageFormatter"

    Public ReadOnly Property ErrorCodeType As System.Type Implements IErrorCodeMessageFormatter.ErrorCodeType
        Get
            Return GetType(UpdateHoleTiltCommand.Errors)
        End Get
    End Property

    Public Function GetErrorString(errorCode As System.Enum) As String Implements IErrorCodeMessageFormatter.GetErrorString
        Dim error_string As String

        ' As in every formatter here, an enum of a different type makes IsDefined throw rather
        ' than return the unknown-error text.
        If Not System.Enum.IsDefined(ErrorCodeType, errorCode) Then
            error_string = My.Resources.UI_Strings.str_An_unknown_error_has_occurred_while10
        Else
            Select Case CType(errorCode, UpdateHoleTiltCommand.Errors)
                Case UpdateHoleTiltCommand.Errors.NoHole
                    error_string = My.Resources.UI_Strings.str_Cannot_update_the_hole_tilt_because
                Case UpdateHoleTiltCommand.Errors.NoRing
                    error_string = My.Resources.UI_Strings.str_Cannot_update_the_hole_tilt_because1
                Case UpdateHoleTiltCommand.Errors.NoRingSet
                    error_string = My.Resources.UI_Strings.str_Cannot_update_the_hole_tilt_because2
                ' Named tilt error members without a case here fall through to String.Empty, so a
                ' caller cannot tell them apart from a code that needs no message.
                Case Else
                    error_string = String.Empty
            End Select
        End If

        Return error_string
    End Function

#End Region
End Class
