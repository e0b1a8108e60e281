' Hosts a chart that keeps named data series in base units and redraws them through optional
' per-axis unit converters, with a mouse-driven crosshair and tooltip. Callers first run
' SetupChart to give axis names, converters and log-scale flags, then add, update or remove
' series. Each change runs BuildChart, which copies every stored series into the chart and
' converts its values unless base units are on display. The axis limit setters convert values the
' same way and rebuild the chart. On each mouse move the pointer is mapped to data values,
' optionally snapped to the nearest series (point, line or cubic spline), and shown in a tooltip
' whose decimal places grow as the value shrinks.
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Math.Units
Imports UUBase.Extensions

Public Class NewUnitGraphingControl
    Implements System.ComponentModel.INotifyPropertyChanged

#Region "Local Variables"
    ''' <summary>
    ''' Converts this axis's values between base and target units. When it is Nothing, values pass
    ''' through unchanged and no unit text is shown.
    ''' </summary>
    Private _xAxisUnitConverter As UnitConverter
    Private _yAxisUnitConverter As UnitConverter
    ''' <summary>
    ''' Axis names that fill the axis titles in ConfigureChart and label the tooltip lines in
    ''' DisplayToolTip.
    ''' </summary>
    Private _xAxis As String, _yAxis As String

    ''' <summary>
    ''' Master copies of the series, keyed by name, holding values as supplied (base units). The
    ''' chart itself only shows the converted copies that AddChartSeries makes from these.
    ''' </summary>
    Private _chartSeries As Dictionary(Of String, System.Windows.Forms.DataVisualization.Charting.Series)
#End Region

#Region "Configuration"
    ''' <summary>
    ''' When True, axis limits, plotted points and unit labels use the converters' base units; when
    ''' False, their target units.
    ''' </summary>
    Private _DisplayBaseUnits As Boolean
    Public Const PI_DISPLAY_BASE_UNITS As String = "DisplayBaseUnits"

    Private _ShowUnits As Boolean
    Public Const PI_SHOW_UNITS As String = "ShowUnits"
    Private _ShowToolTip As Boolean
    Public Const PI_SHOW_TOOLTIP As String = "ShowTooltip"
    Private _LockToolTipToData As Boolean
    Public Const PI_LOCK_TOOLTIP_TO_DATA As String = "LockToolTipToData"
    ''' <summary>
    ''' LegendInsideChartAreas records whether the legend is docked inside the chart area;
    ''' HideTooltipTitle drops the series-name line from the tooltip.
    ''' </summary>
    Private _LegendInsideChartAreas As Boolean, _HideTooltipTitle As Boolean
    Public Const PI_HIDE_TOOLTIP_TITLE As String = "HidetooltipTitle"

    ''' <summary>
    ''' Last pointer position fully handled by Chart1_MouseMove, so repeated events at the same
    ''' pixel skip all recomputation.
    ''' </summary>
    Private _cachePoint As System.Drawing.Point
#End Region

