' A user control that lists remote drilling boundaries in a SuperGrid, with an editable enabled
' checkbox, a read-only Key column and an editable distance column shown in chosen units. A
' controller, created on first use, holds the display state (units mode, decimal digits, trailing
' zeros) and the boundary list. Toolbar buttons change that state through the controller, and data
' bindings carry it back to the buttons and the grid. Assigning GlobalSettings rebuilds every
' binding. When the controller announces a new boundary list, the grid's data source is replaced.
Imports System.ComponentModel
Imports DevComponents.DotNetBar.SuperGrid
Imports CalteNor
Imports CalteNor.DotNetBarExtensions
Imports UUBase.Common.Math.Units

Public Class RemoteDrillingGrid
    Implements INotifyPropertyChanged

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Public Sub OnPropertyChanged(str As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(str))
    End Sub

    Private colWireframe As GridColumn, colEnabled As GridColumn
    Private colDistance As GridColumnDoubleWithUnits
    Private _globalSettings As GlobalSettings
    ''' <summary>
    ''' Each assignment reruns SetDataBindings, which clears old bindings before adding new ones, so
    ''' setting this more than once does not stack bindings.
    ''' </summary>
    Public Property GlobalSettings As GlobalSettings
        Set(value As GlobalSettings)
            _globalSettings = value
            SetDataBindings()
        End Set
        Get
            Return _globalSettings
        End Get
    End Property
    Private _controller As RemoteDrillingGridController
    ''' <summary>
    ''' Created lazily and subscribed exactly once. SetDataBindings reads this property, so binding
    ''' is also what first brings the controller into being.
    ''' </summary>
    Public ReadOnly Property Controller As RemoteDrillingGridController
        Get
            If _controller Is Nothing Then
                _controller = New RemoteDrillingGridController
                AddHandler _controller.PropertyChanged, AddressOf Controller_PropertyChanged
            End If
            Return _controller
        End Get
    End Property

    ''' <summary>
    ''' Every binding uses OnPropertyChanged update mode, so a button's Checked value is written to
    ''' the controller as soon as it changes. The controller's own property changes flow back to the
    ''' buttons and the grid.
    ''' </summary>
    Private Sub SetDataBindings()
        'togling units
        btn_units_metric.DataBindings.Clear()
        btn_units_metric.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Controller, "UnitsMetric", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.DataBindings.Clear()
        btn_units_imperial.DataBindings.Clear()
        btn_units_imperial.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Controller, "UnitsImperial", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        btn_units_project.DataBindings.Clear()
        btn_units_project.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Controller, "ProjectUnits", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        btn_trailing_zeros.DataBindings.Clear()
        btn_trailing_zeros.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Controller, "TrailingZeros", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))

        ' The grid follows the controller for digit count, trailing zeros and units mode, so the
        ' grid and the toolbar cannot drift apart.
        SuperGridControl1.DataBindings.Clear()
        SuperGridControl1.DataBindings.Add(New System.Windows.Forms.Binding("NumDecimals", Controller, "NumDecimalDigits", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        SuperGridControl1.DataBindings.Add(New System.Windows.Forms.Binding("DisplayTrailingZeros", Controller, "TrailingZeros", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        SuperGridControl1.DataBindings.Add(New System.Windows.Forms.Binding("Units", Controller, "Units", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))

        ' With no settings assigned, the grid's ProjectUnits is left unbound and keeps whatever
        ' value it already had.
        If _globalSettings IsNot Nothing Then
            Me.SuperGridControl1.DataBindings.Add(New System.Windows.Forms.Binding("ProjectUnits", _globalSettings.ActiveProject, "isProjectMetric", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        End If
    End Sub

    ''' <summary>
    ''' Columns are defined by hand because AutoGenerateColumns is off. Their DataPropertyName
    ''' values must match property names on the items in the controller's boundary list.
    ''' </summary>
    Private Sub InitializeGrid()
        SuperGridControl1.PrimaryGrid.ShowRowHeaders = False
        SuperGridControl1.PrimaryGrid.UseAlternateRowStyle = True
        SuperGridControl1.PrimaryGrid.SelectionGranularity = SelectionGranularity.Cell
        SuperGridControl1.PrimaryGrid.InitialSelection = DevComponents.DotNetBar.SuperGrid.RelativeSelection.None
        SuperGridControl1.PrimaryGrid.InitialActiveRow = DevComponents.DotNetBar.SuperGrid.RelativeRow.None
        SuperGridControl1.PrimaryGrid.AutoGenerateColumns = False
        SuperGridControl1.PrimaryGrid.ColumnDragBehavior = DevComponents.DotNetBar.SuperGrid.ColumnDragBehavior.None
        SuperGridControl1.PrimaryGrid.DefaultVisualStyles.CellStyles.Default.Padding = New DevComponents.DotNetBar.SuperGrid.Style.Padding(2, 0, 2, 0)
        SuperGridControl1.PrimaryGrid.EnterKeySelectsNextRow = True
        SuperGridControl1.PrimaryGrid.ColumnHeaderClickBehavior = DevComponents.DotNetBar.SuperGrid.ColumnHeaderClickBehavior.None
        SuperGridControl1.PrimaryGrid.ActiveRowIndicatorStyle = DevComponents.DotNetBar.SuperGrid.ActiveRowIndicatorStyle.Highlight

        SuperGridControl1.PrimaryGrid.SortCycle = DevComponents.DotNetBar.SuperGrid.SortCycle.AscDescNone
        colEnabled = New GridColumn(My.Resources.UI_Strings.str_Enabled) With {
                .DataPropertyName = "EnabledBool",
                .AutoSizeMode = ColumnAutoSizeMode.Fill,
                .EditorType = GetType(DevComponents.DotNetBar.SuperGrid.GridCheckBoxXEditControl),
                .ReadOnly = False,
                .ColumnSortMode = DevComponents.DotNetBar.SuperGrid.ColumnSortMode.None}
        colWireframe = New GridColumn(My.Resources.UI_Strings.str_Wireframe) With {
                .DataPropertyName = "Key",
                .AutoSizeMode = ColumnAutoSizeMode.Fill,
                .ReadOnly = True,
                .ColumnSortMode = DevComponents.DotNetBar.SuperGrid.ColumnSortMode.Multiple}

        ' The converter argument and the default unit numbers are passed through as they stand.
        ' EmptyInputIsNaN is set so that a cleared cell maps to NaN instead of a number.
        Me.colDistance = New GridColumnDoubleWithUnits(My.Resources.UI_Strings.str_Distance) With {
                .UnitConverter = New UUBase.Common.Math.Units.LengthConverter(1),
                .DefaultImperialUnit = 3,
                .DefaultMetricUnit = 1,
                .DataPropertyName = "DistanceValue",
                .AutoSizeMode = ColumnAutoSizeMode.ColumnHeader,
                .ReadOnly = False,
                .ColumnSortMode = DevComponents.DotNetBar.SuperGrid.ColumnSortMode.Multiple,
                .EmptyInputIsNaN = True
        }

        SuperGridControl1.PrimaryGrid.Columns.Add(colEnabled)
        SuperGridControl1.PrimaryGrid.Columns.Add(colWireframe)
        SuperGridControl1.PrimaryGrid.Columns.Add(colDistance)
        ' Rows start sorted ascending by Key. Header clicks are disabled, so this is the order the
        ' user sees.
        SuperGridControl1.PrimaryGrid.AddSort(colWireframe, DevComponents.DotNetBar.SuperGrid.SortDirection.Ascending)
    End Sub

    Public Event SettingsButtonPressed(ByVal sender As Object)
    Private Sub Bar1_Click() Handles Bar1.Click
        Me.Bar1.Focus()
    End Sub

    ''' <summary>
    ''' The controller adjusts its digit count first, and the resulting value is then pushed to
    ''' every control inside this one. Any limit on the count is applied by the controller, not
    ''' here.
    ''' </summary>
    Private Sub btn_decrease_digits_Click(sender As Object, e As EventArgs) Handles btn_decrease_digits.Click
        Controller.DecreaseDecimalDigits()
        ControlExtensions.ChangeNumberOfDecimals(Me, Controller.NumDecimalDigits)
    End Sub

    Private Sub btn_increase_digits_Click(sender As Object, e As EventArgs) Handles btn_increase_digits.Click
        Controller.IncreaseDecimalDigits()
        ControlExtensions.ChangeNumberOfDecimals(Me, Controller.NumDecimalDigits)
    End Sub

    ''' <summary>
    ''' The handler runs while Checked still shows the old state. Clicking the unit that is already
    ''' active therefore changes nothing, while clicking another unit sets Controller.Units. The
    ''' bindings then recheck all three buttons.
    ''' </summary>
    Private Sub btn_units_metric_Click(sender As Object, e As EventArgs) Handles btn_units_metric.Click
        'clicking only makes sense for state change
        If btn_units_metric.Checked = False Then
            Controller.Units = AwesomeGridEnumerations.GridUnits.Metric
        End If
    End Sub

    Private Sub btn_units_imperial_Click(sender As Object, e As EventArgs) Handles btn_units_imperial.Click
        'clicking only makes sense for state change
        If btn_units_imperial.Checked = False Then
            Controller.Units = AwesomeGridEnumerations.GridUnits.Imperial
        End If
    End Sub

    Private Sub btn_units_project_Click(sender As Object, e As EventArgs) Handles btn_units_project.Click
        'clicking only makes sense for state change
        If btn_units_project.Checked = False Then
            Controller.Units = AwesomeGridEnumerations.GridUnits.Project
        End If
    End Sub

    ''' <summary>
    ''' Cells are joined with semicolons to give CSV-style text on the clipboard.
    ''' </summary>
    Private Sub btn_copy_CopyCSVClick(sender As Object, e As EventArgs) Handles btn_copy.CopyCSVClick
        Dim str = CalteNor.DotNetBarExtensions.CopyCellsToString(SuperGridControl1.PrimaryGrid, True, ";"c)
        My.Computer.Clipboard.SetText(str)
    End Sub

    ''' <summary>
    ''' A plain click on the copy button also lands here, so tab-separated text is the default copy
    ''' format.
    ''' </summary>
    Private Sub btn_copy_CopyExcelClick(sender As Object, e As EventArgs) Handles btn_copy.CopyExcelClick, btn_copy.Click
        Dim str = CalteNor.DotNetBarExtensions.CopyCellsToString(SuperGridControl1.PrimaryGrid, True, Chr(Keys.Tab))
        My.Computer.Clipboard.SetText(str)
    End Sub

    ''' <summary>
    ''' Only a replaced boundary list needs handling here. Every other controller property reaches
    ''' the UI through the bindings set in SetDataBindings.
    ''' </summary>
    Private Sub Controller_PropertyChanged(sender As Object, e As ComponentModel.PropertyChangedEventArgs)
        If e.PropertyName = "RemoteDrillingBoundaries" Then
            SuperGridControl1.PrimaryGrid.DataSource = Controller.RemoteDrillingBoundaries
        End If
    End Sub

End Class
