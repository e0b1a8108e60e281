' Connects the break-step control to its BreakStepController and turns the controller's results
' into the variation grid and two charts. Reading Controller creates and attaches a controller if
' none is held, and Attach subscribes OnCalculationsUpdated, so every CalculationsUpdated event
' refreshes the grid, the zone chart and the variance chart. Setting GlobalSettings calls the base
' setter, then, when _global is not Nothing, runs InitializeControl and SetEnableDisableState. The
' strength picker writes its selected index back to the controller, which can then raise new
' results.
Imports calmeZo.GlobalResources.Units
Imports UUBase.Common.Math.Units
Imports calmeZo.GlobalResources
Imports calmeZo.GlobalResources.Localization
Imports CalteNor

Partial Public Class BreakStepControl
    Inherits Aegis.ControlledControl

    ''' <summary>
    ''' The controller is created on first access unless one was attached, and its CalculationsUpdated
    ''' handler is attached once, when it is taken.
    ''' </summary>
    Public ReadOnly Property Controller As BreakStepController
        Get
            ' Lazy creation goes through Attach, so a new controller gets the same
            ' CalculationsUpdated subscription as one supplied from a saved workbook.
            If _controller Is Nothing Then Attach(New BreakStepController)

            Return DirectCast(_controller, BreakStepController)
        End Get
    End Property

    ''' <summary>The step shown on a saved controller (a workbook opened); attached before the settings are set.</summary>
    Friend Sub Attach(controller As BreakStepController)
        _controller = controller
        ' Subscribing here, not in the getter, means an attached controller also drives the grid
        ' and charts.
        AddHandler controller.CalculationsUpdated, AddressOf OnCalculationsUpdated
    End Sub

    Public Overloads Property GlobalSettings As GlobalSettings
        Get
            Return MyBase.GlobalSettings
        End Get
        Set(value As GlobalSettings)

            ' The base setter runs first, and only after it is the _global check made.
            MyBase.GlobalSettings = value

            If _global IsNot Nothing Then

                ' This runs on every assignment that passes the check, so InitializeControl can
                ' run more than once.
                Call InitializeControl()

                SetEnableDisableState()

            End If
        End Set
    End Property

    Private Sub InitializeControl()
        UpdateAllControlsWithBaseUnits()
        VariationValuesGrid.DisplayBaseUnits = DisplayBaseUnits
        VariationValuesGrid.Title = My.Resources.UI_Strings.str_Calculated_Break_Values

        ' InitializeData comes after DisplayBaseUnits and Title are set on the grid.
        VariationValuesGrid.InitializeData()

        chart_break_extent.DisplayBaseUnits = DisplayBaseUnits
        chart_variance.DisplayBaseUnits = DisplayBaseUnits


        btn_open_explosive.Visible = True
        btn_open_rock.Visible = True
        btn_open_explosive_calculator.Visible = True

        ' The items are variation names 0 and 1, then Mean, then variation names 2 and 3. So
        ' picker index 2 is the mean and picker index 3 shows variation name 2. The starting
        ' selection comes from the controller.
        Call cbo_strength_values.Initialize({Controller.GetBreakModelVariationName(0), Controller.GetBreakModelVariationName(1), My.Resources.UI_Strings.str_Mean, Controller.GetBreakModelVariationName(2), Controller.GetBreakModelVariationName(3)}, Controller.SelectedBreakModelVariationIndex, True)
        ' Removing before adding keeps a single subscription when InitializeControl runs again.
        RemoveHandler cbo_strength_values.SelectedFitValueChanged, AddressOf OnCalculateNewBreakingValuesWithNewSelectedStrengthValues
        AddHandler cbo_strength_values.SelectedFitValueChanged, AddressOf OnCalculateNewBreakingValuesWithNewSelectedStrengthValues

        CircleOverlapFigure1.LengthTargetUnit = If(DisplayBaseUnits, 1, 3)
    End Sub

    ''' <summary>New results of the calculator: the variation grid and both charts follow.</summary>
    Private Sub OnCalculationsUpdated(sender As Object, e As EventArgs)
        ' The dictionary is fetched once and given to both the grid and the variance chart, so
        ' both show the same set of variations.
        Dim variation_results = Controller.GetBreakModelVariations()
        VariationValuesGrid.UpdateBreakCalculatorGrid(variation_results)
        update_summary_results(Controller.GetMainBreakModel())
        update_variation_results(variation_results)
    End Sub

    ''' <summary>The strength picker chooses the break model variation (position 2 is the mean).</summary>
    Private Sub OnCalculateNewBreakingValuesWithNewSelectedStrengthValues(sender As Object, e As EventArgs)
        ' The index is passed unchanged, so the controller sees picker positions. For example,
        ' choosing index 3 selects the item labelled GetBreakModelVariationName(2).
        Controller.SelectedBreakModelVariationIndex = cbo_strength_values.SelectedIndex
    End Sub

    ''' <summary>Break radii of the zones of the calculated break.</summary>
    Private Sub update_summary_results(mainBreakModel As UUBase.Common.Core.Break.BreakModel2)
        ' Clearing before the Nothing check leaves an empty chart rather than stale zones when
        ' there is no main model.
        chart_break_extent.ClearChart()
        If mainBreakModel Is Nothing Then Return
        chart_break_extent.AddBreakZoneFitSeries(mainBreakModel, BreakStepController.Title)
    End Sub

    ''' <summary>Tonnages of the zones, one series per rock strength variation.</summary>
    Private Sub update_variation_results(breaks As Dictionary(Of String, UUBase.Common.Core.Break.BreakModel2))
        ' Cleared before the Nothing check for the same reason, so a missing dictionary empties
        ' the chart.
        chart_variance.ClearChart()
        If breaks Is Nothing Then Return
        For Each variation In breaks
            ' Each dictionary key becomes the name of its chart series.
            chart_variance.AddFitSeries(variation.Value, variation.Key)
        Next
    End Sub

    Private Sub UpdateAllControlsWithBaseUnits()
        ' Inputs are grouped so each group shares one converter and the same numeric settings, and
        ' each call passes DisplayBaseUnits except the overlap group.
        ControlExtensions.Initialize(New DoubleUnitInput3() {dui_charge_diameter, dui_hole_diameter}, New LengthConverter(0), 0, 2, DisplayBaseUnits, 3)
        ControlExtensions.Initialize(New DoubleUnitInput3() {dui_break_radius, dui_unit_charge_length, dui_burden, dui_spacing}, New LengthConverter(1), 1, 3, DisplayBaseUnits, 3)
        ControlExtensions.Initialize(New DoubleUnitInput3() {dui_static_compressive_strength, dui_static_tensile_strength}, New PressureConverter(7), 7, 2, DisplayBaseUnits, 2)
        ControlExtensions.Initialize(New DoubleUnitInput3() {dui_explosive_detonation_pressure, dui_thermochemical_pressure}, New PressureConverter(5), 5, 2, DisplayBaseUnits, 4)
        ControlExtensions.Initialize(dui_current_pattern_sb_ratio, New PercentConverter(UUBase.Common.Math.Units.Percent.Unit.Fraction), 1, 1, DisplayBaseUnits, 2)
        ControlExtensions.Initialize(New DoubleUnitInput3() {dui_hole_spacing_overlap, dui_burden_overlap}, New PercentConverter(UUBase.Common.Math.Units.Percent.Unit.Fraction), 0, 2)
        ControlExtensions.Initialize(dui_time_to_free_face, New TimeConverter(1), 1, 1, DisplayBaseUnits, 2)
        ControlExtensions.Initialize(dui_unit_charge_volume, New VolumeConverter(0), 0, 1, DisplayBaseUnits, 2)
        ControlExtensions.Initialize(dui_unit_charge_weight, New WeightConverter(0), 0, 1, DisplayBaseUnits, 2)
        ControlExtensions.Initialize(dui_unit_charge_energy, New EnergyConverter(0), 0, 1, DisplayBaseUnits, 2)
        ControlExtensions.Initialize(New DoubleUnitInput3() {dui_internal_surface_area}, New AreaConverter(UUBase.Common.Math.Units.Area.Unit.SquareMeter, UUBase.Common.Math.Units.Area.Unit.SquareFeet), 0, 1, DisplayBaseUnits, 2)
        ControlExtensions.Initialize(New DoubleUnitInput3() {dui_impulse_force}, New ForceSecondUnitConverter(0), 4, 1, DisplayBaseUnits, 2)

        ' Repeats the assignment made at the end of InitializeControl, with the same
        ' DisplayBaseUnits choice.
        CircleOverlapFigure1.LengthTargetUnit = If(DisplayBaseUnits, 1, 3)
    End Sub

End Class
