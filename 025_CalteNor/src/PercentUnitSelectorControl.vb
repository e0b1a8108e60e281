' Shows a value in two units on buttons and lets the user choose one, in the same pattern as the
' linear mass density selector. UpdateValues builds each unit's text by setting the converter's
' TargetIndex to 0 and then 1, measures both texts with the control's Font, and sizes the buttons
' and the unit label to one shared width. The click handlers set SelectedUnitIndex to the matching
' TargetIndex: p is 0 and r is 1.
Imports System.ComponentModel
Imports DevComponents.DotNetBar
Imports System.Linq
Imports UUBase
Imports UUBase.Common.Math.Units
Imports UUBase.Common.Math
Imports UUBase.Extensions

<LicenseProvider(GetType(CalteNor.AlternateLicenseProvider))>
Public Class PercentUnitSelectorControl
    Inherits AbstractUnitSelectorControl

    ''' <summary>
    ''' Runs once per type, and a failed license check throws, which stops the control from being
    ''' created.
    ''' </summary>
    Shared Sub New()
        LicenseManager.Validate(GetType(PercentUnitSelectorControl))
    End Sub

    Private Sub _btn_p_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_p.Click
        SelectedUnitIndex = 0
    End Sub

    Private Sub _btn_r_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_r.Click
        SelectedUnitIndex = 1
    End Sub

    Public Overrides Sub UpdateValues(ByVal unit_converter As UUBase.Common.Math.Units.UnitConverter,
                                           ByVal base_value As Double)

        Dim area_converter As PercentConverter
        Dim p_string As String
        Dim r_string As String

        Dim p_width As Integer
        Dim r_width As Integer

        ' All updates are skipped, and the earlier texts are kept, when the converter is not a
        ' PercentConverter or when isNanOrZero is true for the base value.
        area_converter = TryCast(unit_converter, PercentConverter)
        If DoubleExtensions.isNanOrZero(base_value) Then
            area_converter = Nothing
        End If
        If area_converter IsNot Nothing Then

            area_converter.TargetIndex = 0
            p_string = String.Format(My.Resources.StandardTextFormat,
                                     New Rounding().RoundToString(area_converter.ConvertFromBase(base_value)),
                                     area_converter.getName(area_converter.TargetIndex))

            p_width = TextRenderer.MeasureText(p_string, Font).Width

            area_converter.TargetIndex = 1
            r_string = String.Format(My.Resources.StandardTextFormat,
                                     New Rounding().RoundToString(area_converter.ConvertFromBase(base_value)),
                                     area_converter.getName(area_converter.TargetIndex))

            r_width = TextRenderer.MeasureText(r_string, Font).Width


            ' Takes the wider of the two texts plus 10 pixels, so widths of 62 and 50 give 72, and
            ' passes it as argument 0 to each format; the converter's TargetIndex stays at 1
            ' afterwards.
            Dim max_w = Enumerable.Max(New Integer() {r_width, p_width}) + 10
            btn_p.Text = String.Format(My.Resources.str_span_width_span_span_width_Value, max_w, p_string)
            btn_r.Text = String.Format(My.Resources.str_span_width_span_span_width_Value1, max_w, r_string)
            lbl_metric.Text = String.Format(My.Resources.str_span_width_Unit_span_span_width, max_w)
        End If
    End Sub
End Class
