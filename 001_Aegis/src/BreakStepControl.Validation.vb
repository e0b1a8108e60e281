' Validates proposed break-step pattern values before they are applied. Each check returns a
' Message with empty text and severity None when the value passes, or an Error message otherwise.
' The two overlap checks rebuild the pattern through OverlapCalculatorModel from the controller's
' current radius, spacing, burden and overlaps, with the proposed overlap swapped in, and then
' test the resulting spacing-to-burden ratio. Hole diameter is checked against the controller's
' selected explosive, and the S/B ratio is passed to PatternValidator.
Imports Aegis.Base
Imports CalteNor

Imports UUBase.Base.Common.Core.Explosives
Imports UUBase.Common.Core.Break
Imports UUBase.Common.String
Imports UUBase.Estimation.Calculation

Partial Public Class BreakStepControl
	Inherits ControlledControl

#Region "Validation"

	''' <summary>
	''' Only the burden overlap comes from value; every other input is read from the controller, so
	''' the check judges the pattern as it would be after this single edit.
	''' </summary>
	Public Function isNewBurdenOverlapValid(value As Double) As Message
		Dim errorText As String = String.Empty
		Dim severity As Message.MessageType = Message.MessageType.None

		Dim overlapCalculator As New OverlapCalculatorModel(Me.Controller.BreakRadius, Me.Controller.Spacing, Me.Controller.Burden, Me.Controller.SpacingOverlap, value, Me.Controller.CalculateSpacingOverlap, Me.Controller.CalculateBurdenOverlap, True)
		' Ratios below 0.9999 are rejected, so 1.0 and 0.99995 pass while 0.999 fails.
		If BasicPattern.CalculateSBRatio(overlapCalculator.PatternSpacing, overlapCalculator.PatternBurden) < 0.9999 Then
			severity = Message.MessageType.Error
			errorText = String.Format(My.Resources.UI_Strings.str_Cannot_update_the_burden_overlap_to, value.FormatDecimal(dui_burden_overlap), dui_burden_overlap.DisplayUnitString)
		End If

		Return New Message(errorText, severity)
	End Function

	''' <summary>
	''' Mirrors the burden check, but here value is the spacing overlap and the current
	''' BurdenOverlap is kept as it is.
	''' </summary>
	Public Function isNewSpacingOverlapValid(value As Double) As Message
		Dim errorText As String = String.Empty
		Dim severity As Message.MessageType = Message.MessageType.None

		Dim overlapCalculator As New OverlapCalculatorModel(Me.Controller.BreakRadius, Me.Controller.Spacing, Me.Controller.Burden, value, Controller.BurdenOverlap, Me.Controller.CalculateSpacingOverlap, Me.Controller.CalculateBurdenOverlap, True)
		If BasicPattern.CalculateSBRatio(overlapCalculator.PatternSpacing, overlapCalculator.PatternBurden) < 0.9999 Then
			severity = Message.MessageType.Error
			errorText = String.Format(My.Resources.UI_Strings.str_Cannot_update_the_spacing_overlap_to, value.FormatDecimal(dui_hole_spacing_overlap), dui_hole_spacing_overlap.DisplayUnitString)
		End If

		Return New Message(errorText, severity)
	End Function

	Public Function isHoleDiameterValid(value As Double) As Message
		Dim errorText As String = String.Empty
		Dim severity As Message.MessageType = Message.MessageType.None

		' The explosive passed to the check may be Nothing when none is selected. It is fetched
		' again for the error text below rather than held in a local.
		If Not HoleDiameterValidationObject.isValid(value, Me.Controller.GetDatabaseExplosive()) Then
			severity = Message.MessageType.Error
			' The critical diameter is formatted through the hole-diameter input, so the
			' message uses that input's units; with no explosive picked there is none.
			errorText = HoleDiameterValidationObject.getErrorMessage(value, _
																	 Me.Controller.GetDatabaseExplosive(), _
																	 Me.Controller.GetDatabaseExplosive()?.CriticalDiameter.FormatDecimalWithUnits(dui_hole_diameter, " "c, True, False))
		End If

		Return New Message(errorText, severity)
	End Function
	Public Function isSBRatioValid(value As Double) As Message
		Dim errorText As String = String.Empty
		Dim severity As Message.MessageType = Message.MessageType.None

		' What counts as an acceptable or empty ratio is decided by PatternValidator; this method
		' only wraps its verdict and error text in a Message.
		If Not PatternValidator.isSBRatioEmptyOrValid(value) Then
			severity = Message.MessageType.Error
			errorText = PatternValidator.getSBRatioError(value)
		End If

		Return New Message(errorText, severity)
	End Function
#End Region

End Class
