' Lets the user choose between two area units by clicking one of two buttons, each of which sets
' SelectedUnitIndex. UpdateValues fills those buttons and two labels with the base value converted
' into both units. It does nothing unless it receives an AreaConverter and a base value that
' isNanOrZero does not flag. Otherwise it converts to index 1 and then index 0, measures both
' strings in the control's Font, and sizes the markup columns to the wider one.
Imports UUBase.Extensions

Partial Public Class AreaUnitSelectorControl
    Inherits AbstractUnitSelectorControl
    Private Sub btn_ft_click(sender As Object, e As EventArgs) Handles btn_ft.Click
        ' Index 1 matches TargetIndex 1, whose converted value is shown on btn_ft.
        SelectedUnitIndex = 1
    End Sub
    Private Sub btn_m_click(sender As Object, e As EventArgs) Handles btn_m.Click
        SelectedUnitIndex = 0
    End Sub

    Public Overrides Sub UpdateValues(unit_converter As UUBase.Common.Math.Units.UnitConverter, base_value As Double)
        Dim conv = TryCast(unit_converter, UUBase.Common.Math.Units.AreaConverter)
        If base_value.isNanOrZero Then
            conv = Nothing
        End If
        If conv Is Nothing Then
            Exit Sub
        End If

        ' TargetIndex is set on the passed-in converter and left at 0 when the method returns, so
        ' code reading it afterwards sees the index-0 unit.
        conv.TargetIndex = 1
        Dim val_inch As String = $"{New UUBase.Common.Math.Rounding(UUBase.Common.Math.Rounding.RoundingOptions.None, 0.01).RoundToString(conv.ConvertFromBase(base_value))} {conv.getName(conv.TargetIndex)}"
        Dim width_in = TextRenderer.MeasureText(val_inch, Font).Width
        conv.TargetIndex = 0
        Dim val_mm As String = $"{New UUBase.Common.Math.Rounding(UUBase.Common.Math.Rounding.RoundingOptions.None, 0.01).RoundToString(conv.ConvertFromBase(base_value))} {conv.getName(conv.TargetIndex)}"
        Dim width_mm = TextRenderer.MeasureText(val_mm, Font).Width
        ' Both value spans share one width so they line up; for example, widths 80 and 95 give
        ' 105.
        Dim max_width = {width_in, width_mm}.Max() + 10
        Dim str_area_represented_in_square_meters = My.Resources.str_Area_represented_in_square_meters
        Dim str_area_represented_in_square_feet = My.Resources.str_Area_represented_in_square_feet
        Dim str_details = My.Resources.str_Details
        btn_m.Text = $"<span color='orange' align='right' width='{max_width}'>{val_mm}</span><br/><font color='gray' align='left' width='{max_width}'>{str_area_represented_in_square_meters}</font>"
        btn_ft.Text = $"<span color='orange' align='right' width='{max_width}'>{val_inch}</span><br/><font color='gray' align='left' width='{max_width}'>{str_area_represented_in_square_feet}</font>"
        ' The right span takes the rest of the control's Width: with Width 300 and max_width 105,
        ' it is 195.
        lbl_metric.Text = $"<span align='left' width='{max_width}'>{str_details}</span><span align='right' width='{Width - max_width}'>{My.Resources.str_Metric}</span>"
        lbl_imperial.Text = $"<span align='left' width='{max_width}'>{str_details}</span><span align='right' width='{Width - max_width}'>{My.Resources.str_Imperial}</span>"
    End Sub
End Class
