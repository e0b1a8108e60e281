' Shows the rings of the active stope as rows of a SuperGrid and keeps the grid, its toolbar and
' its context menu in step with a StopeLayoutGrid_Controller. The constructor builds the columns
' first, then the context menu from those columns, then the data bindings. The bindings read
' Controller, which creates the controller and subscribes to its interaction events. Display
' options (unit system, decimal digits, trailing zeros, and per-column units and visibility) flow
' from Controller.DisplaySettings through Windows Forms bindings onto the grid and onto this
' control's own properties. Row selection and the interaction object's active ring are mirrored
' both ways, with a flag that stops the mirror from echoing, and menu commands gather the selected
' rings and hand them to the controller.
Imports System.ComponentModel
Imports CalteNor
Imports UUBase.Common.Classes
Imports UUBase.Common.Math
Imports DevComponents.DotNetBar.SuperGrid
Imports DevComponents.DotNetBar.SuperGrid.Style
Imports calmeZo.Aegis.Ali.Blast
Imports calmeZo.Extensions.System

''' <summary>
''' Raises PropertyChanged from its column unit, visibility and order setters, so bindings and other
''' listeners see those changes.
''' </summary>
Public Class StopeLayoutGrid
    Implements INotifyPropertyChanged

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' The setters call this only when a value actually changes; str must be the property's own
    ''' name, as held in the PI_ constants, for a binding to match it.
    ''' </summary>
    Public Sub OnPropertyChanged(ByVal str As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(str))
    End Sub

    ''' <summary>
    ''' Given by the owner; it is handed to the controller and the settings dialog, and its
    ''' ActiveProject is bound to the grid.
    ''' </summary>
    Private _settings As GlobalSettings
    ''' <summary>
    ''' Created lazily by the Controller property; read through that property, not this field, so
    ''' that the event handlers are attached.
    ''' </summary>
    Private _Controller As StopeLayoutGrid_Controller

    ''' <summary>
    ''' Kept so the Behavior and Properties regions can read and write column state and so
    ''' InitializeMenu can hand the columns to the context menu.
    ''' </summary>
    Private _col_order As GridColumn
    Private _col_start As GridColumn
    Private _col_az As GridColumnAngle
    Private _col_dump As GridColumnAngle
    Private _col_prev_burden As GridColumnDoubleWithUnits
    Private _col_next_burden As GridColumnDoubleWithUnits
    Private _col_start_dist As GridColumnDoubleWithUnits
    Private _col_end_dist As GridColumnDoubleWithUnits

    ''' <summary>
    ''' Built once in InitializeMenu; every right click on a cell reuses it and puts it back on the
    ''' menu bar.
    ''' </summary>
    Private _contextmenu As StopeLayoutGrid_ContextMenu

    Private _parent As IParentForm

    ''' <summary>The ring table of the main window (its owner form is the parent of the windows it opens).</summary>
    Public Sub New(globalSettings As GlobalSettings, parent As IParentForm)
        InitializeComponent()
        _settings = globalSettings
        _parent = parent
        InitializeSuperGrid()
        InitializeMenu()
        BindProperties()
    End Sub

    ''' <summary>
    ''' Each PI_ string equals the name of a public property of this control; BindProperties binds
    ''' by these names and the setters raise them, so renaming a property means changing its
    ''' constant too.
    ''' </summary>
    Public Const PI_COLUMN_BURDEN_NEXT_UNIT As String = "ColumnBurdenNextUnits"
    Public Const PI_COLUMN_BURDEN_PREVIOUS_UNIT As String = "ColumnBurdenPreviousUnits"
    Public Const PI_COLUMN_DIST_START_UNIT As String = "ColumnDistStartUnits"
    Public Const PI_COLUMN_DIST_END_UNIT As String = "ColumnDistEndUnits"
    ''' <summary>
    ''' Spelled to match the OrderyByAscending property, so the notification names that property.
    ''' </summary>
    Private Const OrderByAscending_ As String = "OrderyByAscending"

    ''' <summary>
    ''' Stored value of AllowEdit; InitializeMenu reads it when the menu is built.
    ''' </summary>
    Private _allow_edit As Boolean

    Public Const PI_ALLOW_EDIT As String = "AllowEdit"
    Public Const PI_COLUMN_BURDEN_NEXT_VISIBLE As String = "ColumnBurdenNextVisible"
    Public Const PI_COLUMN_BURDEN_PREVIOUS_VISIBLE As String = "ColumnBurdenPreviousVisible"
    Public Const PI_COLUMN_DIST_START_VISIBLE As String = "ColumnDistStartVisible"
    Public Const PI_COLUMN_DIST_END_VISIBLE As String = "ColumnDistEndVisible"


    ''' <summary>
    ''' Builds the eight columns and the grid options once; it must run before InitializeMenu and
    ''' BindProperties, which both reach the column fields.
    ''' </summary>
    Private Sub InitializeSuperGrid()

        ' No row is selected or active after loading; SyncGridSelectionWithRingEntity sets the
        ' selection from the active ring instead.
        SuperGridControl1.PrimaryGrid.InitialSelection = RelativeSelection.None
        SuperGridControl1.PrimaryGrid.InitialActiveRow = RelativeRow.None
        ' Only the columns added below are shown; properties of the binding row that have no
        ' column stay out of the grid.
        SuperGridControl1.PrimaryGrid.AutoGenerateColumns = False
        SuperGridControl1.PrimaryGrid.DefaultVisualStyles.CellStyles.ReadOnly.TextColor = Color.Gray
        SuperGridControl1.PrimaryGrid.ColumnDragBehavior = ColumnDragBehavior.None
        SuperGridControl1.PrimaryGrid.DefaultVisualStyles.CellStyles.Default.Padding = New Style.Padding(2, 0, 2, 0)
        SuperGridControl1.PrimaryGrid.EnterKeySelectsNextRow = False
        SuperGridControl1.PrimaryGrid.ActiveRowIndicatorStyle = ActiveRowIndicatorStyle.BlackTriangleMark
        ' Header clicks select instead of sorting, so the order set through the hidden order
        ' column is the only sort.
        SuperGridControl1.PrimaryGrid.ColumnHeaderClickBehavior = ColumnHeaderClickBehavior.Select
        SuperGridControl1.PrimaryGrid.ColumnGroupHeaderClickBehavior = ColumnHeaderClickBehavior.Select

        ' A checkbox editor is used for this column, bound to the row name.
        _col_start = New GridColumn(My.Resources.UI_Strings.str_Name1) With {.DataPropertyName = StopeLayoutGrid_BindingRow.PI_NAME, .EditorType = GetType(GridCheckBoxXEditControl), .AutoSizeMode = ColumnAutoSizeMode.ColumnHeader}

        ' The four length columns share one setup: a LengthConverter built with 1, inches or
        ' metres as the imperial and metric defaults, and trailing zeros on. Only the header text
        ' and the bound property differ.
        _col_prev_burden = New GridColumnDoubleWithUnits(My.Resources.UI_Strings.str_Prev) With {.UnitConverter = New UUBase.Common.Math.Units.LengthConverter(1), .DisplayTrailingZeros = True, .DefaultImperialUnit = UUBase.Common.Math.Units.LengthConverter.EnumImperialUnit.inch, .DefaultMetricUnit = UUBase.Common.Math.Units.LengthConverter.EnumMetricUnit.m, .DataPropertyName = StopeLayoutGrid_BindingRow.PI_BURDEN_PREVIOUS, .AutoSizeMode = ColumnAutoSizeMode.AllCells, .FillWeight = 100}

        _col_next_burden = New GridColumnDoubleWithUnits(My.Resources.UI_Strings.str_Next) With {.UnitConverter = New UUBase.Common.Math.Units.LengthConverter(1), .DisplayTrailingZeros = True, .DefaultImperialUnit = UUBase.Common.Math.Units.LengthConverter.EnumImperialUnit.inch, .DefaultMetricUnit = UUBase.Common.Math.Units.LengthConverter.EnumMetricUnit.m, .DataPropertyName = StopeLayoutGrid_BindingRow.PI_BURDEN_NEXT, .AutoSizeMode = ColumnAutoSizeMode.AllCells, .FillWeight = 100}

        _col_start_dist = New GridColumnDoubleWithUnits(My.Resources.UI_Strings.str_Start3) With {.UnitConverter = New UUBase.Common.Math.Units.LengthConverter(1), .DisplayTrailingZeros = True, .DefaultImperialUnit = UUBase.Common.Math.Units.LengthConverter.EnumImperialUnit.inch, .DefaultMetricUnit = UUBase.Common.Math.Units.LengthConverter.EnumMetricUnit.m, .DataPropertyName = StopeLayoutGrid_BindingRow.PI_DISTANCE_START_REFERENCE_LINE, .AutoSizeMode = ColumnAutoSizeMode.AllCells, .FillWeight = 100}

        _col_end_dist = New GridColumnDoubleWithUnits(My.Resources.UI_Strings.str_End) With {.UnitConverter = New UUBase.Common.Math.Units.LengthConverter(1), .DisplayTrailingZeros = True, .DefaultImperialUnit = UUBase.Common.Math.Units.LengthConverter.EnumImperialUnit.inch, .DefaultMetricUnit = UUBase.Common.Math.Units.LengthConverter.EnumMetricUnit.m, .DataPropertyName = StopeLayoutGrid_BindingRow.PI_DISTANCE_END_REFERENCE_LINE, .AutoSizeMode = ColumnAutoSizeMode.AllCells, .FillWeight = 100}

        ' Hidden, read-only column bound to the ordered index; it is the grid's only sort column,
        ' so rows appear in ring order whichever columns are visible, and OrderyByAscending flips
        ' its direction.
        _col_order = New GridColumn(My.Resources.UI_Strings.str_Order) With {.SortIndicator = SortIndicator.Automatic, .SortDirection = SortDirection.Ascending, .DataPropertyName = StopeLayoutGrid_BindingRow.PI_ORDERED_INDEX, .ReadOnly = True, .Visible = False, .AutoSizeMode = ColumnAutoSizeMode.AllCells, .FillWeight = 100}
        ' Azimuth always uses the azimuth convention; the dump column's convention is left unset
        ' here and supplied by UpdateDumpAngleSettings from the active stope's drill.
        _col_az = New GridColumnAngle(My.Resources.UI_Strings.str_Azimuth) With {.DataPropertyName = StopeLayoutGrid_BindingRow.PI_AZIMUTH_ANGLE, .AngleConvention = AngularConverter.GetAzimuthConverter, .AutoSizeMode = ColumnAutoSizeMode.AllCells, .FillWeight = 100}
        _col_dump = New GridColumnAngle(My.Resources.UI_Strings.str_Dump2) With {.DataPropertyName = StopeLayoutGrid_BindingRow.PI_DUMP, .isDumpAngle = True, .AutoSizeMode = ColumnAutoSizeMode.AllCells, .FillWeight = 100}

        btn_copy.TooltipText = My.Resources.UI_Strings.str_Copy_all_of_the_data_in_the_table


        SuperGridControl1.PrimaryGrid.ShowRowHeaders = False
        SuperGridControl1.PrimaryGrid.UseAlternateRowStyle = True
        SuperGridControl1.PrimaryGrid.SelectionGranularity = SelectionGranularity.RowWithCellHighlight

        ' The order of these Add calls is the order on screen; with ColumnDragBehavior.None the
        ' user cannot rearrange it.
        SuperGridControl1.PrimaryGrid.Columns.Add(_col_start)
        SuperGridControl1.PrimaryGrid.Columns.Add(_col_order)
        SuperGridControl1.PrimaryGrid.Columns.Add(_col_az)
        SuperGridControl1.PrimaryGrid.Columns.Add(_col_dump)
        SuperGridControl1.PrimaryGrid.Columns.Add(_col_prev_burden)
        SuperGridControl1.PrimaryGrid.Columns.Add(_col_next_burden)
        SuperGridControl1.PrimaryGrid.Columns.Add(_col_start_dist)
        SuperGridControl1.PrimaryGrid.Columns.Add(_col_end_dist)

        ' Clearing first leaves _col_order as the single sort key.
        SuperGridControl1.PrimaryGrid.SortColumns.Clear()
        SuperGridControl1.PrimaryGrid.SortColumns.Add(_col_order)

        ' Attached by hand rather than through Handles; it lets the controller perform whatever is
        ' pending once a cell editor closes.
        AddHandler SuperGridControl1.CloseEdit, AddressOf SuperGridControl1_CloseEdit

    End Sub

    ''' <summary>
    ''' Passes the columns so the menu can work on them, and the current AllowEdit so its edit
    ''' entries start in the right state; each menu event maps to a handler below that forwards the
    ''' selection to the controller.
    ''' </summary>
    Private Sub InitializeMenu()
        _contextmenu = New StopeLayoutGrid_ContextMenu(_col_next_burden, _col_prev_burden, _col_az, _col_dump, AllowEdit)
        AddHandler _contextmenu.EditPreviousBurdensPressed, AddressOf EditPreviousBurden
        AddHandler _contextmenu.EditNextBurdensPressed, AddressOf EditNextBurden
        AddHandler _contextmenu.EditAzimuthAnglesPressed, AddressOf EditAzimuth
        AddHandler _contextmenu.EditDumpAnglesPressed, AddressOf EditDump

        AddHandler _contextmenu.MergeRingsPressed, AddressOf MergeRings
        ' Grid mouse clicks decide when the menu pops up; see MouseClickHandler.
        AddHandler SuperGridControl1.MouseClick, AddressOf MouseClickHandler
        AddHandler _contextmenu.CopyPressed, AddressOf CopyToClipboard
        AddHandler _contextmenu.AddRingBeforePressed, AddressOf AddRingBefore
        AddHandler _contextmenu.AddRingAfterPressed, AddressOf AddRingAfter
        AddHandler _contextmenu.DeleteRingPressed, AddressOf DeleteRing

    End Sub

    ''' <summary>
    ''' Created on the first read, which happens in BindProperties during construction; the handlers
    ''' are attached only in that first call, so they are never added twice. The controller receives
    ''' this control as its view.
    ''' </summary>
    Public ReadOnly Property Controller As StopeLayoutGrid_Controller
        Get
            If _Controller Is Nothing Then
                _Controller = New StopeLayoutGrid_Controller(_settings, Me)
                AddHandler _Controller.InteractionObject.ActiveRingChanged, AddressOf InteractionObject_ActiveRingChanged
                AddHandler _Controller.InteractionObject.ActiveStopeChanged, AddressOf InteractionObject_ActiveStopeChanged
                AddHandler _Controller.InteractionObject.DrillPropertyChanged, AddressOf InteractionObject_DrillPropertyChanged
                AddHandler _Controller.InteractionObject.ActiveProjectChanged, AddressOf InteractionObject_ActiveProjectChanged
                AddHandler _Controller.PropertyChanged, AddressOf Controller_PropertyChanged
            End If
            Return _Controller
        End Get
    End Property


