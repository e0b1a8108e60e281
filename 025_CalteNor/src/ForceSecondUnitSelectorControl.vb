' Shows a force-second value in six units as a grid of buttons, and lets the user pick one of
' those units. Each click handler stores a fixed unit index that AbstractUnitSelectorControl keeps
' in SelectedUnitIndex. UpdateValues converts one base value into every unit through a
' ForceSecondUnitConverter, switching its TargetIndex before each conversion. It then measures all
' texts so that every button and heading can be given one shared width.
Imports UUBase.Common.Math.Units
Imports UUBase.Common.Math
Imports UUBase.Extensions
<Global.System.ComponentModel.LicenseProvider(GetType(Global.a.ca))>
Public Class ForceSecondUnitSelectorControl
    Inherits AbstractUnitSelectorControl

    ''' <summary>
    ''' Shared constructor, run once before the type is first used; LicenseManager.Validate throws a
    ''' LicenseException when no valid license is granted, so no instance can be created.
    ''' </summary>
    Shared Sub New()
        System.ComponentModel.LicenseManager.Validate(GetType(ForceSecondUnitSelectorControl))
    End Sub

    ''' <summary>
    ''' Each handler stores a fixed index, which must equal the TargetIndex that UpdateValues uses
    ''' for the same button (pdls is 2, lbfs 1, mns 4, ns 0, gns 5, kns 3).
    ''' </summary>
    Private Sub btn_pdls_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_pdls.Click
        SelectedUnitIndex = 2
    End Sub

    Private Sub btn_lbfs_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_lbfs.Click
        SelectedUnitIndex = 1
    End Sub

    Private Sub btn_mns_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_mns.Click
        SelectedUnitIndex = 4
    End Sub

    Private Sub btn_ns_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_ns.Click
        SelectedUnitIndex = 0
    End Sub

    Private Sub btn_gns_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_gns.Click
        SelectedUnitIndex = 5
    End Sub

    Private Sub btn_kns_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_kns.Click
        SelectedUnitIndex = 3
    End Sub

    ''' <summary>
    ''' Rebuilds every button and heading text from one base value; the texts are only rebuilt when
    ''' a ForceSecondUnitConverter is passed.
    ''' </summary>
    Public Overrides Sub UpdateValues(ByVal unit_converter As UnitConverter, ByVal base_value As Double)
        ' get units
        Dim fcpc = TryCast(unit_converter, ForceSecondUnitConverter)
        ' A NaN or zero base value, or a converter of another type, returns early and leaves the
        ' previous texts on the buttons unchanged.
        If base_value.isNanOrZero Then
            fcpc = Nothing
        End If
        If fcpc Is Nothing Then
            Return
        End If

        ' get max width
        fcpc.TargetIndex = 4
        Dim txt_mns = String.Format(My.Resources.Strings.str_value_unit, New Rounding(Rounding.RoundingOptions.Common, 0.01).RoundToString(fcpc.ConvertFromBase(base_value)), fcpc.getName(fcpc.TargetIndex))
        ' Widths are pixel sizes measured with the control's own Font, so the result follows any
        ' change of font.
        Dim textSize = TextRenderer.MeasureText(txt_mns, Font)
        Dim maxWidth As Integer = textSize.Width
        fcpc.TargetIndex = 5
        Dim txt_gns = String.Format(My.Resources.Strings.str_value_unit, New Rounding(Rounding.RoundingOptions.Common, 0.01).RoundToString(fcpc.ConvertFromBase(base_value)), fcpc.getName(fcpc.TargetIndex))
        textSize = TextRenderer.MeasureText(txt_gns, Font)
        maxWidth = Math.Max(textSize.Width, maxWidth)
        fcpc.TargetIndex = 3
        Dim txt_kns = String.Format(My.Resources.Strings.str_value_unit, New Rounding(Rounding.RoundingOptions.Common, 0.01).RoundToString(fcpc.ConvertFromBase(base_value)), fcpc.getName(fcpc.TargetIndex))
        textSize = TextRenderer.MeasureText(txt_kns, Font)
        maxWidth = Math.Max(textSize.Width, maxWidth)
        fcpc.TargetIndex = 0
        Dim txt_ns = String.Format(My.Resources.Strings.str_value_unit, New Rounding(Rounding.RoundingOptions.Common, 0.01).RoundToString(fcpc.ConvertFromBase(base_value)), fcpc.getName(fcpc.TargetIndex))
        textSize = TextRenderer.MeasureText(txt_ns, Font)
        maxWidth = Math.Max(textSize.Width, maxWidth)
        fcpc.TargetIndex = 2
        Dim txt_pdls = String.Format(My.Resources.Strings.str_value_unit, New Rounding(Rounding.RoundingOptions.Common, 0.01).RoundToString(fcpc.ConvertFromBase(base_value)), fcpc.getName(fcpc.TargetIndex))
        textSize = TextRenderer.MeasureText(txt_pdls, Font)
        maxWidth = Math.Max(textSize.Width, maxWidth)
        fcpc.TargetIndex = 1
        Dim txt_lbfs = String.Format(My.Resources.Strings.str_value_unit, New Rounding(Rounding.RoundingOptions.Common, 0.01).RoundToString(fcpc.ConvertFromBase(base_value)), fcpc.getName(fcpc.TargetIndex))
        textSize = TextRenderer.MeasureText(txt_lbfs, Font)
        maxWidth = Math.Max(textSize.Width, maxWidth)
        ' The Metric and Imperial headings share the same width, so they are measured too and can
        ' widen the column.
        textSize = TextRenderer.MeasureText(My.Resources.Strings.str_Metric, Font)
        maxWidth = Math.Max(textSize.Width, maxWidth)
        textSize = TextRenderer.MeasureText(My.Resources.Strings.str_Imperial, Font)
        maxWidth = Math.Max(textSize.Width, maxWidth)
        ' padding
        maxWidth += 10
        ' Each format string receives the shared width and the unit's text, so that all six
        ' buttons line up at one width.
        btn_ns.Text = String.Format(My.Resources.Strings.str_span_width_span_span_width_Impulse, maxWidth, txt_ns)
        btn_mns.Text = String.Format(My.Resources.Strings.str_span_width_span_span_width_Impulse1, maxWidth, txt_mns)
        btn_gns.Text = String.Format(My.Resources.Strings.str_span_width_span_span_width_Impulse2, maxWidth, txt_gns)
        btn_kns.Text = String.Format(My.Resources.Strings.str_span_width_span_span_width_Impulse3, maxWidth, txt_kns)
        btn_lbfs.Text = String.Format(My.Resources.Strings.str_span_width_span_span_width_Impulse4, maxWidth, txt_lbfs)
        btn_pdls.Text = String.Format(My.Resources.Strings.str_span_width_span_span_width_Impulse5, maxWidth, txt_pdls)
        ' The headings take only the width; their text comes from the resource string itself.
        lbl_metric.Text = String.Format(My.Resources.Strings.str_span_width_Metric_span_span_width3, maxWidth)
        lbl_imperial.Text = String.Format(My.Resources.Strings.str_span_width_Imperial_span_span_width3, maxWidth)
    End Sub
End Class
