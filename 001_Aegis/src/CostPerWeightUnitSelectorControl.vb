' Shows one cost in each of two weight units so the user can pick one, with each button setting
' SelectedUnitIndex to 0 or 1. UpdateValues formats the base value in each converter target,
' measures both texts and passes the larger width to the format strings for both buttons and both
' labels.
Imports UUBase.Common.Math.Units

Public Class CostPerWeightUnitSelectorControl
    Inherits CalteNor.AbstractUnitSelectorControl
    Private Sub btn_kg_Click(sender As Object, e As EventArgs) Handles btn_kg.Click
        ' Index 0 matches converter target 0, whose text UpdateValues puts on this button.
        SelectedUnitIndex = 0
    End Sub

    Private Sub btn_lb_Click(sender As Object, e As EventArgs) Handles btn_lb.Click
        SelectedUnitIndex = 1
    End Sub

    Public Overrides Sub UpdateValues(unit_converter As UUBase.Common.Math.Units.UnitConverter, base_value As Double)

        ' Any converter that is not a WeightConverter leaves all four texts unchanged.
        Dim weightCO = TryCast(unit_converter, WeightConverter)
        If weightCO IsNot Nothing Then
            weightCO.TargetIndex = 0
            ' Rounds the converted value to the nearest 0.01 and appends the target unit's name.
            Dim metricText = $"{New UUBase.Common.Math.Rounding(UUBase.Common.Math.Rounding.RoundingOptions.Nearest, 0.01).RoundToString(weightCO.ConvertFromBase(base_value))} {weightCO.getName(weightCO.TargetIndex)}"
            Dim metricSize = TextRenderer.MeasureText(metricText, Font)
            Dim w_metric = metricSize.Width
            ' This leaves the shared converter's TargetIndex at 1 after the method returns.
            weightCO.TargetIndex = 1
            Dim imperialText = $"{New UUBase.Common.Math.Rounding(UUBase.Common.Math.Rounding.RoundingOptions.Nearest, 0.01).RoundToString(weightCO.ConvertFromBase(base_value))} {weightCO.getName(weightCO.TargetIndex)}"
            Dim imperialSize = TextRenderer.MeasureText(imperialText, Font)
            Dim w_imp = imperialSize.Width
            ' The ten pixels are padding, so texts 62 and 70 pixels wide give a width of 80.
            Dim w = Math.Max(w_metric, w_imp) + 10
            btn_kg.Text = String.Format(My.Resources.UI_Strings.str_span_width_span_span_width_Cost_per, w, metricText)
            btn_lb.Text = String.Format(My.Resources.UI_Strings.str_span_width_span_span_width_Cost_per1, w, imperialText)
            lbl_metric.Text =
                String.Format(My.Resources.UI_Strings.str_span_width_Metric_span_span_width3,
                    w)

            lbl_imperial.Text =
                String.Format(My.Resources.UI_Strings.str_span_width_Imperial_span_span_width3,
                    w)
        End If
    End Sub
End Class
