' Sets up an editable SuperGrid of AttenuationDataPoint rows bound through a BindingList, with
' unit-aware numeric columns and column group headers. InitializeColumns builds every column once
' and keeps each one in a public field. InitializeDisplayedColumns then clears the grid and
' re-adds a subset chosen by the PPV and simple data-entry flags, recomputing the group header
' ranges to match, and each flag setter calls it. Bulk edits (delete, clear, paste, clear cells,
' base key handling) switch off the list's change notifications while they run, switch them back
' on, and then raise AttenuationDataUpdated once. The column fields must exist before either mode
' flag is set, and RowBindingList must be assigned before any bulk edit runs.
Imports UUBase.Common.Math.Rounding 'must be imported
Imports CalteNor
Imports DevComponents.DotNetBar.SuperGrid
Imports System.ComponentModel
Imports UUBase.Common.Math.Units
Imports CalteNor.StromaSuperGrid
Imports CalteNor.StromaSuperGrid.Columns

Namespace Attenuation
Partial Public Class AttenuationGrid
    Inherits UnitSelectorColumnGrid

#Region "InitializeDataDisplayStyle"

    ''' <summary>
    ''' Applies the grid-wide look. The one frozen column is index 0, which InitializeColumns fills
    ''' with the exclude checkbox, so it stays in view during horizontal scrolling. Cells align
    ''' right by default to suit numbers, and the comments column overrides this.
    ''' </summary>
    Public Sub InitializeDisplayStyle()
        Me.PrimaryGrid.FrozenColumnCount = 1
        Me.PrimaryGrid.ShowRowHeaders = False
        Me.PrimaryGrid.UseAlternateColumnStyle = True
        Me.PrimaryGrid.DefaultVisualStyles.GroupHeaderStyles.Default.UnderlineColor = Color.Transparent
        Me.PrimaryGrid.DefaultVisualStyles.GroupHeaderStyles.Default.Font = New Font(Me.Font, FontStyle.Bold)
        Me.PrimaryGrid.ShowRowHeaders = False
        Me.PrimaryGrid.ColumnHeaderClickBehavior = ColumnHeaderClickBehavior.Select
        Me.PrimaryGrid.DefaultRowHeight = 25
        Me.PrimaryGrid.DefaultVisualStyles.CellStyles.Default.Alignment = Style.Alignment.MiddleRight
        Me.PrimaryGrid.ReadOnly = False
        ' Read-only cells get a gray background: the computed charge weight, root charge weight,
        ' calculated scaled distance and both equivalent columns. This sets them apart from the
        ' editable inputs.
        Me.PrimaryGrid.DefaultVisualStyles.CellStyles.ReadOnly.Background.Color1 = Color.Gainsboro
        ' Header is the panel header, separate from ColumnHeader, which still carries the column
        ' captions and the group headers added later.
        Me.PrimaryGrid.Header.Visible = False
        Me.PrimaryGrid.UseAlternateColumnStyle = True
    End Sub

#End Region

#Region "BindingManagerBase"

    Friend WithEvents MyBindingManager As BindingManagerBase

#End Region

#Region "DataBinding"

    ''' <summary>
    ''' Name passed to OnPropertyChanged when the list is replaced; it matches the literal the
    ''' setter uses.
    ''' </summary>
    Public Const PI_ROW_BINDING_LIST As String = "RowBindingList"

    ''' <summary>
    ''' Backing list, Nothing until RowBindingList is set. Every bulk-edit method below dereferences
    ''' it, so they all need it assigned first.
    ''' </summary>
    Private s_row_binding_list As BindingList(Of AttenuationDataPoint)

    ''' <summary>
    ''' Hidden from designer serialization so the form designer never writes the runtime list into
    ''' generated code.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property RowBindingList() As BindingList(Of AttenuationDataPoint)
        Get
            Return s_row_binding_list
        End Get
        Set(ByVal Value As BindingList(Of AttenuationDataPoint))
            s_row_binding_list = Value

            ' Nothing is accepted. Notifications are only switched on for a real list, but
            ' DataSource is still assigned, so passing Nothing also clears the grid's data source.
            If s_row_binding_list IsNot Nothing Then
                ' Forced on so that a list handed over with notifications switched off still
                ' reports edits to the bound grid.
                Me.s_row_binding_list.RaiseListChangedEvents = True
            End If

            Me.PrimaryGrid.DataSource = s_row_binding_list
            Me.OnPropertyChanged("RowBindingList")

        End Set
    End Property

#End Region

#Region "Column Fields"

    ''' <summary>
    ''' Built once in InitializeColumns and reused by InitializeDisplayedColumns, which clears the
    ''' column collection and re-adds a subset of these same objects. The mode setters also toggle
    ''' their Visible flags directly.
    ''' </summary>
    Public _exclude_column As GridColumn
    Public _hole_number_column As GridColumn
    Public _hole_diameter_column As ColumnDouble
    Public _hole_collar_coumn As ColumnDouble
    Public _hole_depth_coumn As ColumnDouble
    Public _explosive_name_column As GridColumn
    Public _explosive_density_column As ColumnDouble
    Public _explosive_detonation_velocity_column As ColumnDouble
    Public _sensor_ppv_column As ColumnDouble
    Public _sensor_pressure_column As ColumnDouble
    Public _sensor_distance_column As ColumnDouble
    Public _charge_weight_column As ColumnDouble
    Public _sqrt_charge_weight_column As ColumnDouble
    Public _calculated_sd_column As ColumnDouble
    Public _custom_sd_column As ColumnDouble
    Public _equivalent_ppv_column As ColumnDouble
    Public _equivalent_pressure_column As ColumnDouble
    Public _comments_column As GridColumn

#End Region

#Region "Columns"

    ''' <summary>
    ''' Creates each column with its data property, edit rules and unit converter, then adds all
    ''' eighteen in a fixed order. Group headers are defined by display index against that full
    ''' order: hole 1 to 4 (number, diameter, depth, collar), charge 5 to 7 (name, density,
    ''' detonation velocity), sensor 8 to 10 (PPV, pressure, distance), calculated 11 to 13, and
    ''' equivalent 15 to 16. Custom scaled distance sits at 14, outside any group.
    ''' </summary>
    Private Sub InitializeColumns()

