Imports System.ComponentModel
Imports CalteNor
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Units

Partial Public Class BreakControl
    Inherits ControlledControl

    Public ReadOnly Property Controller As BreakController
        Get
            ' The controller is created on first access, and CalculationsUpdated is subscribed
            ' only here, once per controller instance.
            If _controller Is Nothing Then
                _controller = New BreakController
                AddHandler DirectCast(_controller, BreakController).CalculationsUpdated, AddressOf OnCalculationsUpdated
            End If
            Return DirectCast(_controller, BreakController)
        End Get
    End Property

    ''' <summary>
    ''' Overloads hides the base property, so only callers holding a BreakControl reach this setter;
    ''' setting it through the base type skips the picker wiring and refresh below.
    ''' </summary>
    Public Overloads Property GlobalSettings As GlobalSettings
        Get
            Return MyBase.GlobalSettings
        End Get
        Set(value As GlobalSettings)
            MyBase.GlobalSettings = value
            AddGlobalSettingsHandlers()
            ' Without settings there is no repository to fill the pickers from, so data sources
            ' and calculations are left as they are.
            If _global IsNot Nothing Then
                UpdateDataSources()
                UpdateCalculations()
            End If
        End Set
    End Property

#Region "Unit Calculations"

    Private Sub UpdateComponentProperties()
        ' Controls in one array are set up together with a single converter and the same
        ' arguments; moving a control to another group changes how it is shown.
        ControlExtensions.Initialize({dui_charge_diameter, dui_hole_diameter}, New LengthConverter(0), 0, 2, DisplayBaseUnits, 3)
        ControlExtensions.Initialize({dui_break_radius, dui_unit_charge_length, dui_burden, dui_spacing}, New LengthConverter(1), 1, 3, DisplayBaseUnits, 3)
        ControlExtensions.Initialize({dui_static_compressive_strength, dui_static_tensile_strength, dui_dynamic_compressive_strength, dui_dynamic_tensile_strength}, New PressureConverter(7), 7, 2, DisplayBaseUnits, 2)
        ControlExtensions.Initialize({dui_explosive_density, dui_rock_density}, New DensityConverter(1), 1, 0, DisplayBaseUnits, 3)
        ControlExtensions.Initialize({dui_explosive_detonation_pressure, dui_thermochemical_pressure}, New PressureConverter(5), 5, 2, DisplayBaseUnits, 4)
        ControlExtensions.Initialize({dui_detonation_velocity, dui_ideal_vod, dui_pwave, dui_swave, dui_crack_velocity, dui_vod_at_mid_range_diameter}, New VelocityConverter(0), 0, 1, DisplayBaseUnits, 3)
        ControlExtensions.Initialize(dui_bulk_internal_energy, New BulkEnergyConverter(BulkEnergy.unit.KJ_PER_KG, BulkEnergy.unit.MJ_PER_KG), 0, 1, DisplayBaseUnits, 2)
        ControlExtensions.Initialize(dui_current_pattern_sb_ratio, New PercentConverter(Percent.Unit.PERCENT), 1, 1, DisplayBaseUnits, 2)
        ' This is the only group set up without DisplayBaseUnits.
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
        ' Both pickers are filled from ActiveRepository; when the settings are Nothing they stay
        ' empty and get no selection handlers.
        If _global IsNot Nothing Then
            cbo_explosive.Initialize(_global.ActiveRepository.Explosives.Items(), DisplayBaseUnits)
            AddHandler cbo_explosive.SelectedIndexChanged, AddressOf OnExplosiveChanged

            cbo_rock.Initialize(_global.ActiveRepository.Rocks.Items(), DisplayBaseUnits)
            AddHandler cbo_rock.SelectedIndexChanged, AddressOf RockChanged
        End If
    End Sub

#End Region

    Private Sub UpdateDataSources()
        ' Units and decimals are applied first, so the inputs already use the current unit system
        ' when the data sources are set.
        UpdateComponentProperties()
        VariationValuesGrid.DisplayBaseUnits = DisplayBaseUnits
        VariationValuesGrid.Title = My.Resources.UI_Strings.str_Calculated_Break_Values

        ' Display units and title are assigned before InitializeData runs.
        VariationValuesGrid.InitializeData()
        chart_break_extent.DisplayBaseUnits = DisplayBaseUnits
        chart_variance.DisplayBaseUnits = DisplayBaseUnits
        AddGlobalSettingsHandlers()

        ' The labels run from mean minus two standard deviations up to mean plus two.
        ' SelectedBreakModelVariationIndex selects by position in this list, so index 2 is the
        ' mean and the order must stay as it is.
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

End Class
