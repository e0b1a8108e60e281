' Builds the user-facing message for a failed charge-length update from an
' AbstractUndoableCommand.ErrorCodes value. The constructor fixes two things for the life of the
' instance. The first is whether the update covered several charges, which selects between plural
' and singular resources for most codes. The second is the minimum charge length with its display
' settings, which only INVALID_LENGTH turns into text. GetErrorString only reads these fields, so
' repeated calls with the same code return the same text.
Imports UUBase
Imports UUBase.Extensions
Imports UUBase.Common.Math.Units
Imports UUBase.Commands

Public Class ChargeLengthCommandErrorMessageFormatter
    Implements IErrorCodeMessageFormatter

    ''' <summary>
    ''' These decimal and zero-padding settings are passed straight to FormatDecimal when minLen is
    ''' shown in the INVALID_LENGTH message.
    ''' </summary>
    Private ReadOnly minLenDecimals As Integer
    Private ReadOnly minLenMaxDecimals As Integer
    Private ReadOnly minLenAddZeros As Boolean
    Private ReadOnly minLen As Double
    ''' <summary>
    ''' When True, the multi-charge wording is chosen; for CHARGES_OVERLAP that is
    ''' str_The_selected_charges_cannot_be1 instead of str_Cannot_update_the_charge_length5.
    ''' </summary>
    Private ReadOnly isPlural As Boolean

    Public ReadOnly Property ErrorCodeType As Type Implements IErrorCodeMessageFormatter.ErrorCodeType
        Get
            Return GetType(AbstractUndoableCommand.ErrorCodes)
        End Get
    End Property

    Public Function GetErrorString(errorCode As [Enum]) As String Implements IErrorCodeMessageFormatter.GetErrorString
        If Not [Enum].IsDefined(ErrorCodeType, errorCode) Then
            Return My.Resources.UI_Strings.str_An_unknown_error_has_occurred
        End If
        Dim code As AbstractUndoableCommand.ErrorCodes = CType(errorCode, AbstractUndoableCommand.ErrorCodes)
        Select Case code
            Case AbstractUndoableCommand.ErrorCodes.MANUALLY_TRIMMED_CHARGES_SELECTED
                If isPlural Then
                    Return My.Resources.UI_Strings.str_One_or_more_of_the_selected_charges_do
                End If
                Return My.Resources.UI_Strings.str_Cannot_update_the_charge_length3
            Case AbstractUndoableCommand.ErrorCodes.BLAST_ALREADY_LOADED
                If isPlural Then
                    Return My.Resources.UI_Strings.str_One_or_more_of_the_selected_charges_are1
                End If
                Return My.Resources.UI_Strings.str_Cannot_update_the_charge_length6
            Case AbstractUndoableCommand.ErrorCodes.HOLES_ARE_READY_TO_DRILL
                If isPlural Then
                    Return My.Resources.UI_Strings.str_One_or_more_of_the_selected_charges_are
                End If
                Return My.Resources.UI_Strings.str_Cannot_update_the_charge_length7
            ' This code has no plural variant, so one resource serves both cases.
            Case AbstractUndoableCommand.ErrorCodes.NO_EXPLOSIVE_WITH_PRIMING_FOUND_CHARGES
                Return My.Resources.UI_Strings.str_The_charge_length_cannot_be_updated
            Case AbstractUndoableCommand.ErrorCodes.CHARGE_LENGTH_EXCEEDS_HOLE
                If isPlural Then
                    Return My.Resources.UI_Strings.str_Cannot_update_the_charge_length4
                End If
                Return My.Resources.UI_Strings.str_Cannot_update_the_charge_length
            Case AbstractUndoableCommand.ErrorCodes.INVALID_LENGTH
                ' minLen is formatted with the constructor's decimal settings and a converter
                ' built from 1. The resulting text fills the {0} placeholder of the chosen
                ' resource; a resource holding {1} or higher would make String.Format throw
                ' FormatException.
                Dim converter As New LengthConverter(1)
                Dim decStr As String = minLen.FormatDecimal(converter, minLenDecimals, minLenMaxDecimals, minLenAddZeros, True, " "c)
                If isPlural Then
                    Return String.Format(My.Resources.UI_Strings.str_Cannot_update_charges_because_the, decStr)
                End If
                Return String.Format(My.Resources.UI_Strings.str_Charge_length_cannot_be_less_than, decStr)
            Case AbstractUndoableCommand.ErrorCodes.CHARGES_OVERLAP
                If isPlural Then
                    Return My.Resources.UI_Strings.str_The_selected_charges_cannot_be1
                End If
                Return My.Resources.UI_Strings.str_Cannot_update_the_charge_length5
            Case AbstractUndoableCommand.ErrorCodes.NO_HOLES_FOUND
                If isPlural Then
                    Return My.Resources.UI_Strings.str_No_selected_charges_found
                End If
                Return My.Resources.UI_Strings.str_Cannot_update_the_charge_length1
            Case AbstractUndoableCommand.ErrorCodes.ITEM_NOT_IN_RING
                If isPlural Then
                    Return My.Resources.UI_Strings.str_One_or_more_of_the_selected_charges_do1
                End If
                Return My.Resources.UI_Strings.str_Cannot_update_the_charge_length2
        End Select
        ' Defined codes without a case, such as NO_HOLE_SELECTED, end here with the generic text.
        Return My.Resources.UI_Strings.str_An_unknown_error_has_occurred
    End Function

    ''' <summary>
    ''' The parameter order (minLenDecimals, minLenMaxDecimals, minLenAddZeros, minLen, isPlural) is
    ''' shared with ChargeToeCommandErrorMessageFormatter and differs from the order of the
    ''' assignments below.
    ''' </summary>
    Public Sub New(minLenDecimals As Integer, minLenMaxDecimals As Integer, minLenAddZeros As Boolean, minLen As Double, isPlural As Boolean)
        Me.minLen = minLen
        Me.minLenAddZeros = minLenAddZeros
        Me.minLenMaxDecimals = minLenMaxDecimals
        Me.minLenDecimals = minLenDecimals
        Me.isPlural = isPlural
    End Sub
End Class
