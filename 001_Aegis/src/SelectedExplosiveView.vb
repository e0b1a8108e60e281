' Shows one explosive from an ExplosiveDatabaseController in a form made of text boxes, switches,
' unit inputs, a VOD parameter grid, a charge-diameter grid and a breaker statistics chart.
' Assigning SelectedExplosive does several things in order: it pushes the explosive into the
' controller and the chart, refreshes both grids and the plots, sets the VOD label and its error
' state, rebinds every field and reattaches the validators, and then raises a change notification.
' Changing the global settings, the metric flag or the unit type rebuilds the unit converters and
' grids before rebinding the fields. CompileDataToDelimitedFormat reads the same explosive, using
' the controls' current display formats, to build a delimited text export.
Imports UUBase.Common.Core.KeysAndIDs
Imports UUBase.Common.Enumerations.UnitEnumerations
Imports UUBase.UnitUtilities
Imports System.Text
Imports calmeZo.Utilities.Strings
Imports CalteNor


''' <summary>
''' IsProjectMetric, Units and DisplayUnitSelector implement the two interfaces. The first two read
''' and write the base control's state and then re-run unit setup and binding.
''' </summary>
Public Class SelectedExplosiveView
    Inherits BaseGlobalDisplayUnitsControl
    Implements CalteNor.IProdiveUnitSelection
    Implements CalteNor.IHandleGlobalDisplayUnits

#Region " Private Properties - Documentation "
    Private _charge_diameters As System.ComponentModel.BindingList(Of UUBase.Common.Core.ExplosiveChargeDiameter)
    Private controls_in_view_states As List(Of Control)
    Private _is_initialized As Boolean
    ''' <summary>
    ''' Declared WithEvents and created on first read of Controller, so code in this class never
    ''' sees it as Nothing.
    ''' </summary>
    Private WithEvents _controller As ExplosiveDatabaseController
    ''' <summary>
    ''' Holds the value of IsNothingSelected, which is also forwarded to the chart. It decides
    ''' whether the boolean fields are exported and whether a missing VOD curve is flagged as an
    ''' error.
    ''' </summary>
    Private _is_nothing_selected As Boolean
    Private _is_no_vod_parameter_selected As Boolean
    ''' <summary>
    ''' Holds the value of DisplayUnitSelector. It starts False, so the first assignment of True is
    ''' the first one that reaches ShowUnitSelectors.
    ''' </summary>
    Private _display_unit_selector As Boolean
#End Region

#Region " Constructor "
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub
#End Region 'Constructor

#Region " Properties - Global Display Units "
    '''<inheritdoc/>
    Public Overloads Property GlobalSettings As GlobalSettings
        Get
            ' Settings are stored and read in the base control. This overload adds the refresh of
            ' units and bindings on assignment.
            Return MyBase.GlobalSettings
        End Get
        Set(value As GlobalSettings)
            MyBase.GlobalSettings = value

            ' Unit setup and rebinding run only when _global is set after assigning the base
            ' property. If it is not set, the converters keep their previous setup.
            If _global IsNot Nothing Then
                InitializeDisplayUnits()
                UpdateExplosiveParameters()
            End If
        End Set
    End Property

    '''<inheritdoc/>
    Public Overloads Property IsProjectMetric As Boolean Implements CalteNor.IHandleGlobalDisplayUnits.IsProjectMetric
        Get
            Return MyBase.IsProjectMetric
        End Get
        Set(value As Boolean)
            ' There is no equality check here, so every assignment, even of the same value,
            ' rebuilds the converters, recalculates through the controller and rebinds all fields.
            MyBase.IsProjectMetric = value
            InitializeDisplayUnits()
            UpdateExplosiveParameters()
        End Set
    End Property

    '''<inheritdoc/>
    Public Overloads Property Units As DisplayUnitType Implements CalteNor.IHandleGlobalDisplayUnits.Units
        Get
            Return MyBase.Units
        End Get
        Set(value As DisplayUnitType)
            ' Like IsProjectMetric, every assignment re-runs InitializeDisplayUnits and
            ' UpdateExplosiveParameters, in that order. This lets the bindings format values with
            ' the converters just installed.
            MyBase.Units = value
            InitializeDisplayUnits()
            UpdateExplosiveParameters()
        End Set
    End Property
#End Region 'Properties - Global Display Units

