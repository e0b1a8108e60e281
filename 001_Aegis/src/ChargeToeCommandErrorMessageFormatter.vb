' Builds the user-facing message for a failed charge-toe update from an
' AbstractUndoableCommand.ErrorCodes value. Like the charge-length formatter, it is configured
' once through its constructor. A plural flag picks between multi-charge and single-charge wording
' for every handled code, and a minimum length with display settings is turned into text only for
' INVALID_NEW_TOE. Values that are not members of ErrorCodes get a toe-specific unknown-error
' resource, while defined but unhandled codes get the generic one.
Imports UUBase
Imports UUBase.Extensions
Imports UUBase.Common.Math.Units
Imports UUBase.Commands

Public Class ChargeToeCommandErrorMessageFormatter
    Implements IErrorCodeMessageFormatter

    ''' <summary>
    ''' These display settings for minLen are used only when the INVALID_NEW_TOE message is
    ''' formatted.
    ''' </summary>
    Private ReadOnly minLenDecimals As Integer
    Private ReadOnly minLenMaxDecimals As Integer
    Private ReadOnly minLenAddZeros As Boolean
    ''' <summary>
    ''' This is the minimum length inserted into the INVALID_NEW_TOE message.
    ''' </summary>
    Private ReadOnly minLen As Double
    ''' <summary>
    ''' When True, each handled code returns its multi-charge resource.
    ''' </summary>
    Private ReadOnly isPlural As Boolean

    Public ReadOnly Property ErrorCodeType As Type Implements IErrorCodeMessageFormatter.ErrorCodeType
        Get
            Return GetType(AbstractUndoableCommand.ErrorCodes)
        End Get
    End Property

    Public Function GetErrorString(errorCode As [Enum]) As String Implements IErrorCodeMessageFormatter.GetErrorString
        ' Undefined values return str_An_unknown_error_has_occurred_while1, which differs from the
        ' str_An_unknown_error_has_occurred returned at the end for defined codes with no case. An
        ' enum of another type makes Enum.IsDefined throw ArgumentException.
        If Not [Enum].IsDefined(ErrorCodeType, errorCode) Then
            Return My.Resources.UI_Strings.str_An_unknown_error_has_occurred_while1
        End If
        Dim code As AbstractUndoableCommand.ErrorCodes = CType(errorCode, AbstractUndoableCommand.ErrorCodes)
        Select Case code
            Case AbstractUndoableCommand.ErrorCodes.NO_HOLES_FOUND
                If isPlural Then
                    Return My.Resources.UI_Strings.str_No_selected_charges_found
                End If
                Return My.Resources.UI_Strings.str_Cannot_update_the_charge_toe_because7
            Case AbstractUndoableCommand.ErrorCodes.ITEM_NOT_IN_RING
                If isPlural Then
                    Return My.Resources.UI_Strings.str_One_or_more_of_the_selected_charges_do1
                End If
                Return My.Resources.UI_Strings.str_Cannot_update_the_charge_toe_because6
            Case AbstractUndoableCommand.ErrorCodes.HOLES_ARE_READY_TO_DRILL
                If isPlural Then
                    Return My.Resources.UI_Strings.str_One_or_more_of_the_selected_charges_are
                End If
                Return My.Resources.UI_Strings.str_Cannot_update_the_charge_toe_because1
            ' For a single charge, this code has no dedicated resource and yields the generic
            ' unknown-error text, the same as an unhandled code.
            Case AbstractUndoableCommand.ErrorCodes.INVALID_TOE_VALUE
                If isPlural Then
                    Return My.Resources.UI_Strings.str_Cannot_update_the_toe_value_on
                End If
                Return My.Resources.UI_Strings.str_An_unknown_error_has_occurred
            Case AbstractUndoableCommand.ErrorCodes.LENGTH_TOO_LONG
                If isPlural Then
                    Return My.Resources.UI_Strings.str_One_or_more_of_the_selected_charges_do
                End If
                Return My.Resources.UI_Strings.str_Cannot_update_the_charge_toe_because8
            Case AbstractUndoableCommand.ErrorCodes.TOO_BIG_TRIM_FROM_TOE
                If isPlural Then
                    Return My.Resources.UI_Strings.str_One_or_more_of_the_selected_charges_are1
                End If
                Return My.Resources.UI_Strings.str_Cannot_update_the_charge_toe_because5
            ' Priming with and without explosive are separate codes, and each has its own singular
            ' and plural resources.
            Case AbstractUndoableCommand.ErrorCodes.NO_EXPLOSIVE_WITH_PRIMING_FOUND_CHARGES
                If isPlural Then
                    Return My.Resources.UI_Strings.str_Cannot_update_the_charges_because_the2
                End If
                Return My.Resources.UI_Strings.str_Cannot_update_the_charge_because_the
            Case AbstractUndoableCommand.ErrorCodes.NO_EXPLOSIVE_WITHOUT_PRIMING_FOUND_CHARGES
                If isPlural Then
                    Return My.Resources.UI_Strings.str_Cannot_update_the_charges_because_the1
                End If
                Return My.Resources.UI_Strings.str_Cannot_update_the_charge_toe_because4
            Case AbstractUndoableCommand.ErrorCodes.INVALID_TOE_LOCATION
                If isPlural Then
                    Return My.Resources.UI_Strings.str_Cannot_update_the_charge_toes_because
                End If
                Return My.Resources.UI_Strings.str_Cannot_update_the_charge_toe_because3
            Case AbstractUndoableCommand.ErrorCodes.INVALID_NEW_TOE
                ' This is the same formatting as the charge-length INVALID_LENGTH case: minLen is
                ' rendered with the constructor's decimal settings and fills {0} in the resource
                ' that isPlural selects.
                Dim converter As New LengthConverter(1)
                Dim decStr As String = minLen.FormatDecimal(converter, minLenDecimals, minLenMaxDecimals, minLenAddZeros, True, " "c)
                If isPlural Then
                    Return String.Format(My.Resources.UI_Strings.str_Cannot_update_charges_because_the1, decStr)
                End If
                Return String.Format(My.Resources.UI_Strings.str_Cannot_update_the_charge_toe_because, decStr)
            Case AbstractUndoableCommand.ErrorCodes.NO_PRIME_LOC_ON_TOE_UPDATE_CHARGES
                If isPlural Then
                    Return My.Resources.UI_Strings.str_Cannot_update_the_toes_on_all_selected
                End If
                Return My.Resources.UI_Strings.str_Cannot_update_the_charge_toe_because2
        End Select
        ' Reached by defined codes with no case, for example CHARGES_OVERLAP.
        Return My.Resources.UI_Strings.str_An_unknown_error_has_occurred
    End Function

    Public Sub New(minLenDecimals As Integer, minLenMaxDecimals As Integer, minLenAddZeros As Boolean, minLen As Double, isPlural As Boolean)
        Me.minLen = minLen
        Me.minLenAddZeros = minLenAddZeros
        Me.minLenMaxDecimals = minLenMaxDecimals
        Me.minLenDecimals = minLenDecimals
        Me.isPlural = isPlural
    End Sub
End Class
