' Shows a two-button selector for a value per volume. Each button carries the value converted into
' one unit, and clicking it sets SelectedUnitIndex to that unit. UpdateValues fills both captions
' from a HyperbolicPowderFactorByVolumeConverter, reading target index 0 first and then 1. Both
' captions and headings share one width taken from the wider rendered label.
Imports DevComponents.DotNetBar

Public Class HyperbolicPowerFactorByVolumeUnitSelectorControl

    Shared Sub New()
        System.ComponentModel.LicenseManager.Validate(GetType(HyperbolicPowerFactorByVolumeUnitSelectorControl))
    End Sub

    Private Sub btn_lbsft3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_lbsft3.Click
        SelectedUnitIndex = 1
    End Sub
    ''' <summary>
    ''' Index 0 matches the TargetIndex used for btn_kgcm's label, as index 1 does for btn_lbsft3.
    ''' </summary>
    Private Sub btn_kgcm_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_kgcm.Click
        SelectedUnitIndex = 0
    End Sub
    Public Overrides Sub UpdateValues(ByVal unit_converter As UUBase.Common.Math.Units.UnitConverter, ByVal base_value As Double)
        Dim converter As UUBase.Common.Math.Units.HyperbolicPowderFactorByVolumeConverter
        converter = TryCast(unit_converter, UUBase.Common.Math.Units.HyperbolicPowderFactorByVolumeConverter)
        ' Zero or NaN, like a mismatched converter, skips the update, so the previous captions
        ' remain.
        If UUBase.Extensions.DoubleExtensions.isNanOrZero(base_value) Then
            converter = Nothing
        End If
        If (converter IsNot Nothing) Then
            converter.TargetIndex = 0
            Dim metric_label As String = String.Format("{0}/{1}", New UUBase.Common.Math.Rounding(UUBase.Common.Math.Rounding.RoundingOptions.DynamicDecimalPoints, 0.01).RoundToString(converter.ConvertFromBase(base_value)), converter.getName(converter.TargetIndex))
            ' The label is measured with the control's own Font, so the width follows the rendered
            ' text.
            Dim metric_label_size As Size = TextRenderer.MeasureText(metric_label, Font)
            Dim max_width As Integer = metric_label_size.Width
            converter.TargetIndex = 1
            Dim imper_label As String = String.Format("{0}/{1}", New UUBase.Common.Math.Rounding(UUBase.Common.Math.Rounding.RoundingOptions.DynamicDecimalPoints, 0.01).RoundToString(converter.ConvertFromBase(base_value)), converter.getName(converter.TargetIndex))
            Dim imperial_label_size As Size = TextRenderer.MeasureText(imper_label, Font)
            max_width = Math.Max(imperial_label_size.Width, max_width)
            ' The extra 10 pixels is added once, after taking the larger of the two widths.
            max_width += 10
            ' Each resource format string receives the width as argument 0 and, for the buttons,
            ' the label as argument 1.
            btn_kgcm.Text = String.Format(My.Resources.str_span_width_span_span_width_Powder2, max_width, metric_label)
            btn_lbsft3.Text = String.Format(My.Resources.str_span_width_span_span_width_Powder3, max_width, imper_label)
            lbl_metric.Text = String.Format(My.Resources.str_span_width_Metric_span_span_width2, max_width)
            lbl_imperial.Text = String.Format(My.Resources.str_span_width_Imperial_span_span_width2, max_width)
        End If
    End Sub
End Class