#Region " Initialization "
    ''' <summary>
    ''' Gives each unit input its converter and display settings, then passes DisplayBaseUnits to
    ''' the chart and the grids. It runs on every settings, metric or unit change.
    ''' </summary>
    Private Sub InitializeDisplayUnits()
        ControlExtensions.Initialize(Me.dui_density, New UUBase.Common.Math.Units.DensityConverter(1), 1, 0, DisplayBaseUnits, 3)
        ControlExtensions.Initialize(Me.dui_cord_sensitivity, New UUBase.Common.Math.Units.LinearMassDensityConverter(1), 1, 2, DisplayBaseUnits, 1)
        ' The two strength inputs are set up in one call by passing them as an array, so they
        ' share the same converter and settings. The temperature pair below is handled the same
        ' way.
        ControlExtensions.Initialize(New CalteNor.DoubleUnitInput3() {Me.dui_rws, Me.dui_rbs}, New UUBase.Common.Math.Units.PercentConverter(UUBase.Common.Math.Units.Percent.Unit.Percent), 0, 2)
        ControlExtensions.Initialize(Me.dui_sd, New UUBase.Common.Math.Units.SpecificVolumeConverter(1), 1, 0, DisplayBaseUnits, 3)
        ControlExtensions.Initialize(New CalteNor.DoubleUnitInput3() {Me.dui_temperature_low, Me.dui_temperature_hi}, New UUBase.Common.Math.Units.TemperatureConverter(0), 0, 1, DisplayBaseUnits, 0)
        ControlExtensions.Initialize(Me.dui_detonator_sensitivity, New UUBase.Common.Math.Units.WeightConverter(2), 2, 3, DisplayBaseUnits, 1)
        ControlExtensions.Initialize(Me.dui_primer_weight, New UUBase.Common.Math.Units.WeightConverter(0), 0, 1, DisplayBaseUnits, 3)
        ControlExtensions.Initialize(Me.dui_thermochemical_energy, New UUBase.Common.Math.Units.WeightEnergyConverter(2), 2, 1)

        Me.chartcontrol_breaker_statistics.DisplayBaseUnits = DisplayBaseUnits
        ' The controller recalculates after the converters are set and before the grids are
        ' rebuilt, so the grids show values that match the new units.
        Controller.UpdateCalculations()

        InitializeGrids()
    End Sub

    ''' <summary>
    ''' Makes the diameter grid read-only, gives both grids the current base units and two decimals,
    ''' and then reloads their contents from the selected explosive.
    ''' </summary>
    Private Sub InitializeGrids()
        Me.grid_diameters.PrimaryGrid.ReadOnly = True
        Me.grid_diameters.DisplayBaseUnits = DisplayBaseUnits
        ' This decimal count also sets the precision of the grid rows that
        ' CompileDataToDelimitedFormat copies through FormattedValue.
        ControlExtensions.ChangeNumberOfDecimals(Me.grid_diameters, 2)

        Me.grid_parameters.DisplayBaseUnits = DisplayBaseUnits
        ControlExtensions.ChangeNumberOfDecimals(Me.grid_parameters, 2)

        UpdateUnitSelectorGrid()
        UpdateParametersGrid()
    End Sub

    ''' <summary>
    ''' Removes the validators from the four checked inputs and resets their highlight to Normal
    ''' first. Without this, an old error from a previous explosive would stay visible.
    ''' </summary>
    Private Sub InitializeEndorsers()
        Me.dui_rbs.Endorse = Nothing
        Me.dui_rws.Endorse = Nothing
        Me.dui_density.Endorse = Nothing
        Me.dui_thermochemical_energy.Endorse = Nothing

        Me.dui_rbs.DisplayState = CalteNor.IDisplayErrorHighlight.State.Normal
        Me.dui_rws.DisplayState = CalteNor.IDisplayErrorHighlight.State.Normal
        Me.dui_density.DisplayState = CalteNor.IDisplayErrorHighlight.State.Normal
        Me.dui_thermochemical_energy.DisplayState = CalteNor.IDisplayErrorHighlight.State.Normal

        ' Validators are attached only for a real, non-empty explosive. When nothing or an empty
        ' explosive is selected, the inputs stay unvalidated and unhighlighted.
        If Controller.Explosive IsNot Nothing AndAlso Not Controller.Explosive.isEmpty Then
            Me.dui_rbs.Endorse = AddressOf UUBase.Common.Core.ExplosiveValidationObject.BulkStrength_ErrorWhen_InvalidOrEmpty
            Me.dui_rws.Endorse = AddressOf UUBase.Common.Core.ExplosiveValidationObject.WeightStrength_ErrorWhen_InvalidOrEmpty
            Me.dui_density.Endorse = AddressOf UUBase.Common.Core.ExplosiveValidationObject.Density_ErrorWhen_InvalidOrEmpty
            Me.dui_thermochemical_energy.Endorse = AddressOf UUBase.Common.Core.ExplosiveValidationObject.ThermoChemicalEnergy_ErrorWhen_InvalidOrEmpty
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds every field binding for the current explosive. Each control's binding is cleared
    ''' before a new one is added, because WinForms rejects a second binding to the same control
    ''' property.
    ''' </summary>
    Private Sub UpdateExplosiveParameters()
        Me.textbox_name.DataBindings.Clear()
        ' Text and switch fields bind straight to the explosive and are only bound when one
        ' exists. With no explosive they are left unbound and keep whatever they last showed.
        If Controller.Explosive IsNot Nothing Then
            ' OnPropertyChanged writes each keystroke straight back to the explosive. The unit
            ' inputs below write back only on validation.
            Me.textbox_name.DataBindings.Add(New Binding("", Controller.Explosive, "", True, DataSourceUpdateMode.OnPropertyChanged))
        End If

        Me.textbox_manufacturer.DataBindings.Clear()
        If Controller.Explosive IsNot Nothing Then
            Me.textbox_manufacturer.DataBindings.Add(New Binding("", Controller.Explosive, "", True, DataSourceUpdateMode.OnPropertyChanged))
        End If

        Me.textbox_mining_method.DataBindings.Clear()
        If Controller.Explosive IsNot Nothing Then
            Me.textbox_mining_method.DataBindings.Add(New Binding("", Controller.Explosive, "", True, DataSourceUpdateMode.OnPropertyChanged))
        End If

        Me.textbox_datasource.DataBindings.Clear()
        If Controller.Explosive IsNot Nothing Then
            Me.textbox_datasource.DataBindings.Add(New Binding("", Controller.Explosive, "", True, DataSourceUpdateMode.OnPropertyChanged))
        End If

        Me.dui_density.DataBindings.Clear()
        ' Unit inputs bind to the controller, not to the explosive. Reading Controller creates the
        ' controller if needed, so these bindings are always added, even when no explosive is
        ' selected.
        Me.dui_density.DataBindings.Add(New Binding("", Controller, "", True, DataSourceUpdateMode.OnValidation))

        Me.dui_sd.DataBindings.Clear()
        Me.dui_sd.DataBindings.Add(New Binding("", Controller, "", True, DataSourceUpdateMode.OnValidation))

        Me.dui_rws.DataBindings.Clear()
        Me.dui_rws.DataBindings.Add(New Binding("", Controller, "", True, DataSourceUpdateMode.OnValidation))

        Me.dui_rbs.DataBindings.Clear()
        Me.dui_rbs.DataBindings.Add(New Binding("", Controller, "", True, DataSourceUpdateMode.OnValidation))

        Me.dui_thermochemical_energy.DataBindings.Clear()
        Me.dui_thermochemical_energy.DataBindings.Add(New Binding("", Controller, "", True, DataSourceUpdateMode.OnValidation))

        Me.sw_water_resistant.DataBindings.Clear()
        If Controller.Explosive IsNot Nothing Then
            Me.sw_water_resistant.DataBindings.Add(New Binding("", Controller.Explosive, "", True, DataSourceUpdateMode.OnPropertyChanged))
        End If

        Me.sw_bulk.DataBindings.Clear()
        If Controller.Explosive IsNot Nothing Then
            Me.sw_bulk.DataBindings.Add(New Binding("", Controller.Explosive, "", True, DataSourceUpdateMode.OnPropertyChanged))
        End If

        Me.textbox_fume_class.DataBindings.Clear()
        If Controller.Explosive IsNot Nothing Then
            Me.textbox_fume_class.DataBindings.Add(New Binding("", Controller.Explosive, "", True, DataSourceUpdateMode.OnPropertyChanged))
        End If

        Me.dui_temperature_low.DataBindings.Clear()
        Me.dui_temperature_low.DataBindings.Add(New Binding("", Controller, "", True, DataSourceUpdateMode.OnValidation))

        Me.dui_temperature_hi.DataBindings.Clear()
        Me.dui_temperature_hi.DataBindings.Add(New Binding("", Controller, "", True, DataSourceUpdateMode.OnValidation))

        Me.sw_primer_required.DataBindings.Clear()
        If Controller.Explosive IsNot Nothing Then
            Me.sw_primer_required.DataBindings.Add(New Binding("", Controller.Explosive, "", True, DataSourceUpdateMode.OnPropertyChanged))
        End If

        Me.dui_primer_weight.DataBindings.Clear()
        Me.dui_primer_weight.DataBindings.Add(New Binding("", Controller, "", True, DataSourceUpdateMode.OnValidation))

        Me.dui_detonator_sensitivity.DataBindings.Clear()
        Me.dui_detonator_sensitivity.DataBindings.Add(New Binding("", Controller, "", True, DataSourceUpdateMode.OnValidation))

        Me.dui_cord_sensitivity.DataBindings.Clear()
        Me.dui_cord_sensitivity.DataBindings.Add(New Binding("", Controller, "", True, DataSourceUpdateMode.OnValidation))

        Me.textbox_primer_notes.DataBindings.Clear()
        If Controller.Explosive IsNot Nothing Then
            Me.textbox_primer_notes.DataBindings.Add(New Binding("", Controller.Explosive, "", True, DataSourceUpdateMode.OnPropertyChanged))
        End If

        Me.textbox_comments.DataBindings.Clear()
        If Controller.Explosive IsNot Nothing Then
            Me.textbox_comments.DataBindings.Add(New Binding("", Controller.Explosive, "", True, DataSourceUpdateMode.OnPropertyChanged))
        End If
    End Sub

    ''' <summary>
    ''' Passes an empty list to the grid when Controller.Explosive is not set.
    ''' </summary>
    Private Sub UpdateUnitSelectorGrid()
        ' For example, with no explosive the grid is given a new empty list, so it shows no rows
        ' instead of the previous explosive's diameters.
        Me.grid_diameters.UpdateGrid(If(Controller.Explosive Is Nothing, New List(Of UUBase.Common.Core.ExplosiveChargeDiameter), Controller.Explosive.ChargeDiameters))
    End Sub

    ''' <summary>
    ''' Passes Nothing to the grid when Controller.Explosive is not set.
    ''' </summary>
    Private Sub UpdateParametersGrid()
        ' Gives the parameters grid the explosive's VOD parameters, or Nothing when no explosive
        ' is selected.
        Me.grid_parameters.VODParameters = If(Controller.Explosive Is Nothing, Nothing, Controller.Explosive.VODParameters)
    End Sub
#End Region 'Initialization

#Region "Public Properties - Documentation "
    ''' <summary>
    ''' Returns the controller that holds the selected explosive.
    ''' </summary>
    Public ReadOnly Property Controller As ExplosiveDatabaseController
        Get
            ' Lazy creation means any member may read Controller at any time, including
            ' InitializeDisplayUnits during property setup, without a null check.
            If _controller Is Nothing Then
                _controller = New ExplosiveDatabaseController()
            End If
            Return _controller
        End Get
    End Property

    ''' <summary>
    ''' Property Identifier for the SelectedExplosive property 
    ''' </summary>
    ''' <remarks></remarks>
    Public Const PI_SELECTED_EXPLOSIVE As String = "SelectedExplosive"

    ''' <summary>
    ''' Returns the currently selected explosive.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(False),
        System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property SelectedExplosive As UUBase.Common.Core.Explosive
        Get
            ' The selection is not stored in this control; it is whatever the controller currently
            ' holds.
            Return Controller.Explosive
        End Get
        Set(ByVal explosive As UUBase.Common.Core.Explosive)

            ' Assigning the same explosive, or Nothing when nothing is selected, exits before any
            ' refresh or notification. To redraw the same explosive, call UpdatePlots or change
            ' the unit properties instead.
            If Object.Equals(explosive, Controller.Explosive) Then Exit Property

            ' The controller is updated first because the grid updates, UpdatePlots, the VOD label
            ' logic and the rebinding below all read Controller.Explosive.
            Controller.Explosive = explosive
            ' The chart is assigned directly, because UpdatePlots only fills in the chart's
            ' explosive when the chart has none.
            Me.chartcontrol_breaker_statistics.Explosive = explosive

            UpdateUnitSelectorGrid()
            UpdateParametersGrid()

            UpdatePlots()

            ' With a curve present, both VOD labels show its name, the error highlight is cleared
            ' and IsNoVODParameteSelected becomes False.
            If Controller.Explosive IsNot Nothing AndAlso Controller.Explosive.VODParameters IsNot Nothing Then
                Me.txt_vod_parameters.Text = Controller.Explosive.VODParameters.Name

                Me.txt_vod_paramerters1.BaseText = Controller.Explosive.VODParameters.Name
                Me.txt_vod_paramerters1.DisplayState = CalteNor.IDisplayErrorHighlight.State.Normal

                Me.IsNoVODParameteSelected = False

            Else
                ' Without a curve, the first label always shows the resource's nothing text. The
                ' second label's text and state depend on the case: with no explosive, or while
                ' IsNothingSelected is True, it is blank and Normal; with an explosive that lacks
                ' a curve, it shows the nothing text in the Errors state.
                Dim nothing_text As String = My.Resources.UI_Strings.str_Nothing
                Me.txt_vod_parameters.Text = nothing_text
                If explosive Is Nothing OrElse Me.IsNothingSelected Then
                    Me.txt_vod_paramerters1.BaseText = String.Empty
                Else
                    Me.txt_vod_paramerters1.BaseText = nothing_text
                End If

                If explosive Is Nothing OrElse Me.IsNothingSelected Then
                    Me.txt_vod_paramerters1.DisplayState = CalteNor.IDisplayErrorHighlight.State.Normal
                Else
                    Me.txt_vod_paramerters1.DisplayState = CalteNor.IDisplayErrorHighlight.State.Errors
                End If

                Me.IsNoVODParameteSelected = True
            End If

            ' Rebinding and validator setup come after the controller holds the new explosive, so
            ' the bindings and the isEmpty check both target it.
            UpdateExplosiveParameters()

            InitializeEndorsers()

            ' Raised last, so listeners see a fully refreshed view.
            OnPropertyChanged(PI_SELECTED_EXPLOSIVE)

        End Set
    End Property
