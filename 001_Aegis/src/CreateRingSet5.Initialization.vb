' Sets up the ring-set creation form and starts a new ring set from the active project's saved
' settings. InitializeUIElements binds the unit textboxes on the priming, charge, hole and
' ring-placement panels to length or angle converters using the project's Metric flag.
' PlacementTypeChanged moves between burden-distance and existing-ring placement: it drops the
' current ring set, updates placementMode and useExistingRings, runs the matching setup routine,
' then refreshes the panel and regenerates the ring set. InitializeNewRingSet fills
' outputRingSet's name, the drill direction, the parameter panels, the guide lines, the rig and
' the stope outline from the project. It then attaches the change and idle handlers that drive
' later regeneration.
Imports System.ComponentModel
Imports Aegis.Extensions
Imports Aegis.Forms.Create_New_RingSet
Imports Aegis.Views
Imports Aegis.Views.Controls
Imports UU_IO
Imports UUBase.Common
Imports UUBase.Common.Math
Imports UUBase.Common.Math.Units
Imports CalteNor
Imports UUBase.Common.Core
Imports UU_CAD
Imports calmeZo.Utilities
Imports UUBase.Data.Core

Partial Public Class CreateRingSet5
    Inherits ChildFormSuperClass
    Implements INotifyPropertyChanged

#Region "Fields"

    ''' <summary>
    ''' The ring set being built by this form. InitializeNewRingSet writes its ID without a null
    ''' check, so it must already exist when that method runs.
    ''' </summary>
    Private outputRingSet As RingSet


    ''' <summary>
    ''' The scenario picked when rings are copied from existing ones. Switching to existing-ring
    ''' placement removes it from the project's scenarios and clears this field.
    ''' </summary>
    Private selectedExistingScenario As Scenario
    ''' <summary>
    ''' Tracks the current stope placement mode (True when placing on existing rings).
    ''' </summary>
    ''' <remarks></remarks>
    Private useExistingRings As Boolean

    ''' <summary>
    ''' The placement type currently applied. PlacementTypeChanged compares the combobox against it,
    ''' so selecting the type already in force does nothing.
    ''' </summary>
    Private placementMode As AddRingParametersControl.PlacementType

#End Region