#Region "Properties"
    ''' <summary>
    ''' Created on first access, so the dictionary is never Nothing for the other members.
    ''' </summary>
    Private ReadOnly Property ChartSeries() As Dictionary(Of String, System.Windows.Forms.DataVisualization.Charting.Series)
        Get
            If _chartSeries Is Nothing Then
                _chartSeries = New Dictionary(Of String, System.Windows.Forms.DataVisualization.Charting.Series)
            End If
            Return _chartSeries
        End Get
    End Property

    Public ReadOnly Property Chart() As System.Windows.Forms.DataVisualization.Charting.Chart
        Get
            Return Chart1
        End Get
    End Property

    ''' <summary>
    ''' This property, Title and Legend each index element 0, so the chart must hold at least one
    ''' chart area, title and legend or these accessors throw.
    ''' </summary>
    Public ReadOnly Property ChartArea() As System.Windows.Forms.DataVisualization.Charting.ChartArea
        Get
            Return Me.Chart.ChartAreas(0)
        End Get
    End Property

    Public ReadOnly Property XAxis() As System.Windows.Forms.DataVisualization.Charting.Axis
        Get
            Return Me.ChartArea.AxisX
        End Get
    End Property

    Public ReadOnly Property YAxis() As System.Windows.Forms.DataVisualization.Charting.Axis
        Get
            Return Me.ChartArea.AxisY
        End Get
    End Property

    Public ReadOnly Property CursorX() As System.Windows.Forms.DataVisualization.Charting.Cursor
        Get
            Return Me.ChartArea.CursorX
        End Get
    End Property

    Public ReadOnly Property CursorY() As System.Windows.Forms.DataVisualization.Charting.Cursor
        Get
            Return Me.ChartArea.CursorY
        End Get
    End Property

    Public ReadOnly Property Title() As System.Windows.Forms.DataVisualization.Charting.Title
        Get
            Return Me.Chart.Titles(0)
        End Get
    End Property

    Public ReadOnly Property Legend() As System.Windows.Forms.DataVisualization.Charting.Legend
        Get
            Return Me.Chart.Legends(0)
        End Get
    End Property

    Public Property DisplayBaseUnits() As Boolean
        Get
            Return _DisplayBaseUnits
        End Get
        Set(ByVal value As Boolean)
            ' Re-expresses the current limits in the newly chosen unit system through the XMin,
            ' XMax, YMin and YMax setters, and any limit change those setters accept also rebuilds
            ' the chart. Minimum is assigned before maximum, and each setter checks the new value
            ' against the other limit's current value.
            If value <> _DisplayBaseUnits Then
                _DisplayBaseUnits = value

                If _xAxisUnitConverter IsNot Nothing Then
                    If _DisplayBaseUnits Then
                        Me.XMin = _xAxisUnitConverter.ConvertToBase(Me.XMin)
                        Me.XMax = _xAxisUnitConverter.ConvertToBase(Me.XMax)
                    Else
                        Me.XMin = _xAxisUnitConverter.ConvertFromBase(Me.XMin)
                        Me.XMax = _xAxisUnitConverter.ConvertFromBase(Me.XMax)
                    End If
                End If

                If _yAxisUnitConverter IsNot Nothing Then
                    If _DisplayBaseUnits Then
                        Me.YMin = _yAxisUnitConverter.ConvertToBase(Me.YMin)
                        Me.YMax = _yAxisUnitConverter.ConvertToBase(Me.YMax)
                    Else
                        Me.YMin = _yAxisUnitConverter.ConvertFromBase(Me.YMin)
                        Me.YMax = _yAxisUnitConverter.ConvertFromBase(Me.YMax)
                    End If
                End If

                ' The event name comes from resources, not from the PI_ constants declared above.
                Me.OnPropertyChanged(My.Resources.sDisplayBaseUnits)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns the axis minimum as stored on the axis, in the units currently on display.
    ''' </summary>
    Public Property XMin() As Double
        Get
            Return Me.XAxis.Minimum
        End Get
        Set(ByVal value As Double)
            Dim newValue As Double
            ' The incoming value is treated as base units and converted to target units, unless
            ' base units are on display or no converter is set.
            If DisplayBaseUnits OrElse _xAxisUnitConverter Is Nothing Then
                newValue = value
            Else
                newValue = _xAxisUnitConverter.ConvertFromBase(value)
            End If

            ' The change is applied only when it differs from the current minimum, lies below
            ' XMax, and is positive on a logarithmic axis, because ConfigureAxis takes the
            ' logarithm of the minimum.
            If (Not Me.XAxis.Minimum.EffectivelyEquals(newValue) AndAlso
                value < (Me.XMax) AndAlso
                Not (value <= 0 AndAlso Me.XAxis.IsLogarithmic)) Then

                Me.XAxis.Minimum = newValue
                Me.BuildChart()
            End If
        End Set
    End Property

    Public Property XMax() As Double
        Get
            Return Me.XAxis.Maximum
        End Get
        Set(ByVal value As Double)
            Dim newX As Double
            If DisplayBaseUnits OrElse _xAxisUnitConverter Is Nothing Then
                newX = value
            Else
                newX = _xAxisUnitConverter.ConvertFromBase(value)
            End If

            If Not Me.XAxis.Maximum.EffectivelyEquals(newX) AndAlso
               value > (Me.XMin) Then

                Me.XAxis.Maximum = newX
                ' Annotation 0 is pinned horizontally to the axis maximum, so the chart must
                ' contain at least one annotation.
                Chart1.Annotations(0).X = newX
                Me.BuildChart()
            End If
        End Set
    End Property

    Public Property YMin() As Double
        Get
            Return Me.YAxis.Minimum
        End Get
        Set(ByVal value As Double)
            Dim newY As Double
            If DisplayBaseUnits OrElse _yAxisUnitConverter Is Nothing Then
                newY = value
            Else
                newY = _yAxisUnitConverter.ConvertFromBase(value)
            End If

            ' Same guard as XMin: changed, below the maximum, and positive on a logarithmic axis.
            If Not Me.YAxis.Minimum.EffectivelyEquals(newY) AndAlso
               newY < (Me.YMax) AndAlso
               Not (newY <= 0 AndAlso Me.YAxis.IsLogarithmic) Then

                Me.YAxis.Minimum = newY
                Me.BuildChart()
            End If
        End Set
    End Property

    Public Property YMax() As Double
        Get
            Return Me.YAxis.Maximum
        End Get
        Set(ByVal value As Double)
            Dim newY As Double
            If DisplayBaseUnits OrElse _yAxisUnitConverter Is Nothing Then
                newY = value
            Else
                newY = _yAxisUnitConverter.ConvertFromBase(value)
            End If

            If Not Me.YAxis.Maximum.EffectivelyEquals(newY) AndAlso
               newY > (Me.YMin) Then

                Me.YAxis.Maximum = newY
                ' Annotation 1 follows the Y maximum vertically, so the chart needs at least two
                ' annotations.
                Chart1.Annotations(1).Y = newY
                Me.BuildChart()
            End If
        End Set
    End Property

    Public Property ShowUnits() As Boolean
        Get
            Return _ShowUnits
        End Get
        Set(ByVal value As Boolean)
            If value <> _ShowUnits Then
                _ShowUnits = value
                ' A rebuild is needed because the axis titles include or omit unit text depending
                ' on this flag.
                Me.BuildChart()
            End If
        End Set
    End Property

    Public Property ShowTooltip() As Boolean
        Get
            Return _ShowToolTip
        End Get
        Set(ByVal value As Boolean)
            ' Read on every mouse move, so toggling needs no redraw, only the notification.
            If value <> _ShowToolTip Then
                _ShowToolTip = value
                Me.OnPropertyChanged(My.Resources.sShowTooltip)
            End If
        End Set
    End Property

    Public Property LockToolTipToData() As Boolean
        Get
            Return _LockToolTipToData
        End Get
        Set(ByVal value As Boolean)
            ' When True, the tooltip and horizontal cursor snap to the nearest series; when False,
            ' they report the raw pointer position.
            If value <> _LockToolTipToData Then
                _LockToolTipToData = value
                Me.OnPropertyChanged(My.Resources.sLockTooltipToData)
            End If
        End Set
    End Property

    Public Property ShowLegend() As Boolean
        Get
            Return Me.Legend.Enabled
        End Get
        Set(ByVal value As Boolean)
            Me.Legend.Enabled = value
        End Set
    End Property

    Public Property LegendInsideChartAreas() As Boolean
        Get
            Return _LegendInsideChartAreas
        End Get
        Set(ByVal value As Boolean)
            If value <> _LegendInsideChartAreas Then
                _LegendInsideChartAreas = value
                ' Giving the legend the chart area's name places it inside that area; an empty
                ' name leaves it outside, docked to the chart.
                If _LegendInsideChartAreas Then
                    Me.Legend.DockedToChartArea = Me.ChartArea.Name
                Else
                    Me.Legend.DockedToChartArea = String.Empty
                End If
            End If
        End Set
    End Property

    Public Property LegendDocking() As System.Windows.Forms.DataVisualization.Charting.Docking
        Get
            Return Me.Legend.Docking
        End Get
        Set(ByVal value As System.Windows.Forms.DataVisualization.Charting.Docking)
            Me.Legend.Docking = value
        End Set
    End Property

    Public Property LegendAlignment() As StringAlignment
        Get
            Return Me.Legend.Alignment
        End Get
        Set(ByVal value As StringAlignment)
            Me.Legend.Alignment = value
        End Set
    End Property

    Public Property HideTooltipTitle() As Boolean
        Get
            Return _HideTooltipTitle
        End Get
        Set(ByVal value As Boolean)
            If value <> _HideTooltipTitle Then
                _HideTooltipTitle = value
                Me.OnPropertyChanged(My.Resources.sHideTooltipTitle)
            End If
        End Set
    End Property
