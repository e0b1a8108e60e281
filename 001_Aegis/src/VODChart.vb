' Draws a chart of detonation velocity against charge diameter for one explosive, using
' DevComponents chart series. setupPlot builds five series and fixes the title's units.
' UpdatePlots then fills the series in order: the curve from GetVOD, the best-fit curve, a flat
' ideal-velocity line and the measured database points. The Update methods share _plotStart and
' _plotEnd, a diameter range kept in base units. Each point is converted to target units unless
' DisplayBaseUnits is set.
Imports Aegis.Extensions
Imports UUBase
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Units
Imports DevComponents.DotNetBar.Charts
Imports System.ComponentModel

Public Class VODChart

    Inherits AbstractExplosiveChart

#Region "Private Fields"

    ''' <summary>
    ''' Base unit is mm per second and target is m per second. setupPlot creates it only once and
    ''' keeps it across later calls.
    ''' </summary>
    Private _velocityConverter As UUBase.Common.Math.Units.VelocityConverter
    Private _databaseSeries As DevComponents.DotNetBar.Charts.ChartSeries
    Private _bestFitSeries As DevComponents.DotNetBar.Charts.ChartSeries
    Private _VODSeries As DevComponents.DotNetBar.Charts.ChartSeries
    Private _idealVelocitySeries As DevComponents.DotNetBar.Charts.ChartSeries
    ''' <summary>
    ''' Lower end of the diameter range, in base units. It is shared by the curve, best-fit and
    ''' ideal-line plots.
    ''' </summary>
    Private _plotStart As Double
    ''' <summary>
    ''' Upper end of that range. Callers must set both ends before the Update methods read them.
    ''' </summary>
    Private _plotEnd As Double
    ''' <summary>
    ''' Mirrors _bestFitSeries.Visible. Series created later start with this value.
    ''' </summary>
    Private _showBestFit As Boolean = False
    Private _bestFitManager As VODBestFitManager

#End Region

