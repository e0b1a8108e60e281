Imports System.Windows.Forms.DataVisualization.Charting
Imports System.ComponentModel
Imports DevComponents.DotNetBar
Imports UUBase.Common.Core
Imports UUBase.Common.Core.Break
Imports UUBase.Common.DataStructures
Imports UUBase.Common.Math.Units
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.ObjectStyles

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class DoubleLogChartControl
    Inherits UserControl
    Implements IBaseOrTargetUnit
    Implements INotifyPropertyChanged
    Implements CalteNor.IDisplayDecimals

#Region "Fields and Properties"

#Region "Chart Controls"

#End Region 'Chart Controls

#Region "Localized Texts"

    ''' <summary>
    ''' Twenty-three localized strings held by the control; each is Nothing until something assigns
    ''' it.
    ''' </summary>
    Private LocalizedText1 As String
    Private LocalizedText2 As String
    Private LocalizedText3 As String
    Private LocalizedText4 As String
    Private LocalizedText5 As String
    Private LocalizedText6 As String
    Private LocalizedText7 As String
    Private LocalizedText8 As String
    Private LocalizedText9 As String
    Private LocalizedText10 As String
    Private LocalizedText11 As String
    Private LocalizedText12 As String
    Private LocalizedText13 As String
    Private LocalizedText14 As String
    Private LocalizedText15 As String
    Private LocalizedText16 As String
    Private LocalizedText17 As String
    Private LocalizedText18 As String
    Private LocalizedText19 As String
    Private LocalizedText20 As String
    Private LocalizedText21 As String
    Private LocalizedText22 As String
    Private LocalizedText23 As String

#End Region 'Localized Texts

#Region "Fields"

    ''' <summary>
    ''' A pixel position of the Windows Forms Point type, kept apart from the library's Point2 type
    ''' that the fields below use.
    ''' </summary>
    Private MovePt As System.Drawing.Point

    Private ClosestScaledDistancePt As Point2

    ''' <summary>
    ''' Until assigned, PrevSeries is Nothing and PrevIndex and PrevLabelNum are 0, so any reader of
    ''' these three must treat those values as "no earlier selection".
    ''' </summary>
    Private PrevSeries As Series

    Private PrevIndex As Integer

    Private PrevLabelNum As Integer

    Private ClosestIntersectionPoint As Point2

    Private SecondClosestPoint As Point2

    ''' <summary>
    ''' A Boolean field, so AutoScale starts False until code sets it.
    ''' </summary>
    Private AutoScale As Boolean

#End Region 'Fields

#Region "Series Names"

    ''' <summary>
    ''' These public constants are the names under which series can be found in the chart. A chart's
    ''' series collection requires unique names, so no two of these may share a value.
    ''' </summary>
    Public Const ExcludedDataPointsSeriesName As String = "Excluded Data Points"

    ''' <summary>
    ''' The constructor creates this series as a Point series, and DataPointSeries looks it up by
    ''' this text on every access.
    ''' </summary>
    Public Const DataPointsSeriesName As String = "Data Points"

    Public Const IntersectsSeriesName As String = "Intersects"

    ''' <summary>
    ''' The text, not the constant's identifier, is the series' name in the chart. Changing the text
    ''' is safe only while every lookup goes through this constant.
    ''' </summary>
    Public Const FitSeriesName As String = "Attenuation Curve"

    Public Const AltFitSeriesName As String = "Overlay Curve"

    Public Const YCursor2SeriesName As String = "Y Cursor 2"

    ''' <summary>
    ''' The PredictedFitSeries property reads this series, although this constant is named Top and
    ''' not Predicted.
    ''' </summary>
    Public Const TopFitSeriesName As String = "Predicted Fit Line Top"

    ''' <summary>
    ''' The PredictedReflectedFitSeries property reads this series, so Bottom here pairs with
    ''' Reflected there.
    ''' </summary>
    Public Const BottomFitSeriesName As String = "Predicted Fit Line Bottom"

    Public Const ReflectedFitSeriesName As String = "Reflected Attenuation Curve"

    ''' <summary>
    ''' The AntiReflectedFitSeries property is the lookup for this Extended series. The alternate
    ''' pair below is read by AntiAltReflectedFitSeries in the same way.
    ''' </summary>
    Public Const ExtendedReflectedFitSeriesName As String = "Extended Reflected Fit Line"

    Public Const AltReflectedFitSeriesName As String = "Alternate Reflected Fit Line"

    Public Const AltExtendedReflectedFitSeriesName As String = "Alternate Extended Reflected Fit Line"

    ''' <summary>
    ''' These three names are created as Line series in the constructor, because none of them is in
    ''' its point list.
    ''' </summary>
    Public Const BoreholeWallSeriesName As String = "Borehole Wall"
    Public Const FreeFaceseriesName As String = "Free Face"
    Public Const TrialFreeFaceseriesName As String = "Trial Free Face"
    Public Const PointsOfInterestSeriesName As String = "Points Of Interest"
    ''' <summary>
    ''' Unlike the other texts, this one has no spaces. Uniqueness within the series collection is
    ''' the only rule the names must keep.
    ''' </summary>
    Public Const OriginalReflectionPointSeriesName As String = "OriginalReflectionPointSeries"
    ''' <summary>
    ''' The ShotSiteSeries property reads this series, whose text is "Overlay Intersects"; the
    ''' constructor makes it a Point series.
    ''' </summary>
    Public Const ShotSiteSeriesName As String = "Overlay Intersects"
    ''' <summary>
    ''' The four strength names are copied into the fields the constructor uses for the
    ''' strength-line series, and they are created as Line series.
    ''' </summary>
    Public Const DCSSeriesName As String = "Dynamic Compressive Strength"
    Public Const SCSSeriesName As String = "Static Compressive Strength"
    Public Const DTSSeriesName As String = "Dynamic Tensile Strength"
    Public Const STSSeriesName As String = "Static Tensile Strength"

    ''' <summary>An axis title: the quantity, then its unit.</summary>
    Private Const AxisTitleFormat As String = "{0} ({1})"