#Region "Hole Number"

        Dim exclude_column As New GridColumn
        With exclude_column
            .AutoSizeMode = ColumnAutoSizeMode.Fill
            .HeaderText = String.Format(My.Resources.UI_Strings.str_Exclude_Value1)
            .AllowEdit = True
            .ReadOnly = False
            ' The grid reads and writes the bound value through this property name on
            ' AttenuationDataPoint, so the string must track that property.
            .DataPropertyName = "ExcludeValue"
            .DataType = GetType(System.Boolean)
            .EnableHeaderMarkup = True
            .EnableFiltering = Style.Tbool.False
            .FilterEditType = FilterEditType.None
            ' A Boolean column with a checkbox editor lets each data point be flagged as excluded.
            .EditorType = GetType(GridCheckBoxXEditControl)
        End With

        _exclude_column = exclude_column

        Dim hole_number_column As New GridColumn
        With hole_number_column
            .AutoSizeMode = ColumnAutoSizeMode.Fill
            .HeaderText = My.Resources.UI_Strings.str_Hole_Id
            .AllowEdit = True
            .ReadOnly = False
            .DataPropertyName = "HoleId"
            .EnableHeaderMarkup = True
            .EnableFiltering = Style.Tbool.False
        End With

        _hole_number_column = hole_number_column

        Dim diameter_column As New ColumnDouble()
        Dim hole_diameter_column = diameter_column
        With hole_diameter_column
            .AutoSizeMode = ColumnAutoSizeMode.Fill '    'auto fill the available column space
            .MinimumWidth = 125
            .HeaderTextWithoutUnits = (My.Resources.UI_Strings.str_Hole_Diameter)
            .EnableHeaderMarkup = False
            .AllowEdit = True
            .ReadOnly = False
            .DataPropertyName = "HoleDiameter"
            .DataType = GetType(System.Double)
            .RoundingProvider = GetRoundingToNearestHundreth()
            ' Pairs millimeters with inches. DisplayBaseUnits is copied from the base grid at
            ' creation, so the column starts in the same unit choice as the rest of the grid.
            .UnitConverter = New LengthConverter(Length.Unit.MILLIMETERS, Length.Unit.INCHES)
            .DisplayUnitsInHeader = True
            .ShowPanelFilterExpr = Style.Tbool.False
            .FilterEditType = FilterEditType.None
            .FilterMatchType = FilterMatchType.RegularExpressions
            .DisplayBaseUnits = MyBase.DisplayBaseUnits
            .DisplayTrailingZeros = True
            .MinAllowedValue = 0
        End With
        _hole_diameter_column = hole_diameter_column
#End Region '------------------------------------------------

        ' Collar and depth share the meters/feet converter. They are created collar first but
        ' added depth first, so depth sits at display index 3 and collar at 4.
        Dim hole_collar_coumn As New ColumnDouble
        With hole_collar_coumn
            .AutoSizeMode = ColumnAutoSizeMode.Fill
            .MinimumWidth = 125
            .MinAllowedValue = 0
            .HeaderTextWithoutUnits = String.Format(My.Resources.UI_Strings.str_Hole_Collar1)
            .AllowEdit = True
            .ReadOnly = False
            .DataPropertyName = "HoleCollar"
            .DataType = GetType(System.Double)
            .RoundingProvider = GetRoundingToNearestHundreth()
            .UnitConverter = New LengthConverter(Length.Unit.METERS, Length.Unit.FEET)
            .DisplayUnitsInHeader = True
            .EnableHeaderMarkup = True
            .DisplayBaseUnits = MyBase.DisplayBaseUnits
            .DisplayTrailingZeros = True
        End With

        _hole_collar_coumn = hole_collar_coumn

        Dim hole_depth_coumn As New ColumnDouble
        With hole_depth_coumn
            .AutoSizeMode = ColumnAutoSizeMode.Fill
            .MinimumWidth = 125
            .MinAllowedValue = 0
            .HeaderTextWithoutUnits = String.Format(My.Resources.UI_Strings.str_Hole_Depth1)
            .AllowEdit = True
            .ReadOnly = False
            .DataPropertyName = "HoleDepth"
            .DataType = GetType(System.Double)
            .RoundingProvider = GetRoundingToNearestHundreth()
            .UnitConverter = New LengthConverter(Length.Unit.METERS, Length.Unit.FEET)
            .DisplayUnitsInHeader = True
            .EnableHeaderMarkup = True
            .DisplayBaseUnits = MyBase.DisplayBaseUnits
            .DisplayTrailingZeros = True
        End With

        _hole_depth_coumn = hole_depth_coumn

