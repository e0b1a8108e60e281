' Shows one value in six weight units on buttons that share one width, and lets the user pick a
' unit by clicking. UpdateValues moves a SqrtWeightConverter through each target index in turn,
' then formats, rounds and measures each result. It then writes every button and both column
' labels using the widest measurement. Each click handler sets SelectedUnitIndex to the same index
' used to build that button's text, so the two index mappings must stay matched.
Imports System.ComponentModel
Imports DevComponents.DotNetBar.Controls
Imports DevComponents.DotNetBar

Imports UUBase
Imports UUBase.Extensions
Imports UUBase.Common.Math
Imports UUBase.Common.Math.Units

<Global.System.ComponentModel.LicenseProvider(GetType(a.ca))> _
Public Class SqrtWeightUnitSelectorControl : Inherits AbstractUnitSelectorControl

    ''' <summary>
    ''' Runs once for the type before its first use. LicenseManager.Validate throws a
    ''' LicenseException when no valid license is granted through the provider named in the class
    ''' attribute.
    ''' </summary>
    Shared Sub New()
        LicenseManager.Validate(GetType(SqrtWeightUnitSelectorControl))
    End Sub

    ''' <summary>
    ''' Leaves all button and label text unchanged when the converter is not a SqrtWeightConverter
    ''' or the base value is NaN or zero. Otherwise it rewrites the converter's TargetIndex six
    ''' times, and the index stays at 4 afterwards, so callers cannot rely on its earlier value.
    ''' </summary>
    Public Overrides Sub UpdateValues(ByVal unit_converter As UnitConverter, ByVal base_value As Double)
        Dim control_width As Size
        Dim max_btn_text_width As Int32

        Dim gr_string, g_string, t_string, kg_string, lb_string, us_tons_string As String
        Dim gr_string_width, g_string_width, t_string_width, kg_string_width, lb_string_width, us_tons_string_width As Int32

        ' update unit values
        Dim shaw_conv = TryCast(unit_converter, SqrtWeightConverter)

        ' Clearing the converter here sends NaN and zero down the same skip path as a converter of
        ' the wrong type.
        If DoubleExtensions.isNanOrZero(base_value) Then
            shaw_conv = Nothing
        End If

        If Not shaw_conv Is Nothing Then
            ' show full units
            shaw_conv.TargetIndex = 2

            ' TargetIndex is set before each ConvertFromBase and getName pair, so each string
            ' holds the value and unit name for that index. Each block rounds to 0.01 and drops
            ' trailing zeros before formatting.
            g_string = String.Format(My.Resources.str_number_space_unit, (New Rounding(Rounding.RoundingOptions.DontKeepTrailingZeros, 0.01)).RoundToString(shaw_conv.ConvertFromBase(base_value)), shaw_conv.getName(shaw_conv.TargetIndex))
            ' Measured with the control's own font, because these widths decide the common button
            ' width below.
            control_width = TextRenderer.MeasureText(g_string, Me.Font)
            g_string_width = control_width.Width

            shaw_conv.TargetIndex = 0

            kg_string = String.Format(My.Resources.str_number_space_unit, (New Rounding(Rounding.RoundingOptions.DontKeepTrailingZeros, 0.01)).RoundToString(shaw_conv.ConvertFromBase(base_value)), shaw_conv.getName(shaw_conv.TargetIndex))
            control_width = TextRenderer.MeasureText(kg_string, Me.Font)
            kg_string_width = control_width.Width

            shaw_conv.TargetIndex = 5

            t_string = String.Format(My.Resources.str_number_space_unit, (New Rounding(Rounding.RoundingOptions.DontKeepTrailingZeros, 0.01)).RoundToString(shaw_conv.ConvertFromBase(base_value)), shaw_conv.getName(shaw_conv.TargetIndex))
            control_width = TextRenderer.MeasureText(t_string, Me.Font)
            t_string_width = control_width.Width

            shaw_conv.TargetIndex = 3

            gr_string = String.Format(My.Resources.str_number_space_unit, (New Rounding(Rounding.RoundingOptions.DontKeepTrailingZeros, 0.01)).RoundToString(shaw_conv.ConvertFromBase(base_value)), shaw_conv.getName(shaw_conv.TargetIndex))
            control_width = TextRenderer.MeasureText(gr_string, Me.Font)
            gr_string_width = control_width.Width

            shaw_conv.TargetIndex = 1

            lb_string = String.Format(My.Resources.str_number_space_unit, (New Rounding(Rounding.RoundingOptions.DontKeepTrailingZeros, 0.01)).RoundToString(shaw_conv.ConvertFromBase(base_value)), shaw_conv.getName(shaw_conv.TargetIndex))
            control_width = TextRenderer.MeasureText(lb_string, Me.Font)
            lb_string_width = control_width.Width

            shaw_conv.TargetIndex = 4

            us_tons_string = String.Format(My.Resources.str_number_space_unit, (New Rounding(Rounding.RoundingOptions.DontKeepTrailingZeros, 0.01)).RoundToString(shaw_conv.ConvertFromBase(base_value)), shaw_conv.getName(shaw_conv.TargetIndex))
            control_width = TextRenderer.MeasureText(us_tons_string, Me.Font)
            us_tons_string_width = control_width.Width

            ' set button text correct width and update UI
            max_btn_text_width = {g_string_width, kg_string_width, t_string_width, lb_string_width, gr_string_width, us_tons_string_width}.Max() + 10
            ' The width passed as argument 0 is the widest of the six measured strings plus 10.
            ' For example, widths 40, 55, 48, 52, 47 and 50 give 65. Every button gets the same
            ' width, and its own unit string is argument 1.
            btn_g.Text = String.Format(My.Resources.str_span_width_span_span_width_Weight, max_btn_text_width, g_string)
            btn_kg.Text = String.Format(My.Resources.str_span_width_span_span_width_Weight1, max_btn_text_width, kg_string)
            btn_t.Text = String.Format(My.Resources.str_span_width_span_span_width_Weight2, max_btn_text_width, t_string)
            btn_gr.Text = String.Format(My.Resources.str_span_width_span_span_width_Weight3, max_btn_text_width, gr_string)
            btn_lb.Text = String.Format(My.Resources.str_span_width_span_span_width_Weight4, max_btn_text_width, lb_string)
            btn_us_tons.Text = String.Format(My.Resources.str_span_width_span_span_width_Weight5, max_btn_text_width, us_tons_string)

            ' update column width
            lbl_metric.Text = String.Format(My.Resources.str_span_width_Metric_span_span_width10, max_btn_text_width)
            ' Both column headers receive the same width value as the buttons.
            lbl_imperial.Text = String.Format(My.Resources.str_span_width_Imperial_span_span_width10, max_btn_text_width)
        End If
    End Sub

    ''' <summary>
    ''' Index 3 matches the TargetIndex used to build btn_gr's text. The other handlers follow the
    ''' same pairing: kg 0, lb 1, g 2, US tons 4, t 5.
    ''' </summary>
    Private Sub btn_gr_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_gr.Click
        SelectedUnitIndex = 3
    End Sub

    Private Sub btn_kg_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_kg.Click
        SelectedUnitIndex = 0
    End Sub

    Private Sub btn_us_tons_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_us_tons.Click
        SelectedUnitIndex = 4
    End Sub

    Private Sub btn_g_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_g.Click
        SelectedUnitIndex = 2
    End Sub

    Private Sub btn_t_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_t.Click
        SelectedUnitIndex = 5
    End Sub

    Private Sub btn_lb_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_lb.Click
        SelectedUnitIndex = 1
    End Sub

End Class
