' Hosts a DotNetBar SuperGrid that shows read-only reference columns, editable entry columns and
' read-only comparison columns for each hole, grouped under nested column headers. The lazily
' created Controller owns the row list, the entry type and the display settings. The control binds
' the grid to Controller.Rows and listens to the controller's PropertyChanged and
' ErrorThreshholdUpdated events. After every data change (paste, delete, rebind or a threshold
' update) the footer is recomputed and every cell is recoloured by comparing the comparison values
' with the thresholds in DisplaySettings. Keyboard shortcuts and a right-click cell menu feed the
' same copy, paste and delete paths, and a user's row selection is passed outward as
' GridRowHoleSelected.
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Controls
Imports DevComponents.DotNetBar.SuperGrid
Imports CalteNor
Imports CalteNor.DotNetBarExtensions
Imports UUBase.Common.Math.Units

Public Class SurveyedHolesManualImportGrid
    Inherits UserControl
    Implements ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' The hole and ring columns are read-only and bound to Hole and Ringset; ring is added first,
    ''' so it is the leftmost column.
    ''' </summary>
    Private _my_col_hole, _my_col_ring As GridColumn

    ''' <summary>
    ''' This is the menu shown on a right-click over a cell. AttachBasicCellContextMenu fills it
    ''' during construction, and MouseClickHandler_Click shows whatever is assigned at the time of
    ''' the click, skipping the popup when it is Nothing.
    ''' </summary>
    Public CellContextMenu As BasicGridContextMenu

    'Converters
    Private _LengthConverter As LengthConverter
    ''' <summary>
    ''' UpdateErrorFooter uses these to format the thresholds, and _AngleConverter is also the unit
    ''' converter of the trajectory rotation comparison column.
    ''' </summary>
    Private _AngleConverter As AngleConventionConverter

    'Collar Columns
    Private _CollarEastings1 As GridColumnDoubleWithUnits
    ''' <summary>
    ''' These fields keep references to the created columns so UpdateColumnVisibility can show and
    ''' hide them after construction.
    ''' </summary>
    Private _CollarNorthings1 As GridColumnDoubleWithUnits
    Private _CollarElevation1 As GridColumnDoubleWithUnits
    Private _ActualCollarEasting1 As GridColumnDoubleWithUnits
    Private _ActualCollarNorthing1 As GridColumnDoubleWithUnits
    Private _ActualCollarElevation1 As GridColumnDoubleWithUnits

    'Toe Columns
    Private _ToeEastings1 As GridColumnDoubleWithUnits
    Private _ToeNorthings1 As GridColumnDoubleWithUnits
    Private _ToeElevation1 As GridColumnDoubleWithUnits
    Private _ActualToeEasting1 As GridColumnDoubleWithUnits
    Private _ActualToeNorthing1 As GridColumnDoubleWithUnits
    Private _ActualToeElevation1 As GridColumnDoubleWithUnits

    'Length Columns
    Private _ActualLength1 As GridColumnDoubleWithUnits
    Private _Length1 As GridColumnDoubleWithUnits

    'Rotation Columns
    Private _ToeAzimuths1 As GridColumnAngle
    ''' <summary>
    ''' Both rotation columns take their angle convention from AngluarConverter, and its setter
    ''' updates both when the value changes.
    ''' </summary>
    Private _ActualCollarAzimuths1 As GridColumnAngle

    ''' <summary>
    ''' This column is bound to ActualHole and created hidden; UpdateColumnVisibility never touches
    ''' it, so it stays hidden for every entry type.
    ''' </summary>
    Private _ActualHole As GridColumn

    'Comparison Columns
    Private _CompareCollar1 As GridColumnDoubleWithUnits
    ''' <summary>
    ''' These are the four read-only comparison columns; HighlightCell finds them by
    ''' DataPropertyName and colours each one against its own threshold.
    ''' </summary>
    Private _CompareToe1 As GridColumnDoubleWithUnits
    Private _CompareLength1 As GridColumnDoubleWithUnits
    Private _ActualTrajectoryRotation1 As GridColumnDoubleWithUnits

    'Highlight Colors
    Private _AlternateRowOddBoundBack1, _AlternateRowEvenBoundBack1, _AlternateRowOddDefaultBack1, _AlternateRowEvenDefaultBack1 As Style.Background

#Region "Member Variables"

    ''' <summary>
    ''' Backing field for Controller; it stays Nothing until the first read of Controller creates
    ''' it.
    ''' </summary>
    Private _viewModel As SurveyedHolesManualImportGridController
    ''' <summary>
    ''' Backing field for IsProjectMetric, which DisplayBaseUnits reads through the property.
    ''' </summary>
    Private _isProjectMetric As Boolean
    ''' <summary>
    ''' Backing field for AngluarConverter; the setter compares against it by reference before
    ''' pushing a new value into the rotation columns.
    ''' </summary>
    Private _AngluarConverter As UUBase.Common.Classes.AngularConverter

#End Region

#Region "Constants"

    ''' <summary>
    ''' These are the names passed to OnPropertyChanged. Each one equals the name of the property it
    ''' announces, including the AngluarConverter spelling, so name-based bindings on this control
    ''' receive the changes.
    ''' </summary>
    Public Const PI_IS_PROJECT_METRIC As String = "IsProjectMetric"
    Public Const PI_DISPLAY_BASE_UNITS As String = "DisplayBaseUnits"
    Public Const PI_ANGULAR_CONVERTER As String = "AngluarConverter"

#End Region

#Region "Events"

    Public Event PropertyChanged As ComponentModel.PropertyChangedEventHandler Implements ComponentModel.INotifyPropertyChanged.PropertyChanged
    Public Event SettingsButtonPressed(ByVal sender As Object)
    ''' <summary>
    ''' CellsChangeStarted and CellChangesEnded bracket every paste and delete, so a listener can
    ''' treat a multi-cell change as one batch.
    ''' </summary>
    Public Event CellsChangeStarted()
    Public Event CellChangesEnded()
    ''' <summary>
    ''' Raised from HandleRowSelected with the BindingEntry behind the active row.
    ''' SetSelectedHoleRow detaches that handler, so selecting a row from code does not raise this
    ''' event.
    ''' </summary>
    Public Event GridRowHoleSelected(e As BindingEntryEventArgs)

    ''' <summary>
    ''' This is public so outside code can raise a notification; inside this class it is called only
    ''' with the PI_ constants.
    ''' </summary>
    Public Sub OnPropertyChanged(str As String)
        RaiseEvent PropertyChanged(Me, New ComponentModel.PropertyChangedEventArgs(str))
    End Sub

#End Region

#Region "Event Handlers"

    ''' <summary>
    ''' The settings button only forwards the click with this control as sender; whatever follows is
    ''' up to the listener.
    ''' </summary>
    Private Sub HandleSettingsButtonPressed(ByVal sender As Object, e As EventArgs) Handles btn_grid_settings.Click
        RaiseEvent SettingsButtonPressed(Me)
    End Sub

    Private Sub HandleControllerPropertyChanged(sender As Object, e As ComponentModel.PropertyChangedEventArgs)
        Dim _property_name As String = e.PropertyName
        If _property_name = "" Then
            RebindGrid()
        ElseIf _property_name = "" Then
            UpdateColumnVisibility()
        ElseIf _property_name = "IsProjectChecked" OrElse _property_name = "IsMetricChecked" OrElse _property_name = "IsImperialChecked" Then
            ' A change to any of the three unit toggles is announced as an IsProjectMetric change,
            ' so listeners of this control, not only of the controller, learn that the unit state
            ' moved.
            OnPropertyChanged(PI_IS_PROJECT_METRIC)
        End If
    End Sub

    ''' <summary>
    ''' A threshold change alters which values count as errors, so the footer and the cell colours
    ''' are both recomputed, in the same order CheckErrors uses.
    ''' </summary>
    Private Sub HandleErrorThresholdUpdated(sender As Object, e As EventArgs)
        UpdateErrorFooter()
        HighlightErrors(AwesomeSupergrid1.PrimaryGrid)
    End Sub

#End Region

