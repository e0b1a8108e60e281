' Lets the user pick one of four length units (m, mm, ft, inch) by clicking buttons whose captions
' show the current value in each unit. Each click handler only writes the matching LengthConverter
' index into SelectedUnitIndex. UpdateValues converts one base value into every unit and measures
' each caption with the control's font. It passes the widest width plus a margin to resource
' format strings, so all four buttons and both group labels share one column width. It selects
' units by setting the converter's TargetIndex, so each full run changes the converter it was
' given.
Option Strict On

Imports System.Windows.Forms
Imports DevComponents.DotNetBar
Imports UUBase.Common.Math
Imports UUBase.Common.Math.Units
Imports UUBase.Extensions

Public Class LengthUnitSelectorControl

#Region " Events Listener "

    ''' <summary>
    ''' The four handlers differ only in the index constant they assign.
    ''' </summary>
    Private Sub btn_m_Click(sender As Object, e As EventArgs) Handles btn_m.Click

        Me.SelectedUnitIndex = LengthConverter.IDX_m

    End Sub

    Private Sub btn_mm_Click(sender As Object, e As EventArgs) Handles btn_mm.Click

        Me.SelectedUnitIndex = LengthConverter.IDX_mm

    End Sub

    Private Sub btn_ft_Click(sender As Object, e As EventArgs) Handles btn_ft.Click

        Me.SelectedUnitIndex = LengthConverter.IDX_ft

    End Sub

    Private Sub btn_inch_Click(sender As Object, e As EventArgs) Handles btn_inch.Click

        Me.SelectedUnitIndex = LengthConverter.IDX_inch

    End Sub

#End Region

    Public Overrides Sub UpdateValues(unit_converter As UnitConverter, base_value As Double)

        Dim lenConverter As LengthConverter = TryCast(unit_converter, LengthConverter)
        ' Captions stay as they were when the converter is not a LengthConverter or base_value
        ' fails isNanOrZero; a full run leaves the converter's TargetIndex at IDX_inch.
        If base_value.isNanOrZero Then
            lenConverter = Nothing
        End If
        If lenConverter Is Nothing Then Return

        'RE-WRITE LABELS
        'obtain the unit to be displayed (MKS)
        lenConverter.TargetIndex = LengthConverter.IDX_m
        ' Every caption is built this way: the value is rounded with a 0.01 step and the unit name
        ' follows in brackets. getName reads TargetIndex and ConvertFromBase takes no unit
        ' argument, so TargetIndex must be set before these calls.
        Dim str_length_m As String = String.Format("{0} [{1}]", New Rounding(Rounding.RoundingOptions.Normal, 0.01).RoundToString(lenConverter.ConvertFromBase(base_value)), lenConverter.getName(lenConverter.TargetIndex))

        'measures the width of the text
        Dim scale As Size = TextRenderer.MeasureText(str_length_m, Me.Font)
        ' The running maximum starts at the metre caption's width, and each later caption can only
        ' widen it.
        Dim max_width As Integer = scale.Width

        'calculates the val of the other values in mm
        lenConverter.TargetIndex = LengthConverter.IDX_mm
        Dim str_length_mm As String = String.Format("{0} [{1}]", New Rounding(Rounding.RoundingOptions.Normal, 0.01).RoundToString(lenConverter.ConvertFromBase(base_value)), lenConverter.getName(lenConverter.TargetIndex))
        scale = TextRenderer.MeasureText(str_length_mm, Me.Font)
        max_width = Math.Max(scale.Width, max_width)

        'calculates the val of the other values in ft
        lenConverter.TargetIndex = LengthConverter.IDX_ft
        Dim str_length_ft As String = String.Format("{0} [{1}]", New Rounding(Rounding.RoundingOptions.Normal, 0.01).RoundToString(lenConverter.ConvertFromBase(base_value)), lenConverter.getName(lenConverter.TargetIndex))
        scale = TextRenderer.MeasureText(str_length_ft, Me.Font)
        max_width = Math.Max(scale.Width, max_width)

        'calculates the val of the other values in inch
        lenConverter.TargetIndex = LengthConverter.IDX_inch
        Dim str_length_inch As String = String.Format("{0} [{1}]", New Rounding(Rounding.RoundingOptions.Normal, 0.01).RoundToString(lenConverter.ConvertFromBase(base_value)), lenConverter.getName(lenConverter.TargetIndex))
        scale = TextRenderer.MeasureText(str_length_inch, Me.Font)

        'Step2.1: text measuring based on max width
        max_width = Math.Max(scale.Width, max_width)
        ' Adds a 20-pixel margin, so a widest caption measuring 84 px gives 104.
        max_width = max_width + 20

        'Step2.2 texts on buttons measuring based on max width
        btn_m.Text = String.Format(My.Resources.str_span_width_span_span_width_Length, max_width, str_length_m)
        btn_mm.Text = String.Format(My.Resources.str_span_width_span_span_width_Length1, max_width, str_length_mm)
        btn_ft.Text = String.Format(My.Resources.str_span_width_span_span_width_Length2, max_width, str_length_ft)
        btn_inch.Text = String.Format(My.Resources.str_span_width_span_span_width_Length3, max_width, str_length_inch)

        'Step2.3 texts on labels measuring
        lbl_metric.Text = String.Format(My.Resources.str_span_width_Metric_span_span_width4, max_width)
        lbl_imperial.Text = String.Format(My.Resources.str_span_width_Imperial_span_span_width4, max_width)

    End Sub

End Class
