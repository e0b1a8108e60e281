''' <summary>
''' A unit picker control with five buttons, each of which sets SelectedUnitIndex to the converter
''' target index whose value that button displays. UpdateValues builds those displays: it converts
''' base_value into five target units, rounds each to hundredths and measures its rendered width. It
''' then writes the results into the button and heading labels, using one shared width for all of
''' them. It does this only when the converter is a WeightConverter.
''' </summary>
Public Class CostVariableItemUnitSelectorControl
	Inherits CalteNor.AbstractUnitSelectorControl

	''' <summary>
	''' Each handler's index equals the TargetIndex used for this button's text in UpdateValues, so
	''' the chosen unit always matches the value shown.
	''' </summary>
	Private Sub btn_hole_Click(sender As Object, e As EventArgs) Handles btn_hole.Click
		SelectedUnitIndex = 4
	End Sub

	Private Sub btn_ring_Click(sender As Object, e As EventArgs) Handles btn_ring.Click
		SelectedUnitIndex = 5
	End Sub

	Private Sub btn_ringset_Click(sender As Object, e As EventArgs) Handles btn_ringset.Click
		SelectedUnitIndex = 6
	End Sub

	Private Sub btn_ft_Click(sender As Object, e As EventArgs) Handles btn_ft.Click
		SelectedUnitIndex = 3
	End Sub

	Private Sub btn_m_Click(sender As Object, e As EventArgs) Handles btn_m.Click
		SelectedUnitIndex = 2
	End Sub

	Public Overrides Sub UpdateValues(unit_converter As UUBase.Common.Math.Units.UnitConverter, base_value As Double)
		Dim max_width As Integer

		' TryCast yields Nothing for any other converter type, and then every label keeps its
		' previous text.
		Dim weight As UUBase.Common.Math.Units.WeightConverter = TryCast(unit_converter, UUBase.Common.Math.Units.WeightConverter)
		If weight IsNot Nothing Then

			Dim text_size As Size

			' TargetIndex is state on the passed converter and must be set before both
			' ConvertFromBase and getName. The method leaves it at 4.
			weight.TargetIndex = 3
			' Rounds to the nearest 0.01, so 12.3456 becomes "12.35" before the unit name is
			' appended.
			Dim str_imperial_cpft As String = String.Format("{0} {1}", New UUBase.Common.Math.Rounding(UUBase.Common.Math.Rounding.RoundingOptions.Nearest, 0.01).RoundToString(weight.ConvertFromBase(base_value)), weight.getName(weight.TargetIndex))
			text_size = TextRenderer.MeasureText(str_imperial_cpft, Me.Font)
			Dim imp_cpft_width As Integer = text_size.Width
			weight.TargetIndex = 2
			Dim str_imperial_cpm As String = String.Format("{0} {1}", New UUBase.Common.Math.Rounding(UUBase.Common.Math.Rounding.RoundingOptions.Nearest, 0.01).RoundToString(weight.ConvertFromBase(base_value)), weight.getName(weight.TargetIndex))
			text_size = TextRenderer.MeasureText(str_imperial_cpm, Me.Font)
			Dim imp_cpm_width As Integer = text_size.Width
			weight.TargetIndex = 6
			Dim str_metric_cpmm As String = String.Format("{0} {1}", New UUBase.Common.Math.Rounding(UUBase.Common.Math.Rounding.RoundingOptions.Nearest, 0.01).RoundToString(weight.ConvertFromBase(base_value)), weight.getName(weight.TargetIndex))
			text_size = TextRenderer.MeasureText(str_metric_cpmm, Me.Font)
			Dim met_cpmm_width As Integer = text_size.Width
			weight.TargetIndex = 5
			Dim str_metric_cft As String = String.Format("{0} {1}", New UUBase.Common.Math.Rounding(UUBase.Common.Math.Rounding.RoundingOptions.Nearest, 0.01).RoundToString(weight.ConvertFromBase(base_value)), weight.getName(weight.TargetIndex))
			text_size = TextRenderer.MeasureText(str_metric_cft, Me.Font)
			Dim met_cpft_width As Integer = text_size.Width
			weight.TargetIndex = 4
			Dim str_metric_cpm As String = String.Format("{0} {1}", New UUBase.Common.Math.Rounding(UUBase.Common.Math.Rounding.RoundingOptions.Nearest, 0.01).RoundToString(weight.ConvertFromBase(base_value)), weight.getName(weight.TargetIndex))
			text_size = TextRenderer.MeasureText(str_metric_cpm, Me.Font)
			Dim met_cpm_width As Integer = text_size.Width

			' The widest measured string plus 10 pixels, so widths 80, 95, 70, 88 and 90 give 105.
			max_width = {imp_cpft_width, imp_cpm_width, met_cpft_width, met_cpmm_width, met_cpm_width}.Max + 10

			' Each format receives max_width as its first argument and a value string as its
			' second, so every button shares one width.
			btn_hole.Text = String.Format(My.Resources.UI_Strings.str_span_width_span_span_width_Cost2, max_width, str_metric_cpm)
			btn_ringset.Text = String.Format(My.Resources.UI_Strings.str_span_width_span_span_width_Cost1, max_width, str_metric_cpmm)
			btn_ring.Text = String.Format(My.Resources.UI_Strings.str_span_width_span_span_width_Cost, max_width, str_metric_cft)
			btn_ft.Text = String.Format(My.Resources.UI_Strings.str_span_width_span_span_width_Cost_per3, max_width, str_imperial_cpft)
			btn_m.Text = String.Format(My.Resources.UI_Strings.str_span_width_span_span_width_Cost_per2, max_width, str_imperial_cpm)

			' The heading formats receive only the shared width.
			lbl_metric.Text = String.Format(My.Resources.UI_Strings.str_span_width_Metric_span_span_width3, max_width)
			lbl_imperial.Text = String.Format(My.Resources.UI_Strings.str_span_width_Imperial_span_span_width3, max_width)

		End If

	End Sub

End Class
