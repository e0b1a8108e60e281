' Unit picker for time values, built like the temperature picker but with one label, and with
' btn_ms bound to index 1 and btn_sec to index 0. The shared constructor validates the license
' before first use. UpdateValues converts the base value into both units, sizes both button texts
' to a common width, and leaves the converter's TargetIndex at 0.
Imports UUBase.Extensions
Imports UU_IController
Imports System.ComponentModel
<LicenseProvider(GetType(calmeZoLicenseProvider))> _
Public Class TimeUnitSelectorControl
    Inherits AbstractUnitSelectorControl

    Shared Sub New()
        LicenseManager.Validate(GetType(TimeUnitSelectorControl))
    End Sub

    Private Sub btn_ms_Click(sender As Object, e As EventArgs) Handles btn_ms.Click
        SelectedUnitIndex = 1
    End Sub

    Private Sub btn_sec_Click(sender As Object, e As EventArgs) Handles btn_sec.Click
        SelectedUnitIndex = 0
    End Sub

    Public Overrides Sub UpdateValues(unit_converter As UUBase.Common.Math.Units.UnitConverter, base_value As Double)
        Dim c_converter = TryCast(unit_converter, UUBase.Common.Math.Units.TimeConverter)
        ' NaN or zero input skips every update, so the old texts stay.
        If base_value.IsNaNOrZero Then c_converter = Nothing
        If c_converter IsNot Nothing Then
            ' Index 1 is computed first because it belongs to btn_ms; swapping the order would put
            ' each value on the other button.
            c_converter.TargetIndex = 1
            Dim c_text As String = String.Format(My.Resources.Strings.str_span_width_span1_span, New UUBase.Common.Math.Rounding(UUBase.Common.Math.Rounding.RoundingOptions.None, 0.01).RoundToString(c_converter.ConvertFromBase(base_value)), c_converter.getName(c_converter.TargetIndex))
            Dim c_x = TextRenderer.MeasureText(c_text, Font).Width
            c_converter.TargetIndex = 0
            Dim c_text2 As String = String.Format(My.Resources.Strings.str_span_width_span1_span, New UUBase.Common.Math.Rounding(UUBase.Common.Math.Rounding.RoundingOptions.None, 0.01).RoundToString(c_converter.ConvertFromBase(base_value)), c_converter.getName(c_converter.TargetIndex))
            Dim c_x2 = TextRenderer.MeasureText(c_text2, Font).Width
            ' Ten pixels of padding over the wider text; this width is passed to every format
            ' string below, including the label's.
            Dim c_maxx = Math.Max(c_x, c_x2) + 10
            btn_ms.Text = String.Format(My.Resources.Strings.str_span_width_span_span_width_Time, c_maxx, c_text)
            btn_sec.Text = String.Format(My.Resources.Strings.str_span_width_span_span_width_Time1, c_maxx, c_text2)
            lbl_metric.Text = String.Format(My.Resources.Strings.str_span_width_Unit_span_span_width1, c_maxx)
        End If
    End Sub
End Class