#Region "Protected Overrides Methods"
    Protected Overrides Sub setupPlot()
        If _velocityConverter Is Nothing Then
            _velocityConverter = New VelocityConverter(Velocity.Unit.mmPerSec, Velocity.Unit.mPerSec)
        End If
        _databaseSeries = createDatabaseSeries
        _VODSeries = createVODSeries
        _bestFitSeries = createBestFitSeries
        _idealVelocitySeries = createIdealVelocitySeries
        _designSeries = createDesignSeries

        ' Takes the first chart container as the XY chart. The title and every series are attached
        ' to it.
        Dim Chart1 As ChartXy = DirectCast(ChartControl1.ChartPanel.ChartContainers(0), ChartXy)


        Dim vunit As String
        ' Both unit names follow the same DisplayBaseUnits switch the Update methods use, so the
        ' title matches the plotted values.
        If DisplayBaseUnits Then vunit = _velocityConverter.getName(_velocityConverter.BaseIndex) Else vunit = _velocityConverter.getName(_velocityConverter.TargetIndex)
        Dim dunit As String
        If DisplayBaseUnits Then dunit = _diameterConverter.getName(_diameterConverter.BaseIndex) Else dunit = _diameterConverter.getName(_diameterConverter.TargetIndex)

        DirectCast(Chart1.Titles(0), DevComponents.DotNetBar.Charts.ChartNote).Text = String.Format(My.Resources.UI_Strings.str_Velocity_of_Detonation_VS_Charge, vunit, dunit)

        ' Clears the chart first so that calling setupPlot again replaces the series instead of
        ' adding duplicates.
        Chart1.ChartSeries.Clear()
        Chart1.ChartSeries.Add(_databaseSeries)
        Chart1.ChartSeries.Add(_designSeries)
        Chart1.ChartSeries.Add(_bestFitSeries)
        Chart1.ChartSeries.Add(_VODSeries)
        Chart1.ChartSeries.Add(_idealVelocitySeries)

    End Sub

    Private Function createDesignSeries() As DevComponents.DotNetBar.Charts.ChartSeries
        Dim s As DevComponents.DotNetBar.Charts.ChartSeries

        s = New DevComponents.DotNetBar.Charts.ChartSeries(My.Resources.UI_Strings.str_Design_Diameter, DevComponents.DotNetBar.Charts.SeriesType.Point)
        s.ChartSeriesVisualStyle.MarkerVisualStyle.Type = PointMarkerType.Triangle

        ' Starts hidden unless _showDesignValue is already set.
        s.Visible = Me._showDesignValue
        Return s
    End Function

    Private Function createIdealVelocitySeries() As DevComponents.DotNetBar.Charts.ChartSeries
        Dim s As DevComponents.DotNetBar.Charts.ChartSeries

        s = New DevComponents.DotNetBar.Charts.ChartSeries(My.Resources.UI_Strings.str_Ideal_Velocity, DevComponents.DotNetBar.Charts.SeriesType.Line)

        s.ChartSeriesVisualStyle.LineStyle.LineWidth = 2
        ' Alpha 120 of 255 makes the ideal line half translucent.
        s.ChartSeriesVisualStyle.LineStyle.LineColor = Color.FromArgb(120, Color.Orange)

        Return s
    End Function

    Private Function createDatabaseSeries() As DevComponents.DotNetBar.Charts.ChartSeries
        Dim s As DevComponents.DotNetBar.Charts.ChartSeries

        s = New DevComponents.DotNetBar.Charts.ChartSeries(My.Resources.UI_Strings.str_Diameters, DevComponents.DotNetBar.Charts.SeriesType.Point)
        s.ChartSeriesVisualStyle.MarkerVisualStyle.Type = PointMarkerType.Circle
        Return s
    End Function

    Private Function createBestFitSeries() As DevComponents.DotNetBar.Charts.ChartSeries

        Dim s As DevComponents.DotNetBar.Charts.ChartSeries
        s = New DevComponents.DotNetBar.Charts.ChartSeries(My.Resources.UI_Strings.str_Best_Fit_to_Data, DevComponents.DotNetBar.Charts.SeriesType.Line)
        s.ChartSeriesVisualStyle.MarkerVisualStyle.Type = PointMarkerType.None
        s.ChartSeriesVisualStyle.LineStyle.LineWidth = 2
        ' Alpha 30 keeps the best-fit line faint behind the main curve.
        s.ChartSeriesVisualStyle.LineStyle.LineColor = Color.FromArgb(30, Color.Blue)
        s.Visible = _showBestFit

        Return s
    End Function

    Private Function createVODSeries() As DevComponents.DotNetBar.Charts.ChartSeries
        Dim s As DevComponents.DotNetBar.Charts.ChartSeries

        ' Falls back to an empty name when no explosive or VOD parameters exist yet. UpdateVODPlot
        ' renames the series once data is valid.
        Dim VODName As String = If(_explosive Is Nothing OrElse _explosive.VODParameters Is Nothing, String.Empty, _explosive.VODParameters.Name)
        s = New DevComponents.DotNetBar.Charts.ChartSeries(VODName, DevComponents.DotNetBar.Charts.SeriesType.Line)
        s.ChartSeriesVisualStyle.MarkerVisualStyle.Type = PointMarkerType.None
        s.ChartSeriesVisualStyle.LineStyle.LineColor = Color.MediumVioletRed
        Return s
    End Function

    Public Overrides Sub UpdatePlots()
        ' The range is computed before any Update call because those methods read _plotStart and
        ' _plotEnd.
        _plotStart = CalculatePlotStart()
        _plotEnd = CalculatePlotEnd()

        UpdateIdealVelocityPlot()
        UpdateVODPlot()
        UpdateDatabasePlot()
        UpdateBestFitPlot()
    End Sub

    Public Overrides Sub UpdateDesignPlot()
        ' The design point is replaced only when the explosive is valid and a design diameter is
        ' set. Otherwise the previous point stays.
        If ExplosiveValid() AndAlso Not Double.IsNaN(DesignDiameter) Then
            Dim value As Double = Explosive.GetVOD(DesignDiameter)
            If _showDesignValue AndAlso Not Double.IsNaN(DesignDiameter) Then
                _designSeries.SeriesPoints.Clear()
                If DisplayBaseUnits Then
                    _designSeries.SeriesPoints.Add(New SeriesPoint(DesignDiameter, value))
                Else
                    _designSeries.SeriesPoints.Add(New SeriesPoint(_diameterConverter.ConvertFromBase(DesignDiameter), _velocityConverter.ConvertFromBase(value)))
                End If
            End If
        End If
    End Sub


