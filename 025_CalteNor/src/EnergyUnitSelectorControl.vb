' Shows a base energy value converted into two units, one per button, and lets either button set
' the selected unit index. UpdateValues formats both conversions, measures them with the control's
' font, and passes the wider width to resource format strings so both buttons and the label share
' one width.
Imports UUBase.Common.Math.Units
Imports UUBase.Extensions

Partial Public Class EnergyUnitSelectorControl

    Private Sub btn_kcal_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_kcal.Click
        ' Index 1 is the target index whose text goes on btn_kcal.
        Me.SelectedUnitIndex = 1
    End Sub

    Private Sub btn_mJ_click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_mj.Click
        Me.SelectedUnitIndex = 0
    End Sub

    Public Overrides Sub UpdateValues(unit_converter As UnitConverter, base_value As Double)
        Dim energy_converter = TryCast(unit_converter, EnergyConverter)

        ' A NaN or zero value, like a non-energy converter, leaves all existing texts unchanged.
        If base_value.isNanOrZero Then
            energy_converter = Nothing
        End If

        If energy_converter IsNot Nothing Then
            Dim text_mj As String
            Dim text_kcal As String
            Dim required_width As Integer

            ' TargetIndex is set before each conversion and name lookup, and is left at 0
            ' afterwards.
            energy_converter.TargetIndex = 1
            text_kcal = String.Format("{0} {1}", New UUBase.Common.Math.Rounding(UUBase.Common.Math.Rounding.RoundingOptions.None, 0.01).RoundToString(energy_converter.ConvertFromBase(base_value)), energy_converter.getName(energy_converter.TargetIndex))
            required_width = Windows.Forms.TextRenderer.MeasureText(text_kcal, Font).Width

            energy_converter.TargetIndex = 0
            text_mj = String.Format("{0} {1}", New UUBase.Common.Math.Rounding(UUBase.Common.Math.Rounding.RoundingOptions.None, 0.01).RoundToString(energy_converter.ConvertFromBase(base_value)), energy_converter.getName(energy_converter.TargetIndex))
            required_width = Math.Max(Windows.Forms.TextRenderer.MeasureText(text_mj, Font).Width, required_width)
            ' Pads the wider text, so widths 48 and 55 give 65.
            required_width += 10
            btn_kcal.Text = String.Format(My.Resources.str_span_width_span_span_width_Energy, required_width, text_kcal)
            btn_mj.Text = String.Format(My.Resources.str_span_width_span_span_width_Energy1, required_width, text_mj)
            lbl_energy.Text = String.Format(My.Resources.str_span_width_Energy_span_span_width, required_width)
        End If
    End Sub
End Class
