' Shows an explosive's detonation figures, which a controller calculates, and lets the user copy
' them as delimited text. The constructors run in a fixed order: they create the designer
' controls, format them, apply localized texts, then bind each control's BaseValue to a controller
' property. The overload that takes an explosive also sets the project unit flag, the explosive
' and the design diameter. Choosing units on the options button sets Units, and the Units setter
' reformats every control group. The controller's CalculationsUpdated event refreshes the chart,
' and the export reads controller values paired with the controls that display them.
Imports System.ComponentModel
Imports System.Text
Imports CalteNor
Imports UUBase
Imports UUBase.Common.Enumerations
Imports UUBase.Common.Math.Units
Imports UUBase.Extensions


Partial Public Class VODPatternCalculatorForm
    Implements INotifyPropertyChanged
    ''' <summary>
    ''' Backing field for Controller, which fills it on first read. UpdatePlots reads this field
    ''' directly, so it relies on Controller having been read first.
    ''' </summary>
    Private _controller As VODPatternCalculatorController


#Region "Public Properties"
    ''' <summary>
    ''' Creates the controller on first read and subscribes CalculationsUpdated only at that moment.
    ''' Later reads return the same instance, so the handler is never attached twice. The bindings,
    ''' the export and the chart all share this one controller.
    ''' </summary>
    Public ReadOnly Property Controller() As VODPatternCalculatorController
        Get
            If _controller Is Nothing Then
                _controller = New VODPatternCalculatorController
                AddHandler _controller.CalculationsUpdated, AddressOf UpdateCalculationDataSetHandler
            End If

            Return _controller
        End Get
    End Property

    ''' <summary>
    ''' Display unit system chosen through btn_options; it is read by DisplayBaseUnits and by the
    ''' unit selector handler.
    ''' </summary>
    Private _units As UnitEnumerations.DisplayUnitType
    ''' <summary>
    ''' The PI_ constants are the property names passed to PropertyChanged, so listeners can match
    ''' on them.
    ''' </summary>
    Public Const PI_UNITS = "Units"
    Public Overridable Property Units As UnitEnumerations.DisplayUnitType
        Get
            Return _units
        End Get
        Set(value As UnitEnumerations.DisplayUnitType)
            ' Returns early on an unchanged value, so assigning the same value neither reformats
            ' the controls nor raises events.
            If _units = value Then
                Exit Property
            End If

            _units = value
            ' Reformats before raising the events, so listeners already see controls in the new
            ' units.
            UpdateUnitsAndFormatting()
            OnPropertyChanged(PI_UNITS)
            ' DisplayBaseUnits is derived from Units, so its change is announced as well.
            OnPropertyChanged(PI_DISPLAY_BASE_UNITS)
        End Set
    End Property

    Private _isProjectMetric As Boolean
    Public Const PI_IS_PROJECT_METRIC = "IsProjectMetric"
    Public Overridable Property IsProjectMetric As Boolean
        Get
            Return _isProjectMetric
        End Get
        Set(value As Boolean)
            ' Same early-return rule as Units: an unchanged flag causes no reformatting.
            If _isProjectMetric = value Then
                Exit Property
            End If

            _isProjectMetric = value
            UpdateUnitsAndFormatting()
            OnPropertyChanged(PI_IS_PROJECT_METRIC)
            ' DisplayBaseUnits also depends on this flag, so its change is announced too.
            OnPropertyChanged(PI_DISPLAY_BASE_UNITS)
        End Set
    End Property

    ''' <summary>
    ''' Holds the last result of DisplayBaseUnits, which is kept while Units is v_basic.
    ''' </summary>
    Private _displayBaseUnits As Boolean
    Public Const PI_DISPLAY_BASE_UNITS = "DisplayBaseUnits"
    Public ReadOnly Property DisplayBaseUnits As Boolean
        Get
            ' In v_basic mode the getter recomputes nothing and returns the cached value. Before
            ' any other mode has been evaluated, that value is False.
            If Units = UnitEnumerations.DisplayUnitType.v_basic Then
                Return _displayBaseUnits
            End If

            ' Outcomes: metric gives True, imperial with a metric project gives True, and imperial
            ' with a non-metric project gives False. Any other non-basic value also gives False.
            ' For example, with IsProjectMetric True and Units v_imperial, the result is True.
            If _isProjectMetric AndAlso Units = UnitEnumerations.DisplayUnitType.v_imperial Then
                _displayBaseUnits = True                                   'display actual base inputs
            ElseIf Units = UnitEnumerations.DisplayUnitType.v_metric Then
                _displayBaseUnits = True
            Else
                _displayBaseUnits = False
            End If

            Return _displayBaseUnits
        End Get
    End Property