#Region "Behavior"
    ''' <summary>
    ''' Integer unit code of the next-burden column for per-column units; it is not written into
    ''' designer code, and its value comes from the binding to DisplaySettings.ColumnBurdenNextUnit.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property ColumnBurdenNextUnits As Integer
        Get
            Return _col_next_burden.ColumnSpecificUnit
        End Get
        Set(value As Integer)
            ' Skipping equal values means a value pushed back by the binding raises no second
            ' notification; the three unit properties below follow the same pattern.
            If _col_next_burden.ColumnSpecificUnit <> value Then
                _col_next_burden.ColumnSpecificUnit = value
                OnPropertyChanged(PI_COLUMN_BURDEN_NEXT_UNIT)
            End If
        End Set
    End Property
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property ColumnBurdenPreviousUnits As Integer
        Get
            Return _col_prev_burden.ColumnSpecificUnit
        End Get
        Set(value As Integer)
            If _col_prev_burden.ColumnSpecificUnit <> value Then
                _col_prev_burden.ColumnSpecificUnit = value
                OnPropertyChanged(PI_COLUMN_BURDEN_PREVIOUS_UNIT)
            End If
        End Set
    End Property
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property ColumnDistStartUnits As Integer
        Get
            Return _col_start_dist.ColumnSpecificUnit
        End Get
        Set(value As Integer)
            If _col_start_dist.ColumnSpecificUnit <> value Then
                _col_start_dist.ColumnSpecificUnit = value
                OnPropertyChanged(PI_COLUMN_DIST_START_UNIT)
            End If
        End Set
    End Property
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property ColumnDistEndUnits As Integer
        Get
            Return _col_end_dist.ColumnSpecificUnit
        End Get
        Set(value As Integer)
            If _col_end_dist.ColumnSpecificUnit <> value Then
                _col_end_dist.ColumnSpecificUnit = value
                OnPropertyChanged(PI_COLUMN_DIST_END_UNIT)
            End If
        End Set
    End Property

    ''' <summary>
    ''' True when the hidden order column sorts ascending; setting it to False sorts descending, so
    ''' the last ring comes first.
    ''' </summary>
    Public Property OrderyByAscending As Boolean
        Get
            Return _col_order.SortDirection = SortDirection.Ascending
        End Get
        Set(value As Boolean)
            If (_col_order.SortDirection = SortDirection.Ascending) <> value Then
                _col_order.SortDirection = If(value, SortDirection.Ascending, SortDirection.Descending)
                ' InvalidateLayout makes the grid redo its layout so the new direction shows in
                ' the rows.
                _col_order.InvalidateLayout()
                OnPropertyChanged(OrderByAscending_)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Unlike the other setters, this one writes every time and raises no notification; it switches
    ''' in-cell editing on the grid and the edit entries of the menu together.
    ''' </summary>
    Public Property AllowEdit As Boolean
        Get
            Return _allow_edit
        End Get
        Set(value As Boolean)

            _allow_edit = value

            SuperGridControl1.PrimaryGrid.AllowEdit = _allow_edit

            ' AllowEdit can be set before InitializeMenu has built the menu; in that case the
            ' stored value is passed when the menu is created.
            If _contextmenu IsNot Nothing Then
                _contextmenu.AllowEdit = _allow_edit
            End If

        End Set
    End Property
#End Region

#Region "Properties"
    ''' <summary>
    ''' The parent form given to the constructor, exposed to code that must open windows owned by
    ''' it.
    ''' </summary>
    ReadOnly Property IParent As IParentForm
        Get
            Return _parent
        End Get
    End Property

    ''' <summary>
    ''' Shows or hides the next-burden column; DisplaySettings.ShowBurdenNextColumn drives it
    ''' through BindProperties, as the matching flags drive the three visibility properties below.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property ColumnBurdenNextVisible As Boolean
        Get
            Return _col_next_burden.Visible
        End Get
        Set(value As Boolean)
            If _col_next_burden.Visible <> value Then
                _col_next_burden.Visible = value
                OnPropertyChanged(PI_COLUMN_BURDEN_NEXT_VISIBLE)
            End If
        End Set
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property ColumnBurdenPreviousVisible As Boolean
        Get
            Return _col_prev_burden.Visible
        End Get
        Set(value As Boolean)
            If _col_prev_burden.Visible <> value Then
                _col_prev_burden.Visible = value
                OnPropertyChanged(PI_COLUMN_BURDEN_PREVIOUS_VISIBLE)
            End If
        End Set
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property ColumnDistStartVisible As Boolean
        Get
            Return _col_start_dist.Visible
        End Get
        Set(value As Boolean)
            If _col_start_dist.Visible <> value Then
                _col_start_dist.Visible = value
                OnPropertyChanged(PI_COLUMN_DIST_START_VISIBLE)
            End If
        End Set
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property ColumnDistEndVisible As Boolean
        Get
            Return _col_end_dist.Visible
        End Get
        Set(value As Boolean)
            If _col_end_dist.Visible <> value Then
                _col_end_dist.Visible = value
                OnPropertyChanged(PI_COLUMN_DIST_END_VISIBLE)
            End If
        End Set
    End Property