#Region "Charge Weight"


        Dim explosive_name_column As New GridColumn()
        With explosive_name_column
            .AutoSizeMode = ColumnAutoSizeMode.Fill
            .HeaderText = My.Resources.UI_Strings.str_Explosive_Name
            .AllowEdit = True
            .ReadOnly = False
            .DataPropertyName = "ExplosiveName"
            .DataType = GetType(System.String)
            .EnableHeaderMarkup = True
            .EnableFiltering = Style.Tbool.False
            .EditorType = GetType(GridTextBoxXEditControl)
        End With

        _explosive_name_column = explosive_name_column

        Dim explosive_density_column As New ColumnDouble
        With explosive_density_column
            .AutoSizeMode = ColumnAutoSizeMode.Fill
            .MinimumWidth = 125
            .MinAllowedValue = 0
            .HeaderTextWithoutUnits = String.Format(My.Resources.UI_Strings.str_Explosive_Density2)
            .AllowEdit = True
            .ReadOnly = False
            .DataPropertyName = "ExplosiveDensity"
            .DataType = GetType(System.Double)
            .RoundingProvider = GetRoundingToNearestHundreth()
            ' Pairs kilograms per cubic meter with grams per cubic centimeter.
            .UnitConverter = New DensityConverter(Density.unit.KilogramsPerMeterCubed, Density.unit.GramsPerCentimeterCubed)
            .DisplayUnitsInHeader = True
            .EnableHeaderMarkup = True
            .DisplayBaseUnits = MyBase.DisplayBaseUnits
            .DisplayTrailingZeros = True
        End With

        _explosive_density_column = explosive_density_column

        Dim explosive_detonation_velocity_column As New ColumnDouble
        With explosive_detonation_velocity_column
            .AutoSizeMode = ColumnAutoSizeMode.Fill
            .MinimumWidth = 125
            .MinAllowedValue = 0
            .HeaderTextWithoutUnits = String.Format(My.Resources.UI_Strings.str_Explosive_Detonation_Velocity)
            .ReadOnly = False
            .AllowEdit = True
            .DataPropertyName = "ExplosiveDetonationVelocity"
            .DataType = GetType(System.Double)
            .EnableHeaderMarkup = True
            .RoundingProvider = GetRoundingToNearestHundreth()
            .UnitConverter = New VelocityConverter(Velocity.Unit.METERS_PER_SECOND, Velocity.Unit.FEET_PER_SECOND)
            .DisplayUnitsInHeader = True
            .DisplayBaseUnits = MyBase.DisplayBaseUnits
            ' Starts hidden. The IsPPVDataEntry setter shows it only when the flag is False, and
            ' InitializeDisplayedColumns only adds it in that case.
            .Visible = False
            .DisplayTrailingZeros = True
        End With

        _explosive_detonation_velocity_column = explosive_detonation_velocity_column

        Dim sensor_ppv_column As New ColumnDouble()
        With sensor_ppv_column
            .AutoSizeMode = ColumnAutoSizeMode.Fill '    'auto fill the available column space
            .MinimumWidth = 125
            .MinAllowedValue = 0
            .HeaderTextWithoutUnits = String.Format(My.Resources.UI_Strings.str_PPV1)
            .AllowEdit = True
            .ReadOnly = False
            .DataPropertyName = "SensorPPV"
            .DataType = GetType(System.Double)
            .EnableHeaderMarkup = True
            .RoundingProvider = GetRoundingToNearestHundreth()
            ' Uses the same header text and converter as the equivalent PPV column; only the
            ' Sensor and Equivalent group headers tell the two apart on screen.
            .UnitConverter = New VelocityConverter(Velocity.Unit.MILLIMETERS_PER_SECOND, Velocity.Unit.INCHES_PER_SECOND)
            .DisplayUnitsInHeader = True
            .DisplayBaseUnits = MyBase.DisplayBaseUnits
            .DisplayTrailingZeros = True
        End With

        _sensor_ppv_column = sensor_ppv_column

        Dim sensor_pressure_column As New ColumnDouble()
        With sensor_pressure_column
            .AutoSizeMode = ColumnAutoSizeMode.Fill '    'auto fill the available column space
            .MinimumWidth = 125
            .MinAllowedValue = 0
            ' Shares its header text and its pascal/kilopascal converter with the equivalent
            ' pressure column.
            .HeaderTextWithoutUnits = String.Format(My.Resources.UI_Strings.str_Stress)
            .AllowEdit = True
            .ReadOnly = False
            .DataPropertyName = "SensorPressure"
            .DataType = GetType(System.Double)
            .EnableHeaderMarkup = True
            .RoundingProvider = GetRoundingToNearestHundreth()
            .UnitConverter = New PressureConverter(Pressure.unit.PASCALS, Pressure.unit.KILOPASCALS)
            .DisplayUnitsInHeader = True
            .DisplayBaseUnits = MyBase.DisplayBaseUnits
            .DisplayTrailingZeros = True
        End With

        _sensor_pressure_column = sensor_pressure_column

        Dim sensor_distance_column As New ColumnDouble()
        With sensor_distance_column
            .AutoSizeMode = ColumnAutoSizeMode.Fill
            .MinimumWidth = 125
            .MinAllowedValue = 0
            .HeaderTextWithoutUnits = String.Format(My.Resources.UI_Strings.str_Distance)
            .AllowEdit = True
            .ReadOnly = False
            .DataPropertyName = "SensorDistance"
            .DataType = GetType(System.Double)
            .RoundingProvider = GetRoundingToNearestHundreth()
            .UnitConverter = New LengthConverter(Length.Unit.METERS, Length.Unit.FEET)
            .DisplayUnitsInHeader = True
            .EnableHeaderMarkup = True
            .DisplayBaseUnits = MyBase.DisplayBaseUnits
            .DisplayTrailingZeros = True
        End With

        _sensor_distance_column = sensor_distance_column

        Dim charge_weight_column As New ColumnDouble()
        With charge_weight_column
            .AutoSizeMode = ColumnAutoSizeMode.Fill
            .MinimumWidth = 125
            .MinAllowedValue = 0
            .HeaderTextWithoutUnits = String.Format(My.Resources.UI_Strings.str_Charge_Weight)
            ' Charge weight, its square root, calculated scaled distance and both equivalent
            ' columns are read-only and non-editable, so they only display what the bound data
            ' point holds.
            .AllowEdit = False
            .ReadOnly = True
            .DataPropertyName = "ChargeWeight"
            .DataType = GetType(System.Double)
            .RoundingProvider = GetRoundingToNearestHundreth()
            .UnitConverter = New WeightConverter(Weight.unit.Kilograms, Weight.unit.LBS)
            .DisplayUnitsInHeader = True
            .EnableHeaderMarkup = True
            .DisplayBaseUnits = MyBase.DisplayBaseUnits
            .DisplayTrailingZeros = True
        End With

        _charge_weight_column = charge_weight_column

        Dim sqrt_charge_weight_column As New ColumnDouble()
        With sqrt_charge_weight_column
            .AutoSizeMode = ColumnAutoSizeMode.Fill
            .MinimumWidth = 125
            .MinAllowedValue = 0
            .HeaderTextWithoutUnits = String.Format(My.Resources.UI_Strings.str_Sqrt_Charge_Weight1)
            .AllowEdit = False
            .ReadOnly = True
            .DataPropertyName = "ChargeWeightRooted"
            .DataType = GetType(System.Double)
            .RoundingProvider = GetRoundingToNearestHundreth()
            .UnitConverter = New SqrtWeightConverter(SqrtWeight.unit.KilogramsRooted, SqrtWeight.unit.LBSRooted)
            .DisplayUnitsInHeader = True
            .EnableHeaderMarkup = True
            .DisplayBaseUnits = MyBase.DisplayBaseUnits
            .DisplayTrailingZeros = True
        End With

        _sqrt_charge_weight_column = sqrt_charge_weight_column

        Dim calculated_sd_column As New ColumnDouble()
        With calculated_sd_column
            .AutoSizeMode = ColumnAutoSizeMode.Fill
            .MinimumWidth = 125
            .MinAllowedValue = 0
            .HeaderTextWithoutUnits = String.Format(My.Resources.UI_Strings.str_Scaled_Distance1)
            .AllowEdit = False
            .ReadOnly = True
            .DataPropertyName = "CalculatedSD"
            .DataType = GetType(System.Double)
            .RoundingProvider = GetRoundingToNearestHundreth()
            ' Shares header text and converter with the custom scaled distance column.
            ' InitializeDisplayedColumns never shows both: calculated is added only outside simple
            ' mode, custom only inside it.
            .UnitConverter = New CylindricalScaledDistanceConverter(CylindricalScaledDistance.unit.MetersPerKilogramRooted, CylindricalScaledDistance.unit.FeetPerLbRooted)
            .DisplayUnitsInHeader = True
            .EnableHeaderMarkup = True
            .DisplayBaseUnits = MyBase.DisplayBaseUnits
            .DisplayTrailingZeros = True
        End With

        _calculated_sd_column = calculated_sd_column


        Dim custom_sd_column As New ColumnDouble()
        With custom_sd_column
            .AutoSizeMode = ColumnAutoSizeMode.Fill
            .MinimumWidth = 125
            .MinAllowedValue = 0
            .HeaderTextWithoutUnits = String.Format(My.Resources.UI_Strings.str_Scaled_Distance1)
            ' Editable scaled distance used in simple mode, where the hole and charge inputs are
            ' not shown.
            .AllowEdit = True
            .ReadOnly = False
            .DataPropertyName = "CustomSD"
            .DataType = GetType(System.Double)
            .RoundingProvider = GetRoundingToNearestHundreth()
            .UnitConverter = New CylindricalScaledDistanceConverter(CylindricalScaledDistance.unit.MetersPerKilogramRooted, CylindricalScaledDistance.unit.FeetPerLbRooted)
            .DisplayUnitsInHeader = True
            .EnableHeaderMarkup = True
            .DisplayBaseUnits = MyBase.DisplayBaseUnits
            .DisplayTrailingZeros = True
        End With

        _custom_sd_column = custom_sd_column

        Dim equivalent_ppv_column As New ColumnDouble()
        With equivalent_ppv_column
            .AutoSizeMode = ColumnAutoSizeMode.Fill
            .MinimumWidth = 125
            .MinAllowedValue = 0
            .HeaderTextWithoutUnits = String.Format(My.Resources.UI_Strings.str_PPV1)
            .AllowEdit = False
            .ReadOnly = True
            .DataPropertyName = "EquivalentPPV"
            .DataType = GetType(System.Double)
            .RoundingProvider = GetRoundingToNearestHundreth()
            .UnitConverter = New VelocityConverter(Velocity.Unit.MILLIMETERS_PER_SECOND, Velocity.Unit.INCHES_PER_SECOND)
            .DisplayUnitsInHeader = True
            .EnableHeaderMarkup = True
            .DisplayBaseUnits = MyBase.DisplayBaseUnits
            .DisplayTrailingZeros = True
        End With

        _equivalent_ppv_column = equivalent_ppv_column

        Dim equivalent_pressure_column As New ColumnDouble()
        With equivalent_pressure_column
            .AutoSizeMode = ColumnAutoSizeMode.Fill '    'auto fill the available column space
            .MinimumWidth = 125
            .MinAllowedValue = 0
            .HeaderTextWithoutUnits = String.Format(My.Resources.UI_Strings.str_Stress)
            .AllowEdit = False
            .ReadOnly = True
            .DataPropertyName = "EquivalentPressure"
            .DataType = GetType(System.Double)
            .RoundingProvider = GetRoundingToNearestHundreth()
            .UnitConverter = New PressureConverter(Pressure.unit.PASCALS, Pressure.unit.KILOPASCALS)
            .DisplayUnitsInHeader = True
            .EnableHeaderMarkup = True
            .DisplayBaseUnits = MyBase.DisplayBaseUnits
            .DisplayTrailingZeros = True
        End With

        _equivalent_pressure_column = equivalent_pressure_column


