' Shows a spherical scaled distance in two unit systems and records which one the user picks. Each
' click handler writes a fixed index to SelectedUnitIndex: 0 for metric and 1 for imperial.
' UpdateValues fills the button captions with the converted values and gives the labels the same
' column width.
Imports UUBase.Common.Math
Imports UUBase.Common.Math.Units
Imports UUBase.Extensions
Public Partial Class SphericalScaledDistanceSelectorControl

    Private Sub btn_imperial_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_imperial.Click
        Me.SelectedUnitIndex = 1
    End Sub

    Private Sub btn_metric_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_metric.Click
        Me.SelectedUnitIndex = 0
    End Sub


    Public Overrides Sub UpdateValues(ByVal unit_converter As UnitConverter, ByVal base_value As Double)

        Dim converter As SphericalScaledDistanceConverter

        converter = TryCast(unit_converter, SphericalScaledDistanceConverter)

        ' A NaN or zero base value, or a converter that is not a SphericalScaledDistanceConverter,
        ' leaves converter as Nothing, so the whole update is skipped.
        If (base_value.isNanOrZero()) Then
            converter = Nothing
        End If

        Dim m_cm_value As String
        Dim m_cm_width As Integer
        Dim i_ft_value As String
        Dim i_ft_width As Integer


        If Not converter Is Nothing Then

            ' Each conversion first changes TargetIndex on the passed converter, so order matters.
            ' Index 0 feeds the metric texts and index 1 the imperial ones, and TargetIndex is
            ' left at 1 afterwards.
            converter.TargetIndex = 0
            m_cm_value = String.Format(My.Resources.Strings.SR_STToWithSpaceST, New Rounding(Rounding.RoundingOptions.Normal, 0.01).RoundToString(converter.ConvertFromBase(base_value)), converter.getName(converter.TargetIndex))
            m_cm_width = TextRenderer.MeasureText(m_cm_value, Me.Font).Width

            converter.TargetIndex = 1
            i_ft_value = String.Format(My.Resources.Strings.SR_STToWithSpaceST, New Rounding(Rounding.RoundingOptions.Normal, 0.01).RoundToString(converter.ConvertFromBase(base_value)), converter.getName(converter.TargetIndex))
            i_ft_width = TextRenderer.MeasureText(i_ft_value, Me.Font).Width

            ' Both texts are measured in pixels, and 10 is added to the wider one. For example, 70
            ' and 64 give 80, so the buttons and the labels share one width.
            Dim max_width = Math.Max(m_cm_width, i_ft_width) + 10

            btn_metric.Text = String.Format(My.Resources.Strings.str_span_width_span_span_width_Spherical2, max_width, m_cm_value)
            btn_imperial.Text = String.Format(My.Resources.Strings.str_span_width_span_span_width_Spherical3, max_width, i_ft_value)
            lbl_metric.Text = String.Format(My.Resources.Strings.str_span_width_Metric_span_span_width9, max_width)
            lbl_imperial.Text = String.Format(My.Resources.Strings.str_span_width_Imperial_span_span_width9, max_width)

        End If

    End Sub
End Class