#End Region

    ''' <summary>
    ''' Binds the toolbar buttons, the grid and this control to DisplaySettings and the active
    ''' project. Every collection is cleared before adding because Windows Forms refuses a second
    ''' binding to the same property, and this method runs again whenever the active project
    ''' changes.
    ''' </summary>
    Private Sub BindProperties()
        'Set property bindings here for units
        btn_units_metric.DataBindings.Clear()
        ' The unit click handlers below write DisplaySettings.Units rather than these flags.
        btn_units_metric.DataBindings.Add(New Binding("Checked", Controller.DisplaySettings, NameOf(Controller.DisplaySettings.isUnitsMetric), True, DataSourceUpdateMode.OnPropertyChanged))

        btn_units_imperial.DataBindings.Clear()
        btn_units_imperial.DataBindings.Add(New Binding("Checked", Controller.DisplaySettings, NameOf(Controller.DisplaySettings.isUnitsImperial), True, DataSourceUpdateMode.OnPropertyChanged))

        btn_units_project.DataBindings.Clear()
        btn_units_project.DataBindings.Add(New Binding("Checked", Controller.DisplaySettings, NameOf(Controller.DisplaySettings.isUnitsProject), True, DataSourceUpdateMode.OnPropertyChanged))

        btn_units_columns.DataBindings.Clear()
        btn_units_columns.DataBindings.Add(New Binding("Checked", Controller.DisplaySettings, NameOf(Controller.DisplaySettings.isUnitsColumnSpecific), True, DataSourceUpdateMode.OnPropertyChanged))

        btn_trailing_zeros.DataBindings.Clear()
        btn_trailing_zeros.DataBindings.Add(New Binding("Checked", Controller.DisplaySettings, NameOf(Controller.DisplaySettings.ShowTrailingZeros), True, DataSourceUpdateMode.OnPropertyChanged))

        SuperGridControl1.DataBindings.Clear()
        ' The grid's unit system is the setting the unit buttons check (project, metric, imperial, per column).
        SuperGridControl1.DataBindings.Add(New Binding(NameOf(SuperGridControl1.Units), Controller.DisplaySettings, NameOf(Controller.DisplaySettings.Units), True, DataSourceUpdateMode.OnPropertyChanged))
        SuperGridControl1.DataBindings.Add(New Binding(NameOf(SuperGridControl1.DisplayTrailingZeros), Controller.DisplaySettings, NameOf(Controller.DisplaySettings.ShowTrailingZeros), True, DataSourceUpdateMode.OnPropertyChanged))
        SuperGridControl1.DataBindings.Add(New Binding(NameOf(SuperGridControl1.DisplayedDigits), Controller.DisplaySettings, NameOf(Controller.DisplaySettings.NumDecimalDigits), True, DataSourceUpdateMode.OnPropertyChanged))
        ' The grid's isProjectMetric is bound to the project object current at bind time, which is
        ' why a project change calls this method again.
        SuperGridControl1.DataBindings.Add(New Binding(NameOf(SuperGridControl1.isProjectMetric), _settings.ActiveProject, NameOf(_settings.ActiveProject.Metric), True, DataSourceUpdateMode.OnPropertyChanged))

        ' Binds this control's own properties by the PI_ names, so DisplaySettings drives column
        ' units and visibility through the setters above.
        DataBindings.Clear()
        Me.DataBindings.Add(New Binding(PI_COLUMN_BURDEN_NEXT_UNIT, Controller.DisplaySettings, NameOf(Controller.DisplaySettings.ColumnBurdenNextUnit), True, DataSourceUpdateMode.OnPropertyChanged))
        Me.DataBindings.Add(New Binding(PI_COLUMN_BURDEN_PREVIOUS_UNIT, Controller.DisplaySettings, NameOf(Controller.DisplaySettings.ColumnBurdenPreviousUnit), True, DataSourceUpdateMode.OnPropertyChanged))
        Me.DataBindings.Add(New Binding(PI_COLUMN_DIST_START_UNIT, Controller.DisplaySettings, NameOf(Controller.DisplaySettings.ColumnDistanceStartReferenceLineUnit), True, DataSourceUpdateMode.OnPropertyChanged))
        Me.DataBindings.Add(New Binding(PI_COLUMN_DIST_END_UNIT, Controller.DisplaySettings, NameOf(Controller.DisplaySettings.ColumnDistanceEndReferenceLineUnit), True, DataSourceUpdateMode.OnPropertyChanged))
        Me.DataBindings.Add(New Binding(PI_COLUMN_BURDEN_NEXT_VISIBLE, Controller.DisplaySettings, NameOf(Controller.DisplaySettings.ShowBurdenNextColumn), True, DataSourceUpdateMode.OnPropertyChanged))
        Me.DataBindings.Add(New Binding(PI_COLUMN_BURDEN_PREVIOUS_VISIBLE, Controller.DisplaySettings, NameOf(Controller.DisplaySettings.ShowBurdenPreviousColumn), True, DataSourceUpdateMode.OnPropertyChanged))
        Me.DataBindings.Add(New Binding(PI_COLUMN_DIST_START_VISIBLE, Controller.DisplaySettings, NameOf(Controller.DisplaySettings.ShowDistanceStartReferenceLineColumn), True, DataSourceUpdateMode.OnPropertyChanged))
        Me.DataBindings.Add(New Binding(PI_COLUMN_DIST_END_VISIBLE, Controller.DisplaySettings, NameOf(Controller.DisplaySettings.ShowDistanceEndReferenceLineColumn), True, DataSourceUpdateMode.OnPropertyChanged))
    End Sub

    ''' <summary>
    ''' Collects the rings of all selected rows in grid order. The active ring is kept while it is
    ''' still among them; otherwise the first selected ring becomes active, or Nothing when the
    ''' selection is empty. Example: with ring 3 active, selecting rows 5 and 6 makes ring 5 active,
    ''' while adding row 5 to a selection that holds ring 3 keeps ring 3.
    ''' </summary>
    Private Sub SuperGridControl1_SelectionChanged(sender As Object, e As EventArgs) Handles SuperGridControl1.SelectionChanged
        If _syncingSelection Then Return
        Dim selection As New List(Of RingEntity)
        For Each element As GridElement In SuperGridControl1.PrimaryGrid.Rows
            Dim row As GridRow = TryCast(element, GridRow)
            If row IsNot Nothing AndAlso row.IsSelected Then
                Dim row_bind As StopeLayoutGrid_BindingRow = TryCast(row.DataItem, StopeLayoutGrid_BindingRow)
                If row_bind IsNot Nothing Then
                    selection.Add(row_bind.AssociatedRingEntity)
                End If
            End If
        Next
        If Not selection.Contains(Controller.InteractionObject.ActiveRingEntity) Then
            Controller.InteractionObject.ActiveRingEntity = selection.FirstOrDefault()
        End If
    End Sub

    ''' <summary>
    ''' The grid starts with no selection after binding (InitialSelection is None), so the selection
    ''' is rebuilt from the active ring.
    ''' </summary>
    Private Sub SuperGridControl1_DataBindingComplete(sender As Object, e As EventArgs) Handles SuperGridControl1.DataBindingComplete
        SyncGridSelectionWithRingEntity()
    End Sub

    ''' <summary>
    ''' After the grid reorders its rows, the selection is set again from the active ring.
    ''' </summary>
    Private Sub SuperGridControl1_LayoutOrderUpdated(sender As Object, e As EventArgs) Handles SuperGridControl1.LayoutOrderUpdated
        SyncGridSelectionWithRingEntity()
    End Sub

#Region "Context Menu Clicks"
    ''' <summary>
    ''' The menu copy uses tabs, like the toolbar's Excel copy.
    ''' </summary>
    Private Sub CopyToClipboard(ByVal sender As Object, ByVal e As EventArgs)
        SuperGridControl1.PrimaryGrid.CopyCellsToClipboard(vbTab)
    End Sub
    ''' <summary>
    ''' Merge and Delete act on every ring with a selected cell; the two add commands use only the
    ''' first selected row.
    ''' </summary>
    Private Sub MergeRings(ByVal sender As Object, ByVal e As EventArgs)
        Controller.Merge(GetSelectedRings)
    End Sub

    Private Sub DeleteRing(ByVal sender As Object, ByVal e As EventArgs)
        Controller.Delete(GetSelectedRings)
    End Sub
    Private Sub AddRingBefore(ByVal sender As Object, ByVal e As EventArgs)
        Controller.AddRingBefore(GetSelectedRing)
    End Sub

    Private Sub AddRingAfter(ByVal sender As Object, ByVal e As EventArgs)
        Controller.AddRingAfter(GetSelectedRing)
    End Sub

    ''' <summary>
    ''' Each edit command passes every selected ring to the controller's matching method.
    ''' </summary>
    Private Sub EditDump(ByVal sender As Object, ByVal e As EventArgs)
        Controller.EditDump(GetSelectedRings)
    End Sub
    Private Sub EditAzimuth(ByVal sender As Object, ByVal e As EventArgs)
        Controller.EditAzimuth(GetSelectedRings)
    End Sub
    Private Sub EditPreviousBurden(ByVal sender As Object, ByVal e As EventArgs)
        Controller.EditPreviousBurden(GetSelectedRings)
    End Sub
    Private Sub EditNextBurden(ByVal sender As Object, ByVal e As EventArgs)
        Controller.EditNextBurden(GetSelectedRings)
    End Sub

#End Region


    ''' <summary>
    ''' The active ring can change outside this table; the grid then selects that ring's row alone.
    ''' </summary>
    Private Sub InteractionObject_ActiveRingChanged(a As Object)
        SyncGridSelectionWithRingEntity()
    End Sub


    ''' <summary>
    ''' A new stope brings new rows and possibly another drill, so the grid is rebound and the dump
    ''' convention refreshed; DataBindingComplete then restores the selection.
    ''' </summary>
    Private Sub InteractionObject_ActiveStopeChanged(ByVal a As Object)

        SuperGridControl1.PrimaryGrid.DataSource = Controller.Rows
        UpdateDumpAngleSettings()

    End Sub

    ''' <summary>
    ''' A new project needs new bindings, since isProjectMetric is bound to the project object
    ''' itself.
    ''' </summary>
    Private Sub InteractionObject_ActiveProjectChanged(ByVal a As Object)
        BindProperties()
    End Sub

    ''' <summary>
    ''' Rebinds the grid when the controller replaces Rows, the only property handled here.
    ''' </summary>
    Private Sub Controller_PropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        Select Case e.PropertyName
            Case NameOf(Controller.Rows)
                SuperGridControl1.PrimaryGrid.DataSource = Controller.Rows
        End Select
    End Sub
    ''' <summary>
    ''' Only a change of the drill's dump convention matters to this table; other drill properties
    ''' are ignored.
    ''' </summary>
    Private Sub InteractionObject_DrillPropertyChanged(sender As Object, e As ComponentModel.PropertyChangedEventArgs)
        Select Case (e.PropertyName)
            Case NameOf(UUBase.Common.Core.DrillRig.DumpAngularConvention)
                UpdateDumpAngleSettings()
        End Select
    End Sub

    Private Sub SuperGridControl1_CloseEdit(ByVal sender As System.Object, ByVal e As DevComponents.DotNetBar.SuperGrid.GridCloseEditEventArgs)
        Controller.PerformPendingActions()
    End Sub

    ''' <summary>
    ''' Clicking the bar moves focus onto the bar itself.
    ''' </summary>
    Private Sub Set_focus() Handles Bar1.Click
        Bar1.Focus()

    End Sub

    ''' <summary>
    ''' This button and btn_more_options open the same modal settings dialog, owned by this control
    ''' and editing the shared DisplaySettings.
    ''' </summary>
    Private Sub btn_settings_options_Click(sender As Object, e As EventArgs) Handles btn_configure_column_units.Click
        Using form = New StopeLayoutGrid_Settings_Form(_settings, Controller.DisplaySettings)
            form.ShowDialog(Me)
        End Using
    End Sub

    Private Sub btn_more_options_Click(sender As Object, e As EventArgs) Handles btn_more_options.Click
        Using form = New StopeLayoutGrid_Settings_Form(_settings, Controller.DisplaySettings)
            form.ShowDialog(Me)
        End Using
    End Sub

    ''' <summary>
    ''' The controller changes NumDecimalDigits; the grid follows through its DisplayedDigits
    ''' binding, and the new count is also passed to ChangeNumberOfDecimals for this control.
    ''' </summary>
    Private Sub btn_decrease_digits_Click(sender As Object, e As EventArgs) Handles btn_decrease_digits.Click
        Controller.DecreaseDecimalDigits()
        ControlExtensions.ChangeNumberOfDecimals(Me, Controller.DisplaySettings.NumDecimalDigits)
    End Sub

    Private Sub btn_increase_digits_Click(sender As Object, e As EventArgs) Handles btn_increase_digits.Click
        Controller.IncreaseDecimalDigits()
        ControlExtensions.ChangeNumberOfDecimals(Me, Controller.DisplaySettings.NumDecimalDigits)
    End Sub

    ''' <summary>
    ''' Writes Units only when this choice is not already checked, so a click on the current choice
    ''' changes nothing; the three handlers below work the same way.
    ''' </summary>
    Private Sub btn_units_metric_Click(sender As Object, e As EventArgs) Handles btn_units_metric.Click
        If btn_units_metric.Checked = False Then
            Controller.DisplaySettings.Units = AwesomeGridEnumerations.GridUnits.Metric
        End If
    End Sub

    Private Sub btn_units_imperial_Click(sender As Object, e As EventArgs) Handles btn_units_imperial.Click
        If btn_units_imperial.Checked = False Then
            Controller.DisplaySettings.Units = AwesomeGridEnumerations.GridUnits.Imperial
        End If
    End Sub
    Private Sub btn_units_project_Click(sender As Object, e As EventArgs) Handles btn_units_project.Click
        If btn_units_project.Checked = False Then
            Controller.DisplaySettings.Units = AwesomeGridEnumerations.GridUnits.Project
        End If
    End Sub

    Private Sub btn_units_columns_Click(sender As Object, e As EventArgs) Handles btn_units_columns.Click
        If btn_units_columns.Checked = False Then
            Controller.DisplaySettings.Units = AwesomeGridEnumerations.GridUnits.ColumnSpecific
        End If
    End Sub

    Private Sub ShowStopeLayoutHelp(sender As Object, e As EventArgs) Handles btn_help.Click
        AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_STOPE_LAYOUT_TABLE)
    End Sub

    ''' <summary>
    ''' Takes the dump convention from the active stope's drill. It sets Nothing when there is no
    ''' stope or drill, so a previous stope's convention never stays on the column.
    ''' </summary>
    Private Sub UpdateDumpAngleSettings()
        Dim c As AngularConverter = Nothing
        If Controller IsNot Nothing AndAlso Controller.InteractionObject IsNot Nothing Then
            If Controller.InteractionObject.ActiveStope IsNot Nothing AndAlso
                        Controller.InteractionObject.ActiveStope.Drill IsNot Nothing Then
                c = Controller.InteractionObject.ActiveStope.Drill.DumpAngularConvention
            End If
        End If
        _col_dump.AngleConvention = c
    End Sub


    ''' <summary>
    ''' Selects exactly the rows whose ring is the active ring, compared by reference, and clears
    ''' every other row; when no ring is active, only rows whose ring is also Nothing end up
    ''' selected.
    ''' </summary>
    Private Sub SyncGridSelectionWithRingEntity()

        ' Each row written raises SelectionChanged, which is ignored meanwhile (the first row
        ' deselected would clear the active ring).
        _syncingSelection = True
        If SuperGridControl1.PrimaryGrid IsNot Nothing Then
            For Each element As GridElement In SuperGridControl1.PrimaryGrid.Rows
                Dim row As GridRow = TryCast(element, GridRow)
                If row IsNot Nothing Then
                    Dim row_bind As StopeLayoutGrid_BindingRow = TryCast(row.DataItem, StopeLayoutGrid_BindingRow)
                    If row_bind IsNot Nothing Then
                        row.IsSelected = row_bind.AssociatedRingEntity Is Controller.InteractionObject.ActiveRingEntity
                    End If
                End If
            Next
        End If
        _syncingSelection = False
    End Sub
    ''' <summary>
    ''' True only while SyncGridSelectionWithRingEntity runs; the SelectionChanged handler reads it.
    ''' </summary>
    Private _syncingSelection As Boolean
    ''' <summary>
    ''' Clears the menu bar on every click. On a right click over a cell it puts the shared context
    ''' menu on the bar and opens it at the cursor; a right click on a header or an empty area shows
    ''' nothing. The hit test uses e.Location in grid coordinates, while the popup uses
    ''' MousePosition in screen coordinates.
    ''' </summary>
    Public Sub MouseClickHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        MainContextMenuBar.Items.Clear()

        ' The bit test also accepts a right button pressed together with others.
        If ((e.Button And MouseButtons.Right) = MouseButtons.Right And TypeOf (SuperGridControl1.GetElementAt(e.Location)) Is GridCell) Then
            CellContextMenu = _contextmenu
            MainContextMenuBar.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.CellContextMenu})

            _contextmenu.Popup(MousePosition, SuperGridControl1.PrimaryGrid)
        End If

    End Sub