#Region "Methods"

    ''' <summary>The grid's look, handlers, context menu and columns are set up once, when the control is made.</summary>
    Public Sub New()
        InitializeComponent()
        ' Designer controls must exist before this call, because it configures AwesomeSupergrid1
        ' and attaches handlers to it. After it returns, every column field is set.
        InitializeGrid()
    End Sub

    ''' <summary>
    ''' Sets the grid-wide look and behaviour and builds the background styles HighlightCell uses.
    ''' It then attaches the selection, key, edit and mouse handlers, creates the cell context menu
    ''' and builds the columns.
    ''' </summary>
    Private Sub InitializeGrid()

        With AwesomeSupergrid1.PrimaryGrid
#If Not DEBUG Then
            ' Release builds hide the row header; debug builds keep it.
            .RowHeaderWidth = 0
#End If
            .InitialSelection = RelativeSelection.FirstCell
            ' Selection works per cell, so copy, paste and delete act on the selected cells, and
            ' SelectedRows collapses those cells back to their rows.
            .SelectionGranularity = SelectionGranularity.Cell
            .UseAlternateRowStyle = True
            .MinRowHeight = 26
            .DefaultRowHeight = 26
            .ColumnHeaderClickBehavior = ColumnHeaderClickBehavior.Select
            .ColumnGroupHeaderClickBehavior = ColumnHeaderClickBehavior.Select
        End With
        With AwesomeSupergrid1.PrimaryGrid.Header
            ' The header and footer start hidden. SetHeaderVisible shows the header, and
            ' UpdateErrorFooter shows the footer only when some row reaches a threshold. Markup is
            ' enabled so text set on them can carry DotNetBar markup.
            .Visible = False
            .EnableMarkup = True
            .RowHeight = 75
        End With
        With AwesomeSupergrid1.PrimaryGrid.DefaultVisualStyles.HeaderStyles.Default
            .Background.Color1 = Color.White
            .TextColor = Color.Black
            .Image = My.Resources.Resources.info_32x32
            .ImageAlignment = Style.Alignment.TopRight
            .ImagePadding.Left = 25
        End With
        With AwesomeSupergrid1.PrimaryGrid.Footer
            .Visible = False
            .EnableMarkup = True
            .RowHeight = 75
        End With
        With AwesomeSupergrid1.PrimaryGrid.DefaultVisualStyles.FooterStyles.Default
            .Background.Color1 = Color.White
            .Image = My.Resources.Resources.warning_32x32
            .ImageAlignment = Style.Alignment.TopRight
            .ImagePadding.Left = 25
        End With
        With AwesomeSupergrid1.PrimaryGrid.DefaultVisualStyles.CellStyles.Default
            .Alignment = Style.Alignment.MiddleCenter
        End With
        ' Planned (read-only) cells and cells with no deviation keep the grids' read-only and standard colours, by row parity.
        _AlternateRowEvenBoundBack1 = New Style.Background(CalteNor.StromaGrid.GetRowReadOnlyColor(0))
        _AlternateRowOddBoundBack1 = New Style.Background(CalteNor.StromaGrid.GetRowReadOnlyColor(1))
        ' HighlightCell falls back to these standard backgrounds, chosen by row parity, when a
        ' comparison value is below its 0.0001 tolerance.
        _AlternateRowEvenDefaultBack1 = New Style.Background(CalteNor.StromaGrid.GetRowStandardAlternatingColor(0))
        _AlternateRowOddDefaultBack1 = New Style.Background(CalteNor.StromaGrid.GetRowStandardAlternatingColor(1))
        ' This is attached with AddHandler rather than Handles so SetSelectedHoleRow can detach
        ' and reattach it around selection made from code.
        AddHandler AwesomeSupergrid1.SelectionChanged, AddressOf Me.HandleRowSelected
        AddHandler AwesomeSupergrid1.KeyDown, AddressOf KeyDown_CopyPaste_Handler
        ' While Ctrl alone is held, starting an edit is cancelled, so Ctrl+C, Ctrl+V and the other
        ' shortcuts are not typed into a cell editor; KeyDown_CopyPaste_Handler also exits
        ' whenever an editor is active.
        AddHandler AwesomeSupergrid1.BeginEdit, Sub(s As Object, eargs As GridEditEventArgs)
                                                     If Control.ModifierKeys = Keys.Control Then
                                                         eargs.Cancel = True
                                                     End If
                                                 End Sub
        ' Right-clicks over a cell open the cell context menu; left clicks only clear the main
        ' context bar.
        AddHandler AwesomeSupergrid1.MouseClick, AddressOf MouseClickHandler_Click

        AttachBasicCellContextMenu()

        InitializeColumns()

    End Sub

    ''' <summary>
    ''' Clears the grid's columns and builds them again, reassigning every column field to the new
    ''' objects. The group headers below refer to columns by display index, so they depend on the
    ''' Add order.
    ''' </summary>
    Private Sub InitializeColumns()


        With AwesomeSupergrid1.PrimaryGrid.Columns
            .Clear()

            _my_col_hole = New GridColumn(My.Resources.UI_Strings.str_Hole) With {.DataPropertyName = "Hole", .ReadOnly = True, .AutoSizeMode = ColumnAutoSizeMode.None}
            _my_col_ring = New GridColumn(My.Resources.UI_Strings.str_Ring) With {.DataPropertyName = "Ringset", .ReadOnly = True, .AutoSizeMode = ColumnAutoSizeMode.None}
            ' Every length column shares one setup: values convert between metres and US survey
            ' feet, metres is the metric default, US survey feet is the imperial default, and the
            ' column auto-sizes to its cells but is at least 80 wide.
            _CollarEastings1 = New GridColumnDoubleWithUnits(My.Resources.UI_Strings.String859) With {.DataPropertyName = "Collar_Rs1_Easting", .ReadOnly = True, .AutoSizeMode = ColumnAutoSizeMode.AllCellsExceptHeader, .MinimumWidth = 80, .UnitConverter = New LengthConverter(UUBase.Common.Math.Units.Length.Unit.Meter, UUBase.Common.Math.Units.Length.Unit.USSurveyFoot), .DefaultImperialUnit = UUBase.Common.Math.Units.Length.Unit.USSurveyFoot, .DefaultMetricUnit = UUBase.Common.Math.Units.Length.Unit.Meter}
            _CollarNorthings1 = New GridColumnDoubleWithUnits(My.Resources.UI_Strings.String860) With {.DataPropertyName = "Collar_Rs1_Northing", .ReadOnly = True, .AutoSizeMode = ColumnAutoSizeMode.AllCellsExceptHeader, .MinimumWidth = 80, .UnitConverter = New LengthConverter(UUBase.Common.Math.Units.Length.Unit.Meter, UUBase.Common.Math.Units.Length.Unit.USSurveyFoot), .DefaultImperialUnit = UUBase.Common.Math.Units.Length.Unit.USSurveyFoot, .DefaultMetricUnit = UUBase.Common.Math.Units.Length.Unit.Meter}
            _CollarElevation1 = New GridColumnDoubleWithUnits(My.Resources.UI_Strings.String861) With {.DataPropertyName = "Collar_Rs1_Elevation", .ReadOnly = True, .AutoSizeMode = ColumnAutoSizeMode.AllCellsExceptHeader, .MinimumWidth = 80, .UnitConverter = New LengthConverter(UUBase.Common.Math.Units.Length.Unit.Meter, UUBase.Common.Math.Units.Length.Unit.USSurveyFoot), .DefaultImperialUnit = UUBase.Common.Math.Units.Length.Unit.USSurveyFoot, .DefaultMetricUnit = UUBase.Common.Math.Units.Length.Unit.Meter}
            _ActualCollarEasting1 = New GridColumnDoubleWithUnits(My.Resources.UI_Strings.String859) With {.DataPropertyName = "CollarEasting", .ReadOnly = True, .AutoSizeMode = ColumnAutoSizeMode.AllCellsExceptHeader, .MinimumWidth = 80, .UnitConverter = New LengthConverter(UUBase.Common.Math.Units.Length.Unit.Meter, UUBase.Common.Math.Units.Length.Unit.USSurveyFoot), .DefaultImperialUnit = UUBase.Common.Math.Units.Length.Unit.USSurveyFoot, .DefaultMetricUnit = UUBase.Common.Math.Units.Length.Unit.Meter}
            _ActualCollarNorthing1 = New GridColumnDoubleWithUnits(My.Resources.UI_Strings.String860) With {.DataPropertyName = "CollarNorthing", .ReadOnly = True, .AutoSizeMode = ColumnAutoSizeMode.AllCellsExceptHeader, .MinimumWidth = 80, .UnitConverter = New LengthConverter(UUBase.Common.Math.Units.Length.Unit.Meter, UUBase.Common.Math.Units.Length.Unit.USSurveyFoot), .DefaultImperialUnit = UUBase.Common.Math.Units.Length.Unit.USSurveyFoot, .DefaultMetricUnit = UUBase.Common.Math.Units.Length.Unit.Meter}
            _ActualCollarElevation1 = New GridColumnDoubleWithUnits(My.Resources.UI_Strings.String861) With {.DataPropertyName = "CollarElevation", .ReadOnly = True, .AutoSizeMode = ColumnAutoSizeMode.AllCellsExceptHeader, .MinimumWidth = 80, .UnitConverter = New LengthConverter(UUBase.Common.Math.Units.Length.Unit.Meter, UUBase.Common.Math.Units.Length.Unit.USSurveyFoot), .DefaultImperialUnit = UUBase.Common.Math.Units.Length.Unit.USSurveyFoot, .DefaultMetricUnit = UUBase.Common.Math.Units.Length.Unit.Meter}
            _Length1 = New GridColumnDoubleWithUnits(My.Resources.UI_Strings.str_Length) With {.DataPropertyName = "Rs1_Length", .ReadOnly = True, .AutoSizeMode = ColumnAutoSizeMode.AllCellsExceptHeader, .MinimumWidth = 80, .UnitConverter = New LengthConverter(UUBase.Common.Math.Units.Length.Unit.Meter, UUBase.Common.Math.Units.Length.Unit.USSurveyFoot), .DefaultImperialUnit = UUBase.Common.Math.Units.Length.Unit.USSurveyFoot, .DefaultMetricUnit = UUBase.Common.Math.Units.Length.Unit.Meter}
            ' The rotation columns receive AngluarConverter as it stands at creation time; later
            ' changes reach them through that property's setter.
            _ToeAzimuths1 = New GridColumnAngle(My.Resources.UI_Strings.str_Rotation) With {.DataPropertyName = "Rs1_Rotation", .ReadOnly = True, .AutoSizeMode = ColumnAutoSizeMode.None, .AngleConvention = Me.AngluarConverter, .isDumpAngle = False}
            ' The toe coordinate columns in both sets are editable, so typed and pasted values
            ' reach the bound entry.
            _ToeEastings1 = New GridColumnDoubleWithUnits(My.Resources.UI_Strings.String859) With {.DataPropertyName = "Toe_Rs1_Easting", .ReadOnly = False, .AutoSizeMode = ColumnAutoSizeMode.AllCellsExceptHeader, .MinimumWidth = 80, .UnitConverter = New LengthConverter(UUBase.Common.Math.Units.Length.Unit.Meter, UUBase.Common.Math.Units.Length.Unit.USSurveyFoot), .DefaultImperialUnit = UUBase.Common.Math.Units.Length.Unit.USSurveyFoot, .DefaultMetricUnit = UUBase.Common.Math.Units.Length.Unit.Meter}
            _ToeNorthings1 = New GridColumnDoubleWithUnits(My.Resources.UI_Strings.String860) With {.DataPropertyName = "Toe_Rs1_Northing", .ReadOnly = False, .AutoSizeMode = ColumnAutoSizeMode.AllCellsExceptHeader, .MinimumWidth = 80, .UnitConverter = New LengthConverter(UUBase.Common.Math.Units.Length.Unit.Meter, UUBase.Common.Math.Units.Length.Unit.USSurveyFoot), .DefaultImperialUnit = UUBase.Common.Math.Units.Length.Unit.USSurveyFoot, .DefaultMetricUnit = UUBase.Common.Math.Units.Length.Unit.Meter}
            _ToeElevation1 = New GridColumnDoubleWithUnits(My.Resources.UI_Strings.String861) With {.DataPropertyName = "Toe_Rs1_Elevation", .ReadOnly = False, .AutoSizeMode = ColumnAutoSizeMode.AllCellsExceptHeader, .MinimumWidth = 80, .UnitConverter = New LengthConverter(UUBase.Common.Math.Units.Length.Unit.Meter, UUBase.Common.Math.Units.Length.Unit.USSurveyFoot), .DefaultImperialUnit = UUBase.Common.Math.Units.Length.Unit.USSurveyFoot, .DefaultMetricUnit = UUBase.Common.Math.Units.Length.Unit.Meter}
            _ActualToeEasting1 = New GridColumnDoubleWithUnits(My.Resources.UI_Strings.String859) With {.DataPropertyName = "ToeEasting", .ReadOnly = False, .AutoSizeMode = ColumnAutoSizeMode.AllCellsExceptHeader, .MinimumWidth = 80, .UnitConverter = New LengthConverter(UUBase.Common.Math.Units.Length.Unit.Meter, UUBase.Common.Math.Units.Length.Unit.USSurveyFoot), .DefaultImperialUnit = UUBase.Common.Math.Units.Length.Unit.USSurveyFoot, .DefaultMetricUnit = UUBase.Common.Math.Units.Length.Unit.Meter}
            _ActualToeNorthing1 = New GridColumnDoubleWithUnits(My.Resources.UI_Strings.String860) With {.DataPropertyName = "ToeNorthing", .ReadOnly = False, .AutoSizeMode = ColumnAutoSizeMode.AllCellsExceptHeader, .MinimumWidth = 80, .UnitConverter = New LengthConverter(UUBase.Common.Math.Units.Length.Unit.Meter, UUBase.Common.Math.Units.Length.Unit.USSurveyFoot), .DefaultImperialUnit = UUBase.Common.Math.Units.Length.Unit.USSurveyFoot, .DefaultMetricUnit = UUBase.Common.Math.Units.Length.Unit.Meter}
            _ActualToeElevation1 = New GridColumnDoubleWithUnits(My.Resources.UI_Strings.String861) With {.DataPropertyName = "ToeElevation", .ReadOnly = False, .AutoSizeMode = ColumnAutoSizeMode.AllCellsExceptHeader, .MinimumWidth = 80, .UnitConverter = New LengthConverter(UUBase.Common.Math.Units.Length.Unit.Meter, UUBase.Common.Math.Units.Length.Unit.USSurveyFoot), .DefaultImperialUnit = UUBase.Common.Math.Units.Length.Unit.USSurveyFoot, .DefaultMetricUnit = UUBase.Common.Math.Units.Length.Unit.Meter}
            ' The entered length and surveyed rotation columns are editable, while _Length1 and
            ' _ToeAzimuths1 are read-only.
            _ActualLength1 = New GridColumnDoubleWithUnits(My.Resources.UI_Strings.str_Length) With {.DataPropertyName = "Length", .ReadOnly = False, .AutoSizeMode = ColumnAutoSizeMode.AllCellsExceptHeader, .MinimumWidth = 80, .UnitConverter = New LengthConverter(UUBase.Common.Math.Units.Length.Unit.Meter, UUBase.Common.Math.Units.Length.Unit.USSurveyFoot), .DefaultImperialUnit = UUBase.Common.Math.Units.Length.Unit.USSurveyFoot, .DefaultMetricUnit = UUBase.Common.Math.Units.Length.Unit.Meter}
            _ActualCollarAzimuths1 = New GridColumnAngle(My.Resources.UI_Strings.str_Rotation) With {.DataPropertyName = "SurveyRotation", .ReadOnly = False, .AutoSizeMode = ColumnAutoSizeMode.None, .AngleConvention = Me.AngluarConverter, .isDumpAngle = False}
            _ActualHole = New GridColumn(My.Resources.UI_Strings.str_ActualHole) With {.DataPropertyName = "ActualHole", .Visible = False}
            _CompareCollar1 = New GridColumnDoubleWithUnits(My.Resources.UI_Strings.str_Collar) With {.DataPropertyName = "ActualCollarEasting", .ReadOnly = True, .AutoSizeMode = ColumnAutoSizeMode.AllCellsExceptHeader, .MinimumWidth = 80, .UnitConverter = New LengthConverter(UUBase.Common.Math.Units.Length.Unit.Meter, UUBase.Common.Math.Units.Length.Unit.USSurveyFoot), .DefaultImperialUnit = UUBase.Common.Math.Units.Length.Unit.USSurveyFoot, .DefaultMetricUnit = UUBase.Common.Math.Units.Length.Unit.Meter}
            _CompareToe1 = New GridColumnDoubleWithUnits(My.Resources.UI_Strings.str_Toe) With {.DataPropertyName = "ActualToeEasting", .ReadOnly = True, .AutoSizeMode = ColumnAutoSizeMode.AllCellsExceptHeader, .MinimumWidth = 80, .UnitConverter = New LengthConverter(UUBase.Common.Math.Units.Length.Unit.Meter, UUBase.Common.Math.Units.Length.Unit.USSurveyFoot), .DefaultImperialUnit = UUBase.Common.Math.Units.Length.Unit.USSurveyFoot, .DefaultMetricUnit = UUBase.Common.Math.Units.Length.Unit.Meter}
            _CompareLength1 = New GridColumnDoubleWithUnits(My.Resources.UI_Strings.str_Length1) With {.DataPropertyName = "ActualLength", .ReadOnly = True, .AutoSizeMode = ColumnAutoSizeMode.AllCellsExceptHeader, .MinimumWidth = 80, .UnitConverter = New LengthConverter(UUBase.Common.Math.Units.Length.Unit.Meter, UUBase.Common.Math.Units.Length.Unit.USSurveyFoot), .DefaultImperialUnit = UUBase.Common.Math.Units.Length.Unit.USSurveyFoot, .DefaultMetricUnit = UUBase.Common.Math.Units.Length.Unit.Meter}
            ' The trajectory rotation comparison uses _AngleConverter with degrees for both unit
            ' systems, so metric and imperial displays show the same unit.
            _ActualTrajectoryRotation1 = New GridColumnDoubleWithUnits(My.Resources.UI_Strings.str_Rotation1) With {.DataPropertyName = "ActualTrajectoryRotationMeasured", .ReadOnly = True, .AutoSizeMode = ColumnAutoSizeMode.None, .UnitConverter = _AngleConverter, .DefaultImperialUnit = UUBase.Common.Math.Units.AngleConvention.Unit.Degrees, .DefaultMetricUnit = UUBase.Common.Math.Units.AngleConvention.Unit.Degrees}

            ' Display indices follow this Add order: ring 0, hole 1, _CollarEastings1 group 2 to
            ' 4, _ActualCollar columns 5 to 7, _Length1 8, _ToeAzimuths1 9, _Toe columns 10 to 12,
            ' _ActualToe columns 13 to 15, _ActualLength1 16, _ActualCollarAzimuths1 17, hidden
            ' hole 18, and the comparison columns 19 to 22.
            .Add(_my_col_ring)
            .Add(_my_col_hole)
            .Add(_CollarEastings1)
            .Add(_CollarNorthings1)
            .Add(_CollarElevation1)
            .Add(_ActualCollarEasting1)
            .Add(_ActualCollarNorthing1)
            .Add(_ActualCollarElevation1)
            .Add(_Length1)
            .Add(_ToeAzimuths1)
            .Add(_ToeEastings1)
            .Add(_ToeNorthings1)
            .Add(_ToeElevation1)
            .Add(_ActualToeEasting1)
            .Add(_ActualToeNorthing1)
            .Add(_ActualToeElevation1)
            .Add(_ActualLength1)
            .Add(_ActualCollarAzimuths1)
            .Add(_ActualHole)
            .Add(_CompareCollar1)
            .Add(_CompareToe1)
            .Add(_CompareLength1)
            .Add(_ActualTrajectoryRotation1)
        End With

        ' Create the column groups.
        Dim _collar1_group = New ColumnGroupHeader With {.Name = "collar1", .HeaderText = My.Resources.UI_Strings.str_Plan, .StartDisplayIndex = 0, .EndDisplayIndex = 9}
        ' Group spans are given in display indices, so they must move whenever the Add order
        ' changes. The first top-level group spans 0 to 9 and nests two three-column subgroups, 2
        ' to 4 and 5 to 7.
        Dim _collar2_group = New ColumnGroupHeader With {.Name = "collar2", .HeaderText = My.Resources.UI_Strings.str_Collar2, .StartDisplayIndex = 2, .EndDisplayIndex = 4}
        Dim _toe2_group = New ColumnGroupHeader With {.Name = "collar2", .HeaderText = My.Resources.UI_Strings.str_Toe1, .StartDisplayIndex = 5, .EndDisplayIndex = 7}

        ' The second top-level group spans 10 to 17 and nests subgroups 10 to 12 and 13 to 15.
        ' Indices 16 and 17 sit under it without a subgroup, as 0, 1, 8 and 9 do under the first.
        Dim _actual_group = New ColumnGroupHeader With {.Name = "collar1", .HeaderText = My.Resources.UI_Strings.str_Actual, .StartDisplayIndex = 10, .EndDisplayIndex = 17}
        Dim _actual_collar_group = New ColumnGroupHeader With {.Name = "collar2", .HeaderText = My.Resources.UI_Strings.str_Collar2, .StartDisplayIndex = 10, .EndDisplayIndex = 12}
        Dim _actual_toe_group = New ColumnGroupHeader With {.Name = "collar2", .HeaderText = My.Resources.UI_Strings.str_Toe1, .StartDisplayIndex = 13, .EndDisplayIndex = 15}

        ' The comparison group covers 19 to 22, the four columns HighlightCell colours; index 18,
        ' the hidden hole column, belongs to no group.
        Dim _error_threshold_group = New ColumnGroupHeader With {.Name = "error_threshhold", .HeaderText = My.Resources.UI_Strings.str_Compare_Survey_to_Plan, .StartDisplayIndex = 19, .EndDisplayIndex = 22}
        ' Subgroups go into their parent's GroupHeaders, and only the top-level groups are added
        ' to ColumnHeader.GroupHeaders.
        _collar1_group.GroupHeaders.Add(_collar2_group)
        _collar1_group.GroupHeaders.Add(_toe2_group)

        AwesomeSupergrid1.PrimaryGrid.ColumnHeader.GroupHeaders.Add(_collar1_group)

        _actual_group.GroupHeaders.Add(_actual_collar_group)
        _actual_group.GroupHeaders.Add(_actual_toe_group)

        AwesomeSupergrid1.PrimaryGrid.ColumnHeader.GroupHeaders.Add(_actual_group)
        AwesomeSupergrid1.PrimaryGrid.ColumnHeader.GroupHeaders.Add(_error_threshold_group)

        ' This is called after all columns are added, so it runs over the complete column set.
        AwesomeSupergrid1.UpdateUnits()

    End Sub

    ''' <summary>
    ''' Each binding is cleared before it is added, so calling this again replaces the bindings;
    ''' adding a second WinForms binding for the same property would throw. Reading Controller here
    ''' creates the controller if it does not exist yet.
    ''' </summary>
    Private Sub InitializeDataBindings()
        'rebind menu from controller
        btn_units_metric.DataBindings.Clear()
        ' OnPropertyChanged update mode writes a check change back to the controller at once
        ' instead of waiting for validation.
        btn_units_metric.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Controller, "IsMetricChecked", True, DataSourceUpdateMode.OnPropertyChanged))
        btn_units_imperial.DataBindings.Clear()
        btn_units_imperial.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Controller, "IsImperialChecked", True, DataSourceUpdateMode.OnPropertyChanged))
        btn_units_project.DataBindings.Clear()
        btn_units_project.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Controller, "IsProjectChecked", True, DataSourceUpdateMode.OnPropertyChanged))
        btn_trailing_zeros.DataBindings.Clear()

        ' The trailing-zero button and the grid both bind to the same DisplaySettings property
        ' (DislpayTrailingZeros), so toggling the button reaches the grid through the binding.
        btn_trailing_zeros.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Controller.DisplaySettings, "DislpayTrailingZeros", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        AwesomeSupergrid1.DataBindings.Clear()
        ' Decimal digits, trailing zeros and the project-metric flag flow from DisplaySettings
        ' into the grid's own properties.
        AwesomeSupergrid1.DataBindings.Add(New System.Windows.Forms.Binding("DisplayedDigits", Controller.DisplaySettings, "NumDecimalDigits", True, DataSourceUpdateMode.OnPropertyChanged))
        AwesomeSupergrid1.DataBindings.Add(New System.Windows.Forms.Binding("DisplayTrailingZeros", Controller.DisplaySettings, "DislpayTrailingZeros", True, DataSourceUpdateMode.OnPropertyChanged))
        AwesomeSupergrid1.DataBindings.Add(New System.Windows.Forms.Binding("isProjectMetric", Controller.DisplaySettings, "isProjectMetric", True, DataSourceUpdateMode.OnPropertyChanged))
    End Sub

    ''' <summary>
    ''' The controller is created on first read, and its two event subscriptions are attached only
    ''' then, so each handler is attached once for the lifetime of this control.
    ''' </summary>
    Public ReadOnly Property Controller As SurveyedHolesManualImportGridController
        Get
            If _viewModel Is Nothing Then
                _viewModel = New SurveyedHolesManualImportGridController()
                AddHandler _viewModel.PropertyChanged, AddressOf HandleControllerPropertyChanged
                AddHandler _viewModel.ErrorThreshholdUpdated, AddressOf HandleErrorThresholdUpdated
            End If
            Return _viewModel
        End Get
    End Property

    ''' <summary>
    ''' Lets the owner refresh the footer and cell colours after changing values outside the paste
    ''' and delete paths.
    ''' </summary>
    Public Sub CheckErrors()
        UpdateErrorFooter()
        HighlightErrors(AwesomeSupergrid1.PrimaryGrid)
    End Sub

    ''' <summary>
    ''' Makes all sixteen switchable columns visible, then hides those the entry type does not use,
    ''' so the result never depends on the previous type. Hole, ring, the hidden hole column and the
    ''' four comparison columns are left alone. An entry type that matches no Case shows all
    ''' sixteen.
    ''' </summary>
    Private Sub UpdateColumnVisibility()
        _ActualCollarEasting1.Visible = True
        _ActualCollarNorthing1.Visible = True
        _ActualCollarElevation1.Visible = True
        _ActualToeEasting1.Visible = True
        _ActualToeNorthing1.Visible = True
        _ActualToeElevation1.Visible = True
        _CollarEastings1.Visible = True
        _CollarNorthings1.Visible = True
        _CollarElevation1.Visible = True
        _Length1.Visible = True
        _ToeEastings1.Visible = True
        _ToeNorthings1.Visible = True
        _ToeElevation1.Visible = True
        _ActualLength1.Visible = True
        _ToeAzimuths1.Visible = True
        _ActualCollarAzimuths1.Visible = True

        Select Case Controller.EntryType
            ' In Collar mode, the _Collar, _Toe and both length columns stay visible.
            Case SurveyedHoles_ManualImportForm2.EntryType.Collar
                _ActualCollarEasting1.Visible = False
                _ActualCollarNorthing1.Visible = False
                _ActualCollarElevation1.Visible = False
                _ActualToeEasting1.Visible = False
                _ActualToeNorthing1.Visible = False
                _ActualToeElevation1.Visible = False
                _ToeAzimuths1.Visible = False
                _ActualCollarAzimuths1.Visible = False
            ' In Length mode, fourteen columns are hidden, so only _Length1 and _ActualLength1
            ' remain of the sixteen.
            Case SurveyedHoles_ManualImportForm2.EntryType.Length
                _CollarEastings1.Visible = False
                _CollarNorthings1.Visible = False
                _CollarElevation1.Visible = False
                _ActualCollarEasting1.Visible = False
                _ActualCollarNorthing1.Visible = False
                _ActualCollarElevation1.Visible = False
                _ToeEastings1.Visible = False
                _ToeNorthings1.Visible = False
                _ToeElevation1.Visible = False
                _ActualToeEasting1.Visible = False
                _ActualToeNorthing1.Visible = False
                _ActualToeElevation1.Visible = False
                _ToeAzimuths1.Visible = False
                _ActualCollarAzimuths1.Visible = False
            ' In Toe mode, only the six _ActualCollar and _ActualToe coordinate columns remain.
            Case SurveyedHoles_ManualImportForm2.EntryType.Toe
                _CollarEastings1.Visible = False
                _CollarNorthings1.Visible = False
                _CollarElevation1.Visible = False
                _Length1.Visible = False
                _ToeEastings1.Visible = False
                _ToeNorthings1.Visible = False
                _ToeElevation1.Visible = False
                _ActualLength1.Visible = False
                _ToeAzimuths1.Visible = False
                _ActualCollarAzimuths1.Visible = False
            ' In CollarAndToe mode, all twelve coordinate columns remain, and the lengths and
            ' rotations are hidden.
            Case SurveyedHoles_ManualImportForm2.EntryType.CollarAndToe
                _Length1.Visible = False
                _ActualLength1.Visible = False
                _ToeAzimuths1.Visible = False
                _ActualCollarAzimuths1.Visible = False
            ' In CollarLengthAndRotation mode, only the six _Actual coordinate columns are hidden.
            Case SurveyedHoles_ManualImportForm2.EntryType.CollarLengthAndRotation
                _ActualCollarEasting1.Visible = False
                _ActualCollarNorthing1.Visible = False
                _ActualCollarElevation1.Visible = False
                _ActualToeEasting1.Visible = False
                _ActualToeNorthing1.Visible = False
                _ActualToeElevation1.Visible = False
        End Select
    End Sub

    ''' <summary>
    ''' Hides the footer, then shows it only if at least one row's delta reaches its threshold, and
    ''' meeting a threshold exactly counts. Example: with a collar threshold of 0.5, a DeltaCollar
    ''' of 0.5 shows the footer, while 0.49 does not unless another delta does. An empty row list
    ''' leaves the footer hidden.
    ''' </summary>
    Private Sub UpdateErrorFooter()
        AwesomeSupergrid1.PrimaryGrid.Footer.Visible = False
        Dim _has_errors As Boolean = False
        Dim _error_count As Integer = 0

        ' Each row's four deltas are compared with their own thresholds from
        ' ErrorThresholdSettings. The loop visits every row, but the outcome is a single yes/no
        ' flag.
        For Each _row As BindingEntry In Controller.Rows
            If _row.DeltaCollar >= Controller.DisplaySettings.ErrorThresholdSettings.CollarErrorThreshold Then
                _has_errors = True
            End If
            If _row.DeltaToe >= Controller.DisplaySettings.ErrorThresholdSettings.ToeErrorThreshold Then
                _has_errors = True
            End If
            If _row.DeltaLength >= Controller.DisplaySettings.ErrorThresholdSettings.LengthErrorThreshold Then
                _has_errors = True
            End If
            If _row.DeltaRotation >= Controller.DisplaySettings.ErrorThresholdSettings.RotationErrorThreshold Then
                _has_errors = True
            End If
        Next

        If Not (_has_errors Or _error_count > 0) Then
            Exit Sub
        End If

        AwesomeSupergrid1.PrimaryGrid.Footer.Visible = True

        ' The footer text comes from a resource format string filled with the ring-set label and
        ' the four thresholds. Lengths are formatted with _LengthConverter and rotation with
        ' _AngleConverter, and each call is passed DisplayBaseUnits.
        Dim _footer_text As String = My.Resources.UI_Strings.str_div_align_center_valign_middle_font8
        If _has_errors And _error_count <= 0 Then
            AwesomeSupergrid1.PrimaryGrid.Footer.Text = String.Format(_footer_text, My.Resources.UI_Strings.str_Ringset1,
                UUBase.Extensions.DoubleExtensions.FormatDecimal(Controller.DisplaySettings.ErrorThresholdSettings.CollarErrorThreshold, _LengthConverter, DisplayBaseUnits, True, " "c, True),
                UUBase.Extensions.DoubleExtensions.FormatDecimal(Controller.DisplaySettings.ErrorThresholdSettings.ToeErrorThreshold, _LengthConverter, DisplayBaseUnits, True, " "c, True),
                UUBase.Extensions.DoubleExtensions.FormatDecimal(Controller.DisplaySettings.ErrorThresholdSettings.LengthErrorThreshold, _LengthConverter, DisplayBaseUnits, True, " "c, True),
                UUBase.Extensions.DoubleExtensions.FormatDecimal(Controller.DisplaySettings.ErrorThresholdSettings.RotationErrorThreshold, _AngleConverter, DisplayBaseUnits, True, " "c, True))
        End If
        If Not _has_errors And _error_count > 0 Then
            AwesomeSupergrid1.PrimaryGrid.Footer.Text = String.Format(My.Resources.UI_Strings.str_div_align_center_valign_middle_font4, My.Resources.UI_Strings.str_Ringset1, _error_count)
        End If
        _footer_text = My.Resources.UI_Strings.str_div_align_center_valign_middle_font9
        If _has_errors And _error_count > 0 Then
            AwesomeSupergrid1.PrimaryGrid.Footer.Text = String.Format(_footer_text.ToString(), My.Resources.UI_Strings.str_Ringset1,
                UUBase.Extensions.DoubleExtensions.FormatDecimal(Controller.DisplaySettings.ErrorThresholdSettings.CollarErrorThreshold, _LengthConverter, DisplayBaseUnits, True, " "c, True),
                UUBase.Extensions.DoubleExtensions.FormatDecimal(Controller.DisplaySettings.ErrorThresholdSettings.ToeErrorThreshold, _LengthConverter, DisplayBaseUnits, True, " "c, True),
                UUBase.Extensions.DoubleExtensions.FormatDecimal(Controller.DisplaySettings.ErrorThresholdSettings.LengthErrorThreshold, _LengthConverter, DisplayBaseUnits, True, " "c, True),
                UUBase.Extensions.DoubleExtensions.FormatDecimal(Controller.DisplaySettings.ErrorThresholdSettings.RotationErrorThreshold, _AngleConverter, DisplayBaseUnits, True, " "c, True),
                _error_count)
        End If
    End Sub

    ''' <summary>
    ''' Sets one cell's background, and later steps overwrite earlier ones, so the order of the
    ''' blocks decides the final colour. A read-only cell first gets the read-only colour by row
    ''' parity, and a cell in a read-only row stops there. The four comparison columns are then
    ''' judged against the tolerance and their thresholds.
    ''' </summary>
    Private Sub HighlightCell(cell As GridCell)
        If cell.IsReadOnly Then
            cell.CellStyles.Default.Background = If(cell.RowIndex Mod 2 = 0, _AlternateRowEvenBoundBack1, _AlternateRowOddBoundBack1)
        End If
        If cell.GridRow.ReadOnly Then
            Exit Sub
        End If

        ' Values up to 0.0001 count as no deviation. Example with a collar threshold of 0.5:
        ' 0.00005 gets the standard alternating colour, 0.3 gets white, and both 0.5 and 0.8 get
        ' the error colour.
        Dim _tolerance As Double = 0.0001

        If cell.GridColumn.DataPropertyName = "ActualCollarEasting" OrElse cell.GridColumn.DataPropertyName = "ActualToeEasting" OrElse cell.GridColumn.DataPropertyName = "ActualLength" OrElse cell.GridColumn.DataPropertyName = "ActualTrajectoryRotationMeasured" Then
            ' CDbl of Nothing gives 0, so an empty comparison cell takes the standard colour; a
            ' NaN value fails this test and the checks below, so it keeps the read-only colour.
            If CDbl(cell.Value) < _tolerance Then
                cell.CellStyles.Default.Background = If(cell.RowIndex Mod 2 = 0, _AlternateRowEvenDefaultBack1, _AlternateRowOddDefaultBack1)
            End If
        End If

        If cell.GridColumn.DataPropertyName = "ActualTrajectoryRotationMeasured" Then
            Dim _rotation As Double = CDbl(cell.Value)
            ' Rotation and collar also require the value to be above 0.0001. A negative value
            ' therefore matches neither branch and keeps the standard colour set above.
            If Not Double.IsNaN(_rotation) AndAlso _rotation > _tolerance AndAlso _rotation > 0.0001 AndAlso _rotation < Controller.DisplaySettings.ErrorThresholdSettings.RotationErrorThreshold Then
                cell.CellStyles.Default.Background = New Style.Background(Color.White)
            ElseIf Not Double.IsNaN(_rotation) AndAlso _rotation >= Controller.DisplaySettings.ErrorThresholdSettings.RotationErrorThreshold Then
                cell.CellStyles.Default.Background = New Style.Background(CalteNor.StromaGrid.GetRowErrorColor(cell.RowIndex, True))
            End If
        End If

        If cell.GridColumn.DataPropertyName = "ActualCollarEasting" Then
            Dim _collar As Double = CDbl(cell.Value)
            If Not Double.IsNaN(_collar) AndAlso Math.Abs(_collar) > _tolerance AndAlso _collar > 0.0001 AndAlso _collar < Controller.DisplaySettings.ErrorThresholdSettings.CollarErrorThreshold Then
                cell.CellStyles.Default.Background = New Style.Background(Color.White)
            ElseIf Not Double.IsNaN(_collar) AndAlso _collar >= Controller.DisplaySettings.ErrorThresholdSettings.CollarErrorThreshold Then
                cell.CellStyles.Default.Background = New Style.Background(CalteNor.StromaGrid.GetRowErrorColor(cell.RowIndex, True))
            End If
        End If

        If cell.GridColumn.DataPropertyName = "ActualToeEasting" Then
            Dim _toe As Double = CDbl(cell.Value)
            ' The toe and length checks use only Math.Abs for the lower bound. A negative toe or
            ' length below its threshold therefore turns white, for example -0.3 against a
            ' threshold of 0.5.
            If Not Double.IsNaN(_toe) AndAlso Math.Abs(_toe) > _tolerance AndAlso _toe < Controller.DisplaySettings.ErrorThresholdSettings.ToeErrorThreshold Then
                cell.CellStyles.Default.Background = New Style.Background(Color.White)
            ElseIf Not Double.IsNaN(_toe) AndAlso _toe >= Controller.DisplaySettings.ErrorThresholdSettings.ToeErrorThreshold Then
                cell.CellStyles.Default.Background = New Style.Background(CalteNor.StromaGrid.GetRowErrorColor(cell.RowIndex, True))
            End If
        End If

        If cell.GridColumn.DataPropertyName = "ActualLength" Then
            Dim _length As Double = CDbl(cell.Value)
            If Not Double.IsNaN(_length) AndAlso Math.Abs(_length) > _tolerance AndAlso _length < Controller.DisplaySettings.ErrorThresholdSettings.LengthErrorThreshold Then
                cell.CellStyles.Default.Background = New Style.Background(Color.White)
            ElseIf Not Double.IsNaN(_length) AndAlso _length >= Controller.DisplaySettings.ErrorThresholdSettings.LengthErrorThreshold Then
                cell.CellStyles.Default.Background = New Style.Background(CalteNor.StromaGrid.GetRowErrorColor(cell.RowIndex, True))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Visits every cell of every row, so the cost grows with rows times columns. It runs after
    ''' each paste, delete, threshold change and completed binding.
    ''' </summary>
    Private Sub HighlightErrors(grid As GridPanel)
        For Each _row As GridRow In grid.Rows
            For Each _cell As GridCell In _row.Cells
                HighlightCell(_cell)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Pastes tab-separated clipboard text into the selected cells inside the change-bracket
    ''' events. The footer and colours are then refreshed, because pasted values can change the
    ''' deltas.
    ''' </summary>
    Private Sub PasteIntoSelection()
        RaiseEvent CellsChangeStarted()
        PasteItemsIntoSelectedCells(AwesomeSupergrid1.PrimaryGrid, False, False, ControlChars.Tab)
        RaiseEvent CellChangesEnded()
        UpdateErrorFooter()
        HighlightErrors(AwesomeSupergrid1.PrimaryGrid)
    End Sub

    ''' <summary>
    ''' InvalidateLayout marks the grid for a new layout after the cells are cleared and before
    ''' CellChangesEnded is raised. The footer and colours are then refreshed as after a paste.
    ''' </summary>
    Private Sub DeleteSelection()
        RaiseEvent CellsChangeStarted()
        DeleteSelectedItems(AwesomeSupergrid1.PrimaryGrid, False)
        AwesomeSupergrid1.PrimaryGrid.InvalidateLayout()
        RaiseEvent CellChangesEnded()
        UpdateErrorFooter()
        HighlightErrors(AwesomeSupergrid1.PrimaryGrid)
    End Sub

    ''' <summary>
    ''' Only the footer is updated here; recolouring is left to the DataBindingComplete handler.
    ''' </summary>
    Public Sub RebindGrid()
        AwesomeSupergrid1.PrimaryGrid.DataSource = Controller.Rows
        UpdateErrorFooter()
    End Sub

    ''' <summary>
    ''' Selects every cell of each row whose Hole equals hole_to_select by Object.Equals, and
    ''' deselects the cells of every other bound row. If several rows match, the last one becomes
    ''' the active row. If none match, every bound row ends up deselected. A Nothing argument
    ''' matches rows whose Hole is Nothing.
    ''' </summary>
    Public Sub SetSelectedHoleRow(hole_to_select As UUBase.Common.Core.Hole)
        ' HandleRowSelected is detached for the loop, so this selection from code does not raise
        ' GridRowHoleSelected back to the caller.
        RemoveHandler AwesomeSupergrid1.SelectionChanged, AddressOf Me.HandleRowSelected

        For Each _container_element As GridElement In AwesomeSupergrid1.PrimaryGrid.Rows
            ' Rows that are not GridRow, or are not bound to a BindingEntry, are skipped and keep
            ' their selection state.
            Dim _row_grid As GridRow = TryCast(_container_element, GridRow)
            If _row_grid IsNot Nothing Then
                Dim _my_BindingEntry As BindingEntry = TryCast(_row_grid.DataItem, BindingEntry)
                If _my_BindingEntry IsNot Nothing Then

                    Dim row_hole = _my_BindingEntry.Hole
                    Dim is_row_selected = Object.Equals(hole_to_select, row_hole)

                    For Each _cell In _row_grid.Cells
                        _cell.IsSelected = is_row_selected
                    Next

                    If is_row_selected Then
                        AwesomeSupergrid1.PrimaryGrid.SetActiveRow(_row_grid)
                    End If
                End If
            End If
        Next
        AddHandler AwesomeSupergrid1.SelectionChanged, AddressOf Me.HandleRowSelected

    End Sub

    ''' <summary>
    ''' Only hands the list to Controller; the grid's DataSource is assigned in RebindGrid.
    ''' </summary>
    Public Sub SetRows(ByRef rows As ComponentModel.BindingList(Of BindingEntry))
        Controller.Rows = rows
    End Sub

    ''' <summary>
    ''' Only stores the type on Controller; UpdateColumnVisibility is what reads it to show and hide
    ''' columns.
    ''' </summary>
    Public Sub SetEntryType(entry_type As SurveyedHoles_ManualImportForm2.EntryType)
        Controller.EntryType = entry_type
    End Sub

    Public Sub SetHeaderVisible(visible As Boolean)
        AwesomeSupergrid1.PrimaryGrid.Header.Visible = visible
    End Sub

    ''' <summary>
    ''' A footer shown here is hidden again the next time UpdateErrorFooter runs and finds no row at
    ''' a threshold.
    ''' </summary>
    Public Sub SetFooterVisible(visible As Boolean)
        AwesomeSupergrid1.PrimaryGrid.Footer.Visible = visible
    End Sub

    ''' <summary>
    ''' Clicking the bar gives it keyboard focus.
    ''' </summary>
    Private Sub HandleInitialFocus() Handles Bar1.Click
        Bar1.Focus()
    End Sub

    ''' <summary>
    ''' Does nothing while a cell editor is open, so the editor's own keys keep working, or when
    ''' nothing in the grid is active. ModifierKeys must equal Control exactly, so Ctrl+Shift+C is
    ''' not treated as copy.
    ''' </summary>
    Public Sub KeyDown_CopyPaste_Handler(sender As Object, e As KeyEventArgs)
        If AwesomeSupergrid1.ActiveEditor IsNot Nothing Then
            Exit Sub
        End If

        Dim _active_cell As GridCell = TryCast(AwesomeSupergrid1.ActiveElement, GridCell)
        Dim _active_row As GridRow = TryCast(AwesomeSupergrid1.ActiveElement, GridRow)
        If _active_cell Is Nothing And _active_row Is Nothing Then
            Exit Sub
        End If

        If Control.ModifierKeys = Keys.Control AndAlso e.KeyValue = Keys.C Then
            CopyCellsToClipboard(Me.AwesomeSupergrid1.PrimaryGrid, ControlChars.Tab)
            e.Handled = True
        ElseIf Control.ModifierKeys = Keys.Control AndAlso e.KeyValue = Keys.V Then
            PasteIntoSelection()
            e.Handled = True
        ElseIf Control.ModifierKeys = Keys.Control AndAlso e.KeyValue = Keys.X Then
            ' Cut is copy followed by delete, so the clipboard holds the cells before they are
            ' cleared.
            CopyCellsToClipboard(Me.AwesomeSupergrid1.PrimaryGrid, ControlChars.Tab)
            DeleteSelection()
            e.Handled = True
        ElseIf Control.ModifierKeys = Keys.Control AndAlso e.KeyValue = Keys.D Then
            ' Ctrl+D passes the active cell to CopyValueFromCellAbove.
            CopyValueFromCellAbove(_active_cell, False)
            e.Handled = True
        ElseIf Control.ModifierKeys = Keys.Control AndAlso e.KeyValue = Keys.A Then
            Me.AwesomeSupergrid1.PrimaryGrid.SelectAll()
            e.Handled = True
        ElseIf Control.ModifierKeys = Keys.None AndAlso (e.KeyValue = Keys.Delete OrElse e.KeyValue = Keys.Back) Then
            DeleteSelection()
            e.Handled = True
        End If

        ' Every other Ctrl combination is marked handled as well, so the grid does not act on it.
        If Control.ModifierKeys = Keys.Control Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The CSV copy uses ';' as the separator, while the Excel copy, which the plain button click
    ''' also triggers, uses tab.
    ''' </summary>
    Private Sub Handle_CopyCSVToClipboard(ByVal sender As Object, e As EventArgs) Handles btn_copy.CopyCSVClick
        Dim _pasteableText = CopyCellsToString(Me.AwesomeSupergrid1.PrimaryGrid, True, ";"c)
        My.Computer.Clipboard.SetText(_pasteableText)
    End Sub

    Private Sub Handle_CopyExcelToClipboard(ByVal sender As Object, e As EventArgs) Handles btn_copy.CopyExcelClick, btn_copy.Click
        Dim _pasteableText = CopyCellsToString(Me.AwesomeSupergrid1.PrimaryGrid, True, ControlChars.Tab)
        My.Computer.Clipboard.SetText(_pasteableText)
    End Sub

    ''' <summary>
    ''' The controller changes the stored digit count first, then ChangeNumberOfDecimals applies the
    ''' new count to this control.
    ''' </summary>
    Private Sub HandleBtnDecreaseDigitsClick(ByVal sender As Object, e As EventArgs) Handles btn_decrease_digits.Click
        Controller.DecreaseDecimalDigits()
        ControlExtensions.ChangeNumberOfDecimals(Me, Controller.DisplaySettings.NumDecimalDigits)
    End Sub

    Private Sub HandleBtnIncreaseDigitsClick(ByVal sender As Object, e As EventArgs) Handles btn_increase_digits.Click
        Controller.IncreaseDecimalDigits()
        ControlExtensions.ChangeNumberOfDecimals(Me, Controller.DisplaySettings.NumDecimalDigits)
    End Sub

    ''' <summary>
    ''' Clicking the button that is already checked changes nothing; otherwise the Units setting in
    ''' DisplaySettings is switched.
    ''' </summary>
    Private Sub HandleBtnIsMetricClick(ByVal sender As Object, e As EventArgs) Handles btn_units_metric.Click
        If btn_units_metric.Checked Then
            Return
        End If
        Controller.DisplaySettings.Units = CalteNor.AwesomeGridEnumerations.GridUnits.Metric
    End Sub

    Private Sub HandleBtnIsImperialClick(ByVal sender As Object, e As EventArgs) Handles btn_units_imperial.Click
        If btn_units_imperial.Checked Then
            Return
        End If
        Controller.DisplaySettings.Units = CalteNor.AwesomeGridEnumerations.GridUnits.Imperial
    End Sub

    Private Sub HandleBtnIsProjectClick(ByVal sender As Object, e As EventArgs) Handles btn_units_project.Click
        If btn_units_project.Checked Then
            Return
        End If
        Controller.DisplaySettings.Units = CalteNor.AwesomeGridEnumerations.GridUnits.Project
    End Sub


    ''' <summary>
    ''' Binding builds the rows anew, so the colours are applied again once binding has finished.
    ''' </summary>
    Private Sub HandleGridDataBindingComplete(sender As Object, e As GridDataBindingCompleteEventArgs) Handles AwesomeSupergrid1.DataBindingComplete
        HighlightErrors(AwesomeSupergrid1.PrimaryGrid)
    End Sub

    ''' <summary>
    ''' Ignores events with no panel or no active row. The active row's DataItem must be a
    ''' BindingEntry, because DirectCast throws otherwise.
    ''' </summary>
    Private Sub HandleRowSelected(sender As Object, e As GridEventArgs)
        If e Is Nothing Then
            Exit Sub
        End If
        Dim _grid_panel As GridPanel = e.GridPanel
        If _grid_panel Is Nothing OrElse _grid_panel.ActiveRow Is Nothing Then
            Exit Sub
        End If
        Dim _selected_entry As BindingEntry = DirectCast(DirectCast(_grid_panel.ActiveRow, GridRow).DataItem, BindingEntry)
        RaiseEvent GridRowHoleSelected(New BindingEntryEventArgs(_selected_entry))
    End Sub


