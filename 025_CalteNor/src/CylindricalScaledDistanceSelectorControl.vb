' Lets the user pick metric or imperial for a scaled distance by clicking one of two buttons, each
' showing the value already converted to that system. UpdateValues renders both conversions from
' the same converter, measures them with the control's Font, and writes one shared column width
' into all four captions.
Imports UUBase.Common.Math.Units
Imports UUBase.Extensions

Public Class CylindricalScaledDistanceSelectorControl
    Private Sub btn_metric_Click(sender As Object, e As EventArgs) Handles btn_metric.Click
        SelectedUnitIndex = 0
    End Sub

    Private Sub btn_imperial_Click(sender As Object, e As EventArgs) Handles btn_imperial.Click
        SelectedUnitIndex = 1
    End Sub

    ''' <summary>
    ''' A converter other than a CylindricalScaledDistanceConverter, or a base_value for which
    ''' isNanOrZero holds, leaves the existing captions as they are.
    ''' </summary>
    Public Overrides Sub UpdateValues(unit_converter As UnitConverter, base_value As Double)
        Dim converter As CylindricalScaledDistanceConverter = TryCast(unit_converter, CylindricalScaledDistanceConverter)
        If base_value.isNanOrZero Then converter = Nothing
        If converter IsNot Nothing Then
            'metric
            converter.TargetIndex = 0
            Dim metric_string As String = String.Format(My.Resources.str_parenthetic_textD, New UUBase.Common.Math.Rounding(0, 0.01).RoundToString(converter.ConvertFromBase(base_value)), converter.getName(converter.TargetIndex))
            Dim text_size As Size = TextRenderer.MeasureText(metric_string, Font)
            Dim metric_width As Integer = text_size.Width
            'imperial
            converter.TargetIndex = 1
            Dim imperial_string As String = String.Format(My.Resources.str_parenthetic_textD, New UUBase.Common.Math.Rounding(0, 0.01).RoundToString(converter.ConvertFromBase(base_value)), converter.getName(converter.TargetIndex))
            text_size = TextRenderer.MeasureText(imperial_string, Font)
            Dim imperial_width As Integer = text_size.Width

            ' Taking the larger width plus 10 keeps both captions aligned, so widths of 72 and 60
            ' give 82.
            Dim column_width As Integer = Math.Max(metric_width, imperial_width) + 10
            Me.btn_metric.Text = String.Format(My.Resources.str_span_width_span_span_width2, column_width, metric_string)

            Me.btn_imperial.Text = String.Format(My.Resources.str_span_width_span_span_width3, column_width, imperial_string)
            Me.lbl_metric.Text = String.Format(My.Resources.str_span_width_Metric_span_span_width1, column_width)
            Me.lbl_imperial.Text = String.Format(My.Resources.str_span_width_Imperial_span_span_width1, column_width)
        End If
    End Sub

End Class
