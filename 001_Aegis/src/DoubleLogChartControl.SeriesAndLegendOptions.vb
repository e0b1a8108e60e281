' Exposes this chart control's series line styles, Y-axis label format, legend and gridline
' switches, and its chart series to callers and the property grid. Each line style property either
' derives a style from its series on first read or takes one through its setter. The setter moves
' the PropertyChanged subscription from the old style object to the new one, so later edits to
' that object redraw the series through SetLineProperty. Series and legends are looked up in
' Chart1 by key on every access and are not cached. Setters store their backing field first and
' then touch the chart or call UpdatePlot; most of them end by raising a change notification.
Imports NCalc
Imports System.Windows.Forms.DataVisualization.Charting
Imports CalteNor.Visual
Imports UUBase.Common.ObjectStyles
Imports UUBase.Common.DesignStandards
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Math.Units
Imports System.ComponentModel
Imports CalteNor

Partial Public Class DoubleLogChartControl
    Inherits System.Windows.Forms.UserControl
    Implements IBaseOrTargetUnit
    Implements INotifyPropertyChanged
    Implements IDisplayDecimals

    ''' <summary>
    ''' These four ReadOnly names can only be assigned where declared or in a constructor. They are
    ''' the lookup keys behind NamedSeries1, NamedSeries2, NamedSeries3 and StsSeries, so each must
    ''' match a series already present in Chart1.
    ''' </summary>
    Private ReadOnly m_DcsSeriesName As String
    Private ReadOnly m_ScsSeriesName As String
    Private ReadOnly m_DtsSeriesName As String
    Private ReadOnly m_StsSeriesName As String

#Region " Chart Series, Legends, etc "

#Region " Style Properties Relevant to series "
    ''' <summary>
    ''' Backing style objects stay Nothing until the matching property is first read or assigned.
    ''' Only a style assigned through a setter carries this control's PropertyChanged handler.
    ''' </summary>
    Private m_LineStyleFreeFaceSeries As LineStyle2
    Private m_LineStyleTrialFreeFaceSeries As LineStyle2
    Private m_LineStyleBoreholeWallSeries As LineStyle2

    ''' <summary>
    ''' Same pattern as the other style handlers. This one redraws StsSeries from m_LineStyleSTSSeries whatever the
    ''' sender is.
    ''' </summary>
    Public Sub STSSeriesLineStyleChangedHandler(sender As Object, e As PropertyChangedEventArgs)
        ' Unlike the setters, the handlers raise the notification before redrawing the series.
        NotifyPropertyChanged(k.agb.awqd(44964))
        SetLineProperty(StsSeries, m_LineStyleSTSSeries)
    End Sub

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property LineStyleFreeFaceSeries As LineStyle2
        Get
            ' On first read the style is derived from the series' current appearance and cached.
            ' No handler is attached here, so edits to this object are not pushed back to the
            ' chart until it is assigned through the setter.
            If m_LineStyleFreeFaceSeries Is Nothing Then
                m_LineStyleFreeFaceSeries = GetLineStyleForSeries(FreeFaceSeries)
            End If

            Return m_LineStyleFreeFaceSeries
        End Get
        Set(value As LineStyle2)
            ' Assigning Nothing is ignored and keeps the current style, so the getter never has to
            ' rebuild after a set.
            If value IsNot Nothing Then
                ' The handler is detached from the outgoing style first. Otherwise edits to an
                ' object the caller has discarded would still redraw FreeFaceSeries and raise
                ' notifications.
                If m_LineStyleFreeFaceSeries IsNot Nothing Then
                    RemoveHandler m_LineStyleFreeFaceSeries.PropertyChanged, AddressOf FreeFaceSeriesLineStyleChangedHandler
                End If

                m_LineStyleFreeFaceSeries = value
                ' From here on, any property change on the new style object runs
                ' FreeFaceSeriesLineStyleChangedHandler, which reapplies the whole style to the
                ' series.
                AddHandler m_LineStyleFreeFaceSeries.PropertyChanged, AddressOf FreeFaceSeriesLineStyleChangedHandler

                SetLineProperty(FreeFaceSeries, m_LineStyleFreeFaceSeries)
                SetLineProperty(FreeFaceSeries, m_LineStyleFreeFaceSeries)

                ' This uses the same notification key as FreeFaceSeriesLineStyleChangedHandler, so
                ' listeners see one property name whether the style object was replaced or edited
                ' in place.
                NotifyPropertyChanged(k.agb.awqd(44968))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Ignores sender and always reads m_LineStyleFreeFaceSeries, so only the currently subscribed
    ''' style affects the series.
    ''' </summary>
    Public Sub FreeFaceSeriesLineStyleChangedHandler(sender As Object, e As PropertyChangedEventArgs)
        NotifyPropertyChanged(k.agb.awqd(44968))
        SetLineProperty(FreeFaceSeries, m_LineStyleFreeFaceSeries)
        SetLineProperty(FreeFaceSeries, m_LineStyleFreeFaceSeries)
    End Sub

    ' Trial Free Face 
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property LineStyleTrialFreeFaceSeries As LineStyle2
        Get
            ' As with the free face style, a lazily derived style is cached without a
            ' PropertyChanged subscription.
            If m_LineStyleTrialFreeFaceSeries Is Nothing Then
                m_LineStyleTrialFreeFaceSeries = GetLineStyleForSeries(TrialFreeFaceSeries)
            End If

            Return m_LineStyleTrialFreeFaceSeries
        End Get
        Set(value As LineStyle2)
            If value IsNot Nothing Then

                ' The old subscription is dropped before the field is overwritten, because
                ' afterwards the old object can no longer be reached to unsubscribe it.
                If m_LineStyleTrialFreeFaceSeries IsNot Nothing Then
                    RemoveHandler m_LineStyleTrialFreeFaceSeries.PropertyChanged, AddressOf TrialFreeFaceSeriesLineStyleChangedHandler
                End If

                m_LineStyleTrialFreeFaceSeries = value

                AddHandler m_LineStyleTrialFreeFaceSeries.PropertyChanged, AddressOf TrialFreeFaceSeriesLineStyleChangedHandler

                SetLineProperty(TrialFreeFaceSeries, m_LineStyleTrialFreeFaceSeries)
                SetLineProperty(TrialFreeFaceSeries, m_LineStyleTrialFreeFaceSeries)

                ' This matches the key used in TrialFreeFaceSeriesLineStyleChangedHandler.
                NotifyPropertyChanged(k.agb.awqd(44972))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Reapplies m_LineStyleTrialFreeFaceSeries to TrialFreeFaceSeries whichever object raised the
    ''' event.
    ''' </summary>
    Public Sub TrialFreeFaceSeriesLineStyleChangedHandler(sender As Object, e As PropertyChangedEventArgs)
        NotifyPropertyChanged(k.agb.awqd(44972))
        SetLineProperty(TrialFreeFaceSeries, m_LineStyleTrialFreeFaceSeries)
        SetLineProperty(TrialFreeFaceSeries, m_LineStyleTrialFreeFaceSeries)
    End Sub

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property LineStyleBoreholeWallSeries As LineStyle2
        Get
            ' On first read the style is built from BoreholeWallSeries' current appearance. It has
            ' no handler attached until a style is assigned.
            If m_LineStyleBoreholeWallSeries Is Nothing Then
                m_LineStyleBoreholeWallSeries = GetLineStyleForSeries(BoreholeWallSeries)
            End If

            Return m_LineStyleBoreholeWallSeries
        End Get
        Set(value As LineStyle2)
            If value IsNot Nothing Then

                ' Unsubscribing first keeps exactly one live style object wired to
                ' BoreholeWallSeries.
                If m_LineStyleBoreholeWallSeries IsNot Nothing Then
                    RemoveHandler m_LineStyleBoreholeWallSeries.PropertyChanged, AddressOf BoreholeWallSeriesLineStyleChangedHandler
                End If

                m_LineStyleBoreholeWallSeries = value
                AddHandler m_LineStyleBoreholeWallSeries.PropertyChanged, AddressOf BoreholeWallSeriesLineStyleChangedHandler

                SetLineProperty(BoreholeWallSeries, m_LineStyleBoreholeWallSeries)
                SetLineProperty(BoreholeWallSeries, m_LineStyleBoreholeWallSeries)
                NotifyPropertyChanged(k.agb.awqd(44976))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Raised by property changes on the subscribed borehole wall style. It redraws from the field
    ''' rather than from sender.
    ''' </summary>
    Public Sub BoreholeWallSeriesLineStyleChangedHandler(sender As Object, e As PropertyChangedEventArgs)
        NotifyPropertyChanged(k.agb.awqd(44976))
        SetLineProperty(BoreholeWallSeries, m_LineStyleBoreholeWallSeries)
        SetLineProperty(BoreholeWallSeries, m_LineStyleBoreholeWallSeries)
    End Sub
#End Region

#Region " Axis "
    ''' <summary>
    ''' Holds False until the property is first set, whatever DefaultValue says, so the axis format
    ''' stays as Chart1 was built until a caller assigns it.
    ''' </summary>
    Private m_UseAxisCommaFormatting As Boolean
    ''' <summary>
    ''' DefaultValue only guides the designer and does not initialise m_UseAxisCommaFormatting. Hidden serialization
    ''' means the designer never writes this value, so it must be set at run time.
    ''' </summary>
    <Category("Chart Formatting"), System.ComponentModel.Description("use comma separators for numbers later than 1,000."), DefaultValue(True)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property UseAxisCommaFormatting() As Boolean
        Get
            Return m_UseAxisCommaFormatting
        End Get
        Set(ByVal value As Boolean)
            m_UseAxisCommaFormatting = value

            ' Select Case True runs the first Case whose expression is True. With one Boolean the
            ' two Cases are exhaustive and behave as an If/Else.
            Select Case True
                Case Not value
                    ' The no-comma format comes from a fixed string with no arguments, so
                    ' String.Format only processes its escapes and placeholders.
                    Dim axisLabelStringNoComma As String = String.Format(k.agb.awqd(44980))
                    Chart1.ChartAreas(0).AxisY.LabelStyle.Format = axisLabelStringNoComma

                Case value
                    ' The comma format is built by inserting a run of 300 '#' characters into the
                    ' template from awqd.
                    Dim axisLabelStringWithComma As String = String.Format(k.agb.awqd(43936), New String("#"c, 300))
                    ' Only the Y axis of the first chart area, taken by index, is changed; the X
                    ' axis label format is left as it is. This setter raises no change
                    ' notification.
                    Chart1.ChartAreas(0).AxisY.LabelStyle.Format = axisLabelStringWithComma
            End Select
        End Set
    End Property
#End Region

#Region " Legend "
    ''' <summary>
    ''' DefaultValue(True) does not initialise the field, so it reads False until set.
    ''' </summary>
    Private m_ShowLegend1 As Boolean
    <Category("Chart Formatting"), DefaultValue(True)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property ShowLegend1() As Boolean
        Get
            Return m_ShowLegend1
        End Get
        Set(ByVal value As Boolean)
            m_ShowLegend1 = value
            ' Legend resolves Chart1's legend by key on each access, so the chart's own Enabled
            ' flag is what actually shows or hides it.
            Legend.Enabled = m_ShowLegend1
            NotifyPropertyChanged(k.agb.awqd(40844))
        End Set
    End Property

    Private m_ShowLegend2 As Boolean
    <Category("Chart Formatting"), DefaultValue(True)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property ShowLegend2() As Boolean
        Get
            Return m_ShowLegend2
        End Get
        Set(ByVal value As Boolean)
            ' This setter only records the flag and raises a notification; nothing in this setter
            ' changes Chart1.
            m_ShowLegend2 = value
            NotifyPropertyChanged(k.agb.awqd(44984))
        End Set
    End Property

    Private m_ShowMarkerLegend As Boolean
    <Category("Chart Formatting"), DefaultValue(True)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property ShowMarkerLegend() As Boolean
        Get
            Return m_ShowMarkerLegend
        End Get
        Set(ByVal value As Boolean)
            m_ShowMarkerLegend = value
            ' Legend3 is a second legend looked up by a different key, toggled independently of
            ' Legend.
            Legend3.Enabled = value
            NotifyPropertyChanged(k.agb.awqd(44988))
        End Set
    End Property

    Private m_ShowMinorGridlines As Boolean
    <Category("Chart Formatting"), DefaultValue(True)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property ShowMinorGridlines() As Boolean
        Get
            Return m_ShowMinorGridlines
        End Get
        Set(ByVal value As Boolean)
            m_ShowMinorGridlines = value
            ' Both axes of the named chart area are switched together, so X and Y minor gridlines
            ' cannot differ through this property.
            Chart1.ChartAreas(k.agb.awqd(27960)).AxisX.MinorGrid.Enabled = m_ShowMinorGridlines
            Chart1.ChartAreas(k.agb.awqd(27960)).AxisY.MinorGrid.Enabled = m_ShowMinorGridlines
            NotifyPropertyChanged(k.agb.awqd(40848))
        End Set
    End Property
