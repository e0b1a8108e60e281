' Shows a reflection calculation on a form with unit-aware inputs, a scaling combo and a
' double-log chart of point markers, all backed by a ReflectionViewController. Assigning
' GlobalSettings rebuilds the scaling combo and the unit converters on every input, then calls
' update_units. The controller is created the first time Controller is read. When the controller
' raises CalculationsUpdated, the chart's marker lists are rebuilt from the controller's lists and
' the model is displayed again. Several setup steps read Controller, so any of them creates the
' controller if none exists yet.
Imports UUBase.Common.Math.Units
Imports UUBase.Common.Core
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Controls
Imports calmeZo.Aegis.UI
Imports calmeZo.Aegis
Imports CalteNor
Imports UUBase.Common.DataStructures

Partial Public Class ReflectionViewControl
    Inherits ControlledControl

    ''' <summary>
    ''' Read by RefreshComboBoxValues and InitializeUnitInputs, so the first GlobalSettings
    ''' assignment that refreshes the form also creates the controller.
    ''' </summary>
    Public Overloads ReadOnly Property Controller As ReflectionViewController
        Get
            ' The controller is created lazily on first read. The CalculationsUpdated handler is
            ' attached only when a controller is taken, so each is subscribed exactly once.
            If _controller Is Nothing Then Attach(New ReflectionViewController())

            Return _controller
        End Get
    End Property

    ''' <summary>
    ''' Stores the given controller as the single backing instance and subscribes to its
    ''' CalculationsUpdated, so each recalculation reaches OnCalculationsUpdated.
    ''' </summary>
    Private Sub Attach(controller As ReflectionViewController)
        _controller = controller
        AddHandler controller.CalculationsUpdated, AddressOf OnCalculationsUpdated
    End Sub

    Public Overloads Property GlobalSettings() As GlobalSettings
        Get
            Return MyBase.GlobalSettings
        End Get
        Set(ByVal value As GlobalSettings)
            ' The base setter runs first. The refresh below runs only when _global holds a value
            ' afterwards. The combo and the converters are rebuilt before update_units is called.
            MyBase.GlobalSettings = value
            If _global IsNot Nothing Then
                RefreshComboBoxValues()
                update_units()
            End If
        End Set
    End Property

    Public WriteOnly Property Title() As String
        Set(ByVal value As String)
            lbl_title.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Reading Controller creates a controller when none exists, so the Nothing test on Controller
    ''' always passes and PointMarkers is the real guard. Controller is read through the property on
    ''' each use.
    ''' </summary>
    Private Sub UpdateFromCalcs()
        ' Reset points in lists
        If Controller IsNot Nothing AndAlso Controller.PointMarkers IsNot Nothing Then

            ' New lists are assigned instead of clearing the chart's existing ones, so no entry
            ' from an earlier calculation remains. Each entry of the controller's list is then
            ' added in order.
            DoubleLogChartControl1.MarkerList = New ExtendedBindingList(Of PointMarker)()

            For Each pm In Controller.PointMarkers

                DoubleLogChartControl1.MarkerList.Add(pm)

            Next

            ' The original reflection points are copied the same way, under the same PointMarkers
            ' check.
            DoubleLogChartControl1.OriginalReflectionPointList = New ExtendedBindingList(Of PointMarker)()

            For Each pm In Controller.OriginalReflectionPointList

                DoubleLogChartControl1.OriginalReflectionPointList.Add(pm)

            Next

        End If
    End Sub

    ''' <summary>The controller's calculations ran: its markers and model are shown again.</summary>
    Private Sub OnCalculationsUpdated(sender As Object, e As EventArgs)
        ' Markers are refreshed before the model is displayed.
        UpdateFromCalcs()
        display_reflection_model()
    End Sub

    Private Sub RefreshComboBoxValues()
        InitializeUnitInputs()

        ' The combo is cleared first so that repeated GlobalSettings assignments leave exactly two
        ' entries and no duplicates.
        ScalingCombo.Items.Clear()
        ScalingCombo.Items.Add(My.Resources.UI_Strings.str_CHARGE_WEIGHT3)
        ScalingCombo.Items.Add(My.Resources.UI_Strings.str_CHARGE_ENERGY)
        ' Index 0 means weight scaling and index 1 means energy scaling. For example,
        ' IsWeightScaled = False selects index 1.
        ScalingCombo.SelectedIndex = If(Controller.IsWeightScaled, 0, 1)

        ' Sets the chart to allow reflection and to hide PPV.
        DoubleLogChartControl1.CanBeReflected = True
        DoubleLogChartControl1.IsPPVShown = False
        DoubleLogChartControl1.CanBeReflected = True

    End Sub

    Private Sub InitializeUnitInputs()

        ' Each call gives one group of inputs a shared converter, a base unit index, a target unit
        ' index, DisplayBaseUnits and a final numeric argument chosen per group.
        ControlExtensions.Initialize(New DoubleUnitInput3() {dui_charge_diameter, dui_hole_diameter, dui_mid_range_diameter}, New LengthConverter(0), 0, 2, DisplayBaseUnits, 3)

        ControlExtensions.Initialize(New DoubleUnitInput3() {
            dui_unit_charge_length,
            dui_pattern_burden,
            dui_pattern_spacing,
            dui_ff_to_dts,
            dui_reflection_distance,
            dui_distance_to_borehole,
            dui_radial_break
        }, New LengthConverter(1), 1, 3, DisplayBaseUnits, 3)

        ControlExtensions.Initialize(New DoubleUnitInput3() {dui_explosive_density, dui_rock_density},
            New DensityConverter(1), 1, 0, DisplayBaseUnits, 3)

        ' Both strength groups, the first set and the ones suffixed 2, share one pressure
        ' converter with base 7 and target 2. Detonation and borehole pressures below use base 5
        ' instead.
        ControlExtensions.Initialize(New DoubleUnitInput3() {
            dui_static_compressive_strength,
            dui_dynamic_compressive_strength,
            dui_static_tensile_strength,
            dui_dynamic_tensile_strength,
            dui_expected_stress_at_free_face,
            dui_static_compressive_strength2,
            dui_dynamic_compressive_strength2,
            dui_static_tensile_strength2,
            dui_dynamic_tensile_strength2
        }, New PressureConverter(CType(7, Pressure.unit), CType(2, Pressure.unit)), 7, 2, DisplayBaseUnits, 2)

        ControlExtensions.Initialize(New DoubleUnitInput3() {
            dui_explosive_detonation_pressure,
            dui_thermochemical_pressure,
            dui_stress_at_borehole_wall},
            New PressureConverter(CType(5, Pressure.unit), CType(2, Pressure.unit)), 5, 2, DisplayBaseUnits, 4)

        ControlExtensions.Initialize(New DoubleUnitInput3() {
            dui_detonation_velocity,
            dui_ideal_vod,
            dui_pwave,
            dui_swave,
            dui_crack_velocity},
            New VelocityConverter(CType(0, Velocity.Unit), CType(1, Velocity.Unit)), 0, 1, DisplayBaseUnits, 3)

        ControlExtensions.Initialize(New DoubleUnitInput3() {dui_thermo_chemical_energy}, New WeightEnergyConverter(CType(2, WeightEnergy.unit), CType(1, WeightEnergy.unit)), 2, 1, DisplayBaseUnits, 2)
        ControlExtensions.Initialize(New DoubleUnitInput3() {dui_pattern_sb_ratio, dui_csbtsb}, New PercentConverter(CType(1, Percent.Unit), CType(1, Percent.Unit)), 1, 1, DisplayBaseUnits, 3)
        ControlExtensions.Initialize(New DoubleUnitInput3() {dui_time_to_free_face}, New TimeConverter(CType(1, Time.unit), CType(1, Time.unit)), 1, 1, DisplayBaseUnits, 2)
        ControlExtensions.Initialize(New DoubleUnitInput3() {dui_unit_charge_volume, dui_hyperbolic_volume}, New VolumeConverter(CType(0, Volume.Unit), CType(1, Volume.Unit)), 0, 1, DisplayBaseUnits, 2)
        ControlExtensions.Initialize(New DoubleUnitInput3() {dui_unit_charge_weight}, New WeightConverter(CType(0, Weight.unit), CType(1, Weight.unit)), 0, 1, DisplayBaseUnits, 2)
        ControlExtensions.Initialize(New DoubleUnitInput3() {dui_unit_charge_energy}, New EnergyConverter(CType(0, Energy.unit), CType(1, Energy.unit)), 0, 1, DisplayBaseUnits, 2)
        ControlExtensions.Initialize(dui_hyperbolic_powder_factor_mass, New PowderFactorConverter(0), 0, 1, DisplayBaseUnits, 2)
        ' Tonnage uses a weight converter with base 5 and target 4, unlike the unit charge weight
        ' input, which uses 0 and 1.
        ControlExtensions.Initialize(dui_hyperbolic_tonnage, New WeightConverter(5), 5, 4, DisplayBaseUnits, 2)
        ControlExtensions.Initialize(dui_hyperbolic_powder_factor_volume, New HyperbolicPowderFactorByVolumeConverter(0), 0, 1, DisplayBaseUnits, 2)
        ' The scaled-distance inputs take the controller's current converter and its own BaseIndex
        ' and TargetIndex, so their units follow the controller.
        ControlExtensions.Initialize(New DoubleUnitInput3() {
            dui_boreholewall_sd,
            dui_burden_scaled_distance,
            dui_intercept_sts,
            dui_intercept_scs,
            dui_intercept_dts,
            dui_intercept_dcs,
            dui_intersect_free_face_dcs,
            dui_intersect_free_face_scs,
            dui_intersect_free_face_dts,
            dui_intersect_free_face_sts
        }, Controller.CurrentSDConverter, Controller.CurrentSDConverter.BaseIndex, Controller.CurrentSDConverter.TargetIndex, DisplayBaseUnits, 2)
        ControlExtensions.Initialize(New DoubleUnitInput3() {dui_internal_surface_area, dui_hyperbolic_area}, New AreaConverter(CType(0, Area.Unit), CType(1, Area.Unit)), 0, 1, DisplayBaseUnits, 2)
        ' The PPV inputs get their own VelocityConverter instance with the same indices as the
        ' detonation velocity group.
        ControlExtensions.Initialize(New DoubleUnitInput3() {dui_ppv_dcs,
                     dui_ppv_dts,
                     dui_ppv_scs,
                     dui_ppv_sts,
                     dui_expected_ppv_free_face,
                     dui_ppv_borehole_wall},
            New VelocityConverter(CType(0, Velocity.Unit), CType(1, Velocity.Unit)), 0, 1, DisplayBaseUnits, 2)

        ControlExtensions.Initialize(New DoubleUnitInput3() {dui_energy_factor}, New BulkEnergyConverter(CType(0, BulkEnergy.unit), CType(1, BulkEnergy.unit)), 0, 1, DisplayBaseUnits, 2)

        ControlExtensions.Initialize(New DoubleUnitInput3() {dui_energy_factor_mass}, New HyperbolicEnergyFactorByMassConverter(CType(0, HyperbolicEnergyFactorByMass.unit), CType(1, HyperbolicEnergyFactorByMass.unit)), 0, 1, DisplayBaseUnits, 2)

        ' Base and target indices are both 0, so the breakout angle uses the same unit convention
        ' at both ends.
        ControlExtensions.Initialize(New DoubleUnitInput3() {dui_breakout_angle}, New AngleConventionConverter(CType(0, AngleConvention.Unit), CType(0, AngleConvention.Unit)), 0, 0, DisplayBaseUnits, 2)

        ControlExtensions.Initialize(New DoubleUnitInput3() {dui_impulse_force}, New ForceSecondUnitConverter(0), 4, 1, DisplayBaseUnits, 2)

    End Sub
End Class