#End Region

#Region "Methods"
    ''' <summary>
    ''' Adds a series under a new name; if the name already exists, the call does nothing and the
    ''' first series is kept. A colour of Nothing (Color.Empty) becomes blue. A negative size falls
    ''' back to a marker size of 5 for point series or a line width of 1 for the others.
    ''' </summary>
    Public Sub AddSeries(ByVal series_name As String,
                         Optional ByVal color As System.Drawing.Color = Nothing,
                         Optional ByVal type As SeriesType = SeriesType.Spline,
                         Optional ByVal points As List(Of Point2) = Nothing,
                         Optional ByVal show_in_legend As Boolean = True,
                         Optional ByVal size As Integer = -1) 'Custom Line on Point Size

        If ChartSeries.ContainsKey(series_name) Then
            Exit Sub
        End If

        ' The second argument gives each point one Y value, and only YValues(0) is read anywhere
        ' else.
        Dim newSeries As New System.Windows.Forms.DataVisualization.Charting.Series(series_name, 1)
        newSeries.IsVisibleInLegend = show_in_legend

        Dim ChartType As System.Windows.Forms.DataVisualization.Charting.SeriesChartType
        Select Case type
            Case SeriesType.Point
                ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Point

            Case SeriesType.Line
                ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Line

            Case Else
                ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Spline
        End Select
        newSeries.ChartType = ChartType

        If type = SeriesType.Point Then
            ' For point series the size is the marker size; for line and spline series it is the
            ' border (line) width.
            newSeries.MarkerSize = If(size < 0, 5, size)
            newSeries.MarkerColor = If(color = Nothing, System.Drawing.Color.Blue, color)
        Else
            newSeries.BorderWidth = If(size < 0, 1, size)
            newSeries.Color = If(color = Nothing, System.Drawing.Color.Blue, color)
        End If

        ' The series is stored only here, so a call with points Nothing discards the series it
        ' just built and leaves the chart unchanged.
        If points IsNot Nothing Then
            For Each p In points
                newSeries.Points.AddXY(p.x, p.y)
            Next
            ChartSeries.Add(series_name, newSeries)
            BuildChart()
        End If

    End Sub

    ''' <summary>
    ''' Restyles an existing series or, if the name is unknown, hands every argument to AddSeries
    ''' unchanged.
    ''' </summary>
    Public Sub UpdateSeries(ByVal series_name As String,
                         Optional ByVal color As System.Drawing.Color = Nothing,
                         Optional ByVal type As SeriesType = SeriesType.Spline,
                         Optional ByVal points As List(Of Point2) = Nothing,
                         Optional ByVal show_in_legend As Boolean = True,
                         Optional ByVal size As Integer = -1) 'Custom Line on Point Size

        If Not ChartSeries.ContainsKey(series_name) Then
            Me.AddSeries(series_name, color, type, points, show_in_legend, size)
            Exit Sub
        End If

        With ChartSeries(series_name)
            ' MarkerColor is set for every type, so line and spline series also carry the colour
            ' on their markers.
            .MarkerColor = If(color = Nothing, System.Drawing.Color.Blue, color)
            .IsVisibleInLegend = show_in_legend

            Dim ChartType As System.Windows.Forms.DataVisualization.Charting.SeriesChartType
            Select Case type
                Case SeriesType.Point
                    ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Point

                Case SeriesType.Line
                    ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Line

                Case Else
                    ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Spline
            End Select
            .ChartType = ChartType

            If type = SeriesType.Point Then
                .MarkerSize = If(size < 0, 5, size)
                .MarkerColor = If(color = Nothing, System.Drawing.Color.Blue, color)
            Else
                .BorderWidth = If(size < 0, 1, size)
                .Color = If(color = Nothing, System.Drawing.Color.Blue, color)
            End If

            ' Old points are replaced only when new ones are given. Styling-only updates skip
            ' BuildChart, so they appear at the next rebuild caused by some other change.
            If points IsNot Nothing Then
                .Points.Clear()
                For Each p In points
                    .Points.AddXY(p.x, p.y)
                Next
                Me.BuildChart()
            End If
        End With

    End Sub

    Public Sub RemoveSeries(ByVal name As String)
        ' Unknown names are ignored, without a rebuild.
        If Not ChartSeries.ContainsKey(name) Then
            Exit Sub
        End If

        ChartSeries.Remove(name)
        Me.BuildChart()
    End Sub

    Public Sub ClearChartSeries()
        ChartSeries.Clear()
        Me.BuildChart()
    End Sub

    ''' <summary>
    ''' The only redraw path: drop the previous chart copies, refresh the titles, set the log-axis
    ''' offsets from the current minimums, then re-add a converted copy of every stored series.
    ''' </summary>
    Private Sub BuildChart()
        Me.ClearSeries()
        Me.ConfigureChart()
        Me.ConfigureAxes()
        ' The ChartSeries property creates the dictionary on demand, so this test always passes.
        If ChartSeries IsNot Nothing Then
            For Each series In ChartSeries
                AddChartSeries(series.Value)
            Next
        End If
    End Sub

    Private Sub ConfigureChart()
        Me.Visible = True
        ' Both titles use the XAxisLabel format: the axis name plus a unit part, built from
        ' UnitString only when ShowUnits is on and a converter exists. Otherwise the unit part is
        ' empty.
        Me.XAxis.Title = String.Format(My.Resources.XAxisLabel, _xAxis, If(ShowUnits AndAlso _xAxisUnitConverter IsNot Nothing, String.Format(My.Resources.UnitString, If(_DisplayBaseUnits, _xAxisUnitConverter.BaseUnit, _xAxisUnitConverter.TargetUnit)), String.Empty))
        Me.YAxis.Title = String.Format(My.Resources.XAxisLabel, _yAxis, If(ShowUnits AndAlso _yAxisUnitConverter IsNot Nothing, String.Format(My.Resources.UnitString, If(_DisplayBaseUnits, _yAxisUnitConverter.BaseUnit, _yAxisUnitConverter.TargetUnit)), String.Empty))

    End Sub

    ''' <summary>
    ''' Builds a fresh chart series so that the conversion never alters the stored master copy. The
    ''' styling is copied field by field.
    ''' </summary>
    Private Sub AddChartSeries(ByVal series As System.Windows.Forms.DataVisualization.Charting.Series)
        Dim newSeries As System.Windows.Forms.DataVisualization.Charting.Series

        newSeries = New System.Windows.Forms.DataVisualization.Charting.Series(series.Name, 1)
        newSeries.MarkerColor = series.MarkerColor

        With newSeries
            .Color = series.Color
            .MarkerSize = series.MarkerSize
            .BorderWidth = series.BorderWidth
            .IsVisibleInLegend = series.IsVisibleInLegend
            .ChartType = series.ChartType
        End With

        If series.Points IsNot Nothing AndAlso series.Points.Count > 0 Then
            For Each dp As System.Windows.Forms.DataVisualization.Charting.DataPoint In series.Points
                ' X and Y are converted separately with their own converters. A point is plotted
                ' as stored when base units are on display or the axis has no converter.
                Dim xValue As Double = If(_DisplayBaseUnits OrElse _xAxisUnitConverter Is Nothing, dp.XValue, _xAxisUnitConverter.ConvertFromBase(dp.XValue))
                Dim yValue As Double = If(_DisplayBaseUnits OrElse _yAxisUnitConverter Is Nothing, dp.YValues(0), _yAxisUnitConverter.ConvertFromBase(dp.YValues(0)))
                newSeries.Points.Add(New System.Windows.Forms.DataVisualization.Charting.DataPoint(xValue, yValue))
            Next
        End If

        Me.Chart.Series.Add(newSeries)
    End Sub

    Private Sub ClearSeries()
        ' Removes series from the end down to index 1, so that earlier indices do not shift.
        ' Series 0 is never removed or rebuilt, which is why the mouse search also starts at 1.
        If Chart.Series.Count > 1 Then
            For x As Integer = Chart.Series.Count - 1 To 1 Step -1
                Chart.Series.RemoveAt(x)
            Next
        End If
    End Sub

    Private Sub ConfigureAxes()
        Me.ConfigureAxis(Me.XAxis)
        Me.ConfigureAxis(Me.YAxis)
    End Sub

    ''' <summary>
    ''' Aligns grid lines, tick marks and the cursor on a logarithmic axis to whole powers of ten;
    ''' linear axes are left alone.
    ''' </summary>
    Private Sub ConfigureAxis(ByVal a_axis As System.Windows.Forms.DataVisualization.Charting.Axis)
        Dim PowerOfTen As Double

        If Not a_axis.IsLogarithmic Then
            Exit Sub
        End If
        ' Needs a positive minimum, which the minimum setters enforce on logarithmic axes.
        PowerOfTen = Math.Log10(a_axis.Minimum)

        ' Intervals on a log axis run in exponent space. For a minimum of 20, PowerOfTen is about
        ' 1.301 and the offset about 0.699, so the first major line lands at exponent 2, that is
        ' 100.
        a_axis.IntervalOffset = Math.Ceiling(PowerOfTen) - PowerOfTen
        a_axis.MajorGrid.IntervalOffset = Math.Ceiling(PowerOfTen) - PowerOfTen
        a_axis.MajorTickMark.IntervalOffset = Math.Ceiling(PowerOfTen) - PowerOfTen

        ' Starting minor lines one decade earlier: with the same minimum of 20, the offset is
        ' about -0.301.
        a_axis.MinorGrid.IntervalOffset = Math.Ceiling(PowerOfTen) - PowerOfTen - 1
        a_axis.MinorTickMark.IntervalOffset = Math.Ceiling(PowerOfTen) - PowerOfTen - 1

        If a_axis Is Me.XAxis Then
            ' Gives the cursor the same offset as the grid, so its positions line up with the same
            ' decades.
            CursorX.IntervalOffset = Math.Ceiling(PowerOfTen) - PowerOfTen
        Else
            CursorY.IntervalOffset = Math.Ceiling(PowerOfTen) - PowerOfTen
        End If
    End Sub

    ''' <summary>
    ''' Stores the axis names, converters and display mode directly. Existing limits are not
    ''' converted and no PropertyChanged is raised. Until this runs, the converters are Nothing and
    ''' points are plotted as stored.
    ''' </summary>
    Public Sub SetupChart(ByVal title As String,
                          ByVal x_axis As String,
                          ByVal x_axis_unit_converter As UnitConverter,
                          ByVal logarithmic_x_axis As Boolean,
                          ByVal y_axis As String,
                          ByVal y_axis_unit_converter As UnitConverter,
                          ByVal logarithmic_y_axis As Boolean,
                          ByVal display_base_units As Boolean)
        _xAxis = x_axis
        _yAxis = y_axis
        _DisplayBaseUnits = display_base_units
        _xAxisUnitConverter = x_axis_unit_converter
        _yAxisUnitConverter = y_axis_unit_converter

        If String.IsNullOrEmpty(title) Then
            ' An empty title hides the title, but a non-empty one does not make it visible again.
            Me.Title.Visible = False
        End If
        Me.Title.Text = title
        Me.ConfigureChart()

        ' The log flags are set before BuildChart so that its ConfigureAxes call sees them.
        Me.XAxis.IsLogarithmic = logarithmic_x_axis
        Me.YAxis.IsLogarithmic = logarithmic_y_axis

        Me.BuildChart()
    End Sub

    Private Sub Chart1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Chart1.MouseMove
        Dim curPosition As System.Drawing.Point = New System.Drawing.Point(e.X, e.Y)
        Dim dX As Double, dY As Double

        ' With tooltips off, each move hides everything, so turning ShowTooltip off takes effect
        ' on the next move.
        If Not Me.ShowTooltip Then
            Me.HideTooltipAndCursors()
            ToolTip1.Active = False
            Exit Sub
        ElseIf _cachePoint = curPosition Then
            Exit Sub
        End If

        Dim minDistance As Double = Double.PositiveInfinity
        Dim curDistance As Double
        Dim minSeries As System.Windows.Forms.DataVisualization.Charting.Series = Nothing
        Dim minPoint As System.Windows.Forms.DataVisualization.Charting.DataPoint = Nothing

        Try
            ' A probe conversion; if the axis cannot yet map values to pixels, it throws, and the
            ' tooltip and cursors stay hidden.
            Me.XAxis.ValueToPixelPosition(Me.XMax)
        Catch ex As Exception
            HideTooltipAndCursors()
            ToolTip1.Active = False
            Exit Sub
        End Try

        Dim right As Double = Me.XAxis.ValueToPixelPosition(Me.XAxis.Maximum)
        Dim left As Double = Me.XAxis.ValueToPixelPosition(Me.XAxis.Minimum)
        Dim top As Double = Me.YAxis.ValueToPixelPosition(Me.YAxis.Maximum)
        Dim bottom As Double = Me.YAxis.ValueToPixelPosition(Me.YAxis.Minimum)

        ' The pointer must be strictly inside the plot area, with a one-pixel margin on the left
        ' and right edges; anywhere else hides the tooltip and cursors.
        If curPosition.X >= right - 1 OrElse
           curPosition.X <= left + 1 OrElse
           curPosition.Y <= top OrElse
           curPosition.Y >= bottom Then

            HideTooltipAndCursors()
            ToolTip1.Active = False
            Exit Sub
        End If

        ' An interval of 0 lets the cursors sit at any value instead of snapping to a grid. Width
        ' 1 restores lines that HideTooltipAndCursors set to width 0.
        CursorX.Interval = 0
        CursorY.Interval = 0
        CursorX.LineWidth = 1
        CursorX.SetCursorPixelPosition(curPosition, True)
        CursorY.LineWidth = 1

        dX = Me.XAxis.PixelPositionToValue(curPosition.X)
        ' On a logarithmic axis the code treats the returned value as a power of ten and raises 10
        ' to it to get the data value.
        If Me.XAxis.IsLogarithmic Then
            dX = 10 ^ dX
        End If
        dY = Me.YAxis.PixelPositionToValue(curPosition.Y)
        If Me.YAxis.IsLogarithmic Then
            dY = 10 ^ dY
        End If

        If Me.LockToolTipToData Then
            ' With zero or one stored series, the Y cursor and tooltip are hidden first; the
            ' search below shows them again whenever a series yields a distance.
            If Me.ChartSeries.Count = 1 OrElse Me.ChartSeries.Count = 0 Then
                HideTooltip()
            End If
            minSeries = Nothing
            minPoint = Nothing

            ' Calculate min distance to each series
            For i As Integer = 1 To Chart.Series.Count - 1
                ' Only the rebuilt copies are searched. Their points are already in displayed
                ' units, the same units as dX and dY.
                Dim series As System.Windows.Forms.DataVisualization.Charting.Series = Chart.Series(i)

                curDistance = pGetMinimumDistanceFromSeries(dX, dY, series)

                ' Distances differ by type: vertical for point and spline series, Euclidean for
                ' line series. NaN results are skipped, and the strict comparison keeps the
                ' earlier series on ties.
                If Not curDistance.EffectivelyEquals(Double.NaN) AndAlso curDistance < minDistance Then
                    minSeries = series
                    minDistance = curDistance
                    minPoint = pGetClosestPointOnSeries(dX, dY, series)
                End If
            Next

            If minSeries IsNot Nothing Then
                DisplayToolTip(minSeries.Name, dX, If(minPoint IsNot Nothing, minPoint.YValues(0), 0))
            End If
            ' Moves the horizontal cursor to the snapped Y value and refreshes the tooltip with
            ' that value.
            If minPoint IsNot Nothing Then
                CursorY.SetCursorPosition(minPoint.YValues(0))
                DisplayToolTip(minSeries.Name, dX, minPoint.YValues(0))
            End If
        Else
            ' Unlocked mode passes an empty name, so the tooltip omits the title line. The Y value
            ' is taken straight from the pixel position.
            DisplayToolTip(String.Empty, dX, YAxis.PixelPositionToValue(curPosition.Y))
            CursorY.SetCursorPixelPosition(curPosition, True)
        End If
        ' Updated only after a full pass, so early exits leave the previous position cached.
        _cachePoint = curPosition
    End Sub

    ''' <summary>
    ''' Returns how far the pointer is from a series, or NaN when that cannot be computed.
    ''' </summary>
    Private Function pGetMinimumDistanceFromSeries(ByVal a_x As Double,
                                                   ByVal a_y As Double,
                                                   ByVal a_series As System.Windows.Forms.DataVisualization.Charting.Series) As Double
        Try
            Select Case a_series.ChartType
                Case System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Point
                    Return pGetMinimumDistanceFromPointSeries(a_x, a_y, a_series)

                Case System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Line
                    Return pGetMinimumDistanceFromLineSeries(a_x, a_y, a_series)

                Case Else
                    ' A new spline is built from the series' points on each call, and the distance
                    ' is the vertical gap to the curve at the pointer's X.
                    Dim spline As New CubicSpline(a_series.Points.ToList())

                    Return Math.Abs(spline.GetValue(a_x) - a_y)
            End Select
        Catch ex As Exception
            ' Any failure, such as an X outside the spline's knots or an empty line series, hides
            ' the tooltip and cursors and returns NaN, which the caller skips.
            HideTooltipAndCursors()
            Return Double.NaN
        End Try
    End Function

    Private Function pGetDistance(ByVal p1 As DataVisualization.Charting.DataPoint, ByVal p2 As DataVisualization.Charting.DataPoint) As Double
        ' Measured in data units, not pixels, so on axes with very different scales one direction
        ' dominates.
        Return Math.Sqrt((p2.YValues(0) - p1.YValues(0)) ^ 2 + (p2.XValue - p1.XValue) ^ 2)
    End Function

    ''' <summary>
    ''' Returns the snap point for a series, or Nothing on failure or for an empty series.
    ''' </summary>
    Private Function pGetClosestPointOnSeries(ByVal a_x As Double,
                                              ByVal a_y As Double,
                                              ByVal a_series As System.Windows.Forms.DataVisualization.Charting.Series) As System.Windows.Forms.DataVisualization.Charting.DataPoint
        Dim result As System.Windows.Forms.DataVisualization.Charting.DataPoint

        Try
            Select Case a_series.ChartType
                Case System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Point
                    result = pGetClosestPointOnPointSeries(a_x, a_y, a_series)

                Case System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Line
                    result = pGetClosestPointOnLineSeries(a_x, a_y, a_series)

                Case Else
                    Dim yValue As Double
                    Dim spline As New CubicSpline(a_series.Points.ToList())

                    yValue = spline.GetValue(a_x)
                    ' For splines the snap point is the curve's value at the pointer's own X.
                    result = New System.Windows.Forms.DataVisualization.Charting.DataPoint(a_x, yValue)
            End Select
        Catch ex As Exception
            HideTooltipAndCursors()
            result = Nothing
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Chooses the point nearest in X alone, ignoring Y. On ties the earlier point wins: for points
    ''' at X 1, 4 and 6 and a pointer at X 5, both 4 and 6 are one away, and 4 is kept.
    ''' </summary>
    Private Function pGetClosestPointOnPointSeries(ByVal a_x As Double,
                                                   ByVal a_y As Double,
                                                   ByVal a_series As System.Windows.Forms.DataVisualization.Charting.Series) As System.Windows.Forms.DataVisualization.Charting.DataPoint
        Dim result As System.Windows.Forms.DataVisualization.Charting.DataPoint
        Dim minDist As Double
        Dim preMouse As New System.Windows.Forms.DataVisualization.Charting.DataPoint(a_x, a_y)

        Select Case True
            Case a_series.Points.Count = 0
                result = Nothing

            Case Else
                result = a_series.Points.First()
                minDist = Math.Abs(preMouse.XValue - result.XValue)

                For Each dp As System.Windows.Forms.DataVisualization.Charting.DataPoint In a_series.Points
                    Dim dist As Double = Math.Abs(preMouse.XValue - dp.XValue)

                    If dist < minDist Then
                        result = dp
                        minDist = dist
                    End If
                Next
        End Select

        Return result
    End Function

    ''' <summary>
    ''' The vertical gap between the pointer and the point nearest in X; NaN when the series is
    ''' empty.
    ''' </summary>
    Private Function pGetMinimumDistanceFromPointSeries(ByVal a_x As Double,
                                                        ByVal a_y As Double,
                                                        ByVal a_series As System.Windows.Forms.DataVisualization.Charting.Series) As Double
        Dim result As Double
        Dim preMouse As New System.Windows.Forms.DataVisualization.Charting.DataPoint(a_x, a_y)
        Dim closestPoint As System.Windows.Forms.DataVisualization.Charting.DataPoint

        Select Case True
            Case a_series.Points.Count = 0
                result = Double.NaN

            Case Else
                closestPoint = pGetClosestPointOnPointSeries(a_x, a_y, a_series)

                If closestPoint Is Nothing Then
                    result = Double.NaN
                Else
                    result = Math.Abs(preMouse.YValues(0) - closestPoint.YValues(0))
                End If
        End Select

        Return result
    End Function

    Private Function pGetMinimumDistanceFromLineSeries(ByVal a_x As Double,
                                                       ByVal a_y As Double,
                                                       ByVal a_series As System.Windows.Forms.DataVisualization.Charting.Series) As Double
        ' For an empty series this is Nothing, and the resulting exception is caught in
        ' pGetMinimumDistanceFromSeries.
        Dim closestPoint As System.Windows.Forms.DataVisualization.Charting.DataPoint = pGetClosestPointOnLineSeries(a_x, a_y, a_series)

        Return pGetDistance(New System.Windows.Forms.DataVisualization.Charting.DataPoint(a_x, a_y), New System.Windows.Forms.DataVisualization.Charting.DataPoint(closestPoint.XValue, closestPoint.YValues(0)))
    End Function

    Private Function pGetClosestPointOnLineSeries(ByVal a_x As Double,
                                                  ByVal a_y As Double,
                                                  ByVal a_series As System.Windows.Forms.DataVisualization.Charting.Series) As System.Windows.Forms.DataVisualization.Charting.DataPoint
        'Creates and returns the closest point to the line from the given point. This is used for showing the tooltip
        Dim result As DataVisualization.Charting.DataPoint
        Dim previous As System.Windows.Forms.DataVisualization.Charting.DataPoint, following As System.Windows.Forms.DataVisualization.Charting.DataPoint, preToMouseDistance As Double

        ' Find line closest to mouse location
        Select Case True
            Case a_series.Points.Count = 0
                result = Nothing

            ' A single point is returned unchanged, since there is no segment to project onto.
            Case a_series.Points.Count = 1
                result = a_series.Points(0)

            Case Else
                ' Sentinels at minus and plus infinity, so the first real point on either side
                ' replaces them.
                previous = New System.Windows.Forms.DataVisualization.Charting.DataPoint(Double.NegativeInfinity, 0)
                following = New System.Windows.Forms.DataVisualization.Charting.DataPoint(Double.PositiveInfinity, 0)

                For Each dp As DataVisualization.Charting.DataPoint In a_series.Points
                    ' An exact X match returns the stored point without projecting.
                    If dp.XValue.EffectivelyEquals(a_x) Then
                        Return dp
                    Else
                        ' previous becomes the largest X below the pointer and following the
                        ' smallest X above it. The points need not be sorted.
                        If dp.XValue < a_x AndAlso dp.XValue > previous.XValue Then
                            previous = dp
                        End If

                        If dp.XValue > a_x AndAlso dp.XValue < following.XValue Then
                            following = dp
                        End If
                    End If
                Next

                ' preToMouseDistance holds the slope of the segment between the two neighbours.
                preToMouseDistance = (following.YValues(0) - previous.YValues(0)) / (following.XValue - previous.XValue)

                ' The segment line is y = slope * x + yAxisOffset; the perpendicular through the
                ' pointer has slope -1/slope, and minDistanceXIntercept is its value at x = 0.
                Dim yAxisOffset As Double = following.YValues(0) - following.XValue * preToMouseDistance
                Dim minDistanceSlope As Double = -1 / preToMouseDistance
                Dim minDistanceXIntercept As Double = a_y - (a_x * minDistanceSlope)

                ' Where the two lines meet. For neighbours (0,0) and (2,2) and a pointer at (2,0):
                ' slope 1, offset 0, perpendicular slope -1, intercept 2, so x = 2 / 2 = 1 and y =
                ' 1. The foot is not clamped to the segment's ends.
                Dim x As Double = (minDistanceXIntercept - yAxisOffset) / (preToMouseDistance - minDistanceSlope)
                Dim y As Double = preToMouseDistance * x + yAxisOffset

                result = New System.Windows.Forms.DataVisualization.Charting.DataPoint(x, y)
        End Select

        Return result
    End Function

    ''' <summary>
    ''' Formats the tooltip text, choosing decimal places for each axis from the size of its value.
    ''' </summary>
    Private Sub DisplayToolTip(ByVal dlg_name As String,
                               ByVal dX As Double,
                               ByVal dY As Double)

        Dim xDensity As Integer
        Dim yDensity As Integer
        Dim densityValue As Double

        ' Density of the x axis
        densityValue = dX
        ' Values of 1 and above get 2 decimals. Smaller values get more: 0.5 gives floor(log10) =
        ' -1, then -3, so 3 decimals; 0.05 gives -2, then -4, so 4. Zero and negatives become 100
        ' and therefore 2 decimals.
        If densityValue <= 0 Then
            densityValue = 100
        End If
        If Double.IsInfinity(densityValue) Then
            xDensity = 2
        Else
            xDensity = CInt(Math.Floor(Math.Log10(densityValue))) - 2
        End If
        If xDensity < -2 Then
            xDensity = xDensity * -1
        Else
            xDensity = 2
        End If

        ' Density of the y axis
        densityValue = dY
        If densityValue <= 0 Then
            densityValue = 100
        End If
        If Double.IsInfinity(densityValue) Then
            yDensity = 2
        Else
            yDensity = CInt(Math.Floor(Math.Log10(densityValue))) - 2
        End If
        If yDensity < -2 Then
            yDensity = yDensity * -1
        Else
            yDensity = 2
        End If

        ' The name and its line break appear only when a name is given and HideTooltipTitle is
        ' off. Each unit is the converter's base or target unit, or empty without a converter.
        Dim tooltip As String = String.Format(My.Resources.ToolTipFormatLine,
                                If(dlg_name <> String.Empty AndAlso Not _HideTooltipTitle, dlg_name, String.Empty),
                                If(dlg_name <> String.Empty AndAlso Not _HideTooltipTitle, System.Environment.NewLine, String.Empty),
                                _xAxis,
                                Math.Round(dX, xDensity),
                                If(_xAxisUnitConverter IsNot Nothing, If(_DisplayBaseUnits, _xAxisUnitConverter.BaseUnit, _xAxisUnitConverter.TargetUnit), String.Empty),
                                System.Environment.NewLine,
                                _yAxis,
                                Math.Round(dY, yDensity),
                                If(_yAxisUnitConverter IsNot Nothing, If(_DisplayBaseUnits, _yAxisUnitConverter.BaseUnit, _yAxisUnitConverter.TargetUnit), String.Empty))
        ' The text is attached to Chart1 and the tooltip re-activated, because the hide paths
        ' deactivate it.
        ToolTip1.SetToolTip(Chart1, tooltip)
        ToolTip1.Active = True
    End Sub

    Private Sub HideTooltipAndCursors()
        ' Width 0 hides both cursor lines; Chart1_MouseMove sets them back to 1.
        CursorY.LineWidth = 0
        CursorX.LineWidth = 0
        ToolTip1.Active = False
    End Sub

    ''' <summary>
    ''' Unlike HideTooltipAndCursors, this leaves the vertical X cursor line showing.
    ''' </summary>
    Private Sub HideTooltip()
        ToolTip1.Active = False
        Me.CursorY.LineWidth = 0
    End Sub

    Private Sub ToolTip1_Draw(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawToolTipEventArgs) Handles ToolTip1.Draw
        ' Draws the default background, border and text, with the text laid out using
        ' TextBoxControl flags.
        e.DrawBackground()
        e.DrawBorder()
        e.DrawText(TextFormatFlags.TextBoxControl)
    End Sub

    Private Sub ToolTip1_Popup(ByVal sender As Object, ByVal e As System.Windows.Forms.PopupEventArgs) Handles ToolTip1.Popup
        Using stringFont As New System.Drawing.Font(My.Resources.DefaultFontName, 9)
        End Using
    End Sub

    'If that mouse leaves the graph and goes into another control, and
    'the graph jumps to a lower point than previous, it will leave the
    'the lower line. This will hide the line when the mouse leaves.
    Protected Overrides Sub OnMouseLeave(ByVal e As System.EventArgs)
        MyBase.OnMouseLeave(e)
        HideTooltipAndCursors()
    End Sub

    Public Sub Chart1_MouseLeave() Handles Chart1.MouseLeave
        ' Applies the same hiding when the pointer leaves Chart1 itself.
        Me.HideTooltipAndCursors()
    End Sub

