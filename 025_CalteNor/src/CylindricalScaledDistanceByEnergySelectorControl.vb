' Shows one value in metric and in imperial form on two buttons, and clicking either button sets
' SelectedUnitIndex to 0 or 1. UpdateValues converts base_value twice through one converter,
' switching its TargetIndex between the two, and sizes all four captions to one shared column
' width.
Imports UUBase.Extensions

Public Class CylindricalScaledDistanceByEnergySelectorControl
    Private Sub btn_metric_Click(sender As Object, e As EventArgs) Handles btn_metric.Click
        Me.SelectedUnitIndex = 0
    End Sub

    Private Sub btn_imperial_Click(sender As Object, e As EventArgs) Handles btn_imperial.Click
        Me.SelectedUnitIndex = 1
    End Sub

    ''' <summary>
    ''' Leaves every caption unchanged when the converter is not a
    ''' CylindricalScaledDistanceByEnergyConverter or when base_value.isNanOrZero holds.
    ''' </summary>
    Public Overrides Sub UpdateValues(unit_converter As UUBase.Common.Math.Units.UnitConverter, base_value As Double)
        Dim converter As UUBase.Common.Math.Units.CylindricalScaledDistanceByEnergyConverter = TryCast(unit_converter, UUBase.Common.Math.Units.CylindricalScaledDistanceByEnergyConverter)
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

            ' Both columns share the wider measured text plus 10 pixels, so a metric width of 80
            ' and an imperial width of 95 give 105.
            Dim column_width As Integer = Math.Max(metric_width, imperial_width) + 10
            ' column_width is the first format argument for each button and label, so all four
            ' captions get the same width.
            Me.btn_metric.Text = String.Format(My.Resources.str_span_width_span_span_width, column_width, metric_string)

            Me.btn_imperial.Text = String.Format(My.Resources.str_span_width_span_span_width1, column_width, imperial_string)
            Me.lbl_metric.Text = String.Format(My.Resources.str_span_width_Metric_span_span_width1, column_width)
            Me.lbl_imperial.Text = String.Format(My.Resources.str_span_width_Imperial_span_span_width1, column_width)
        End If
    End Sub

End Class