#End Region '---------------------------------------------

#Region "Comments"

        ' Sizes to its content rather than filling, and aligns left, unlike the right-aligned
        ' numeric default.
        Dim comments_column As New GridColumn(My.Resources.UI_Strings.str_Comments)
        With comments_column
            .AutoSizeMode = ColumnAutoSizeMode.AllCells
            .AllowEdit = True
            .MinimumWidth = 125
            .DataPropertyName = "Comments"
            .DataType = GetType(System.String)
            .EnableHeaderMarkup = True
            .EnableFiltering = Style.Tbool.False
            .EditorType = GetType(GridTextBoxXEditControl)
            .CellStyles.Default.Alignment = Style.Alignment.MiddleLeft

        End With

        _comments_column = comments_column
#End Region

        ' Addition order fixes the display indices, from exclude at 0 to comments at 17. The group
        ' header ranges below and the Columns(0) lines rely on this order.
        Me.PrimaryGrid.Columns.Add(exclude_column)
        Me.PrimaryGrid.Columns.Add(hole_number_column)
        Me.PrimaryGrid.Columns.Add(hole_diameter_column)
        Me.PrimaryGrid.Columns.Add(hole_depth_coumn)
        Me.PrimaryGrid.Columns.Add(hole_collar_coumn)
        Me.PrimaryGrid.Columns.Add(explosive_name_column)
        Me.PrimaryGrid.Columns.Add(explosive_density_column)
        Me.PrimaryGrid.Columns.Add(explosive_detonation_velocity_column)
        Me.PrimaryGrid.Columns.Add(_sensor_ppv_column)
        Me.PrimaryGrid.Columns.Add(sensor_pressure_column)
        Me.PrimaryGrid.Columns.Add(sensor_distance_column)
        Me.PrimaryGrid.Columns.Add(charge_weight_column)
        Me.PrimaryGrid.Columns.Add(sqrt_charge_weight_column)
        Me.PrimaryGrid.Columns.Add(calculated_sd_column)
        Me.PrimaryGrid.Columns.Add(custom_sd_column)
        Me.PrimaryGrid.Columns.Add(equivalent_ppv_column)
        Me.PrimaryGrid.Columns.Add(equivalent_pressure_column)
        Me.PrimaryGrid.Columns.Add(comments_column)


