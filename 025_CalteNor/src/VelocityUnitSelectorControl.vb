' Shows one velocity converted into four units on buttons and records which unit the user picks. A
' button click stores a fixed index in the inherited SelectedUnitIndex, and each index matches the
' converter TargetIndex used to build that button's text. UpdateValues gives every button and
' label the widest measured text width so they line up. As a side effect, it leaves the passed
' converter's TargetIndex at 3.
Imports UUBase.Common.Math.Units
Imports UUBase.Common.Math
Imports DevComponents.DotNetBar
Imports UUBase
Imports UUBase.Extensions

<ComponentModel.LicenseProvider(GetType(ControlLicenser))> _
Public Class VelocityUnitSelectorControl
    Inherits AbstractUnitSelectorControl

    ''' <summary>
    ''' Runs once for the type before its first use; LicenseManager.Validate throws if the licence
    ''' check fails.
    ''' </summary>
    Shared Sub New()
        ComponentModel.LicenseManager.Validate(GetType(VelocityUnitSelectorControl))
    End Sub

    Private Sub btn_m_Click(sender As Object, e As EventArgs) Handles btn_m.Click
        ' Index 0 pairs with TargetIndex 0, which builds str_m; keep these handlers in step with
        ' the TargetIndex values below.
        Me.SelectedUnitIndex = 0
    End Sub

    Private Sub btn_inch_Click(sender As Object, e As EventArgs) Handles btn_inch.Click
        Me.SelectedUnitIndex = 3
    End Sub

    Private Sub btn_mm_Click(sender As Object, e As EventArgs) Handles btn_mm.Click
        Me.SelectedUnitIndex = 2
    End Sub

    Private Sub btn_ft_Click(sender As Object, e As EventArgs) Handles btn_ft.Click
        Me.SelectedUnitIndex = 1
    End Sub

    Public Overrides Sub UpdateValues(unit_converter As UnitConverter, base_value As Double)
        Dim grid_size As System.Drawing.Size

        Dim converter As VelocityConverter

        converter = TryCast(unit_converter, VelocityConverter)
        ' A NaN or zero base value is handled like a converter of the wrong type: the method
        ' returns and all texts keep their old content.
        If base_value.isNanOrZero() Then
            converter = Nothing
        End If
        If converter Is Nothing Then
            Exit Sub
        End If

        'Adjust the width of the buttons
        converter.TargetIndex = 0
        ' TargetIndex must be set first because ConvertFromBase and getName both read it.
        Dim str_m As String = String.Format("{0} {1}", New Rounding(Rounding.RoundingOptions.RoundToNextDigit, 0.01).RoundToString(converter.ConvertFromBase(base_value)), converter.getName(converter.TargetIndex))
        grid_size = TextRenderer.MeasureText(str_m, Me.Font)
        Dim m_size As Integer = grid_size.Width

        'Adjust the width of the buttons
        converter.TargetIndex = 2
        Dim str_mm As String = String.Format("{0} {1}", New Rounding(Rounding.RoundingOptions.RoundToNextDigit, 0.01).RoundToString(converter.ConvertFromBase(base_value)), converter.getName(converter.TargetIndex))
        grid_size = TextRenderer.MeasureText(str_mm, Me.Font)
        Dim mm_size As Integer = grid_size.Width

        'Adjust the width of the buttons
        converter.TargetIndex = 1
        Dim str_ft As String = String.Format("{0} {1}", New Rounding(Rounding.RoundingOptions.RoundToNextDigit, 0.01).RoundToString(converter.ConvertFromBase(base_value)), converter.getName(converter.TargetIndex))
        grid_size = TextRenderer.MeasureText(str_ft, Me.Font)
        Dim ft_size As Integer = grid_size.Width

        'Adjust the width of the buttons
        converter.TargetIndex = 3
        Dim str_inch As String = String.Format("{0} {1}", New Rounding(Rounding.RoundingOptions.RoundToNextDigit, 0.01).RoundToString(converter.ConvertFromBase(base_value)), converter.getName(converter.TargetIndex))
        grid_size = TextRenderer.MeasureText(str_inch, Me.Font)
        Dim inch_size As Integer = grid_size.Width


        ' For example, measured widths of 60, 72, 55 and 64 give 72, and the next line makes it
        ' 82.
        Dim max_width As Integer = ({m_size, mm_size, ft_size, inch_size}).Max

        max_width += 10 ' Little bit more spacing 

        ' Each format string takes the shared width as argument 0 and the unit text as argument 1.
        btn_m.Text = String.Format(My.Resources.str_span_width_span_span_width_Velocity, max_width, str_m)
        btn_mm.Text = String.Format(My.Resources.str_span_width_span_span_width_Velocity1, max_width, str_mm)
        btn_ft.Text = String.Format(My.Resources.str_span_width_span_span_width_Velocity2, max_width, str_ft)
        btn_inch.Text = String.Format(My.Resources.str_span_width_span_span_width_Velocity3, max_width, str_inch)

        ' The labels get the same width as the buttons.
        lbl_metric.Text = String.Format(My.Resources.str_span_width_Metric_span_span_width2, max_width)
        lbl_imperial.Text = String.Format(My.Resources.str_span_width_Imperial_span_span_width2, max_width)
    End Sub

End Class