#Region "Functions"

    ''' <summary>
    ''' Each textbox gets a fresh converter and the project's Metric flag, so values are shown in
    ''' the project's unit system. The numeric arguments stay the same across most calls, apart from
    ''' the last one.
    ''' </summary>
    Private Sub InitializeUIElements()
        ' Set the column to center alignment
        outputGrid.PrimaryGrid.Columns(0).CellStyles.Default.Alignment = DevComponents.DotNetBar.SuperGrid.Style.Alignment.MiddleCenter

        '============================================================================================
        'PrimerandDetonatorControl
        ControlExtensions.Initialize(PrimersAndDetonatorsControl.primerSpacingTextbox,
                                     New LengthConverter(),
                                     1, 3, _global.ActiveProject.Metric, 2)

        ControlExtensions.Initialize(PrimersAndDetonatorsControl.distanceToEndOfChargeTextbox,
                                     New LengthConverter(),
                                     1, 3, _global.ActiveProject.Metric, 2)

        ControlExtensions.Initialize(PrimersAndDetonatorsControl.offsetFromBreakthroughTextbox,
                                     New LengthConverter(),
                                     1, 3, _global.ActiveProject.Metric, 2)
        '============================================================================================
        'ChargeParametersControl

        ControlExtensions.Initialize(ChargesParametersControl.chargeDiameterDoubleUnitInput3Textbox,
                                     New LengthConverter(0),
                                     0, 2, _global.ActiveProject.Metric, 2)

        ControlExtensions.Initialize(ChargesParametersControl.plugDistanceDoubleUnitInput3Textbox,
                                     New LengthConverter(),
                                     1, 3, _global.ActiveProject.Metric, 2)

        ControlExtensions.Initialize(ChargesParametersControl.minChargeLengthDoubleUnitInput3Textbox,
                                     New LengthConverter(),
                                     1, 3, _global.ActiveProject.Metric, 2)

        ControlExtensions.Initialize(ChargesParametersControl.loadingDeltaDoubleUnitDisplay3Textbox,
                                     New LengthConverter(),
                                     1, 3, _global.ActiveProject.Metric, 2)

        ControlExtensions.Initialize(ChargesParametersControl.minCollarLengthDoubleUnitInput3Textbox,
                                     New LengthConverter(),
                                     1, 3, _global.ActiveProject.Metric, 2)

        ControlExtensions.Initialize(ChargesParametersControl.maxChargeLengthDoubleUnitInput3Textbox,
                                     New LengthConverter,
                                     1, 3, _global.ActiveProject.Metric, 2)

        ControlExtensions.Initialize(ChargesParametersControl.inertDeckLengthDoubleUnitInput3Textbox,
                                     New LengthConverter,
                                     1, 3, _global.ActiveProject.Metric, 2)

        '============================================================================================
        ' Hole Parameters Control

        'Toe spacing. Minimum is 0.01
        ControlExtensions.Initialize(HolesParametersControl.toeSpacingDoubleUnitInput3Textbox,
                                     New LengthConverter,
                                     1, 3, _global.ActiveProject.Metric, 2)
        ' Bounds are set after Initialize so they apply on top of whatever Initialize configured.
        ' The upper bound is opened to Double.MaxValue, so only the lower limit restricts input.
        HolesParametersControl.toeSpacingDoubleUnitInput3Textbox.MinBaseValue = 0.01
        HolesParametersControl.toeSpacingDoubleUnitInput3Textbox.MaxBaseValue = Double.MaxValue

        ' min collar spacing can not have values less than 0.1
        ControlExtensions.Initialize(HolesParametersControl.minCollarSpacingDoubleUnitInput3Textbox,
                                     New LengthConverter(),
                                     1, 3, _global.ActiveProject.Metric, 1)
        HolesParametersControl.minCollarSpacingDoubleUnitInput3Textbox.MinBaseValue = 0.1
        HolesParametersControl.minCollarSpacingDoubleUnitInput3Textbox.MaxBaseValue = Double.MaxValue

        ' min hole length needs to be at least 0.1
        ControlExtensions.Initialize(HolesParametersControl.minHoleLengthDoubleUnitInput3Textbox,
                                     New LengthConverter(),
                                     1, 3, _global.ActiveProject.Metric, 1)
        HolesParametersControl.minHoleLengthDoubleUnitInput3Textbox.MinBaseValue = 0.1
        HolesParametersControl.minHoleLengthDoubleUnitInput3Textbox.MaxBaseValue = Double.MaxValue

        ' Max hole length gets the same 0.1 floor as min hole length. This check does not keep max
        ' above min.
        ControlExtensions.Initialize(HolesParametersControl.maxHoleLengthDoubleUnitInput3Textbox,
                                     New LengthConverter(),
                                     1, 3, _global.ActiveProject.Metric, 1)
        HolesParametersControl.maxHoleLengthDoubleUnitInput3Textbox.MinBaseValue = 0.1
        HolesParametersControl.maxHoleLengthDoubleUnitInput3Textbox.MaxBaseValue = Double.MaxValue

        ' The fan's angles and the rotation are kept in radians and shown in degrees.
        ControlExtensions.Initialize({HolesParametersControl.minAngleDoubleUnitInput3Textbox, HolesParametersControl.maxAngleDoubleUnitInput3Textbox, HolesParametersControl.rotationDoubleUnitInput3Textbox},
                                     New AngleConventionConverter(), AngleConvention.Unit.Degrees, AngleConvention.Unit.Degrees, _global.ActiveProject.Metric, 1)

        ControlExtensions.Initialize(HolesParametersControl.intervalWidthDoubleUnitInput3Textbox,
                                     New LengthConverter(),
                                     1, 3, _global.ActiveProject.Metric, 1)

        ControlExtensions.Initialize(HolesParametersControl.intervalOffsetDoubleUnitInput3Textbox,
                                     New LengthConverter(),
                                     1, 3, _global.ActiveProject.Metric, 1)

        '============================================================================================
        ' AddRingParametersControl
        AddRingParametersControl.burdenUnitNumericDisplayTextbox.Initialize(New LengthConverter, 1, 3, _global.ActiveProject.Metric, 2, DelimitedDoubleUnitInput.SortValues.None, False)

        ControlExtensions.Initialize(AddRingParametersControl.startOffsetDoubleUnitInput3Textbox,
                                     New LengthConverter,
                                     1, 3, _global.ActiveProject.Metric, 2)

        ControlExtensions.Initialize(AddRingParametersControl.endOffsetDoubleUnitInput3Textbox,
                                     New LengthConverter,
                                     1, 3, _global.ActiveProject.Metric, 2)
    End Sub

    ''' <summary>
    ''' Switches between placing rings by burden distance and placing them on existing rings.
    ''' </summary>
    Private Sub PlacementTypeChanged(sender As Object, e As EventArgs)
        ' Returns before removeRingSet, so re-selecting the current placement type keeps the ring
        ' set already generated.
        If placementMode = CType(AddRingParametersControl.placementTypeCombobox.SelectedEnumValue, AddRingParametersControl.PlacementType) Then
            Return
        End If

        ' The existing ring set was built under the old placement type, so it is removed before
        ' the mode fields change.
        removeRingSet()

        ' A value other than the two handled cases leaves placementMode and useExistingRings
        ' unchanged, but the control update and regeneration below still run.
        Select Case CType(AddRingParametersControl.placementTypeCombobox.SelectedEnumValue, AddRingParametersControl.PlacementType)
            Case AddRingParametersControl.PlacementType.BurdenDistance
                placementMode = AddRingParametersControl.PlacementType.BurdenDistance
                useExistingRings = False
                InitializeBurdenDistanceMode()
            Case AddRingParametersControl.PlacementType.ExistingRings
                placementMode = AddRingParametersControl.PlacementType.ExistingRings
                If selectedExistingScenario IsNot Nothing Then
                    ' The scenario chosen on an earlier pass is taken out of the project itself,
                    ' not just deselected.
                    _global.ActiveProject.Scenarios.Remove(selectedExistingScenario)
                    selectedExistingScenario = Nothing
                End If
                useExistingRings = True
                ' Existing-ring placement re-runs the full new-ring-set setup. That setup renames
                ' the set, reloads every panel from the project and attaches its handlers again.
                InitializeNewRingSet()
        End Select

        ' The panel is refreshed only after placementMode is set, so it reflects the new type
        ' before regenerateRingSet builds rings from it.
        AddRingParametersControl.UpdateControlsWithPlacementType()
        regenerateRingSet()
    End Sub

    ''' <summary>
    ''' Burden-distance placement: the rings are laid out along the reference line at the burdens
    ''' again, no longer copied from the rings chosen before; the panels follow the rig.
    ''' </summary>
    Private Sub InitializeBurdenDistanceMode()
        _copyFromExistingRings = False
        _rings = New List(Of RingEntity)()
        ' Called after the flag is cleared and _rings is emptied, so the enabled state it computes
        ' reflects burden-distance placement.
        UpdateParameterControlsEnabled()
    End Sub

    ''' <summary>
    ''' Names the new ring set and loads the project's drilling, loading and priming settings into the controls.
    ''' </summary>
    Private Sub InitializeNewRingSet()
        Dim newName As String = My.Resources.UI_Strings.str_Stope
        Dim index As Integer = 0
        ' Looks for the first unused name in the active scenario. If the base name is taken, index
        ' 1 is tried with str_Stope1, then 2, and so on. For example, if the base name and the
        ' names for 1 and 2 exist, the loop ends at index 3.
        While _global.ActiveProject.ActiveScenario.RingSets.Where(Function(r As RingSet) r.ID = newName).Count() > 0
            index += 1
            newName = String.Format(My.Resources.UI_Strings.str_Stope1, index.ToString())
        End While

        outputRingSet.ID = newName
        RingSetParametersControl.ringSetNameTextbox.Text = newName

        ' Drill direction
        Select Case _global.ActiveProject.DrillDirection
            Case Project.DrillDirectionType.Down
                RingSetParametersControl.drillDirectionCombobox.SelectedEnumValue = RingSetParametersControl.DrillDirection.DownHoles
            Case Project.DrillDirectionType.Up
                RingSetParametersControl.drillDirectionCombobox.SelectedEnumValue = RingSetParametersControl.DrillDirection.UpHoles
            ' A Target direction with no target line falls back to UpHoles, because the TargetLine
            ' choice would have nothing to aim at.
            Case Project.DrillDirectionType.Target
                If _global.ActiveProject.TargetLine IsNot Nothing Then
                    RingSetParametersControl.drillDirectionCombobox.SelectedEnumValue = RingSetParametersControl.DrillDirection.TargetLine
                Else
                    RingSetParametersControl.drillDirectionCombobox.SelectedEnumValue = RingSetParametersControl.DrillDirection.UpHoles
                End If
            ' When CustomDrillDirectionAngle is Nothing, the combobox and both angle fields keep
            ' their previous values.
            Case Project.DrillDirectionType.Custom
                If _global.ActiveProject.CustomDrillDirectionAngle IsNot Nothing Then
                    _DrillDirection_StartAngle = _global.ActiveProject.CustomDrillDirectionAngle.StartAngle
                    If _global.ActiveProject.CustomDrillDirectionAngle.UseEndAngle Then
                        RingSetParametersControl.drillDirectionCombobox.SelectedEnumValue = RingSetParametersControl.DrillDirection.CustomStartEndAngle
                        _DrillDirection_EndAngle = _global.ActiveProject.CustomDrillDirectionAngle.EndAngle
                    Else
                        RingSetParametersControl.drillDirectionCombobox.SelectedEnumValue = RingSetParametersControl.DrillDirection.CustomAngle
                        ' A single custom angle stores the start angle in both fields, so start
                        ' and end are equal. For example, a 30 degree start leaves both fields at
                        ' 30.
                        _DrillDirection_EndAngle = _global.ActiveProject.CustomDrillDirectionAngle.StartAngle
                    End If
                End If
            Case Else
                RingSetParametersControl.drillDirectionCombobox.SelectedEnumValue = RingSetParametersControl.DrillDirection.DownHoles
        End Select

        ' Parameters
        If _global.ActiveProject.StopeLayoutParameters IsNot Nothing Then
            ' The panels receive Clone() results, not the project's own objects. A project value
            ' of Nothing leaves the panel's current parameters in place.
            AddRingParametersControl.StopeLayoutParameters = _global.ActiveProject.StopeLayoutParameters.Clone()
        End If
        If _global.ActiveProject.DrillingParameters IsNot Nothing Then
            HolesParametersControl.DrillingParameters = _global.ActiveProject.DrillingParameters.Clone()
        End If

        If _global.ActiveProject.Drill IsNot Nothing Then
            ' The rig is looked up through the drill provider by UniqueID and ID. If the provider
            ' returns Nothing, _Drill and the control's drill stay as they were.
            Dim drillIdentification As New DisplayProviderIdentification(_global.ActiveProject.Drill.UniqueID, _global.ActiveProject.Drill.ID)
            Dim loadedDrill As DrillRig = _global.DrillProvider.GetItem(drillIdentification)
            If loadedDrill IsNot Nothing Then
                _Drill = loadedDrill
                HolesParametersControl.Drill = _Drill
            End If
        End If

        If _global.ActiveProject.LoadingParameters IsNot Nothing Then
            ChargesParametersControl.LoadingParameters = _global.ActiveProject.LoadingParameters.Clone()
        End If
        If _global.ActiveProject.PrimingParameters IsNot Nothing Then
            PrimersAndDetonatorsControl.PrimingParameters = _global.ActiveProject.PrimingParameters.Clone()
        End If

        ' Compares the charge radius with the hole radius. For example, a charge radius of 0.04
        ' with a hole radius of 0.05 selects Decoupled and copies 0.04 to the panel. Equal radii
        ' select FullyCoupled. A larger charge radius leaves the coupling combobox unchanged. Both
        ' parameter objects must be non-null here.
        If ChargesParametersControl.LoadingParameters.ChargeRadius < HolesParametersControl.DrillingParameters.HoleRadius Then
            ChargesParametersControl.chargeCouplingCombobox.SelectedEnumValue = ChargesParametersControl.ChargeCoupling.Decoupled
            ChargesParametersControl.ChargeRadius = ChargesParametersControl.LoadingParameters.ChargeRadius
        ElseIf ChargesParametersControl.LoadingParameters.ChargeRadius = HolesParametersControl.DrillingParameters.HoleRadius Then
            ChargesParametersControl.chargeCouplingCombobox.SelectedEnumValue = ChargesParametersControl.ChargeCoupling.FullyCoupled
        End If

        ' Reference Line
        Dim cadLines = _global.ActiveProject.CADPaths.Where(Function(g As CADLinearPath) TypeOf g Is AegisPath)

        ' Only polyline CAD paths (AegisPath) count as guide lines. A stored reference, target or offset line
        ' that is not among them is cleared on the project itself, not only in this form. When the
        ' project has no polylines at all, the stored lines are left untouched.
        If cadLines IsNot Nothing AndAlso cadLines.Count() > 0 Then
            If cadLines.Contains(_global.ActiveProject.ReferenceLine) Then
                _referenceLine = _global.ActiveProject.ReferenceLine
            Else
                _global.ActiveProject.ReferenceLine = Nothing
            End If

            ' target
            If cadLines.Contains(_global.ActiveProject.TargetLine) Then
                _targetLine = _global.ActiveProject.TargetLine
            Else
                _global.ActiveProject.TargetLine = Nothing
            End If

            ' Offset
            If cadLines.Contains(_global.ActiveProject.OffsetLine) Then
                _offsetLine = _global.ActiveProject.OffsetLine
                HolesParametersControl.OffsetLineSpecified = (Not _offsetLine Is Nothing)
            Else
                _global.ActiveProject.OffsetLine = Nothing
            End If
        End If

        ' These run only after the line fields and _Drill have been settled above, so they work
        ' with the values chosen in this method.
        InitializeReferenceLineCombobox()
        InitializeTargetLineCombobox()
        InitializeOffsetLineCombobox()
        InitializeDrillRigComboBox()

        ' Scenario name
        newName = Scenario.DEFAULT_PREFIX
        index = 0
        While _global.ActiveProject.Scenarios.Where(Function(s As Scenario) s.ID = newName).Count() > 0
            index += 1
            newName = String.Format("", Scenario.DEFAULT_PREFIX, index.ToString())
        End While

        resetScenarioComboBox()

        ' Stope outline mesh
        Dim stopeOutlines = ProjectExtensions.GetAllMeshesOfType(_global.ActiveProject, AegisMesh.MeshType.StopeOutline)
        ' The project's default outline is used only while it is still one of the project's stope
        ' outline meshes. Otherwise a mesh is picked automatically only when exactly one exists.
        ' With zero or several, _stopeOutline keeps its previous value.
        If _global.ActiveProject.DefaultStopeOutline IsNot Nothing AndAlso stopeOutlines.Contains(_global.ActiveProject.DefaultStopeOutline) Then
            _stopeOutline = _global.ActiveProject.DefaultStopeOutline
        ElseIf stopeOutlines.Count() = 1 Then
            _stopeOutline = stopeOutlines.ElementAtOrDefault(0)
        End If

        ' Runs after _stopeOutline has been chosen above.
        InitializeStopeLimitComboBox()

        ' The three drill-direction angle boxes take the rig's rotation convention. With no rig,
        ' they keep whatever convention they already had.
        If _Drill IsNot Nothing Then
            RingSetParametersControl.DrillDirectionStartAngleTextBox.AngularConvention = _Drill.RotationAngularConvention
            RingSetParametersControl.DrillDirectionEndAngleTextBox.AngularConvention = _Drill.RotationAngularConvention
            RingSetParametersControl.DrillDirectionAngleTextbox.AngularConvention = _Drill.RotationAngularConvention
        End If

        ' Validated fires only after a textbox loses focus and passes validation, so angles are
        ' applied only once the user finishes a valid entry.
        AddHandler RingSetParametersControl.DrillDirectionStartAngleTextBox.Validated, AddressOf ringSetParametersControl_DrillDirectionSelectedAngleSetting
        AddHandler RingSetParametersControl.DrillDirectionEndAngleTextBox.Validated, AddressOf ringSetParametersControl_DrillDirectionSelectedEndAngleSetting
        AddHandler RingSetParametersControl.DrillDirectionAngleTextbox.Validated, AddressOf ringSetParametersControl_DrillDirectionSelectedSingleAngleSetting

        ' Called directly, before the PropertyChanged handlers below are attached. Any parameter
        ' changes it makes therefore do not reach Parameters_PropertyChanged.
        frmCreateRingSet4_BeginRingSetDefinitionRequested(Me, EventArgs.Empty)

        ' The handlers attach to the parameter objects the panels hold at this moment. An object
        ' assigned to a panel later is not subscribed by this code.
        AddHandler HolesParametersControl.DrillingParameters.PropertyChanged, AddressOf Parameters_PropertyChanged
        AddHandler HolesParametersControl.DrillParameterLoaded, AddressOf HolesParametersControlDrillParameterLoaded
        AddHandler PrimersAndDetonatorsControl.PrimingParameters.PropertyChanged, AddressOf Parameters_PropertyChanged
        AddHandler ChargesParametersControl.LoadingParameters.PropertyChanged, AddressOf Parameters_PropertyChanged
        AddHandler AddRingParametersControl.StopeLayoutParameters.PropertyChanged, AddressOf Parameters_PropertyChanged

        ClearOutputText()

        ' AppIdle runs each time the WinForms message queue becomes empty, so it keeps running for
        ' as long as the handler stays attached.
        AddHandler Application.Idle, AddressOf AppIdle
    End Sub

#End Region

End Class
