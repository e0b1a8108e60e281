' Binds the reflection calculator view's input and result controls to properties on its Controller
' and on the controller's pattern, explosive, rock and unit-charge objects. FinishBinding clears
' each control's existing bindings before adding new ones, so it can run again without stacking
' duplicates. Value bindings push edits back to the source as soon as a control property changes.
' Visibility and read-only bindings from UUBase.Common.Databinding tie the intercept results,
' their labels, the attenuation slope and the rock strength slider to controller flags. Controller
' must be assigned before the method runs, because every line dereferences it.
Imports UUBase
Imports UUBase.Common.Databinding

Partial Public Class ReflectionCalculatorView
    Inherits ControlledControl

    ''' <summary>
    ''' Rebuilds every binding from scratch. Each Binding keeps the data-source object it was given
    ''' at construction. If the controller later replaces PatternController, ExplosiveProperties,
    ''' CurrentRockProperties or UnitChargeValues with new instances, the existing bindings keep
    ''' following the old objects until this method runs again. Each NameOf resolves at compile time
    ''' to the bare member name, so NameOf(Controller.PatternController.Spacing) yields "Spacing". A
    ''' renamed property then fails the build instead of silently breaking a binding string.
    ''' </summary>
    Private Sub FinishBinding()
        ' Clears only the bindings on the view itself. Each child control's own collection is
        ' cleared separately below.
        DataBindings.Clear()

        ' Clearing before Add is what makes repeated calls work. A control's binding collection
        ' rejects a second binding to the same property with an ArgumentException, so a second
        ' FinishBinding call would fail at the first Add without it.
        cbo_rock_type.DataBindings.Clear()
        ' The combo box raises SelectedIndexChanged, and OnPropertyChanged uses it. A new rock
        ' type choice is therefore written to SelectedRockTypeIndex at once, not after the combo
        ' box validates on losing focus, which is the default update mode. The True argument
        ' enables formatting, so values pass through the binding's format and parse steps. A
        ' failed conversion is reported through BindingComplete rather than thrown.
        cbo_rock_type.DataBindings.Add(New Binding(NameOf(cbo_rock_type.SelectedIndex), Controller, NameOf(Controller.SelectedRockTypeIndex), True, DataSourceUpdateMode.OnPropertyChanged))

        ' Hole diameter, spacing, burden and spacing-to-burden ratio bind to the PatternController
        ' object as it exists at this moment, not to Controller.
        dui_hole_diameter.DataBindings.Clear()
        dui_hole_diameter.DataBindings.Add(New Binding(NameOf(dui_hole_diameter.Value), Controller.PatternController, NameOf(Controller.PatternController.HoleDiameter), True, DataSourceUpdateMode.OnPropertyChanged))
        dui_pattern_spacing.DataBindings.Clear()
        dui_pattern_spacing.DataBindings.Add(New Binding(NameOf(dui_pattern_spacing.Value), Controller.PatternController, NameOf(Controller.PatternController.Spacing), True, DataSourceUpdateMode.OnPropertyChanged))
        dui_pattern_burden.DataBindings.Clear()
        dui_pattern_burden.DataBindings.Add(New Binding(NameOf(dui_pattern_burden.Value), Controller.PatternController, NameOf(Controller.PatternController.Burden), True, DataSourceUpdateMode.OnPropertyChanged))
        dui_pattern_sb_ratio.DataBindings.Clear()
        dui_pattern_sb_ratio.DataBindings.Add(New Binding(NameOf(dui_pattern_sb_ratio.Value), Controller.PatternController, NameOf(Controller.PatternController.SBRatio), True, DataSourceUpdateMode.OnPropertyChanged))
        ' Charge diameter binds to Controller directly, unlike hole diameter, so the two diameters
        ' are read from different objects.
        dui_charge_diameter.DataBindings.Clear()
        dui_charge_diameter.DataBindings.Add(New Binding(NameOf(dui_charge_diameter.Value), Controller, NameOf(Controller.ChargeDiameter), True, DataSourceUpdateMode.OnPropertyChanged))

        ' Charge density, detonation velocity, ideal velocity and thermochemical energy all bind
        ' to the ExplosiveProperties instance captured here.
        dui_explosive_density.DataBindings.Clear()
        dui_explosive_density.DataBindings.Add(New Binding(NameOf(dui_explosive_density.Value), Controller.ExplosiveProperties, NameOf(Controller.ExplosiveProperties.ChargeDensity), True, DataSourceUpdateMode.OnPropertyChanged))
        dui_detonation_velocity.DataBindings.Clear()
        dui_detonation_velocity.DataBindings.Add(New Binding(NameOf(dui_detonation_velocity.Value), Controller.ExplosiveProperties, NameOf(Controller.ExplosiveProperties.VODatChargeDiameter), True, DataSourceUpdateMode.OnPropertyChanged))
        dui_ideal_vod.DataBindings.Clear()
        dui_ideal_vod.DataBindings.Add(New Binding(NameOf(dui_ideal_vod.Value), Controller.ExplosiveProperties, NameOf(Controller.ExplosiveProperties.IdealDetonationVelocity), True, DataSourceUpdateMode.OnPropertyChanged))
        dui_thermo_chemical_energy.DataBindings.Clear()
        dui_thermo_chemical_energy.DataBindings.Add(New Binding(NameOf(dui_thermo_chemical_energy.Value), Controller.ExplosiveProperties, NameOf(Controller.ExplosiveProperties.ThermoChemicalEnergy), True, DataSourceUpdateMode.OnPropertyChanged))

        ' Static tensile strength binds to Controller, while the other rock strengths below bind
        ' to CurrentRockProperties.
        dui_static_tensile_strength.DataBindings.Clear()
        dui_static_tensile_strength.DataBindings.Add(New Binding(NameOf(dui_static_tensile_strength.Value), Controller, NameOf(Controller.StaticTensileStrength), True, DataSourceUpdateMode.OnPropertyChanged))
        dui_static_tensile_strength2.DataBindings.Clear()
        ' NameOf(dui_static_tensile_strength.Value) still returns just "Value", so this binds the
        ' second control's own Value property. Both controls share
        ' Controller.StaticTensileStrength. An edit in one reaches the other through the source's
        ' change notification, if the source raises it.
        dui_static_tensile_strength2.DataBindings.Add(New Binding(NameOf(dui_static_tensile_strength.Value), Controller, NameOf(Controller.StaticTensileStrength), True, DataSourceUpdateMode.OnPropertyChanged))

        dui_static_compressive_strength.DataBindings.Clear()
        ' Compressive and dynamic strengths, wave velocities, crack velocity and density bind to
        ' the CurrentRockProperties object current when this runs. A new rock type chosen in
        ' cbo_rock_type reaches these controls only if the controller changes that same object's
        ' values or this method is called again.
        dui_static_compressive_strength.DataBindings.Add(New Binding(NameOf(dui_static_compressive_strength.Value), Controller.CurrentRockProperties, NameOf(Controller.CurrentRockProperties.StaticCompressiveStrength), True, DataSourceUpdateMode.OnPropertyChanged))
        dui_static_compressive_strength2.DataBindings.Clear()
        ' Same pattern as the tensile pair: NameOf yields "Value", and both compressive strength
        ' controls share one source property.
        dui_static_compressive_strength2.DataBindings.Add(New Binding(NameOf(dui_static_compressive_strength.Value), Controller.CurrentRockProperties, NameOf(Controller.CurrentRockProperties.StaticCompressiveStrength), True, DataSourceUpdateMode.OnPropertyChanged))

        dui_pwave.DataBindings.Clear()
        dui_pwave.DataBindings.Add(New Binding(NameOf(dui_pwave.Value), Controller.CurrentRockProperties, NameOf(Controller.CurrentRockProperties.PWaveVelocity), True, DataSourceUpdateMode.OnPropertyChanged))

        dui_swave.DataBindings.Clear()
        dui_swave.DataBindings.Add(New Binding(NameOf(dui_swave.Value), Controller.CurrentRockProperties, NameOf(Controller.CurrentRockProperties.SWaveVelocity), True, DataSourceUpdateMode.OnPropertyChanged))

        dui_crack_velocity.DataBindings.Clear()
        dui_crack_velocity.DataBindings.Add(New Binding(NameOf(dui_crack_velocity.Value), Controller.CurrentRockProperties, NameOf(Controller.CurrentRockProperties.CrackVelocity), True, DataSourceUpdateMode.OnPropertyChanged))

        dui_rock_density.DataBindings.Clear()
        dui_rock_density.DataBindings.Add(New Binding(NameOf(dui_rock_density.Value), Controller.CurrentRockProperties, NameOf(Controller.CurrentRockProperties.Density), True, DataSourceUpdateMode.OnPropertyChanged))

        dui_dynamic_tensile_strength.DataBindings.Clear()
        dui_dynamic_tensile_strength.DataBindings.Add(New Binding(NameOf(dui_dynamic_tensile_strength.Value), Controller.CurrentRockProperties, NameOf(Controller.CurrentRockProperties.DynamicTensileStrength), True, DataSourceUpdateMode.OnPropertyChanged))
        dui_dynamic_tensile_strength2.DataBindings.Clear()
        ' Second dynamic tensile control, bound to the same source property as its sibling,
        ' following the same NameOf pattern.
        dui_dynamic_tensile_strength2.DataBindings.Add(New Binding(NameOf(dui_dynamic_tensile_strength.Value), Controller.CurrentRockProperties, NameOf(Controller.CurrentRockProperties.DynamicTensileStrength), True, DataSourceUpdateMode.OnPropertyChanged))

        dui_dynamic_compressive_strength.DataBindings.Clear()
        dui_dynamic_compressive_strength.DataBindings.Add(New Binding(NameOf(dui_dynamic_compressive_strength.Value), Controller.CurrentRockProperties, NameOf(Controller.CurrentRockProperties.DynamicCompressiveStrength), True, DataSourceUpdateMode.OnPropertyChanged))
        dui_dynamic_compressive_strength2.DataBindings.Clear()
        ' Second dynamic compressive control, bound to the same source property as its sibling.
        dui_dynamic_compressive_strength2.DataBindings.Add(New Binding(NameOf(dui_dynamic_compressive_strength.Value), Controller.CurrentRockProperties, NameOf(Controller.CurrentRockProperties.DynamicCompressiveStrength), True, DataSourceUpdateMode.OnPropertyChanged))

        dui_time_to_free_face.DataBindings.Clear()
        ' Time to free face, unit charge length, volume, weight, energy, internal area and impulse
        ' all come from the UnitChargeValues object. These bindings are two-way like the rest, so
        ' whether a user can edit them depends on the controls, not on this code.
        dui_time_to_free_face.DataBindings.Add(New Binding(NameOf(dui_time_to_free_face.Value), Controller.UnitChargeValues, NameOf(Controller.UnitChargeValues.TimeToFreeFace), True, DataSourceUpdateMode.OnPropertyChanged))
        dui_unit_charge_length.DataBindings.Clear()
        dui_unit_charge_length.DataBindings.Add(New Binding(NameOf(dui_unit_charge_length.Value), Controller.UnitChargeValues, NameOf(Controller.UnitChargeValues.UnitChargeLength), True, DataSourceUpdateMode.OnPropertyChanged))
        dui_unit_charge_volume.DataBindings.Clear()
        dui_unit_charge_volume.DataBindings.Add(New Binding(NameOf(dui_unit_charge_volume.Value), Controller.UnitChargeValues, NameOf(Controller.UnitChargeValues.UnitChargeVolume), True, DataSourceUpdateMode.OnPropertyChanged))
        dui_unit_charge_weight.DataBindings.Clear()
        dui_unit_charge_weight.DataBindings.Add(New Binding(NameOf(dui_unit_charge_weight.Value), Controller.UnitChargeValues, NameOf(Controller.UnitChargeValues.UnitChargeWeight), True, DataSourceUpdateMode.OnPropertyChanged))
        dui_unit_charge_energy.DataBindings.Clear()
        dui_unit_charge_energy.DataBindings.Add(New Binding(NameOf(dui_unit_charge_energy.Value), Controller.UnitChargeValues, NameOf(Controller.UnitChargeValues.UnitChargeEnergy), True, DataSourceUpdateMode.OnPropertyChanged))
        dui_internal_surface_area.DataBindings.Clear()
        dui_internal_surface_area.DataBindings.Add(New Binding(NameOf(dui_internal_surface_area.Value), Controller.UnitChargeValues, NameOf(Controller.UnitChargeValues.UnitChargeInternalArea), True, DataSourceUpdateMode.OnPropertyChanged))
        dui_impulse_force.DataBindings.Clear()
        dui_impulse_force.DataBindings.Add(New Binding(NameOf(dui_impulse_force.Value), Controller.UnitChargeValues, NameOf(Controller.UnitChargeValues.UnitChargeImpluse), True, DataSourceUpdateMode.OnPropertyChanged))

        dui_explosive_detonation_pressure.DataBindings.Clear()
        ' dui_stress_at_borehole_wall further down binds to this same DetonationPressure property,
        ' so both controls show one value.
        dui_explosive_detonation_pressure.DataBindings.Add(New Binding(NameOf(dui_explosive_detonation_pressure.Value), Controller.ExplosiveProperties, NameOf(Controller.ExplosiveProperties.DetonationPressure), True, DataSourceUpdateMode.OnPropertyChanged))
        dui_thermochemical_pressure.DataBindings.Clear()
        dui_thermochemical_pressure.DataBindings.Add(New Binding(NameOf(dui_thermochemical_pressure.Value), Controller.ExplosiveProperties, NameOf(Controller.ExplosiveProperties.ThermochemicalPressure), True, DataSourceUpdateMode.OnPropertyChanged))

        dui_csbtsb.DataBindings.Clear()
        ' From here the results bind to Controller itself: the CSB-to-TSB ratio, reflection
        ' distance, distance to borehole, the hyperbolic area, volume, tonnage, powder and energy
        ' factors, breakout angle and scaled distances.
        dui_csbtsb.DataBindings.Add(New Binding(NameOf(dui_csbtsb.Value), Controller, NameOf(Controller.CSBToTSBRatio), True, DataSourceUpdateMode.OnPropertyChanged))
        dui_reflection_distance.DataBindings.Clear()
        dui_reflection_distance.DataBindings.Add(New Binding(NameOf(dui_reflection_distance.Value), Controller, NameOf(Controller.ReflectionDistance), True, DataSourceUpdateMode.OnPropertyChanged))
        dui_distance_to_borehole.DataBindings.Clear()
        dui_distance_to_borehole.DataBindings.Add(New Binding(NameOf(dui_distance_to_borehole.Value), Controller, NameOf(Controller.DistanceToBorehole), True, DataSourceUpdateMode.OnPropertyChanged))
        dui_hyperbolic_area.DataBindings.Clear()
        dui_hyperbolic_area.DataBindings.Add(New Binding(NameOf(dui_hyperbolic_area.Value), Controller, NameOf(Controller.HyperbolicArea), True, DataSourceUpdateMode.OnPropertyChanged))
        dui_hyperbolic_volume.DataBindings.Clear()
        dui_hyperbolic_volume.DataBindings.Add(New Binding(NameOf(dui_hyperbolic_volume.Value), Controller, NameOf(Controller.HyperbolicVolume), True, DataSourceUpdateMode.OnPropertyChanged))
        dui_hyperbolic_tonnage.DataBindings.Clear()
        dui_hyperbolic_tonnage.DataBindings.Add(New Binding(NameOf(dui_hyperbolic_tonnage.Value), Controller, NameOf(Controller.HyperbolicTonnage), True, DataSourceUpdateMode.OnPropertyChanged))
        dui_hyperbolic_powder_factor_mass.DataBindings.Clear()
        dui_hyperbolic_powder_factor_mass.DataBindings.Add(New Binding(NameOf(dui_hyperbolic_powder_factor_mass.Value), Controller, NameOf(Controller.HyperbolicPowderFactorMass), True, DataSourceUpdateMode.OnPropertyChanged))
        dui_hyperbolic_powder_factor_volume.DataBindings.Clear()
        dui_hyperbolic_powder_factor_volume.DataBindings.Add(New Binding(NameOf(dui_hyperbolic_powder_factor_volume.Value), Controller, NameOf(Controller.HyperbolicPowderFactorVolume), True, DataSourceUpdateMode.OnPropertyChanged))
        dui_energy_factor.DataBindings.Clear()
        ' dui_energy_factor carries the volume-based energy factor and is paired with the
        ' mass-based one on the next binding.
        dui_energy_factor.DataBindings.Add(New Binding(NameOf(dui_energy_factor.Value), Controller, NameOf(Controller.HyperbolicEnergyFactorVolume), True, DataSourceUpdateMode.OnPropertyChanged))
        dui_energy_factor_mass.DataBindings.Clear()
        dui_energy_factor_mass.DataBindings.Add(New Binding(NameOf(dui_energy_factor_mass.Value), Controller, NameOf(Controller.HyperbolicEnergyFactorMass), True, DataSourceUpdateMode.OnPropertyChanged))
        dui_breakout_angle.DataBindings.Clear()
        dui_breakout_angle.DataBindings.Add(New Binding(NameOf(dui_breakout_angle.Value), Controller, NameOf(Controller.BreakoutAngle), True, DataSourceUpdateMode.OnPropertyChanged))
        dui_boreholewall_sd.DataBindings.Clear()
        dui_boreholewall_sd.DataBindings.Add(New Binding(NameOf(dui_boreholewall_sd.Value), Controller, NameOf(Controller.BoreholeWallScaledDistance), True, DataSourceUpdateMode.OnPropertyChanged))

        dui_burden_scaled_distance.DataBindings.Clear()
        dui_burden_scaled_distance.DataBindings.Add(New Binding(NameOf(dui_burden_scaled_distance.Value), Controller, NameOf(Controller.BurdenScaledDistance), True, DataSourceUpdateMode.OnPropertyChanged))

        dui_expected_stress_at_free_face.DataBindings.Clear()
        dui_expected_stress_at_free_face.DataBindings.Add(New Binding(NameOf(dui_expected_stress_at_free_face.Value), Controller, NameOf(Controller.ExpectedStressAtFreeFace), True, DataSourceUpdateMode.OnPropertyChanged))
        dui_stress_at_borehole_wall.DataBindings.Clear()
        ' The borehole wall stress reads ExplosiveProperties.DetonationPressure rather than a
        ' property of Controller, matching dui_explosive_detonation_pressure above.
        dui_stress_at_borehole_wall.DataBindings.Add(New Binding(NameOf(dui_stress_at_borehole_wall.Value), Controller.ExplosiveProperties, NameOf(Controller.ExplosiveProperties.DetonationPressure), True, DataSourceUpdateMode.OnPropertyChanged))

        dui_attenuation_slope.DataBindings.Clear()
        ' Value carries the slope that the controller exposes as AttenuationSlope.
        dui_attenuation_slope.DataBindings.Add(New Binding(NameOf(dui_attenuation_slope.Value), Controller, NameOf(Controller.AttenuationSlope), True, DataSourceUpdateMode.OnPropertyChanged))
        ' A control may hold several bindings as long as each targets a different property. Here a
        ' second binding drives IsInputReadOnly from isCustomRockTypeSelected through
        ' NegateBinding. That constructor takes no formatting flag or update mode, so those
        ' settings come from NegateBinding itself.
        dui_attenuation_slope.DataBindings.Add(New NegateBinding(NameOf(dui_attenuation_slope.IsInputReadOnly), Controller, NameOf(Controller.isCustomRockTypeSelected)))

        dui_intercept_sts.DataBindings.Clear()
        ' Each of the four intercepts, at STS, DTS, SCS and DCS, gets a Value binding plus a
        ' Visible binding against its own IsIntercept…InValid flag.
        dui_intercept_sts.DataBindings.Add(New Binding(NameOf(dui_intercept_sts.Value), Controller, NameOf(Controller.InterceptAtSTS), True, DataSourceUpdateMode.OnPropertyChanged))
        ' lbl_no_intersection_sts later binds its Visible to this same flag with a plain Binding,
        ' so one controller flag drives both the result control and its no-intersection label.
        dui_intercept_sts.DataBindings.Add(New NegateBinding(NameOf(dui_intercept_sts.Visible), Controller, NameOf(Controller.IsInterceptAtSTSInValid)))

        dui_intercept_dts.DataBindings.Clear()
        dui_intercept_dts.DataBindings.Add(New Binding(NameOf(dui_intercept_dts.Value), Controller, NameOf(Controller.InterceptAtDTS), True, DataSourceUpdateMode.OnPropertyChanged))
        dui_intercept_dts.DataBindings.Add(New NegateBinding(NameOf(dui_intercept_dts.Visible), Controller, NameOf(Controller.IsInterceptAtDTSInValid)))

        dui_intercept_scs.DataBindings.Clear()
        dui_intercept_scs.DataBindings.Add(New Binding(NameOf(dui_intercept_scs.Value), Controller, NameOf(Controller.InterceptAtSCS), True, DataSourceUpdateMode.OnPropertyChanged))
        dui_intercept_scs.DataBindings.Add(New NegateBinding(NameOf(dui_intercept_scs.Visible), Controller, NameOf(Controller.IsInterceptAtSCSInValid)))

        dui_intercept_dcs.DataBindings.Clear()
        dui_intercept_dcs.DataBindings.Add(New Binding(NameOf(dui_intercept_dcs.Value), Controller, NameOf(Controller.InterceptAtDCS), True, DataSourceUpdateMode.OnPropertyChanged))
        ' Same Value and Visible pair for DCS, keyed to IsInterceptAtDCSInValid, which also drives
        ' lbl_no_intersection_dcs and lbl_at_dcs.
        dui_intercept_dcs.DataBindings.Add(New NegateBinding(NameOf(dui_intercept_dcs.Visible), Controller, NameOf(Controller.IsInterceptAtDCSInValid)))

        dui_ppv_dcs.DataBindings.Clear()
        ' The four PPV values have no Visible binding, so none of the intercept flags hide them.
        dui_ppv_dcs.DataBindings.Add(New Binding(NameOf(dui_ppv_dcs.Value), Controller, NameOf(Controller.PPV_At_DCS), True, DataSourceUpdateMode.OnPropertyChanged))
        dui_ppv_dts.DataBindings.Clear()
        dui_ppv_dts.DataBindings.Add(New Binding(NameOf(dui_ppv_dts.Value), Controller, NameOf(Controller.PPV_At_DTS), True, DataSourceUpdateMode.OnPropertyChanged))
        dui_ppv_scs.DataBindings.Clear()
        dui_ppv_scs.DataBindings.Add(New Binding(NameOf(dui_ppv_scs.Value), Controller, NameOf(Controller.PPV_At_SCS), True, DataSourceUpdateMode.OnPropertyChanged))
        dui_ppv_sts.DataBindings.Clear()
        dui_ppv_sts.DataBindings.Add(New Binding(NameOf(dui_ppv_sts.Value), Controller, NameOf(Controller.PPV_At_STS), True, DataSourceUpdateMode.OnPropertyChanged))

        dui_expected_ppv_free_face.DataBindings.Clear()
        ' Free-face PPV and borehole-wall PPV bind to Controller like the other results.
        dui_expected_ppv_free_face.DataBindings.Add(New Binding(NameOf(dui_expected_ppv_free_face.Value), Controller, NameOf(Controller.PPVAtFreeFace), True, DataSourceUpdateMode.OnPropertyChanged))

        dui_ppv_borehole_wall.DataBindings.Clear()
        dui_ppv_borehole_wall.DataBindings.Add(New Binding(NameOf(dui_ppv_borehole_wall.Value), Controller, NameOf(Controller.PPVAtBoreholeWall), True, DataSourceUpdateMode.OnPropertyChanged))

        dui_intersect_free_face_sts.DataBindings.Clear()
        ' The free-face intercepts repeat the Value-plus-NegateBinding pattern against the
        ' FromFreeFace flags. Their lbl_no_intersect_free_face labels are bound near the end;
        ' unlike the borehole intercepts, these have no lbl_at counterparts.
        dui_intersect_free_face_sts.DataBindings.Add(New Binding(NameOf(dui_intersect_free_face_sts.Value), Controller, NameOf(Controller.InterceptAtSTSFromFreeFace), True, DataSourceUpdateMode.OnPropertyChanged))
        dui_intersect_free_face_sts.DataBindings.Add(New NegateBinding(NameOf(dui_intersect_free_face_sts.Visible), Controller, NameOf(Controller.IsInterceptAtSTSFromFreeFaceInValid)))
        dui_intersect_free_face_dts.DataBindings.Clear()
        dui_intersect_free_face_dts.DataBindings.Add(New Binding(NameOf(dui_intersect_free_face_dts.Value), Controller, NameOf(Controller.InterceptAtDTSFromFreeFace), True, DataSourceUpdateMode.OnPropertyChanged))
        dui_intersect_free_face_dts.DataBindings.Add(New NegateBinding(NameOf(dui_intersect_free_face_dts.Visible), Controller, NameOf(Controller.IsInterceptAtDTSFromFreeFaceInValid)))
        dui_intersect_free_face_scs.DataBindings.Clear()
        dui_intersect_free_face_scs.DataBindings.Add(New Binding(NameOf(dui_intersect_free_face_scs.Value), Controller, NameOf(Controller.InterceptAtSCSFromFreeFace), True, DataSourceUpdateMode.OnPropertyChanged))
        dui_intersect_free_face_scs.DataBindings.Add(New NegateBinding(NameOf(dui_intersect_free_face_scs.Visible), Controller, NameOf(Controller.IsInterceptAtSCSFromFreeFaceInValid)))
        dui_intersect_free_face_dcs.DataBindings.Clear()
        dui_intersect_free_face_dcs.DataBindings.Add(New Binding(NameOf(dui_intersect_free_face_dcs.Value), Controller, NameOf(Controller.InterceptAtDCSFromFreeFace), True, DataSourceUpdateMode.OnPropertyChanged))
        dui_intersect_free_face_dcs.DataBindings.Add(New NegateBinding(NameOf(dui_intersect_free_face_dcs.Visible), Controller, NameOf(Controller.IsInterceptAtDCSFromFreeFaceInValid)))

        dui_ff_to_dts.DataBindings.Clear()
        ' dui_ff_to_dts has only a Value binding, so IsInterceptAtDTSFromFreeFaceInValid does not
        ' hide it.
        dui_ff_to_dts.DataBindings.Add(New Binding(NameOf(dui_ff_to_dts.Value), Controller, NameOf(Controller.DistanceInterceptAtDTSFromFreeFace), True, DataSourceUpdateMode.OnPropertyChanged))

        textbox_comments.DataBindings.Clear()
        ' With OnPropertyChanged on Text, each keystroke writes Controller.Comments immediately,
        ' not when the text box loses focus.
        textbox_comments.DataBindings.Add(New Binding(NameOf(textbox_comments.Text), Controller, NameOf(Controller.Comments), True, DataSourceUpdateMode.OnPropertyChanged))

        ' The chart is drawn from the controller's model in OnModelChanged, not bound.
        DoubleLogChartControl1.DataBindings.Clear()

        lbl_no_intersection_sts.DataBindings.Clear()
        ' This no-intersection label uses a plain Binding on IsInterceptAtSTSInValid, while
        ' lbl_at_sts on the next binding uses NegateBinding on the same flag. The two labels are
        ' always driven by one value.
        lbl_no_intersection_sts.DataBindings.Add(New Binding(NameOf(lbl_no_intersection_sts.Visible), Controller, NameOf(Controller.IsInterceptAtSTSInValid), True, DataSourceUpdateMode.OnPropertyChanged))
        lbl_at_sts.DataBindings.Clear()
        lbl_at_sts.DataBindings.Add(New NegateBinding(NameOf(lbl_at_sts.Visible), Controller, NameOf(Controller.IsInterceptAtSTSInValid)))

        lbl_no_intersection_dts.DataBindings.Clear()
        ' Same label pair for DTS, both keyed to IsInterceptAtDTSInValid.
        lbl_no_intersection_dts.DataBindings.Add(New Binding(NameOf(lbl_no_intersection_dts.Visible), Controller, NameOf(Controller.IsInterceptAtDTSInValid), True, DataSourceUpdateMode.OnPropertyChanged))
        lbl_at_dts.DataBindings.Clear()
        lbl_at_dts.DataBindings.Add(New NegateBinding(NameOf(lbl_at_dts.Visible), Controller, NameOf(Controller.IsInterceptAtDTSInValid)))

        lbl_no_intersection_scs.DataBindings.Clear()
        ' Same label pair for SCS, keyed to IsInterceptAtSCSInValid.
        lbl_no_intersection_scs.DataBindings.Add(New Binding(NameOf(lbl_no_intersection_scs.Visible), Controller, NameOf(Controller.IsInterceptAtSCSInValid), True, DataSourceUpdateMode.OnPropertyChanged))
        lbl_at_scs.DataBindings.Clear()
        lbl_at_scs.DataBindings.Add(New NegateBinding(NameOf(lbl_at_scs.Visible), Controller, NameOf(Controller.IsInterceptAtSCSInValid)))
        lbl_no_intersection_dcs.DataBindings.Clear()
        ' Same label pair for DCS, keyed to IsInterceptAtDCSInValid.
        lbl_no_intersection_dcs.DataBindings.Add(New Binding(NameOf(lbl_no_intersection_dcs.Visible), Controller, NameOf(Controller.IsInterceptAtDCSInValid), True, DataSourceUpdateMode.OnPropertyChanged))
        lbl_at_dcs.DataBindings.Clear()
        lbl_at_dcs.DataBindings.Add(New NegateBinding(NameOf(lbl_at_dcs.Visible), Controller, NameOf(Controller.IsInterceptAtDCSInValid)))

        lbl_no_intersect_free_face_sts.DataBindings.Clear()
        ' Each free-face label binds Visible with a plain Binding to the same flag that drives the
        ' matching dui_intersect_free_face control through NegateBinding.
        lbl_no_intersect_free_face_sts.DataBindings.Add(New Binding(NameOf(lbl_no_intersect_free_face_sts.Visible), Controller, NameOf(Controller.IsInterceptAtSTSFromFreeFaceInValid), True, DataSourceUpdateMode.OnPropertyChanged))

        lbl_no_intersect_free_face_dts.DataBindings.Clear()
        lbl_no_intersect_free_face_dts.DataBindings.Add(New Binding(NameOf(lbl_no_intersect_free_face_dts.Visible), Controller, NameOf(Controller.IsInterceptAtDTSFromFreeFaceInValid), True, DataSourceUpdateMode.OnPropertyChanged))

        lbl_no_intersect_free_face_scs.DataBindings.Clear()
        lbl_no_intersect_free_face_scs.DataBindings.Add(New Binding(NameOf(lbl_no_intersect_free_face_scs.Visible), Controller, NameOf(Controller.IsInterceptAtSCSFromFreeFaceInValid), True, DataSourceUpdateMode.OnPropertyChanged))
        lbl_no_intersect_free_face_dcs.DataBindings.Clear()
        ' The DCS free-face label follows the same pattern as the STS, DTS and SCS labels above.
        lbl_no_intersect_free_face_dcs.DataBindings.Add(New Binding(NameOf(lbl_no_intersect_free_face_dcs.Visible), Controller, NameOf(Controller.IsInterceptAtDCSFromFreeFaceInValid), True, DataSourceUpdateMode.OnPropertyChanged))

        RockStrengthValueSlider1.DataBindings.Clear()
        ' The slider's SelectedValue writes to RockStrengthRangeSelectedValue as soon as it
        ' changes.
        RockStrengthValueSlider1.DataBindings.Add(New Binding(NameOf(RockStrengthValueSlider1.SelectedValue), Controller, NameOf(Controller.RockStrengthRangeSelectedValue), True, DataSourceUpdateMode.OnPropertyChanged))
        ' Visible uses the same isCustomRockTypeSelected flag that drives the attenuation slope's
        ' read-only state. Switching between a custom rock type and a listed one therefore changes
        ' both controls together.
        RockStrengthValueSlider1.DataBindings.Add(New NegateBinding(NameOf(RockStrengthValueSlider1.Visible), Controller, NameOf(Controller.isCustomRockTypeSelected)))

    End Sub

End Class
