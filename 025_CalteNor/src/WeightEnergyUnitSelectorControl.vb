' Lets the user choose one of six energy-per-weight units with buttons, and shows each button's
' caption as the current value converted into that unit. Each click handler only stores a fixed
' index in SelectedUnitIndex; UpdateValues uses the same indices as converter targets, so button
' and caption stay paired. UpdateValues moves one converter's TargetIndex through all six units in
' turn, reading ConvertFromBase and getName right after each assignment. It then passes the widest
' measured text to every caption's format string, so all buttons and both labels share one width.
Imports UUBase.Common.Math
Imports UUBase.Common.Math.Units
Imports UUBase.Extensions

Public Class WeightEnergyUnitSelectorControl
    ''' <summary>
    ''' Index 2 matches the TargetIndex used for this button's caption in UpdateValues; the other
    ''' handlers follow the same pairing (0 MJ/kg, 1 kcal/lb, 3 J/g, 4 MJ/tonne, 5 kcal/tonne).
    ''' </summary>
    Private Sub btn_calpg_Click(sender As Object, e As EventArgs) Handles btn_calpg.Click
        SelectedUnitIndex = 2
    End Sub

    Private Sub btn_mjptonne_Click(sender As Object, e As EventArgs) Handles btn_mjptonne.Click
        SelectedUnitIndex = 4
    End Sub

    Private Sub btn_mjpkg_Click(sender As Object, e As EventArgs) Handles btn_mjpkg.Click
        SelectedUnitIndex = 0
    End Sub

    Private Sub btn_kcalpton_Click(sender As Object, e As EventArgs) Handles btn_kcalpton.Click
        SelectedUnitIndex = 5
    End Sub

    Private Sub btn_jpg_Click(sender As Object, e As EventArgs) Handles btn_jpg.Click
        SelectedUnitIndex = 3
    End Sub

    Private Sub btn_kcalplb_Click(sender As Object, e As EventArgs) Handles btn_kcalplb.Click
        SelectedUnitIndex = 1
    End Sub

    ''' <summary>
    ''' Does nothing if the converter is not a WeightEnergyConverter, so the captions keep whatever
    ''' text they had before.
    ''' </summary>
    Public Overrides Sub UpdateValues(unit_converter As UnitConverter, base_value As Double)
        Dim energy_weight_converter As WeightEnergyConverter = TryCast(unit_converter, WeightEnergyConverter)
        ' A base value reported as NaN or zero takes the same path as a wrong converter type: no
        ' caption is rewritten.
        If base_value.isNanOrZero Then energy_weight_converter = Nothing
        If energy_weight_converter IsNot Nothing Then

            Dim str_kcalpg As String
            Dim text_width_1 As Integer
            ' ConvertFromBase and getName both run after this assignment, so the index must be set
            ' first. The converter stays at index 5 once the method ends.
            energy_weight_converter.TargetIndex = 2 'kcalpg
            ' The value is rounded with the Auto option and a 0.01 step, then joined to the unit
            ' name with a single space.
            str_kcalpg = String.Format("{0} {1}", New Rounding(Rounding.RoundingOptions.Auto, 0.01).RoundToString(energy_weight_converter.ConvertFromBase(base_value)), energy_weight_converter.getName(energy_weight_converter.TargetIndex))
            ' Measured in pixels with the control's own Font so that the six captions can be
            ' compared.
            text_width_1 = TextRenderer.MeasureText(str_kcalpg, Font).Width
            Dim str_mjpkg As String
            Dim text_width_2 As Integer
            energy_weight_converter.TargetIndex = 0 'mjpkg
            str_mjpkg = String.Format("{0} {1}", New Rounding(Rounding.RoundingOptions.Auto, 0.01).RoundToString(energy_weight_converter.ConvertFromBase(base_value)), energy_weight_converter.getName(energy_weight_converter.TargetIndex))
            text_width_2 = TextRenderer.MeasureText(str_mjpkg, Font).Width
            Dim str_kcalplb As String
            Dim text_width_3 As Integer
            energy_weight_converter.TargetIndex = 1 'kcalplb
            str_kcalplb = String.Format("{0} {1}", New Rounding(Rounding.RoundingOptions.Auto, 0.01).RoundToString(energy_weight_converter.ConvertFromBase(base_value)), energy_weight_converter.getName(energy_weight_converter.TargetIndex))
            text_width_3 = TextRenderer.MeasureText(str_kcalplb, Font).Width

            energy_weight_converter.TargetIndex = 3 'joule per g
            Dim str_jpg As String = String.Format("{0} {1}", New Rounding(Rounding.RoundingOptions.Auto, 0.01).RoundToString(energy_weight_converter.ConvertFromBase(base_value)), energy_weight_converter.getName(energy_weight_converter.TargetIndex))
            Dim text_width_4 As Integer = TextRenderer.MeasureText(str_jpg, Font).Width
            energy_weight_converter.TargetIndex = 4 'mj/tonne
            Dim str_mjptonne As String = String.Format("{0} {1}", New Rounding(Rounding.RoundingOptions.Auto, 0.01).RoundToString(energy_weight_converter.ConvertFromBase(base_value)), energy_weight_converter.getName(energy_weight_converter.TargetIndex))
            Dim text_width_5 As Integer = TextRenderer.MeasureText(str_mjptonne, Font).Width
            energy_weight_converter.TargetIndex = 5 'kcal/tonne
            Dim str_kcalptonne As String = String.Format("{0} {1}", New Rounding(Rounding.RoundingOptions.Auto, 0.01).RoundToString(energy_weight_converter.ConvertFromBase(base_value)), energy_weight_converter.getName(energy_weight_converter.TargetIndex))
            Dim text_width_6 As Integer = TextRenderer.MeasureText(str_kcalptonne, Font).Width
            '+10: just to be sure, else we'll have the text on 2 lines
            Dim l_max_width As Integer = Math.Max(text_width_1, Math.Max(text_width_2, Math.Max(text_width_3, Math.Max(text_width_4, Math.Max(text_width_5, text_width_6))))) + 10

            ' Each resource format takes the shared width as argument 0 and the unit text as
            ' argument 1.
            btn_calpg.Text = String.Format(My.Resources.Strings.str_span_width_span_span_width_Weight6, l_max_width, str_kcalpg)
            btn_mjpkg.Text = String.Format(My.Resources.Strings.str_span_width_span_span_width_Weight7, l_max_width, str_mjpkg)
            btn_kcalplb.Text = String.Format(My.Resources.Strings.str_span_width_span_span_width_Weight8, l_max_width, str_kcalplb)

            btn_jpg.Text = String.Format(My.Resources.Strings.str_span_width_span_span_width_Weight9, l_max_width, str_jpg)
            btn_mjptonne.Text = String.Format(My.Resources.Strings.str_span_width_span_span_width_Weight10, l_max_width, str_mjptonne)
            btn_kcalpton.Text = String.Format(My.Resources.Strings.str_span_width_span_span_width_Weight11, l_max_width, str_kcalptonne)

            ' The two group labels only receive the width, which aligns them with the button
            ' captions.
            lbl_metric.Text = String.Format(My.Resources.Strings.str_span_width_Metric_span_span_width, l_max_width)
            lbl_imperial.Text = String.Format(My.Resources.Strings.str_span_width_Imperial_span_span_width, l_max_width)
        End If
    End Sub
End Class
