Imports DevComponents.DotNetBar.Charts
Imports DevComponents.DotNetBar.SuperGrid
Imports CalteNor
Imports UUBase.Common.DataStructures
Imports UUBase.Common.Math.Rounding
Imports UUBase.Common.Math.Units
''' <summary>
''' BreakStatisticsCalculator enables user to enter or change data points and visualize the statistics results in real time.
''' </summary>
<System.Runtime.InteropServices.Guid("80D3A430-4719-4395-8037-DB609A985ABA")>
Partial Public Class BreakStatisticsCalculator

#Region "Class member variables"
    Private _grid_background As DevComponents.DotNetBar.SuperGrid.Style.Background
    Private _grid_alt_background As DevComponents.DotNetBar.SuperGrid.Style.Background
    ' Initial minimum and maximum values
    Private _min_val As Double
    Private _max_val As Double
    ' Unit converter used for both the grid and the statistics
    Private _unit_converter As UnitConverter
    Private _row_selected_index As Integer
    ' List of all statistics items used for their overall management in bulk
    Private _statistical_items As List(Of StatisticalItem)
    ' Statistical items
    Private _mean_item As StatisticalItem
    Private _sd_item As StatisticalItem
    Private _variance_item As StatisticalItem
    Private _skewness_item As StatisticalItem
    Private _kurtosis_item As StatisticalItem
    Private _min_item As StatisticalItem
    Private _max_item As StatisticalItem
    Private _cv_item As StatisticalItem
    Private _range_item As StatisticalItem
    Private _mean_std_item As StatisticalItem
#End Region

#Region "Constructors"
    ''' <summary>
    ''' Creates an instance of a form that allows one to enter or change data points and visualize the statistics results in real time. 
    ''' </summary>
    ''' <param name="globalSettings">globalSettings.</param>
    ''' <param name="name">Name of a given measure (for example, Strength).</param>
    ''' <param name="dataValues">A list of data points associated with a given measure.</param>
    ''' <param name="unitConverter">The UnitConverter instance, if the user would like to modify the input and output units. If no unit conversion is required, set this argument to Nothing.</param>
    ''' <param name="unitIndex">The default unit type index.</param>
    ''' <param name="minimumValue">The minimum allowed value.</param>
    ''' <param name="maximumValue">The maximum allowed value.</param>
    Public Sub New(ByVal globalSettings As GlobalSettings, ByVal name As String, ByVal dataValues As List(Of Double), ByVal unitConverter As UnitConverter, ByVal unitIndex As Integer, Optional ByVal minimumValue As Double = Double.NegativeInfinity, Optional ByVal maximumValue As Double = Double.PositiveInfinity)
        ' setDataPoints fills the grid and calls updateStatistics. It must run after the other
        ' constructor, because it needs the grid and the statistical items to exist.
        Me.New(globalSettings, name, unitConverter, unitIndex, minimumValue, maximumValue)
        Me.setDataPoints(dataValues)
    End Sub

    Public Sub New(ByVal globalSettings As GlobalSettings, ByVal name As String, ByVal unitConverter As UnitConverter, ByVal unitIndex As Integer, ByVal minimumValue As Double, ByVal maximumValue As Double)
        InitializeComponent()
        _global = globalSettings
        Text = name
        _min_val = minimumValue
        _max_val = maximumValue
        ' The values are shown in the unit of the given index.
        If unitConverter IsNot Nothing Then
            _unit_converter = CType(unitConverter.Clone(), UnitConverter)
            _unit_converter.TargetIndex = unitIndex
        End If
        setupContext()
    End Sub

    ''' <summary>
    ''' The same, with the data points and their comments and times taken from a data set.
    ''' </summary>
    Public Sub New(ByVal globalSettings As GlobalSettings, ByVal name As String, ByVal dataSet As AnnotatedDataSet, ByVal unitConverter As UnitConverter, ByVal unitIndex As Integer, Optional ByVal minimumValue As Double = Double.NegativeInfinity, Optional ByVal maximumValue As Double = Double.PositiveInfinity)
        Me.New(globalSettings, name, unitConverter, unitIndex, minimumValue, maximumValue)
        Me.setDataFromAnnotatedDataSet(dataSet)
    End Sub

    ''' <summary>
    ''' The same, in the unit converter and unit of the input the data set belongs to.
    ''' </summary>
    Public Sub New(ByVal globalSettings As GlobalSettings, ByVal name As String, ByVal dataSet As AnnotatedDataSet, ByVal input As IDisplayDecimalsWithUnits, Optional ByVal minimumValue As Double = Double.NegativeInfinity, Optional ByVal maximumValue As Double = Double.PositiveInfinity)
        Me.New(globalSettings, name, dataSet, input.UnitConverter, input.DisplayUnit, minimumValue, maximumValue)
    End Sub
#End Region 'Constructors

#Region "Initialization and Clean-up Methods"
    ''' <summary>
    ''' Initializes class variables and the corresponding gui components.
    ''' </summary>
    Private Sub setupContext()
        ' Statistics with units
        Me._mean_item = New StatisticalItem(My.Resources.UI_Strings.str_Mean, Me._unit_converter, False, 0.0)
        Me._sd_item = New StatisticalItem(My.Resources.UI_Strings.str_SD, Me._unit_converter, False, 0.0)
        Me._variance_item = New StatisticalItem(My.Resources.UI_Strings.str_Variance, Me._unit_converter, True, 0.0)
        ' Statistics without units
        Me._skewness_item = New StatisticalItem(My.Resources.UI_Strings.str_Skewness, Nothing, False, 0.0)
        Me._kurtosis_item = New StatisticalItem(My.Resources.UI_Strings.str_Kurtosis, Nothing, False, 0.0)
        ' Min, Max, Range and the standard error also carry the converter. Only skewness, kurtosis
        ' and the coefficient of variation are passed Nothing.
        Me._min_item = New StatisticalItem(My.Resources.UI_Strings.str_Min5, Me._unit_converter, False, 0.0)
        Me._max_item = New StatisticalItem(My.Resources.UI_Strings.str_Max5, Me._unit_converter, False, 0.0)
        Me._cv_item = New StatisticalItem(My.Resources.UI_Strings.str_Coeff_Variability, Nothing, False, 0.0)
        Me._range_item = New StatisticalItem(My.Resources.UI_Strings.str_Range, Me._unit_converter, False, 0.0)
        Me._mean_std_item = New StatisticalItem(My.Resources.UI_Strings.str_Mean_Std_Error, Me._unit_converter, False, 0.0)

        ' Combine all the statistical items into one collection for easier manipulation
        Me._statistical_items = New List(Of StatisticalItem)
        Me._statistical_items.AddRange({Me._mean_item, Me._sd_item, Me._variance_item, Me._skewness_item, Me._kurtosis_item, Me._min_item, Me._max_item, Me._cv_item, Me._range_item, Me._mean_std_item})

        ' Display the statistics in the designated grid
        Me.grid_stats.UpdateGrid(Me._statistical_items)

        ' Setup the data grid
        Dim statisticalItemRounding = New UUBase.Common.Math.Rounding(RoundingOptions.NearestNumber, 0.01)

        With Me.grid_values
            .PrimaryGrid.ShowRowDirtyMarker = False
            .PrimaryGrid.ColumnHeaderClickBehavior = ColumnHeaderClickBehavior.CommandColumnClick
            ' The column order fixes the cell indexes the row class reads: 0 is the value, 1 the
            ' comment and 2 the timestamp. Reordering these columns breaks DataPoint, Comment and
            ' DataPointTime.
            Dim dataValue = New CalteNor.StromaSuperGrid.Columns.ColumnDouble() With
                {
                    .HeaderTextWithoutUnits = My.Resources.UI_Strings.str_Value1,
                    .AutoSizeMode = ColumnAutoSizeMode.AllCells,
                    .RoundingProvider = statisticalItemRounding,
                    .MinAllowedValue = _min_val,
                    .MaxAllowedValue = _max_val,
                    .UnitConverter = _unit_converter,
                    .DisplayUnitsInHeader = True,
                    .DisplayBaseUnits = False,
                    .ShowZeroValue = True
                }
            dataValue.CellStyles.Default.Alignment = DevComponents.DotNetBar.SuperGrid.Style.Alignment.MiddleRight
            .PrimaryGrid.Columns.Add(dataValue)
            .PrimaryGrid.Columns.Add(New GridColumn(My.Resources.UI_Strings.str_Comment) With {.AutoSizeMode = ColumnAutoSizeMode.Fill, .EnableFiltering = DevComponents.DotNetBar.SuperGrid.Style.Tbool.False})
            ' The timestamp is read-only to the user and is written only through DataPointTime.
            .PrimaryGrid.Columns.Add(New GridColumn(My.Resources.UI_Strings.str_Timestamp) With {.ReadOnly = True, .AutoSizeMode = ColumnAutoSizeMode.AllButFill, .EnableFiltering = DevComponents.DotNetBar.SuperGrid.Style.Tbool.False})
            .PrimaryGrid.AllowRowDelete = True

            ' Initialize shared properties
            .PrimaryGrid.ShowRowGridIndex = True
            ' The active row starts at the end, which is the blank entry row.
            .PrimaryGrid.InitialActiveRow = RelativeRow.LastRow
            .PrimaryGrid.RowHeaderWidth = 30 ' Prevent the displayed elements in the row header from overlapping
            .PrimaryGrid.SelectionGranularity = SelectionGranularity.Cell

            ' Associate copy/paste event handlers with the current data grid
            AddHandler .GridControl.KeyDown, AddressOf .KeyDown_CopyPaste_Handler

            ' Attach a cell context menu for copy/paste 
            .AttachBasicCellContextMenu()

            ' Add an extra row for line breaks
            .PrimaryGrid.Rows.Add(New BreakStatisticsCalculatorGridRow())
        End With

    End Sub