#End Region

    Public Sub UpdateBestFitPlot()
        _bestFitSeries.SeriesPoints.Clear()
        ' The series is left empty when no manager is assigned. Its points are computed whether or
        ' not the series is visible.
        If BestFitManager Is Nothing Then Return
        If ExplosiveValid() Then
            Dim interval As Double
            ' A zero-width range would give a zero step, so a step of 1 is used instead. For
            ' example, start 50 and end 50 samples 50 and 51.
            If _plotStart = _plotEnd Then
                interval = 1
            Else
                ' Splits the range into 100 steps. For example, start 20 and end 120 give a step
                ' of 1, and the loop's bound of end plus one step samples from 20 up to about 121.
                interval = (_plotEnd - _plotStart) / 100
            End If
            For v As Double = _plotStart To _plotEnd + interval Step interval
                Dim y = BestFitManager.CalculateBestFitVOD(v, _explosive)
                ' A NaN or non-positive fit value is skipped, which leaves a gap in the line
                ' rather than a point at zero.
                If Not (Me.IsInvalidVelocity(y)) Then
                    If Me._DisplayBaseUnits Then
                        _bestFitSeries.SeriesPoints.Add(New SeriesPoint(v, y))
                    Else
                        _bestFitSeries.SeriesPoints.Add(New SeriesPoint(_diameterConverter.ConvertFromBase(v), _velocityConverter.ConvertFromBase(y)))
                    End If

                End If
            Next

        End If
    End Sub

    Public Sub UpdateIdealVelocityPlot()
        _idealVelocitySeries.SeriesPoints.Clear()
        ' Nothing is drawn for a missing explosive or a non-positive ideal velocity.
        If _explosive Is Nothing OrElse _explosive.IdealVelocity <= 0 Then Exit Sub
        Dim value As Double = _explosive.IdealVelocity


        ' The two endpoints at the range ends draw a horizontal line at the ideal velocity across
        ' the plotted diameters.
        If Me._DisplayBaseUnits Then
            _idealVelocitySeries.SeriesPoints.Add(New SeriesPoint(_plotStart, value))
            _idealVelocitySeries.SeriesPoints.Add(New SeriesPoint(_plotEnd, value))

        Else
            _idealVelocitySeries.SeriesPoints.Add(New SeriesPoint(_diameterConverter.ConvertFromBase(_plotStart), _velocityConverter.ConvertFromBase(value)))
            _idealVelocitySeries.SeriesPoints.Add(New SeriesPoint(_diameterConverter.ConvertFromBase(_plotEnd), _velocityConverter.ConvertFromBase(value)))


        End If
    End Sub

    Public Sub UpdateVODPlot()
        _VODSeries.SeriesPoints.Clear()
        If ExplosiveValid() Then
            ' Refreshes the legend name, since the series may have been created before the
            ' explosive had VOD parameters.
            _VODSeries.Name = _explosive.VODParameters.Name

            Dim interval As Double
            If _plotStart = _plotEnd Then
                interval = 1
            Else
                interval = (_plotEnd - _plotStart) / 100
            End If

            ' Samples GetVOD with the same step rule as UpdateBestFitPlot, so both curves share x
            ' positions.
            For v As Double = _plotStart To _plotEnd + interval Step interval
                Dim vod As Double = Me.GetVOD(v)

                If Not Me.IsInvalidVelocity(vod) Then
                    If Me._DisplayBaseUnits Then
                        _VODSeries.SeriesPoints.Add(New SeriesPoint(v, vod))
                    Else
                        _VODSeries.SeriesPoints.Add(New SeriesPoint(_diameterConverter.ConvertFromBase(v), _velocityConverter.ConvertFromBase(vod)))
                    End If
                End If
            Next
        End If
    End Sub
    Public Sub UpdateDatabasePlot()
        _databaseSeries.SeriesPoints.Clear()
        If _explosive Is Nothing Then Exit Sub
        For Each e As ExplosiveChargeDiameter In _explosive.ChargeDiameters
            ' Only entries with positive diameter and velocity are plotted. Zero or negative
            ' values are treated as missing data.
            If e.ChargeDiameter > 0 AndAlso e.DetonationVelocity > 0 Then
                If Me._DisplayBaseUnits Then
                    _databaseSeries.SeriesPoints.Add(New SeriesPoint(e.ChargeDiameter, e.DetonationVelocity))

                Else
                    _databaseSeries.SeriesPoints.Add(New SeriesPoint(_diameterConverter.ConvertFromBase(e.ChargeDiameter), _velocityConverter.ConvertFromBase(e.DetonationVelocity)))
                End If
            End If
        Next
    End Sub


    ''' <summary>
    ''' Recomputes the range and redraws only the plots that depend on it. Database points and the
    ''' design point do not depend on the range, so they are left alone.
    ''' </summary>
    Public Sub UpdatePlotStartAndEnd()
        Dim Start As Double = CalculatePlotStart()
        Dim Lim = CalculatePlotEnd()
        ' Exact comparison. Any change in either end triggers the redraw, and an unchanged range
        ' costs nothing.
        If _plotStart <> Start OrElse _plotEnd <> Lim Then
            _plotStart = Start
            _plotEnd = Lim
            UpdateVODPlot()
            UpdateBestFitPlot()
            UpdateIdealVelocityPlot()
        End If

    End Sub

#Region "Public Properties"
    <DefaultValue(False)>
    Public Property ShowBestFit As Boolean
        Get
            Return _showBestFit
        End Get
        Set(value As Boolean)
            ' Setting the same value does nothing. Otherwise only visibility changes, because the
            ' points are already computed. This needs setupPlot to have created _bestFitSeries.
            If _showBestFit = value Then Exit Property
            _showBestFit = value
            _bestFitSeries.Visible = _showBestFit

        End Set
    End Property

    ''' <summary>
    ''' Hidden from the property grid and from designer-generated code, so the manager must be
    ''' assigned at run time.
    ''' </summary>
    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property BestFitManager As VODBestFitManager
        Get
            Return _bestFitManager
        End Get
        Set(value As VODBestFitManager)
            ' Assigning does not redraw. Callers must run UpdateBestFitPlot or UpdatePlots for the
            ' new manager to take effect.
            If _bestFitManager IsNot value Then
                _bestFitManager = value
            End If
        End Set
    End Property

    Private Function IsInvalidVelocity(y As Double) As Boolean
        ' NaN, zero and negative velocities are rejected. For example, -5 and 0 are both skipped
        ' by the curve plots.
        Return Double.IsNaN(y) OrElse y <= 0
    End Function
#End Region

End Class