#Region "Copy"

    ''' <summary>
    ''' Semicolon-separated text for CSV; the Excel variant below uses tabs, which spreadsheets
    ''' split into cells on paste.
    ''' </summary>
    Private Sub btn_copy_csv_Click(sender As Object, e As EventArgs) Handles btn_copy.CopyCSVClick
        Dim copy As String = SuperGridControl1.PrimaryGrid.CopyCellsToString(True, separator:=";"c)
        My.Computer.Clipboard.SetText(copy)
    End Sub

    ''' <summary>
    ''' Also runs on a plain click of the copy button, so tabs are the default.
    ''' </summary>
    Private Sub btn_copy_excel_Click(sender As Object, e As EventArgs) Handles btn_copy.CopyExcelClick, btn_copy.Click
        Dim copy As String = SuperGridControl1.PrimaryGrid.CopyCellsToString(True, vbTab)
        My.Computer.Clipboard.SetText(copy)
    End Sub

#End Region

    ''' <summary>
    ''' Walks FlatRows and takes, in display order, each row with at least one selected cell, so a
    ''' partly highlighted row counts. Rows without a StopeLayoutGrid_BindingRow are skipped, and
    ''' with nothing selected the list is empty rather than Nothing.
    ''' </summary>
    Public Function GetSelectedRings() As List(Of RingEntity)
        Dim selection As New List(Of RingEntity)
        For Each element As Object In SuperGridControl1.PrimaryGrid.FlatRows
            Dim row As GridRow = TryCast(element, GridRow)
            If row IsNot Nothing Then
                Dim data_row As StopeLayoutGrid_BindingRow = TryCast(row.DataItem, StopeLayoutGrid_BindingRow)

                If data_row IsNot Nothing Then
                    Dim cell_collection As GridCellCollection = row.Cells
                    If cell_collection.Where(Function(c As GridCell) c IsNot Nothing AndAlso c.IsSelected).Any Then
                        selection.Add(data_row.AssociatedRingEntity)
                    End If
                End If
            End If

        Next
        Return selection
    End Function

    Public Function GetSelectedRing() As RingEntity
        ' Uses only the first entry of SelectedRows; it returns Nothing when that entry is not a
        ' GridRow or is not bound to a binding row.
        Dim row As GridRow = TryCast(SuperGridControl1.PrimaryGrid.SelectedRows(0), GridRow)
        If (row Is Nothing) Then
            Return Nothing
        Else
            Dim data_row As StopeLayoutGrid_BindingRow = TryCast(row.DataItem, StopeLayoutGrid_BindingRow)
            If data_row Is Nothing Then
                Return Nothing
            End If
            Return data_row.AssociatedRingEntity
        End If
    End Function
End Class