#End Region 'Series Names

#Region "Series Tooltip Formats"

    ''' <summary>
    ''' ReadOnly, so these formats can only be assigned here or in a constructor and stay fixed for
    ''' the control's lifetime.
    ''' </summary>
    Private ReadOnly STSFormat As String

    Private ReadOnly SCSFormat As String

    Private ReadOnly DTSFormat As String

    Private ReadOnly DCSFormat As String

    Private Const HiddenPointName As String = "HiddenPoint"

#End Region 'Series Tooltip Formats

#Region "Property Fields"

    ''' <summary>
    ''' Starts False, like every other Boolean property field here, until code sets it.
    ''' </summary>
    Private _IsUpdating As Boolean

    Private _IsToolTipOn As Boolean
    ''' <summary>
    ''' Each PI_ constant holds the text of a property name. Data binding and other PropertyChanged
    ''' listeners match by that text, so a constant must stay equal to its property's name.
    ''' </summary>
    Public Const PI_IS_TOOLTIP_ON As String = "IsToolTipOn"

    ''' <summary>
    ''' Starts as Nothing. Code must assign a list before it adds to or enumerates this one.
    ''' </summary>
    Private _ReflectionLines As List(Of AttenuationReflectionLine)

    ''' <summary>
    ''' Each quantity has a backing field and a PI_ constant, and that constant is the text passed
    ''' to NotifyPropertyChanged when the value changes.
    ''' </summary>
    Private _AbsMax As Double
    Public Const PI_ABS_MAX As String = "AbsMax"

    Private _AbsMin As Double
    Public Const PI_ABS_MIN As String = "AbsMin"

    Private _YMin As Double
    Public Const PI_Y_MIN As String = "YMin"

    Private _YMax As Double
    Public Const PI_Y_MAX As String = "YMax"

    Private _XMin As Double
    Public Const PI_X_MIN As String = "XMin"

    Private _XMax As Double
    Public Const PI_X_MAX As String = "XMax"

    Private _IsPointBlastType As Boolean
    Public Const PI_IS_POINT_BLAST_TYPE As String = "IsPointBlastType"

    Private _IsWeightScaled As Boolean
    Public Const PI_IS_WEIGHT_SCALED As String = "IsWeightScaled"

    Private _IsPPVShown As Boolean
    Public Const PI_SHOW_PPV As String = "IsPPVShown"

    ''' <summary>
    ''' Each quantity has a Base and a Target converter, one for each of the two unit sets that
    ''' IBaseOrTargetUnit's DisplayBaseUnits switches between.
    ''' </summary>
    Private _BaseVelocityConverter As VelocityConverter
    Private _TargetVelocityConverter As VelocityConverter
    Private _BasePressureConverter As PressureConverter
    Private _TargetPressureConverter As PressureConverter
    ''' <summary>
    ''' Scaled distance has four variants, cylindrical or spherical and plain or by energy. Each has
    ''' a Base and a Target converter, eight fields in all.
    ''' </summary>
    Private _BaseCylindricalScaledDistanceConverter As CylindricalScaledDistanceConverter
    Private _BaseCylindricalScaledDistanceByEnergyConverter As CylindricalScaledDistanceByEnergyConverter
    Private _BaseSphericalScaledDistanceConverter As SphericalScaledDistanceConverter
    Private _BaseSphericalScaledDistanceByEnergyConverter As SphericalScaledDistanceByEnergyConverter
    Private _TargetCylindricalScaledDistanceConverter As CylindricalScaledDistanceConverter
    Private _TargetCylindricalScaledDistanceByEnergyConverter As CylindricalScaledDistanceByEnergyConverter
    Private _TargetSphericalScaledDistanceConverter As SphericalScaledDistanceConverter
    Private _TargetSphericalScaledDistanceByEnergyConverter As SphericalScaledDistanceByEnergyConverter

    Private _LegendsTransparent As Boolean
    Public Const PI_LEGENDS_TRANSPARENT As String = "LegendsTransparent"

    ''' <summary>
    ''' Color is a structure, so until assigned each of these four fields holds the default empty
    ''' Color and not Nothing.
    ''' </summary>
    Private _DataPointColor As Color
    Public Const PI_DATA_POINT_COLOR As String = "DataPointColor"

    Private _ExcludedDataPointColor As Color
    Public Const PI_EXCLUDED_DATA_POINT_COLOR As String = "ExcludedDataPointColor"

    Private _SelectedPointColor As Color
    Public Const PI_SELECTED_POINT_COLOR As String = "SelectedPointColor"

    Private _OriginalReflectionPointSeriesColor As Color
    Public Const PI_ORIG_REFLECT_SERIES_COLOR As String = "OriginalReflectionPointSeriesColor"

    ''' <summary>
    ''' There is one LineStyle2 for each styled line series, each paired with its own PI_ text so
    ''' that bindings can follow a style change.
    ''' </summary>
    Private _LineStyleFitSeries As LineStyle2
    Public Const PI_FIT_SERIES_LINE_STYLE As String = "LineStyleFitSeries"

    Private _LineStylePredictedFitSeries As LineStyle2
    Public Const PI_PREDICTED_FIT_SERIES_LINE_STYLE As String = "LineStylePredictedFitSeries"

    Private _LineStyleAltFitSeries As LineStyle2
    Public Const PI_ALT_FIT_SERIES_LINE_STYLE As String = "LineStyleAltFitSeries"

    Private _LineStyleReflectedFitSeries As LineStyle2
    Public Const PI_REFLECTED_FIT_SERIES_LINE_STYLE As String = "LineStyleReflectedFitSeries"

    Private _LineStyleAltReflectedFitSeries As LineStyle2
    Public Const PI_ALT_REFLECTED_FIT_SERIES_LINE_STYLE As String = "LineStyleAltReflectedFitSeries"

    Private _LineStyleDCSSeries As LineStyle2
    Public Const PI_DCS_SERIES_LINE_STYLE As String = "LineStyleDCSSeries"

    Private _LineStyleSCSSeries As LineStyle2
    Public Const PI_SCS_SERIES_LINE_STYLE As String = "LineStyleSCSSeries"

    Private _LineStyleDTSSeries As LineStyle2
    Public Const PI_DTS_SERIES_LINE_STYLE As String = "LineStyleDTSSeries"

    Private _LineStyleSTSSeries As LineStyle2
    Public Const PI_STS_SERIES_LINE_STYLE As String = "LineStyleSTSSeries"

    Private _LineStyleFreeFaceSeries As LineStyle2
    Public Const PI_FREE_FACE_LINE_STYLE As String = "LineStyleFreeFaceSeries"

    Private _LineStyleTrialFreeFaceSeries As LineStyle2
    Public Const PI_TRIAL_FREE_FACE_LINE_STYLE As String = "LineStyleTrialFreeFaceSeries"

    Private _LineStyleBoreholeWallSeries As LineStyle2
    Public Const PI_BOREHOLE_WALL_SERIES_LINE_STYLE As String = "LineStyleBoreholeWallSeries"

    Private _UseAxisCommaFormatting As Boolean
    Public Const PI_USE_AXIS_COMMA_FORMATTING As String = "UseAxisCommaFormatting"

    Private _ShowLegend1 As Boolean
    Public Const PI_SHOW_LEGEND1 As String = "ShowLegend1"

    Private _ShowLegend2 As Boolean
    Public Const PI_SHOW_LEGEND2 As String = "ShowLegend2"

    Private _ShowMarkerLegend As Boolean
    Public Const PI_SHOW_MARKER_LEGEND As String = "ShowMarkerLegend"

    Private _ShowMinorGridlines As Boolean
    Public Const PI_SHOW_MINOR_GRIDLINES As String = "ShowMinorGridlines"

    ''' <summary>
    ''' Both intersect lists start as Nothing here. Code that reads them needs an assigned list
    ''' first.
    ''' </summary>
    Private _IntersectPoints As List(Of Point3)
    Public Const PI_INTERSECT_POINTS As String = "IntersectPoints"

    Private _AltIntersectPoints As List(Of Point3)
    Public Const PI_ALT_INTERSECT_POINTS As String = "AltIntersectPoints"

    Private _ShowSTS As Boolean
    Public Const PI_SHOW_STS As String = "ShowSTS"

    Private _ShowSCS As Boolean
    Public Const PI_SHOW_SCS As String = "ShowSCS"

    Private _ShowDTS As Boolean
    Public Const PI_SHOW_DTS As String = "ShowDTS"

    Private _ShowDCS As Boolean
    Public Const PI_SHOW_DCS As String = "ShowDCS"

    ''' <summary>
    ''' Each strength has three parts: a Double value, a run-time PI_ name field and an Is…Set flag.
    ''' </summary>
    Private _DynamicCompressiveStrength As Double
    ''' <summary>
    ''' Unlike the PI_ constants, these four names are instance fields, so their values are whatever
    ''' is assigned at run time rather than fixed text.
    ''' </summary>
    Public PI_DYNAMIC_COMPRESSIVE_STRENGTH As String
    ''' <summary>
    ''' A Double cannot be Nothing and starts at 0, so this flag is what separates a strength that
    ''' was never set from a real zero. The same pairing holds for the three strengths below.
    ''' </summary>
    Private _IsDynamicCompressiveStrengthSet As Boolean

    Private _StaticCompressiveStrength As Double
    Public PI_STATIC_COMPRESSIVE_STRENGTH As String
    Private _IsStaticCompressiveStrengthSet As Boolean

    Private _DynamicTensileStrength As Double
    Public PI_DYNAMIC_TENSILE_STRENGTH As String
    Private _IsDynamicTensileStrengthSet As Boolean

    Private _StaticTensileStrength As Double
    Public PI_STATIC_TENSILE_STRENGTH As String
    Private _IsStaticTensileStrengthSet As Boolean

    ''' <summary>
    ''' A Boolean that starts False, and it is kept apart from _IsUpdating.
    ''' </summary>
    Private _IsStrengthUpdating As Boolean

    Private _PreventClick As Boolean
    Public Const PI_PREVENT_CLICK As String = "PreventClick"

    ''' <summary>
    ''' A Nothing list raises no item events. ItemAdded_Event matches this list type's item event
    ''' signature, so it can handle additions once wired to a list.
    ''' </summary>
    Private _PointMarkers As ExtendedBindingList(Of PointMarker)

    ''' <summary>
    ''' The identifier is spelled RELFECTION, while the text reads "OriginalReflectionPointList".
    ''' Listeners match on the text, so the identifier's spelling does not affect them.
    ''' </summary>
    Public Const PI_ORIGINAL_RELFECTION_POINT_LIST As String = "OriginalReflectionPointList"

    Private _IsStandAlone As Boolean
    Public Const PI_IS_STAND_ALONE As String = "IsStandAlone"

    Private _NumberOfSignificantDigits As Integer
    Public Const PI_NUMBER_OF_SIGNIFICANT_DIGITS As String = "NumberOfSignificantDigits"

    Private _DisplayTrailingZeros As Boolean
    Public Const PI_DISPLAY_TRAILING_ZEROS As String = "DisplayTrailingZeros"

    Private _IsCustomDataEntry As Boolean
    Public Const PI_IS_CUSTOM_DATA_ENTRY As String = "IsCustomDataEntry"

    Private _IsMouseDragging As Boolean

    Private Const MaxCoordinate As Integer = 32000

    ''' <summary>
    ''' MarkerAdded is the only one of these events raised in the code shown here, from
    ''' ItemAdded_Event.
    ''' </summary>
    Public Event TrialSDSetManually As TrialSDSetManuallyEventHandler

    Public Event MarkerAdded As MarkerAddedEventHandler

    Public Event OriginalReflectionPointAdded As OriginalReflectionPointAddedEventHandler

    ''' <summary>
    ''' Nothing until assigned, so code must check it before using a pending marker.
    ''' </summary>
    Private _PendingMarker As PointMarker

    Public Event MarkerExcluded As MarkerExcludedEventHandler

    Private _DisplayBaseUnits As Boolean
    Public Const PI_DISPLAYBASEUNITS As String = "DisplayBaseUnits"

    ''' <summary>
    ''' The text of each chart-scaling change (MessageAppended), for a host that logs them.
    ''' </summary>
    Public Event MessageAppended(sender As Object, message As String)

    ''' <summary>
    ''' Setting the same value returns at once, which avoids a redundant redraw and a
    ''' PropertyChanged event. On a real change, the axis titles are updated first, then the plot is
    ''' redrawn, and only then are listeners notified, so they see a chart that already uses the new
    ''' units.
    ''' </summary>
    Public Property DisplayBaseUnits As Boolean Implements IBaseOrTargetUnit.DisplayBaseUnits
        Get
            Return _DisplayBaseUnits
        End Get
        Set(value As Boolean)
            If _DisplayBaseUnits = value Then Return
            _DisplayBaseUnits = value
            DisplayCorrectAxisUnitTitles()
            UpdatePlot()
            NotifyPropertyChanged(PI_DISPLAYBASEUNITS)
        End Set
    End Property

