' Turns an undoable-command error code into a localized message for a failed charge-diameter
' update. For most codes it picks either a wording about several selected charges or a numbered
' single-charge wording, depending on the selection flag. For a disallowed resulting diameter it
' formats the stored value with the stored decimal settings and puts it into the message. The
' read-only fields hold the selection mode and these number-formatting settings.
Imports UUBase
Imports UUBase.Commands
Imports UUBase.Common.Math.Units
Imports UUBase.Extensions

Public Class ChargeDiameterCommandErrorMessageFormatter
    Implements IErrorCodeMessageFormatter

#Region "Private Fields"
    Private ReadOnly _numberOfDecimals As Integer
    Private ReadOnly _numberOfDecimalsEbs As Integer
    Private ReadOnly _forceDecimalDisplay As Boolean
    Private ReadOnly _value As Double
    ''' <summary>
    ''' When True, messages speak about the selected charges as a group. When False, each case uses
    ''' one of the numbered single-charge texts.
    ''' </summary>
    Private ReadOnly _multiselect As Boolean
#End Region

    Public Function GetErrorString(errorCode As [Enum]) As String Implements IErrorCodeMessageFormatter.GetErrorString
        ' This "while" wording is used only for codes that are not defined in ErrorCodes. A
        ' defined code with no matching case gets the plain unknown-error text from Case Else
        ' instead.
        Dim result = My.Resources.UI_Strings.str_An_unknown_error_has_occurred_while
        Dim theCode = CType(Convert.ToInt32(errorCode), AbstractUndoableCommand.ErrorCodes)
        If [Enum].IsDefined(Me.ErrorCodeType, errorCode) Then
            Select Case theCode
                Case AbstractUndoableCommand.ErrorCodes.RequestedDiameterForAtLeastOneDeckTypeDoesNotExist
                    result = If(_multiselect, My.Resources.UI_Strings.str_One_or_more_of_the_selected_charges_are1, My.Resources.UI_Strings.str_Cannot_update_the_charge_diameter)
                Case AbstractUndoableCommand.ErrorCodes.NoSelectionExistsInParent
                    result = If(_multiselect, My.Resources.UI_Strings.str_No_selected_charges_found, My.Resources.UI_Strings.str_Cannot_update_the_charge_diameter1)
                Case AbstractUndoableCommand.ErrorCodes.DiameterNotAvailableForSelectedCharges
                    result = If(_multiselect, My.Resources.UI_Strings.str_One_or_more_of_the_selected_charges_do, My.Resources.UI_Strings.str_Cannot_update_the_charge_diameter2)
                Case AbstractUndoableCommand.ErrorCodes.NoSelectablesFound
                    result = If(_multiselect, My.Resources.UI_Strings.str_One_or_more_of_the_selected_charges_do1, My.Resources.UI_Strings.str_Cannot_update_the_charge_diameter3)
                Case AbstractUndoableCommand.ErrorCodes.MultipleSelectablesFound
                    result = If(_multiselect, My.Resources.UI_Strings.str_One_or_more_of_the_selected_charges_are, My.Resources.UI_Strings.str_Cannot_update_the_charge_diameter4)
                Case AbstractUndoableCommand.ErrorCodes.DiameterExceedsLineDistance
                    result = If(_multiselect, My.Resources.UI_Strings.str_The_new_diameter_is_too_large_for_one_of, My.Resources.UI_Strings.str_Cannot_update_the_charge_diameter5)
                Case AbstractUndoableCommand.ErrorCodes.ResultingDiameterIsNotAllowedValue
                    ' The value is formatted through a LengthConverter built with 1. The call also
                    ' passes the regular and EBS decimal counts, the force-decimal flag, True and
                    ' a space character.
                    Dim converter = New LengthConverter(1)
                    Dim myValue = _value.FormatDecimal(converter, _numberOfDecimals, _numberOfDecimalsEbs, _forceDecimalDisplay, True, " "c)
                    ' The formatted number fills the placeholder of the resource string, so the
                    ' message shows the diameter held in _value.
                    result = String.Format(My.Resources.UI_Strings.str_Cannot_update_the_charge_diameter6, myValue)
                Case Else
                    result = My.Resources.UI_Strings.str_An_unknown_error_has_occurred
            End Select
        End If
        Return result
    End Function

    Public ReadOnly Property ErrorCodeType As Type Implements IErrorCodeMessageFormatter.ErrorCodeType
        Get
            Return GetType(AbstractUndoableCommand.ErrorCodes)
        End Get
    End Property
End Class