#End Region

#Region "Functions"
    ''' <summary>
    ''' Makes the explosive's critical diameter the lowest value the design diameter control allows.
    ''' It does nothing when no explosive is set, so callers must run it after assigning
    ''' Controller.Explosive.
    ''' </summary>
    Public Sub InitializeChargeDiameterBounds()
        If Controller.Explosive Is Nothing Then Return
        dui_design_charge_diameter.MinBaseValue = Controller.Explosive.CriticalDiameter
    End Sub

    ''' <summary>
    ''' Gives each group of controls its converter, base unit and decimal count, and passes
    ''' DisplayBaseUnits to some groups. It runs from the constructor, from the Units and
    ''' IsProjectMetric setters and from the unit selection handler, so its results must not depend
    ''' on being run only once.
    ''' </summary>
    Private Sub UpdateUnitsAndFormatting()
        ' The chart receives the same base unit flag as the input controls, so plotted and
        ' displayed values agree.
        chartcontrol_breaker_statistics.DisplayBaseUnits = DisplayBaseUnits
        ControlExtensions.Initialize({dui_min_manufactured_diameter, dui_max_manufactured_diameter, dui_design_charge_diameter},
                                     New LengthConverter(Length.Unit.[in]), Length.Unit.[in], 2, DisplayBaseUnits, 3)
        ControlExtensions.Initialize({dui_design_dp, dui_max_manufactured_dp},
                                     New PressureConverter(Pressure.Unit.psi), Pressure.Unit.psi, 2, DisplayBaseUnits, 1)
        ' The base unit differs within the percent controls: dui_rws and dui_rbs store a fraction,
        ' while dui_design_re below stores a percent.
        ControlExtensions.Initialize({dui_rws, dui_rbs}, New PercentConverter(Percent.Unit.percent), Percent.Unit.fraction, 2)
        ControlExtensions.Initialize(dui_design_re, New PercentConverter(Percent.Unit.percent), Percent.Unit.percent, 2)
        ControlExtensions.Initialize({dui_min_manufactured_vod, dui_max_manufactured_vod, dui_design_vod},
                                     New VelocityConverter(Velocity.Unit.mps), Velocity.Unit.mps, 1, DisplayBaseUnits, 1)
        ControlExtensions.Initialize(dui_thermochemical_energy, New WeightEnergyConverter(WeightEnergy.Unit.MJperkg), WeightEnergy.Unit.MJperkg, 1)
        ControlExtensions.Initialize({dui_design_bie, dui_max_manufactured_bie},
                                     New BulkEnergyConverter(BulkEnergy.Unit.Jperml), BulkEnergy.Unit.Jperml, 1, DisplayBaseUnits, 3)
        ControlExtensions.Initialize(dui_density, New DensityConverter(Density.Unit.kgperm3), Density.Unit.kgperm3, 0, DisplayBaseUnits, 3)
    End Sub

    ''' <summary>
    ''' Each control's BaseValue is bound to a controller property. Clear runs before each
    ''' Add because WinForms refuses a second binding on the same property, which lets this method
    ''' run more than once.
    ''' </summary>
    Private Sub CreateBindings()
        dui_density.DataBindings.Clear()
        ' Formatting is enabled, and DataSourceUpdateMode.OnValidation writes to the controller
        ' only when the control validates, not on every keystroke.
        dui_density.DataBindings.Add(New Binding("BaseValue", Controller, VODPatternCalculatorController.PI_LOADED_DENSITY, True, DataSourceUpdateMode.OnValidation))
        dui_rws.DataBindings.Clear()
        dui_rws.DataBindings.Add(New Binding("BaseValue", Controller, VODPatternCalculatorController.PI_WEIGHT_STRENGTH, True, DataSourceUpdateMode.OnValidation))
        dui_rbs.DataBindings.Clear()
        dui_rbs.DataBindings.Add(New Binding("BaseValue", Controller, VODPatternCalculatorController.PI_BULK_STRENGTH, True, DataSourceUpdateMode.OnValidation))
        dui_thermochemical_energy.DataBindings.Clear()
        dui_thermochemical_energy.DataBindings.Add(New Binding("BaseValue", Controller, VODPatternCalculatorController.PI_THERMOCHEMICAL_ENERGY, True, DataSourceUpdateMode.OnValidation))
        dui_design_charge_diameter.DataBindings.Clear()
        dui_design_charge_diameter.DataBindings.Add(New Binding("BaseValue", Controller, VODPatternCalculatorController.PI_DESIGN_CHARGE_DIAMETER, True, DataSourceUpdateMode.OnValidation))
        dui_design_vod.DataBindings.Clear()
        dui_design_vod.DataBindings.Add(New Binding("BaseValue", Controller, VODPatternCalculatorController.PI_SAMPLE_VELOCITY, True, DataSourceUpdateMode.OnValidation))
        dui_design_dp.DataBindings.Clear()
        dui_design_dp.DataBindings.Add(New Binding("BaseValue", Controller, VODPatternCalculatorController.PI_DETONATION_PRESSURE_DESIGN, True, DataSourceUpdateMode.OnValidation))
        dui_design_bie.DataBindings.Clear()
        dui_design_bie.DataBindings.Add(New Binding("BaseValue", Controller, VODPatternCalculatorController.PI_BULK_INTERNAL_ENERGY_DESIGN, True, DataSourceUpdateMode.OnValidation))
        dui_design_re.DataBindings.Clear()

        dui_max_manufactured_dp.DataBindings.Clear()
        dui_max_manufactured_dp.DataBindings.Add(New Binding("BaseValue", Controller, VODPatternCalculatorController.PI_DETONATION_PRESSURE_MAX_VELOCITY, True, DataSourceUpdateMode.OnValidation))
        dui_max_manufactured_bie.DataBindings.Clear()
        dui_max_manufactured_bie.DataBindings.Add(New Binding("BaseValue", Controller, VODPatternCalculatorController.PI_BULK_INTERNAL_ENERGY_MAX_VELOCITY, True, DataSourceUpdateMode.OnValidation))
        dui_min_manufactured_diameter.DataBindings.Clear()
        ' The minimum manufactured diameter control shows the controller's critical diameter, and
        ' the minimum VOD control below shows the VOD at that diameter.
        dui_min_manufactured_diameter.DataBindings.Add(New Binding("BaseValue", Controller, VODPatternCalculatorController.PI_CRITICAL_DIAMETER, True, DataSourceUpdateMode.OnValidation))
        dui_min_manufactured_vod.DataBindings.Clear()
        dui_min_manufactured_vod.DataBindings.Add(New Binding("BaseValue", Controller, VODPatternCalculatorController.PI_MINIMUM_DIAMETER_VOD, True, DataSourceUpdateMode.OnValidation))
        ' Binds dui_design_re, whose bindings were cleared earlier in this method.
        dui_design_re.DataBindings.Add(New Binding("BaseValue", Controller, VODPatternCalculatorController.PI_REACTION_EXTENT, True, DataSourceUpdateMode.OnValidation))

        dui_max_manufactured_diameter.DataBindings.Clear()
        ' The maximum manufactured row pairs the ideal diameter with the maximum diameter VOD.
        dui_max_manufactured_diameter.DataBindings.Add(New Binding("BaseValue", Controller, VODPatternCalculatorController.PI_IDEAL_DIAMETER, True, DataSourceUpdateMode.OnValidation))
        dui_max_manufactured_vod.DataBindings.Clear()
        dui_max_manufactured_vod.DataBindings.Add(New Binding("BaseValue", Controller, VODPatternCalculatorController.PI_MAXIMUM_DIAMETER_VOD, True, DataSourceUpdateMode.OnValidation))
    End Sub

    ''' <summary>
    ''' Handles the controller's CalculationsUpdated event, which the Controller getter subscribes,
    ''' by redrawing the chart.
    ''' </summary>
    Private Sub UpdateCalculationDataSetHandler(sender As Object, e As EventArgs)
        UpdatePlots()
    End Sub

    ''' <summary>
    ''' The chart gets the controller's explosive only when it has none yet. Later changes to
    ''' Controller.Explosive are not passed on here.
    ''' </summary>
    Public Sub UpdatePlots()
        If chartcontrol_breaker_statistics.Explosive Is Nothing Then
            Me.chartcontrol_breaker_statistics.Explosive = Controller.Explosive
        End If

        ' Copies the design diameter on every call, so the chart marks the controller's current
        ' value before it replots.
        chartcontrol_breaker_statistics.DesignChargeDiameter = _controller.DesignChargeDiameter
        chartcontrol_breaker_statistics.UpdatePlots()
    End Sub

    ''' <summary>
    ''' The controls must exist before formatting, localization and binding run. CreateBindings
    ''' comes last, and its first read of Controller creates the controller and wires its event.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Runs with default settings at this point: IsProjectMetric is False and Units has its
        ' default value.
        UpdateUnitsAndFormatting()

        ' Add any initialization after the InitializeComponent() call.
        ApplyLocalizedResources()

        CreateBindings()
    End Sub

    ''' <summary>
    ''' The calculator for one explosive; chargeDiameter (NaN = none) is the design diameter the
    ''' chart marks. The units follow the active project.
    ''' </summary>
    Public Sub New(globalSettings As GlobalSettings, explosive As UUBase.Common.Core.Explosive, chargeDiameter As Double)
        ' Chains to the parameterless constructor, so controls, formatting and bindings exist
        ' before any value below is assigned.
        Me.New()
        _global = globalSettings
        ' If the settings or the active project is Nothing, IsProjectMetric stays False. Otherwise
        ' the setter reformats the controls only if the flag changes.
        If _global IsNot Nothing AndAlso _global.ActiveProject IsNot Nothing Then IsProjectMetric = _global.ActiveProject.Metric
        Controller.Explosive = explosive
        ' NaN means no design diameter was supplied, so the controller's own value is kept.
        If Not Double.IsNaN(chargeDiameter) Then Controller.DesignChargeDiameter = chargeDiameter
    End Sub
#End Region

    ''' <summary>
    ''' Gives the form and each of its controls the texts its resources hold for the current UI
    ''' culture (the language chosen after the form was built).
    ''' </summary>
    Private Sub ApplyLocalizedResources()
        ' Reads the resources stored for this form type. The "$this" key holds the form's own
        ' entries, such as its caption.
        Dim resources As New System.ComponentModel.ComponentResourceManager(GetType(VODPatternCalculatorForm))
        resources.ApplyResources(Me, "$this")
        ApplyLocalizedResources(resources, Controls)
    End Sub

    ''' <summary>
    ''' Walks the control tree depth first and applies each named control's resources under its
    ''' Name. An unnamed control gets no resources, but its children are still visited, so controls
    ''' nested inside panels are reached as well.
    ''' </summary>
    Private Shared Sub ApplyLocalizedResources(resources As System.ComponentModel.ComponentResourceManager, controls As Control.ControlCollection)
        For Each child As Control In controls
            If Not String.IsNullOrEmpty(child.Name) Then resources.ApplyResources(child, child.Name)
            ApplyLocalizedResources(resources, child.Controls)
        Next
    End Sub