#End Region 'Properties - Documentation

#Region "Private Properties"
    ''' <summary>
    ''' Property Identifier for the IsNothingSelected property 
    ''' </summary>
    ''' <remarks></remarks>
    Public Const PI_IS_NOTHING_SELECTED As String = "IsNothingSelected"
    ''' <summary>
    ''' Gets/Sets whether the selected nothing tab is selected
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property IsNothingSelected As Boolean
        Get
            Return _is_nothing_selected
        End Get
        Set(ByVal value As Boolean)

            ' Repeating the current value does nothing, so the chart is not touched and no
            ' notification is raised.
            If _is_nothing_selected = value Then Exit Property

            _is_nothing_selected = value

            ' The chart gets the same flag so that its plots follow the view's nothing state.
            Me.chartcontrol_breaker_statistics.IsNothingSelected = value

            OnPropertyChanged(PI_IS_NOTHING_SELECTED)
        End Set
    End Property

    ''' <summary>
    ''' Property Identifier for the IsNoVODParameterSelected property 
    ''' </summary>
    ''' <remarks></remarks>
    Public Const PI_IS_NO_VOD_PARAMETER_SELECTED As String = "IsNoVODParameterelected"

    ''' <summary>
    ''' Gets / sets whether no VOD parameter is currently selected.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.DefaultValue(False)>
    Public Property IsNoVODParameteSelected As Boolean
        Get
            Return _is_no_vod_parameter_selected
        End Get
        Set(ByVal value As Boolean)
            ' The notification is raised only when the value actually changes. The
            ' SelectedExplosive setter assigns this on every selection.
            If Not (_is_no_vod_parameter_selected = value) Then

                _is_no_vod_parameter_selected = value

                OnPropertyChanged(PI_IS_NO_VOD_PARAMETER_SELECTED)
            End If

        End Set
    End Property

    ''' <summary>
    ''' Property Identifier for the DisplayUnitSelector property 
    ''' </summary>
    ''' <remarks></remarks>
    Public Const PI_DISPLAY_UNIT_SELECTORS As String = "DisplayUnitSelectors"

    ''' <summary>
    ''' Sets/Gets whether to show or hide the digit and unit selector for all controls.
    ''' </summary>
    ''' <remarks></remarks>
    Public Property DisplayUnitSelector As Boolean Implements CalteNor.IProdiveUnitSelection.DisplayUnitSelector
        Get
            Return _display_unit_selector
        End Get
        Set(ByVal value As Boolean)
            ' ShowUnitSelectors is called on the whole control only when the value changes.
            If Not (_display_unit_selector = value) Then

                _display_unit_selector = value

                ControlExtensions.ShowUnitSelectors(Me, _display_unit_selector)

                OnPropertyChanged(PI_DISPLAY_UNIT_SELECTORS)
            End If

        End Set
    End Property

    ''' <summary>
    ''' Visibility is stored on panel_vod rather than in a field. It also decides whether
    ''' CompileDataToDelimitedFormat writes the VOD and diameter sections.
    ''' </summary>
    <System.ComponentModel.DefaultValue(True)>
    Public Property ShowVODInformation As Boolean
        Get
            ' WinForms reports Visible as False while any parent is hidden, so this can read False
            ' even though the flag was set True.
            Return Me.panel_vod.Visible
        End Get
        Set(value As Boolean)
            If Not (Me.panel_vod.Visible = value) Then
                Me.panel_vod.Visible = value
            End If
        End Set

    End Property
