' Lets the user pick a pressure unit from eight buttons and shows the current value converted into
' each unit on those buttons. Each click handler stores a fixed index in SelectedUnitIndex. That
' index is the same TargetIndex that UpdateValues uses for the matching button's text, so clicking
' a button selects the unit it displays. UpdateValues converts one base value into all eight units
' on the shared converter and measures the widest resulting text. It passes that width into
' resource format strings for the button and label text.
Imports DevComponents.DotNetBar.Controls
Imports UUBase.Extensions

Partial Public Class PressureUnitSelectorControl

#Region "Local Classes"

#End Region

#Region "Private Variables"

#End Region

#Region "Life"
#End Region

#Region "Methods"

#End Region

#Region "Properties (Read/Write)"

#End Region

#Region "EventHandlers"

    ''' <summary>
    ''' Indices 0 to 7 pair with btn_pa, btn_bar, btn_psi, btn_kpa, btn_kbar, btn_gpa, btn_atmo and
    ''' btn_mpa in that order. Changing one number here without the matching TargetIndex in
    ''' UpdateValues makes a button select a unit other than the one whose value it shows.
    ''' </summary>
    Private Sub btnGpa_Click(sender As Object, e As System.EventArgs) Handles btn_gpa.Click
        Me.SelectedUnitIndex = 5
    End Sub

    Private Sub btnMpa_Click(sender As Object, e As System.EventArgs) Handles btn_mpa.Click
        Me.SelectedUnitIndex = 7
    End Sub

    Private Sub btnPa_Click(sender As Object, e As System.EventArgs) Handles btn_pa.Click
        Me.SelectedUnitIndex = 0
    End Sub

    Private Sub btnBar_Click(sender As Object, e As System.EventArgs) Handles btn_bar.Click
        Me.SelectedUnitIndex = 1
    End Sub

    Private Sub btnKbar_Click(sender As Object, e As System.EventArgs) Handles btn_kbar.Click
        Me.SelectedUnitIndex = 4
    End Sub

    Private Sub btnkpa_Click(sender As Object, e As System.EventArgs) Handles btn_kpa.Click
        Me.SelectedUnitIndex = 3
    End Sub

    Private Sub btnatmo_Click(sender As Object, e As System.EventArgs) Handles btn_atmo.Click
        Me.SelectedUnitIndex = 6
    End Sub

    Private Sub btnpsi_Click(sender As Object, e As System.EventArgs) Handles btn_psi.Click
        Me.SelectedUnitIndex = 2
    End Sub

#End Region

#Region "Database"
#End Region

#Region "Common Interface"
    ''' <summary>
    ''' The converter arrives as the general UnitConverter type, but only a PressureConverter is
    ''' used. Any other converter leaves every button and label unchanged.
    ''' </summary>
    Public Overrides Sub UpdateValues(unit_converter As UUBase.Common.Math.Units.UnitConverter, base_value As Double)
        Dim pressure_converter As UUBase.Common.Math.Units.PressureConverter

        ' TryCast yields Nothing for a converter of another type, so the guard below skips the
        ' whole update.
        pressure_converter = TryCast(unit_converter, UUBase.Common.Math.Units.PressureConverter)

        ' A base value for which isNanOrZero is true also clears the converter reference. The
        ' controls then keep whatever text the previous call gave them.
        If base_value.isNanOrZero Then
            pressure_converter = Nothing
        End If

        If Not pressure_converter Is Nothing Then
            Dim text_mpa As String
            Dim text_gpa As String

            Dim text_pa As String
            Dim text_kpa As String
            Dim text_bar As String
            Dim text_atmo As String
            Dim text_kbar As String
            Dim text_psi As String

            Dim max_width As Integer

            ' TargetIndex is state on the converter that both ConvertFromBase and getName read, so
            ' it must be set before each conversion. After the call it is left at 2, which other
            ' users of the same converter instance will see.
            pressure_converter.TargetIndex = 6
            ' Each value is rounded with TwoPositions and 0.01 before formatting. The value and
            ' the unit name go into str_value_unit as its two arguments.
            text_atmo = String.Format(My.Resources.Strings.str_value_unit, New UUBase.Common.Math.Rounding(UUBase.Common.Math.Rounding.RoundingOptions.TwoPositions, 0.01).RoundToString(pressure_converter.ConvertFromBase(base_value)), pressure_converter.getName(pressure_converter.TargetIndex))
            ' The first measured width seeds max_width. The seven later units raise it through
            ' Math.Max, so the result is the widest of all eight texts in the control's current
            ' Font.
            max_width = TextRenderer.MeasureText(text_atmo, Font).Width

            pressure_converter.TargetIndex = 1
            text_bar = String.Format(My.Resources.Strings.str_value_unit, New UUBase.Common.Math.Rounding(UUBase.Common.Math.Rounding.RoundingOptions.TwoPositions, 0.01).RoundToString(pressure_converter.ConvertFromBase(base_value)), pressure_converter.getName(pressure_converter.TargetIndex))
            max_width = Math.Max(TextRenderer.MeasureText(text_bar, Font).Width, max_width)

            pressure_converter.TargetIndex = 5
            text_gpa = String.Format(My.Resources.Strings.str_value_unit, New UUBase.Common.Math.Rounding(UUBase.Common.Math.Rounding.RoundingOptions.TwoPositions, 0.01).RoundToString(pressure_converter.ConvertFromBase(base_value)), pressure_converter.getName(pressure_converter.TargetIndex))
            max_width = Math.Max(TextRenderer.MeasureText(text_gpa, Font).Width, max_width)

            pressure_converter.TargetIndex = 4
            text_kbar = String.Format(My.Resources.Strings.str_value_unit, New UUBase.Common.Math.Rounding(UUBase.Common.Math.Rounding.RoundingOptions.TwoPositions, 0.01).RoundToString(pressure_converter.ConvertFromBase(base_value)), pressure_converter.getName(pressure_converter.TargetIndex))
            max_width = Math.Max(TextRenderer.MeasureText(text_kbar, Font).Width, max_width)

            pressure_converter.TargetIndex = 3
            text_kpa = String.Format(My.Resources.Strings.str_value_unit, New UUBase.Common.Math.Rounding(UUBase.Common.Math.Rounding.RoundingOptions.TwoPositions, 0.01).RoundToString(pressure_converter.ConvertFromBase(base_value)), pressure_converter.getName(pressure_converter.TargetIndex))
            max_width = Math.Max(TextRenderer.MeasureText(text_kpa, Font).Width, max_width)

            pressure_converter.TargetIndex = 7
            text_mpa = String.Format(My.Resources.Strings.str_value_unit, New UUBase.Common.Math.Rounding(UUBase.Common.Math.Rounding.RoundingOptions.TwoPositions, 0.01).RoundToString(pressure_converter.ConvertFromBase(base_value)), pressure_converter.getName(pressure_converter.TargetIndex))
            max_width = Math.Max(TextRenderer.MeasureText(text_mpa, Font).Width, max_width)

            pressure_converter.TargetIndex = 0
            text_pa = String.Format(My.Resources.Strings.str_value_unit, New UUBase.Common.Math.Rounding(UUBase.Common.Math.Rounding.RoundingOptions.TwoPositions, 0.01).RoundToString(pressure_converter.ConvertFromBase(base_value)), pressure_converter.getName(pressure_converter.TargetIndex))
            max_width = Math.Max(TextRenderer.MeasureText(text_pa, Font).Width, max_width)

            pressure_converter.TargetIndex = 2
            text_psi = String.Format(My.Resources.Strings.str_value_unit, New UUBase.Common.Math.Rounding(UUBase.Common.Math.Rounding.RoundingOptions.TwoPositions, 0.01).RoundToString(pressure_converter.ConvertFromBase(base_value)), pressure_converter.getName(pressure_converter.TargetIndex))
            max_width = Math.Max(TextRenderer.MeasureText(text_psi, Font).Width, max_width)

            ' Extra padding goes onto the widest text. For example, if the measured widths peak at
            ' 64, every format string below receives 74.
            max_width += 10

            ' Each button has its own format string, which receives the shared width as argument 0
            ' and that unit's text as argument 1.
            btn_atmo.Text = String.Format(My.Resources.Strings.str_span_width_span_span_width_Pressure, max_width, text_atmo)
            btn_bar.Text = String.Format(My.Resources.Strings.str_span_width_span_span_width_Pressure1, max_width, text_bar)
            btn_gpa.Text = String.Format(My.Resources.Strings.str_span_width_span_span_width_Pressure2, max_width, text_gpa)
            btn_kbar.Text = String.Format(My.Resources.Strings.str_span_width_span_span_width_Pressure3, max_width, text_kbar)
            btn_kpa.Text = String.Format(My.Resources.Strings.str_span_width_span_span_width_Pressure4, max_width, text_kpa)
            btn_mpa.Text = String.Format(My.Resources.Strings.str_span_width_span_span_width_Pressure5, max_width, text_mpa)
            btn_pa.Text = String.Format(My.Resources.Strings.str_span_width_span_span_width_Pressure6, max_width, text_pa)
            btn_psi.Text = String.Format(My.Resources.Strings.str_span_width_span_span_width_Pressure7, max_width, text_psi)

            ' The labels receive only the shared width, so they are sized from the same
            ' measurement as the buttons.
            lbl_Pascal.Text = String.Format(My.Resources.Strings.str_span_width_Pascal_span_span_width, max_width)
            lbl_bar.Text = String.Format(My.Resources.Strings.str_span_width_Bar_span_span_width_Details, max_width)
            lbl_others.Text = String.Format(My.Resources.Strings.str_span_width_Others_span_span_width, max_width)
        End If
    End Sub
#End Region

End Class
