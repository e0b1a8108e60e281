' Sets up the view's numeric unit-input controls, grouped by physical quantity, so each group
' converts between a base unit and a target unit. Each call hands one control or an array of
' controls to ControlExtensions.Initialize with a converter, a base unit or index, a target unit
' or index, the view's DisplayBaseUnits value and a trailing number. Most groups get a newly
' constructed converter. The scaled-distance group instead uses the converter the controller
' currently holds, so Controller must be assigned before InitializeUnitInputs runs. The class is
' partial and inherits ControlledControl.
Imports calmeZo.Aegis.Rock
Imports calmeZo.Utilities
Imports calmeZo.Aegis.Base
Imports calmeZo.Utilities.UserControls
Imports CalteNor
Imports UUBase.Common.Enumerations
Imports UUBase.Common.Math.Units

Partial Public Class ReflectionCalculatorView
    Inherits ControlledControl

    ''' <summary>
    ''' Every call passes the same DisplayBaseUnits value, so all groups follow that one setting.
    ''' The calls do not depend on each other; only the scaled-distance call reads the controller.
    ''' </summary>
    Private Sub InitializeUnitInputs()
        ' The two diameters form their own length group, constructed with index 0 and targeting 2.
        ' The longer distances in the next call use 1 and 3 instead, so a length control's group
        ' decides which base and target it gets.
        ControlExtensions.Initialize({Me.dui_charge_diameter,
                                      Me.dui_hole_diameter}, New LengthConverter(0), 0, 2, DisplayBaseUnits, 3)

        ControlExtensions.Initialize({Me.dui_unit_charge_length,
                                      Me.dui_pattern_burden,
                                      Me.dui_pattern_spacing,
            Me.dui_ff_to_dts,
                                      Me.dui_reflection_distance,
                                      Me.dui_distance_to_borehole}, New LengthConverter(1), 1, 3, DisplayBaseUnits, 3)
        ControlExtensions.Initialize({Me.dui_explosive_density,
                                      Me.dui_rock_density}, New DensityConverter(1), 1, 0, DisplayBaseUnits, 3)
        ' Rock strengths and the expected free-face stress share Pa as base and MPa as target. The
        ' controls suffixed 2 are in this call too, so both strength sets convert alike.
        ControlExtensions.Initialize({Me.dui_static_compressive_strength,
                                      Me.dui_dynamic_compressive_strength,
                                      Me.dui_static_tensile_strength,
                                      Me.dui_dynamic_tensile_strength,
                                      Me.dui_expected_stress_at_free_face,
                                      Me.dui_static_compressive_strength2,
                                      Me.dui_dynamic_compressive_strength2,
                                      Me.dui_static_tensile_strength2,
                                      Me.dui_dynamic_tensile_strength2}, New PressureConverter(Pressure.unit.Pa, Pressure.unit.MPa), Pressure.unit.Pa, Pressure.unit.MPa, DisplayBaseUnits, 2)
        ' Detonation, thermochemical and borehole-wall pressures form a separate pressure group
        ' because their base is kPa, not Pa. Moving a control between the two pressure calls
        ' changes the base unit passed for it.
        ControlExtensions.Initialize({Me.dui_explosive_detonation_pressure,
                                      Me.dui_thermochemical_pressure,
                                      Me.dui_stress_at_borehole_wall}, New PressureConverter(Pressure.unit.kPa, Pressure.unit.MPa), Pressure.unit.kPa, Pressure.unit.MPa, DisplayBaseUnits, 4)
        ControlExtensions.Initialize({Me.dui_detonation_velocity,
                                      Me.dui_ideal_vod, dui_pwave, dui_swave, dui_crack_velocity}, New VelocityConverter(Velocity.Unit.mps, Velocity.Unit.kmps), Velocity.Unit.mps, Velocity.Unit.kmps, DisplayBaseUnits, 3)
        ControlExtensions.Initialize({Me.dui_thermo_chemical_energy}, New WeightEnergyConverter(WeightEnergy.unit.MJ_kg, WeightEnergy.unit.cal_g), WeightEnergy.unit.MJ_kg, WeightEnergy.unit.cal_g, DisplayBaseUnits, 2)
        ' Here the base and target are the same unit, as in the time and angle calls below. These
        ' controls still go through the same initialization path as the others.
        ControlExtensions.Initialize({Me.dui_pattern_sb_ratio,
                                      Me.dui_csbtsb}, New PercentConverter(Percent.Unit.percent, Percent.Unit.percent), Percent.Unit.percent, Percent.Unit.percent, DisplayBaseUnits, 3)
        ControlExtensions.Initialize({Me.dui_time_to_free_face}, New TimeConverter(Time.unit.ms, Time.unit.ms), Time.unit.ms, Time.unit.ms, DisplayBaseUnits, 2)
        ControlExtensions.Initialize({Me.dui_unit_charge_volume,
                                      Me.dui_hyperbolic_volume}, New VolumeConverter(Volume.Unit.m3, Volume.Unit.L), Volume.Unit.m3, Volume.Unit.L, DisplayBaseUnits, 2)
        ControlExtensions.Initialize({Me.dui_unit_charge_weight}, New WeightConverter(Weight.unit.kg, Weight.unit.gr), Weight.unit.kg, Weight.unit.gr, DisplayBaseUnits, 2)
        ' This call and the next two pass a single control rather than an array, and they give the
        ' units as numeric indices rather than named enumeration members.
        ControlExtensions.Initialize(Me.dui_hyperbolic_powder_factor_mass, New PowderFactorConverter(0), 0, 1, DisplayBaseUnits, 2)
        ControlExtensions.Initialize(Me.dui_hyperbolic_tonnage, New WeightConverter(5), 5, 4, DisplayBaseUnits, 2)
        ControlExtensions.Initialize(Me.dui_hyperbolic_powder_factor_volume, New HyperbolicPowderFactorByVolumeConverter(0), 0, 1, DisplayBaseUnits, 2)
        ControlExtensions.Initialize({Me.dui_unit_charge_energy}, New EnergyConverter(Energy.unit.J, Energy.unit.kJ), Energy.unit.J, Energy.unit.kJ, DisplayBaseUnits, 2)
        ' The scaled-distance outputs take Controller.CurrentSDConverter together with its
        ' BaseIndex and TargetIndex, so Controller must not be Nothing at this point. The two
        ' indices are read once, when this call runs.
        ControlExtensions.Initialize({Me.dui_boreholewall_sd,
                                      Me.dui_burden_scaled_distance,
                                      Me.dui_intercept_sts,
                                      Me.dui_intercept_scs,
                                      Me.dui_intercept_dts,
                                      Me.dui_intercept_dcs,
                                      Me.dui_intersect_free_face_dcs,
                                      Me.dui_intersect_free_face_scs,
                                      Me.dui_intersect_free_face_dts,
                                      Me.dui_intersect_free_face_sts}, Me.Controller.CurrentSDConverter, Me.Controller.CurrentSDConverter.BaseIndex, Me.Controller.CurrentSDConverter.TargetIndex, DisplayBaseUnits, 2)
        ControlExtensions.Initialize({Me.dui_internal_surface_area, Me.dui_hyperbolic_area}, New AreaConverter(Area.Unit.m2, Area.Unit.cm2), Area.Unit.m2, Area.Unit.cm2, DisplayBaseUnits, 2)

        ' Peak particle velocities get their own VelocityConverter instance, separate from the
        ' wave and detonation velocities above, and pass 2 instead of 3 as the trailing argument.
        ControlExtensions.Initialize({Me.dui_ppv_dcs,
                                      Me.dui_ppv_dts,
                                      Me.dui_ppv_scs,
                                      Me.dui_ppv_sts,
                                      Me.dui_expected_ppv_free_face,
                                      Me.dui_ppv_borehole_wall}, New VelocityConverter(Velocity.Unit.mps, Velocity.Unit.kmps), Velocity.Unit.mps, Velocity.Unit.kmps, DisplayBaseUnits, 2)
        ' Energy factor by volume and by mass use different converter types, MJ/m3 to cal/g/cm3
        ' and MJ/kg to cal/g, so they stay in separate calls.
        ControlExtensions.Initialize({Me.dui_energy_factor}, New BulkEnergyConverter(BulkEnergy.unit.MJ_m3, BulkEnergy.unit.cal_g_cm3), BulkEnergy.unit.MJ_m3, BulkEnergy.unit.cal_g_cm3, DisplayBaseUnits, 2)
        ControlExtensions.Initialize({Me.dui_energy_factor_mass}, New HyperbolicEnergyFactorByMassConverter(HyperbolicEnergyFactorByMass.unit.MJ_kg, HyperbolicEnergyFactorByMass.unit.cal_g), HyperbolicEnergyFactorByMass.unit.MJ_kg, HyperbolicEnergyFactorByMass.unit.cal_g, DisplayBaseUnits, 2)

        ControlExtensions.Initialize({Me.dui_breakout_angle}, New AngleConventionConverter(AngleConvention.Unit.Deg, AngleConvention.Unit.Deg), AngleConvention.Unit.Deg, AngleConvention.Unit.Deg, DisplayBaseUnits, 2)
        ControlExtensions.Initialize({Me.dui_impulse_force}, New ForceSecondUnitConverter(0), 4, 1, DisplayBaseUnits, 2)

    End Sub

End Class
