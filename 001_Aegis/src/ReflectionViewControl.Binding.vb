' Keeps the reflection view's editors and chart tied to the controller through WinForms data
' bindings, and reacts when the controller reports a property change. UnLoadData rebuilds every
' binding against whatever pattern, explosive, rock and unit-charge objects the controller holds
' at the moment of the call. UpdateReflectionPoint and the ReflectionPointMarker branch of
' OnModelPropertyChanged both pass the controller's marker to the chart, and only do so when it is
' a different object. OnModelPropertyChanged also clears the chart's point list when the slope
' becomes unusable and refreshes units when BlastRadius changes. It then re-raises the same
' property name from this control.
Imports calmeZo.Aegis.Base
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports calmeZo.UI.Controls
Imports calmeZo.GlobalResources
Imports System.ComponentModel
Partial Public Class ReflectionViewControl
    Inherits ControlledControl

    ''' <summary>
    ''' Rebuilds the bindings rather than only removing them: each control's collection is cleared
    ''' and then given a new Binding. A Binding keeps the data source object it was created with. If
    ''' the controller later swaps CurrentPatternController, CurrentExplosiveProperties,
    ''' SelectedRockProperties or UnitChargeValues for a new instance, the old bindings still point
    ''' at the old object until this runs again.
    ''' </summary>
    Private Sub UnLoadData()
        'Properly unload and reload data bindings 
        'this avoids data loss and bindings issue
        'clear all bidings and reload the bindings
        dui_hole_diameter.DataBindings.Clear()
        ' NameOf yields only the last identifier, here "HoleDiameter", which the binding resolves
        ' by name on CurrentPatternController at runtime. Renaming the property is therefore
        ' caught at compile time instead of failing silently. The control side is whatever
        ' property name the My.Resources.Value resource holds. With
        ' DataSourceUpdateMode.OnPropertyChanged, each edit is written to the source as soon as
        ' the control's value changes, not on validation.
        dui_hole_diameter.DataBindings.Add(New Binding(My.Resources.Value, Controller.CurrentPatternController, NameOf(Controller.CurrentPatternController.HoleDiameter), True, DataSourceUpdateMode.OnPropertyChanged))

        ' Clear has to come before Add. WinForms raises an ArgumentException when a second binding
        ' targets a control property that is already bound, so calling this method repeatedly
        ' depends on the clear.
        dui_pattern_spacing.DataBindings.Clear()
        dui_pattern_spacing.DataBindings.Add(New Binding(My.Resources.Value, Controller.CurrentPatternController, NameOf(Controller.CurrentPatternController.Spacing), True, DataSourceUpdateMode.OnPropertyChanged))
        dui_pattern_burden.DataBindings.Clear()
        dui_pattern_burden.DataBindings.Add(New Binding(My.Resources.Value, Controller.CurrentPatternController, NameOf(Controller.CurrentPatternController.Burden), True, DataSourceUpdateMode.OnPropertyChanged))
        dui_pattern_sb_ratio.DataBindings.Clear()
        dui_pattern_sb_ratio.DataBindings.Add(New Binding(My.Resources.Value, Controller.CurrentPatternController, NameOf(Controller.CurrentPatternController.SBRatio), True, DataSourceUpdateMode.OnPropertyChanged))
        txt_explosive_name.DataBindings.Clear()
        ' The explosive name comes from CurrentExplosiveProperties, while the pattern fields above
        ' read from CurrentPatternController. The two groups follow different objects, and each
        ' must be current before this method runs.
        txt_explosive_name.DataBindings.Add(New Binding(My.Resources.Value, Controller.CurrentExplosiveProperties, NameOf(Controller.CurrentExplosiveProperties.Name), True, DataSourceUpdateMode.OnPropertyChanged))
        dui_charge_diameter.DataBindings.Clear()
        ' Charge diameter is bound to the controller itself, not to CurrentExplosiveProperties.
        ' Edits therefore go through the controller's own CurrentChargeDiameter property, even
        ' though the neighbouring explosive fields read straight from the properties object.
        dui_charge_diameter.DataBindings.Add(New Binding(My.Resources.Value, Controller, NameOf(Controller.CurrentChargeDiameter), True, DataSourceUpdateMode.OnPropertyChanged))
        dui_explosive_density.DataBindings.Clear()
        dui_explosive_density.DataBindings.Add(New Binding(My.Resources.Value, Controller.CurrentExplosiveProperties, NameOf(Controller.CurrentExplosiveProperties.ChargeDensity), True, DataSourceUpdateMode.OnPropertyChanged))
        dui_detonation_velocity.DataBindings.Clear()
        dui_detonation_velocity.DataBindings.Add(New Binding(My.Resources.Value, Controller.CurrentExplosiveProperties, NameOf(Controller.CurrentExplosiveProperties.VODatChargeDiameter), True, DataSourceUpdateMode.OnPropertyChanged))
        dui_ideal_vod.DataBindings.Clear()
        dui_ideal_vod.DataBindings.Add(New Binding(My.Resources.Value, Controller.CurrentExplosiveProperties, NameOf(Controller.CurrentExplosiveProperties.IdealDetonationVelocity), True, DataSourceUpdateMode.OnPropertyChanged))
        dui_thermo_chemical_energy.DataBindings.Clear()
        dui_thermo_chemical_energy.DataBindings.Add(New Binding(My.Resources.Value, Controller.CurrentExplosiveProperties, NameOf(Controller.CurrentExplosiveProperties.ThermoChemicalEnergy), True, DataSourceUpdateMode.OnPropertyChanged))
        dui_mid_range_diameter.DataBindings.Clear()
        ' This is the only binding here built with formattingEnabled set to False. The value is
        ' passed between control and source without the Binding's format and parse handling that
        ' the other fields get.
        dui_mid_range_diameter.DataBindings.Add(New Binding(My.Resources.Value, Controller.CurrentExplosiveProperties, NameOf(Controller.CurrentExplosiveProperties.ReactionRateDiameter), False, DataSourceUpdateMode.OnPropertyChanged))


        txt_rock_name.DataBindings.Clear()
        ' The rock fields from here on follow Controller.SelectedRockProperties, which is captured
        ' when the binding is created, so changing the selection needs a fresh call to this
        ' method.
        txt_rock_name.DataBindings.Add(New Binding(My.Resources.Value, Controller.SelectedRockProperties, NameOf(Controller.SelectedRockProperties.Name), True, DataSourceUpdateMode.OnPropertyChanged))
        dui_static_tensile_strength.DataBindings.Clear()
        dui_static_tensile_strength.DataBindings.Add(New Binding(My.Resources.Value, Controller.SelectedRockProperties, NameOf(Controller.SelectedRockProperties.StaticTensileStrength), True, DataSourceUpdateMode.OnPropertyChanged))
        dui_static_tensile_strength2.DataBindings.Clear()
        ' Both tensile strength controls get their own binding to the same StaticTensileStrength
        ' property. An edit in either one writes to the shared source, and the other control
        ' updates when the source reports the change.
        dui_static_tensile_strength2.DataBindings.Add(New Binding(My.Resources.Value, Controller.SelectedRockProperties, NameOf(Controller.SelectedRockProperties.StaticTensileStrength), True, DataSourceUpdateMode.OnPropertyChanged))
        dui_static_compressive_strength.DataBindings.Clear()
        dui_static_compressive_strength.DataBindings.Add(New Binding(My.Resources.Value, Controller.SelectedRockProperties, NameOf(Controller.SelectedRockProperties.StaticCompressiveStrength), True, DataSourceUpdateMode.OnPropertyChanged))

        ' The second compressive strength field shows the same value.
        dui_static_compressive_strength2.DataBindings.Clear()
        dui_static_compressive_strength2.DataBindings.Add(New Binding(My.Resources.Value, Controller.SelectedRockProperties, NameOf(Controller.SelectedRockProperties.StaticCompressiveStrength), True, DataSourceUpdateMode.OnPropertyChanged))
        dui_pwave.DataBindings.Clear()
        dui_pwave.DataBindings.Add(New Binding(My.Resources.Value, Controller.SelectedRockProperties, NameOf(Controller.SelectedRockProperties.PWaveVelocity), True, DataSourceUpdateMode.OnPropertyChanged))
        dui_swave.DataBindings.Clear()
        dui_swave.DataBindings.Add(New Binding(My.Resources.Value, Controller.SelectedRockProperties, NameOf(Controller.SelectedRockProperties.SWaveVelocity), True, DataSourceUpdateMode.OnPropertyChanged))
        dui_crack_velocity.DataBindings.Clear()
        dui_crack_velocity.DataBindings.Add(New Binding(My.Resources.Value, Controller.SelectedRockProperties, NameOf(Controller.SelectedRockProperties.CrackVelocity), True, DataSourceUpdateMode.OnPropertyChanged))

        dui_rock_density.DataBindings.Clear()
        dui_rock_density.DataBindings.Add(New Binding("", Controller.SelectedRockProperties, "", True, DataSourceUpdateMode.OnPropertyChanged))
        dui_dynamic_tensile_strength.DataBindings.Clear()
        dui_dynamic_tensile_strength.DataBindings.Add(New Binding("", Controller.SelectedRockProperties, "", True, DataSourceUpdateMode.OnPropertyChanged))
        dui_dynamic_tensile_strength2.DataBindings.Clear()
        dui_dynamic_tensile_strength2.DataBindings.Add(New Binding("", Controller.SelectedRockProperties, "", True, DataSourceUpdateMode.OnPropertyChanged))
        dui_dynamic_compressive_strength.DataBindings.Clear()
        dui_dynamic_compressive_strength.DataBindings.Add(New Binding("", Controller.SelectedRockProperties, "", True, DataSourceUpdateMode.OnPropertyChanged))
        dui_dynamic_compressive_strength2.DataBindings.Clear()
        dui_dynamic_compressive_strength2.DataBindings.Add(New Binding("", Controller.SelectedRockProperties, "", True, DataSourceUpdateMode.OnPropertyChanged))

        ' The PPV outputs are bound to the controller object itself rather than to one of its
        ' child property objects.
        dui_ppv_dcs.DataBindings.Clear()
        dui_ppv_dcs.DataBindings.Add(New Binding("", Controller, "", True, DataSourceUpdateMode.OnPropertyChanged))
        dui_ppv_dts.DataBindings.Clear()
        dui_ppv_dts.DataBindings.Add(New Binding("", Controller, "", True, DataSourceUpdateMode.OnPropertyChanged))
        dui_ppv_scs.DataBindings.Clear()
        dui_ppv_scs.DataBindings.Add(New Binding("", Controller, "", True, DataSourceUpdateMode.OnPropertyChanged))
        dui_ppv_sts.DataBindings.Clear()
        dui_ppv_sts.DataBindings.Add(New Binding("", Controller, "", True, DataSourceUpdateMode.OnPropertyChanged))
        dui_expected_ppv_free_face.DataBindings.Clear()
        dui_expected_ppv_free_face.DataBindings.Add(New Binding("", Controller, "", True, DataSourceUpdateMode.OnPropertyChanged))
        dui_ppv_borehole_wall.DataBindings.Clear()
        dui_ppv_borehole_wall.DataBindings.Add(New Binding("", Controller, "", True, DataSourceUpdateMode.OnPropertyChanged))

        ' The unit-charge results all read from Controller.UnitChargeValues, so a replaced
        ' UnitChargeValues instance only shows up after the bindings are rebuilt.
        dui_time_to_free_face.DataBindings.Clear()
        dui_time_to_free_face.DataBindings.Add(New Binding("", Controller.UnitChargeValues, "", True, DataSourceUpdateMode.OnPropertyChanged))
        dui_unit_charge_length.DataBindings.Clear()
        dui_unit_charge_length.DataBindings.Add(New Binding("", Controller.UnitChargeValues, "", True, DataSourceUpdateMode.OnPropertyChanged))
        dui_unit_charge_volume.DataBindings.Clear()
        dui_unit_charge_volume.DataBindings.Add(New Binding("", Controller.UnitChargeValues, "", True, DataSourceUpdateMode.OnPropertyChanged))
        dui_unit_charge_weight.DataBindings.Clear()
        dui_unit_charge_weight.DataBindings.Add(New Binding("", Controller.UnitChargeValues, "", True, DataSourceUpdateMode.OnPropertyChanged))
        dui_unit_charge_energy.DataBindings.Clear()
        dui_unit_charge_energy.DataBindings.Add(New Binding("", Controller.UnitChargeValues, "", True, DataSourceUpdateMode.OnPropertyChanged))
        dui_internal_surface_area.DataBindings.Clear()
        dui_internal_surface_area.DataBindings.Add(New Binding("", Controller.UnitChargeValues, "", True, DataSourceUpdateMode.OnPropertyChanged))
        dui_impulse_force.DataBindings.Clear()
        dui_impulse_force.DataBindings.Add(New Binding("", Controller.UnitChargeValues, "", True, DataSourceUpdateMode.OnPropertyChanged))

        ' The detonation and thermochemical pressure controls take their source from
        ' CurrentExplosiveProperties, not from the controller.
        dui_explosive_detonation_pressure.DataBindings.Clear()
        dui_explosive_detonation_pressure.DataBindings.Add(New Binding("", Controller.CurrentExplosiveProperties, "", True, DataSourceUpdateMode.OnPropertyChanged))
        dui_thermochemical_pressure.DataBindings.Clear()
        dui_thermochemical_pressure.DataBindings.Add(New Binding("", Controller.CurrentExplosiveProperties, "", True, DataSourceUpdateMode.OnPropertyChanged))
        dui_csbtsb.DataBindings.Clear()
        dui_csbtsb.DataBindings.Add(New Binding("", Controller, "", True, DataSourceUpdateMode.OnPropertyChanged))
        dui_reflection_distance.DataBindings.Clear()
        dui_reflection_distance.DataBindings.Add(New Binding("", Controller, "", True, DataSourceUpdateMode.OnPropertyChanged))
        dui_distance_to_borehole.DataBindings.Clear()
        ' Distance to borehole is one of the few result fields here bound by a named controller
        ' property through NameOf. Its data member follows a rename of DistanceToBorehole at
        ' compile time.
        dui_distance_to_borehole.DataBindings.Add(New Binding(My.Resources.Value, Controller, NameOf(Controller.DistanceToBorehole), True, DataSourceUpdateMode.OnPropertyChanged))

        dui_hyperbolic_area.DataBindings.Clear()
        dui_hyperbolic_area.DataBindings.Add(New Binding("", Controller, "", True, DataSourceUpdateMode.OnPropertyChanged))
        dui_hyperbolic_volume.DataBindings.Clear()
        dui_hyperbolic_volume.DataBindings.Add(New Binding("", Controller, "", True, DataSourceUpdateMode.OnPropertyChanged))
        dui_hyperbolic_tonnage.DataBindings.Clear()
        dui_hyperbolic_tonnage.DataBindings.Add(New Binding("", Controller, "", True, DataSourceUpdateMode.OnPropertyChanged))
        dui_hyperbolic_powder_factor_mass.DataBindings.Clear()
        dui_hyperbolic_powder_factor_mass.DataBindings.Add(New Binding("", Controller, "", True, DataSourceUpdateMode.OnPropertyChanged))
        dui_hyperbolic_powder_factor_volume.DataBindings.Clear()
        dui_hyperbolic_powder_factor_volume.DataBindings.Add(New Binding("", Controller, "", True, DataSourceUpdateMode.OnPropertyChanged))
        dui_energy_factor.DataBindings.Clear()
        dui_energy_factor.DataBindings.Add(New Binding("", Controller, "", True, DataSourceUpdateMode.OnPropertyChanged))
        dui_energy_factor_mass.DataBindings.Clear()
        dui_energy_factor_mass.DataBindings.Add(New Binding("", Controller, "", True, DataSourceUpdateMode.OnPropertyChanged))
        dui_breakout_angle.DataBindings.Clear()
        dui_breakout_angle.DataBindings.Add(New Binding("", Controller, "", True, DataSourceUpdateMode.OnPropertyChanged))
        dui_radial_break.DataBindings.Clear()
        ' BlastRadius also drives the unit display. OnModelPropertyChanged calls
        ' RefreshUnitDisplay when this property changes.
        dui_radial_break.DataBindings.Add(New Binding("", Controller, NameOf(Controller.BlastRadius), True, DataSourceUpdateMode.OnPropertyChanged))

        dui_boreholewall_sd.DataBindings.Clear()
        dui_boreholewall_sd.DataBindings.Add(New Binding("", Controller, "", True, DataSourceUpdateMode.OnPropertyChanged))
        dui_burden_scaled_distance.DataBindings.Clear()
        dui_burden_scaled_distance.DataBindings.Add(New Binding("", Controller, "", True, DataSourceUpdateMode.OnPropertyChanged))
        dui_expected_stress_at_free_face.DataBindings.Clear()
        dui_expected_stress_at_free_face.DataBindings.Add(New Binding("", Controller, "", True, DataSourceUpdateMode.OnPropertyChanged))
        dui_stress_at_borehole_wall.DataBindings.Clear()
        ' The borehole wall stress field is bound to CurrentExplosiveProperties, although the
        ' surrounding stress and free-face fields use the controller.
        dui_stress_at_borehole_wall.DataBindings.Add(New Binding("", Controller.CurrentExplosiveProperties, "", True, DataSourceUpdateMode.OnPropertyChanged))
        dui_attenuation_slope.DataBindings.Clear()
        dui_attenuation_slope.DataBindings.Add(New Binding("", Controller, NameOf(Controller.AttenuationSlope), True, DataSourceUpdateMode.OnPropertyChanged))
        dui_intercept_sts.DataBindings.Clear()
        dui_intercept_sts.DataBindings.Add(New Binding("", Controller, "", True, DataSourceUpdateMode.OnPropertyChanged))
        dui_intercept_dts.DataBindings.Clear()
        dui_intercept_dts.DataBindings.Add(New Binding("", Controller, "", True, DataSourceUpdateMode.OnPropertyChanged))
        dui_intercept_scs.DataBindings.Clear()
        ' The SCS and DCS intercepts bind the control property named by My.Resources.Value to the
        ' controller's InterceptAtSCS and InterceptAtDCS.
        dui_intercept_scs.DataBindings.Add(New Binding(My.Resources.Value, Controller, NameOf(Controller.InterceptAtSCS), True, DataSourceUpdateMode.OnPropertyChanged))
        dui_intercept_dcs.DataBindings.Clear()
        dui_intercept_dcs.DataBindings.Add(New Binding(My.Resources.Value, Controller, NameOf(Controller.InterceptAtDCS), True, DataSourceUpdateMode.OnPropertyChanged))

        dui_intersect_free_face_sts.DataBindings.Clear()
        dui_intersect_free_face_sts.DataBindings.Add(New Binding("", Controller, "", True, DataSourceUpdateMode.OnPropertyChanged))
        dui_intersect_free_face_dts.DataBindings.Clear()
        dui_intersect_free_face_dts.DataBindings.Add(New Binding("", Controller, "", True, DataSourceUpdateMode.OnPropertyChanged))
        dui_intersect_free_face_scs.DataBindings.Clear()
        dui_intersect_free_face_scs.DataBindings.Add(New Binding("", Controller, "", True, DataSourceUpdateMode.OnPropertyChanged))
        dui_intersect_free_face_dcs.DataBindings.Clear()
        dui_intersect_free_face_dcs.DataBindings.Add(New Binding("", Controller, "", True, DataSourceUpdateMode.OnPropertyChanged))
        dui_ff_to_dts.DataBindings.Clear()
        dui_ff_to_dts.DataBindings.Add(New Binding("", Controller, "", True, DataSourceUpdateMode.OnPropertyChanged))

        ' The comments box is rebound with the rest, so it follows the controller instance that is
        ' current at the time of the call.
        textbox_comments.DataBindings.Clear()
        textbox_comments.DataBindings.Add(New Binding("", Controller, "", True, DataSourceUpdateMode.OnPropertyChanged))

        DoubleLogChartControl1.DataBindings.Clear()
        DoubleLogChartControl1.DataBindings.Add(New Binding("", Controller, "", True, DataSourceUpdateMode.OnPropertyChanged))
        DoubleLogChartControl1.DataBindings.Add(New Binding("", Controller, "", True, DataSourceUpdateMode.OnPropertyChanged))

    End Sub

    ''' <summary>
    ''' Re-runs the calculations, then hands the marker to the chart only when the controller's marker
    ''' is a different object from the chart's.
    ''' </summary>
    Public Sub UpdateReflectionPoint()
        'Method to set connectivity to updateReflection point
        ' This runs before the chart check and assignment, so the chart receives whatever marker
        ' the controller holds after recalculating.
        Controller.UpdateCalculations()

        ' The Is test compares references, not contents. If the controller still holds the same
        ' marker object the chart already has, nothing is assigned. A different object with equal
        ' values is still handed to the chart.
        If Controller.ReflectionPointMarker Is DoubleLogChartControl1.OriginalReflectionPoint Then
            Exit Sub
        End If

        ' Because UpdateCalculations ran first, this hands over the marker as it stands after
        ' recalculation.
        DoubleLogChartControl1.OriginalReflectionPoint = Controller.ReflectionPointMarker

    End Sub

#Region "EVENT HANDLERS"

    ''' <summary>
    ''' Handles a controller property change by name. A few names get extra work first. Every path
    ''' except an unusable attenuation slope ends by re-raising the same name through
    ''' OnPropertyChanged, so listeners on this control see the controller's changes.
    ''' </summary>
    Private Sub OnModelPropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)

        Select Case e.PropertyName

            Case NameOf(Controller.ReflectionPointMarker)
                'I think it is important that the reflection point change is passed to the designer, any original updates on the reflection point are only for re calculations.

                If Controller.ReflectionPointMarker Is DoubleLogChartControl1.OriginalReflectionPoint Then
                    ' Exit Select leaves only the Select block. The handler still reaches
                    ' OnPropertyChanged below, so the change is forwarded even when the chart
                    ' already holds this marker.
                    Exit Select
                End If
                DoubleLogChartControl1.OriginalReflectionPoint = Controller.ReflectionPointMarker

            'Added to handle Roots original value whenever slope changes or unit changes

            Case NameOf(Controller.AttenuationSlope)
                ' A usable slope falls through to the forwarding call below. The IsNaN check is
                ' needed because NaN <> 0 evaluates to True in VB. Without it a NaN slope would
                ' count as usable. For example, 0 fails the first test and NaN fails the second,
                ' and both take the Else branch.
                If Controller.AttenuationSlope <> 0 AndAlso Not Double.IsNaN(Controller.AttenuationSlope) Then
                Else
                    ' For a zero or NaN slope, the chart's original point list is dropped. Exit
                    ' Sub then skips OnPropertyChanged, so this control does not forward the slope
                    ' change in that case.
                    DoubleLogChartControl1.OriginalReflectionPointList = Nothing
                    Exit Sub
                End If

            'Unit change implemented based on units.
            Case NameOf(Controller.BlastRadius)
                ' Nothing is passed for both arguments because UnitsChanged ignores them. After
                ' the unit refresh the handler continues and forwards the BlastRadius change.
                UnitsChanged(Nothing, Nothing)

        End Select

        ' Reached for every property name except the zero or NaN slope case. Unlisted names arrive
        ' here directly.
        OnPropertyChanged(e.PropertyName)

    End Sub

#End Region
#Region "UNIT CHANGES"

    ''' <summary>
    ''' The (Object, EventArgs) signature lets this be attached wherever an EventHandler is
    ''' expected, and also called directly with Nothing as OnModelPropertyChanged does. Both
    ''' arguments are ignored and the work is delegated to update_units.
    ''' </summary>
    Private Sub UnitsChanged(sender As Object, e As EventArgs)
        update_units()
    End Sub

#End Region


End Class