#End Region

#Region " INotifyPropertyChanged Implementation "

    Public Event PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs) Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    Protected Sub OnPropertyChanged(ByVal propertyName As String)
        ' The setters for DisplayBaseUnits, ShowTooltip, LockToolTipToData and HideTooltipTitle
        ' raise this event; the axis limit and ShowUnits setters do not.
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub

#End Region

    Partial Private Class CubicSpline
        ''' <summary>
        ''' Knot X values in ascending order, their Y values, gaps where element i is X(i) - X(i -
        ''' 1) with element 0 unused, and second derivatives that stay zero at both ends.
        ''' </summary>
        Private _xValues As Double()
        Private _yValues As Double()
        Private _intervals As Double()
        Private _secondDerivatives As Double()

        ''' <summary>
        ''' The natural cubic spline through the series' points (taken in X order; their second
        ''' derivative is zero at both ends), as GetValue evaluates it.
        ''' </summary>
        Public Sub New(ByVal points As List(Of System.Windows.Forms.DataVisualization.Charting.DataPoint))
            Dim ordered = points.OrderBy(Function(p) p.XValue).ToList()
            Dim n As Integer = ordered.Count
            _xValues = ordered.Select(Function(p) p.XValue).ToArray()
            _yValues = ordered.Select(Function(p) p.YValues(0)).ToArray()
            _intervals = New Double(n - 1) {}
            _secondDerivatives = New Double(n - 1) {}
            For i As Integer = 1 To n - 1
                _intervals(i) = _xValues(i) - _xValues(i - 1)
            Next
            ' The unknowns are the second derivatives at the inner knots 1 .. n - 2.
            Dim m As Integer = n - 2
            ' With fewer than three points there are no inner knots; every second derivative stays
            ' zero, so GetValue interpolates linearly.
            If m < 1 Then Return
            ' Sized m + 1 and used from index 1, so each row's index matches its knot number.
            Dim lower(m) As Double, diagonal(m) As Double, upper(m) As Double, rhs(m) As Double
            For i As Integer = 1 To m
                lower(i) = _intervals(i)
                diagonal(i) = 2 * (_intervals(i) + _intervals(i + 1))
                upper(i) = _intervals(i + 1)
                ' Row i is the continuity condition lower * M(i-1) + diagonal * M(i) + upper *
                ' M(i+1) = rhs, with M(0) and M(n-1) fixed at zero. Points sharing an X give a
                ' zero interval, and the divisions then yield infinite or NaN terms.
                rhs(i) = 6 * ((_yValues(i + 1) - _yValues(i)) / _intervals(i + 1) - (_yValues(i) - _yValues(i - 1)) / _intervals(i))
            Next
            ' The solved second derivatives are left in rhs.
            SolveTridiagonal(lower, diagonal, upper, rhs, m)
            For i As Integer = 1 To m
                _secondDerivatives(i) = rhs(i)
            Next
        End Sub


        ''' <summary>
        ''' Thomas elimination without pivoting. With positive intervals each diagonal exceeds the
        ''' sum of its neighbours, which keeps it stable. lower(1) and upper(n) are never read,
        ''' matching the zero end derivatives.
        ''' </summary>
        Private Sub SolveTridiagonal(ByVal lower As Double(),
                                     ByVal diagonal As Double(),
                                     ByVal upper As Double(),
                                     ByRef rhs As Double(),
                                     ByVal n As Integer)
            Dim i As Integer

            For i = 2 To n
                ' lower(i) is overwritten with the elimination multiplier for row i.
                lower(i) = lower(i) / diagonal(i - 1)
                diagonal(i) = diagonal(i) - lower(i) * upper(i - 1)
                rhs(i) = rhs(i) - lower(i) * rhs(i - 1)
            Next
            ' Back substitution from the last row upward.
            rhs(n) = rhs(n) / diagonal(n)
            For i = n - 1 To 1 Step -1
                rhs(i) = (rhs(i) - upper(i) * rhs(i + 1)) / diagonal(i)
            Next
        End Sub

        ''' <summary>
        ''' Evaluates the spline only for X above the first knot and at most the last one. Outside
        ''' that range, index is 0 or one past the end, and the array accesses throw.
        ''' </summary>
        Public Function GetValue(ByVal x As Double) As Double
            Dim index As Integer = 0
            Dim previousX As Double = Double.MinValue

            For i As Integer = 0 To _xValues.Length - 1
                ' Finds the largest knot strictly below x; index is the knot after it, so the
                ' segment runs from knot index - 1 to knot index.
                If _xValues(i) < x AndAlso _xValues(i) > previousX Then
                    previousX = _xValues(i)
                    index = i + 1
                End If
            Next

            ' fromPrevious and toNext are the distances from x to the segment's left and right
            ' knots; they sum to the interval length.
            Dim fromPrevious As Double = x - previousX
            Dim toNext As Double = _intervals(index) - fromPrevious

            ' The standard piecewise cubic in these distances. With zero second derivatives it is
            ' linear: for knots (0,1) and (2,5) and x = 0.5, the result is (1 * 1.5 + 5 * 0.5) / 2
            ' = 2.
            Return ((-_secondDerivatives(index - 1) / 6 * (toNext + _intervals(index)) * fromPrevious + _yValues(index - 1)) * toNext +
                    (-_secondDerivatives(index) / 6 * (fromPrevious + _intervals(index)) * toNext + _yValues(index)) * fromPrevious) / _intervals(index)
        End Function
    End Class

    ''' <summary>
    ''' AddSeries and UpdateSeries draw any value other than Point and Line as a spline.
    ''' </summary>
    Public Enum SeriesType
        Point
        Line
        Spline
    End Enum

End Class
