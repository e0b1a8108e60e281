' Edits one explosive record as a tabbed document or dialog, showing its properties in unit-aware
' inputs, switches, text boxes, grids and a chart. The constructor stores the settings and the
' read-only flag and hands the explosive to a lazily created controller. ConfigureBindings and
' ConfigureGridForAdapter then wire the controls: record-level fields bind straight to the
' explosive, unit values bind to the controller, and the grids bind to this form's
' DisplayBaseUnits. DisplayBaseUnits follows the active project's metric setting, and each change
' rebuilds the unit converters and notifies the grids. VOD parameter edits are written back to the
' explosive, the grids are refreshed, and the controller recalculates; its CalculationsUpdated
' event redraws the chart.
Imports System.ComponentModel
Imports calmeZo.Aegis.Base
Imports calmeZo.Aegis.Product
Imports calmeZo.Utilities.Strings
Imports Stroma.Grid
Imports CalteNor
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Units

Namespace DBAdmin.Explosive
Partial Public Class ExplosiveForm3
    Implements ITabbedDocument, INotifyPropertyChanged, IBaseOrTargetUnit

    ''' <summary>
    ''' Raised through OnPropertyChanged for DocumentTabName and DisplayBaseUnits, so bindings that
    ''' target this form can follow those two properties.
    ''' </summary>
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Protected Sub OnPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Created on first read of Controller, not in the constructor, so every path that touches
    ''' Controller gets the same instance with its event handler already attached.
    ''' </summary>
    Private _controller As ExplosiveDatabaseController

    Public ReadOnly Property Controller As ExplosiveDatabaseController
        Get
            ' The handler is attached only on this creation branch, so it is subscribed exactly
            ' once however often Controller is read.
            If _controller Is Nothing Then
                _controller = New ExplosiveDatabaseController
                AddHandler _controller.CalculationsUpdated, AddressOf Controller_CalculationsUpdated
            End If
            Return _controller
        End Get
    End Property

    Private _tabname As String
    Public Property DocumentTabName As String Implements ITabbedDocument.DocumentTabName
        Get
            Return _tabname
        End Get
        Set(ByVal value As String)
            ' String.Compare returns 0 for equal strings and also when both are Nothing, so an
            ' unchanged name neither retitles the form nor raises PropertyChanged. This also stops
            ' the binding to the explosive's name from echoing.
            If String.Compare(_tabname, value) = 0 Then Return
            _tabname = value
            ' The form caption always mirrors the tab name.
            Me.Text = _tabname
            OnPropertyChanged(PI_DOCUMENTTABNAME)
        End Set
    End Property
    ''' <summary>
    ''' Set once by the constructor before any binding is configured; the primer and detonator
    ''' enable rules below read it.
    ''' </summary>
    Private _read_only As Boolean


    Public Const PI_DOCUMENTTABNAME = "DocumentTabName"
    ''' <summary>
    ''' Holds the current state that the unit inputs, the chart and the grids are all set from; it
    ''' changes only through the DisplayBaseUnits setter.
    ''' </summary>
    Private _display_base_units As Boolean
    Public Property DisplayBaseUnits As Boolean Implements IBaseOrTargetUnit.DisplayBaseUnits
        Get
            Return _display_base_units
        End Get
        Set(value As Boolean)
            ' Without this early exit, every repeated write from the project binding would rebuild
            ' all converters and re-raise the event.
            If _display_base_units = value Then Exit Property
            _display_base_units = value
            ' The converters take DisplayBaseUnits as an argument when they are built, so they
            ' must be rebuilt to switch the displayed units.
            ConfigureUnitConverters()
            chartcontrol_breaker_statistics.DisplayBaseUnits = Me.DisplayBaseUnits
            ' Raised under PI_DISPLAYBASEUNITS because the grid bindings name that
            ' property. The event name must match it for the grids to follow.
            OnPropertyChanged(PI_DISPLAYBASEUNITS)
        End Set
    End Property

    Public Const PI_DISPLAYBASEUNITS = "DisplayBaseUnits"

    Public ReadOnly Property AllowMultipleInstances As Boolean Implements ITabbedDocument.AllowMultipleInstances
        Get
            ' Only one window of this document type is allowed at a time.
            Return False
        End Get
    End Property

    Public Property DisplayItem As Object Implements ITabbedDocument.DisplayItem

    Public Property GridControl As GridControl Implements ITabbedDocument.GridControl


    ''' <summary>
    ''' Pairs each unit input with a converter, a base unit and an alternative unit, and for some
    ''' inputs attaches a validation delegate through Endorse. It runs once from ConfigureBindings
    ''' and again on every DisplayBaseUnits change, so the Endorse assignments are simply repeated
    ''' each time.
    ''' </summary>
    Private Sub ConfigureUnitConverters()

        ' General
        ControlExtensions.Initialize(
            {
                dui_temperature_low,
                dui_temperature_hi
            },
            New TemperatureConverter(Temperature.Unit.degC),
            Temperature.Unit.degC, Temperature.Unit.degF, Me.DisplayBaseUnits, 0)

        ' Weight Properties
        ControlExtensions.Initialize(dui_detonator_sensitivity, New WeightConverter(Weight.Unit.g), Weight.Unit.g, Weight.Unit.gr, DisplayBaseUnits, 1)
        ControlExtensions.Initialize(dui_primer_weight, New WeightConverter(Weight.Unit.kg), Weight.Unit.kg, Weight.Unit.lb, DisplayBaseUnits, 3)

        ' Explosive Properties
        ControlExtensions.Initialize(dui_thermochemical_energy, New WeightEnergyConverter(WeightEnergy.Unit.MJ_to_kg), WeightEnergy.Unit.MJ_to_kg, WeightEnergy.Unit.J_g)
        dui_thermochemical_energy.Endorse = AddressOf ExplosiveValidationObject.ThermoChemicalEnergy_ErrorWhen_Invalid

        ControlExtensions.Initialize(dui_density, New DensityConverter(Density.Unit.g_cc), Density.Unit.g_cc, Density.Unit.Kg_m3, DisplayBaseUnits, 3)
        dui_density.Endorse = AddressOf ExplosiveValidationObject.Density_ErrorWhen_Invalid

        ControlExtensions.Initialize(dui_cord_sensitivity, New LinearMassDensityConverter(LinearMassDensity.Unit.g_per_m), LinearMassDensity.Unit.g_per_m, LinearMassDensity.Unit.kg_m, DisplayBaseUnits, 1)

        ' The two inputs share one converter instance and one unit pair, but each gets its own
        ' validation delegate.
        ControlExtensions.Initialize({dui_rws, dui_rbs}, New PercentConverter(Percent.Unit.Percent), Percent.Unit.NoUnit, Percent.Unit.Fraction)
        dui_rws.Endorse = AddressOf ExplosiveValidationObject.WeightStrength_ErrorWhen_Invalid
        dui_rbs.Endorse = AddressOf ExplosiveValidationObject.BulkStrength_ErrorWhen_Invalid

        ControlExtensions.Initialize(dui_sd, New SpecificVolumeConverter(SpecificVolume.Unit.cc_per_g), SpecificVolume.Unit.cc_per_g, SpecificVolume.Unit.m3_kg, DisplayBaseUnits, 3)

    End Sub

    ''' <summary>
    ''' Runs once from the constructor after Controller.Explosive has been set. Guarded reads stop
    ''' at the color line; after that the explosive's members are read without a check, so the
    ''' constructor needs a non-null item.
    ''' </summary>
    Private Sub ConfigureBindings()

        ' Converters go in first so the inputs have their units before any value arrives through a
        ' binding.
        ConfigureUnitConverters()
        ' Cleared first, because WinForms rejects a second binding to the same control property.
        Me.DataBindings.Clear()
        ' The tab name, and through its setter the caption, follows the explosive's name field.
        Me.DataBindings.Add(New Binding(PI_DOCUMENTTABNAME, Controller.Explosive, DB.FieldName, True, DataSourceUpdateMode.OnPropertyChanged))
        ' This binding drives DisplayBaseUnits from the active project, so switching the project
        ' between metric and imperial reaches the converters, the chart and the grids through the
        ' setter. It needs _global to be set before this runs.
        Me.DataBindings.Add(New Binding(PI_DISPLAYBASEUNITS, _global.ActiveProject, Project.METRIC_PROPERTY_IDENTIFIER, True, DataSourceUpdateMode.OnPropertyChanged))
        If Controller.Explosive IsNot Nothing Then colorpicker_explosive.SelectedColor = Controller.Explosive.Color

        ' Primer Settings
        ' Disable the Primer Amount if Primer is not required
        dui_primer_weight.IsInputReadOnly = Me._read_only OrElse Not sw_primer_required.Value
        ' The same primer rules are applied again in sw_primer_required_ValueChanged whenever the
        ' switch changes.
        dui_primer_weight.Enabled = Me._read_only OrElse sw_primer_required.Value
        PrimerWeightLabel.Enabled = sw_primer_required.Value

        chartcontrol_breaker_statistics.DisplayBaseUnits = DisplayBaseUnits
        combobox_vodparameters.Initialize(VODParameters.GetDefaults.ToArray)


        ' The stored parameters are selected before the handler is attached, so on the first call
        ' any index change this causes does not reach VODParameterSelectedIndexChanged and cannot
        ' write back to the explosive.
        combobox_vodparameters.SelectVODItemOrSetCustom(Controller.Explosive.VODParameters)
        ' Removing before adding keeps a single subscription if this method ever runs again.
        RemoveHandler combobox_vodparameters.SelectedIndexChanged, AddressOf VODParameterSelectedIndexChanged
        AddHandler combobox_vodparameters.SelectedIndexChanged, AddressOf VODParameterSelectedIndexChanged

        ' Calculates once up front; the resulting CalculationsUpdated event, if the controller
        ' raises it, draws the chart through UpdatePlots.
        Controller.UpdateCalculations()
        ConfigureGridBindings()
    End Sub

    ''' <summary>
    ''' Fills the diameter, VOD parameter and name/ID grids from Controller.Explosive, so the
    ''' explosive must already be set.
    ''' </summary>
    Private Sub ConfigureGridBindings()
        ' The diameter rows can be changed only through the VOD parameters editor, which replaces
        ' the list and reloads this grid.
        grid_diameters.PrimaryGrid.ReadOnly = True
        LoadDiameters()
        LoadParametersGrid()
        LoadNameAndIdGrid()


    End Sub
    ''' <summary>
    ''' Record-level text and switch fields bind directly to Controller.Explosive with
    ''' OnPropertyChanged, and only when it exists. Unit inputs bind to properties on the
    ''' controller, which always exists, and use OnValidation, so a typed value reaches the
    ''' controller only when the input validates, usually as it loses focus. Every binding is
    ''' cleared first so the method can run more than once without duplicate-binding errors.
    ''' </summary>
    Private Sub ConfigureGridForAdapter()

        textbox_manufacturer.DataBindings.Clear()
        If Not Controller.Explosive Is Nothing Then textbox_manufacturer.DataBindings.Add(New Binding(PropertyNameValue, Controller.Explosive, DB.FieldManufacturer, True, DataSourceUpdateMode.OnPropertyChanged))
        textbox_mining_method.DataBindings.Clear()
        If Not Controller.Explosive Is Nothing Then textbox_mining_method.DataBindings.Add(New Binding(PropertyNameValue, Controller.Explosive, DB.FieldMiningMethod, True, DataSourceUpdateMode.OnPropertyChanged))
        textbox_datasource.DataBindings.Clear()
        If Not Controller.Explosive Is Nothing Then textbox_datasource.DataBindings.Add(New Binding(PropertyNameValue, Controller.Explosive, DB.FieldDataSource, True, DataSourceUpdateMode.OnPropertyChanged))
        dui_density.DataBindings.Clear()
        dui_density.DataBindings.Add(New Binding(DataSourceValue, Controller, DataSourceDensity, True, DataSourceUpdateMode.OnValidation))
        dui_sd.DataBindings.Clear()
        dui_sd.DataBindings.Add(New Binding(DataSourceValue, Controller, DataSourceSpecificDensity, True, DataSourceUpdateMode.OnValidation))
        dui_rws.DataBindings.Clear()
        dui_rws.DataBindings.Add(New Binding(DataSourceValue, Controller, DataSourceWeightStrength, True, DataSourceUpdateMode.OnValidation))
        dui_rbs.DataBindings.Clear()
        dui_rbs.DataBindings.Add(New Binding(DataSourceValue, Controller, DataSourceBulkStrength, True, DataSourceUpdateMode.OnValidation))
        dui_thermochemical_energy.DataBindings.Clear()
        dui_thermochemical_energy.DataBindings.Add(New Binding(DataSourceValue, Controller, DataSourceThermochemicalEnergy, True, DataSourceUpdateMode.OnValidation))
        sw_water_resistant.DataBindings.Clear()
        If Not Controller.Explosive Is Nothing Then sw_water_resistant.DataBindings.Add(New Binding(DataSourceValueString, Controller.Explosive, DB.FieldWaterResistant, True, DataSourceUpdateMode.OnPropertyChanged))
        sw_bulk.DataBindings.Clear()
        If Not Controller.Explosive Is Nothing Then sw_bulk.DataBindings.Add(New Binding(DataSourceValueString, Controller.Explosive, DB.FieldIsBulk, True, DataSourceUpdateMode.OnPropertyChanged))
        textbox_fume_class.DataBindings.Clear()
        If Controller.Explosive IsNot Nothing Then
            textbox_fume_class.DataBindings.Add(New Binding(PropertyNameValue, Controller.Explosive, DB.FieldFumeClass, True, DataSourceUpdateMode.OnPropertyChanged))
        End If
        dui_temperature_low.DataBindings.Clear()
        dui_temperature_low.DataBindings.Add(New Binding(DataSourceValue, Controller, DataSourceUseableLowTemperature, True, DataSourceUpdateMode.OnValidation))
        dui_temperature_hi.DataBindings.Clear()
        dui_temperature_hi.DataBindings.Add(New Binding(DataSourceValue, Controller, DataSourceUseableHighTemperature, True, DataSourceUpdateMode.OnValidation))
        sw_primer_required.DataBindings.Clear()
        If Not Controller.Explosive Is Nothing Then sw_primer_required.DataBindings.Add(New Binding(DataSourceValueString, Controller.Explosive, DB.FieldIsPrimerRequired, True, DataSourceUpdateMode.OnPropertyChanged))
        dui_primer_weight.DataBindings.Clear()
        dui_primer_weight.DataBindings.Add(New Binding(DataSourceValue, Controller, DataSourceRequiredPrimerWeight, True, DataSourceUpdateMode.OnValidation))
        dui_detonator_sensitivity.DataBindings.Clear()
        dui_detonator_sensitivity.DataBindings.Add(New Binding(DataSourceValue, Controller, DataSourceDetonatorSensitivity, True, DataSourceUpdateMode.OnValidation))
        dui_cord_sensitivity.DataBindings.Clear()
        dui_cord_sensitivity.DataBindings.Add(New Binding(DataSourceValue, Controller, DataSourceCordSensitivity, True, DataSourceUpdateMode.OnValidation))
        textbox_primer_notes.DataBindings.Clear()
        If Not Controller.Explosive Is Nothing Then
            textbox_primer_notes.DataBindings.Add(New Binding(DataSourcePlainText, Controller.Explosive, DB.FieldPrimerNotes, True, DataSourceUpdateMode.OnPropertyChanged))
        End If

        txt_comments.DataBindings.Clear()
        If Not Controller.Explosive Is Nothing Then
            ' The comments box binds its RTF text, so formatting is kept in the stored field; the
            ' clipboard export reads the plain Text instead.
            txt_comments.DataBindings.Add(New Binding(DataSourceRtfText, Controller.Explosive, DB.FieldComments, True, DataSourceUpdateMode.OnPropertyChanged))
        End If

        grid_diameters.DataBindings.Clear()
        ' Both grids bind their DisplayBaseUnits to this form's property. This works because the
        ' setter raises PropertyChanged under the same name.
        grid_diameters.DataBindings.Add(New Binding(PI_DISPLAYBASEUNITS, Me, PI_DISPLAYBASEUNITS, True, DataSourceUpdateMode.OnPropertyChanged))
        grid_parameters.DataBindings.Clear()
        grid_parameters.DataBindings.Add(New Binding(PI_DISPLAYBASEUNITS, Me, PI_DISPLAYBASEUNITS, True, DataSourceUpdateMode.OnPropertyChanged))
    End Sub

    ''' <summary>
    ''' Replaces the grid contents from the explosive's current ChargeDiameters list; it is called
    ''' again after the VOD editor returns a new list.
    ''' </summary>
    Private Sub LoadDiameters()
        grid_diameters.UpdateGrid(Controller.Explosive.ChargeDiameters)

    End Sub

    Private Sub LoadParametersGrid()
        ' Hands the grid the explosive's current parameter object; it is called after every change
        ' to the selected VOD parameters.
        grid_parameters.VODParameters = Controller.Explosive.VODParameters
    End Sub
    Private Sub LoadNameAndIdGrid()
        grid_name_and_id.BindExplosive(Controller.Explosive)
    End Sub

