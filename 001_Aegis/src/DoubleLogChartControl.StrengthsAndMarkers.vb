' Holds the strength values, marker collections, line-style helpers and display options of the
' double-log chart control, and routes most changes into UpdatePlot, which clears and rebuilds the
' whole chart. The four strength setters take megapascals and store kilopascals. Each clears its
' own series, and it marks the strength as shown only when the value is positive and the chart is
' in reflection mode. The reflection-point list and the marker list are wired through events, so
' edits to them lead to a redraw or to ItemAdded_Event. UpdatePlot chooses a reflection layout or
' an attenuation layout from CanBeReflected, and the two branches call the axis and boundary
' helpers in a different order.
Imports System.ComponentModel, UUbase.Common.Math.Units, System.Windows.Forms.DataVisualization.Charting, UUBase.Common.ObjectStyles

Partial Public Class DoubleLogChartControl
    Inherits System.Windows.Forms.UserControl
    Implements UUBase.Common.Math.Units.IBaseOrTargetUnit, INotifyPropertyChanged
    Implements CalteNor.IDisplayDecimals

    ''' <summary>
    ''' Written only by UpdatePlot, which sets it to 0.1 when the X range is found inverted.
    ''' </summary>
    Private vsz As Double

    Private m_ShowDCS As Boolean

    ''' <summary>
    ''' Holds the value in kPa after conversion from the MPa value given to the setter.
    ''' </summary>
    Private m_DynamicCompressiveStrength As Double

    Private m_DynamicCompressiveStrengthShown As Boolean

    Private m_StaticCompressiveStrength As Double

    Private m_StaticCompressiveStrengthShown As Boolean

    Private m_DynamicTensileStrength As Double

    Private m_DynamicTensileStrengthShown As Boolean

    Private m_StaticTensileStrength As Double

    Private m_StaticTensileStrengthShown As Boolean
    ''' <summary>
    ''' Chooses the branch UpdatePlot takes, and is required for any strength to be marked as shown.
    ''' </summary>
    Private m_CanBeReflected As Boolean

    Private m_PreventClick As Boolean

    Private m_MarkerList As UUBase.Common.DataStructures.ExtendedBindingList(Of UUBase.Common.Core.PointMarker)

    ''' <summary>
    ''' Declared WithEvents, so replacing the reference also moves the event wiring to the new
    ''' marker.
    ''' </summary>
    Private WithEvents _OriginalReflectionPoint As UUBase.Common.Core.PointMarker

    Private m_IsStandAlone As Boolean

    Private m_DisplayedDigits As Integer

    Private m_DisplayTrailingZeros As Boolean

#Region "Customcurve"

    <DefaultValue(True)>
    Public Property ShowDCS As Boolean
        Get
            ' The getter returns the field with no conversion.
            Return m_ShowDCS
        End Get
        Set(value As Boolean)
            ' Redraws and notifies on every assignment, even when the value is unchanged.
            m_ShowDCS = value
            UpdatePlot()
            NotifyPropertyChanged("ShowDCS")
        End Set
    End Property

    <DefaultValue(0)>
    <Browsable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property DynamicCompressiveStrength As Double
        Get
            Return m_DynamicCompressiveStrength
        End Get
        Set(value As Double)
            If m_DynamicCompressiveStrength <> value Then
                ' A negative value only hides the strength; the stored value and the series points
                ' are left as they were.
                If value < 0 Then
                    m_DynamicCompressiveStrengthShown = False
                Else
                    ' Stored in kPa, so the getter returns a different number than was set:
                    ' assigning 2 reads back as Pressure.Convert(2, MPa, kPa), which is 2000.
                    m_DynamicCompressiveStrength = Pressure.Convert(value, Pressure.unit.MPa, Pressure.unit.kPa)

                    ' The old points are removed before the decision below, so a zero value, or a
                    ' chart that is not in reflection mode, leaves this series empty.
                    NamedSeries1.Points.Clear()
                    ' Zero passes the negative check above but fails here, so it stores 0 and
                    ' hides the strength while still raising the notification.
                    If value > 0 AndAlso CanBeReflected Then
                        UpdatePlot()
                        m_DynamicCompressiveStrengthShown = True
                    Else
                        m_DynamicCompressiveStrengthShown = False
                    End If
                    NotifyPropertyChanged(PI_DYNAMIC_COMPRESSIVE_STRENGTH)
                End If
            End If
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    <DefaultValue(0)>
    Public Property StaticCompressiveStrength As Double
        Get
            Return m_StaticCompressiveStrength
        End Get
        Set(value As Double)
            ' Follows the same pattern as DynamicCompressiveStrength, but works on NamedSeries2
            ' and the static compressive flag.
            If m_StaticCompressiveStrength <> value Then
                If value < 0 Then
                    m_StaticCompressiveStrengthShown = False
                Else
                    m_StaticCompressiveStrength = Pressure.Convert(value, Pressure.unit.MPa, Pressure.unit.kPa)

                    NamedSeries2.Points.Clear()
                    If value > 0 AndAlso CanBeReflected Then
                        UpdatePlot()
                        m_StaticCompressiveStrengthShown = True
                    Else
                        m_StaticCompressiveStrengthShown = False
                    End If

                    NotifyPropertyChanged(PI_STATIC_COMPRESSIVE_STRENGTH)
                End If
            End If
        End Set
    End Property

    <DefaultValue(0)>
    <Browsable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property DynamicTensileStrength As Double
        Get
            Return m_DynamicTensileStrength
        End Get
        Set(value As Double)
            ' Follows the same pattern, but works on NamedSeries3 and the dynamic tensile flag.
            If m_DynamicTensileStrength <> value Then
                If value < 0 Then
                    m_DynamicTensileStrengthShown = False
                Else
                    m_DynamicTensileStrength = Pressure.Convert(value, Pressure.unit.MPa, Pressure.unit.kPa)

                    NamedSeries3.Points.Clear()
                    If value > 0 AndAlso CanBeReflected Then
                        UpdatePlot()
                        m_DynamicTensileStrengthShown = True
                    Else
                        m_DynamicTensileStrengthShown = False
                    End If
                    NotifyPropertyChanged(PI_DYNAMIC_TENSILE_STRENGTH)
                End If
            End If
        End Set
    End Property

    <DefaultValue(0)>
    <Browsable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property StaticTensileStrength As Double
        Get
            Return m_StaticTensileStrength
        End Get
        Set(value As Double)

            ' Follows the same pattern, but clears STSSeries, which holds the static tensile
            ' points.
            If m_StaticTensileStrength <> value Then
                If value < 0 Then
                    m_StaticTensileStrengthShown = False
                Else
                    m_StaticTensileStrength = Pressure.Convert(value, Pressure.unit.MPa, Pressure.unit.kPa)

                    STSSeries.Points.Clear()

                    If value > 0 AndAlso CanBeReflected Then
                        UpdatePlot()
                        m_StaticTensileStrengthShown = True
                    Else
                        m_StaticTensileStrengthShown = False
                    End If
                    NotifyPropertyChanged(PI_STATIC_TENSILE_STRENGTH)
                End If
            End If

        End Set
    End Property

    <DefaultValue(True)>
    Public Property CanBeReflected As Boolean
        Get
            Return m_CanBeReflected
        End Get
        Set(value As Boolean)
            ' Only stores the flag, with no redraw and no notification, so a caller that switches
            ' modes must call UpdatePlot afterwards to apply it.
            If m_CanBeReflected <> value Then
                m_CanBeReflected = value
            End If
        End Set
    End Property

    <DefaultValue(False)>
    <System.ComponentModel.Browsable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property PreventClick As Boolean
        Get
            Return m_PreventClick
        End Get
        Set(value As Boolean)
            ' Notifies only on a real change; this file never reads the flag.
            If m_PreventClick <> value Then
                m_PreventClick = value
                NotifyPropertyChanged("PreventClick")
            End If
        End Set
    End Property

#End Region

    <Browsable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property MarkerList As UUBase.Common.DataStructures.ExtendedBindingList(Of UUBase.Common.Core.PointMarker)
        Get
            ' Created on first read, so the getter never returns Nothing, and the ItemAdded
            ' handler is attached exactly once to the new list.
            If m_MarkerList Is Nothing Then
                m_MarkerList = New UUBase.Common.DataStructures.ExtendedBindingList(Of UUBase.Common.Core.PointMarker)
                AddHandler m_MarkerList.ItemAdded, AddressOf ItemAdded_Event
            End If
            Return m_MarkerList
        End Get
        Set(value As UUBase.Common.DataStructures.ExtendedBindingList(Of UUBase.Common.Core.PointMarker))

            ' The identity check stops the same list from getting a second ItemAdded subscription;
            ' without it, each add would call ItemAdded_Event twice.
            If m_MarkerList Is value Then Return
            ' The handler is detached from the old list so that list no longer calls into this
            ' control after it is replaced.
            If m_MarkerList IsNot Nothing Then
                RemoveHandler m_MarkerList.ItemAdded, AddressOf ItemAdded_Event
            End If

            m_MarkerList = value

            ' Assigning Nothing is allowed; the next read of the getter then creates a fresh list.
            If m_MarkerList IsNot Nothing Then
                AddHandler m_MarkerList.ItemAdded, AddressOf ItemAdded_Event
            End If


        End Set
    End Property

    <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    <Browsable(False)>
    Public Property OriginalReflectionPoint As UUBase.Common.Core.PointMarker
        Get
            Return _OriginalReflectionPoint
        End Get
        Set(value As UUBase.Common.Core.PointMarker)
            ' Compares references, so assigning a different marker with equal content still
            ' triggers a redraw.
            If Not value Is _OriginalReflectionPoint Then
                _OriginalReflectionPoint = value

                UpdatePlot()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Declared WithEvents so the Handles clause below follows whichever list is currently
    ''' assigned.
    ''' </summary>
    Private WithEvents _OriginalReflectionPointList As BindingList(Of UUBase.Common.Core.PointMarker)

    <Browsable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property OriginalReflectionPointList As BindingList(Of UUBase.Common.Core.PointMarker)
        Get
            Return _OriginalReflectionPointList
        End Get
        Set(value As BindingList(Of UUBase.Common.Core.PointMarker))
            If value Is _OriginalReflectionPointList Then Return
            _OriginalReflectionPointList = value
            If _OriginalReflectionPointList IsNot Nothing Then
                ' Turns change events on, so edits to the list reach the handler below and redraw
                ' the chart.
                _OriginalReflectionPointList.RaiseListChangedEvents = True
            End If
            UpdatePlot()
            NotifyPropertyChanged("OriginalReflectionPointList")
        End Set
    End Property

    ''' <summary>
    ''' Redraws on both AddingNew and ListChanged, so one added item can cause more than one full
    ''' redraw.
    ''' </summary>
    Private Sub _OriginalReflectionPointList_ListChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _OriginalReflectionPointList.AddingNew, _OriginalReflectionPointList.ListChanged
        UpdatePlot()
    End Sub
    <DefaultValue(False)>
    Public Property IsStandAlone As Boolean
        Get
            Return m_IsStandAlone
        End Get
        Set(value As Boolean)
            ' Stores the value and notifies without redrawing, even when the value is unchanged.
            m_IsStandAlone = value
            NotifyPropertyChanged("IsStandAlone")
        End Set
    End Property

#Region "Display Properties Chartline"

    Private Function ConvertToChartDashStyle(ByVal value As Drawing2D.DashStyle) As ChartDashStyle
        Dim dx As ChartDashStyle

        Select Case value
            Case Drawing2D.DashStyle.Solid
                dx = ChartDashStyle.Solid

            Case Drawing2D.DashStyle.Dash
                dx = ChartDashStyle.Dash

            Case Drawing2D.DashStyle.DashDot
                dx = ChartDashStyle.DashDot

            Case Drawing2D.DashStyle.DashDotDot
                dx = ChartDashStyle.DashDotDot

            Case Drawing2D.DashStyle.Dot
                dx = ChartDashStyle.Dot

            ' Custom has no chart counterpart and is drawn solid. As a result, Custom read back
            ' through ConvertFromChartDashStyle returns Solid.
            Case Drawing2D.DashStyle.Custom
                dx = ChartDashStyle.Solid

            ' Any other value becomes NotSet, which the reverse converter turns into Solid.
            Case Else
                dx = ChartDashStyle.NotSet

        End Select
        Return dx
    End Function

    Private Function ConvertFromChartDashStyle(ByVal value As ChartDashStyle) As Drawing2D.DashStyle
        Dim dx As Drawing2D.DashStyle

        Select Case value

            Case ChartDashStyle.DashDotDot
                dx = Drawing2D.DashStyle.DashDotDot

            Case ChartDashStyle.Dot
                dx = Drawing2D.DashStyle.Dot

            ' NotSet maps to Solid, so a series with no dash style reports a solid line.
            Case ChartDashStyle.NotSet
                dx = Drawing2D.DashStyle.Solid

            Case ChartDashStyle.Solid
                dx = Drawing2D.DashStyle.Solid

            Case ChartDashStyle.DashDot
                dx = Drawing2D.DashStyle.DashDot

            Case ChartDashStyle.Dash
                dx = Drawing2D.DashStyle.Dash

            ' Values with no listed match come back as Custom.
            Case Else
                dx = Drawing2D.DashStyle.Custom

        End Select
        Return dx
    End Function

    ''' <summary>
    ''' This Series overload redraws the whole chart after applying the style. The Annotation
    ''' overload below does not, so annotation changes show only on the next redraw.
    ''' </summary>
    Private Sub SetLineProperty(ByVal seriesName As Series, ByVal value As LineStyle2)
        seriesName.Color = value.Color
        seriesName.BorderWidth = value.Thickness
        seriesName.BorderDashStyle = ConvertToChartDashStyle(value.DashStyle)
        UpdatePlot()
    End Sub

    Private Sub SetLineProperty(ByVal seriesName As Annotation, ByVal value As LineStyle2)
        seriesName.LineColor = value.Color
        seriesName.LineWidth = value.Thickness
        seriesName.LineDashStyle = ConvertToChartDashStyle(value.DashStyle)
    End Sub

    Private Function GetLineStyleForSeries(ByVal target As Series) As LineStyle2
        ' BorderWidth is an integer, so a fractional thickness set through SetLineProperty comes
        ' back rounded.
        Return New LineStyle2(target.Color, CSng(target.BorderWidth), ConvertFromChartDashStyle(target.BorderDashStyle))

    End Function

    Private Function GetLineStyleForSeries(ByVal target As Annotation) As LineStyle2
        Return New LineStyle2(target.LineColor, CSng(target.LineWidth), ConvertFromChartDashStyle(target.LineDashStyle))

    End Function
#End Region


    <DefaultValue(3)>
    Public Property DisplayedDigits As Integer Implements CalteNor.IDisplayDecimals.DisplayedDigits
        Get
            Return m_DisplayedDigits
        End Get
        Set(value As Integer)
            ' No range check is made here.
            m_DisplayedDigits = value
            ' Assigning the property to itself re-runs its setter with the current value, so
            ' anything it builds is refreshed after the digit count changes.
            UseAxisCommaFormatting = UseAxisCommaFormatting
            ' Raises the notification under the name DecimalDigitsPerAxis, not under the
            ' property's own name.
            NotifyPropertyChanged("DecimalDigitsPerAxis")
            UpdatePlot()
        End Set
    End Property

    Public Property DisplayTrailingZeros As Boolean Implements CalteNor.IDisplayDecimals.DisplayTrailingZeros
        Get
            Return m_DisplayTrailingZeros
        End Get
        Set(value As Boolean)
            ' Notifies and redraws only when the value actually changes.
            If m_DisplayTrailingZeros <> value Then
                m_DisplayTrailingZeros = value
                NotifyPropertyChanged("DisplayTrailingZeros")
                UpdatePlot()
            End If
        End Set
    End Property

    Private m_IsCustomDataEntry As Boolean
    <DefaultValue(False)>
    Public Property IsCustomDataEntry As Boolean
        Get
            Return m_IsCustomDataEntry
        End Get
        Set(value As Boolean)

            ' Always redraws and notifies, even when the value is unchanged.
            m_IsCustomDataEntry = value

            UpdatePlot()
            NotifyPropertyChanged("IsCustomDataEntry")
        End Set
    End Property

    Public Property PreventUpdate As Boolean
        Get
            Return m_PreventUpdate
        End Get
        Set(value As Boolean)
            ' Only stores the flag; it starts no redraw.
            m_PreventUpdate = value
        End Set
    End Property

    ''' <summary>
    ''' Rebuilds the chart from scratch: it clears data and markers, converts the X limits to base
    ''' units, then lays out the axes and draws the fit curves and reflection lines. It is called
    ''' from most setters, so each change costs a full redraw.
    ''' </summary>
    Public Sub UpdatePlot()
        Dim minx As Double = 0
        Dim maxx As Double = 0
        Dim maxy, miny As Double
        Dim templogxmin, templogxmax As Double

        ' Clearing first keeps each redraw from stacking on top of the previous one.
        ClearData()
        ClearMarkersFromChart()

        ' An inverted range is replaced by a fixed upper limit. For example, with XMin 5 and XMax
        ' 2, XMax becomes 1000 and XMin stays 5. An equal XMin and XMax is not caught here.
        If XMax < XMin Then
            vsz = 0.1
            XMax = 1000
        End If


        ' The converted limits are copied into two pairs of variables so the fit-curve and axis
        ' helpers can be given separate copies.
        maxy = CurrentSDConverter.ConvertToBase(XMax)
        miny = CurrentSDConverter.ConvertToBase(XMin)
        templogxmax = maxy
        templogxmin = miny

        ' In reflection mode the axes are set up from the converted limits before findMinMax runs.
        If CanBeReflected Then
            resetChartLegend()
            AdjustReflectionAxis(miny, maxy)
            ' minx and maxx are still 0 at this point; nothing earlier in this method sets them.
            calculateAndSetAxisBoundaries(miny, maxy, minx, maxx)
            findMinMax(templogxmin, templogxmax, miny, maxy)
            drawFitCurves(templogxmin, templogxmax, miny, maxy)
            DrawReflectionLines(miny, maxy)
        Else
            resetChartLegend()
            ' In attenuation mode findMinMax runs first, and the axis helpers then take the
            ' templog pair instead of miny and maxy.
            findMinMax(templogxmin, templogxmax, miny, maxy)
            AdjustAttenuationAxis(templogxmin, templogxmax)
            calculateAndSetAxisBoundaries(templogxmin, templogxmax, minx, maxx)
            drawFitCurves(templogxmin, templogxmax, miny, maxy)
            ' Both branches end by drawing the fit curves and the reflection lines with the same
            ' arguments.
            DrawReflectionLines(miny, maxy)
        End If

    End Sub

    ''' <summary>
    ''' Backing field for PreventUpdate; nothing in this file reads it other than that property.
    ''' </summary>
    Private m_PreventUpdate As Boolean
End Class