#End Region 'Property Fields

#End Region 'Fields and Properties

    ''' <summary>
    ''' InitializeComponent must run first, because the steps below read Chart1, its first chart
    ''' area and its first legend, which the designer creates.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        ' The series names the strength lines are looked up by (NamedSeries1-3, StsSeries).
        m_DcsSeriesName = DCSSeriesName
        m_ScsSeriesName = SCSSeriesName
        m_DtsSeriesName = DTSSeriesName
        m_StsSeriesName = STSSeriesName
        ' The designer's axis titles.
        hyperLinkYAxis = "Y_Title"
        hyperLinkXAxis = "X_Title"
        ' Creating these three lists here means code after construction can add to them without a
        ' Nothing check.
        m_lstLineSetList = New List(Of AttenuationReflectionLine)
        m_IntersectPoints = New List(Of Point3)
        m_AltIntersectPoints = New List(Of Point3)
        ' The chart draws into these series; the designer's chart holds none of them.
        Dim pointSeries As String() = {DataPointsSeriesName, ExcludedDataPointsSeriesName, IntersectsSeriesName, ShotSiteSeriesName, PointsOfInterestSeriesName, OriginalReflectionPointSeriesName}
        Dim lineSeries As String() = {FitSeriesName, AltFitSeriesName, TopFitSeriesName, BottomFitSeriesName, ReflectedFitSeriesName, ExtendedReflectedFitSeriesName,
                                      AltReflectedFitSeriesName, AltExtendedReflectedFitSeriesName, BoreholeWallSeriesName, FreeFaceseriesName, TrialFreeFaceseriesName,
                                      DCSSeriesName, SCSSeriesName, DTSSeriesName, STSSeriesName}
        ' Concat (LINQ) walks the six point names and then the fifteen line names. The IndexOf
        ' check skips any name already in the chart, because the collection rejects a duplicate
        ' name.
        For Each name As String In pointSeries.Concat(lineSeries)
            If Chart1.Series.IndexOf(name) < 0 Then
                ' Each new series is attached to the chart's first area and first legend but
                ' hidden from the legend. For example, "Free Face" is not in pointSeries, so it
                ' gets SeriesChartType.Line.
                Chart1.Series.Add(New Series(name) With {.ChartArea = Chart1.ChartAreas(0).Name, .Legend = Chart1.Legends(0).Name, .IsVisibleInLegend = False,
                                                         .ChartType = If(pointSeries.Contains(name), SeriesChartType.Point, SeriesChartType.Line)})
            End If
        Next
        ' The values the properties' DefaultValue attributes name.
        m_dblAbsMax = 1000.0
        m_dblAbsmin = 0.0001
        m_dblXMin = 0.1
        m_dblXMax = 1000.0
        m_blnIsPointBlastType = True
        m_blnIsWeightScaled = True
        m_blnIsPPVShown = True
        m_CanBeReflected = True
        m_ShowDCS = True
        m_ShowDTS = True
        m_ShowLegend1 = True
        m_ShowLegend2 = True
        m_ShowMarkerLegend = True
        m_ShowMinorGridlines = True
        m_UseAxisCommaFormatting = True
        ' Three displayed digits by default.
        m_DisplayedDigits = 3
    End Sub

    ''' <summary>
    ''' Each of these properties looks the series up by name on every access rather than caching it.
    ''' The constructor has added every such name, so the lookup finds it.
    ''' </summary>
    Private ReadOnly Property DataPointSeries As Series
        Get
            Return Chart1.Series(DataPointsSeriesName)
        End Get
    End Property

    Private ReadOnly Property ExcludedDataPointSeries As Series
        Get
            Return Chart1.Series(ExcludedDataPointsSeriesName)
        End Get
    End Property

    Private ReadOnly Property FitIntersectSeries As Series
        Get
            Return Chart1.Series(IntersectsSeriesName)
        End Get
    End Property

    Private ReadOnly Property ShotSiteSeries As Series
        Get
            Return Chart1.Series(ShotSiteSeriesName)
        End Get
    End Property

    Private ReadOnly Property AltFitSeries As Series
        Get
            Return Chart1.Series(AltFitSeriesName)
        End Get
    End Property

    ''' <summary>
    ''' Predicted maps to the Top name. Keep this pairing, and the Bottom one below, when renaming
    ''' either side.
    ''' </summary>
    Private ReadOnly Property PredictedFitSeries As Series
        Get
            Return Chart1.Series(TopFitSeriesName)
        End Get
    End Property

    Private ReadOnly Property PredictedReflectedFitSeries As Series
        Get
            Return Chart1.Series(BottomFitSeriesName)
        End Get
    End Property

    Private ReadOnly Property ReflectedFitSeries As Series
        Get
            Return Chart1.Series(ReflectedFitSeriesName)
        End Get
    End Property

    ''' <summary>
    ''' The Anti properties read the Extended names: this one is ExtendedReflected, and
    ''' AntiAltReflectedFitSeries below is AltExtendedReflected.
    ''' </summary>
    Private ReadOnly Property AntiReflectedFitSeries As Series
        Get
            Return Chart1.Series(ExtendedReflectedFitSeriesName)
        End Get
    End Property

    Private ReadOnly Property AltReflectedFitSeries As Series
        Get
            Return Chart1.Series(AltReflectedFitSeriesName)
        End Get
    End Property

    Private ReadOnly Property AntiAltReflectedFitSeries As Series
        Get
            Return Chart1.Series(AltExtendedReflectedFitSeriesName)
        End Get
    End Property

    ''' <summary>
    ''' Raising an event with no handlers attached does nothing, so callers need not check for
    ''' listeners.
    ''' </summary>
    Private Sub InvokeMessageAppended(message As String)
        RaiseEvent MessageAppended(Me, message)
    End Sub

    ''' <summary>A marker added to MarkerList is announced (MarkerAdded) and drawn.</summary>
    Private Sub ItemAdded_Event(sender As Object, e As ExtendedBindingList(Of PointMarker).ItemEventArgs)
        RaiseEvent MarkerAdded(Me, New MarkerAddedEventArgs(e.Item))
        UpdatePlot()
    End Sub

    ''' <summary>
    ''' Only the points are removed. The four series stay in the collection with their styles, so a
    ''' later redraw can refill them without recreating them.
    ''' </summary>
    Private Sub ClearStrengthLines()
        NamedSeries1.Points.Clear()
        NamedSeries2.Points.Clear()
        NamedSeries3.Points.Clear()
        StsSeries.Points.Clear()
    End Sub

    ''' <summary>The stress (Pa) of the attenuation curve K, B at the scaled distance.</summary>
    Private Shared Function AttenuationStressAt(scaledDistance As Double, kValue As Double, bValue As Double) As Double
        Return New AttenuationCurve(kValue, bValue, Double.NaN, Double.NaN).getPaStressAt(scaledDistance)
    End Function

    ''' <summary>
    ''' The data point (base units) whose plotted X lies nearest the cursor's X; Nothing for no points.
    ''' </summary>
    Private Function getClosestDataPointToCursor(cursor As System.Drawing.Point, points As List(Of Point3)) As Point3
        If points Is Nothing Then Return Nothing
        Dim closest As Point3 = Nothing
        Dim closestDistance As Double = Double.PositiveInfinity
        For Each p As Point3 In points
            ' Log10 of zero is negative infinity and of a negative number is NaN, so such points
            ' and Nothing entries are skipped.
            If p Is Nothing OrElse p.x <= 0 Then Continue For
            Dim pixel As Double = Chart1.ChartAreas(0).AxisX.ValueToPixelPosition(System.Math.Log10(CurrentSDConverter.ConvertFromBase(p.x)))
            Dim distance As Double = System.Math.Abs(pixel - cursor.X)
            ' The strict less-than keeps the earlier point when two are equally close.
            If distance < closestDistance Then
                closestDistance = distance
                closest = p
            End If
        Next
        ' Stays Nothing when the list is empty or every point was skipped, so callers must check
        ' the result.
        Return closest
    End Function

    ''' <summary>
    ''' Keeps the debugger from stepping into this designer-maintained cleanup.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(disposing As Boolean)
        ' The Finally makes MyBase.Dispose run even when disposing the component container throws,
        ' so the control's own window handle and resources are still released.
        Try
            ' The container stays Nothing when the designer places nothing in it. On the finalizer
            ' path (disposing False) other managed objects must not be touched, so both conditions
            ' are checked.
            If disposing AndAlso (components IsNot Nothing) Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