#End Region 'Properties - Private

#Region "Methods - Public"
    ''' <summary>
    ''' Fills in the chart's explosive only when the chart has none, then redraws. A different
    ''' explosive already on the chart is left in place.
    ''' </summary>
    Public Sub UpdatePlots()
        If Me.chartcontrol_breaker_statistics.Explosive Is Nothing Then
            Me.chartcontrol_breaker_statistics.Explosive = Controller.Explosive
        End If

        Me.chartcontrol_breaker_statistics.UpdatePlots()

    End Sub
    ''' <summary>
    ''' Recursively makes inputs read-only or disabled for each known control type. Each type test
    ''' is a separate If, so a control that matches several types gets every matching change.
    ''' </summary>
    Private Sub SetReadOnlyControls(ByVal parent_control As Control)

        For Each sub_control As Object In parent_control.Controls
            If TypeOf sub_control Is CalteNor.DoubleUnitInput3 Then
                DirectCast(sub_control, CalteNor.DoubleUnitInput3).IsInputReadOnly = True
            End If
            If TypeOf sub_control Is DevComponents.DotNetBar.Controls.TextBoxX Then
                DirectCast(sub_control, DevComponents.DotNetBar.Controls.TextBoxX).Enabled = False
            End If
            If TypeOf sub_control Is DevComponents.DotNetBar.Controls.RichTextBoxEx Then
                DirectCast(sub_control, DevComponents.DotNetBar.Controls.RichTextBoxEx).ReadOnly = True
            End If
            If TypeOf sub_control Is DevComponents.DotNetBar.Controls.SwitchButton Then
                DirectCast(sub_control, DevComponents.DotNetBar.Controls.SwitchButton).Enabled = False
            End If
            If TypeOf sub_control Is DevComponents.DotNetBar.SuperGrid.SuperGridControl Then
                DirectCast(DirectCast(sub_control, DevComponents.DotNetBar.SuperGrid.SuperGridControl).PrimaryGrid, DevComponents.DotNetBar.SuperGrid.GridContainer).ReadOnly = True

            End If
            If TypeOf sub_control Is CalteNor.DoubleUnitInputDataSet Then
                DirectCast(sub_control, CalteNor.DoubleUnitInputDataSet).isInputReadOnly = True
            End If
            If TypeOf sub_control Is CalteNor.CustomColorPickerButton Then
                DirectCast(sub_control, CalteNor.CustomColorPickerButton).Enabled = False
            End If
            If TypeOf sub_control Is CalteNor.StromaGrid Then
                DirectCast(DirectCast(sub_control, CalteNor.StromaGrid).PrimaryGrid, DevComponents.DotNetBar.SuperGrid.GridContainer).ReadOnly = True
            End If
            If TypeOf sub_control Is DevComponents.DotNetBar.Controls.ComboBoxEx Then
                DirectCast(sub_control, DevComponents.DotNetBar.Controls.ComboBoxEx).Enabled = False
            End If
            ' Only PanelEx and GroupPanel are searched for children. Controls nested inside any
            ' other kind of container keep their editable state.
            If TypeOf sub_control Is DevComponents.DotNetBar.PanelEx OrElse TypeOf sub_control Is DevComponents.DotNetBar.Controls.GroupPanel Then
                Dim c As Control = TryCast(sub_control, Control)

                If c IsNot Nothing AndAlso c.Controls.Count > 0 Then
                    Me.SetReadOnlyControls(c)
                End If
            End If

        Next

    End Sub

    ''' <summary>
    ''' Compiles the information that is selected into a delimited string.  Both the field and the values may include units.
    ''' </summary>
    ''' <param name="delimiter"></param>
    ''' <param name="date_stamp">Indicates whether or not to include a time/date stamp.</param>
    ''' <returns>Information in a delimited string format. Both the field and the values may include units.</returns>
    ''' <remarks></remarks>
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Globalization", "CA1303:Do not pass literals as localized parameters", MessageId:="calmeZo.Utilities.Strings.StringExtensions.CreateTimestampString(System.String)")>
    Public Overloads Function CompileDataToDelimitedFormat(ByVal delimiter As Char, ByVal date_stamp As Boolean) As StringBuilder

        ' With no selected explosive the builder is returned empty, so callers get an empty string
        ' rather than Nothing.
        Dim output As New StringBuilder
        Dim format_str As String

        If Not SelectedExplosive Is Nothing Then

            If date_stamp Then
                output.AppendLine(StringExtensions.CreateTimestampString(calmeZo.GlobalResources.Localizable.Common.str_Generated_by_Aegis, True))
            End If

            output.AppendLine(String.Join(delimiter, {My.Resources.UI_Strings.str_Name1, My.Resources.UI_Strings.str_Value, My.Resources.UI_Strings.str_Unit}))
            ' The format names only {0} and {1}, so the third argument passed on the plain text
            ' rows is ignored. For example, with a comma delimiter the manufacturer row becomes
            ' its label, a comma, and the name.
            format_str = "{0}" & delimiter & "{1}"
            output.AppendFormat(format_str, My.Resources.UI_Strings.str_Name1, SelectedExplosive.Name, "").AppendLine()

            output.AppendFormat(format_str, My.Resources.UI_Strings.str_Manufacturer, SelectedExplosive.ManufacturerName, "").AppendLine()

            output.AppendFormat(format_str, My.Resources.UI_Strings.str_Mining_Method, SelectedExplosive.MiningMethod, "").AppendLine()

            output.AppendFormat(format_str, My.Resources.UI_Strings.str_Information_Source, SelectedExplosive.DataSource, "").AppendLine()

            ' The formatted value comes from the matching unit input's current display, with the
            ' delimiter passed through, so numeric rows follow the units the user has chosen.
            output.AppendFormat(format_str, My.Resources.UI_Strings.str_Density, SelectedExplosive.LoadedDensity.FormatDecimalWithUnitsHideZeros(Me.dui_density, delimiter, True, True)).AppendLine()

            output.AppendFormat(format_str, My.Resources.UI_Strings.str_Specific_Density, SelectedExplosive.SpecificDensity.FormatDecimalWithUnitsHideZeros(Me.dui_sd, delimiter, True, True)).AppendLine()

            output.AppendFormat(format_str, My.Resources.UI_Strings.str_Relative_Weight_Strength, SelectedExplosive.WeightStrength.FormatDecimalWithUnitsHideZeros(Me.dui_rws, delimiter, True, True)).AppendLine()
            output.AppendFormat(format_str, My.Resources.UI_Strings.str_Relative_Bulk_Strength, SelectedExplosive.BulkStrength.FormatDecimalWithUnitsHideZeros(Me.dui_rbs, delimiter, True, True)).AppendLine()

            output.AppendFormat(format_str, My.Resources.UI_Strings.str_Thermochemical_Energy, SelectedExplosive.ThermoChemicalEnergy.FormatDecimalWithUnitsHideZeros(Me.dui_thermochemical_energy, delimiter, True, True)).AppendLine()

            ' While IsNothingSelected is True, the boolean rows export an empty value instead of
            ' True or False. The three boolean fields are all treated this way.
            output.AppendFormat(format_str, My.Resources.UI_Strings.str_Water_Resistant, If(Me.IsNothingSelected, String.Empty, SelectedExplosive.IsWaterResistant.ToString), "").AppendLine()
            output.AppendFormat(format_str, My.Resources.UI_Strings.str_Bulk_Product, If(Me.IsNothingSelected, String.Empty, SelectedExplosive.IsBulkProduct.ToString), "").AppendLine()

            output.AppendFormat(format_str, My.Resources.UI_Strings.str_Fume_Class, SelectedExplosive.FumeClass, "").AppendLine()

            output.AppendFormat(format_str, My.Resources.UI_Strings.str_Minimum_Storage_Temperature, SelectedExplosive.UseableLowTemperature.FormatDecimalWithUnitsHideZeros(Me.dui_temperature_low, delimiter, True, True)).AppendLine()
            output.AppendFormat(format_str, My.Resources.UI_Strings.str_Maximum_Storage_Temperature, SelectedExplosive.UseableHighTemperature.FormatDecimalWithUnitsHideZeros(Me.dui_temperature_hi, delimiter, True, True)).AppendLine()

            output.AppendFormat(format_str, My.Resources.UI_Strings.str_Primer_Required, If(Me.IsNothingSelected, String.Empty, SelectedExplosive.IsPrimerRequired.ToString), "").AppendLine()

            output.AppendFormat(format_str, My.Resources.UI_Strings.str_Weight, SelectedExplosive.RequiredPrimerWeight.FormatDecimalWithUnitsHideZeros(Me.dui_primer_weight, delimiter, True, True)).AppendLine()
            output.AppendFormat(format_str, My.Resources.UI_Strings.str_Detonation_Sensitivity, SelectedExplosive.DetonatorSensitivity.FormatDecimalWithUnitsHideZeros(Me.dui_detonator_sensitivity, delimiter, True, True)).AppendLine()
            output.AppendFormat(format_str, My.Resources.UI_Strings.str_Cord_Sensitivity, SelectedExplosive.CordSensitivity.FormatDecimalWithUnitsHideZeros(Me.dui_cord_sensitivity, delimiter, True, True)).AppendLine()
            output.AppendFormat(format_str, My.Resources.UI_Strings.str_Notes, SelectedExplosive.PrimerNotes, "").AppendLine()

            ' The VOD curve and charge-diameter sections depend on the panel's visibility, not on
            ' the data. Even when the panel is shown, each section is written only if its data
            ' exists.
            If Me.ShowVODInformation Then
                If Not SelectedExplosive.VODParameters Is Nothing Then
                    output.AppendFormat(format_str, My.Resources.UI_Strings.str_VOD_Curve, SelectedExplosive.VODParameters.Name, "").AppendLine()

                    ' VOD rows are copied from the grid's formatted cells, not from the parameter
                    ' object, so they use the grid's two-decimal display. Only the first two
                    ' columns are exported.
                    For Each gridrow As DevComponents.DotNetBar.SuperGrid.GridRow In Me.grid_parameters.PrimaryGrid.Rows
                        output.AppendLine(String.Join(delimiter, {gridrow.Cells(0).FormattedValue.ToString, gridrow.Cells(1).FormattedValue.ToString}))
                    Next

                End If

                ' The diameter header takes its length and velocity unit labels from the grid, so
                ' the header matches the copied row values.
                If Not SelectedExplosive.ChargeDiameters Is Nothing AndAlso SelectedExplosive.ChargeDiameters.Count > 0 Then
                    output.AppendLine(My.Resources.UI_Strings.str_Charge_Diameters)
                    output.AppendFormat(format_str, String.Format(My.Resources.UI_Strings.str_Diameter2, Me.grid_diameters.LengthUnitString), String.Format(My.Resources.UI_Strings.str_VOD1, Me.grid_diameters.VelocityUnitString), "").AppendLine()

                    For Each gridrow As DevComponents.DotNetBar.SuperGrid.GridRow In Me.grid_diameters.PrimaryGrid.Rows
                        output.AppendLine(String.Join(delimiter, {gridrow.Cells(0).FormattedValue.ToString, gridrow.Cells(1).FormattedValue.ToString}))
                    Next
                End If

            End If

            ' The comments come from the text box rather than from the explosive, and are passed
            ' through CleanForClipboard before output.
            output.AppendFormat(format_str, My.Resources.UI_Strings.str_Comments, StringExtensions.CleanForClipboard(Me.textbox_comments.Text)).AppendLine()

            Return output

        End If

        Return output

    End Function

#End Region 'Methods - Public

End Class