#Disable Warning
    Private Sub btn_help_Click(sender As Object, e As EventArgs) Handles btn_help.Click
#Enable Warning
        AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_EXPLOSIVE_WINDOW)
    End Sub
#Disable Warning
    ''' <summary>
    ''' Keeps the primer weight and detonator sensitivity mutually exclusive. With _read_only False
    ''' and the switch on, primer weight gets IsInputReadOnly False and Enabled True, and detonator
    ''' sensitivity gets IsInputReadOnly True and Enabled False; turning the switch off swaps the
    ''' two. ConfigureBindings sets only the primer part, so the detonator state is set only when
    ''' this event fires.
    ''' </summary>
    Private Sub sw_primer_required_ValueChanged(sender As Object, e As EventArgs) Handles sw_primer_required.ValueChanged
#Enable Warning
        dui_primer_weight.IsInputReadOnly = Me._read_only OrElse Not sw_primer_required.Value
        dui_primer_weight.Enabled = Me._read_only OrElse sw_primer_required.Value
        PrimerWeightLabel.Enabled = sw_primer_required.Value

        'Disable the Detonator sensitivity if Primer is required
        dui_detonator_sensitivity.IsInputReadOnly = Me._read_only OrElse sw_primer_required.Value
        dui_detonator_sensitivity.Enabled = Me._read_only OrElse Not sw_primer_required.Value
        DetonatorSensitivityLabel.Enabled = Not sw_primer_required.Value

    End Sub


#Disable Warning
    ''' <summary>
    ''' Attached by hand in ConfigureBindings rather than with Handles, so that the first selection
    ''' does not trigger it.
    ''' </summary>
    Private Sub VODParameterSelectedIndexChanged(sender As Object, e As EventArgs)
#Enable Warning
        ' Writes the selected parameters into the explosive first, because the grid refresh and
        ' the recalculation both read them from there.
        Controller.Explosive.VODParameters = combobox_vodparameters.SelectedVODParameters
        LoadParametersGrid()
        Controller.UpdateCalculations()
    End Sub

#Disable Warning
    Private Sub ButtonVODParameters_Click(sender As Object, e As EventArgs) Handles ButtonVODParameters.Click
#Enable Warning
        ' The editor works on a clone, so cancelling leaves the explosive untouched; only OK
        ' copies results back.
        Using VODParametersEditor As VODParametersForm = New VODParametersForm(_global, Controller.Explosive.Clone())
            VODParametersEditor.StartPosition = FormStartPosition.CenterParent
            If VODParametersEditor.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                Controller.Explosive.VODParameters = VODParametersEditor.Controller.VODParameters

                ' ToList gives the explosive its own list rather than the editor's sequence, which
                ' is disposed with the editor.
                Controller.Explosive.ChargeDiameters = VODParametersEditor.Controller.ChargeDiameters.ToList
                LoadDiameters()

                LoadParametersGrid()
                Controller.UpdateCalculations()
                ' Re-syncs the combo box with the edited parameters, falling back to a custom
                ' entry when they match no default.
                combobox_vodparameters.SelectVODItemOrSetCustom(Controller.Explosive.VODParameters)
            End If

        End Using
    End Sub

    Private Sub colorpicker_explosive_SelectedColorChanged(sender As Object, e As EventArgs) Handles colorpicker_explosive.SelectedColorChanged
        ' Guarded because the picker can raise this event before an explosive has been assigned.
        If Controller.Explosive IsNot Nothing Then
            Controller.Explosive.Color = colorpicker_explosive.SelectedColor
        End If

    End Sub

#Disable Warning
    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles ButtonOK.Click
#Enable Warning
        ' Setting DialogResult before Close lets a caller that showed the form modally tell OK
        ' from Cancel.
        DialogResult = DialogResult.OK
        Close()
    End Sub
#Disable Warning
    Private Sub ButtonCancel_Click(sender As Object, e As EventArgs) Handles ButtonCancel.Click
#Enable Warning
        DialogResult = DialogResult.Cancel
        Close()
    End Sub
#Disable Warning
    ''' <summary>
    ''' Plain close without a dialog result; it is the button left visible when ThemeTheControl runs
    ''' in read-only mode.
    ''' </summary>
    Private Sub btn_close_Click(sender As Object, e As EventArgs) Handles btn_close.Click
#Enable Warning
        Close()
    End Sub

    ''' <summary>
    ''' The plain copy and the Excel copy both produce tab-separated text, the CSV copy uses
    ''' semicolons, and none of them adds the date stamp.
    ''' </summary>
    Private Sub btn_copy_Click(sender As Object, e As EventArgs) Handles btn_copy.Click
        UUBase.Extensions.StringBuilderExtensions.CopyDataToClipboard(CompileDataToDelimitedFormat(ControlChars.Tab, False))
    End Sub

    Private Sub btn_copy_CopyCSVClick(sender As Object, e As EventArgs) Handles btn_copy.CopyCSVClick
        ' The delimiter is also passed into each unit value's formatting, so numbers and units are
        ' split with the same character as the label columns.
        UUBase.Extensions.StringBuilderExtensions.CopyDataToClipboard(CompileDataToDelimitedFormat(";"c, False))
    End Sub

    Private Sub btn_copy_CopyExcelClick(sender As Object, e As EventArgs) Handles btn_copy.CopyExcelClick
        UUBase.Extensions.StringBuilderExtensions.CopyDataToClipboard(CompileDataToDelimitedFormat(ControlChars.Tab, False))
    End Sub

    Private Sub btn_options_ShowUnitSelectorsCheckedChanged(sender As Object, e As EventArgs) Handles btn_options.ShowUnitSelectorsCheckedChanged
        ControlExtensions.ShowUnitSelectors(Me, btn_options.ShowUnitSelectorsChecked)
    End Sub

    Private Sub btn_increase_digits_Click(sender As Object, e As EventArgs) Handles btn_increase_digits.Click
        ' The controller holds the digit count; it is then pushed to every control in the form.
        Controller.IncreaseDecimalDigits()
        ControlExtensions.ChangeNumberOfDecimals(Me, Controller.NumDecimalDigits)
    End Sub

    Private Sub btn_decrease_digits_Click(sender As Object, e As EventArgs) Handles btn_decrease_digits.Click
        Controller.DecreaseDecimalDigits()
        ControlExtensions.ChangeNumberOfDecimals(Me, Controller.NumDecimalDigits)
    End Sub

    Private Sub btn_options_ShowTrailingZerosCheckedChanged(sender As Object, e As EventArgs) Handles btn_options.ShowTrailingZerosCheckedChanged
        ControlExtensions.ShowTrailingZeros(Me, btn_options.ShowTrailingZeroesChecked)
    End Sub

    Private Sub btn_pattern_calculator_Click(sender As Object, e As EventArgs) Handles btn_pattern_calculator.Click
        ' Unlike the VOD parameters editor, this receives the live explosive rather than a clone,
        ' and its result is not read back here.
        Using calculator As New VODPatternCalculatorForm(_global, Controller.Explosive, Double.NaN)
            calculator.ShowDialog(Me)
        End Using
    End Sub

    ''' <summary>
    ''' Builds one label-and-value line per property. For delimiter ";" the format becomes
    ''' {0};"{1}", so each line reads label;"value" with the value quoted. VOD and diameter rows are
    ''' read from the grids' FormattedValue, so the copy shows numbers as the grids display them,
    ''' joined by the delimiter without quotes. When the explosive is Nothing, the result is an
    ''' empty builder.
    ''' </summary>
    Public Function CompileDataToDelimitedFormat(ByVal delimiter As Char, ByVal date_stamp As Boolean) As Text.StringBuilder

        Dim _string_format As String
        Dim ss As New Text.StringBuilder

        If Controller.Explosive Is Nothing Then Return ss

        If date_stamp Then
            Dim _date = Date.UtcNow
            ' The stamp uses UTC time, so it does not depend on the machine's time zone.
            ss.AppendFormat(My.Resources.UI_Strings.str_Generated_by_Aegis_UTC, _date).AppendLine()
        End If
        _string_format = "{0}" & CStr(delimiter) & """{1}"""
        ' The format uses only {0} and {1}, so the trailing "" argument is ignored by
        ' AppendFormat.
        ss.AppendFormat(_string_format, My.Resources.UI_Strings.str_Name1, Controller.Explosive.Name, "").AppendLine()
        ss.AppendFormat(_string_format, My.Resources.UI_Strings.str_Manufacturer, Controller.Explosive.ManufacturerName, "").AppendLine()
        ss.AppendFormat(_string_format, My.Resources.UI_Strings.str_Mining_Method, Controller.Explosive.MiningMethod, "").AppendLine()
        ss.AppendFormat(_string_format, My.Resources.UI_Strings.str_Information_Source, Controller.Explosive.DataSource, "").AppendLine()

        ' Each unit value is formatted through its matching input control, so the copy uses the
        ' units currently shown on screen.
        ss.AppendFormat(_string_format, My.Resources.UI_Strings.str_Density, Controller.Explosive.LoadedDensity.FormatDecimalWithUnits(dui_density, delimiter, True, False)).AppendLine()
        ss.AppendFormat(_string_format, My.Resources.UI_Strings.str_Specific_Density, Controller.Explosive.SpecificDensity.FormatDecimalWithUnits(dui_sd, delimiter, True, False)).AppendLine()

        ss.AppendFormat(_string_format, My.Resources.UI_Strings.str_Relative_Weight_Strength, Controller.Explosive.WeightStrength.FormatDecimalWithUnits(dui_rws, delimiter, True, False)).AppendLine()
        ss.AppendFormat(_string_format, My.Resources.UI_Strings.str_Relative_Bulk_Strength, Controller.Explosive.BulkStrength.FormatDecimalWithUnits(dui_rbs, delimiter, True, False)).AppendLine()
        ss.AppendFormat(_string_format, My.Resources.UI_Strings.str_Thermochemical_Energy, Controller.Explosive.ThermoChemicalEnergy.FormatDecimalWithUnits(dui_thermochemical_energy, delimiter, True, False)).AppendLine()
        ss.AppendFormat(_string_format, My.Resources.UI_Strings.str_Water_Resistant, Controller.Explosive.IsWaterResistant, "").AppendLine()
        ss.AppendFormat(_string_format, My.Resources.UI_Strings.str_Bulk_Product, Controller.Explosive.IsBulkProduct, "").AppendLine()

        ss.AppendFormat(_string_format, My.Resources.UI_Strings.str_Fume_Class, Controller.Explosive.FumeClass, "").AppendLine()
        ss.AppendFormat(_string_format, My.Resources.UI_Strings.str_Minimum_Storage_Temperature, Controller.Explosive.UseableLowTemperature.FormatDecimalWithUnits(dui_temperature_low, delimiter, True, False)).AppendLine()
        ss.AppendFormat(_string_format, My.Resources.UI_Strings.str_Maximum_Storage_Temperature, Controller.Explosive.UseableHighTemperature.FormatDecimalWithUnits(dui_temperature_hi, delimiter, True, False)).AppendLine()
        ss.AppendFormat(_string_format, My.Resources.UI_Strings.str_Primer_Required, Controller.Explosive.IsPrimerRequired, "").AppendLine()
        ss.AppendFormat(_string_format, My.Resources.UI_Strings.str_Weight, Controller.Explosive.RequiredPrimerWeight.FormatDecimalWithUnits(dui_primer_weight, delimiter, True, False)).AppendLine()
        ss.AppendFormat(_string_format, My.Resources.UI_Strings.str_Detonation_Sensitivity, Controller.Explosive.DetonatorSensitivity.FormatDecimalWithUnits(dui_detonator_sensitivity, delimiter, True, False)).AppendLine()
        ss.AppendFormat(_string_format, My.Resources.UI_Strings.str_Cord_Sensitivity, Controller.Explosive.CordSensitivity.FormatDecimalWithUnits(dui_cord_sensitivity, delimiter, True, False)).AppendLine()
        ss.AppendFormat(_string_format, My.Resources.UI_Strings.str_Notes, Controller.Explosive.PrimerNotes, "").AppendLine()

        ' The VOD section is written only when the explosive has parameters; its rows come from
        ' grid_parameters as currently loaded.
        If Controller.Explosive.VODParameters IsNot Nothing Then

            ss.AppendFormat(_string_format, My.Resources.UI_Strings.str_VOD_Curve, Controller.Explosive.VODParameters.Name, "").AppendLine()
            For Each _row As DevComponents.DotNetBar.SuperGrid.GridRow In grid_parameters.PrimaryGrid.Rows
                ss.AppendLine(String.Join(CStr(delimiter), {
                                _row.Cells(0).FormattedValue.ToString, _row.Cells(1).FormattedValue.ToString}))
            Next
        End If

        ' The section is skipped for a Nothing or empty list. Its header row takes its unit
        ' strings from the diameter grid so they match the rows below it, and a blank line closes
        ' the section.
        If Controller.Explosive.ChargeDiameters IsNot Nothing AndAlso Controller.Explosive.ChargeDiameters.Count > 0 Then
            ss.AppendLine(My.Resources.UI_Strings.str_Charge_Diameters)
            ss.AppendFormat(_string_format, String.Format(My.Resources.UI_Strings.str_Diameter2, grid_diameters.LengthUnitString), String.Format(My.Resources.UI_Strings.str_VOD1, grid_diameters.VelocityUnitString), "").AppendLine()
            For Each _row As DevComponents.DotNetBar.SuperGrid.GridRow In grid_diameters.PrimaryGrid.Rows
                ss.AppendLine(String.Join(CStr(delimiter), {
                                _row.Cells(0).FormattedValue.ToString, _row.Cells(1).FormattedValue.ToString}))
            Next
            ss.AppendLine()
        End If
        ' Uses the plain text of the rich text box, cleaned for the clipboard, not the stored RTF.
        ss.AppendFormat(_string_format, My.Resources.UI_Strings.str_Comments, txt_comments.Text.CleanForClipboard).AppendLine()
        Return ss

    End Function

    ''' <summary>
    ''' Parameterless form for the designer; it builds the controls but binds nothing, so the
    ''' parameterised constructor is the one for real use.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        SuperTooltip1.LicenseKey = LicensingConstants.UU_TOOLTIP.Key
    End Sub

    ''' <summary>
    ''' Shows the explosive for editing, or read-only with only the close button.
    ''' </summary>
    Public Sub New(ByVal globalSettings As GlobalSettings, ByVal item As UUBase.Common.Core.Explosive, ByVal suppliers As UUBase.Data.Core.PersistableRepository(Of UUBase.Common.Core.Supplier), ByVal isReadOnly As Boolean, ByVal associateToolTips As Boolean)
        ' Order matters: _global must be set before ConfigureBindings reads the active project,
        ' _read_only before the primer rules read it, and the explosive before any binding or grid
        ' load.
        Me.New()
        _global = globalSettings
        _read_only = isReadOnly
        Controller.Explosive = item
        DisplayItem = item
        ConfigureBindings()
        ConfigureGridForAdapter()
        ' Runs last so the read-only locks override the enabled states set by the binding code.
        If isReadOnly Then ThemeTheControl(Me)
    End Sub

    ''' <summary>
    ''' Subscribed in the Controller getter; every recalculation ends here.
    ''' </summary>
    Private Sub Controller_CalculationsUpdated(e As Object, sender As EventArgs)
        UpdatePlots()
    End Sub

    Public Sub UpdatePlots()
        ' The chart is given the explosive only while it has none, then redrawn each time.
        If chartcontrol_breaker_statistics.Explosive Is Nothing Then
            chartcontrol_breaker_statistics.Explosive = Controller.Explosive
        End If
        chartcontrol_breaker_statistics.UpdatePlots()
    End Sub


    ''' <summary>
    ''' Makes the inputs of the given container and its nested panels read-only.
    ''' </summary>
    ''' <param name="a"></param>
    ''' <remarks></remarks>
    Private Sub ThemeTheControl(a As System.Windows.Forms.Control)
        Dim ctrls As Object
        Dim child As System.Windows.Forms.Control

        ' The type checks are separate Ifs, not ElseIf, so every check runs against each control.
        For Each ctrls In a.Controls

            If TypeOf ctrls Is CalteNor.DoubleUnitInput3 Then
                CType(ctrls, CalteNor.DoubleUnitInput3).IsInputReadOnly = True
            End If
            If TypeOf ctrls Is DevComponents.DotNetBar.Controls.TextBoxX Then
                CType(ctrls, DevComponents.DotNetBar.Controls.TextBoxX).Enabled = False
            End If
            If TypeOf ctrls Is DevComponents.DotNetBar.Controls.RichTextBoxEx Then
                CType(ctrls, DevComponents.DotNetBar.Controls.RichTextBoxEx).ReadOnly = True
            End If
            If TypeOf ctrls Is DevComponents.DotNetBar.Controls.SwitchButton Then
                CType(ctrls, DevComponents.DotNetBar.Controls.SwitchButton).Enabled = False
            End If
            If TypeOf ctrls Is DevComponents.DotNetBar.SuperGrid.SuperGridControl Then
                CType(CType(ctrls, DevComponents.DotNetBar.SuperGrid.SuperGridControl).PrimaryGrid, DevComponents.DotNetBar.SuperGrid.GridContainer).ReadOnly = True
            End If

            If TypeOf ctrls Is CalteNor.DoubleUnitInputDataSet Then
                CType(ctrls, CalteNor.DoubleUnitInputDataSet).isInputReadOnly = True
            End If
            If TypeOf ctrls Is CalteNor.CustomColorPickerButton Then
                CType(ctrls, CalteNor.CustomColorPickerButton).Enabled = False
            End If
            If TypeOf ctrls Is CalteNor.StromaGrid Then
                CType(CType(ctrls, CalteNor.StromaGrid).PrimaryGrid, DevComponents.DotNetBar.SuperGrid.GridContainer).ReadOnly = True
            End If
            If TypeOf ctrls Is DevComponents.DotNetBar.Controls.ComboBoxEx Then
                CType(ctrls, DevComponents.DotNetBar.Controls.ComboBoxEx).Enabled = False
            End If
            ' The specific buttons are matched by reference, not by type: VOD editing is disabled,
            ' OK and Cancel are hidden and Close is shown, leaving only the close button.
            If ctrls Is ButtonVODParameters Then
                CType(ctrls, DevComponents.DotNetBar.ButtonX).Enabled = False
            End If
            If ctrls Is ButtonCancel Then
                ButtonCancel.Visible = False
            End If
            If ctrls Is ButtonOK Then
                ButtonOK.Visible = False
            End If
            If ctrls Is btn_close Then
                btn_close.Visible = True
            End If

            ' Recursion enters only these two panel types, so inputs inside other container kinds
            ' are left as they are.
            If TypeOf ctrls Is DevComponents.DotNetBar.PanelEx OrElse TypeOf ctrls Is DevComponents.DotNetBar.Controls.GroupPanel Then
                child = TryCast(ctrls, System.Windows.Forms.Control)
                If child IsNot Nothing AndAlso child.Controls.Count > 0 Then
                    ThemeTheControl(child)
                End If
            End If
        Next
    End Sub

End Class
End Namespace
