' Unit picker for temperature values. A shared constructor validates the license once, before any
' instance is created. The two buttons write index 0 or 1 into SelectedUnitIndex. UpdateValues
' relabels both buttons with the given base value converted into each unit. It changes the
' TargetIndex of the converter it is handed and leaves it at 1.
Imports UU_IController
Imports System.ComponentModel
Imports UUBase.Extensions
<LicenseProvider(GetType(calmeZoLicenseProvider))> _
Public Class TemperatureUnitSelectorControl
    Inherits AbstractUnitSelectorControl

    Shared Sub New()
        LicenseManager.Validate(GetType(TemperatureUnitSelectorControl))
    End Sub

    Private Sub btn_c_Click(sender As Object, e As EventArgs) Handles btn_c.Click
        SelectedUnitIndex = 0
    End Sub


    Private Sub btn_f_Click(sender As Object, e As EventArgs) Handles btn_f.Click
        SelectedUnitIndex = 1
    End Sub

    Public Overrides Sub UpdateValues(unit_converter As UUBase.Common.Math.Units.UnitConverter, base_value As Double)
        Dim c_converter As UUBase.Common.Math.Units.TemperatureConverter
        Dim c_text As String
        Dim c_x As Integer
        c_converter = TryCast(unit_converter, UUBase.Common.Math.Units.TemperatureConverter)
        ' A NaN or zero base value is handled like a converter of the wrong type: nothing below
        ' runs, and the buttons and labels keep their previous text.
        If base_value.isNanOrZero Then c_converter = Nothing
        If c_converter IsNot Nothing Then
            c_converter.TargetIndex = 0
            ' The converted value is rounded with a step of 0.01 and paired with the unit name for
            ' the current TargetIndex.
            c_text = String.Format(My.Resources.Strings.str_span_width_span1_span, New UUBase.Common.Math.Rounding(UUBase.Common.Math.Rounding.RoundingOptions.None, 0.01).RoundToString(c_converter.ConvertFromBase(base_value)), c_converter.getName(c_converter.TargetIndex))
            c_x = TextRenderer.MeasureText(c_text, Font).Width
            c_converter.TargetIndex = 1
            Dim c_text2 As String = String.Format(My.Resources.Strings.str_span_width_span1_span, New UUBase.Common.Math.Rounding(UUBase.Common.Math.Rounding.RoundingOptions.None, 0.01).RoundToString(c_converter.ConvertFromBase(base_value)), c_converter.getName(c_converter.TargetIndex))
            Dim c_x2 As Integer = TextRenderer.MeasureText(c_text2, Font).Width
            ' Both texts get one shared width, the larger measured pixel width plus 10, so the two
            ' columns line up; for example, widths 80 and 95 give 105.
            Dim c_maxx = Math.Max(c_x, c_x2) + 10
            btn_c.Text = String.Format(My.Resources.Strings.str_span_width_span_span_width4, c_maxx, c_text)
            btn_f.Text = String.Format(My.Resources.Strings.str_span_width_span_span_width5, c_maxx, c_text2)
            lbl_metric.Text = String.Format(My.Resources.Strings.str_span_width_Metric_span_span_width5, c_maxx)
            lbl_imperial.Text = String.Format(My.Resources.Strings.str_span_width_Imperial_span_span_width5, c_maxx)
        End If
    End Sub
End Class