#End Region 'Initialization and Clean-up Methods

#Region "Properties"
    ''' <summary>
    ''' Gets the list of the data points.
    ''' </summary>
    ''' <value>List of the data points.</value>
    Public ReadOnly Property DataPoints As List(Of Double)
        Get
            Return Me.getDataPoints
        End Get
    End Property

    Public Property Mean As Double
        Get
            Return _mean_item.BaseValue
        End Get
        Set(value As Double)
            ' NaN never compares equal, so a NaN statistic is assigned again on every update. The
            ' other setters follow the same pattern.
            If value <> _mean_item.BaseValue Then
                _mean_item.BaseValue = value
            End If
        End Set
    End Property

    Public Property SD As Double
        Get
            Return _sd_item.BaseValue
        End Get
        Set(value As Double)
            If value <> _sd_item.BaseValue Then
                _sd_item.BaseValue = value
            End If
        End Set
    End Property

    Public Property Variance As Double
        Get
            Return _variance_item.BaseValue
        End Get
        Set(value As Double)
            If value <> _variance_item.BaseValue Then
                _variance_item.BaseValue = value
            End If
        End Set
    End Property

    Public Property Skewness As Double
        Get
            Return _skewness_item.BaseValue
        End Get
        Set(value As Double)
            If value <> _skewness_item.BaseValue Then
                _skewness_item.BaseValue = value
            End If
        End Set
    End Property

    Public Property Kurtosis As Double
        Get
            Return _kurtosis_item.BaseValue
        End Get
        Set(value As Double)
            If value <> _kurtosis_item.BaseValue Then
                _kurtosis_item.BaseValue = value
            End If
        End Set
    End Property

    Public Property CoefficientOfVariability As Double
        Get
            Return _cv_item.BaseValue
        End Get
        Set(value As Double)
            If value <> _cv_item.BaseValue Then
                _cv_item.BaseValue = value
            End If
        End Set
    End Property

    Public Property Min As Double
        Get
            Return _min_item.BaseValue
        End Get
        Set(value As Double)
            If value <> _min_item.BaseValue Then
                _min_item.BaseValue = value
            End If
        End Set
    End Property

    Public Property Max As Double
        Get
            Return _max_item.BaseValue
        End Get
        Set(value As Double)
            If value <> _max_item.BaseValue Then
                _max_item.BaseValue = value
            End If
        End Set
    End Property

    Public Property Range As Double
        Get
            Return _range_item.BaseValue
        End Get
        Set(value As Double)
            If value <> _range_item.BaseValue Then
                _range_item.BaseValue = value
            End If
        End Set
    End Property

    Public Property MeanStdError As Double
        Get
            Return _mean_std_item.BaseValue
        End Get
        Set(value As Double)
            If value <> _mean_std_item.BaseValue Then
                _mean_std_item.BaseValue = value
            End If
        End Set
    End Property

