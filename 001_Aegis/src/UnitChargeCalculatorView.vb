' A WinForms user control for a unit charge calculation. The user picks an explosive and a rock,
' enters hole diameter, burden and comments, and reads the calculated unit charge values, which
' all live on a UnitChargeLengthController. The constructor runs in a fixed order: attach the
' controller, build the controls, fill the two lists and hook their events, copy the controller's
' current choices into the lists, then add two-way data bindings. After that, each
' CalculationsUpdated event from the controller redraws the figure from the controller's latest
' numbers.
Imports CalteNor.Units
Imports CalteNor
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Metro
Imports calmeZo.Utilities
Imports System.Drawing.Imaging
Imports System.ComponentModel.Design
Imports UUBase.Data.Core
Imports CalteNor.Resources
Imports System.IO.File
Imports CalteNor.ThemeManager
Imports calmeZo.Aegis.UI
Imports UUBase.Common.Core
Imports UUBase.Data.Common
Imports UUBase.Geometry
Imports UUBase.Common.Engineering.Drilling
Imports CalteNor.Units.Types

Imports CalteNor.Forms
Imports CalteNor.Units.Unit


Partial Public Class UnitChargeCalculatorView
    Inherits ControlledControl

    ''' <summary>
    ''' Holds the controller. Within this class it is set only by Attach, and the Controller
    ''' property hands it back as a UnitChargeLengthController.
    ''' </summary>
    Protected Overrides Property _controller As AbstractBaseController

    Public ReadOnly Property Controller As UnitChargeLengthController
        Get
            ' The controller is created lazily on first access. Because the handler is attached
            ' only when a controller is taken, CalculationsUpdated is subscribed exactly once for each
            ' controller instance.
            If _controller Is Nothing Then Attach(New UnitChargeLengthController)
            ' The return relies on an implicit narrowing conversion from AbstractBaseController,
            ' so it works only while the stored object is a UnitChargeLengthController.
            Return _controller
        End Get
    End Property

    ''' <summary>
    ''' Attach is the only place in this class that stores a controller and subscribes to its event,
    ''' so both always happen together.
    ''' </summary>
    Private Sub Attach(controller As UnitChargeLengthController)
        _controller = controller
        AddHandler controller.CalculationsUpdated, AddressOf CalculationsUpdated
    End Sub

    ''' <summary>
    ''' The unit charge calculator on the workbook's page: units, lists, events and bindings set up; a saved one
    ''' (a workbook opened) on its own controller.
    ''' </summary>
    Public Sub New(globalSettings As GlobalSettings, Optional controller As UnitChargeLengthController = Nothing)
        ' The base constructor runs first, so _global is available to the methods called below.
        MyBase.New(globalSettings)
        ' A supplied controller is attached before anything reads Me.Controller; otherwise the
        ' lazy getter would create and attach a fresh one.
        If controller IsNot Nothing Then Attach(controller)
        InitializeComponent()
        ResetUnits()
        WireUpControls()
        ' This runs after WireUpControls, so both lists already hold the repository items when the
        ' controller's current selections are put into them.
        cbo_explosive.SelectedExplosive = Me.Controller.SelectedExplosive
        cbo_rock.SelectedRock = Me.Controller.SelectedRock
        ' Bindings come last, once the controller and its property objects are in place.
        BindElementsToController()
    End Sub

    ''' <summary>The figure follows each new calculation.</summary>
    Private Sub CalculationsUpdated(sender As Object, e As EventArgs)
        ' When no rock is selected, 0 is passed for the P-wave velocity instead of failing, and
        ' the next line does the same for the explosive. This line uses LoadedExplosive, not
        ' SelectedExplosive.
        Dim pWave As Double = If(Controller.SelectedRock Is Nothing, 0, Controller.SelectedRock.PWaveVelocity)
        Dim vod As Double = If(Controller.LoadedExplosive Is Nothing, 0, Controller.LoadedExplosive.DetonationVelocity)
        UnitChargeFigure1.UpdateValues(pWave, vod, Controller.Burden, Controller.UnitChargeValues.UnitChargeLength, Controller.AcceptableSonicRange)
    End Sub

    ''' <summary>The buttons whose handlers no Handles clause joins.</summary>
    Private Sub WireUpControlEvents()
        ' These two handlers are added only here, and in this class WireUpControlEvents is reached
        ' only from the constructor through WireUpControls.
        AddHandler btn_open_explosive.Click, AddressOf OpenExplosivesView_Click
        AddHandler btn_decrease_digits.Click, AddressOf DecreaseDecimalPlaces_Click
    End Sub

    Private Sub BindElementsToController()
        
        #Region "Numeric Inputs"

        ' Every binding is cleared before it is re-added because WinForms rejects a second binding
        ' to the same control property, so this method can safely run again.
        Me.DataBindings.Clear()
        ' The panel's display units follow the project's metric setting (its DisplayBaseUnits is
        ' worked out from that flag and can't be set). Formatting is off here because the value is
        ' passed through as is, while the numeric inputs below have it on.
        Me.DataBindings.Add(New Binding(PI_IS_PROJECT_METRIC, _global.ActiveProject, Project.METRIC_PROPERTY_IDENTIFIER, False, DataSourceUpdateMode.OnPropertyChanged))


        dui_hole_diameter.DataBindings.Clear()
        ' Formatting is on, and OnPropertyChanged pushes each change in the control's value to the
        ' controller at once, without waiting for validation. The bound control property name
        ' comes from the Value resource string.
        dui_hole_diameter.DataBindings.Add(New Binding(My.Resources.Value, Controller, UnitChargeLengthController.PI_HOLE_DIAMETER, True, DataSourceUpdateMode.OnPropertyChanged))
        dui_current_pattern_burden.DataBindings.Clear()
        dui_current_pattern_burden.DataBindings.Add(New Binding(My.Resources.Value, Controller, UnitChargeLengthController.PI_BURDEN, True, DataSourceUpdateMode.OnPropertyChanged))
        dui_charge_diameter.DataBindings.Clear()
        ' A Binding keeps the data source object it was given. These explosive fields therefore
        ' follow the ExplosiveProperties instance present at this call; if the controller later
        ' swaps in a new instance, they keep showing the old one until this method runs again.
        dui_charge_diameter.DataBindings.Add(New Binding(My.Resources.Value, Controller.ExplosiveProperties, ExplosiveReadonlyController.PI_CHARGE_DIAMETER, True, DataSourceUpdateMode.OnPropertyChanged))
        dui_vod_at_charge_diameter.DataBindings.Clear()
        dui_vod_at_charge_diameter.DataBindings.Add(New Binding(My.Resources.Value, Controller.ExplosiveProperties, ExplosiveReadonlyController.PI_VOD_AT_CHARGE_DIAMETER, True, DataSourceUpdateMode.OnPropertyChanged))
        dui_charge_density.DataBindings.Clear()
        dui_charge_density.DataBindings.Add(New Binding(My.Resources.Value, Controller.ExplosiveProperties, ExplosiveReadonlyController.PI_CHARGE_DENSITY, True, DataSourceUpdateMode.OnPropertyChanged))
        dui_ideal_detonation_velocity.DataBindings.Clear()
        dui_ideal_detonation_velocity.DataBindings.Add(New Binding(My.Resources.Value, Controller.ExplosiveProperties, ExplosiveReadonlyController.PI_IDEAL_DETONATION_VELOCITY, True, DataSourceUpdateMode.OnPropertyChanged))
        dui_bulk_internal_energy.DataBindings.Clear()
        dui_bulk_internal_energy.DataBindings.Add(New Binding(My.Resources.Value, Controller.ExplosiveProperties, ExplosiveReadonlyController.PI_BULK_INTERNAL_ENERGY, True, DataSourceUpdateMode.OnPropertyChanged))
        dui_pwave.DataBindings.Clear()
        ' The same applies to the rock fields, which stay tied to the SelectedRockProperties
        ' object returned at this call.
        dui_pwave.DataBindings.Add(New Binding(My.Resources.Value, Controller.SelectedRockProperties, RockReadonlyController.PI_PWAVE, True, DataSourceUpdateMode.OnPropertyChanged))
        dui_swave.DataBindings.Clear()
        dui_swave.DataBindings.Add(New Binding(My.Resources.Value, Controller.SelectedRockProperties, RockReadonlyController.PI_SWAVE, True, DataSourceUpdateMode.OnPropertyChanged))
        dui_crack_velocity.DataBindings.Clear()
        dui_crack_velocity.DataBindings.Add(New Binding(My.Resources.Value, Controller.SelectedRockProperties, RockReadonlyController.PI_CRACK_VELOCITY, True, DataSourceUpdateMode.OnPropertyChanged))
        dui_rock_density.DataBindings.Clear()
        dui_rock_density.DataBindings.Add(New Binding(My.Resources.Value, Controller.SelectedRockProperties, RockReadonlyController.PI_DENSITY, True, DataSourceUpdateMode.OnPropertyChanged))
        dui_dynamic_tensile_strength.DataBindings.Clear()
        dui_dynamic_tensile_strength.DataBindings.Add(New Binding(My.Resources.Value, Controller.SelectedRockProperties, RockReadonlyController.PI_DYNAMIC_TENSILE_STRENGTH, True, DataSourceUpdateMode.OnPropertyChanged))
        dui_dynamic_compressive_strength.DataBindings.Clear()
        dui_dynamic_compressive_strength.DataBindings.Add(New Binding(My.Resources.Value, Controller.SelectedRockProperties, RockReadonlyController.PI_DYNAMIC_COMPRESSIVE_STRENGTH, True, DataSourceUpdateMode.OnPropertyChanged))
        dui_static_tensile_strength.DataBindings.Clear()
        dui_static_tensile_strength.DataBindings.Add(New Binding(My.Resources.Value, Controller.SelectedRockProperties, RockReadonlyController.PI_STATIC_TENSILE_STRENGTH, True, DataSourceUpdateMode.OnPropertyChanged))
        dui_static_compressive_strength.DataBindings.Clear()
        dui_static_compressive_strength.DataBindings.Add(New Binding(My.Resources.Value, Controller.SelectedRockProperties, RockReadonlyController.PI_STATIC_COMPRESSIVE_STRENGTH, True, DataSourceUpdateMode.OnPropertyChanged))
        dui_explosive_detonation_pressure.DataBindings.Clear()
        dui_explosive_detonation_pressure.DataBindings.Add(New Binding(My.Resources.Value, Controller.ExplosiveProperties, ExplosiveReadonlyController.PI_DETONATION_PRESSURE, True, DataSourceUpdateMode.OnPropertyChanged))
        dui_thermochemical_pressure.DataBindings.Clear()
        dui_thermochemical_pressure.DataBindings.Add(New Binding(My.Resources.Value, Controller.ExplosiveProperties, ExplosiveReadonlyController.PI_THERMOCHEMICAL_PRESSURE, True, DataSourceUpdateMode.OnPropertyChanged))
        dui_time_to_free_face2.DataBindings.Clear()
        ' The result fields are bound to UnitChargeValues in the same two-way mode, so they show
        ' each recalculated value as the controller raises property changes.
        dui_time_to_free_face2.DataBindings.Add(New Binding(My.Resources.Value, Controller.UnitChargeValues, UnitChargeCalculatedValues.PI_TIME_TO_FREE_FACE, True, DataSourceUpdateMode.OnPropertyChanged))
        dui_unit_charge_length2.DataBindings.Clear()
        dui_unit_charge_length2.DataBindings.Add(New Binding(My.Resources.Value, Controller.UnitChargeValues, UnitChargeCalculatedValues.PI_UNIT_CHARGE_LENGTH, True, DataSourceUpdateMode.OnPropertyChanged))
        dui_unit_charge_volume2.DataBindings.Clear()
        dui_unit_charge_volume2.DataBindings.Add(New Binding(My.Resources.Value, Controller.UnitChargeValues, UnitChargeCalculatedValues.PI_UNIT_CHARGE_VOLUME, True, DataSourceUpdateMode.OnPropertyChanged))
        dui_unit_charge_weight2.DataBindings.Clear()
        dui_unit_charge_weight2.DataBindings.Add(New Binding(My.Resources.Value, Controller.UnitChargeValues, UnitChargeCalculatedValues.PI_UNIT_CHARGE_WEIGHT, True, DataSourceUpdateMode.OnPropertyChanged))
        dui_unit_charge_energy2.DataBindings.Clear()
        dui_unit_charge_energy2.DataBindings.Add(New Binding(My.Resources.Value, Controller.UnitChargeValues, UnitChargeCalculatedValues.PI_UNIT_CHARGE_ENERGY, True, DataSourceUpdateMode.OnPropertyChanged))
        dui_internal_surface_area.DataBindings.Clear()
        dui_internal_surface_area.DataBindings.Add(New Binding(My.Resources.Value, Controller.UnitChargeValues, UnitChargeCalculatedValues.PI_UNIT_CHARGE_INTERNAL_AREA, True, DataSourceUpdateMode.OnPropertyChanged))
        dui_impulse_force.DataBindings.Clear()
        dui_impulse_force.DataBindings.Add(New Binding(My.Resources.Value, Controller.UnitChargeValues, UnitChargeCalculatedValues.PI_UNIT_CHARGE_IMPULSE, True, DataSourceUpdateMode.OnPropertyChanged))
        #End Region

        #Region "Other inputs"
        rtb_comments.DataBindings.Clear()
        ' The comment box is bound through a property name taken from the CalculationComment
        ' resource string, and it writes back on every change.
        rtb_comments.DataBindings.Add(New Binding(My.Resources.CalculationComment, Controller, UnitChargeLengthController.PI_COMMENTS, True, DataSourceUpdateMode.OnPropertyChanged))
        #End Region

    End Sub

    Private Sub WireUpControls()
        ' The lists are filled and hooked before the button handlers are added.
        InitializeControls()
        WireUpControlEvents()
    End Sub

    Private Sub InitializeControls()
        #Region "Init Controllers"


        ' DisplayBaseUnits is passed by value at this point, so a later change to the project's
        ' unit setting does not reach this list through this call.
        cbo_explosive.Initialize(_global.ActiveRepository.Explosives.Items, DisplayBaseUnits)
        ' The handler is attached after Initialize, so any selection change made while the list is
        ' filled does not reach cbo_explosives_SelectedIndexChanged. Nothing removes it, so each further call to
        ' this method adds another subscription and the handler then runs once per subscription.
        AddHandler cbo_explosive.SelectedIndexChanged, AddressOf cbo_explosives_SelectedIndexChanged
        ' The rock list is filled and hooked in the same order as the explosive list above, so
        ' filling the list does not trigger cbo_rock_SelectedIndexChanged.
        cbo_rock.Initialize(_global.ActiveRepository.Rocks.Items, DisplayBaseUnits)
        AddHandler cbo_rock.SelectedIndexChanged, AddressOf cbo_rock_SelectedIndexChanged
        #End Region
    End Sub

End Class
