' Handles refreshing, exporting and mouse-driven tooltips for a double-log chart of attenuation
' lines. UpdateChart replaces the line list, recalculates the axis boundaries and then redraws the
' plot. As the mouse moves, its pixel position is turned into axis values, and the cursors are
' hidden whenever the pointer leaves the plot area. Otherwise one data-tip routine is picked from
' CanBeReflected, the first line's data points and its curve's BValue. previousPoint is shared
' between the mouse handler and ShowMyToolTip so that a tooltip is only rebuilt after the pointer
' has moved.
Imports System.ComponentModel
Imports UUBase.Extensions
Imports UUBase.Common.Math.Units
Imports CalteNor
Imports UUBase.Common.Localization
Imports UUBase.Common.Math
Imports System.Windows.Forms.DataVisualization.Charting

Partial Public Class DoubleLogChartControl
    Inherits UserControl
    Implements INotifyPropertyChanged, IBaseOrTargetUnit, IDisplayDecimals

    ''' <summary>
    ''' These strings serve both as keys into Chart1.Titles and as label text inside the axis titles
    ''' and the tooltip.
    ''' </summary>
    Private hyperLinkYAxis As String
    Private hyperLinkCalculated As String
    Private hyperLinkFitted As String
    Private hyperLinkXAxis As String
    ''' <summary>
    ''' The last mouse position the move handler fully processed; ShowMyToolTip compares against it
    ''' to skip rebuilding at an unchanged position.
    ''' </summary>
    Private previousPoint As Point
    Private previousPoint3D As Geometry.Point2

    Private flagToolTipEnabled As Boolean
    'for Double Log Chart
    Private mLineList As List(Of UUBase.Common.Core.Break.AttenuationReflectionLine)
    ''' <summary>
    ''' Only ever set here, to 0.001, by SetXMinXMax.
    ''' </summary>
    Private dblMinimumChartExponent As Double

#Region "Events"

#End Region

#Region "Methods"

    ''' <summary>
    ''' creates a temporary ToolTip window, which displays data and "points" to the mouse pointer location
    ''' </summary>
    Private Sub ShowMyToolTip(seriesName As String, xValue As Double, yValue As Double, seriesColor As Color, mousePoint As Point, r As Double)
        Dim ys As String
        Dim xys As String
        Dim rs As String
        Dim xyz As String

        Dim xu As String
        Dim yu As String
        Dim ru As String

        ' Nothing happens when the pointer has not moved since the last processed point or when
        ' tooltips are switched off.
        If previousPoint <> mousePoint AndAlso IsToolTipOn Then
            ToolTip1.Active = True

            ' A transparent series colour leaves the previous fore colour in place, so the text
            ' does not become invisible.
            If Not seriesColor.Name = "Transparent" Then ToolTip1.ForeColor = seriesColor
            ' Keeps the tooltip open for up to 32000 ms (about 32 seconds) instead of the short
            ' default.
            ToolTip1.AutoPopDelay = 32000
            If Not IsPPVShown Then

                ' Each value is formatted twice, once with DisplayBaseUnits and once with its
                ' negation, so the tooltip shows it in both unit systems. X and r use the
                ' scaled-distance converter, while y uses the Y-axis converter.
                ys = DoubleExtensions.FormatDecimal(yValue, CurrentYAxisConverter, DisplayBaseUnits, DisplayedDigits, DisplayTrailingZeros, True, " "c)
                xys = DoubleExtensions.FormatDecimal(xValue, CurrentSDConverter, DisplayBaseUnits, DisplayedDigits, DisplayTrailingZeros, True, " "c)
                rs = DoubleExtensions.FormatDecimal(r, CurrentSDConverter, DisplayBaseUnits, DisplayedDigits, DisplayTrailingZeros, True, " "c)

                xu = DoubleExtensions.FormatDecimal(xValue, CurrentSDConverter, Not DisplayBaseUnits, DisplayedDigits, DisplayTrailingZeros, True, " "c)
                yu = DoubleExtensions.FormatDecimal(yValue, CurrentYAxisConverter, Not DisplayBaseUnits, DisplayedDigits, DisplayTrailingZeros, True, " "c)
                ru = DoubleExtensions.FormatDecimal(r, CurrentSDConverter, Not DisplayBaseUnits, DisplayedDigits, DisplayTrailingZeros, True, " "c)

                ' Builds four lines: the series name, then three lines of label, value and
                ' alternate-unit value. The third value line pairs the hyperLinkYAxis label with
                ' r.
                xyz = String.Format("{0}{1}{2} {3} {4}{5}{6} {7} {8}{9}{10} {11} {12}", seriesName, Environment.NewLine, Me.hyperLinkXAxis, xys, xu, Environment.NewLine, Me.hyperLinkCalculated, ys, yu, Environment.NewLine, Me.hyperLinkYAxis, rs, ru)
                ToolTip1.SetToolTip(Chart1, xyz)

            End If
        End If
    End Sub

    Public Sub UpdateChart(ByVal line As UUBase.Common.Core.Break.AttenuationReflectionLine)
        ' The list is cleared first, so passing Nothing leaves the chart with no lines.
        m_lstLineSetList.Clear()
        If Not line Is Nothing Then
            m_lstLineSetList.Add(line)
        End If
        Dim p As Double = 0.0
        Dim v As Double = 0.0
        Dim w As Double = 0.0
        Dim u As Double = 0.0
        ' Axis boundaries are recalculated from the new line list before UpdatePlot draws against
        ' them.
        calculateAndSetAxisBoundaries(p, v, w, u)

        UpdatePlot()
        UpdatePlot()
    End Sub

    Public Sub UpdateChart(line As List(Of UUBase.Common.Core.Break.AttenuationReflectionLine))
        ' Same as the single-line overload, but copies every line of the given list; Nothing gives
        ' an empty list.
        m_lstLineSetList.Clear()
        If Not line Is Nothing Then
            m_lstLineSetList.AddRange(line)
        End If

        Dim p As Double = 0.0
        Dim v As Double = 0.0
        Dim w As Double = 0.0
        Dim u As Double = 0.0

        calculateAndSetAxisBoundaries(p, v, w, u)
        UpdatePlot()
        UpdatePlot()
    End Sub

    Public Sub PrintChart()
        Chart1.Printing.PrintPreview()

    End Sub

    ''' <summary>
    ''' Copies the current Chart to Clipboard as .png
    ''' </summary>
    Public Sub CopyChartToClipboard()
        Using ms As New IO.MemoryStream
            ' The chart is rendered as PNG into memory, and a Bitmap is built from that stream for
            ' the clipboard.
            Chart1.SaveImage(ms, ChartImageFormat.Png)
            ' The clipboard may keep this Bitmap and read it when the image is asked for, so it is
            ' not disposed here.
            Clipboard.SetImage(New Bitmap(ms))
        End Using
    End Sub

    Public Sub DisplayCorrectAxisUnitTitles()
        ' The X title shows the unit name of the scaled-distance converter, and the Y title shows
        ' the unit name from CurrentYAxisConverter, both at their target index.
        Dim pas As String = CurrentSDConverter.getName(CurrentSDConverter.TargetIndex)
        Dim ppvs As String = CurrentYAxisConverter.getName(CurrentYAxisConverter.TargetIndex)

        ' The Y title uses the fitted label when PPV is shown and the calculated label otherwise;
        ' the unit name is the same in both cases.
        If IsPPVShown Then
            Chart1.Titles.Item(hyperLinkYAxis).Text = String.Format(AxisTitleFormat, hyperLinkFitted, ppvs)
        Else
            Chart1.Titles.Item(hyperLinkYAxis).Text = String.Format(AxisTitleFormat, hyperLinkCalculated, ppvs)
        End If


        Chart1.Titles.Item(hyperLinkXAxis).Text = String.Format(AxisTitleFormat, hyperLinkXAxis, pas)

    End Sub

    ''' <summary>
    ''' This function is called whenever the X Min value in XY Settings changes.
    ''' </summary>
    Public Sub SetXMinXMax(NewXMin As Double, NewXMax As Double)
        ' An equal or reversed pair is ignored entirely, leaving XMin, XMax and the exponent
        ' unchanged. Otherwise XMax is assigned before XMin.
        If NewXMin < NewXMax Then

            dblMinimumChartExponent = 0.001
            Me.XMax = NewXMax
            Me.XMin = NewXMin
        End If
    End Sub