#End Region

Partial Public Class BindingEntryEventArgs
    Inherits EventArgs

    ''' <summary>
    ''' Carries the BindingEntry behind the active row to GridRowHoleSelected listeners.
    ''' </summary>
    Private _SelectedRow As BindingEntry

    Public Sub New(selectedRow As BindingEntry)
        _SelectedRow = selectedRow
    End Sub
    Public Property SelectedRow As BindingEntry
        Get
            Return _SelectedRow
        End Get
        Set(value As BindingEntry)
            _SelectedRow = value
        End Set
    End Property
End Class

    ''' <summary>
    ''' Returns one entry per row that has any selected cell, in the order in which each row's first
    ''' selected cell is met. Contains uses the entries' equality, so two rows bound to equal
    ''' entries yield one item. DirectCast throws if a selected cell's row is not bound to a
    ''' BindingEntry.
    ''' </summary>
    Public ReadOnly Property SelectedRows As List(Of BindingEntry)
        Get
            Dim _return_values As New List(Of BindingEntry)
            For Each _selected_cell As GridCell In AwesomeSupergrid1.PrimaryGrid.SelectedCells
                Dim _row_bound_data As BindingEntry = DirectCast(_selected_cell.GridRow.DataItem, BindingEntry)
                If _return_values.Contains(_row_bound_data) Then
                    Continue For
                End If
                _return_values.Add(_row_bound_data)
            Next
            Return _return_values
        End Get
    End Property

    ''' <summary>
    ''' Stores the flag and pushes it to the grid and to DisplaySettings, then announces
    ''' DisplayBaseUnits before IsProjectMetric, because the former is derived from it. Both
    ''' notifications are raised even when the value is unchanged.
    ''' </summary>
    Public Property IsProjectMetric As Boolean
        Get
            Return _isProjectMetric
        End Get
        Set(value As Boolean)
            _isProjectMetric = value
            Me.AwesomeSupergrid1.isProjectMetric = value
            Me.Controller.DisplaySettings.IsProjectMetric = value
            OnPropertyChanged(PI_DISPLAY_BASE_UNITS)
            OnPropertyChanged(PI_IS_PROJECT_METRIC)
        End Set
    End Property

    ''' <summary>
    ''' Example: Units Metric gives True; Units Project gives True only when IsProjectMetric is
    ''' True; Units Imperial, or Project with IsProjectMetric False, gives False.
    ''' </summary>
    Public ReadOnly Property DisplayBaseUnits As Boolean
        Get
            If Me.IsProjectMetric AndAlso Me.Controller.DisplaySettings.Units = CalteNor.AwesomeGridEnumerations.GridUnits.Project Then
                Return True
            ElseIf Me.Controller.DisplaySettings.Units = CalteNor.AwesomeGridEnumerations.GridUnits.Metric Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' Setting the same instance returns early and raises nothing. Otherwise the rotation columns
    ''' get the new convention, provided they have already been created.
    ''' </summary>
    Public Property AngluarConverter As UUBase.Common.Classes.AngularConverter
        Get
            Return _AngluarConverter
        End Get
        Set(value As UUBase.Common.Classes.AngularConverter)
            If value Is _AngluarConverter Then
                Return
            End If
            _AngluarConverter = value
            If _ToeAzimuths1 IsNot Nothing Then _ToeAzimuths1.AngleConvention = value
            If _ActualCollarAzimuths1 IsNot Nothing Then _ActualCollarAzimuths1.AngleConvention = value

            OnPropertyChanged(PI_ANGULAR_CONVERTER)
        End Set
    End Property

    ''' <summary>
    ''' Holds the menu last popped up; it is reassigned on each right-click over a cell.
    ''' </summary>
    Private WithEvents GridContextMenu As BasicGridContextMenu

    ''' <summary>
    ''' Runs on every click and clears the main context bar's items first. A left click therefore
    ''' empties the bar, and only a right click over a cell puts CellContextMenu back and pops it
    ''' up.
    ''' </summary>
    Public Sub MouseClickHandler_Click(sender As Object, e As MouseEventArgs)
        Dim MyGridPanel As GridPanel = Me.AwesomeSupergrid1.PrimaryGrid
        'Clears the default BTN Items of the DotNetBar
        CType(Me.MainContextMenuBar.Items, Collections.CollectionBase).Clear()
        'Sets the varible of "GridContextMenu" menu to whichever cell context bar that is selected.

        If (e.Button And Windows.Forms.MouseButtons.Right) = Windows.Forms.MouseButtons.Right And TypeOf (Me.AwesomeSupergrid1.GetElementAt(e.Location)) Is GridCell Then
            If Not (Me.CellContextMenu Is Nothing) Then
                Me.GridContextMenu = Me.CellContextMenu
                If Not IsNothing(GridContextMenu) Then
                    Me.MainContextMenuBar.Items.AddRange({GridContextMenu})
                    ' MousePosition is in screen coordinates, unlike e.Location, which is relative
                    ' to the grid.
                    GridContextMenu.Popup(MousePosition, MyGridPanel)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Creates a new menu on each call and wires its Clear, Copy, Paste and Cut events to the same
    ''' paths the keyboard shortcuts use. A menu assigned to CellContextMenu from outside gets none
    ''' of these handlers.
    ''' </summary>
    Public Sub AttachBasicCellContextMenu()
        Dim _cell_context_menu As New BasicCellContextMenu()
        Me.CellContextMenu = _cell_context_menu
        AddHandler _cell_context_menu.ClearPressed, AddressOf Me.HandleGridContextMenu_ClearPressed
        AddHandler _cell_context_menu.CopyPressed, AddressOf Me.HandleGridContextMenu_CopyPressed
        AddHandler _cell_context_menu.PastePressed, AddressOf Me.HandleGridContextMenu_PastePressed
        AddHandler _cell_context_menu.CutPressed, AddressOf Me.HandleGridContextMenu_CutPressed
    End Sub

    ''' <summary>
    ''' Copy uses tab separators, matching Ctrl+C.
    ''' </summary>
    Private Sub HandleGridContextMenu_CopyPressed(sender As Object, e As EventArgs)
        CalteNor.DotNetBarExtensions.CopyCellsToClipboard(AwesomeSupergrid1.PrimaryGrid, ControlChars.Tab)
    End Sub

    Private Sub HandleGridContextMenu_PastePressed(sender As Object, e As EventArgs)
        PasteIntoSelection()
    End Sub

    Private Sub HandleGridContextMenu_ClearPressed(sender As Object, e As EventArgs)
        DeleteSelection()
    End Sub

    ''' <summary>
    ''' Like Ctrl+X, this copies first and then deletes, so the clipboard keeps the cleared values.
    ''' </summary>
    Private Sub HandleGridContextMenu_CutPressed(sender As Object, e As EventArgs)
        CopyCellsToClipboard(Me.AwesomeSupergrid1.PrimaryGrid, ControlChars.Tab)
        DeleteSelection()
    End Sub

End Class
