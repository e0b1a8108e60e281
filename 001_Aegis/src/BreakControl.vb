' Connects a radial break calculator user control to a BreakController. The unit inputs, the rock
' and explosive pickers and the strength-variation picker feed the controller. Each
' CalculationsUpdated event redraws the variation grid and two charts. The controller is either
' passed to the constructor or created lazily on first read of Controller, and both paths go
' through Attach, which subscribes the redraw handler. Assigning GlobalSettings fills the pickers,
' configures units and data sources, then recalculates. The overlap validators refuse candidate
' overlaps that would make spacing fall below burden, and the clipboard helpers write inputs and
' tonnages as delimited text and read input values back by name.
Imports System.ComponentModel
Imports CalteNor
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Units
Imports UUBase.Common.Core.Break

Partial Public Class BreakControl
    Inherits ControlledControl

    Public ReadOnly Property Controller As BreakController
        Get
            ' With no controller passed to the constructor, the first read creates one; the
            ' DirectCast relies on Attach being the only assignment to _controller in this class.
            If _controller Is Nothing Then Attach(New BreakController)
            Return DirectCast(_controller, BreakController)
        End Get
    End Property

    Private Sub Attach(controller As BreakController)
        ' Subscribing here means every recalculation of this controller redraws the grid and
        ' charts through OnCalculationsUpdated.
        _controller = controller
        AddHandler controller.CalculationsUpdated, AddressOf OnCalculationsUpdated
    End Sub

    Public Overloads Property GlobalSettings As GlobalSettings
        Get
            Return MyBase.GlobalSettings
        End Get
        Set(value As GlobalSettings)
            ' The base setter runs first; everything below depends on _global, and when it is
            ' Nothing no picker, unit or calculation is set up.
            MyBase.GlobalSettings = value
            AddGlobalSettingsHandlers()
            If _global IsNot Nothing Then
                ' Data sources come before the calculation so units, grid and strength picker are
                ' configured before the controller's results are drawn.
                UpdateDataSources()
                UpdateCalculations()
            End If
        End Set
    End Property

#Region "Unit Calculations"

    Private Sub UpdateComponentProperties()
        ' Each group of inputs gets one shared converter instance, so all inputs in a group are
        ' set up with the same conversion and precision arguments.
        ControlExtensions.Initialize({dui_charge_diameter, dui_hole_diameter}, New LengthConverter(0), 0, 2, DisplayBaseUnits, 3)
        ControlExtensions.Initialize({dui_break_radius, dui_unit_charge_length, dui_burden, dui_spacing}, New LengthConverter(1), 1, 3, DisplayBaseUnits, 3)
        ControlExtensions.Initialize({dui_static_compressive_strength, dui_static_tensile_strength, dui_dynamic_compressive_strength, dui_dynamic_tensile_strength}, New PressureConverter(7), 7, 2, DisplayBaseUnits, 2)
        ControlExtensions.Initialize({dui_explosive_density, dui_rock_density}, New DensityConverter(1), 1, 0, DisplayBaseUnits, 3)
        ControlExtensions.Initialize({dui_explosive_detonation_pressure, dui_thermochemical_pressure}, New PressureConverter(5), 5, 2, DisplayBaseUnits, 4)
        ControlExtensions.Initialize({dui_detonation_velocity, dui_ideal_vod, dui_pwave, dui_swave, dui_crack_velocity, dui_vod_at_mid_range_diameter}, New VelocityConverter(0), 0, 1, DisplayBaseUnits, 3)
        ControlExtensions.Initialize(dui_bulk_internal_energy, New BulkEnergyConverter(BulkEnergy.unit.KJ_PER_KG, BulkEnergy.unit.MJ_PER_KG), 0, 1, DisplayBaseUnits, 2)
        ControlExtensions.Initialize(dui_current_pattern_sb_ratio, New PercentConverter(Percent.Unit.PERCENT), 1, 1, DisplayBaseUnits, 2)
        ControlExtensions.Initialize({dui_hole_spacing_overlap, dui_burden_overlap}, New PercentConverter(Percent.Unit.PERCENT), 0, 2)
        ControlExtensions.Initialize(dui_time_to_free_face, New TimeConverter(1), 1, 1, DisplayBaseUnits, 2)
        ControlExtensions.Initialize(dui_unit_charge_volume, New VolumeConverter(0), 0, 1, DisplayBaseUnits, 2)
        ControlExtensions.Initialize(dui_unit_charge_weight, New WeightConverter(0), 0, 1, DisplayBaseUnits, 2)
        ControlExtensions.Initialize(dui_unit_charge_energy, New EnergyConverter(0), 0, 1, DisplayBaseUnits, 2)
        ControlExtensions.Initialize({dui_internal_surface_area}, New AreaConverter(Area.Unit.M2, Area.Unit.CM2), 0, 1, DisplayBaseUnits, 2)
        ControlExtensions.Initialize({dui_impulse_force}, New ForceSecondUnitConverter(0), 4, 1, DisplayBaseUnits, 2)
    End Sub