#End Region

#Region " Chart        "

    ''' <summary>
    ''' Returns Chart1 itself, so callers can change series, axes and legends directly, bypassing
    ''' the backing fields and notifications in this file.
    ''' </summary>
    <Category("Chart")>
    Public ReadOnly Property PrimaryChart As Chart
        Get
            Return Chart1
        End Get
    End Property

    Private m_IntersectPoints As List(Of Point3)
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)>
    Public ReadOnly Property IntersectPoints As List(Of Point3)
        Get
            ' Returns the stored list object itself, so callers share it with this control and any
            ' change they make to it is seen here.
            Return m_IntersectPoints
        End Get
    End Property

    Private m_AltIntersectPoints As List(Of Point3)
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)>
    Public ReadOnly Property AltIntersectPoints As List(Of Point3)
        Get
            Return m_AltIntersectPoints
        End Get
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)>
    Public ReadOnly Property PointsOfInterestSeries As Series
        Get
            ' Each series property below indexes Chart1.Series by key on every read. A renamed or
            ' removed series in Chart1 therefore makes the matching property fail on read rather
            ' than when the control is built.
            Return Chart1.Series(k.agb.awqd(44860))
        End Get
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)>
    Public ReadOnly Property OriginalReflectionPointSeries As Series
        Get
            Return Chart1.Series(k.agb.awqd(44800))
        End Get
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)>
    Private ReadOnly Property Legend As Legend
        Get
            Return Chart1.Legends(k.agb.awqd(27984))
        End Get
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)>
    Private ReadOnly Property Legend3 As Legend
        Get
            Return Chart1.Legends(k.agb.awqd(44784))
        End Get
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)>
    Private ReadOnly Property BoreholeWallSeries As Series
        Get
            Return Chart1.Series(k.agb.awqd(44816))
        End Get
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)>
    Private ReadOnly Property FreeFaceSeries As Series
        Get
            Return Chart1.Series(k.agb.awqd(44812))
        End Get
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)>
    Private ReadOnly Property TrialFreeFaceSeries As Series
        Get
            Return Chart1.Series(k.agb.awqd(44856))
        End Get
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)>
    Private ReadOnly Property ExtraSeries1 As Series
        Get
            Return Chart1.Series(k.agb.awqd(44872))
        End Get
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)>
    Public ReadOnly Property FitSeries As Series
        Get
            Return Chart1.Series(k.agb.awqd(42316))
        End Get
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)>
    Private ReadOnly Property ExtraSeries2 As Series
        Get
            Return Chart1.Series(k.agb.awqd(44840))
        End Get
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)>
    Private ReadOnly Property ExtraSeries3 As Series
        Get
            Return Chart1.Series(k.agb.awqd(44820))
        End Get
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)>
    Private ReadOnly Property ExtraSeries4 As Series
        Get
            Return Chart1.Series(k.agb.awqd(44824))
        End Get
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)>
    Private ReadOnly Property ExtraSeries5 As Series
        Get
            Return Chart1.Series(k.agb.awqd(44808))
        End Get
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)>
    Private ReadOnly Property ExtraSeries6 As Series
        Get
            Return Chart1.Series(k.agb.awqd(44848))
        End Get
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)>
    Private ReadOnly Property ExtraSeries7 As Series
        Get
            Return Chart1.Series(k.agb.awqd(44852))
        End Get
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)>
    Private ReadOnly Property ExtraSeries8 As Series
        Get
            Return Chart1.Series(k.agb.awqd(44844))
        End Get
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)>
    Private ReadOnly Property ExtraSeries9 As Series
        Get
            Return Chart1.Series(k.agb.awqd(44864))
        End Get
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)>
    Private ReadOnly Property ExtraSeries10 As Series
        Get
            Return Chart1.Series(k.agb.awqd(44832))
        End Get
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)>
    Private ReadOnly Property ExtraSeries11 As Series
        Get
            Return Chart1.Series(k.agb.awqd(44868))
        End Get
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)>
    Private ReadOnly Property NamedSeries1 As Series
        Get
            ' The key comes from a ReadOnly name field instead of a fixed string, so which series
            ' this returns depends on how the constructor set m_DcsSeriesName.
            Return Chart1.Series(m_DcsSeriesName)
        End Get
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)>
    Private ReadOnly Property NamedSeries2 As Series
        Get
            Return Chart1.Series(m_ScsSeriesName)
        End Get
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)>
    Private ReadOnly Property NamedSeries3 As Series
        Get
            Return Chart1.Series(m_DtsSeriesName)
        End Get
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)>
    Private ReadOnly Property StsSeries As Series
        Get
            ' StsSeries is what STSSeriesLineStyleChangedHandler restyles.
            Return Chart1.Series(m_StsSeriesName)
        End Get
    End Property

    ''' <summary>
    ''' ShowSTS and the two Show properties after it are not marked Hidden, so the designer
    ''' serializes their values when they differ from the declared default.
    ''' </summary>
    Private m_ShowSTS As Boolean

    <DefaultValue(False)>
    Public Property ShowSTS As Boolean
        Get
            Return m_ShowSTS
        End Get
        Set(value As Boolean)
            m_ShowSTS = value

            ' UpdatePlot runs on every assignment, even when the value is unchanged, and only
            ' after the field is stored.
            UpdatePlot()
            NotifyPropertyChanged(k.agb.awqd(44992))
        End Set
    End Property

    Private m_ShowSCS As Boolean

    <DefaultValue(False)>
    Public Property ShowSCS As Boolean
        Get
            Return m_ShowSCS
        End Get
        Set(value As Boolean)
            m_ShowSCS = value

            UpdatePlot()
            NotifyPropertyChanged(k.agb.awqd(44996))
        End Set
    End Property

    ''' <summary>
    ''' ShowDTS declares DefaultValue(True), but the field starts False like every Boolean. The
    ''' designer therefore writes False explicitly, and True only appears once something assigns it.
    ''' </summary>
    Private m_ShowDTS As Boolean

    <DefaultValue(True)>
    Public Property ShowDTS As Boolean
        Get
            Return m_ShowDTS
        End Get
        Set(value As Boolean)
            ' The flag is stored before UpdatePlot runs, so the redraw sees the new value.
            m_ShowDTS = value

            UpdatePlot()
            NotifyPropertyChanged(k.agb.awqd(45000))
        End Set
    End Property

#End Region

#End Region

End Class
