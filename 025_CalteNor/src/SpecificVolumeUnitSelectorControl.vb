' Relabels six unit buttons with the current specific volume converted into each unit, and records
' which unit the user picks. Each button click only sets SelectedUnitIndex on the base control to
' a fixed index. UpdateValues uses those same indices as the converter's TargetIndex when building
' each button's text, so a button always shows the unit it selects. All labels share one padded
' width, taken from text measured in the control's font, so the columns line up.
Imports UUBase.Common.Math.Units
Imports UUBase.Extensions

Partial Public Class SpecificVolumeUnitSelectorControl
    Inherits AbstractUnitSelectorControl

    ''' <summary>
    ''' Index mapping is sv=0, ccg=1, m3kg=2, ft3lb=3, m3t=4, ft3t=5. It must match the TargetIndex
    ''' used for the same button in UpdateValues, so change both together.
    ''' </summary>
    Private Sub btn_ccg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ccg.Click
        MyBase.SelectedUnitIndex = 1
    End Sub

    Private Sub btn_ft3lb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ft3lb.Click
        MyBase.SelectedUnitIndex = 3
    End Sub

    Private Sub btn_ft3t_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_ft3t.Click
        MyBase.SelectedUnitIndex = 5
    End Sub

    Private Sub btn_m3kg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_m3kg.Click
        MyBase.SelectedUnitIndex = 2
    End Sub

    Private Sub btn_m3t_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_m3t.Click
        MyBase.SelectedUnitIndex = 4
    End Sub

    Private Sub btn_sv_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_sv.Click
        MyBase.SelectedUnitIndex = 0
    End Sub

    Public Overrides Sub UpdateValues(ByVal unit_converter As UUBase.Common.Math.Units.UnitConverter, ByVal base_value As Double)
        Dim d As SpecificVolumeConverter

        Dim name_m_c As String, width_m_c As Integer
        Dim name_m_i As String, width_m_i As Integer

        Dim name_c_sv As String, width_c_sv As Integer
        Dim name_c_ft3lb As String, width_c_ft3lb As Integer
        Dim name_c_m3t As String, width_c_m3t As Integer
        Dim name_c_ft3t As String, width_c_ft3t As Integer

        Dim max_width As Integer, size As Size

        ' TryCast yields Nothing for any other converter type, so the method then leaves every
        ' label unchanged instead of failing.
        d = TryCast(unit_converter, SpecificVolumeConverter)

        ' A NaN or zero value also skips the update, which keeps whatever text the buttons last
        ' showed.
        If (base_value).isNanOrZero Then d = Nothing

        If d IsNot Nothing Then

            ' Calculate metric units and widths
            d.TargetIndex = 1
            ' ConvertFromBase and getName both depend on the TargetIndex set just before, so each
            ' block must set the index first. The value is rounded with standard options and a
            ' 0.01 argument before formatting.
            name_m_c = String.Format(My.Resources.STR_UnitFormat, New UUBase.Common.Math.Rounding(UUBase.Common.Math.Rounding.RoundingOptions.standard, 0.01).RoundToString(d.ConvertFromBase(base_value)), d.getName(d.TargetIndex))
            ' The pixel width of the finished label in the control's own font feeds the shared
            ' column width below.
            size = TextRenderer.MeasureText(name_m_c, MyBase.Font)
            width_m_c = size.Width

            d.TargetIndex = 2
            name_m_i = String.Format(My.Resources.STR_UnitFormat, New UUBase.Common.Math.Rounding(UUBase.Common.Math.Rounding.RoundingOptions.standard, 0.01).RoundToString(d.ConvertFromBase(base_value)), d.getName(d.TargetIndex))
            size = TextRenderer.MeasureText(name_m_i, MyBase.Font)
            width_m_i = size.Width

            d.TargetIndex = 4
            name_c_m3t = String.Format(My.Resources.STR_UnitFormat, New UUBase.Common.Math.Rounding(UUBase.Common.Math.Rounding.RoundingOptions.standard, 0.01).RoundToString(d.ConvertFromBase(base_value)), d.getName(d.TargetIndex))
            size = TextRenderer.MeasureText(name_c_m3t, MyBase.Font)
            width_c_m3t = size.Width

            d.TargetIndex = 3
            name_c_ft3lb = String.Format(My.Resources.STR_UnitFormat, New UUBase.Common.Math.Rounding(UUBase.Common.Math.Rounding.RoundingOptions.standard, 0.01).RoundToString(d.ConvertFromBase(base_value)), d.getName(d.TargetIndex))
            size = TextRenderer.MeasureText(name_c_ft3lb, MyBase.Font)
            width_c_ft3lb = size.Width

            d.TargetIndex = 5
            name_c_ft3t = String.Format(My.Resources.STR_UnitFormat, New UUBase.Common.Math.Rounding(UUBase.Common.Math.Rounding.RoundingOptions.standard, 0.01).RoundToString(d.ConvertFromBase(base_value)), d.getName(d.TargetIndex))
            size = TextRenderer.MeasureText(name_c_ft3t, MyBase.Font)
            width_c_ft3t = size.Width

            ' This is the last index set, so the converter is left with TargetIndex 0 after the
            ' method returns.
            d.TargetIndex = 0
            name_c_sv = String.Format(My.Resources.STR_UnitFormat, New UUBase.Common.Math.Rounding(UUBase.Common.Math.Rounding.RoundingOptions.standard, 0.01).RoundToString(d.ConvertFromBase(base_value)), d.getName(d.TargetIndex))
            size = TextRenderer.MeasureText(name_c_sv, MyBase.Font)
            width_c_sv = size.Width


            ' Example: label widths of 80, 95, 70, 88, 60 and 90 give a maximum of 95, plus 10
            ' padding makes 105.
            max_width = {width_m_c, width_m_i, width_c_m3t, width_c_ft3lb, width_c_ft3t, width_c_sv}.Max + 10

            ' max_width is argument 0 and the label is argument 1 of each resource format, so
            ' every button gets the same width.
            btn_ccg.Text = String.Format(My.Resources.str_span_width_span_span_width_Specific, max_width, name_m_c)
            btn_m3kg.Text = String.Format(My.Resources.str_span_width_span_span_width_Specific1, max_width, name_m_i)
            btn_m3t.Text = String.Format(My.Resources.str_span_width_span_span_width_Specific2, max_width, name_c_m3t)
            btn_ft3lb.Text = String.Format(My.Resources.str_span_width_span_span_width_Specific3, max_width, name_c_ft3lb)
            btn_ft3t.Text = String.Format(My.Resources.str_span_width_span_span_width_Specific4, max_width, name_c_ft3t)
            btn_sv.Text = String.Format(My.Resources.str_span_width_span_span_width_Specific5, max_width, name_c_sv)

            ' The Metric and Imperial headers receive the same width, which keeps them aligned
            ' with the buttons below them.
            lbl_metric.Text = String.Format(My.Resources.str_span_width_Metric_span_span_width7, max_width)


            lbl_imperial.Text = String.Format(My.Resources.str_span_width_Imperial_span_span_width7, max_width)
        End If
    End Sub

End Class
