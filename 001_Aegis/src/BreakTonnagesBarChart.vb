' Plots break tonnages and break radii as bar charts on the first chart container of
' ChartControl1. When DisplayBaseUnits is True values are plotted as given; otherwise tonnages go
' through a tonne-to-ton converter and lengths through a metre-to-feet converter. Each
' Add...Series method builds five labelled points, appends them as one bar series, rewrites the
' Y-axis title and swaps the no-data panel for the chart; ClearChart removes every series and
' swaps them back. Toggling a legend item resets the Y-axis maximum from one checked series,
' picked by a fixed priority, and a right-click menu copies a picture of the control to the
' clipboard.
Imports DevComponents.DotNetBar.Charts
Imports DevComponents.DotNetBar.Charts.Style
Imports UUBase.Common.Core.Break
Imports UUBase.Common.Math.Units

Public Class BreakTonnagesBarChart
    Private _caption As String

    ''' <summary>
    ''' Read each time a series is added, so changing it afterwards leaves series already on the
    ''' chart in the units they were added with.
    ''' </summary>
    Public Property DisplayBaseUnits As Boolean

    ''' <summary>
    ''' Builds a new tonne-to-ton converter on every call and maps the base-unit value with
    ''' ConvertFromBase.
    ''' </summary>
    Private Function convertTon(ByVal a As Double) As Double
        Dim r As Double
        If DisplayBaseUnits Then
            r = a
        Else
            r = New WeightConverter(Weight.unit.tonne, Weight.unit.ton).ConvertFromBase(a)
        End If
        Return r
    End Function

    ''' <summary>
    ''' Same pattern as convertTon, with a metre-to-feet LengthConverter.
    ''' </summary>
    Private Function convertLen(ByVal a As Double) As Double
        Dim r As Double
        If DisplayBaseUnits Then
            r = a
        Else
            r = New LengthConverter(Length.Unit.meter, Length.Unit.feet).ConvertFromBase(a)
        End If
        Return r
    End Function

    Private Function tonnageUnit() As String
        Dim a As String
        If DisplayBaseUnits = True Then
            a = New WeightConverter(Weight.unit.ton, Weight.unit.tonne).BaseUnit
        Else
            a = New WeightConverter(Weight.unit.ton, Weight.unit.tonne).TargetUnit
        End If
        Return a
    End Function

    ''' <summary>
    ''' Adds one series holding the five zone tonnages of a fitted model, in the order crush,
    ''' shatter, minimum, pattern, maximum; the legend handler relies on this order.
    ''' </summary>
    Public Sub AddFitSeries(ByRef data As BreakModel2, name As String)
        Dim serie_point As New SeriesPointCollection
        ' Each point's X value is a category label, so series added later line up under the same
        ' five bar groups.
        serie_point.Add(New DevComponents.DotNetBar.Charts.SeriesPoint(My.Resources.UI_Strings.str_Crush, convertTon(data.CrushZoneTonnage)))
        serie_point.Add(New DevComponents.DotNetBar.Charts.SeriesPoint(My.Resources.UI_Strings.str_Shatter, convertTon(data.ShatterZoneTonnage)))
        serie_point.Add(New DevComponents.DotNetBar.Charts.SeriesPoint(My.Resources.UI_Strings.str_Minimum3, convertTon(data.MinimumBreakTonnage)))
        serie_point.Add(New DevComponents.DotNetBar.Charts.SeriesPoint(My.Resources.UI_Strings.str_Pattern, convertTon(data.PatternBreakTonnage)))
        serie_point.Add(New DevComponents.DotNetBar.Charts.SeriesPoint(My.Resources.UI_Strings.str_Maximum3, convertTon(data.MaximumBreakTonnage)))
        Dim serie As New DevComponents.DotNetBar.Charts.ChartSeries(name)
        serie.BarFillRange = BarFillRange.Point
        serie.BarShadingEnabled = Tbool.False
        serie.SeriesType = SeriesType.Bar
        serie.SeriesPoints = serie_point
        serie.ShowInLegend = True
        serie.Visible = True
        ' Every series goes into container 0, which must be a ChartXy or this assignment throws.
        Dim xy As ChartXy = ChartControl1.ChartPanel.ChartContainers(0)
        ' Rewritten on each add, so the title follows the DisplayBaseUnits value in force at the
        ' last call; with it False the format gets str_tons.
        xy.AxisY.Title.Text = String.Format(My.Resources.UI_Strings.str_Tonnage1, If(DisplayBaseUnits, My.Resources.UI_Strings.str_tonnes1, My.Resources.UI_Strings.str_tons))
        xy.ChartSeries.Add(serie)
        ' Hiding the no-data panel and showing the chart reverses what ClearChart does.
        panel_no_data.Visible = False
        ChartControl1.Visible = True
    End Sub

    ''' <summary>
    ''' data must hold at least five entries in the order minimum, maximum, mean, standard
    ''' deviation, three-sigma; extra entries are ignored, and fewer throw IndexOutOfRangeException.
    ''' </summary>
    Public Sub AddTonnageZoneSeries(ByRef data As Double(), name As String)
        Dim serie_point As New SeriesPointCollection
        serie_point.Add(New DevComponents.DotNetBar.Charts.SeriesPoint(My.Resources.UI_Strings.str_MinimumLimit, convertTon(data(0))))
        serie_point.Add(New DevComponents.DotNetBar.Charts.SeriesPoint(My.Resources.UI_Strings.str_MaximumLimit, convertTon(data(1))))
        serie_point.Add(New DevComponents.DotNetBar.Charts.SeriesPoint(My.Resources.UI_Strings.str_Mean, convertTon(data(2))))
        serie_point.Add(New DevComponents.DotNetBar.Charts.SeriesPoint(My.Resources.UI_Strings.str_StdDeviation, convertTon(data(3))))
        serie_point.Add(New DevComponents.DotNetBar.Charts.SeriesPoint(My.Resources.UI_Strings.str_ThreeSigmaDeviation, convertTon(data(4))))

        Dim serie As New DevComponents.DotNetBar.Charts.ChartSeries(name)
        serie.BarFillRange = BarFillRange.Point
        serie.BarShadingEnabled = Tbool.False
        serie.SeriesType = SeriesType.Bar
        serie.SeriesPoints = serie_point
        serie.ShowInLegend = True
        serie.Visible = True

        Dim xy As ChartXy = ChartControl1.ChartPanel.ChartContainers(0)
        xy.AxisY.Title.Text = String.Format(My.Resources.UI_Strings.str_Tonnage1, If(DisplayBaseUnits, My.Resources.UI_Strings.str_tonnes1, My.Resources.UI_Strings.str_tons))
        xy.ChartSeries.Add(serie)
        panel_no_data.Visible = False
        ChartControl1.Visible = True
    End Sub

    ''' <summary>
    ''' Same layout and index rules as AddTonnageZoneSeries, but the values are lengths and go
    ''' through convertLen.
    ''' </summary>
    Public Sub AddBreakZoneSeries(ByRef data As Double(), name As String)
        Dim serie_point As New SeriesPointCollection
        serie_point.Add(New DevComponents.DotNetBar.Charts.SeriesPoint(My.Resources.UI_Strings.str_MinimumLimit, convertLen(data(0))))
        serie_point.Add(New DevComponents.DotNetBar.Charts.SeriesPoint(My.Resources.UI_Strings.str_MaximumLimit, convertLen(data(1))))
        serie_point.Add(New DevComponents.DotNetBar.Charts.SeriesPoint(My.Resources.UI_Strings.str_Mean, convertLen(data(2))))
        serie_point.Add(New DevComponents.DotNetBar.Charts.SeriesPoint(My.Resources.UI_Strings.str_StdDeviation, convertLen(data(3))))
        serie_point.Add(New DevComponents.DotNetBar.Charts.SeriesPoint(My.Resources.UI_Strings.str_ThreeSigmaDeviation, convertLen(data(4))))
        Dim serie As New DevComponents.DotNetBar.Charts.ChartSeries(name)
        serie.BarFillRange = BarFillRange.Point
        serie.BarShadingEnabled = Tbool.False
        serie.SeriesType = SeriesType.Bar
        serie.SeriesPoints = serie_point
        serie.ShowInLegend = True
        serie.Visible = True
        Dim xy As ChartXy = ChartControl1.ChartPanel.ChartContainers(0)
        ' This converter is used only for its unit names, so the axis title names the base unit or
        ' feet to match convertLen.
        Dim y As New UUBase.Common.Math.Units.LengthConverter(UUBase.Common.Math.Units.Length.Unit.meter, UUBase.Common.Math.Units.Length.Unit.feet)
        xy.AxisY.Title.Text = String.Format(My.Resources.UI_Strings.str_Break_Radius1, If(DisplayBaseUnits, y.BaseUnit, y.TargetUnit))

        xy.ChartSeries.Add(serie)
        panel_no_data.Visible = False
        ChartControl1.Visible = True
    End Sub

    ''' <summary>
    ''' Plots the five radii from the model's RadialBreakModel in the same order as the tonnage
    ''' points of AddFitSeries.
    ''' </summary>
    Public Sub AddBreakZoneFitSeries(ByRef data As BreakModel2, name As String)
        Dim serie_point As New SeriesPointCollection
        serie_point.Add(New DevComponents.DotNetBar.Charts.SeriesPoint(My.Resources.UI_Strings.str_Crush, convertLen(data.RadialBreakModel.CrushZoneRadius)))
        serie_point.Add(New DevComponents.DotNetBar.Charts.SeriesPoint(My.Resources.UI_Strings.str_Shatter, convertLen(data.RadialBreakModel.ShatterZoneRadius)))
        serie_point.Add(New DevComponents.DotNetBar.Charts.SeriesPoint(My.Resources.UI_Strings.str_Minimum3, convertLen(data.RadialBreakModel.MinimumBreakRadius)))
        serie_point.Add(New DevComponents.DotNetBar.Charts.SeriesPoint(My.Resources.UI_Strings.str_Pattern, convertLen(data.RadialBreakModel.PatternBreakRadius)))
        serie_point.Add(New DevComponents.DotNetBar.Charts.SeriesPoint(My.Resources.UI_Strings.str_Maximum3, convertLen(data.RadialBreakModel.MaximumBreakRadius)))

        Dim serie As New DevComponents.DotNetBar.Charts.ChartSeries(name)
        serie.BarFillRange = BarFillRange.Point
        serie.BarShadingEnabled = Tbool.False
        serie.SeriesType = SeriesType.Bar
        serie.SeriesPoints = serie_point
        serie.ShowInLegend = True
        serie.Visible = True
        Dim xy As ChartXy = ChartControl1.ChartPanel.ChartContainers(0)
        Dim y = New LengthConverter(Length.Unit.meter, Length.Unit.feet)
        xy.AxisY.Title.Text = String.Format(My.Resources.UI_Strings.str_Break_Radius1, If(DisplayBaseUnits, y.BaseUnit, y.TargetUnit))
        xy.ChartSeries.Add(serie)
        panel_no_data.Visible = False
        ChartControl1.Visible = True
    End Sub

    Public Sub ClearChart()
        ' Only the series are removed; the Y-axis title and any MaxValue set by the legend handler
        ' stay as they were.
        ChartControl1.ChartPanel.ChartContainers(0).ChartSeries.Clear()
        panel_no_data.Visible = True
        ChartControl1.Visible = False
    End Sub

    <ComponentModel.DefaultValueAttribute("Title")>
    Public Property Title As String
        Set(ByVal value As String)
            ' Returning early on an unchanged value skips touching the chart title.
            If _title = value Then Exit Property
            _title = value
            ' If the control or its panel is not there yet, the value is only stored and the Get
            ' still returns it.
            If ChartControl1 IsNot Nothing AndAlso ChartControl1.ChartPanel IsNot Nothing AndAlso ChartControl1.ChartPanel.ChartContainers(0) IsNot Nothing Then
                Dim xy As ChartXy = ChartControl1.ChartPanel.ChartContainers(0)
                ' Assumes the container already has at least one title.
                ChartControl1.ChartPanel.ChartContainers(0).Titles(0).Text = _title
            End If
        End Set
        Get
            Return Me._title
        End Get
    End Property

    Private _title As String

    Private Sub cht_MouseClick(sender As Object, e As MouseEventArgs) Handles ChartControl1.MouseClick
        If e.Button = MouseButtons.Right Then
            ' A new menu is built for every right-click.
            Dim menu = New ContextMenuStrip
            Dim item = menu.Items.Add(My.Resources.UI_Strings.str_Copy_Table)
            item.Tag = 1
            AddHandler item.Click, AddressOf copyclick
            ' Disposal is queued with BeginInvoke so the menu is not disposed while its own Closed
            ' event is still running.
            AddHandler menu.Closed, Sub() BeginInvoke(New MethodInvoker(AddressOf menu.Dispose))
            menu.Show(ChartControl1, e.Location)
        End If
    End Sub


    ''' <summary>
    ''' Captures the whole user control, not just the chart, as an image and puts it on the
    ''' clipboard, replacing what was there.
    ''' </summary>
    Public Sub copyclick(sender As Object, e As EventArgs)
        Dim b = New ChartPrint(Me.ChartControl1)
        Dim img As Image = Common.ScreenCapture.CaptureControl(Me)
        My.Computer.Clipboard.SetImage(img)
    End Sub

    Private Sub CHTControl1_PropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs) Handles ChartControl1.PropertyChanged
        Dim max_value As Double = Double.NegativeInfinity
        Dim xy As ChartXy = ChartControl1.ChartPanel.ChartContainers(0)
        For Each se As ChartSeries In xy.ChartSeries
            If se.Visible Then max_value = Math.Max(max_value, CDbl(CType(se.SeriesPoints.Last.ValueY, Object()).First))
        Next
    End Sub

    ''' <summary>
    ''' Resets the Y-axis maximum from a single checked series so the bars that are still shown fill
    ''' the axis.
    ''' </summary>
    Private Sub CHTControl1_LegendItemCheckedChanged(sender As Object, e As LegendItemCheckedChangedEventArgs) Handles ChartControl1.LegendItemCheckedChanged
        Dim max_value As Double = Double.NegativeInfinity
        Dim xy As ChartXy = ChartControl1.ChartPanel.ChartContainers(0)
        For Each se As ChartSeries In xy.ChartSeries
            If se.Visible Then max_value = Math.Max(max_value, CDbl(CType(se.SeriesPoints.Last.ValueY, Object()).First))
        Next
        Dim max_y As Double = Double.NegativeInfinity
        ' Expects at least five legend items and five series, matched by index. If the first
        ' legend item carries the crush label, items are tried from index 4 down to 0 and the
        ' first point of the first checked series is used; otherwise items are tried from 0 up to
        ' 4 and that series' fifth point is used.
        If xy.Legend.LegendItems(0).Name = My.Resources.UI_Strings.str_Crush Then
            If xy.Legend.LegendItems(4).CheckState = CheckState.Checked Then
                ' ValueY holds an object array, and its first element is the bar height. Example:
                ' if items 4 and 3 are unchecked and item 2 is checked, max_y becomes series 2's
                ' first value.
                max_y = Math.Max(max_y, CDbl(CType(xy.ChartSeries(4).SeriesPoints(0).ValueY, Object()).First))
            ElseIf xy.Legend.LegendItems(3).CheckState = CheckState.Checked Then
                max_y = Math.Max(max_y, CDbl(CType(xy.ChartSeries(3).SeriesPoints(0).ValueY, Object()).First))
            ElseIf xy.Legend.LegendItems(2).CheckState = CheckState.Checked Then
                max_y = Math.Max(max_y, CDbl(CType(xy.ChartSeries(2).SeriesPoints(0).ValueY, Object()).First))
            ElseIf xy.Legend.LegendItems(1).CheckState = CheckState.Checked Then
                max_y = Math.Max(max_y, CDbl(CType(xy.ChartSeries(1).SeriesPoints(0).ValueY, Object()).First))
            ElseIf xy.Legend.LegendItems(0).CheckState = CheckState.Checked Then
                max_y = Math.Max(max_y, CDbl(CType(xy.ChartSeries(0).SeriesPoints(0).ValueY, Object()).First))
            Else
                ' With nothing checked the axis still gets a finite range of 0 to 1 instead of
                ' negative infinity.
                max_y = 1
            End If
        Else
            If xy.Legend.LegendItems(0).CheckState = CheckState.Checked Then
                max_y = Math.Max(max_y, CDbl(CType(xy.ChartSeries(0).SeriesPoints(4).ValueY, Object()).First))
            ElseIf xy.Legend.LegendItems(1).CheckState = CheckState.Checked Then
                max_y = Math.Max(max_y, CDbl(CType(xy.ChartSeries(1).SeriesPoints(4).ValueY, Object()).First))
            ElseIf xy.Legend.LegendItems(2).CheckState = CheckState.Checked Then
                max_y = Math.Max(max_y, CDbl(CType(xy.ChartSeries(2).SeriesPoints(4).ValueY, Object()).First))
            ElseIf xy.Legend.LegendItems(3).CheckState = CheckState.Checked Then
                max_y = Math.Max(max_y, CDbl(CType(xy.ChartSeries(3).SeriesPoints(4).ValueY, Object()).First))
            ElseIf xy.Legend.LegendItems(4).CheckState = CheckState.Checked Then
                max_y = Math.Max(max_y, CDbl(CType(xy.ChartSeries(4).SeriesPoints(4).ValueY, Object()).First))
            Else
                max_y = 1
            End If
        End If
        ' Only the maximum is set; the axis minimum is left to the chart.
        xy.AxisY.MaxValue = max_y
    End Sub


End Class
