' Shows a choice between degrees (index 0) and radians (index 1). Clicking either button assigns
' SelectedUnitIndex, which raises UnitSelected. UpdateValues converts one base value into both
' units and writes the results as equal-width HTML-style captions on the two buttons and the
' label.
Imports UUBase.Common.Math.Units
Imports UUBase.Common.Math
Imports UUBase.Extensions

<System.ComponentModel.LicenseProvider(GetType(LanvoRix.LicenseProviderExipre))> _
Public Class AngleConventionUnitSelectorControl
    Inherits AbstractUnitSelectorControl

    Shared Sub New()
        System.ComponentModel.LicenseManager.Validate(GetType(AngleConventionUnitSelectorControl))
    End Sub

    Private Sub btn_deg_Click(sender As Object, e As EventArgs) Handles btn_deg.Click
        SelectedUnitIndex = 0
    End Sub

    Private Sub btn_rad_Click(sender As Object, e As EventArgs) Handles btn_rad.Click
        SelectedUnitIndex = 1
    End Sub

    Public Overrides Sub UpdateValues(unit_converter As UnitConverter, base_value As Double)

        Dim aconv = TryCast(unit_converter, AngleConventionConverter)

        ' When isNanOrZero reports true for the base value, the converter is dropped, so all three
        ' captions keep their previous text.
        If base_value.isNanOrZero Then aconv = Nothing

        If aconv IsNot Nothing Then
            ' ConvertFromBase converts into whichever unit TargetIndex selects. Each index must
            ' therefore be set before its conversion, and the converter is left with TargetIndex
            ' at 1 afterwards.
            aconv.TargetIndex = 0
            Dim deg_str = String.Format("{0}°", New Rounding(0, 0.01).RoundToString(aconv.ConvertFromBase(base_value)), aconv.getName(aconv.TargetIndex))
            Dim deg_width = TextRenderer.MeasureText(deg_str, Font).Width
            aconv.TargetIndex = 1
            Dim rad_str = String.Format("{0}r", New Rounding(0, 0.01).RoundToString(aconv.ConvertFromBase(base_value)), aconv.getName(aconv.TargetIndex))
            Dim rad_width = TextRenderer.MeasureText(rad_str, Font).Width

            ' Both buttons share one width: the wider measured caption plus 10 pixels. For
            ' example, measured widths of 40 and 52 give 62.
            Dim maxWidth = Math.Max(deg_width, rad_width) + 10

            Dim deg_details_str = My.Resources.str_Angle_measured_in_degrees

            Dim rad_details_str = My.Resources.str_Angle_measured_in_radians

            Dim bottomstr = My.Resources.str_Details

            ' The width goes into the div style and the value string is the visible text, so both
            ' buttons and the label line up.
            btn_deg.Text = String.Format("<div style=""padding-left:5px;padding-top:10px; background:white;width:{0}px;''>{1}</div>", maxWidth, deg_str, deg_details_str)

            btn_rad.Text = String.Format("<div style=""padding-left:5px;padding-top:10px; background:white;width:{0}px;''>{1}</div>", maxWidth, rad_str, rad_details_str)

            lbl_metric.Text = String.Format("<div style=""padding-left:5px;padding-top:10px; background:white;width:{0}px;''>{1}</div>", maxWidth, bottomstr)

        End If
    End Sub

End Class
