' Partial class for a control that shows one density value in six units as buttons and records
' which unit the user picks. A shared constructor checks the license before the type is used. Each
' button click stores a fixed unit index. UpdateValues converts a base value into all six units,
' measures each label and writes button and heading text with a shared column width so the values
' line up.
Imports UUBase.Common.Math.Units
Imports UUBase.Common.Math
Imports UUBase.Extensions

<System.ComponentModel.LicenseProviderAttribute(GetType(a.ca))> Partial Public Class DensityUnitSelectorControl

    ''' <summary>
    ''' Runs once before the type is first used; LicenseManager.Validate throws if no valid license
    ''' is granted, so the control can't be created without one.
    ''' </summary>
    Shared Sub New()
        System.ComponentModel.LicenseManager.Validate(GetType(DensityUnitSelectorControl))
    End Sub

    ''' <summary>
    ''' Each handler's index matches the TargetIndex that UpdateValues uses for that button's text,
    ''' so a click selects the unit the button shows: 0 sg, 1 gcc, 2 kgcm, 3 lbsft3, 4 tm3, 5 tft3.
    ''' </summary>
    Private Sub btn_tm3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_tm3.Click
        SelectedUnitIndex = 4
    End Sub

    Private Sub btn_sg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_sg.Click
        SelectedUnitIndex = 0
    End Sub

    Private Sub btn_tft3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_tft3.Click
        SelectedUnitIndex = 5
    End Sub

    Private Sub btn_lbsft3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_lbsft3.Click
        SelectedUnitIndex = 3
    End Sub

    Private Sub btn_kgcm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_kgcm.Click
        SelectedUnitIndex = 2
    End Sub

    Private Sub btn_gcc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_gcc.Click
        SelectedUnitIndex = 1
    End Sub

    Public Overrides Sub UpdateValues(ByVal unit_converter As UUBase.Common.Math.Units.UnitConverter, ByVal base_value As Double)
        Dim conv As DensityConverter = TryCast(unit_converter, DensityConverter)
        ' A NaN or zero base value is treated like a wrong converter type: the method exits and
        ' the buttons keep their previous text.
        If base_value.isNanOrZero() Then
            conv = Nothing
        End If
        If conv Is Nothing Then Exit Sub
        Dim gcc As String, kgcm As String, lbsft3 As String
        Dim sg As String, tft3 As String, tm3 As String
        Dim txt_size As Drawing.Size, txt_width As Integer
        ' TargetIndex has to be set before each ConvertFromBase and getName call, because both
        ' read it. The method leaves it at 5 afterwards.
        conv.TargetIndex = 1
        ' Text is the value rounded to the nearest 0.01 plus the unit name. Its pixel width in the
        ' control's font starts the running maximum.
        gcc = String.Format("{0} {1}", New Rounding(Rounding.RoundingOptions.Nearest, 0.01).RoundToString(conv.ConvertFromBase(base_value)), conv.getName(conv.TargetIndex))
        txt_size = TextRenderer.MeasureText(gcc, Me.Font)
        txt_width = txt_size.Width
        conv.TargetIndex = 2
        kgcm = String.Format("{0} {1}", New Rounding(Rounding.RoundingOptions.Nearest, 0.01).RoundToString(conv.ConvertFromBase(base_value)), conv.getName(conv.TargetIndex))
        txt_size = TextRenderer.MeasureText(kgcm, Me.Font)
        ' The maximum is kept so one width fits the widest of the six labels.
        txt_width = Math.Max(txt_size.Width, txt_width)

        conv.TargetIndex = 3
        lbsft3 = String.Format("{0} {1}", New Rounding(Rounding.RoundingOptions.Nearest, 0.01).RoundToString(conv.ConvertFromBase(base_value)), conv.getName(conv.TargetIndex))
        txt_size = TextRenderer.MeasureText(lbsft3, Me.Font)
        txt_width = Math.Max(txt_size.Width, txt_width)

        conv.TargetIndex = 0
        sg = String.Format("{0} {1}", New Rounding(Rounding.RoundingOptions.Nearest, 0.01).RoundToString(conv.ConvertFromBase(base_value)), conv.getName(conv.TargetIndex))
        txt_size = TextRenderer.MeasureText(sg, Me.Font)
        txt_width = Math.Max(txt_size.Width, txt_width)

        conv.TargetIndex = 4
        tm3 = String.Format("{0} {1}", New Rounding(Rounding.RoundingOptions.Nearest, 0.01).RoundToString(conv.ConvertFromBase(base_value)), conv.getName(conv.TargetIndex))
        txt_size = TextRenderer.MeasureText(tm3, Me.Font)
        txt_width = Math.Max(txt_size.Width, txt_width)

        conv.TargetIndex = 5
        tft3 = String.Format("{0} {1}", New Rounding(Rounding.RoundingOptions.Nearest, 0.01).RoundToString(conv.ConvertFromBase(base_value)), conv.getName(conv.TargetIndex))
        txt_size = TextRenderer.MeasureText(tft3, Me.Font)
        txt_width = Math.Max(txt_size.Width, txt_width)


        ' Ten pixels of padding are added. For example, widths of 60, 72 and 80 give 80 + 10 = 90
        ' for every span.
        txt_width += 10
        ' Each value sits in a span of the shared width, so the text that follows starts in the
        ' same column on every button.
        Me.btn_gcc.Text = String.Format("<span width=""{0}"">{1}</span>{2}", txt_width, gcc, My.Resources.Strings.str_span_width_span_span_width_Density)
        Me.btn_kgcm.Text = String.Format("<span width=""{0}"">{1}</span>{2}", txt_width, kgcm, My.Resources.Strings.str_span_width_span_span_width_Density1)
        Me.btn_lbsft3.Text = String.Format("<span width=""{0}"">{1}</span>{2}", txt_width, lbsft3, My.Resources.Strings.str_span_width_span_span_width_Density2)
        Me.btn_sg.Text = String.Format("<span width=""{0}"">{1}</span>{2}", txt_width, sg, My.Resources.Strings.str_span_width_span_span_width_Density3)
        Me.btn_tft3.Text = String.Format("<span width=""{0}"">{1}</span>{2}", txt_width, tft3, My.Resources.Strings.str_span_width_span_span_width_Density4)
        Me.btn_tm3.Text = String.Format("<span width=""{0}"">{1}</span>{2}", txt_width, tm3, My.Resources.Strings.str_span_width_span_span_width_Density5)

        ' The heading labels receive the same width through their format strings, keeping them in
        ' line with the buttons.
        Me.lbl_metric.Text = String.Format(My.Resources.Strings.str_span_width_Metric_span_span_width2, txt_width)
        Me.lbl_imperial.Text = String.Format(My.Resources.Strings.str_span_width_Imperial_span_span_width2, txt_width)
        Me.lbl_other.Text = String.Format(My.Resources.Strings.str_span_width_Other_span_span_width, txt_width)
    End Sub
End Class