#End Region

#Region "Global Settings"

    Private Sub AddGlobalSettingsHandlers()
        If _global IsNot Nothing Then
            ' Each picker is filled before its handler is added, so a selection change raised
            ' while filling is not forwarded to the controller.
            cbo_explosive.Initialize(_global.ActiveRepository.Explosives.Items(), DisplayBaseUnits)
            AddHandler cbo_explosive.SelectedIndexChanged, AddressOf OnExplosiveSelectionChanged

            cbo_rock.Initialize(_global.ActiveRepository.Rocks.Items(), DisplayBaseUnits)
            AddHandler cbo_rock.SelectedIndexChanged, AddressOf RockChanged
        End If
    End Sub

#End Region

    Private Sub UpdateDataSources()
        UpdateComponentProperties()
        VariationValuesGrid.DisplayBaseUnits = DisplayBaseUnits
        VariationValuesGrid.Title = My.Resources.UI_Strings.str_Calculated_Break_Values

        ' Display units and title are assigned before InitializeData so the grid's data is built
        ' with them.
        VariationValuesGrid.InitializeData()
        chart_break_extent.DisplayBaseUnits = DisplayBaseUnits
        chart_variance.DisplayBaseUnits = DisplayBaseUnits

        ' The five labels run from two standard deviations below the mean to two above, so picker
        ' position 0 to 4 is the controller's variation index and the picker opens on the
        ' controller's current choice.
        cbo_strength_values.Initialize({My.Resources.UI_Strings.MeanMinusTwoStandardDeviations,
                                        My.Resources.UI_Strings.MeanMinusOneStandardDeviation,
                                        My.Resources.UI_Strings.str_Mean,
                                        My.Resources.UI_Strings.MeanPlusOneStandardDeviation,
                                        My.Resources.UI_Strings.MeanPlusTwoStandardDeviations},
                                       Controller.SelectedBreakModelVariationIndex,
                                       DisplayBaseUnits)
        AddHandler cbo_strength_values.SelectedFitValueChanged, AddressOf cbo_break_values_SelectedFitValueChanged

        CircleOverlapFigure1.LengthTargetUnit = If(DisplayBaseUnits, 1, 3)
    End Sub

    ''' <summary>
    ''' The radial break calculator of the workbook (start screen): the settings fill the explosive
    ''' and rock pickers and the units, the inputs are bound to a new BreakController and its first
    ''' calculation is shown. A saved calculator (a workbook opened) is shown on its own controller.
    ''' </summary>
    Public Sub New(globalSettings As GlobalSettings, Optional controller As BreakController = Nothing)
        MyBase.New()
        ' A supplied controller is attached before InitializeComponent, so any later read of
        ' Controller returns it instead of creating a new one.
        If controller IsNot Nothing Then Attach(controller)
        InitializeComponent()
        AddHandler btn_show_additional_values.CheckedChanged, AddressOf OnShowRockStrengths
        AddHandler btn_options.MetricUnitsClick, AddressOf DataUnitsChanged
        AddHandler btn_options.ImperialUnitsClick, AddressOf DataUnitsChanged
        AddHandler btn_options.ProjectUnitsClick, AddressOf DataUnitsChanged
        AddHandler btn_options.ControlSpecificUnitsClick, AddressOf DataUnitsChanged
        AddHandler btn_options.ShowTrailingZerosCheckedChanged, AddressOf ShowTrailingZeros
        AddHandler btn_increase_digits.Click, AddressOf IncrementDecimals
        AddHandler btn_copy.CopyCSVClick, AddressOf CopyToClipboardSemicolon
        AddHandler dui_burden.PushButtonClick, AddressOf OnBurdenOverlapOn
        ' The tensile push button enables or disables the strength inputs from the opposite of its
        ' checked state.
        AddHandler dui_static_tensile_strength.PushButtonClick, Sub(sender As Object, e As EventArgs) SetStrengthEnabledState(Not dui_static_tensile_strength.PushButtonChecked)
        ' Assigned last because the setter fills pickers and grids, which need the designer
        ' controls created above and the handlers already in place.
        Me.GlobalSettings = globalSettings
        FormatSpreadsheetGeneral()
    End Sub

    ''' <summary>The controller recalculated: the variation grid and both charts show the new break.</summary>
    Private Sub OnCalculationsUpdated(sender As Object, e As EventArgs)
        ' Variation keys become the grid's and variance chart's series names.
        Dim lMainBreakModel As BreakModel2 = Controller.GetMainBreakModel()
        Dim lBreaksList As Dictionary(Of String, BreakModel2) = Controller.GetBreakModelVariations()
        VariationValuesGrid.UpdateBreakCalculatorGrid(lBreaksList)
        UpdateBreakExtentChart(lMainBreakModel)
        UpdateVarianceChart(lBreaksList)
    End Sub

    Private Sub UpdateCalculations()
        Controller.UpdateCalculations()
    End Sub

    Private Sub RockChanged(sender As Object, e As EventArgs)
        Controller.SetDatabaseRock(cbo_rock.SelectedRock)
    End Sub

    ''' <summary>The strength picker chooses the break model variation (index 2 is the mean).</summary>
    Private Sub cbo_break_values_SelectedFitValueChanged(sender As Object, e As EventArgs)
        Controller.SelectedBreakModelVariationIndex = cbo_strength_values.SelectedIndex
    End Sub

    ''' <summary>Break radii of the zones of the calculated break.</summary>
    Private Sub UpdateBreakExtentChart(mainBreakModel As BreakModel2)
        chart_break_extent.ClearChart()
        ' Cleared before the null check, so a missing model leaves an empty chart rather than the
        ' previous break.
        If mainBreakModel Is Nothing Then Return
        chart_break_extent.AddBreakZoneFitSeries(mainBreakModel, BreakController.Title)
    End Sub

    ''' <summary>Tonnages of the zones, one series per rock strength variation.</summary>
    Private Sub UpdateVarianceChart(breaks As Dictionary(Of String, BreakModel2))
        chart_variance.ClearChart()
        If breaks Is Nothing Then Return
        ' One series per dictionary entry, titled with its key, in the dictionary's enumeration
        ' order.
        For Each variation In breaks
            chart_variance.AddFitSeries(variation.Value, variation.Key)
        Next
    End Sub

#Region "Validation"

    ''' <summary>A burden overlap that would give a pattern with spacing below burden is refused.</summary>
    Private Function isNewBurdenOverlapValid(value As Double) As UUBase.Common.String.Message
        ' Current radius, spacing, burden and spacing overlap with the candidate burden overlap in
        ' place of the stored one; the controller's two calculate flags pass through unchanged.
        Dim overlapCalculator As New UUBase.Common.Core.Break.OverlapCalculatorModel(Controller.BreakRadius, Controller.Spacing, Controller.Burden, Controller.SpacingOverlap, value, Controller.CalculateSpacingOverlap, Controller.CalculateBurdenOverlap)
        Return OverlapMessage(overlapCalculator, My.Resources.UI_Strings.str_Cannot_update_the_burden_overlap_to, value, dui_burden_overlap)
    End Function

    Private Function isNewSpacingOverlapValid(value As Double) As UUBase.Common.String.Message
        ' The mirror of the burden check: the candidate replaces the spacing overlap and the
        ' stored burden overlap is kept.
        Dim overlapCalculator As New UUBase.Common.Core.Break.OverlapCalculatorModel(Controller.BreakRadius, Controller.Spacing, Controller.Burden, value, Controller.BurdenOverlap, Controller.CalculateSpacingOverlap, Controller.CalculateBurdenOverlap)
        Return OverlapMessage(overlapCalculator, My.Resources.UI_Strings.str_Cannot_update_the_spacing_overlap_to, value, dui_hole_spacing_overlap)
    End Function

    Private Function OverlapMessage(overlapCalculator As UUBase.Common.Core.Break.OverlapCalculatorModel, format As String, value As Double, input As DoubleUnitInput3) As UUBase.Common.String.Message
        ' 0.9999 rather than 1 leaves room for rounding: a square pattern passes.
        If UUBase.Common.Core.Break.BasicPattern.CalculateSBRatio(overlapCalculator.PatternSpacing, overlapCalculator.PatternBurden) < 0.9999 Then
            ' The refused value is shown in the input's display unit, or as the raw base value
            ' when the input has no converter, followed by the input's unit text.
            Dim shown As Double = If(input.UnitConverter Is Nothing, value, input.UnitConverter.ConvertFromBase(value))
            Return New UUBase.Common.String.Message(String.Format(format, shown, input.DisplayUnitString), UUBase.Common.String.Message.MessageType.Error)
        End If
        ' An empty message of type None means the candidate is accepted.
        Return New UUBase.Common.String.Message(String.Empty, UUBase.Common.String.Message.MessageType.None)
    End Function