#Region "Group Headers"

        Dim hole_group_header As ColumnGroupHeader
        hole_group_header = New ColumnGroupHeader
        With hole_group_header
            .Name = "hole_group_header"
            .HeaderText = My.Resources.UI_Strings.str_Hole
            .StartDisplayIndex = 1
            .EndDisplayIndex = 4
        End With

        Dim Charge_group_header As ColumnGroupHeader
        Charge_group_header = New ColumnGroupHeader
        With Charge_group_header
            .Name = "charge_group_header"
            .HeaderText = My.Resources.UI_Strings.str_Charge4
            .StartDisplayIndex = 5
            .EndDisplayIndex = 7
        End With

        Dim sensor_group_header As ColumnGroupHeader
        sensor_group_header = New ColumnGroupHeader
        With sensor_group_header
            .Name = "sensor_group_header"
            .HeaderText = My.Resources.UI_Strings.str_Sensor
            .StartDisplayIndex = 8
            .EndDisplayIndex = 10
        End With

        Dim calculated_group_header As ColumnGroupHeader
        calculated_group_header = New ColumnGroupHeader
        With calculated_group_header
            .Name = "calculated_group_header"
            .HeaderText = My.Resources.UI_Strings.str_Calculated
            .StartDisplayIndex = 11
            .EndDisplayIndex = 13
        End With


        Dim equivalent_group_header As ColumnGroupHeader
        equivalent_group_header = New ColumnGroupHeader
        With equivalent_group_header
            .Name = "equivalent_group_header"
            .HeaderText = My.Resources.UI_Strings.str_Equivalent_Values
            .StartDisplayIndex = 15
            .EndDisplayIndex = 16
        End With

        Me.PrimaryGrid.ColumnHeader.GroupHeaders.AddRange(New ColumnGroupHeader() {hole_group_header, Charge_group_header, sensor_group_header, calculated_group_header, equivalent_group_header})
