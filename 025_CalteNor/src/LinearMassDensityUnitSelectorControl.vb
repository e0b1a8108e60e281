' Shows a linear mass density value in three units on buttons and lets the user pick one. The host
' calls UpdateValues with a converter and a base value. It builds each unit's text by switching
' the converter's TargetIndex, measures the texts with the control's Font, and gives every button
' and both labels one shared width. Each click handler sets the inherited SelectedUnitIndex to the
' same index used for that button's text: kg is 0, g is 1 and gr is 2.
Imports System.ComponentModel
Imports System.Linq
Imports DevComponents.DotNetBar
Imports UUBase
Imports UUBase.Common.Math
Imports UUBase.Common.Math.Units
Imports UUBase.Extensions

<LicenseProvider(GetType(CalteNor.AlternateLicenseProvider))>
Public Class LinearMassDensityUnitSelectorControl
    Inherits AbstractUnitSelectorControl

    ''' <summary>
    ''' Runs once, before the type is first used; LicenseManager.Validate throws a LicenseException
    ''' when no valid license is granted, so the control cannot be created.
    ''' </summary>
    Shared Sub New()
        LicenseManager.Validate(GetType(LinearMassDensityUnitSelectorControl))
    End Sub

    Private Sub _btn_g_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_g.Click
        SelectedUnitIndex = 1
    End Sub

    Private Sub _btn_kg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_kg.Click
        SelectedUnitIndex = 0
    End Sub

    Private Sub _btn_gr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_gr.Click
        SelectedUnitIndex = 2
    End Sub

    Public Overrides Sub UpdateValues(ByVal unit_converter As UUBase.Common.Math.Units.UnitConverter,
                                      ByVal base_value As Double)

        Dim lm_converter As LinearMassDensityConverter
        Dim kg_string As String
        Dim g_string As String
        Dim gr_string As String

        Dim g_width As Integer
        Dim kg_width As Integer
        Dim gr_width As Integer

        ' A converter of another type, or a base value for which isNanOrZero is true, leaves
        ' lm_converter as Nothing, so the button and label texts keep their earlier values.
        lm_converter = TryCast(unit_converter, LinearMassDensityConverter)
        If DoubleExtensions.isNanOrZero(base_value) Then
            lm_converter = Nothing
        End If
        If lm_converter IsNot Nothing Then

            ' TargetIndex is set on the caller's own converter and is left at 2 when this method
            ' returns.
            lm_converter.TargetIndex = 1
            g_string = String.Format(My.Resources.StandardTextFormat,
                                     New Rounding().RoundToString(lm_converter.ConvertFromBase(base_value)),
                                     lm_converter.getName(lm_converter.TargetIndex))

            g_width = TextRenderer.MeasureText(g_string, Font).Width

            lm_converter.TargetIndex = 0
            kg_string = String.Format(My.Resources.StandardTextFormat,
                                     New Rounding().RoundToString(lm_converter.ConvertFromBase(base_value)),
                                     lm_converter.getName(lm_converter.TargetIndex))

            kg_width = TextRenderer.MeasureText(kg_string, Font).Width

            lm_converter.TargetIndex = 2
            gr_string = String.Format(My.Resources.StandardTextFormat,
                                     New Rounding().RoundToString(lm_converter.ConvertFromBase(base_value)),
                                     lm_converter.getName(lm_converter.TargetIndex))

            gr_width = TextRenderer.MeasureText(gr_string, Font).Width

            ' Takes the widest of the three measured texts plus 10 pixels, so widths of 40, 55 and
            ' 48 give 65; each format resource receives this width as argument 0 so the columns
            ' line up.
            Dim max_w = Enumerable.Max(New Integer() {g_width, kg_width, gr_width}) + 10

            btn_g.Text = String.Format(My.Resources.str_span_width_span_span_width_Linear, max_w, g_string)
            btn_kg.Text = String.Format(My.Resources.str_span_width_span_span_width_Linear1, max_w, kg_string)
            btn_gr.Text = String.Format(My.Resources.str_span_width_span_span_width_Linear2, max_w, gr_string)

            lbl_metric.Text = String.Format(My.Resources.str_span_width_Metric_span_span_width5, max_w)
            lbl_imperial.Text = String.Format(My.Resources.str_span_width_Imperial_span_span_width5, max_w)
        End If
    End Sub

End Class