#Region "Exports"
    ''' <summary>
    ''' Returns an empty builder when there is no explosive. Otherwise it writes one row per figure,
    ''' each built from a localized label and a value, pairing each value with the control that
    ''' shows it on the form.
    ''' </summary>
    Public Function CompileDataToDelimitedFormat(delimiter As Char, date_stamp As Boolean) As StringBuilder

        ' double check we have data
        If Controller.Explosive Is Nothing Then Return New StringBuilder

        Dim output As New StringBuilder
        If date_stamp Then
            ' The time stamp uses UTC, matching the UTC resource string it fills.
            Dim dt As Date = Date.UtcNow
            output.AppendFormat(My.Resources.UI_Strings.str_Generated_by_Aegis_UTC, dt).AppendLine()
        End If
        ' One composite format, built from the export format, the delimiter and the units format,
        ' serves every row.
        Dim formatStr As String = CalteNor.DoubleFormattingExtensions.DATA_EXPORT_FORMAT_STR & delimiter & CalteNor.DoubleFormattingExtensions.DATA_EXPORT_FORMAT_UNITS

        ' The explosive row has no numeric value, so its third argument is an empty string.
        output.AppendFormat(formatStr, My.Resources.UI_Strings.str_Explosive, Controller.Explosive.Name, "").AppendLine()
        output.AppendFormat(formatStr, My.Resources.UI_Strings.str_Density,
                                CalteNor.DoubleFormattingExtensions.FormatDecimalWithUnits(
                                    Controller.Explosive.LoadedDensity, dui_density, delimiter, True, False)
                                ).AppendLine()
        output.AppendFormat(formatStr, My.Resources.UI_Strings.str_Relative_Weight_Strength,
                            CalteNor.DoubleFormattingExtensions.FormatDecimalWithUnits(
                                Controller.Explosive.WeightStrength, dui_rws, delimiter, True, False)
                           ).AppendLine()
        output.AppendFormat(formatStr, My.Resources.UI_Strings.str_Relative_Bulk_Strength,
                                CalteNor.DoubleFormattingExtensions.FormatDecimalWithUnits(
                                    Controller.Explosive.BulkStrength, dui_rbs, delimiter, True, False)
                               ).AppendLine()
        output.AppendFormat(formatStr, My.Resources.UI_Strings.str_Thermochemical_Energy,
                                CalteNor.DoubleFormattingExtensions.FormatDecimalWithUnits(
                                    Controller.Explosive.ThermoChemicalEnergy, dui_thermochemical_energy, delimiter, True, False)
                               ).AppendLine()
        ' The design rows that follow read the controller's calculated values rather than the
        ' explosive's stored properties.
        output.AppendFormat(formatStr, My.Resources.UI_Strings.str_Pattern_Charge_Diameter,
                            CalteNor.DoubleFormattingExtensions.FormatDecimalWithUnits(
                                Controller.DesignChargeDiameter, dui_design_charge_diameter, delimiter, True, False)
                           ).AppendLine()
        output.AppendFormat(formatStr, My.Resources.UI_Strings.str_Pattern_Charge_Diameter_VOD,
            CalteNor.DoubleFormattingExtensions.FormatDecimalWithUnits(
                    Controller.SampleVelocity, dui_design_vod, delimiter, True, False)
            ).AppendLine()
        output.AppendFormat(formatStr, My.Resources.UI_Strings.str_Pattern_Detonation_Pressure,
        CalteNor.DoubleFormattingExtensions.FormatDecimalWithUnits(
                Controller.DetonationPressureDesign, dui_design_dp, delimiter, True, False)
           ).AppendLine()

        output.AppendFormat(formatStr, My.Resources.UI_Strings.str_Pattern_Bulk_Internal_Energy,
                                            CalteNor.DoubleFormattingExtensions.FormatDecimalWithUnits(
                    Controller.BulkInternalEnergyDesign, dui_design_bie, delimiter, True, False)
                           ).AppendLine()
        output.AppendFormat(formatStr, My.Resources.UI_Strings.str_Pattern_Volumetric_Reaction_Extent,
                            CalteNor.DoubleFormattingExtensions.FormatDecimalWithUnits(
                    Controller.ReactionExtent, dui_design_re, delimiter, True, False)
                           ).AppendLine()

        ' The critical diameter rows use the controls of the minimum manufactured row; the ideal
        ' rows below use the maximum manufactured controls.
        output.AppendFormat(formatStr, My.Resources.UI_Strings.str_Critical_Charge_Diameter,
                            CalteNor.DoubleFormattingExtensions.FormatDecimalWithUnits(
                Controller.CriticalDiameter, dui_min_manufactured_diameter, delimiter, True, False)
                           ).AppendLine()

        output.AppendFormat(formatStr, My.Resources.UI_Strings.str_Critical_Diameter_VOD,
                            CalteNor.DoubleFormattingExtensions.FormatDecimalWithUnits(
                                Controller.MinimumDiameterVOD, dui_min_manufactured_vod, delimiter, True, False)
                           ).AppendLine()
        output.AppendFormat(formatStr, My.Resources.UI_Strings.str_Ideal_Charge_Diameter,
                            CalteNor.DoubleFormattingExtensions.FormatDecimalWithUnits(
                                Controller.IdealDiameter, dui_max_manufactured_diameter, delimiter, True, False)
                           ).AppendLine()
        output.AppendFormat(formatStr, My.Resources.UI_Strings.str_Ideal_VOD,
                            CalteNor.DoubleFormattingExtensions.FormatDecimalWithUnits(
                                Controller.MaximumDiameterVOD, dui_max_manufactured_vod, delimiter, True, False)
                           ).AppendLine()
        output.AppendFormat(formatStr, My.Resources.UI_Strings.str_Ideal_Detonation_Pressure,
                            CalteNor.DoubleFormattingExtensions.FormatDecimalWithUnits(
                                Controller.DetonationPressureMaxVelocity, dui_max_manufactured_dp, delimiter, True, False)
                           ).AppendLine()
        output.AppendFormat(formatStr, My.Resources.UI_Strings.str_Ideal_Bulk_Internal_Energy,
                            CalteNor.DoubleFormattingExtensions.FormatDecimalWithUnits(
                                Controller.BulkInternalEnergyMaxVelocity, dui_max_manufactured_bie, delimiter, True, False)
                           ).AppendLine()

        ' The caller owns the returned builder; the copy handlers pass it to the clipboard.
        Return output
    End Function
#End Region

#Region "Buttonbar Button Handlers"

    ''' <summary>
    ''' Opens the help topic for this calculator by its fixed ID.
    ''' </summary>
    Private Sub ShowHelpTopic(sender As Object, e As EventArgs) Handles btn_help.Click
        AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_VOD_PATTERN_CALCULATOR)
    End Sub

    Private Sub CopyData(sender As Object, e As EventArgs) Handles btn_copy.Click
        ' Tab-separated, which spreadsheet paste splits into columns.
        StringBuilderExtensions.CopyDataToClipboard(CompileDataToDelimitedFormat(ControlChars.Tab, False))
    End Sub

    Private Sub CopyDataToExcel(sender As Object, e As EventArgs) Handles btn_copy.CopyCSVClick
        ' Same export with a semicolon as the delimiter.
        StringBuilderExtensions.CopyDataToClipboard(CompileDataToDelimitedFormat(";"c, False))
    End Sub

    Private Sub CopyDataToClipboard(sender As Object, e As EventArgs) Handles btn_copy.CopyExcelClick
        ' Same tab-delimited export as CopyData, reached through a different button event.
        StringBuilderExtensions.CopyDataToClipboard(CompileDataToDelimitedFormat(ControlChars.Tab, False))
    End Sub

    Private Sub btn_increase_digits_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_increase_digits.Click
        ' The controller keeps the digit count, and every control on the form then gets that
        ' count.
        Controller.IncreaseDecimalDigits()
        ControlExtensions.ChangeNumberOfDecimals(Me, Controller.NumDecimalDigits)
    End Sub

    Private Sub btn_decrease_decimals_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_decrease_digits.Click
        ' Mirrors the increase handler: the controller changes the count, then the form's controls
        ' follow it.
        Controller.DecreaseDecimalDigits()
        ControlExtensions.ChangeNumberOfDecimals(Me, Controller.NumDecimalDigits)
    End Sub

    Private Sub btn_show_trailing_zeros_checked_changed(ByVal sender As Object, ByVal e As EventArgs) Handles btn_options.ShowTrailingZerosCheckedChanged
        ' Applies the options button's trailing-zero choice to every control on the form.
        ControlExtensions.ShowTrailingZeros(Me, btn_options.ShowTrailingZeroesChecked)
    End Sub

    ''' <summary>
    ''' One handler serves all four unit choices. The Units setter reformats only when the value
    ''' changes, and the explicit call below reformats even when it does not.
    ''' </summary>
    Private Sub SettingsButtonUnitSelectionChanged(e As EventArgs) Handles btn_options.MetricUnitsClick, btn_options.ImperialUnitsClick, btn_options.ProjectUnitsClick, btn_options.ControlSpecificUnitsClick
        Units = btn_options.Units
        ' Each control's own unit selector is shown only in v_basic mode, where units are chosen
        ' per control.
        ControlExtensions.ShowUnitSelectors(Me, Units = UnitEnumerations.DisplayUnitType.v_basic)
        UpdateUnitsAndFormatting()
    End Sub
#End Region


#Region "INotifyPropertyChanged"
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' Raises PropertyChanged with one of the PI_ names; the Units and IsProjectMetric setters call
    ''' it after reformatting.
    ''' </summary>
    Protected Sub OnPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub
#End Region

End Class
