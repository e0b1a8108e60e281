' A weight-unit picker whose six buttons each set SelectedUnitIndex to a fixed index, and whose
' UpdateValues converts one base value into six units to label those buttons. The click handlers
' and UpdateValues must use the same index for each button. The label width is shared so the
' button and heading texts line up in one column.
Imports UUBase.Common.Math.Units
Imports UUBase.Common.Math
Imports UUBase.Extensions
Imports DevComponents.DotNetBar

Partial Public Class WeightUnitSelectorControl
    Inherits AbstractUnitSelectorControl

#Region "HandleClicks"

    ''' <summary>
    ''' Index 3 is also the TargetIndex that UpdateValues uses for btn_gr's text, so a button's
    ''' label and its selection refer to the same unit.
    ''' </summary>
    Private Sub SelectGr(ByVal sender As Object, ByVal e As EventArgs) Handles btn_gr.Click
        SelectedUnitIndex = 3
    End Sub

    Private Sub SelectKg(ByVal sender As Object, ByVal e As EventArgs) Handles btn_kg.Click
        SelectedUnitIndex = 0
    End Sub

    Private Sub SelectUSTons(ByVal sender As Object, ByVal e As EventArgs) Handles btn_us_tons.Click
        SelectedUnitIndex = 4
    End Sub

    Private Sub SelectT(ByVal sender As Object, ByVal e As EventArgs) Handles btn_t.Click
        SelectedUnitIndex = 5
    End Sub

    Private Sub SelectG(ByVal sender As Object, ByVal e As EventArgs) Handles btn_g.Click
        SelectedUnitIndex = 2
    End Sub

    Private Sub SelectLb(ByVal sender As Object, ByVal e As EventArgs) Handles btn_lb.Click
        SelectedUnitIndex = 1
    End Sub

#End Region

#Region "Abstract Methods"

    ''' <summary>
    ''' Updates the values.
    ''' </summary>
    ''' <param name="unit_converter">The unit converter.</param>
    ''' <param name="base_value">The base value.</param>
    Public Overrides Sub UpdateValues(ByVal unit_converter As UnitConverter, ByVal base_value As Double)
        Dim converter = TryCast(unit_converter, WeightConverter)

        ' A NaN or zero value clears the converter, as does a unit_converter that is not a
        ' WeightConverter, so every button and label keeps its previous text.
        If base_value.isNanOrZero() Then
            converter = Nothing
        End If

        If converter IsNot Nothing Then
            ' TargetIndex is state on the converter that ConvertFromBase and getName both read, so
            ' each block sets it first. The method leaves it at 4.
            converter.TargetIndex = 2
            ' The converted value is rounded to the nearest multiple of 0.01 and followed by the
            ' unit name that getName returns for the current index.
            Dim gString = String.Format("{0:f2} {1}", New Rounding(Rounding.RoundingOptions.NearestValueToFactor, 0.01).RoundToString(converter.ConvertFromBase(base_value)), converter.getName(converter.TargetIndex))

            ' The width is measured in pixels with the control's own font, on the bare
            ' value-and-unit text without the resource wrapper.
            Dim w1 = TextRenderer.MeasureText(gString, Font).Width

            converter.TargetIndex = 0
            Dim kgString = String.Format("{0:f2} {1}", New Rounding(Rounding.RoundingOptions.NearestValueToFactor, 0.01).RoundToString(converter.ConvertFromBase(base_value)), converter.getName(converter.TargetIndex))
            Dim w2 = TextRenderer.MeasureText(kgString, Font).Width

            converter.TargetIndex = 5
            Dim tonsString = String.Format("{0:f2} {1}", New Rounding(Rounding.RoundingOptions.NearestValueToFactor, 0.01).RoundToString(converter.ConvertFromBase(base_value)), converter.getName(converter.TargetIndex))
            Dim w3 = TextRenderer.MeasureText(tonsString, Font).Width

            converter.TargetIndex = 3
            Dim grString = String.Format("{0:f2} {1}", New Rounding(Rounding.RoundingOptions.NearestValueToFactor, 0.01).RoundToString(converter.ConvertFromBase(base_value)), converter.getName(converter.TargetIndex))
            Dim w4 = TextRenderer.MeasureText(grString, Font).Width

            converter.TargetIndex = 1
            Dim lbString = String.Format("{0:f2} {1}", New Rounding(Rounding.RoundingOptions.NearestValueToFactor, 0.01).RoundToString(converter.ConvertFromBase(base_value)), converter.getName(converter.TargetIndex))
            Dim w5 = TextRenderer.MeasureText(lbString, Font).Width

            converter.TargetIndex = 4
            Dim usTonsString = String.Format("{0:f2} {1}", New Rounding(Rounding.RoundingOptions.NearestValueToFactor, 0.01).RoundToString(converter.ConvertFromBase(base_value)), converter.getName(converter.TargetIndex))
            Dim w6 = TextRenderer.MeasureText(usTonsString, Font).Width

            ' The widest of the six texts plus 10 pixels of padding becomes the shared width. For
            ' example, widths 40, 52, 61, 38, 45 and 47 give 71.
            Dim maxWidth = {w1, w2, w3, w5, w4, w6}.Max() + 10

            ' Each resource format string takes the shared width as {0} and the unit text as {1}.
            btn_g.Text = String.Format(My.Resources.str_span_width_span_span_width_Weight, maxWidth, gString)
            btn_kg.Text = String.Format(My.Resources.str_span_width_span_span_width_Weight1, maxWidth, kgString)
            btn_t.Text = String.Format(My.Resources.str_span_width_span_span_width_Weight2, maxWidth, tonsString)
            btn_gr.Text = String.Format(My.Resources.str_span_width_span_span_width_Weight3, maxWidth, grString)
            btn_lb.Text = String.Format(My.Resources.str_span_width_span_span_width_Weight4, maxWidth, lbString)
            btn_us_tons.Text = String.Format(My.Resources.str_span_width_span_span_width_Weight5, maxWidth, usTonsString)

            ' The heading labels take only the width, so they align with the button texts.
            lbl_metric.Text = String.Format(My.Resources.str_span_width_Metric_span_span_width10, maxWidth)
            lbl_imperial.Text = String.Format(My.Resources.str_span_width_Imperial_span_span_width10, maxWidth)
        End If
    End Sub

#End Region


End Class