#End Region

#Region "Miscellaneuos Methods"


    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
    End Sub

#End Region

#Region "Wavy-Line-ToolTip some more methods ..."
    ''' <summary>
    ''' This method gets called everytime the global ToolTip must be drawn
    ''' </summary>
    Private Sub ToolTip1_Draw(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawToolTipEventArgs) Handles ToolTip1.Draw
        ' The tooltip is owner-drawn: background, border, then text laid out with TextBoxControl
        ' flags.
        e.DrawBackground()
        e.DrawBorder()
        e.DrawText(TextFormatFlags.TextBoxControl)
    End Sub

    Private Sub ToolTip1_Popup(ByVal sender As Object, ByVal e As System.Windows.Forms.PopupEventArgs) Handles ToolTip1.Popup
        Dim f As New Font(Me.Font.FontFamily, 9)
        Try
            If Me.CanBeReflected Then
                ' Fixed popup size of 350 by 62 pixels for reflectable charts and 350 by 50
                ' otherwise.
                e.ToolTipSize = New Size(350, 62)

            Else
                e.ToolTipSize = New Size(350, 50)
            End If

        Finally
            f.Dispose()
        End Try
    End Sub

    Protected Overrides Sub OnMouseLeave(e As EventArgs)
        MyBase.OnMouseLeave(e)
        ' Clears the stored 3D point and hides the cursors once the pointer leaves the control.
        Me.previousPoint3D = Nothing
        HideChartCursors()
    End Sub


    Public Sub Chart1_MouseLeave()
        HideChartCursors()
    End Sub

    Public Sub Chart1_MouseMove1(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Chart1.MouseMove
        Dim coor As Point
        ' With no lines there is nothing to inspect, so cursors and tooltip are left as they are.
        If LineSetList.Count = 0 Then
            Exit Sub
        End If
        Try
            ' A probe conversion: if the axis cannot map values to pixels yet, the exception ends
            ' the handler silently.
            Dim dum As Double = Chart1.ChartAreas(0).AxisX.ValueToPixelPosition(XMax)
        Catch ex As Exception
            Exit Sub
        End Try
        coor = New Point(e.X, e.Y)
        Dim max As Double
        max = Chart1.ChartAreas(0).AxisX.ValueToPixelPosition(Chart1.ChartAreas(0).AxisX.Maximum)
        Dim min As Double
        min = Chart1.ChartAreas(0).AxisX.ValueToPixelPosition(Chart1.ChartAreas(0).AxisX.Minimum)
        Dim top As Double
        top = Chart1.ChartAreas(0).AxisY.ValueToPixelPosition(Chart1.ChartAreas(0).AxisY.Maximum)
        Dim btm As Double
        btm = Chart1.ChartAreas(0).AxisY.ValueToPixelPosition(Chart1.ChartAreas(0).AxisY.Minimum)

        ' A one-pixel margin is kept inside the X edges. Outside the plot rectangle the cursors
        ' are hidden and previousPoint is not updated.
        If coor.X >= max - 1.0R OrElse coor.X <= min + 1.0R OrElse coor.Y <= top OrElse coor.Y >= btm Then
            HideChartCursors()
            Exit Sub
        End If

        Chart1.ChartAreas(0).CursorX.LineWidth = 1
        ' The vertical cursor line follows the mouse position.
        Chart1.ChartAreas(0).CursorX.SetCursorPixelPosition(coor, True)

        If Not Chart1.ChartAreas(0).AxisX Is Nothing AndAlso coor.X < max AndAlso coor.X > min Then

            If Not (LineSetList Is Nothing AndAlso LineSetList.Count <= 0) Then

                Dim xCoord As Double
                Dim yCoord As Double

                If CanBeReflected Then
                    ' The X axis holds log10 values, so 10 raised to the axis value gives the real
                    ' scaled distance, rounded to 4 decimals. For example, an axis value of 1.5
                    ' gives 31.6228.
                    xCoord = Math.Round(Math.Pow(10, Chart1.ChartAreas(0).AxisX.PixelPositionToValue(coor.X)), 4, MidpointRounding.AwayFromZero)
                    If LineSetList.Count < 1 Then
                        Me.previousPoint = coor
                        Exit Sub
                    End If
                    ' The distance is converted to base units, the first line's default curve
                    ' gives the stress there, and the result is converted back into display units.
                    yCoord = CurrentYAxisConverter.ConvertFromBase(LineSetList.First.DefaultCurve.getPaStressAt(CurrentSDConverter.ConvertToBase(xCoord)))
                    getDataTipForLineSets(coor, xCoord, yCoord)

                ElseIf (Not LineSetList.First.DataPoints Is Nothing AndAlso LineSetList.First.DataPoints.Count <> 0) OrElse
                       (Not LineSetList.First.ExcludedDataPoints Is Nothing AndAlso LineSetList.First.ExcludedDataPoints.Count <> 0) Then

                    ' With at least two data points, tooltips are limited to the X span of all
                    ' points, included and excluded together. A pointer left of the smallest or
                    ' right of the largest point's pixel hides the tooltip and Y cursor.
                    If Not LineSetList(0).DataPoints Is Nothing AndAlso LineSetList(0).DataPoints.Count >= 2 Then
                        Dim minDataX As Double = Double.PositiveInfinity
                        Dim maxDataX As Double = Double.NegativeInfinity
                        If Not LineSetList(0).DataPoints Is Nothing AndAlso LineSetList(0).DataPoints.Count > 0 Then
                            For Each coord As Geometry.Point3 In LineSetList(0).DataPoints
                                minDataX = Math.Min(minDataX, coord.x)
                                maxDataX = Math.Max(maxDataX, coord.x)
                            Next
                        End If
                        If Not LineSetList(0).ExcludedDataPoints Is Nothing AndAlso LineSetList(0).ExcludedDataPoints.Count > 0 Then
                            For Each coord As Geometry.Point3 In LineSetList(0).ExcludedDataPoints
                                minDataX = Math.Min(minDataX, coord.x)
                                maxDataX = Math.Max(maxDataX, coord.x)
                            Next
                        End If
                        Dim mousex As Integer = coor.X
                        Dim minx As Double = Chart1.ChartAreas(0).AxisX.ValueToPixelPosition(minDataX)
                        Dim maxx As Double = Chart1.ChartAreas(0).AxisX.ValueToPixelPosition(maxDataX)
                        If mousex < minx OrElse mousex > maxx Then
                            HideToolTipAndCursorY()
                            Me.previousPoint = coor
                            Return
                        End If
                    End If

                    ' A single line shows its data and major curve; several lines get a tip
                    ' covering all curves.
                    If LineSetList.Count = 1 Then
                        getDataTipForDataAndMajor(coor)
                    Else
                        getDataTipForAllCurves(coor)
                    End If

                ElseIf LineSetList.First.DefaultCurve.BValue <= 0 Then
                    HideToolTipAndCursorY()
                    Exit Sub

                Else
                    ' In the remaining case, with only a fitted curve, the value under the mouse
                    ' is computed the same way as in the reflected case.
                    xCoord = Math.Round(Math.Pow(10, Chart1.ChartAreas(0).AxisX.PixelPositionToValue(coor.X)), 4, MidpointRounding.AwayFromZero)
                    yCoord = CurrentYAxisConverter.ConvertFromBase(LineSetList(0).DefaultCurve.getPaStressAt(CurrentSDConverter.ConvertToBase(xCoord)))

                    Dim ser As Series

                    ' A first line without a name tag uses FitSeries. Any named line uses
                    ' AltFitSeries.
                    If LineSetList.First.NameTag = String.Empty Then
                        ser = FitSeries
                    Else
                        ser = AltFitSeries
                    End If

                    ' -1.0 is passed in the last argument here, where this routine receives no r
                    ' value.
                    drawDataPoint(xCoord, yCoord, coor, ser, -1.0R)
                End If
            End If
        End If
        ' Only paths that get this far, plus the early returns that set it explicitly, record the
        ' position for the next comparison.
        Me.previousPoint = coor
    End Sub
#End Region

End Class
