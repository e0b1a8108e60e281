' Does the same two-button unit selection for bulk energy. Each button sets SelectedUnitIndex.
' Given a BulkEnergyConverter and a base value that isNanOrZero does not flag, UpdateValues
' converts to indexes 1 and 0 with 0.01 rounding and measures both strings. Texts come from format
' resources that take max_width as argument 0 and, for the buttons, the value as argument 1.
Imports UUBase
Imports UUBase.Extensions

Partial Public Class BulkEnergyUnitSelectorControl
    Inherits AbstractUnitSelectorControl
    Private Sub btn_ft_click(sender As Object, e As EventArgs) Handles btn_ft.Click
        SelectedUnitIndex = 1
    End Sub
    Private Sub btn_m_click(sender As Object, e As EventArgs) Handles btn_m.Click
        SelectedUnitIndex = 0
    End Sub

    Public Overrides Sub UpdateValues(unit_converter As UUBase.Common.Math.Units.UnitConverter, base_value As Double)
        Dim conv = TryCast(unit_converter, UUBase.Common.Math.Units.BulkEnergyConverter)
        ' A NaN or zero value clears conv so that both rejection cases share the single early
        ' exit, leaving the previous texts unchanged.
        If base_value.isNanOrZero Then
            conv = Nothing
        End If
        If conv Is Nothing Then
            Exit Sub
        End If

        ' The converter's TargetIndex is left at 0 when this method returns.
        conv.TargetIndex = 1
        Dim val_inch As String = $"{New UUBase.Common.Math.Rounding(UUBase.Common.Math.Rounding.RoundingOptions.None, 0.01).RoundToString(conv.ConvertFromBase(base_value))} {conv.getName(conv.TargetIndex)}"
        Dim width_in = TextRenderer.MeasureText(val_inch, Font).Width
        conv.TargetIndex = 0
        Dim val_mm As String = $"{New UUBase.Common.Math.Rounding(UUBase.Common.Math.Rounding.RoundingOptions.None, 0.01).RoundToString(conv.ConvertFromBase(base_value))} {conv.getName(conv.TargetIndex)}"
        Dim width_mm = TextRenderer.MeasureText(val_mm, Font).Width
        Dim max_width = {width_in, width_mm}.Max() + 10
        btn_m.Text = String.Format(My.Resources.str_span_width_span_span_width_Bulk_energy, max_width, val_mm) 'mm
        btn_ft.Text = String.Format(My.Resources.str_span_width_span_span_width_Bulk_energy1, max_width, val_inch) 'Inch
        lbl_metric.Text = String.Format(My.Resources.str_span_width_Metric_span_span_width, max_width)
        lbl_imperial.Text = String.Format(My.Resources.str_span_width_Imperial_span_span_width, max_width)
    End Sub
End Class
