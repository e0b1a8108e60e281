' Translates failure codes of UpdatePrimingPointDetonatorCommand into UI_Strings messages for a
' missing priming point, charge, ring or new detonator, or a hole that is not in its ring.
' ErrorCodeType declares the enum, and GetErrorString relies on it both to validate the code and
' to know which type to cast to.
Imports Aegis.Commands.PrimingPoints

Public Class UpdatePrimingPointDetonatorCommandErrorMessageFormatter
    Implements UUBase.Commands.IErrorCodeMessageFormatter

    Public ReadOnly Property ErrorCodeType() As Type Implements UUBase.Commands.IErrorCodeMessageFormatter.ErrorCodeType
        Get
            Return GetType(UpdatePrimingPointDetonatorCommand.Errors)
        End Get
    End Property

    Public Function GetErrorString(ByVal errorCode As [Enum]) As String Implements UUBase.Commands.IErrorCodeMessageFormatter.GetErrorString
        ' An integer cast to this enum with no member of that value goes to the Else branch. A
        ' Nothing errorCode makes Enum.IsDefined throw ArgumentNullException, so it never reaches
        ' the Select.
        If System.Enum.IsDefined(Me.ErrorCodeType, errorCode) Then
            Select Case CType(errorCode, UpdatePrimingPointDetonatorCommand.Errors)
                Case UpdatePrimingPointDetonatorCommand.Errors.NullPrimingPoint
                    Return My.Resources.UI_Strings.str_Cannot_update_the_detonator_because4
                Case UpdatePrimingPointDetonatorCommand.Errors.NullCharge
                    Return My.Resources.UI_Strings.str_Cannot_update_the_detonator_because2
                Case UpdatePrimingPointDetonatorCommand.Errors.NullRing
                    Return My.Resources.UI_Strings.str_Cannot_update_the_detonator_because3
                Case UpdatePrimingPointDetonatorCommand.Errors.HoleNotInRing
                    Return My.Resources.UI_Strings.str_Cannot_update_the_detonator_because1
                Case UpdatePrimingPointDetonatorCommand.Errors.NewDetonatorIsNothing
                    Return My.Resources.UI_Strings.str_Cannot_update_the_detonator_because
                ' Defined members without their own case share the message used for undefined
                ' values, so a member added to the enum needs a new case here to get specific
                ' text.
                Case Else
                    Return My.Resources.UI_Strings.str_An_unknown_error_has_occurred_while18
            End Select
        Else
            Return My.Resources.UI_Strings.str_An_unknown_error_has_occurred_while18
        End If
    End Function
End Class