#End Region

#Region "Clipboard"

    ''' <summary>
    ''' The inputs (name, value in base units) and then the break of each strength variation
    ''' (crush, shatter, minimum, pattern and maximum tonnages), one row a line, columns separated
    ''' by the delimiter.
    ''' </summary>
    Private Sub CopySpreadsheetFormattedText(delimiter As Char)
        Dim text As New System.Text.StringBuilder()
        For Each input As KeyValuePair(Of String, DoubleUnitInput3) In ClipboardInputs()
            ' Values are written in base units with invariant culture so PasteFromClipboard can
            ' parse them back; a hole diameter base value of 0.1 with delimiter ";" gives the line
            ' "HoleDiameter;0.1".
            text.Append(input.Key).Append(delimiter).Append(input.Value.BaseValue.ToString(Globalization.CultureInfo.InvariantCulture)).AppendLine()
        Next
        Dim breaks As Dictionary(Of String, BreakModel2) = Controller.GetBreakModelVariations()
        If breaks IsNot Nothing AndAlso breaks.Count > 0 Then
            ' The header's first cell is left empty so the tonnage columns line up above the
            ' variation rows, whose first cell is the variation key.
            text.AppendLine(String.Join(delimiter, {String.Empty, My.Resources.UI_Strings.str_Crush, My.Resources.UI_Strings.str_Shatter,
                                                    My.Resources.UI_Strings.str_Minimum3, My.Resources.UI_Strings.str_Pattern, My.Resources.UI_Strings.str_Maximum3}))
            For Each variation In breaks
                Dim b As BreakModel2 = variation.Value
                ' Tonnages use current-culture ToString, unlike the inputs, and PasteFromClipboard
                ' never reads these rows.
                text.AppendLine(String.Join(delimiter, {variation.Key, b.CrushZoneTonnage.ToString(), b.ShatterZoneTonnage.ToString(),
                                                        b.MinimumBreakTonnage.ToString(), b.PatternBreakTonnage.ToString(), b.MaximumBreakTonnage.ToString()}))
            Next
        End If
        ' Clipboard.SetText refuses an empty string.
        If text.Length > 0 Then Clipboard.SetText(text.ToString())
    End Sub

    ''' <summary>
    ''' Reads back the input lines of a copy (name, delimiter tab or semicolon, value in base
    ''' units): each input whose name begins a line takes its value. Other lines are skipped.
    ''' </summary>
    Private Sub PasteFromClipboard()
        If Not Clipboard.ContainsText() Then Return
        Dim inputs As Dictionary(Of String, DoubleUnitInput3) = ClipboardInputs()
        ' Splitting on both CrLf and Lf accepts either line ending; blank lines are dropped.
        For Each line In Clipboard.GetText().Split({ControlChars.CrLf, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            ' Splitting on tab or semicolon lets either copy format paste back.
            Dim cells As String() = line.Split({ControlChars.Tab, ";"c})
            Dim value As Double
            ' The header row fails the key test because its first cell is empty, and a variation
            ' row fails unless its key equals an input name. "Burden;3.5" sets dui_burden to 3.5
            ' in base units, while "Burden;3,5" fails the invariant parse and is skipped.
            If cells.Length >= 2 AndAlso inputs.ContainsKey(cells(0)) AndAlso
               Double.TryParse(cells(1), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, value) Then
                inputs(cells(0)).BaseValue = value
            End If
        Next
    End Sub

    Private Function ClipboardInputs() As Dictionary(Of String, DoubleUnitInput3)
        ' Built fresh on each call; NameOf keeps the keys equal to the controller's property
        ' names, which copying writes as the first cell, so hole diameter, spacing and burden are
        ' the inputs that round-trip.
        Return New Dictionary(Of String, DoubleUnitInput3) From {
            {NameOf(BreakController.HoleDiameter), dui_hole_diameter},
            {NameOf(BreakController.Spacing), dui_spacing},
            {NameOf(BreakController.Burden), dui_burden}}
    End Function

#End Region

End Class
