' Maps each failure code of UpdatePrimingPointPrimerCommand to a UI_Strings message, covering a
' missing priming point, charge, ring or new primer, and a hole outside its ring. GetErrorString
' checks that errorCode is a declared member of the enum named by ErrorCodeType before casting it.
Imports Aegis.Commands.PrimingPoints

Public Class UpdatePrimingPointPrimerCommandErrorMessageFormatter
    Implements UUBase.Commands.IErrorCodeMessageFormatter

    Public ReadOnly Property ErrorCodeType() As Type Implements UUBase.Commands.IErrorCodeMessageFormatter.ErrorCodeType
        Get
            Return GetType(UpdatePrimingPointPrimerCommand.Errors)
        End Get
    End Property

    Public Function GetErrorString(ByVal errorCode As [Enum]) As String Implements UUBase.Commands.IErrorCodeMessageFormatter.GetErrorString
        ' The validation must come before the CType. The cast succeeds for any boxed value of this
        ' enum, so it cannot by itself reject numbers that have no member.
        If System.Enum.IsDefined(Me.ErrorCodeType, errorCode) Then
            Select Case CType(errorCode, UpdatePrimingPointPrimerCommand.Errors)
                Case UpdatePrimingPointPrimerCommand.Errors.NullPrimingPoint
                    Return My.Resources.UI_Strings.str_Cannot_update_the_primer_because_the1
                Case UpdatePrimingPointPrimerCommand.Errors.HoleNotInRing
                    Return My.Resources.UI_Strings.str_Cannot_update_the_primer_because_the3
                Case UpdatePrimingPointPrimerCommand.Errors.NewPrimerIsNothing
                    Return My.Resources.UI_Strings.str_Cannot_update_the_primer_because_the4
                Case UpdatePrimingPointPrimerCommand.Errors.NullCharge
                    Return My.Resources.UI_Strings.str_Cannot_update_the_primer_because_the
                Case UpdatePrimingPointPrimerCommand.Errors.NullRing
                    Return My.Resources.UI_Strings.str_Cannot_update_the_primer_because_the2
                ' Every defined member without a case lands here, and every undefined value lands
                ' in the Else branch below. Both return str_An_unknown_error_has_occurred_while15.
                Case Else
                    Return My.Resources.UI_Strings.str_An_unknown_error_has_occurred_while15
            End Select
        Else
            Return My.Resources.UI_Strings.str_An_unknown_error_has_occurred_while15
        End If
    End Function
End Class
