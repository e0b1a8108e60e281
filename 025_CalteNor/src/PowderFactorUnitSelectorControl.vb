' Shows a powder factor value in two units as two selectable buttons. UpdateValues converts the
' value with target index 0, then 1, measures each text in the control's font, and fills the
' button and label format strings with one shared width.
Imports DevComponents.DotNetBar
Imports UUBase.Common.Math
Imports UUBase.Extensions

Public Class PowderFactorUnitSelectorControl
    Private Sub btn_1_Click(sender As Object, e As EventArgs) Handles btn_1.Click
        ' Button one selects index 0 and button two index 1, the same indexes UpdateValues uses
        ' for the metric and imperial texts.
        SelectedUnitIndex = 0
    End Sub

    Private Sub btn_2_Click(sender As Object, e As EventArgs) Handles btn_2.Click
        SelectedUnitIndex = 1
    End Sub

    Public Overrides Sub UpdateValues(unit_converter As UUBase.Common.Math.Units.UnitConverter, base_value As Double)
        Dim p As UUBase.Common.Math.Units.PowderFactorConverter
        Dim metric As String
        Dim imperial As String
        Dim metric_width As Integer
        Dim metric_size As Size
        Dim imp_size As Size

        p = TryCast(unit_converter, UUBase.Common.Math.Units.PowderFactorConverter)

        ' A NaN or zero value clears p, so nothing updates and the previous texts stay.
        If base_value.isNanOrZero Then
            p = Nothing
        End If

        If p IsNot Nothing Then
            ' This changes the passed converter itself, which is left at index 1 afterwards.
            p.TargetIndex = 0
            metric = String.Format("{0} {1}", New Rounding(Rounding.RoundingOptions.AsDecimalPlaces, 0.01).RoundToString(p.ConvertFromBase(base_value)), p.getName(p.TargetIndex))
            metric_size = TextRenderer.MeasureText(metric, Font)
            metric_width = metric_size.Width

            p.TargetIndex = 1

            imperial = String.Format("{0} {1}", New Rounding(Rounding.RoundingOptions.AsDecimalPlaces, 0.01).RoundToString(p.ConvertFromBase(base_value)), p.getName(p.TargetIndex))
            imp_size = TextRenderer.MeasureText(imperial, Font)

            ' Both columns get the wider text plus 10, so widths 62 and 80 give 90.
            Dim btn_width As Integer = {metric_width, imp_size.Width}.Max() + 10

            btn_1.Text = String.Format(My.Resources.str_span_width_span_span_width_Powder, btn_width, metric)
            btn_2.Text = String.Format(My.Resources.str_span_width_span_span_width_Powder1, btn_width, imperial)
            lbl_metric.Text = String.Format(My.Resources.str_span_width_Metric_span_span_width6, btn_width)
            lbl_imperial.Text = String.Format(My.Resources.str_span_width_Imperial_span_span_width6, btn_width)
        End If
    End Sub
End Class
