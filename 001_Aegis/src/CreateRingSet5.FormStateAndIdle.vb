' Builds the setup and teardown of a form that generates a ring set from drilling, loading,
' priming and stope layout parameters. IntializeForm fills the parameter controls from the default
' and active projects, picks unused names, resolves the project lines and stope outline, and hooks
' handlers before the first generation. Later parameter edits only raise the _updateRingSet flag,
' and the Application.Idle handler AppIdle turns that flag into one regeneration. On closing, the
' form waits for generation to end, restores the appended ring set or the original scenario state,
' and removes every handler IntializeForm added.
Imports System.ComponentModel
Imports System.Web
Imports Aegis.Extensions
Imports DevComponents.DotNetBar.Controls
Imports UUBase.Common.ComponentModel
Imports UUBase.Common.Core

Partial Public Class CreateRingSet5
    Inherits Aegis.ChildFormSuperClass
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Ring set made active again on the restored scenario when the form closes without OK.
    ''' </summary>
    Private _goodringset As RingSet
    ''' <summary>
    ''' Rig found through the drill provider at start-up; it is passed to the fixed pivots dialog
    ''' and supplies the angular convention of the angle text boxes.
    ''' </summary>
    Private _Drill As DrillRig

    ''' <summary>
    ''' Each line field is filled only when the project's line is still one of its CAD linear paths;
    ''' otherwise it stays Nothing.
    ''' </summary>
    Private _targetLine As AegisPath
    Private _referenceLine As AegisPath
    Private _offsetLine As AegisPath

    Private _stopeOutline As AegisMesh

    Private _backgroundThread As Threading.Thread
    ''' <summary>
    ''' Scenario made active again when the form closes without OK; in append mode it also gets the
    ''' appended ring set back if it lost it.
    ''' </summary>
    Dim _originalActiveScenario As Scenario
    Dim CurrentScenario As Scenario
    ''' <summary>
    ''' Rings that the appended ring set keeps on closing; any other ring entity is removed from
    ''' that set.
    ''' </summary>
    Dim genRings As List(Of RingEntity)
    Dim _originalCADViewport As UU_CAD.CADViewportControl
    ''' <summary>
    ''' Dirty flag raised by parameter changes and consumed by AppIdle, so a burst of edits costs
    ''' one regeneration.
    ''' </summary>
    Dim _updateRingSet As Boolean
    ''' <summary>
    ''' The four backups are written back onto the appended ring set when the form closes in append
    ''' mode.
    ''' </summary>
    Private backupStopeLayoutParameters As UUBase.RingGeneration.StopeLayoutParameters
    Private backupDrillingParameters As UUBase.RingGeneration.DrillingParameters
    Private backupLoadingParameters As UUBase.RingGeneration.LoadingParameters
    Private backupPrimingParameters As UUBase.RingGeneration.PrimingParameters

    Private _displayBaseUnits As Boolean
    Private _DrillDirectionStartAngle As Double
    Private _DrillDirectionEndAngle As Double
    ''' <summary>
    ''' Removed from every scenario of the project when the form closes without OK.
    ''' </summary>
    Private _tempRingSet As RingSet

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged


    ''' <summary>
    ''' Order matters: names, direction, parameters, lines and outline are resolved before their
    ''' combo boxes are filled, and the change handlers and the Idle handler are attached only after
    ''' the values are in place.
    ''' </summary>
    Private Sub IntializeForm()

        'Initialize Ring Set Name
        Dim defaultName As String = My.Resources.UI_Strings.str_Stope
        Dim n As Integer = 0
        ' Tries the base name, then the str_Stope1 format with 1, 2 and so on; if the base name
        ' and the names for 1 and 2 are all taken, the loop stops at 3.
        While _global.ActiveProject.ActiveScenario.RingSets.Where(Function(r) r.Name = defaultName).Count > 0
            n += 1
            defaultName = String.Format(My.Resources.UI_Strings.str_Stope1, n.ToString)
        End While
        RingSetParametersControl.ringSetNameTextbox.Text = defaultName

        'Set Drill Direction Parameters
        Select Case (_global.ActiveProject.DrillDirection)

            Case Project.DrillDirectionType.Down
                RingSetParametersControl.drillDirectionCombobox.SelectedEnumValue = Views.Controls.RingSetParametersControl.DrillDirection.DownHoles

            Case Project.DrillDirectionType.Up
                RingSetParametersControl.drillDirectionCombobox.SelectedEnumValue = Views.Controls.RingSetParametersControl.DrillDirection.UpHoles

            Case Project.DrillDirectionType.Target
                ' A Target direction with no target line falls back to up holes.
                If _global.ActiveProject.TargetLine IsNot Nothing Then
                    RingSetParametersControl.drillDirectionCombobox.SelectedEnumValue = Views.Controls.RingSetParametersControl.DrillDirection.TargetLine

                Else
                    RingSetParametersControl.drillDirectionCombobox.SelectedEnumValue = Views.Controls.RingSetParametersControl.DrillDirection.UpHoles

                End If

            Case Project.DrillDirectionType.Custom
                ' With no stored custom angle the combo box keeps whatever it held. Assigning the
                ' start angle runs its setter, which updates the text boxes and regenerates
                ' whenever the value moves.
                If Not _global.ActiveProject.CustomDrillDirectionAngle Is Nothing Then
                    _DrillDirection_StartAngle = _global.ActiveProject.CustomDrillDirectionAngle.StartAngle

                    If _global.ActiveProject.CustomDrillDirectionAngle.UseEndAngle Then
                        RingSetParametersControl.drillDirectionCombobox.SelectedEnumValue = Views.Controls.RingSetParametersControl.DrillDirection.CustomStartEndAngle
                        'set correct end angle
                        _DrillDirection_EndAngle = _global.ActiveProject.CustomDrillDirectionAngle.EndAngle

                    Else
                        RingSetParametersControl.drillDirectionCombobox.SelectedEnumValue = Views.Controls.RingSetParametersControl.DrillDirection.CustomAngle
                        ' A single custom angle is stored as an end angle equal to the start
                        ' angle.
                        _DrillDirection_EndAngle = _global.ActiveProject.CustomDrillDirectionAngle.StartAngle

                    End If
                End If

            Case Else
                RingSetParametersControl.drillDirectionCombobox.SelectedEnumValue = Views.Controls.RingSetParametersControl.DrillDirection.DownHoles

        End Select
        'Set Stope Layout
        If _global.DefaultProject.StopeLayoutParameters IsNot Nothing Then
            AddRingParametersControl.StopeLayoutParameters = _global.DefaultProject.StopeLayoutParameters

        Else
            AddRingParametersControl.StopeLayoutParameters = New UUBase.RingGeneration.StopeLayoutParameters
        End If

        'Set Drill Parameters
        If _global.DefaultProject.DrillingParameters IsNot Nothing Then
            HolesParametersControl.DrillingParameters = _global.DefaultProject.DrillingParameters

        Else
            HolesParametersControl.DrillingParameters = New UUBase.RingGeneration.DrillingParameters
        End If

        'set up drill
        If _global.DefaultProject.Drill IsNot Nothing Then
            ' If the provider returns Nothing for this identification, _Drill stays unset and the
            ' holes control keeps its rig.
            Dim drillId = New UUBase.Data.Core.DisplayProviderIdentification(_global.DefaultProject.Drill.UniqueID, _global.DefaultProject.Drill.ID)
            Dim drill As DrillRig = _global.DrillProvider.GetItem(drillId)
            If drill IsNot Nothing Then
                _Drill = drill
                HolesParametersControl.Drill = _Drill
            End If
        End If

        'Set Charge Parameters
        If _global.DefaultProject.LoadingParameters IsNot Nothing Then
            ChargesParametersControl.LoadingParameters = _global.DefaultProject.LoadingParameters
        Else
            ChargesParametersControl.LoadingParameters = New UUBase.RingGeneration.LoadingParameters
        End If

        If _global.DefaultProject.PrimingParameters IsNot Nothing Then
            PrimersAndDetonatorsControl.PrimingParameters = _global.DefaultProject.PrimingParameters

        Else
            PrimersAndDetonatorsControl.PrimingParameters = New UUBase.RingGeneration.PrimingParameters
        End If

        ' A charge radius below the hole radius selects Decoupled, for example 0.03 against 0.045;
        ' an equal radius selects Fully Coupled; a larger one leaves the combo box unchanged.
        If (ChargesParametersControl.LoadingParameters.ChargeRadius < HolesParametersControl.DrillingParameters.HoleRadius) Then
            ChargesParametersControl.chargeCouplingCombobox.SelectedEnumValue = Views.Controls.ChargesParametersControl.ChargeCoupling.Decoupled
            ChargesParametersControl.ChargeRadius = ChargesParametersControl.LoadingParameters.ChargeRadius

        ElseIf ChargesParametersControl.LoadingParameters.ChargeRadius = HolesParametersControl.DrillingParameters.HoleRadius Then
            ChargesParametersControl.chargeCouplingCombobox.SelectedEnumValue = Views.Controls.ChargesParametersControl.ChargeCoupling.FullyCoupled
        End If

        'Initialize Lines
        Dim lines = _global.ActiveProject.CADPaths.Where(Function(f) TypeOf f Is UU_CAD.CADLinearPath)
        ' Each stored project line survives only if it is among the linear paths; a stale one is
        ' cleared on the project itself. With no linear paths at all nothing is cleared and the
        ' fields stay Nothing.
        If lines IsNot Nothing AndAlso lines.Count > 0 Then
            If lines.Contains(_global.ActiveProject.ReferenceLine) Then
                _referenceLine = _global.ActiveProject.ReferenceLine

            Else
                _global.ActiveProject.ReferenceLine = Nothing
            End If
            If lines.Contains(_global.ActiveProject.TargetLine) Then
                _targetLine = _global.ActiveProject.TargetLine
            Else
                _global.ActiveProject.TargetLine = Nothing
            End If
            If lines.Contains(_global.ActiveProject.OffsetLine) Then
                _offsetLine = _global.ActiveProject.OffsetLine
                ' The offset flag is set only when the offset line is found; otherwise the holes
                ' control keeps its previous value.
                HolesParametersControl.OffsetLineSpecified = _offsetLine IsNot Nothing
            Else
                _global.ActiveProject.OffsetLine = Nothing
            End If
        End If

        InitializeReferenceLineCombobox()
        InitializeOffsetLineCombobox()

        InitializeTargetLineCombobox()
        InitializeDrillRigComboBox()
        ' The reference line and rig found above go into the layout parameters; with both the
        ' rings can be generated.
        updateSectionParameters()

        'Initialize Scenario/Ring Set Parameters
        defaultName = Scenario.DEFAULT_PREFIX
        n = 0
        ' Gives the prefix, then the prefix followed by 1, 2 and so on; if the prefix and the name
        ' ending in 1 exist, the name ending in 2 is used.
        While _global.ActiveProject.Scenarios.Where(Function(s) s.Name = defaultName).Count > 0
            n += 1
            defaultName = $"{Scenario.DEFAULT_PREFIX}{n.ToString}"
        End While
        RingSetParametersControl.newScenarioNameTextbox.Text = defaultName

        resetScenarioComboBox()
        ' The first scenario entry is selected only when the active scenario already holds ring
        ' sets.
        If (_global.ActiveProject.ActiveScenario.RingSets.Count <> 0) Then RingSetParametersControl.scenarioCombobox.SelectedIndex = 0

        'Initialize Stope Outline
        Dim _stopeOutlines = _global.ActiveProject.GetAllMeshesOfType(AegisMesh.MeshType.StopeOutline)
        ' The default outline wins while it still exists; failing that, a lone outline is taken.
        ' With two or more and no valid default, no outline is chosen.
        If _global.ActiveProject.DefaultStopeOutline IsNot Nothing AndAlso _stopeOutlines.Contains(_global.ActiveProject.DefaultStopeOutline) Then
            _stopeOutline = _global.ActiveProject.DefaultStopeOutline

        ElseIf _stopeOutlines.Count = 1 Then
            _stopeOutline = _stopeOutlines(0)
        End If
        InitializeStopeLimitComboBox()

        'Initialize drill direction parameters
        frmCreateRingSet4_BeginRingSetDefinitionRequested(Me, EventArgs.Empty)


        If _Drill IsNot Nothing Then
            ' Without a rig the angle text boxes keep their current convention.
            RingSetParametersControl.DrillDirectionStartAngleTextBox.AngularConvention = _Drill.RotationAngularConvention
            RingSetParametersControl.DrillDirectionEndAngleTextBox.AngularConvention = _Drill.RotationAngularConvention
            RingSetParametersControl.DrillDirectionAngleTextbox.AngularConvention = _Drill.RotationAngularConvention
        End If

        ' Validated fires only after the user leaves a text box, so the values the angle setters
        ' write from code do not come back through these handlers.
        AddHandler RingSetParametersControl.DrillDirectionStartAngleTextBox.Validated, AddressOf ringSetParametersControl_DrillDirectionSelectedAngleSetting
        AddHandler RingSetParametersControl.DrillDirectionEndAngleTextBox.Validated, AddressOf ringSetParametersControl_DrillDirectionSelectedEndAngleSetting
        AddHandler RingSetParametersControl.DrillDirectionAngleTextbox.Validated, AddressOf ringSetParametersControl_DrillDirectionSelectedSingleAngleSetting

        'Initialize Drill/Charge Parameters
        ChargesHoleRadiusPropertyChanged(Me, EventArgs.Empty)

        'add handlers
        AddHandler HolesParametersControl.DrillingParameters.PropertyChanged, AddressOf Parameters_PropertyChanged
        AddHandler HolesParametersControl.DrillParameterLoaded, AddressOf HolesParametersControlDrillParameterLoaded
        AddHandler PrimersAndDetonatorsControl.PrimingParameters.PropertyChanged, AddressOf Parameters_PropertyChanged
        AddHandler ChargesParametersControl.LoadingParameters.PropertyChanged, AddressOf Parameters_PropertyChanged
        AddHandler AddRingParametersControl.StopeLayoutParameters.PropertyChanged, AddressOf Parameters_PropertyChanged

        regenerateRingSet()

        ' Hooked last, so a flag raised during setup is consumed at the first idle after this
        ' first generation.
        AddHandler System.Windows.Forms.Application.Idle, AddressOf AppIdle

    End Sub

    Public Property DisplayBaseUnits As Boolean
        Get
            Return _displayBaseUnits

        End Get
        Set(value As Boolean)
            ' Raising only on a real change stops a bound control from feeding the same value back
            ' in a loop.
            If _displayBaseUnits = value Then Exit Property
            _displayBaseUnits = value
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(NameOf(DisplayBaseUnits)))

        End Set

    End Property

    Private Property _DrillDirection_StartAngle As Double
        Get
            Return _DrillDirectionStartAngle
        End Get
        Set(value As Double)
            ' Changes of 0.00001 or less are ignored, so writing back 45.000004 over 45 neither
            ' updates the boxes nor regenerates.
            If Math.Abs(_DrillDirectionStartAngle - value) > 0.00001 Then
                _DrillDirectionStartAngle = value

                ' The start angle feeds both the start box and the single-angle box, keeping the
                ' two custom modes in step.
                RingSetParametersControl.DrillDirectionStartAngleTextBox.Value = _DrillDirectionStartAngle
                RingSetParametersControl.DrillDirectionAngleTextbox.Value = _DrillDirectionStartAngle

                ' Regenerates at once instead of raising the idle flag.
                regenerateRingSet()
            End If
        End Set
    End Property

    Private Property _DrillDirection_EndAngle As Double
        Get
            Return _DrillDirectionEndAngle
        End Get
        Set(value As Double)
            ' Same 0.00001 tolerance as the start angle; only the end-angle box mirrors this
            ' value.
            If Math.Abs(_DrillDirectionEndAngle - value) > 0.00001 Then
                _DrillDirectionEndAngle = value

                RingSetParametersControl.DrillDirectionEndAngleTextBox.Value = _DrillDirectionEndAngle
                regenerateRingSet()
            End If

        End Set
    End Property

    Public Sub OpenFixedPivotsDialog()
        ' The dialog is modal and disposed on exit; rings are regenerated only when it returns OK.
        Using frm As New FixedPivotSettings(_global, _Drill, False)
            If frm.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                ForceRegenerateRings()
            End If
        End Using
    End Sub
    ''' <summary>
    ''' A change of the drilling, loading, priming or layout parameters marks the ring set for
    ''' regeneration; AppIdle regenerates it once the edits settle.
    ''' </summary>
    Private Sub Parameters_PropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        _updateRingSet = True
    End Sub

    ''' <summary>
    ''' The holes control loaded another set of drilling parameters: the regeneration handler
    ''' follows the new set, the charges take its hole radius and the ring set is regenerated at
    ''' the next idle.
    ''' </summary>
    Private Sub HolesParametersControlDrillParameterLoaded(sender As Object, e As EventArgs)
        If HolesParametersControl.DrillingParameters Is Nothing Then Return
        ' Removing first keeps exactly one subscription on the current instance even if it was
        ' already hooked; RemoveHandler on a handler that is not attached does nothing.
        RemoveHandler HolesParametersControl.DrillingParameters.PropertyChanged, AddressOf Parameters_PropertyChanged
        AddHandler HolesParametersControl.DrillingParameters.PropertyChanged, AddressOf Parameters_PropertyChanged
        ChargesHoleRadiusPropertyChanged(sender, e)
        _updateRingSet = True
    End Sub

    Public Sub ForceRegenerateRings()
        ' Raises the idle flag as well as regenerating now, instead of waiting for the next idle.
        _updateRingSet = True
        regenerateRingSet()

    End Sub

    Private Sub InitializeSuperToolTip()
        ' Each of the six buttons gets a header and a body from the resources, with an empty
        ' footer and no images.
        SuperTooltip1.SetSuperTooltip(CurrentDumpConventionButton, New DevComponents.DotNetBar.SuperTooltipInfo(My.Resources.UI_Strings.str_Show_Current_Dump_Convention, String.Empty, My.Resources.UI_Strings.str_Display_window_that_illustrates_the, Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Default))
        SuperTooltip1.SetSuperTooltip(CurrentRotationConventionButton, New DevComponents.DotNetBar.SuperTooltipInfo(My.Resources.UI_Strings.str_Show_Current_Rotation_Convention, String.Empty, My.Resources.UI_Strings.str_Display_window_that_illustrates_the1, Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Default))
        SuperTooltip1.SetSuperTooltip(ViewButton, New DevComponents.DotNetBar.SuperTooltipInfo(My.Resources.UI_Strings.str_Select_view, String.Empty, My.Resources.UI_Strings.str_Allows_the_user_to_change_the_window, Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Default))
        SuperTooltip1.SetSuperTooltip(OffsetModeButton, New DevComponents.DotNetBar.SuperTooltipInfo(My.Resources.UI_Strings.str_Offset_Mode, String.Empty, My.Resources.UI_Strings.str_Set_the_method_used_for_calculating, Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Default))
        SuperTooltip1.SetSuperTooltip(LaunchBuildLinesButton, New DevComponents.DotNetBar.SuperTooltipInfo(My.Resources.UI_Strings.str_Launch_Build_Lines, String.Empty, My.Resources.UI_Strings.str_Launch_window_to_allow_you_to, Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Default))
        SuperTooltip1.SetSuperTooltip(BurdenTypeButton, New DevComponents.DotNetBar.SuperTooltipInfo(My.Resources.UI_Strings.str_Burden_Type, String.Empty, My.Resources.UI_Strings.str_Change_how_Aegis_measures_the_burden, Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Default))

    End Sub

    ''' <summary>
    ''' Has the event handler signature so it can be attached to any event that should re-enable the
    ''' original viewport.
    ''' </summary>
    Private Sub EnableOriginalCADViewport(sender As Object, e As EventArgs)
        _originalCADViewport.Enabled = True
    End Sub

    Private Sub CreateRingSet5_FormClosing(sender As Object, e As FormClosingEventArgs)
        ' Cancellation is requested first, then Join blocks the closing thread until the last
        ' generation thread ends, so the cleanup below never overlaps a running generation.
        If _cancellationTokenSource IsNot Nothing Then
            _cancellationTokenSource.Cancel()
        End If
        If lastGenThread IsNot Nothing Then
            lastGenThread.Join()
        End If

        removeRingSet()

        If genRings IsNot Nothing Then
            ' genRings is only kept in append mode: the set restored is the one appended to.
            _ringSet = _ringSet2

            'if old ring set not recreated, reestablish ringset information
            If _ringSet IsNot Nothing Then

                ' Iterates a copy so entities can be removed from the collection inside the loop.
                For Each item In _ringSet.RingEntities.ToArray

                    If Not genRings.Contains(item) Then
                        _ringSet.RingEntities.Remove(item)
                    End If
                Next
                ' If the original scenario no longer holds the appended set, it is added back.
                If Not _originalActiveScenario.RingSets.Contains(_ringSet) Then
                    _originalActiveScenario.RingSets.Add(_ringSet)
                End If
                _ringSet.AttachRingEntitiesCollectionChangedHandler()

                _ringSet.StopeLayoutParameters = Me.backupStopeLayoutParameters
                _ringSet.DrillingParameters = Me.backupDrillingParameters
                _ringSet.LoadingParameters = Me.backupLoadingParameters
                _ringSet.PrimingParameters = Me.backupPrimingParameters
                ' Clearing first makes the second assignment a change from Nothing even when this
                ' set was already the active stope.
                _global.InteractionObject.ActiveStope = Nothing
                _global.InteractionObject.ActiveStope = _ringSet

            End If
        End If

        ' Anything but OK, including closing from the title bar, undoes the scenario changes made
        ' by this form.
        If Me.DialogResult <> System.Windows.Forms.DialogResult.OK Then
            If _originalActiveScenario IsNot Nothing Then
                _global.ActiveProject.ActiveScenario = _originalActiveScenario
            End If

            If _goodringset IsNot Nothing Then
                ' Applied after the original scenario is active again, so the good ring set
                ' becomes active in that scenario.
                _global.ActiveProject.ActiveScenario.ActiveRingSet = _goodringset
            End If

            ' The scenario the window created for the New Scenario entry.
            If (_activeScenario IsNot Nothing) Then
                _global.ActiveProject.Scenarios.Remove(_activeScenario)
            End If

            For Each scnrio As Scenario In _global.ActiveProject.Scenarios
                If (scnrio IsNot Nothing) Then
                    ' The null-conditional call skips scenarios that have no ring set collection.
                    scnrio.RingSets?.Remove(_tempRingSet)
                End If
            Next
        End If

        ' Application.Idle is a static event; a handler left on it would keep the closed form
        ' referenced and still running.
        RemoveHandler System.Windows.Forms.Application.Idle, AddressOf AppIdle

        ' Removed from the instances the controls hold now, which for drilling may be a set loaded
        ' after start-up.
        RemoveHandler HolesParametersControl.DrillingParameters.PropertyChanged, AddressOf Parameters_PropertyChanged
        RemoveHandler HolesParametersControl.DrillParameterLoaded, AddressOf HolesParametersControlDrillParameterLoaded
        RemoveHandler PrimersAndDetonatorsControl.PrimingParameters.PropertyChanged, AddressOf Parameters_PropertyChanged
        RemoveHandler ChargesParametersControl.LoadingParameters.PropertyChanged, AddressOf Parameters_PropertyChanged
        RemoveHandler AddRingParametersControl.StopeLayoutParameters.PropertyChanged, AddressOf Parameters_PropertyChanged

    End Sub

    Private Sub AppIdle(a As Object, b As EventArgs)

        If _updateRingSet Then
            ' The flag is cleared before regenerating, so a change raised during regeneration sets
            ' it again and causes one more pass at the next idle.
            _updateRingSet = False
            regenerateRingSet()
        End If
    End Sub

    ''' <summary>
    ''' Reads the same flag but re-syncs the charges instead of regenerating; if it and AppIdle were
    ''' both hooked, whichever ran first would clear the flag for the other.
    ''' </summary>
    Private Sub AppIdle2(a As Object, b As EventArgs)

        If _updateRingSet Then
            _updateRingSet = False
            ChargesHoleRadiusPropertyChanged(Me, EventArgs.Empty)

        End If
    End Sub
End Class