#End Region

#Region "Methods"

    ''' <summary>
    ''' Ensures that a row with break is always present.
    ''' </summary>
    Private Sub enforceBreak()

        Dim has_break = True
        Dim last_row As BreakStatisticsCalculatorGridRow = Nothing

        ' Find the last row that has not been deleted
        For row_index As Integer = Me.grid_values.PrimaryGrid.Rows.Count - 1 To 0 Step -1
            ' DirectCast throws if any row is not a BreakStatisticsCalculatorGridRow, so only rows
            ' of that type may be added to this grid.
            Dim current_row = DirectCast(Me.grid_values.PrimaryGrid.Rows(row_index), BreakStatisticsCalculatorGridRow)
            ' Deleted rows stay in the Rows collection flagged IsDeleted, so they are skipped when
            ' looking for the last live row.
            If Not current_row.IsDeleted Then
                last_row = current_row
                Exit For
            End If
        Next

        ' A blank row is added when every row is deleted or when the last live row holds a value.
        ' This keeps one empty trailing row for new entries.
        If last_row Is Nothing Then
            has_break = False
        ElseIf last_row.DataPoint.HasValue Then
            has_break = False
        End If

        If Not has_break Then
            Me.grid_values.PrimaryGrid.Rows.Add(New BreakStatisticsCalculatorGridRow())
        End If

    End Sub

    ''' <summary>
    ''' Updates the current statistic for property modifications after a data point has been added or removed from the group.
    ''' </summary>
    Private Sub updateStatistics()

        ' Create a dataset
        Dim dataset = Me.AnnotatedDataSetFromGrid

        Me.Mean = dataset.Mean
        Me.SD = dataset.SD
        Me.Variance = dataset.Variance
        Me.Skewness = dataset.Skewness
        Me.Kurtosis = dataset.Kurtosis
        Me.CoefficientOfVariability = dataset.CoefficientOfVariablity
        Me.Min = dataset.Min
        Me.Max = dataset.Max
        Me.Range = dataset.Range
        Me.MeanStdError = dataset.MeanStandardError
        Me.updateDistribution(dataset)

    End Sub

    ''' <summary>
    ''' Updates the distribution chart, using a number of bins derived from the current data.
    ''' </summary>
    ''' <param name="dataset">The data set whose values are displayed.</param>
    ''' <remarks></remarks>
    Private Sub updateDistribution(ByVal dataset As AnnotatedDataSet)
        Dim data_values As List(Of Double)
        Dim myDataPoints As List(Of Double)
        Dim series_chart_xy As ChartXy
        Dim freq_series As ChartSeries
        Dim fcom_series As ChartSeries
        Dim bin_count As Double
        Dim data_range As Double
        Dim bin_width_exp As Double
        Dim bin_width As Double
        Dim min_bin As Double
        Dim max_bin As Double
        Dim break_width As Double
        Dim frequency_table As List(Of BreakRange)
        Dim num_digits As Integer
        Dim str_round_format As String

        ' Convert the data values by units
        data_values = dataset.ListDataValues()
        myDataPoints = New List(Of Double)
        For Each current_value As Double In data_values
            ' The statistics keep base values, but the histogram is drawn in the display unit
            ' chosen in the converter.
            If _unit_converter Is Nothing Then
                myDataPoints.Add(current_value)
            Else
                myDataPoints.Add(_unit_converter.ConvertFromBase(current_value))
            End If
        Next

        ' This is the ChartXy container and title set up in the designer. The chart must keep at
        ' least one container and one title.
        series_chart_xy = DirectCast(Me.chart_distribution.ChartPanel.ChartContainers(0), ChartXy)
        If _unit_converter IsNot Nothing Then
            series_chart_xy.Titles(0).Text = String.Format(My.Resources.UI_Strings.str_Distribution1, _unit_converter.TargetUnit)
        Else
            series_chart_xy.Titles(0).Text = My.Resources.UI_Strings.str_Distribution
        End If
        ' Removes both the placeholder points from the designer and the series from the previous
        ' update.
        series_chart_xy.ChartSeries.Clear()

        freq_series = New ChartSeries(My.Resources.UI_Strings.str_Frequency, SeriesType.Column)
        fcom_series = New ChartSeries(My.Resources.UI_Strings.str_Frequency, SeriesType.Line)
        ' With no points only the empty column series is added. Returning here also keeps the Max
        ' and Min calls below from running on an empty list, which would throw.
        If myDataPoints.Count < 1 Then
            series_chart_xy.ChartSeries.Add(freq_series)
            Exit Sub
        End If

        myDataPoints.Sort()
        ' Sturges' rule picks the bin count from the number of points. For 10 points, 1 + 3.322 ×
        ' 1 = 4.32 rounds to 4 bins. For 100 points, 7.64 rounds to 8. A single point gives
        ' Log10(1) = 0, so 1 bin, and the Max keeps the count at 1 or more.
        bin_count = Math.Max(Math.Round(1 + 3.322 * Math.Log10(myDataPoints.Count)), 1)
        data_range = myDataPoints.Max - myDataPoints.Min
        ' When all values are equal the range is 0. Log10(0) is negative infinity, and Pow(10,
        ' -Infinity) is 0, which the next line handles.
        bin_width_exp = Math.Pow(10, Math.Floor(Math.Log10(data_range)))
        ' bin_width is never above 1. A range of 1 or more, or a range of 0, gives 1. A smaller
        ' range gives the largest power of ten not above it: a range of 0.37 gives 0.1, and 0.05
        ' gives 0.01.
        bin_width = If(bin_width_exp >= 1 OrElse bin_width_exp = 0, 1, bin_width_exp)
        ' Widens the axis outward to whole multiples of bin_width. With bin_width 1, data from 2.3
        ' to 9.8 gives min_bin 2 and max_bin 10.
        min_bin = Math.Floor(myDataPoints.Min / bin_width) * bin_width
        max_bin = Math.Ceiling(myDataPoints.Max / bin_width) * bin_width
        break_width = (max_bin - min_bin) / bin_count
        ' A break wider than 1 is rounded up to a whole number, and the bin count is worked out
        ' again so the bins still cover min_bin to max_bin. For 0 to 50 with 4 bins, 12.5 becomes
        ' 13, and Ceiling(50 / 13) keeps 4 bins.
        If break_width > 1 Then
            break_width = Math.Ceiling(break_width)
            bin_count = Math.Ceiling((max_bin - min_bin) / break_width)
        End If

        ' Build the bins of the histogram
        frequency_table = New List(Of BreakRange)
        For break_index As Double = 0 To bin_count - 1
            Dim new_range As New BreakRange(min_bin + break_width * break_index, break_width)
            ' When every value is the same whole number, min_bin equals max_bin and break_width is
            ' 0. Each pass then builds a range with the same bounds, and this check keeps only one
            ' of them.
            If Not (frequency_table.Where(Function(f) f.Upper = new_range.Upper And f.Lower = new_range.Lower).Count() > 0) Then
                frequency_table.Add(new_range)
            End If
        Next

        ' Assign each data point to its bin
        For Each data_point As Double In myDataPoints
            For Each range As BreakRange In frequency_table
                If range.IsBetween(data_point) Then
                    ' IsBetween includes both ends, so a value on a shared edge would match two
                    ' bins. Leaving at the first match records each point in one bin only, the
                    ' earliest in list order.
                    Exit For
                End If
            Next
        Next

        num_digits = If(bin_width > 0, Convert.ToInt32(-Math.Log10(bin_width)) + 1, 0)
        str_round_format = String.Format("", New String("#"c, num_digits))

        For row_index As Integer = 0 To frequency_table.Count - 1
            freq_series.SeriesPoints.Add(New SeriesPoint(String.Format("", frequency_table(row_index).Lower.ToString(str_round_format), frequency_table(row_index).Upper.ToString(str_round_format)), frequency_table(row_index).Frequency))
            fcom_series.SeriesPoints.Add(New SeriesPoint(String.Format("", frequency_table(row_index).Lower.ToString(str_round_format), frequency_table(row_index).Upper.ToString(str_round_format)), frequency_table(row_index).Frequency))
        Next

        ' Add the series to the chart
        series_chart_xy.ChartSeries.Add(freq_series)
        ' The line series holds the same counts as the columns and is drawn over them.
        series_chart_xy.ChartSeries.Add(fcom_series)

    End Sub

    ''' <summary>
    ''' Sets the data set for BreakStatisticsCalculator
    ''' </summary>
    ''' <param name="values">List of data values.</param>
    Private Sub setDataPoints(values As List(Of Double))

        ' First, clear the current data set
        Me.grid_values.PrimaryGrid.Rows.Clear()

        ' Create a dataset
        For Each _item As Double In values
            Me.grid_values.PrimaryGrid.Rows.Add(New BreakStatisticsCalculatorGridRow(New AnnotatedDataValue(_item, "")))
        Next

        ' Update the data results
        Me.updateStatistics()
        Me.enforceBreak()

    End Sub

    ''' <summary>
    ''' Sets the data set for BreakStatisticsCalculator
    ''' </summary>
    ''' <param name="data_set">An AnnotatedDataSet from which to load data set.</param> 
    Private Sub setDataFromAnnotatedDataSet(ByVal data_set As AnnotatedDataSet)

        ' Clear the current data set
        Me.grid_values.PrimaryGrid.Rows.Clear()

        For Each dataVal As AnnotatedDataValue In data_set.DataValues
            Me.grid_values.PrimaryGrid.Rows.Add(New BreakStatisticsCalculatorGridRow(dataVal))
        Next

        Me.updateStatistics()
        Me.enforceBreak()

    End Sub

    ''' <summary>
    ''' Gets the data points corresponding to the current data set.
    ''' </summary>
    ''' <returns>List of data points.</returns>
    Private Function getDataPoints() As List(Of Double)
        Dim _data_points = New List(Of Double)()

        For Each _pointElement As GridRow In Me.grid_values.PrimaryGrid.Rows

            Dim _current_row = TryCast(_pointElement, BreakStatisticsCalculatorGridRow)

            If _current_row IsNot Nothing AndAlso Not _current_row.IsDeleted Then
                If _current_row.DataPoint.HasValue AndAlso Not _current_row.ReadOnly Then
                    _data_points.Add(_current_row.DataPoint.Value)
                End If
            End If

        Next

        Return _data_points
    End Function

    ''' <summary>
    ''' Creates an instance of AnnotatedDataSet based on the current values from the grid.
    ''' </summary>
    ''' <returns>An instance of AnnotatedDataSet.</returns>
    Public Function AnnotatedDataSetFromGrid() As AnnotatedDataSet
        Dim _dataset As AnnotatedDataSet
        Dim _value As Double?
        Dim current_grid As BreakStatisticsCalculatorGridRow

        _dataset = New AnnotatedDataSet()
        ' The description is taken from the rich text of the comment box.
        _dataset.Description = Me.rtb_comments.RichText

        ' Fetch the non-null values for the data points
        For Each grid_row As GridRow In Me.grid_values.PrimaryGrid.Rows

            current_grid = TryCast(grid_row, BreakStatisticsCalculatorGridRow)
            If current_grid IsNot Nothing AndAlso Not current_grid.IsDeleted Then
                _value = current_grid.DataPoint
                If _value.HasValue Then
                    ' A row counts only once DataPointTime is set and the row is not read-only.
                    ' getDataPoints does not check DataPointTime, so DataPoints can list rows that
                    ' the statistics leave out.
                    If current_grid.DataPointTime IsNot Nothing AndAlso Not current_grid.ReadOnly Then
                        _dataset.DataValues.Add(current_grid.DataPointTime)
                    End If
                End If
            End If

        Next

        Return _dataset
    End Function

#End Region

#Region "Event Handlers"

    ''' <summary>
    ''' Formats the statistics grid cells.
    ''' </summary>
    ''' <param name="sender">Sender object.</param>
    ''' <param name="e">Event args.</param>
    Private Sub grid_GetCellFormattedValue(sender As Object, e As GridGetCellFormattedValueEventArgs) Handles grid_stats.GetCellFormattedValue
        If TypeOf e.GridCell.GridColumn Is CalteNor.StromaSuperGrid.Columns.ColumnDouble Then
            ' A statistic that is NaN shows the cell's NullString instead of the text NaN.
            If Double.IsNaN(CDbl(e.GridCell.Value)) Then
                e.FormattedValue = e.GridCell.NullString
            End If
        End If
    End Sub

    ''' <summary>
    ''' Handles cell value changes.
    ''' </summary>
    ''' <param name="sender">Sender object.</param>
    ''' <param name="e">Event args.</param>
    Private Sub grid_values_CellValueChanged(sender As Object, e As GridCellValueChangedEventArgs) Handles grid_values.CellValueChanged
        Dim _current_row = TryCast(e.GridCell.GridRow, BreakStatisticsCalculatorGridRow)

        If _current_row IsNot Nothing Then
            If Not _current_row.DataPoint.HasValue Then
                ' A cleared value is stored as 0. The statistics never see it, because
                ' AnnotatedDataSetFromGrid skips rows whose DataPoint has no value.
                _current_row.DataPointTime = New AnnotatedDataValue(0.0, _current_row.Comment)
            Else
                _current_row.DataPointTime = New AnnotatedDataValue(_current_row.DataPoint.Value, _current_row.Comment)
            End If

            ' Update the statistics
            Me.updateStatistics()
            ' Enforce the last cell break
            Me.enforceBreak()
        End If

    End Sub

    ''' <summary>
    ''' Handles the selection event in the grid.
    ''' </summary>
    ''' <param name="sender">Sender object.</param>
    ''' <param name="e">Event args.</param>
    Private Sub grid_values_SelectionChanged(sender As Object, e As System.EventArgs) Handles grid_values.SelectionChanged
        ' Row deletion is enabled while any row or any cell is selected.
        Me.btn_delete_row.Enabled = Me.grid_values.PrimaryGrid.SelectedRowCount > 0 OrElse Me.grid_values.PrimaryGrid.SelectedCellCount > 0
    End Sub

    ''' <summary>
    ''' Handles deletion of a row.
    ''' </summary>
    ''' <param name="sender">Sender object.</param>
    ''' <param name="e">Event args.</param>
    Private Sub grid_values_RowDeleted(sender As Object, e As GridRowDeletedEventArgs) Handles grid_values.RowDeleted
        ' Recomputes after a row is flagged deleted. If the blank row was the one deleted,
        ' enforceBreak puts a new one back.
        Me.updateStatistics()
        Me.enforceBreak()
    End Sub

    ''' <summary>
    ''' Handles key up events.
    ''' </summary>
    ''' <param name="sender">Sender object.</param>
    ''' <param name="e">Event args.</param>
    Private Sub grid_values_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles grid_values.KeyUp
        Select Case e.KeyCode
            Case Keys.Delete
            Case Else
                Exit Sub
        End Select

    End Sub

    ''' <summary>
    ''' Handles pasting.
    ''' </summary>
    ''' <param name="sender">Sender object.</param>
    ''' <param name="e">Event args.</param>
    Private Sub btn_grid_paste_Click(sender As Object, e As System.EventArgs) Handles btn_grid_paste.Click
        Me.grid_values.PasteItemsIntoSelectedCells(Me.grid_values.PreventNonNumericPaste, False, False)
    End Sub

    ''' <summary>
    ''' Handles copying.
    ''' </summary>
    ''' <param name="sender">Sender object.</param>
    ''' <param name="e">Event args.</param>
    Private Sub btn_grid_copy_Click(sender As Object, e As System.EventArgs) Handles btn_grid_copy.Click
        DotNetBarExtensions.CopyCellsToClipboard(Me.grid_values.PrimaryGrid, ControlChars.Tab)
    End Sub

    ''' <summary>
    ''' Handles deleting.
    ''' </summary>
    ''' <param name="sender">Sender object.</param>
    ''' <param name="e">Event args.</param>
    Private Sub btn_clear_selection_Click(sender As Object, e As System.EventArgs) Handles btn_clear_selection.Click
        ' Clearing can empty the last value, and enforceBreak then finds the trailing blank row
        ' already present.
        Me.grid_values.DeleteSelectedItems()
        Me.updateStatistics()
        Me.enforceBreak()
    End Sub

    ''' <summary>
    ''' Handles deleting.
    ''' </summary>
    ''' <param name="sender">Sender object.</param>
    ''' <param name="e">Event args.</param>
    Private Sub btn_delete_row_Click(sender As Object, e As System.EventArgs) Handles btn_delete_row.Click
        ' The removed rows may include the blank trailing row, which enforceBreak then restores.
        Me.grid_values.RemoveSelectedRows()
        Me.updateStatistics()
        Me.enforceBreak()
    End Sub

    ''' <summary>
    ''' Handles the help button press.
    ''' </summary>
    ''' <param name="sender">Sender object.</param>
    ''' <param name="e">Event args.</param>
    Private Sub button_help_Click(sender As Object, e As System.EventArgs)
        AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_STATISTICS_WINDOW)
    End Sub

    ''' <summary>
    ''' Handles the OK button press.
    ''' </summary>
    ''' <param name="sender">Sender object.</param>
    ''' <param name="e">Event args.</param>
    Private Sub ButtonOK_Click(sender As Object, e As System.EventArgs) Handles ButtonOK.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Handles the cancel button press.
    ''' </summary>
    ''' <param name="sender">Sender object.</param>
    ''' <param name="e">Event args.</param>
    Private Sub ButtonCancel_Click(sender As Object, e As System.EventArgs) Handles ButtonCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    Private Sub ButtonExit_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

#End Region

    ''' <summary>
    ''' Describes a bin of the distribution chart and the data points that fall into it.
    ''' </summary>
    Partial Private Class BreakRange
        Private _upper As Double
        Private _lower As Double
        Private _bin_data As List(Of Double)

        ''' <summary>The bin from lower to lower + width, empty.</summary>
        Public Sub New(ByVal lower As Double, ByVal width As Double)
            Me._lower = lower
            Me._upper = lower + width
            Me._bin_data = New List(Of Double)
        End Sub

        Public Property Upper() As Double
            Get
                Return Me._upper
            End Get
            Set(ByVal value As Double)
                Me._upper = value
            End Set
        End Property

        Public Property Lower() As Double
            Get
                Return Me._lower
            End Get
            Set(ByVal value As Double)
                Me._lower = value
            End Set
        End Property

        Public ReadOnly Property Frequency() As Integer
            Get
                Return Me._bin_data.Count
            End Get
        End Property

        Public ReadOnly Property BinData() As List(Of Double)
            Get
                Return Me._bin_data
            End Get
        End Property

#Region "methods"
        ''' <summary>
        ''' This test has a side effect: a match adds the value to BinData and so raises Frequency.
        ''' Call it once per point and bin.
        ''' </summary>
        Public Function IsBetween(ByVal value As Double) As Boolean

            If value >= Me.Lower Then

                If value <= Me.Upper Then
                    Me._bin_data.Add(value)
                    Return True
                End If

            End If

            Return False
        End Function
#End Region

    End Class

    ''' <summary>
    ''' A row of the data entry grid.
    ''' </summary>
    Partial Private Class BreakStatisticsCalculatorGridRow
        Inherits GridRow

        Private _last_annotated_data_point As AnnotatedDataValue

        ''' <summary>An empty row (the row new values are typed into).</summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>A row holding the value, its comment and its time (cells 0, 1 and 2).</summary>
        Public Sub New(ByVal dataValue As AnnotatedDataValue)
            MyBase.New(dataValue.Value, dataValue.Comment, dataValue.TimeString)
            Me._last_annotated_data_point = dataValue
        End Sub

        ''' <summary>
        ''' Gets or sets the data point in the form of an AnnotatedDataValue.
        ''' </summary>
        Public Property DataPointTime() As AnnotatedDataValue
            Get
                Return Me._last_annotated_data_point
            End Get
            Set(value As AnnotatedDataValue)
                ' An equal value leaves the timestamp cell untouched. Assigning Nothing clears the
                ' stored value but keeps the old timestamp text.
                If Me._last_annotated_data_point IsNot Nothing AndAlso Me._last_annotated_data_point.Equals(value) Then
                    ' Ignore unchanged values
                Else
                    Me._last_annotated_data_point = value
                    If Me._last_annotated_data_point IsNot Nothing Then
                        Me.Cells(2).Value = Me._last_annotated_data_point.TimeString
                    End If
                End If
            End Set
        End Property

        ''' <summary>
        ''' Gets the current data point from the associated cell [0].
        ''' </summary>
        ''' <returns>The current data point.</returns>
        Public ReadOnly Property DataPoint() As Double?
            Get
                ' An empty value cell gives Nothing rather than 0, which is how the blank trailing
                ' row is told apart from a real zero.
                If Me.Cells(0).Value Is Nothing Then
                    Return Nothing
                Else
                    Return CDbl(Me.Cells(0).Value)
                End If
            End Get
        End Property

        ''' <summary>
        '''  Gets the comment from the associated cell [1].
        ''' </summary>
        ''' <returns> The comment. </returns>
        Public ReadOnly Property Comment() As String
            Get
                ' Returns an empty string, never Nothing, so new AnnotatedDataValue instances
                ' always get a comment string.
                If Me.Cells(1).Value IsNot Nothing Then
                    Return Me.Cells(1).Value.ToString()
                End If
                Return String.Empty
            End Get
        End Property

        ''' <summary>
        '''  Gets the time associated with the data point from the associated cell [2].
        ''' </summary>
        Public ReadOnly Property Time() As String
            Get
                If Me.Cells(2).Value IsNot Nothing Then
                    Return Me.Cells(2).Value.ToString()
                End If
                Return String.Empty
            End Get
        End Property

        ''' <summary>
        ''' Writes the row index into the row header.
        ''' </summary>
        Public Sub setTimeStamp()
            Me.RowHeaderText = Me.RowIndex.ToString()
        End Sub

    End Class

End Class
