' Shows one volume value in three units, each on its own button, so the user can pick the unit.
' UpdateValues sets a shared VolumeConverter to target indices 0, 2 and 1 in turn, formats each
' converted value with its unit name, and measures each text's pixel width. Every button and
' header label is then formatted with the widest of those widths. The click handlers only set
' SelectedUnitIndex.
Imports UUBase.Common.Math.Units
Imports UUBase.Extensions

Public Class VolumeUnitSelectorControl
    Inherits AbstractUnitSelectorControl

    ''' <summary>
    ''' Index mapping used by the handlers: 0 is btn_cm, 1 is btn_cft, 2 is btn_cc.
    ''' </summary>
    Private Sub switchCcClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cc.Click
        SelectedUnitIndex = 2
    End Sub

    Private Sub switchCmClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cm.Click
        SelectedUnitIndex = 0
    End Sub

    Private Sub switchCftClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cft.Click
        SelectedUnitIndex = 1
    End Sub

    Public Overrides Sub UpdateValues(ByVal unit_converter As UnitConverter, ByVal base_value As Double)
        Dim volume As VolumeConverter = TryCast(unit_converter, VolumeConverter)

        Dim cm_text As String
        Dim cm_text_size As Integer
        Dim cc_text As String
        Dim cc_text_size As Integer
        Dim cft_text As String
        Dim cft_text_size As Integer
        Dim max_text_size As Integer

        ' A NaN or zero value, or a converter that is not a VolumeConverter, returns early and
        ' leaves every label unchanged.
        If (base_value.isNanOrZero()) Then
            volume = Nothing
        End If
        If volume Is Nothing Then
            Return
        End If

        ' This changes TargetIndex on the caller's converter and leaves it at 1 on return. Each
        ' block must set it before calling ConvertFromBase and getName.
        volume.TargetIndex = 0
        cm_text = String.Format(My.Resources.Strings.str_convert_value_and_text, New UUBase.Common.Math.Rounding(UUBase.Common.Math.Rounding.RoundingOptions.NO_ROUNDING, 0.01).RoundToString(volume.ConvertFromBase(base_value)), volume.getName(volume.TargetIndex))
        cm_text_size = TextRenderer.MeasureText(cm_text, Font).Width

        volume.TargetIndex = 2
        cc_text = String.Format(My.Resources.Strings.str_convert_value_and_text, New UUBase.Common.Math.Rounding(UUBase.Common.Math.Rounding.RoundingOptions.NO_ROUNDING, 0.01).RoundToString(volume.ConvertFromBase(base_value)), volume.getName(volume.TargetIndex))
        cc_text_size = TextRenderer.MeasureText(cc_text, Font).Width

        volume.TargetIndex = 1
        cft_text = String.Format(My.Resources.Strings.str_convert_value_and_text, New UUBase.Common.Math.Rounding(UUBase.Common.Math.Rounding.RoundingOptions.NO_ROUNDING, 0.01).RoundToString(volume.ConvertFromBase(base_value)), volume.getName(volume.TargetIndex))
        cft_text_size = TextRenderer.MeasureText(cft_text, Font).Width

        ' The widest measured text plus 10 pixels. For example, widths 80, 95 and 70 give 105.
        max_text_size = Enumerable.Max(New Integer() {cm_text_size, cc_text_size, cft_text_size}) + 10

        btn_cc.Text = String.Format(My.Resources.Strings.str_span_width_span_span_width_Volume, max_text_size, cc_text)
        btn_cm.Text = String.Format(My.Resources.Strings.str_span_width_span_span_width_Volume1, max_text_size, cm_text)
        btn_cft.Text = String.Format(My.Resources.Strings.str_span_width_span_span_width_Volume2, max_text_size, cft_text)

        ' The headers get the same width, so they line up with the buttons.
        lbl_metric.Text = String.Format(My.Resources.Strings.str_span_width_Metric_span_span_width2, max_text_size)
        lbl_imperial.Text = String.Format(My.Resources.Strings.str_span_width_Imperial_span_span_width2, max_text_size)
    End Sub
End Class