#End Region


        ' Columns(0) is the exclude column because it was added first, so these lines center its
        ' checkbox.
        Me.PrimaryGrid.Columns(0).EditorType = GetType(GridCheckBoxXEditControl)
        Me.PrimaryGrid.Columns(0).CellStyles.Default.Alignment = Style.Alignment.MiddleCenter

        Me.PreventNonNumericPaste = True

        Me.PrimaryGrid.ShowRowHeaders = False
        ' Lets the grid delete rows; the context-menu delete also calls DeleteSelectedRows so the
        ' bound list loses the same rows.
        Me.PrimaryGrid.AllowRowDelete = True
        Me.PrimaryGrid.ShowRowDirtyMarker = False
        Me.PrimaryGrid.Columns(0).CellStyles.Default.Alignment = Style.Alignment.MiddleCenter

    End Sub

    ''' <summary>
    ''' Rebuilds the visible columns from the two mode flags, so display indices shift with the mode
    ''' and the group header ranges are recomputed. Full pressure mode shows exclude, hole number,
    ''' diameter, depth, collar, name, density, velocity, pressure, distance, charge weight, root,
    ''' calculated SD, equivalent PPV, equivalent pressure, comments. Full PPV mode swaps pressure
    ''' for sensor PPV at index 7 and drops velocity and equivalent PPV.
    ''' </summary>
    Private Sub InitializeDisplayedColumns()

        ' Clearing first means repeated calls never duplicate columns. The column objects live on
        ' in the fields, so their settings survive the rebuild.
        Me.PrimaryGrid.Columns.Clear()
        Me.PrimaryGrid.Columns.Add(_exclude_column)
        ' Simple mode keeps only exclude, the mode's sensor value, custom scaled distance, the
        ' equivalent values and comments. Pressure mode also keeps detonation velocity.
        If Not IsSimpleDataEntry Then
            Me.PrimaryGrid.Columns.Add(_hole_number_column)
            Me.PrimaryGrid.Columns.Add(_hole_diameter_column)
            If Not IsSimpleDataEntry Then
                Me.PrimaryGrid.Columns.Add(_hole_depth_coumn)
                Me.PrimaryGrid.Columns.Add(_hole_collar_coumn)
            End If
        End If

        If Not IsSimpleDataEntry Then
            Me.PrimaryGrid.Columns.Add(_explosive_name_column)
        End If

        If Not IsSimpleDataEntry Then
            Me.PrimaryGrid.Columns.Add(_explosive_density_column)
        End If

        If Not IsPPVDataEntry Then
            Me.PrimaryGrid.Columns.Add(_explosive_detonation_velocity_column)
        End If

        If IsPPVDataEntry Then
            Me.PrimaryGrid.Columns.Add(_sensor_ppv_column)
        End If

        If Not IsPPVDataEntry Then
            Me.PrimaryGrid.Columns.Add(_sensor_pressure_column)
        End If

        If Not IsSimpleDataEntry Then
            Me.PrimaryGrid.Columns.Add(_sensor_distance_column)
        End If

        If Not IsSimpleDataEntry Then
            Me.PrimaryGrid.Columns.Add(_charge_weight_column)
        End If

        If Not IsSimpleDataEntry Then
            Me.PrimaryGrid.Columns.Add(_sqrt_charge_weight_column)
        End If

        If Not IsSimpleDataEntry Then
            Me.PrimaryGrid.Columns.Add(_calculated_sd_column)

        End If

        If IsSimpleDataEntry Then
            Me.PrimaryGrid.Columns.Add(_custom_sd_column)
        End If

        If Not IsPPVDataEntry Then
            Me.PrimaryGrid.Columns.Add(_equivalent_ppv_column)
        End If

        ' Equivalent pressure and comments are added in every mode.
        Me.PrimaryGrid.Columns.Add(_equivalent_pressure_column)

        Me.PrimaryGrid.Columns.Add(_comments_column)

#Region "Header"

        If Not Me.IsSimpleDataEntry Then
            ' vod_offset is 1 when detonation velocity is shown (pressure mode), and it shifts
            ' every range after the charge start by one. Pressure mode gives charge 5 to 7, sensor
            ' 8 to 9, calculated 10 to 12, equivalent 13 to 14. PPV mode gives charge 5 to 6,
            ' sensor 7 to 8, calculated 9 to 11, equivalent 12 to 12.
            Dim vod_offset As Integer = If(Me.IsPPVDataEntry, 0, 1)

            Dim hole_group_header As ColumnGroupHeader
            hole_group_header = New ColumnGroupHeader
            With hole_group_header
                .Name = "hole_group_header"
                .HeaderText = My.Resources.UI_Strings.str_Hole
                .StartDisplayIndex = 1
                .EndDisplayIndex = 4
            End With

            Dim Charge_group_header As ColumnGroupHeader
            Charge_group_header = New ColumnGroupHeader
            With Charge_group_header
                .Name = "charge_group_header"
                .HeaderText = My.Resources.UI_Strings.str_Charge4
                .StartDisplayIndex = 5
                .EndDisplayIndex = 6 + vod_offset
            End With

            Dim sensor_group_header As ColumnGroupHeader
            sensor_group_header = New ColumnGroupHeader
            With sensor_group_header
                .Name = "sensor_group_header"
                .HeaderText = My.Resources.UI_Strings.str_Sensor
                .StartDisplayIndex = 7 + vod_offset
                .EndDisplayIndex = 8 + vod_offset
            End With

            Dim calculated_group_header As ColumnGroupHeader
            calculated_group_header = New ColumnGroupHeader
            With calculated_group_header
                .Name = "calculated_group_header"
                .HeaderText = My.Resources.UI_Strings.str_Calculated
                .StartDisplayIndex = 9 + vod_offset
                .EndDisplayIndex = 11 + vod_offset
            End With

            Dim equivalent_group_header As ColumnGroupHeader
            equivalent_group_header = New ColumnGroupHeader
            With equivalent_group_header
                .Name = "equivalent_group_header"
                .HeaderText = My.Resources.UI_Strings.str_Equivalent_Values
                .StartDisplayIndex = 12 + vod_offset

                ' The end index is fixed per mode rather than offset. In PPV mode only equivalent
                ' pressure (12) follows; in pressure mode equivalent PPV (13) and equivalent
                ' pressure (14) do.
                If (Me.IsPPVDataEntry) Then
                    .EndDisplayIndex = 12
                Else
                    .EndDisplayIndex = 14
                End If
            End With

            ' Cleared before adding because this runs on every mode change, and the previous
            ' headers point at an older layout.
            Me.PrimaryGrid.ColumnHeader.GroupHeaders.Clear()
            Me.PrimaryGrid.ColumnHeader.GroupHeaders.AddRange(New ColumnGroupHeader() {hole_group_header, Charge_group_header, sensor_group_header, calculated_group_header, equivalent_group_header})
        ElseIf Me.IsPPVDataEntry Then
            ' Simple PPV mode shows exclude, PPV, custom SD, equivalent pressure and comments,
            ' with no group headers.
            Me.PrimaryGrid.ColumnHeader.GroupHeaders.Clear()
        Else
            ' Simple pressure mode shows exclude 0, velocity 1, pressure 2, custom SD 3,
            ' equivalent PPV 4, equivalent pressure 5 and comments 6. The one-column headers below
            ' label index 1 as charge, 2 as sensor and 4 as equivalent.
            Dim Charge_group_header As ColumnGroupHeader
            Charge_group_header = New ColumnGroupHeader
            With Charge_group_header
                .Name = "charge_group_header"
                .HeaderText = My.Resources.UI_Strings.str_Charge4
                .StartDisplayIndex = 1
                .EndDisplayIndex = 1
            End With

            Dim sensor_group_header As ColumnGroupHeader
            sensor_group_header = New ColumnGroupHeader
            With sensor_group_header
                .Name = "sensor_group_header"
                .HeaderText = My.Resources.UI_Strings.str_Sensor
                .StartDisplayIndex = 2
                .EndDisplayIndex = 2
            End With

            Dim equivalent_group_header As ColumnGroupHeader
            equivalent_group_header = New ColumnGroupHeader
            With equivalent_group_header
                .Name = "equivalent_group_header"
                .HeaderText = My.Resources.UI_Strings.str_Equivalent_Values
                .StartDisplayIndex = 4
                .EndDisplayIndex = 4
            End With

            Me.PrimaryGrid.ColumnHeader.GroupHeaders.Clear()
            Me.PrimaryGrid.ColumnHeader.GroupHeaders.AddRange(New ColumnGroupHeader() {Charge_group_header, sensor_group_header, equivalent_group_header})
        End If

#End Region

        ' Assigning the property to itself runs its setter again after the rebuild, so whatever
        ' the base class applies on a units change reaches the re-added columns.
        MyBase.DisplayBaseUnits = MyBase.DisplayBaseUnits

    End Sub

#End Region

#Region "Data Entry Mode"

    ''' <summary>
    ''' Backing flags for the entry modes. InitializeDisplayedColumns reads both data-entry flags,
    ''' so setting one rebuilds the columns using the current value of the other.
    ''' </summary>
    Private s_is_ppv_data_entry As Boolean
    Public Const PI_IS_PPV_DATAT_ENTRY As String = "IsPPVDataEntry"
    Private s_is_simple_data_entry As Boolean
    Public Const PI_IS_SIMPLE_DATA_ENTRY As String = "IsSimpleDataEntry"
    Private s_is_custom_data_entry As Boolean
    Public Const PI_IS_CUSTOM_DATA_ENTRY As String = "IsCustomDataEntry"

    ''' <summary>
    ''' Switches between PPV and pressure input. The column fields must already be filled by
    ''' InitializeColumns, or the Visible assignments throw a NullReferenceException. The setter
    ''' then rebuilds the columns and notifies listeners.
    ''' </summary>
    Public Property IsPPVDataEntry() As Boolean
        Get
            Return s_is_ppv_data_entry
        End Get
        Set(ByVal value As Boolean)
            s_is_ppv_data_entry = value
            _sensor_ppv_column.Visible = s_is_ppv_data_entry
            _sensor_pressure_column.Visible = Not s_is_ppv_data_entry
            _equivalent_ppv_column.Visible = Not s_is_ppv_data_entry
            _explosive_detonation_velocity_column.Visible = Not s_is_ppv_data_entry
            Me.InitializeDisplayedColumns()
            Me.OnPropertyChanged(PI_IS_PPV_DATAT_ENTRY)
        End Set
    End Property

    ''' <summary>
    ''' Hides the hole, explosive, distance and computed charge columns and shows custom scaled
    ''' distance. It has the same precondition on the column fields and the same rebuild and notify.
    ''' </summary>
    Public Property IsSimpleDataEntry() As Boolean
        Get
            Return s_is_simple_data_entry
        End Get
        Set(ByVal value As Boolean)
            s_is_simple_data_entry = value
            _hole_number_column.Visible = Not value
            _hole_diameter_column.Visible = Not value
            _hole_depth_coumn.Visible = Not value
            _hole_collar_coumn.Visible = Not value
            _explosive_name_column.Visible = Not value
            _explosive_density_column.Visible = Not value
            _sensor_distance_column.Visible = Not value
            _charge_weight_column.Visible = Not value
            _sqrt_charge_weight_column.Visible = Not value
            _calculated_sd_column.Visible = Not value
            _custom_sd_column.Visible = value
            Me.InitializeDisplayedColumns()
            Me.OnPropertyChanged(PI_IS_SIMPLE_DATA_ENTRY)
        End Set
    End Property

    ''' <summary>
    ''' Hides the whole control rather than changing columns, so it does no rebuild.
    ''' </summary>
    Public Property IsCustomDataEntry() As Boolean
        Get
            Return s_is_custom_data_entry
        End Get
        Set(ByVal value As Boolean)
            s_is_custom_data_entry = value
            Me.Visible = Not value
            Me.OnPropertyChanged(PI_IS_CUSTOM_DATA_ENTRY)
        End Set
    End Property

#End Region

#Region "EventHandler"

    ''' <summary>
    ''' Collects the selected row indices and removes them from the bound list highest first, then
    ''' lets the base grid remove its selected rows. With rows 2 and 5 selected, 5 goes first and 2
    ''' is still correct. Removing 2 first would shift the old row 5 to index 4, and the wrong item
    ''' would be deleted.
    ''' </summary>
    Public Sub DeleteSelectedRows()

        Dim row As GridRow

        Me.RowBindingList.RaiseListChangedEvents = False
        Dim indices_to_remove As New System.Collections.Generic.List(Of Integer)
        For Each row In Me.PrimaryGrid.SelectedRows
            ' Only rows still flagged as selected are queued for removal.
            If row.IsSelected Then
                indices_to_remove.Add(row.Index)
            End If
        Next
        indices_to_remove.Sort()
        indices_to_remove.Reverse()
        For Each index_to_remove As Integer In indices_to_remove
            Me.RowBindingList.RemoveAt(index_to_remove)
        Next
        ' The list was edited with notifications off, so the grid's own rows are removed here by
        ' the base method.
        MyBase.RemoveSelectedRows()

        ' If nothing is left, one blank data point is added so the grid always has a row to type
        ' into.
        If Me.PrimaryGrid.Rows.Count = 0 Then
            Me.RowBindingList.AddNew()
        End If
        Me.RowBindingList.RaiseListChangedEvents = True
        ' One event for the whole batch. The event arguments are Nothing, so handlers must not
        ' rely on them.
        RaiseEvent AttenuationDataUpdated(Me, Nothing)
    End Sub

    ''' <summary>
    ''' Empties both the list and the grid. Grid rows are cleared directly because list
    ''' notifications are off at that point. Notifications come back on before AddNew, so the single
    ''' blank row reaches the grid.
    ''' </summary>
    Public Sub ClearGrid()
        Me.RowBindingList.RaiseListChangedEvents = False
        Me.s_row_binding_list.Clear()
        Me.PrimaryGrid.Rows.Clear()
        Me.RowBindingList.RaiseListChangedEvents = True
        Me.s_row_binding_list.AddNew()

        RaiseEvent AttenuationDataUpdated(Me, Nothing)
    End Sub

    ''' <summary>
    ''' Blanks every selected cell with list notifications off, then raises one update event for the
    ''' batch.
    ''' </summary>
    Public Sub ClearSelectedCells()

        Dim cell As DevComponents.DotNetBar.SuperGrid.GridCell
        Me.RowBindingList.RaiseListChangedEvents = False
        For Each cell In Me.PrimaryGrid.SelectedCells
            cell.Value = Nothing
        Next
        Me.RowBindingList.RaiseListChangedEvents = True
        RaiseEvent AttenuationDataUpdated(Me, Nothing)
    End Sub

    ''' <summary>
    ''' Grows the bound list until the clipboard block fits from the active row down, then pastes
    ''' with notifications suppressed.
    ''' </summary>
    Public Sub PastePressed()
        Dim i As Integer
        Dim number_of_rows_to_be_pasted As Integer

        'number of rows to be pasted is based on the clipboard contents
        number_of_rows_to_be_pasted = My.Computer.Clipboard.GetText.TrimEnd(ControlChars.Cr, ControlChars.Lf).Split(Environment.NewLine.ToCharArray.First).Count - Me.RowBindingList.Count + If(Me.PrimaryGrid.ActiveRow Is Nothing, 0, Me.PrimaryGrid.ActiveRow.RowIndex)
        ' Trailing CR and LF are trimmed so a final newline does not count as a row, and lines are
        ' split on the first character of Environment.NewLine. Rows to add = clipboard lines −
        ' list count + active row index. For example, 5 lines, 3 rows and active row 1 give 5−3+1
        ' = 3 new rows, making 6 rows with room for rows 1 to 5. Zero or less adds nothing.
        If number_of_rows_to_be_pasted > 0 Then
            For i = 0 To number_of_rows_to_be_pasted - 1
                Me.RowBindingList.AddNew()
            Next
        End If

        Me.RowBindingList.RaiseListChangedEvents = False
        ' The base paste runs with list notifications off, like the other bulk edits.
        MyBase.PasteItemsIntoSelectedCells(False, False, False)
        Me.RowBindingList.RaiseListChangedEvents = True
        RaiseEvent AttenuationDataUpdated(Me, Nothing)
        ' Reassigning the flag to itself reruns its setter, which reapplies Me.Visible from the
        ' flag and raises its property change.
        IsCustomDataEntry = IsCustomDataEntry
    End Sub

    Public Sub CopyCells()
        ' gets the selected cells grid data and places the resulting tab delimited string in the clipboard
        CalteNor.DotNetBarExtensions.CopyCellsToClipboard(Me.PrimaryGrid, ControlChars.Tab)
    End Sub


    ''' <summary>
    ''' Resolves an anchor cell in priority order. It takes the first selected cell, else the first
    ''' cell of the first selected row, else the selected column's cell in row 0, else the active
    ''' cell. It returns Nothing when none of these apply.
    ''' </summary>
    Protected Overrides Function GetTopLeftSelectedCell() As DevComponents.DotNetBar.SuperGrid.GridCell
        'returns the first cell in the grid is nothing is selected

        Dim selected_cell As GridCell
        Dim column_index As Integer

        If Me.PrimaryGrid.SelectedCellCount > 0 Then
            selected_cell = CType(Me.PrimaryGrid.SelectedCells(0), GridCell)
        ElseIf Me.PrimaryGrid.SelectedRowCount > 0 AndAlso Me.PrimaryGrid.Columns.Count > 0 Then
            selected_cell = CType(Me.PrimaryGrid.SelectedRows(0), GridRow).Cells(0)
        ElseIf Me.PrimaryGrid.SelectedColumnCount > 0 AndAlso Me.PrimaryGrid.Rows.Count > 0 Then
            column_index = CType(Me.PrimaryGrid.SelectedColumns(0), GridColumn).ColumnIndex
            selected_cell = CType(Me.PrimaryGrid.Rows(0), GridRow).Cells(column_index)
        ElseIf Me.PrimaryGrid.ActiveCell IsNot Nothing Then
            selected_cell = Me.PrimaryGrid.ActiveCell
        Else
            selected_cell = Nothing
        End If
        Return selected_cell
    End Function

    ''' <summary>
    ''' Exactly Control plus V, with no other modifier, goes to PastePressed so the list grows
    ''' before pasting. Every other key goes to the base copy/paste handler with notifications off,
    ''' and the update event is raised after each key whether or not anything changed.
    ''' </summary>
    Private Sub KeyDown_Handler(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If ModifierKeys = System.Windows.Forms.Keys.Control AndAlso e.KeyValue = Windows.Forms.Keys.V Then
            PastePressed()
            Return
        End If

        Me.RowBindingList.RaiseListChangedEvents = False
        MyBase.KeyDown_CopyPaste_Handler(sender, e)
        Me.RowBindingList.RaiseListChangedEvents = True
        RaiseEvent AttenuationDataUpdated(Me, Nothing)
    End Sub

#Region "Header Extensions"

    Private Sub ContextMenu_MoveRowUp(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MyBase.ContextMenu_MoveRowUp(sender, e)
    End Sub

    Private Sub ContextMenu_MoveRowDown(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MyBase.ContextMenu_MoveRowDown(sender, e)
    End Sub

    ''' <summary>
    ''' After the base handler runs, DeleteSelectedRows removes the selected rows from the bound
    ''' list and makes sure one blank row remains.
    ''' </summary>
    Private Sub ContextMenu_DeleteRow(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MyBase.ContextMenu_DeleteRow(sender, e)
        Me.DeleteSelectedRows()
    End Sub

#End Region


#End Region

#Region "Events"


    ''' <summary>
    ''' Raised once after each bulk edit or key handled, always with Nothing as the event arguments,
    ''' as a single signal that the grid's data changed.
    ''' </summary>
    Public Event AttenuationDataUpdated(ByVal sender As System.Object, ByVal e As System.EventArgs)

#End Region

End Class
End Namespace
