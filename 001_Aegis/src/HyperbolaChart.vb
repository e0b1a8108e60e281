' Draws a hyperbolic break diagram on a Windows Forms chart. It shows the borehole at the origin,
' the vertex at AVal on the x axis, optional B vertices and focus, the asymptotes, both hyperbola
' arms out to the burden line, a reflection segment along the axis, an area label and a
' break-extent ellipse. Inputs arrive through HyperbolicBreakModel or through the AVal, BVal,
' BurdenDistance and BlastRadius setters, which update cached derived fields and call UpdatePlot.
' UpdatePlot clears the chart, fixes the view limits, adds points and rewrites the labels, in that
' order. Chart1_Paint fills the area under the curve and measures the plot's pixel aspect ratio
' into _Zoom, replotting once when that ratio changes so the axes can keep equal units.
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Units
Imports System.Runtime.CompilerServices
Imports UUBase.Extensions
Imports UUBase.Common.Core.Break
Imports UUBase.Common.Core.Blast
Imports System.Windows.Forms.DataVisualization.Charting
Imports UUBase.Common.ObjectStyles
Imports System.Drawing.Drawing2D
Imports CalteNor

''' <summary> 
''' The Hyperbola Chart will display a plot of the Hyperbola and Asymptotes from a BreakModel type object. 
''' </summary>
Public Class HyperbolaChart

    Implements ComponentModel.INotifyPropertyChanged, IDisplayDecimals

    ''' <summary>
    ''' These name fields are the keys used to look up series and annotations in Chart1. The
    ''' read-only accessors further down resolve them on every call, so every plotting step depends
    ''' on these names matching items in the chart.
    ''' </summary>
    Private HyperbolaSeriesName As String

    Private APointSeriesName As String

    Private BPointSeriesName As String

    Private BoreHoleSeriesName As String

    Private FocusPointSeriesName As String

    Private TopAsymptoteSeriesName As String

    Private AsymptoteSeriesName As String

    Private FreeFaceSeriesName As String

    Private BlastRadiusSeriesName As String

    Private AreaAnnotationName As String

    Private HyperbolicLengthSeriesName As String

    Private BreakExtentAnnotationName As String

    Dim _IsToolTipOn As Boolean

    ''' <summary>
    ''' Property Name for the IsToolTipOn property.
    ''' </summary>
    Public Const PI_IS_TOOLTIP_ON = "IsToolTipOn"

    ''' <summary>
    ''' This cached style stays Nothing until the getter first reads it back from the annotation.
    ''' Once it is assigned through the setter, it is the object whose PropertyChanged events
    ''' restyle the chart.
    ''' </summary>
    Dim _TextStyleAreaAnnotation As UUBase.Common.ObjectStyles.TextStyle

    ''' <summary>
    ''' Property name for the TextStyleAreaAnnotation Property
    ''' </summary>
    Public Const PI_HYPERBOLIC_AREA_ANNOTATION_TEXT_STYLE As String = "TextStyleAreaAnnotation"

    ''' <summary>
    ''' This works like the text style cache above, but for line styles. Each field is filled lazily
    ''' from its series or annotation, or replaced by its setter, which also moves the change
    ''' subscription to the new object.
    ''' </summary>
    Dim _LineStyleHyperbolaSeries As UUBase.Common.ObjectStyles.LineStyle2

    ''' <summary>
    ''' Property name for the LineStyleHyperbolaSeries property.
    ''' </summary>
    Public Const PI_HYPERBOLA_SERIES_LINE_STYLE As String = "LineStyleHyperbolaSeries"

    Dim _LineStyleHyperbolicLengthSeries As UUBase.Common.ObjectStyles.LineStyle2

    ''' <summary>
    ''' Property name for the LineStyleHyperbolicLengthSeries property
    ''' </summary>
    Public Const PI_HyperbolicLength_SERIES_LINE_STYLE As String = "LineStyleHyperbolicLengthSeries"

    Dim _LineStyleAsymptoteSeries As UUBase.Common.ObjectStyles.LineStyle2

    ''' <summary>
    ''' Property name for the LineStyleAsymptoteSeries property
    ''' </summary>
    Public Const PI_ASYMPTOTE_SERIES_LINE_STYLE As String = "LineStyleAsymptoteSeries"

    Dim _LineStylePatternBurdenSeries As UUBase.Common.ObjectStyles.LineStyle2

    ''' <summary>
    ''' Property name for the LineStylePatternBurdenSeries property
    ''' </summary>
    Public Const PI_PATTERN_BURDEN_SERIES_LINE_STYLE As String = "LineStylePatternBurdenSeries"

    Dim _LineStyleBlastRadiusSeries As UUBase.Common.ObjectStyles.LineStyle2

    ''' <summary>
    ''' Property name for the LineStyleBlastRadiusSeries property
    ''' </summary>
    Public Const PI_BLAST_RADIUS_SERIES_LINE_STYLE As String = "LineStyleBlastRadiusSeries"

    ''' <summary>
    ''' Property name for the FocusPointColor property
    ''' </summary>
    Public Const PI_FOCUS_POINT_COLOR As String = "FocusPointColor"

    ''' <summary>
    ''' Property name for the AValPointColor Property
    ''' </summary>
    Public Const PI_AVAL_POINT_COLOR As String = "AValPointColor"

    ''' <summary>
    ''' Property name for the BValPointColor Property
    ''' </summary>
    Public Const PI_BVAL_POINT_COLOR As String = "BValPointColor"

    ''' <summary>
    ''' Property name for the BoreholeWallPointColor Property
    ''' </summary>
    Public Const PI_BOREHOLE_WALL_POINT_COLOR As String = "BoreholeWallPointColor"

    ''' <summary>
    ''' When True, SetGoodViewArea and the XMin/XMax setters derive one axis range from the other
    ''' through _Zoom, so one x unit and one y unit cover the same number of pixels.
    ''' </summary>
    Dim _MaintainAspectRatio As Boolean

    ''' <summary>
    ''' Property name for the MaintainAspectRatio property
    ''' </summary>
    Public Const PI_MAINTAIN_ASPECT_RATIO As String = "MaintainAspectRatio"

    ''' <summary>
    ''' These are the cached x-axis limits. The XMin/XMax setters use them, the aspect-ratio step in
    ''' SetGoodViewArea reads them, and getPaths uses them as its clamp range instead of the live
    ''' axis values.
    ''' </summary>
    Dim _XMin As Double

    ''' <summary>
    ''' Property name for the XMin property
    ''' </summary>
    Public Const PI_X_MIN As String = "XMin"

    Dim _XMax As Double

    ''' <summary>
    ''' Property name for the XMax property
    ''' </summary>
    Public Const PI_X_MAX As String = "XMax"

    ''' <summary>
    ''' Property name for the YMin property
    ''' </summary>
    Public Const PI_Y_MIN As String = "YMin"

    ''' <summary>
    ''' Property name for the YMax property
    ''' </summary>
    Public Const PI_Y_MAX As String = "YMax"

    Dim _ShowLegend As Boolean

    ''' <summary>
    ''' Property Name for the ShowLegend property
    ''' </summary>
    Public Const PI_SHOW_LEGEND As String = "ShowLegend"

    Dim _ShowMinorGridlines As Boolean

    ''' <summary>
    ''' Property name for the ShowMinorGridlines property
    ''' </summary>
    Public Const PI_SHOW_MINOR_GRIDLINES As String = "ShowMinorGridlines"

    Dim _FillHyperbolicArea As Boolean

    ''' <summary>
    ''' Property name for the FillHyperbolicArea property
    ''' </summary>
    Public Const PI_FILL_HYPERBOLIC_AREA As String = "FillHyperbolicArea"

    Dim _FillHyperbolicAreaColor As System.Drawing.Color

    ''' <summary>
    ''' Property name for the FillHyperbolicAreaColor property
    ''' </summary>
    Public Const PI_FILL_HYPERBOLIC_AREA_COLOR As String = "FillHyperbolicAreaColor"

    Dim _ShowHyperbolicBreakArea As Boolean

    ''' <summary>
    ''' Property name for the ShowHyperbolicBreakArea property
    ''' </summary>
    Public Const PI_SHOW_HOW_HYPERBOLIC_BREAK_AREA As String = "ShowHyperbolicBreakArea"

    Dim _ShowBValueVertices As Boolean

    ''' <summary>
    ''' Property name for the ShowBValueVertices property
    ''' </summary>
    Public Const PI_SHOW_B_VALUE_VERTICES As String = "ShowBValueVertices"

    Dim _ShowFocusPoint As Boolean

    ''' <summary>
    ''' Property name for the ShowFocusPoint property
    ''' </summary>
    Public Const PI_SHOW_FOCUS_POINT As String = "ShowFocusPoint"

    ''' <summary>
    ''' This is the number of decimals passed to the value formatters and to Math.Round for the area
    ''' label. Math.Round accepts only 0 to 15 digits. The hover tooltip is skipped entirely when
    ''' this is negative.
    ''' </summary>
    Dim _displayed_digits As Integer

    ''' <summary>
    ''' Property name for the DisplayedDigits property
    ''' </summary>
    Public Const PI_DISPLAYED_DIGITS As String = "DisplayedDigits"

    Dim _DisplayTrailingZeros As Boolean

    ''' <summary>
    ''' Property name for the DisplayTrailingZeros property.
    ''' </summary>
    Public Const PI_DISPLAY_TRAILING_ZEROS As String = "DisplayTrailingZeros"

    ''' <summary>
    ''' When True, chart coordinates are in the converters' base unit. When False, each plotted
    ''' coordinate goes through ConvertFromBase first, so the axes, grid and cursor positions are in
    ''' the target unit.
    ''' </summary>
    Dim _DisplayBaseUnits As Boolean

    ''' <summary>
    ''' Property name for the DisplayBaseUnits property.
    ''' </summary>
    Public Const PI_DISPLAY_BASE_UNITS As String = "DisplayBaseUnits"

    ''' <summary>
    ''' The converters are created lazily by the read-only properties below. They are shared by
    ''' plotting, labels, the fill step and the hover tooltip.
    ''' </summary>
    Dim _LengthUnitConverter As UUBase.Common.Math.Units.LengthConverter

    Dim _AreaUnitConverter As UUBase.Common.Math.Units.AreaConverter

    ''' <summary>
    ''' The setter copies values out of this model once. Later changes inside the same model object
    ''' are not read again.
    ''' </summary>
    Dim _HyperbolicBreakModel As UUBase.Common.Core.Break.HyperbolicBreakModel

    ''' <summary>
    ''' Property name for the HyperbolicBreakModel Property
    ''' </summary>
    Public Const PI_HYPERBOLIC_BREAK_MODEL As String = "HyperbolicBreakModel"

    ''' <summary>
    ''' This is semi-axis a. The vertex is plotted at (a, 0), and a must be positive for anything to
    ''' be drawn.
    ''' </summary>
    Dim _AVal As Double

    ''' <summary>
    ''' Property name for the AVal Property
    ''' </summary>
    Public Const PI_A_VAL As String = "AVal"

    ''' <summary>
    ''' This is semi-axis b. The asymptote slope is b/a, and the B vertices sit at (a, ±b).
    ''' </summary>
    Dim _BVal As Double

    ''' <summary>
    ''' Property Name for the BVal Property
    ''' </summary>
    Public Const PI_B_VAL As String = "BVal"

    ''' <summary>
    ''' This is the x position of the free-face line. Both hyperbola arms run out to it, and it must
    ''' exceed AVal for the arms to be drawn.
    ''' </summary>
    Dim _BurdenDistance As Double

    ''' <summary>
    ''' Property Name for the BurdenDistance Property
    ''' </summary>
    Public Const PI_BURDEN_DISTANCE As String = "BurdenDistance"

    ''' <summary>
    ''' This is √(a² + b²). For example, a = 3 and b = 4 give 5. SetNonPlotValues recomputes it, and
    ''' so does every replot with valid inputs.
    ''' </summary>
    Dim _FocusPoint As Double

    ''' <summary>
    ''' This is the area between the right hyperbola branch and the line x = BurdenDistance, in base
    ''' area units. The model setter copies it from BreakArea. SetNonPlotValues recalculates it
    ''' after any AVal, BVal or BurdenDistance change.
    ''' </summary>
    Dim _Area As Double

    ''' <summary>
    ''' This is the radius of the break-extent circle. SetGoodViewArea also uses it to widen the
    ''' fitted Y range so the whole circle fits.
    ''' </summary>
    Dim _BlastRadius As Double

    ''' <summary>
    ''' Property name for the BlastRadius Property.
    ''' </summary>
    Public Const PI_BLAST_RADIUS As String = "BlastRadius"

    ''' <summary>
    ''' This equals BurdenDistance minus AVal. For example, a burden of 5 and a = 3 give 2. It
    ''' becomes negative when the vertex lies beyond the burden, and the reflection segment is then
    ''' not drawn.
    ''' </summary>
    Dim _HyperbolicLength As Double

    ''' <summary>
    ''' This is a one-shot flag set by best fit. The next SetGoodViewArea applies the fitted limits
    ''' and clears it. The YMin/YMax setters also clear it, so a pending fit cannot overwrite a
    ''' range chosen through them.
    ''' </summary>
    Dim _MaintainXMinXMax As Boolean

    ''' <summary>
    ''' These are the lower and upper Y limits computed for a best fit, stored in display units and
    ''' rounded outward.
    ''' </summary>
    Dim BottomAsymptoteDistance As Double

    Dim TopAsymptoteDistance As Double

    ''' <summary>
    ''' This is the plot's pixel width divided by its pixel height, measured in Chart1_Paint. It is
    ''' zero until the first paint, which leaves every aspect-ratio branch inactive.
    ''' </summary>
    Dim _Zoom As Double

    ''' <summary>
    ''' This is False after any geometry input changes. Chart1_Paint remeasures and replots only
    ''' while it is False or a resize is pending, then sets it True. That stops the repaint caused
    ''' by the replot from replotting again.
    ''' </summary>
    Dim _IsPlotCurrent As Boolean

    ''' <summary>
    ''' These hold the pixel positions of BlastRadius on the x and y axes, refreshed on every paint.
    ''' </summary>
    Dim _PanStart As Double

    Dim _PanEnd As Double

    ''' <summary>
    ''' Raised when a property on the interface has been changed
    ''' </summary>
    Public Event PropertyChanged(sender As Object, e As ComponentModel.PropertyChangedEventArgs) Implements ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' This is the last mouse point the tooltip text was set for. SetToolTip is only called again
    ''' once the pointer has moved.
    ''' </summary>
    Dim PrevCursorPos As System.Drawing.Point

    ''' <summary>
    ''' When True, the right-click menu offers a reset-zoom item. btn_reset_zoom_Click sets it back
    ''' to False.
    ''' </summary>
    Private _IsZoomed As Boolean

    Dim _IsEllipseHovered As Boolean

    ''' <summary>
    ''' A resize sets this so the next paint remeasures the aspect ratio even when the plot is
    ''' already current.
    ''' </summary>
    Dim _ResetZoom As Boolean

    Dim _ResetApexValue As Double

    Dim _ResetBurdenDistance As Double

    Dim _ResetBlastRadilus As Double

    Dim _IsZoomReset As Boolean

    Dim _PanOffsetX As Double

    Dim _PanOffsetY As Double

    Dim _IsPanMode As Boolean

    ''' <summary>
    ''' These hold the mouse point and the view start captured for a pan. MoveChartArea scrolls by
    ''' the distance the mouse has travelled from this point.
    ''' </summary>
    Dim _PanPoint As Point

    Dim _PanViewStartX As Double

    Dim _PanViewStartY As Double

    ''' <summary>
    ''' Gets/Sets whether the hover tooltip of the chart is shown.
    ''' </summary>
    Public Property IsToolTipOn As Boolean
        Get
            Return _IsToolTipOn
        End Get
        Set(value As Boolean)
            _IsToolTipOn = value
            ' Turning the tooltip on attaches the mouse-move handler that positions the hover
            ' cursor and builds the tooltip text. Turning it off detaches it.
            If value Then
                AddHandler Chart1.MouseMove, AddressOf Chart1_MouseMove
            Else
                RemoveHandler Chart1.MouseMove, AddressOf Chart1_MouseMove
            End If
        End Set
    End Property
    ''' <summary>
    ''' Style for the hyperbolic burst area annotation which Is displayed at the bottom of the plot. Use TextStyle.Default for default style.
    ''' </summary>
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property TextStyleAreaAnnotation As UUBase.Common.ObjectStyles.TextStyle
        Get
            ' The first read builds a style from the annotation's current font and colour. Until a
            ' style is assigned, the getter therefore reflects whatever the annotation already
            ' has. This cached object is not subscribed, so edits to it take effect only after it
            ' is assigned back through the setter.
            If _TextStyleAreaAnnotation Is Nothing Then
                _TextStyleAreaAnnotation = GetTextStyle(AreaAnnotation)
            End If
            Return _TextStyleAreaAnnotation
        End Get
        Set(value As UUBase.Common.ObjectStyles.TextStyle)
            ' Assigning Nothing is ignored. The current style and its subscription stay in place.
            If value IsNot Nothing Then

                ' The old style is unhooked before it is replaced. Otherwise later edits to the
                ' old object would still restyle the annotation and raise events.
                If _TextStyleAreaAnnotation IsNot Nothing Then
                    RemoveHandler _TextStyleAreaAnnotation.PropertyChanged, AddressOf AreaAnnotationTextStyleChangedHandler
                End If

                _TextStyleAreaAnnotation = value

                AddHandler _TextStyleAreaAnnotation.PropertyChanged, AddressOf AreaAnnotationTextStyleChangedHandler

                ' SetTextStyle also calls UpdatePlot, so assigning a style redraws the whole chart
                ' as well as raising the property event.
                SetTextStyle(AreaAnnotation, _TextStyleAreaAnnotation)
                OnPropertyChanged(PI_HYPERBOLIC_AREA_ANNOTATION_TEXT_STYLE)
            End If
        End Set
    End Property

    ''' <summary>
    ''' This runs whenever any property of the assigned TextStyle changes. It re-applies the whole
    ''' style to the annotation, which replots, and reports the change under the style property's
    ''' name.
    ''' </summary>
    Public Sub AreaAnnotationTextStyleChangedHandler(sender As Object, e As ComponentModel.PropertyChangedEventArgs)

        OnPropertyChanged(PI_HYPERBOLIC_AREA_ANNOTATION_TEXT_STYLE)

        SetTextStyle(AreaAnnotation, _TextStyleAreaAnnotation)

    End Sub

    ''' <summary>
    ''' LineStyle for the HyperbolaSeries. Use LineStyle.Default for default style.
    ''' </summary>
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property LineStyleHyperbolaSeries As LineStyle2
        Get
            If _LineStyleHyperbolaSeries Is Nothing Then
                ' The first read captures the series' current colour, width and dash as a new
                ' LineStyle2 through GetLineStyle.
                _LineStyleHyperbolaSeries = GetLineStyle(HyperbolaSeries)
            End If
            Return _LineStyleHyperbolaSeries
        End Get
        Set(value As LineStyle2)
            If value IsNot Nothing Then

                If _LineStyleHyperbolaSeries IsNot Nothing Then
                    RemoveHandler _LineStyleHyperbolaSeries.PropertyChanged, AddressOf HyperbolaSeriesLineStyleChangedHandler
                End If

                _LineStyleHyperbolaSeries = value

                ' Subscribing to the style means that later edits to its colour, thickness or dash
                ' restyle the series immediately through the handler below.
                AddHandler _LineStyleHyperbolaSeries.PropertyChanged, AddressOf HyperbolaSeriesLineStyleChangedHandler

                SetLineStyle(HyperbolaSeries, _LineStyleHyperbolaSeries)
                OnPropertyChanged(PI_HYPERBOLA_SERIES_LINE_STYLE)
            End If
        End Set
    End Property

    Public Sub HyperbolaSeriesLineStyleChangedHandler(sender As Object, e As ComponentModel.PropertyChangedEventArgs)

        OnPropertyChanged(PI_HYPERBOLA_SERIES_LINE_STYLE)

        SetLineStyle(HyperbolaSeries, _LineStyleHyperbolaSeries)

    End Sub

    ''' <summary>
    ''' LineStyle for the HyperbolicLengthSeries. Use LineStyle.Default for default style.
    ''' </summary>
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property LineStyleHyperbolicLengthSeries As LineStyle2
        Get
            If _LineStyleHyperbolicLengthSeries Is Nothing Then
                ' The length segment's style is cached from the series on first read, like the
                ' other line styles.
                _LineStyleHyperbolicLengthSeries = GetLineStyle(HyperbolicLengthSeries)
            End If
            Return _LineStyleHyperbolicLengthSeries
        End Get
        Set(value As LineStyle2)
            If value IsNot Nothing Then

                If _LineStyleHyperbolicLengthSeries IsNot Nothing Then
                    RemoveHandler _LineStyleHyperbolicLengthSeries.PropertyChanged, AddressOf HyperbolicLengthSeriesLineStyleChangedHandler
                End If

                _LineStyleHyperbolicLengthSeries = value

                AddHandler _LineStyleHyperbolicLengthSeries.PropertyChanged, AddressOf HyperbolicLengthSeriesLineStyleChangedHandler

                SetLineStyle(HyperbolicLengthSeries, _LineStyleHyperbolicLengthSeries)
                OnPropertyChanged(PI_HyperbolicLength_SERIES_LINE_STYLE)
            End If
        End Set
    End Property

    Public Sub HyperbolicLengthSeriesLineStyleChangedHandler(sender As Object, e As ComponentModel.PropertyChangedEventArgs)

        OnPropertyChanged(PI_HyperbolicLength_SERIES_LINE_STYLE)

        SetLineStyle(HyperbolicLengthSeries, _LineStyleHyperbolicLengthSeries)

    End Sub

    ''' <summary>
    ''' LineStyle for the asymptote series (Both Top/Bot). Use LineStyle.Default for default style.
    ''' </summary>
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property LineStyleAsymptoteSeries As LineStyle2
        Get
            If _LineStyleAsymptoteSeries Is Nothing Then
                ' Only the bottom asymptote is read back. The setter and the handler apply the
                ' same style to both asymptotes, so the two lines stay alike.
                _LineStyleAsymptoteSeries = GetLineStyle(BotAsymptote)
            End If
            Return _LineStyleAsymptoteSeries
        End Get
        Set(value As LineStyle2)
            If value IsNot Nothing Then

                If _LineStyleAsymptoteSeries IsNot Nothing Then
                    RemoveHandler _LineStyleAsymptoteSeries.PropertyChanged, AddressOf AsymptoteSeriesLineStyleChangedHandler
                End If

                _LineStyleAsymptoteSeries = value

                AddHandler _LineStyleAsymptoteSeries.PropertyChanged, AddressOf AsymptoteSeriesLineStyleChangedHandler

                ' Each SetLineStyle call replots, so changing the asymptote style replots the
                ' chart twice.
                SetLineStyle(BotAsymptote, _LineStyleAsymptoteSeries)
                SetLineStyle(TopAsymptote, _LineStyleAsymptoteSeries)
                OnPropertyChanged(PI_ASYMPTOTE_SERIES_LINE_STYLE)
            End If
        End Set
    End Property

    Public Sub AsymptoteSeriesLineStyleChangedHandler(sender As Object, e As ComponentModel.PropertyChangedEventArgs)

        OnPropertyChanged(PI_ASYMPTOTE_SERIES_LINE_STYLE)
        SetLineStyle(BotAsymptote, _LineStyleAsymptoteSeries)
        SetLineStyle(TopAsymptote, _LineStyleAsymptoteSeries)

    End Sub

    ''' <summary>
    ''' LineStyle for the free face burden series. Use LineStyle.Default for default style.
    ''' </summary>
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property LineStylePatternBurdenSeries As LineStyle2
        Get
            If _LineStylePatternBurdenSeries Is Nothing Then
                ' The burden style is read from and written to the free-face series, the vertical
                ' line at x = BurdenDistance.
                _LineStylePatternBurdenSeries = GetLineStyle(FreeFaceSeries)
            End If
            Return _LineStylePatternBurdenSeries
        End Get
        Set(value As LineStyle2)
            If value IsNot Nothing Then

                If _LineStylePatternBurdenSeries IsNot Nothing Then
                    RemoveHandler _LineStylePatternBurdenSeries.PropertyChanged, AddressOf BurdenLineStyleChangedHandler
                End If

                _LineStylePatternBurdenSeries = value

                AddHandler _LineStylePatternBurdenSeries.PropertyChanged, AddressOf BurdenLineStyleChangedHandler

                SetLineStyle(FreeFaceSeries, _LineStylePatternBurdenSeries)
                OnPropertyChanged(PI_PATTERN_BURDEN_SERIES_LINE_STYLE)
            End If
        End Set
    End Property

    Public Sub BurdenLineStyleChangedHandler(sender As Object, e As ComponentModel.PropertyChangedEventArgs)

        OnPropertyChanged(PI_PATTERN_BURDEN_SERIES_LINE_STYLE)

        SetLineStyle(FreeFaceSeries, _LineStylePatternBurdenSeries)

    End Sub

    ''' <summary>
    ''' LineStyle for the BlastRadiusSeries and BreakExtent annotation. Use LineStyle.Default for default style.
    ''' </summary>
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property LineStyleBlastRadiusSeries As LineStyle2
        Get

            If _LineStyleBlastRadiusSeries Is Nothing Then
                ' The default is read from the ellipse annotation, not from the series. The setter
                ' then applies the style to both.
                _LineStyleBlastRadiusSeries = GetLineStyle(BreakExtentAnnotation)
            End If
            Return _LineStyleBlastRadiusSeries
        End Get
        Set(value As LineStyle2)
            If value IsNot Nothing Then

                If _LineStyleBlastRadiusSeries IsNot Nothing Then
                    RemoveHandler _LineStyleBlastRadiusSeries.PropertyChanged, AddressOf BlastRadiusStyleChangedHandler
                End If

                _LineStyleBlastRadiusSeries = value

                AddHandler _LineStyleBlastRadiusSeries.PropertyChanged, AddressOf BlastRadiusStyleChangedHandler

                ' The annotation overload sets the ellipse outline, and the series overload sets
                ' the legend swatch line. Each call replots.
                SetLineStyle(BreakExtentAnnotation, _LineStyleBlastRadiusSeries)
                SetLineStyle(BlastRadiusSeries, _LineStyleBlastRadiusSeries)
                OnPropertyChanged(PI_BLAST_RADIUS_SERIES_LINE_STYLE)
            End If

        End Set
    End Property

    Public Sub BlastRadiusStyleChangedHandler(sender As Object, e As ComponentModel.PropertyChangedEventArgs)

        OnPropertyChanged(PI_BLAST_RADIUS_SERIES_LINE_STYLE)
        SetLineStyle(BreakExtentAnnotation, _LineStyleBlastRadiusSeries)
        SetLineStyle(BlastRadiusSeries, _LineStyleBlastRadiusSeries)

    End Sub

    ''' <summary>
    ''' Point Color for the FocusPoint
    ''' </summary>
    Public Property FocusPointColor As System.Drawing.Color
        Get
            ' The colour is kept on the series itself rather than in a field, so the getter reads
            ' MarkerColor back from the chart.
            Return FocusSeries.MarkerColor
        End Get
        Set(value As System.Drawing.Color)
            ' Marker and border are given the same colour so the point looks solid. An unchanged
            ' colour skips the replot and the event.
            If FocusSeries.MarkerColor <> value Then
                FocusSeries.MarkerColor = value
                FocusSeries.MarkerBorderColor = value
                UpdatePlot()
                OnPropertyChanged(PI_FOCUS_POINT_COLOR)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Point Color for the AVal Point
    ''' </summary>
    Public Property AValPointColor As System.Drawing.Color
        Get
            Return APointSeries.MarkerColor
        End Get
        Set(value As System.Drawing.Color)
            If APointSeries.MarkerColor <> value Then
                APointSeries.MarkerColor = value
                APointSeries.MarkerBorderColor = value
                UpdatePlot()
                OnPropertyChanged(PI_AVAL_POINT_COLOR)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Point Color for the BVal Point
    ''' </summary>
    Public Property BValPointColor As System.Drawing.Color
        Get
            Return BPointSeries.MarkerColor
        End Get
        Set(value As System.Drawing.Color)
            If BPointSeries.MarkerColor <> value Then
                BPointSeries.MarkerColor = value
                BPointSeries.MarkerBorderColor = value
                UpdatePlot()
                OnPropertyChanged(PI_BVAL_POINT_COLOR)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Point Color for the Borehole Point
    ''' </summary>
    Public Property BoreholeWallPointColor As System.Drawing.Color
        Get
            Return BoreholeSeries.MarkerColor
        End Get
        Set(value As System.Drawing.Color)
            If BoreholeSeries.MarkerColor <> value Then
                BoreholeSeries.MarkerColor = value
                BoreholeSeries.MarkerBorderColor = value
                UpdatePlot()
                OnPropertyChanged(PI_BOREHOLE_WALL_POINT_COLOR)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Internal Property for maintaining whether the aspect ratio is maintained.
    ''' </summary>
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    <ComponentModel.DefaultValue(True)>
    <ComponentModel.Browsable(False)>
    Public Property MaintainAspectRatio As Boolean
        Get
            Return _MaintainAspectRatio
        End Get
        Set(value As Boolean)
            If value <> _MaintainAspectRatio Then
                _MaintainAspectRatio = value
                UpdatePlot()
                OnPropertyChanged(PI_MAINTAIN_ASPECT_RATIO)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Internal Property for setting the minimum x-axis value.
    ''' </summary>
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    <ComponentModel.DefaultValue(0)>
    <ComponentModel.Browsable(False)>
    Public Property XMin As Double
        Get
            Return _XMin
        End Get
        Set(value As Double)
            ' Values above XMax are rejected. XMax is moved by the same offset so the x range
            ' keeps its width. For example, XMin going from 0 to 2 with XMax 10 gives 2 to 12.
            If _XMin <> value AndAlso value <= XMax Then
                Dim d_offset As Double
                d_offset = value - _XMin

                _XMin = value
                _XMax += d_offset

                Chart1.ChartAreas(0).AxisX.Minimum = value
                Chart1.ChartAreas(0).AxisX.Maximum = _XMax

                ' The Y range is then derived from the x width and _Zoom. For example, width 10
                ' and _Zoom 2 give 10 / 4 = 2.5, which Convert.ToInt32 rounds to the even value 2,
                ' so Y becomes -2 to 2. YMax is set before YMin so that YMin's value <= YMax check
                ' is made against the new maximum.
                If MaintainAspectRatio Then

                    If _Zoom > 0 Then
                        YMax = Convert.ToInt32((_XMax - _XMin) / (2 * _Zoom))
                        YMin = -YMax
                    End If

                End If

                UpdatePlot()
                OnPropertyChanged(PI_X_MIN)
                OnPropertyChanged(PI_X_MAX)
            End If

        End Set
    End Property

    ''' <summary>
    ''' Internal Property that sets the XMax
    ''' </summary>
    <ComponentModel.DefaultValue(0)>
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    <ComponentModel.Browsable(False)>
    Public Property XMax As Double
        Get
            Return _XMax
        End Get
        Set(value As Double)
            ' Values below XMin are rejected. Only the maximum moves, and the minimum stays where
            ' it was.
            If _XMax <> value AndAlso value >= XMin Then
                _XMax = value

                Chart1.ChartAreas(0).AxisX.Maximum = value

                ' Here the height is rounded up with Math.Ceiling. For example, X 0 to 10 with
                ' _Zoom 2 gives Ceiling(2.5) = 3, so Y becomes -3 to 3. The YMax and YMin setters
                ' each replot, so one XMax change can replot up to three times.
                If MaintainAspectRatio AndAlso _Zoom > 0 Then
                    YMax = Convert.ToInt32(Math.Ceiling((XMax - XMin) / (2 * _Zoom)))
                    YMin = -YMax
                End If

                UpdatePlot()
                OnPropertyChanged(PI_X_MAX)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Internal Property that sets the YMin
    ''' </summary>
    <ComponentModel.Browsable(False)>
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    <ComponentModel.DefaultValue(0)>
    Public Property YMin As Integer
        Get
            ' The axis limit is NaN while the chart scales automatically, and 0 is reported in
            ' that case. Otherwise the Double limit is rounded to the nearest integer.
            If Double.IsNaN(Chart1.ChartAreas(0).AxisY.Minimum) Then
                Return 0
            Else
                Return Convert.ToInt32(Chart1.ChartAreas(0).AxisY.Minimum)
            End If
        End Get
        Set(value As Integer)

            ' There is no cached field for Y. The live axis limit is both compared and written.
            If Not Chart1.ChartAreas(0).AxisY.Minimum = value Then

                If value <= YMax Then

                    Chart1.ChartAreas(0).AxisY.Minimum = Math.Floor(value)

                    ' Clearing the one-shot best-fit flag stops a pending best fit from
                    ' overwriting this limit.
                    _MaintainXMinXMax = False

                    UpdatePlot()
                    OnPropertyChanged(PI_Y_MIN)
                End If

            End If

        End Set
    End Property

    ''' <summary>
    ''' Internal Property that sets the YMax
    ''' </summary>
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    <ComponentModel.Browsable(False)>
    <ComponentModel.DefaultValue(0)>
    Public Property YMax As Integer
        Get
            If Double.IsNaN(Chart1.ChartAreas(0).AxisY.Maximum) Then
                Return 0
            Else
                Return Convert.ToInt32(Chart1.ChartAreas(0).AxisY.Maximum)
            End If
        End Get
        Set(value As Integer)
            ' This mirrors YMin. The value must not fall below the current minimum, and it clears
            ' the pending best fit before replotting.
            If Not (Chart1.ChartAreas(0).AxisY.Maximum = value) Then

                If value >= YMin Then
                    Chart1.ChartAreas(0).AxisY.Maximum = Math.Ceiling(value)
                    _MaintainXMinXMax = False
                    UpdatePlot()
                    OnPropertyChanged(PI_Y_MAX)
                End If

            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets/Sets whether or not the Chart legend is displayed.
    ''' </summary>
    <ComponentModel.DefaultValue(True)>
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    <ComponentModel.Browsable(False)>
    Public Property ShowLegend As Boolean
        Get
            Return _ShowLegend
        End Get
        Set(value As Boolean)
            ' No change check and no property event here. The legend is simply switched on or off.
            _ShowLegend = value
            Legend.Enabled = _ShowLegend
        End Set
    End Property

    ''' <summary>
    ''' Gets/Sets whether or not the MinorGridlines are displayed.
    ''' </summary>
    <ComponentModel.Browsable(False)>
    <ComponentModel.DefaultValue(True)>
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property ShowMinorGridlines As Boolean
        Get
            Return _ShowMinorGridlines
        End Get
        Set(value As Boolean)
            _ShowMinorGridlines = value
            Chart1.ChartAreas("ChartArea1").AxisX.MinorGrid.Enabled = _ShowMinorGridlines

            Chart1.ChartAreas("ChartArea1").AxisY.MinorGrid.Enabled = _ShowMinorGridlines

        End Set
    End Property


    ''' <summary>
    ''' External Property to access the internal currently displayed Chart
    ''' </summary>
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    <ComponentModel.Browsable(False)>
    Public ReadOnly Property PrimaryChart As Chart
        Get
            Return Chart1
        End Get
    End Property

    ''' <summary>
    ''' Gets/Sets whether the hyperbolic area has a color fill or not
    ''' </summary>
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    <ComponentModel.Browsable(False)>
    <ComponentModel.DefaultValue(False)>
    Public Property FillHyperbolicArea As Boolean
        Get
            Return _FillHyperbolicArea
        End Get
        Set(value As Boolean)
            If value <> _FillHyperbolicArea Then
                _FillHyperbolicArea = value
                UpdatePlot()
                OnPropertyChanged(PI_FILL_HYPERBOLIC_AREA)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets/Sets the color for the hyperbolic area.
    ''' </summary>
    <ComponentModel.Browsable(False)>
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property FillHyperbolicAreaColor As System.Drawing.Color
        Get
            Return _FillHyperbolicAreaColor
        End Get
        Set(value As System.Drawing.Color)
            If value <> _FillHyperbolicAreaColor Then
                _FillHyperbolicAreaColor = value
                UpdatePlot()
                OnPropertyChanged(PI_FILL_HYPERBOLIC_AREA_COLOR)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets/Sets the State of ShowBreakArea
    ''' </summary>
    <ComponentModel.DefaultValue(True)>
    <ComponentModel.Browsable(False)>
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property ShowHyperbolicBreakArea As Boolean
        Get
            Return _ShowHyperbolicBreakArea
        End Get
        Set(value As Boolean)
            If value <> _ShowHyperbolicBreakArea Then
                _ShowHyperbolicBreakArea = value
                UpdatePlot()
                OnPropertyChanged(PI_SHOW_HOW_HYPERBOLIC_BREAK_AREA)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets/Sets the State of ShowVertices
    ''' </summary>
    <ComponentModel.DefaultValue(False)>
    <ComponentModel.Browsable(False)>
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property ShowBValueVertices As Boolean
        Get
            Return _ShowBValueVertices
        End Get
        Set(value As Boolean)
            If value <> _ShowBValueVertices Then
                _ShowBValueVertices = value
                UpdatePlot()
                OnPropertyChanged(PI_SHOW_B_VALUE_VERTICES)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets/Sets the State of ShowFocusPoint
    ''' </summary>
    <ComponentModel.DefaultValue(False)>
    <ComponentModel.Browsable(False)>
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property ShowFocusPoint As Boolean
        Get
            Return _ShowFocusPoint
        End Get
        Set(value As Boolean)
            If value <> _ShowFocusPoint Then
                _ShowFocusPoint = value
                UpdatePlot()
                OnPropertyChanged(PI_SHOW_FOCUS_POINT)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets/Sets the numbers of digits the HyperbolaChart display values in.
    ''' </summary>
    Public Property DisplayedDigits As Integer Implements IDisplayDecimals.DisplayedDigits
        Get
            Return _displayed_digits
        End Get
        Set(value As Integer)

            If value <> _displayed_digits Then
                _displayed_digits = value
                UpdatePlot()
                OnPropertyChanged(PI_DISPLAYED_DIGITS)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets/Sets whether the last digit will be displayed when such digit is zero.
    ''' </summary>
    Public Property DisplayTrailingZeros As Boolean Implements IDisplayDecimals.DisplayTrailingZeros
        Get
            Return _DisplayTrailingZeros
        End Get
        Set(value As Boolean)
            If value <> _DisplayTrailingZeros Then
                _DisplayTrailingZeros = value
                UpdatePlot()
                OnPropertyChanged(PI_DISPLAY_TRAILING_ZEROS)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Internal property for displaying the base length and area units
    ''' </summary>
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    <ComponentModel.Browsable(False)>
    <ComponentModel.DefaultValue(True)>
    Public Property DisplayBaseUnits As Boolean
        Get
            Return _DisplayBaseUnits
        End Get
        Set(value As Boolean)
            If _DisplayBaseUnits <> value Then
                _DisplayBaseUnits = value
                UpdatePlot()
                OnPropertyChanged(PI_DISPLAY_BASE_UNITS)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property that handles the conversion of the length units within the form.
    ''' </summary>
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    <ComponentModel.Browsable(False)>
    Public ReadOnly Property LengthUnitConverter As LengthConverter
        Get
            ' The converter is created on first use with meters and millimeters, and both
            ' DisplayBaseUnits branches read it.
            If _LengthUnitConverter Is Nothing Then
                _LengthUnitConverter = New LengthConverter(Length.Unit.Meter, Length.Unit.Millimeter)

            End If

            Return _LengthUnitConverter
        End Get
    End Property

    ''' <summary>
    ''' Property that handles the conversion of the area units within the form.
    ''' </summary>
    <ComponentModel.Browsable(False)>
    <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property AreaUnitConverter As AreaConverter
        Get
            If _AreaUnitConverter Is Nothing Then
                _AreaUnitConverter = New AreaConverter(UUBase.Common.Math.Units.Area.Unit.SquareMeter, UUBase.Common.Math.Units.Area.Unit.SquareMillimeter)
            End If
            Return _AreaUnitConverter
        End Get
    End Property

    ''' <summary>
    ''' Gets the HyperbolicBreakModel
    ''' </summary>
    <ComponentModel.Browsable(False)>
    Public Property HyperbolicBreakModel As HyperbolicBreakModel
        Get
            Return _HyperbolicBreakModel
        End Get
        Set(value As HyperbolicBreakModel)
            ' The model is compared by reference. Assigning the same object again does nothing, so
            ' changes made inside it afterwards are only picked up when another object, or
            ' Nothing, is assigned.
            If _HyperbolicBreakModel IsNot value Then


                _HyperbolicBreakModel = value

                If _HyperbolicBreakModel IsNot Nothing Then

                    ' The fields are written directly, bypassing the AVal, BVal and BurdenDistance
                    ' setters. SetNonPlotValues therefore does not run, the area is the model's
                    ' BreakArea as given, and only the model's property event is raised.
                    _AVal = _HyperbolicBreakModel.AValue
                    _BVal = _HyperbolicBreakModel.BValue
                    _BurdenDistance = _HyperbolicBreakModel.PatternBurden
                    _HyperbolicLength = _BurdenDistance - _AVal
                    _Area = _HyperbolicBreakModel.BreakArea

                Else

                    ' Nothing zeroes every input. SetValues then hides both annotations and draws
                    ' no points.
                    _AVal = 0
                    _BVal = 0
                    _BurdenDistance = 0
                    _HyperbolicLength = 0
                    _Area = 0

                End If
                ' Marking the plot stale lets the next paint remeasure the aspect ratio before
                ' UpdatePlot redraws.
                _IsPlotCurrent = False
                UpdatePlot()
                OnPropertyChanged(PI_HYPERBOLIC_BREAK_MODEL)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property for the aVal of the current Hyperbola.
    ''' </summary>
    <ComponentModel.Browsable(False)>
    Public Property AVal As Double
        Get
            Return _AVal
        End Get
        Set(value As Double)
            If _AVal <> value Then
                _AVal = value
                _IsPlotCurrent = False
                ' The length is updated before SetNonPlotValues runs, reading the burden through
                ' its property. For example, a burden of 5 with a = 3 gives 2, and a = 6 gives -1,
                ' which suppresses the reflection segment.
                _HyperbolicLength = BurdenDistance - AVal
                SetNonPlotValues()
                UpdatePlot()
                OnPropertyChanged(PI_A_VAL)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property for the bVal of the current Hyperbola
    ''' </summary>
    <ComponentModel.Browsable(False)>
    Public Property BVal As Double
        Get
            Return _BVal
        End Get
        Set(value As Double)
            If _BVal <> value Then
                _BVal = value
                _IsPlotCurrent = False

                ' BVal does not enter the hyperbolic length, so only the focus and area are
                ' recalculated.
                SetNonPlotValues()
                UpdatePlot()
                OnPropertyChanged(PI_B_VAL)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property for the Burden distance. This would be the distance from the borehole to the free face position at the top of the bench.
    ''' </summary>
    <ComponentModel.Browsable(False)>
    Public Property BurdenDistance As Double
        Get
            Return _BurdenDistance
        End Get
        Set(value As Double)
            If _BurdenDistance <> value Then
                _BurdenDistance = value
                _IsPlotCurrent = False
                _HyperbolicLength = BurdenDistance - AVal
                SetNonPlotValues()
                UpdatePlot()
                OnPropertyChanged(PI_BURDEN_DISTANCE)
            End If
        End Set
    End Property

    ''' <summary>
    ''' This is the distance from the hyperbola's centre to its focus on the x axis, kept up to date
    ''' as described on its field.
    ''' </summary>
    Public ReadOnly Property FocusPoint As Double
        Get
            Return _FocusPoint
        End Get
    End Property

    ''' <summary>
    ''' This is the area between the hyperbola branch and the burden line, in base area units. It is
    ''' 0 when any input is not positive.
    ''' </summary>
    Public ReadOnly Property Area As Double
        Get
            Return _Area
        End Get

    End Property

    ''' <summary>
    ''' Changing the radius does not touch the area or the length. Only the fitted view height and
    ''' the break-extent ellipse depend on it.
    ''' </summary>
    Public Property BlastRadius As Double
        Get
            Return _BlastRadius
        End Get
        Set(value As Double)
            If _BlastRadius <> value Then
                _BlastRadius = value
                _IsPlotCurrent = False
                UpdatePlot()
                OnPropertyChanged(PI_BLAST_RADIUS)
            End If
        End Set
    End Property

    ''' <summary>
    ''' This reports BurdenDistance minus AVal in base length units. It can be negative.
    ''' </summary>
    Public ReadOnly Property HyperbolicLength As Double
        Get
            Return _HyperbolicLength
        End Get

    End Property

    ''' <summary>
    ''' Each of these accessors looks its series or annotation up by name on every call instead of
    ''' caching it.
    ''' </summary>
    <ComponentModel.Browsable(False)>
    Public ReadOnly Property HyperbolicLengthSeries As DataVisualization.Charting.Series
        Get
            Return Chart1.Series(HyperbolicLengthSeriesName)
        End Get
    End Property


    <ComponentModel.Browsable(False)>
    Public ReadOnly Property HyperbolaSeries As DataVisualization.Charting.Series
        Get
            Return Chart1.Series(HyperbolaSeriesName)
        End Get
    End Property

    <ComponentModel.Browsable(False)>
    Public ReadOnly Property BlastRadiusSeries As DataVisualization.Charting.Series
        Get
            Return Chart1.Series(BlastRadiusSeriesName)
        End Get
    End Property

    <ComponentModel.Browsable(False)>
    Public ReadOnly Property BoreholeSeries As DataVisualization.Charting.Series
        Get
            Return Chart1.Series(BoreHoleSeriesName)
        End Get
    End Property

    <ComponentModel.Browsable(False)>
    Public ReadOnly Property APointSeries As DataVisualization.Charting.Series
        Get
            Return Chart1.Series(APointSeriesName)
        End Get
    End Property

    <ComponentModel.Browsable(False)>
    Public ReadOnly Property FocusSeries As DataVisualization.Charting.Series
        Get
            Return Chart1.Series(FocusPointSeriesName)
        End Get
    End Property

    <ComponentModel.Browsable(False)>
    Public ReadOnly Property BPointSeries As DataVisualization.Charting.Series
        Get
            Return Chart1.Series(BPointSeriesName)
        End Get
    End Property

    <ComponentModel.Browsable(False)>
    Public ReadOnly Property TopAsymptote As DataVisualization.Charting.Series
        Get
            Return Chart1.Series(TopAsymptoteSeriesName)
        End Get
    End Property


    <ComponentModel.Browsable(False)>
    Public ReadOnly Property BotAsymptote As DataVisualization.Charting.Series
        Get
            Return Chart1.Series(AsymptoteSeriesName)
        End Get
    End Property

    <ComponentModel.Browsable(False)>
    Public ReadOnly Property FreeFaceSeries As DataVisualization.Charting.Series
        Get
            Return Chart1.Series(FreeFaceSeriesName)
        End Get
    End Property

    <ComponentModel.Browsable(False)>
    Public ReadOnly Property Legend As DataVisualization.Charting.Legend
        Get
            Return Chart1.Legends(0)
        End Get
    End Property

    <ComponentModel.Browsable(False)>
    Public ReadOnly Property AreaAnnotation As DataVisualization.Charting.TextAnnotation
        Get
            Return Chart1.Annotations.Item(AreaAnnotationName)
        End Get
    End Property

    <ComponentModel.Browsable(False)>
    Public ReadOnly Property BreakExtentAnnotation As DataVisualization.Charting.EllipseAnnotation
        Get
            Return Chart1.Annotations.Item(BreakExtentAnnotationName)
        End Get
    End Property

    ''' <summary>
    ''' Sub to force the replot of the HyperbolaChart.
    ''' </summary>
    Public Sub UpdatePlot()
        ' The order matters. Points are cleared first, and the view limits are fixed before
        ' SetValues because the free-face line spans the current Y limits. Labels come last so
        ' they use the focus value SetValues has just refreshed.
        ClearChart()
        SetGoodViewArea()
        SetValues()
        UpdateLables()
    End Sub


    ''' <summary>
    ''' This refreshes the derived focus and area after a single input changes.
    ''' </summary>
    Private Sub SetNonPlotValues()

        ' Focus distance c = √(a² + b²). For example, a = 3 and b = 4 give 5.
        _FocusPoint = Math.Sqrt(Math.Pow(AVal, 2) + Math.Pow(BVal, 2))

        ' The area needs all three inputs to be positive, otherwise it is 0. If BurdenDistance is
        ' below AVal, the square root in GetEccentricity is taken of a negative number and the
        ' area becomes NaN.
        If AVal > 0 AndAlso BVal > 0 AndAlso BurdenDistance > 0 Then
            Dim d_focPat As Double
            d_focPat = GetEccentricity(AVal, BVal, BurdenDistance)

            _Area = GetTotalHyperellipseArea(AVal, BVal, BurdenDistance, d_focPat)
        Else
            _Area = 0
        End If

    End Sub


    ''' <summary>
    ''' This returns the half-height of the hyperbola at x = dBurdenDist, which is (b/a)·√(B² − a²).
    ''' For a = 3, b = 4, B = 5 it gives (4/3)·4 ≈ 5.333. A burden smaller than a gives NaN.
    ''' </summary>
    Private Function GetEccentricity(ByVal dHyperA As Double, ByVal dHyperB As Double, ByVal dBurdenDist As Double) As Double

        Return Math.Abs((dHyperB / dHyperA) * Math.Sqrt(dBurdenDist ^ 2 - dHyperA ^ 2))
    End Function

    ''' <summary>
    ''' This is the antiderivative, evaluated at y = eccentricity, of B − x(y), where x(y) = a·√(1 +
    ''' y²/b²) is the right branch solved for x. The caller evaluates it at +h and −h.
    ''' </summary>
    Private Function GetPartialHyperellipseArea(ByVal dHyperA As Double, ByVal dHyperB As Double, ByVal dBurdenDist As Double, ByVal eccentricity As Double) As Double

        ' This step computes asinh(y/b), written as ln(t + √(t² + 1)).
        Dim d_ecc_term As Double = eccentricity / dHyperB
        Dim d_area_term As Double = Math.Log(d_ecc_term + Math.Sqrt(d_ecc_term * d_ecc_term + 1))

        ' The result is y·B − (a/2)·(b·asinh(y/b) + y·√(y²/b² + 1)). Its derivative is B − a·√(1 +
        ' y²/b²), which is the horizontal gap from the curve to the burden line.
        Return eccentricity * dBurdenDist - (dHyperA / 2) * (dHyperB * d_area_term + eccentricity * Math.Sqrt((eccentricity ^ 2 / dHyperB ^ 2) + 1))
    End Function

    ''' <summary>
    ''' This takes the definite integral from −h to +h. With a = 3, b = 4, B = 5 and h = 16/3, the
    ''' two halves are about 6.742 and −6.742, giving an area of about 13.48 square base units.
    ''' </summary>
    Private Function GetTotalHyperellipseArea(ByVal HyperA As Double, ByVal HyperB As Double, ByVal BurdenDist As Double, ByVal eccentricity As Double) As Double
        Dim dArea_pos = GetPartialHyperellipseArea(HyperA, HyperB, BurdenDist, eccentricity)
        Dim dArea_neg = GetPartialHyperellipseArea(HyperA, HyperB, BurdenDist, -eccentricity)
        Return dArea_pos - dArea_neg
    End Function

    ''' <summary>
    ''' This adds every visible point for the current inputs through AddGoodDataPoint, so
    ''' coordinates are converted to display units. It also positions the area label and the
    ''' break-extent ellipse. It expects ClearChart and SetGoodViewArea to have run just before it.
    ''' </summary>
    Private Sub SetValues()
        Dim d_HypeYValue As Double
        Dim dYValue As Double

        ' Any non-positive or NaN input hides both annotations and leaves the just-cleared series
        ' empty.
        If AVal <= 0 OrElse BVal <= 0 OrElse BurdenDistance <= 0 OrElse Double.IsNaN(AVal) OrElse Double.IsNaN(BVal) OrElse Double.IsNaN(BurdenDistance) Then

            AreaAnnotation.Visible = False
            BreakExtentAnnotation.Visible = False
            Exit Sub

        End If

        ' The borehole is always at the origin, which is also the anchor for the area label
        ' further down.
        AddGoodDataPoint(BoreholeSeries, 0, 0)

        If AVal > 0 Then
            AddGoodDataPoint(APointSeries, AVal, 0)

            ' The two B vertices (a, b) and (a, −b) are drawn only when the option is on. For a =
            ' 3 and b = 4 they are (3, 4) and (3, −4).
            If BVal > 0 AndAlso ShowBValueVertices Then

                AddGoodDataPoint(BPointSeries, AVal, BVal)
                AddGoodDataPoint(BPointSeries, AVal, -BVal)

            End If

        End If
        ' The focus is recomputed here so it follows the inputs even when they came from the model
        ' setter, which skips SetNonPlotValues.
        _FocusPoint = Math.Sqrt(Math.Pow(AVal, 2) + Math.Pow(BVal, 2))

        If _FocusPoint > 0 AndAlso ShowFocusPoint Then
            AddGoodDataPoint(FocusSeries, _FocusPoint, 0)
        End If

        ' The upper arm is walked from the burden back to the vertex, then the lower arm from the
        ' vertex outward, so the series traces one continuous curve from top to bottom. getPaths
        ' relies on that order. For a = 3 and B = 5 this gives about 201 points per arm.
        ' Floating-point stepping can stop one step short of the vertex.
        If AVal > 0 AndAlso BVal >= 0 AndAlso BurdenDistance > AVal Then
            Dim d_Reflection_Distance As Double = BurdenDistance
            For dYValue = d_Reflection_Distance To AVal Step -0.01
                ' The loop variable carries the x coordinate. The y value is the upper-branch
                ' height (b/a)·√(x² − a²).
                AddGoodDataPoint(HyperbolaSeries, dYValue, BVal / AVal * Math.Sqrt(dYValue ^ 2 - AVal ^ 2))
            Next

            For d_HypeXValue As Double = AVal To BurdenDistance Step 0.01

                d_HypeYValue = -(BVal / AVal) * Math.Sqrt(d_HypeXValue ^ 2 - AVal ^ 2)

                AddGoodDataPoint(HyperbolaSeries, d_HypeXValue, d_HypeYValue)

            Next
        End If

        If BurdenDistance > 0 AndAlso AVal > 0 AndAlso BVal > 0 Then

            ' The asymptotes are drawn at whole-number x from 0 to BurdenDistance + 1. For
            ' example, B = 5 gives 7 points on each line, at y = ±x·b/a.
            Dim TopAsym_i As Double = BurdenDistance + 1

            For d_Index As Double = 0 To TopAsym_i Step 1

                AddGoodDataPoint(TopAsymptote, d_Index, d_Index * BVal / AVal)
                AddGoodDataPoint(BotAsymptote, d_Index, -d_Index * BVal / AVal)
                ' This must come after AddGoodDataPoint, which turns the legend entry back on.
                ' Only the top line keeps a legend entry, and UpdateLables labels it for both
                ' lines.
                BotAsymptote.IsVisibleInLegend = False
            Next
        End If

        If BurdenDistance > 0 Then

            Dim burdenDist As Double

            burdenDist = BurdenDistance

            ' Only x is converted. The Y ends are axis limits, which are already in display units,
            ' so the line is added with AddXY rather than AddGoodDataPoint.
            If Not DisplayBaseUnits Then
                burdenDist = LengthUnitConverter.ConvertFromBase(burdenDist)
            End If

            ' The free-face line runs from the bottom to the top of the current Y view, so it
            ' always spans the full plot height.
            FreeFaceSeries.Points.AddXY(burdenDist, Chart1.ChartAreas(0).AxisY.Minimum)
            FreeFaceSeries.Points.AddXY(burdenDist, Chart1.ChartAreas(0).AxisY.Maximum)

            FreeFaceSeries.IsVisibleInLegend = True

        End If

        ' This draws the reflection segment along the x axis from the vertex to the burden, for
        ' example from 3 to 5. It is skipped when AVal is at or beyond BurdenDistance.
        If HyperbolicLength > 0 Then
            AddGoodDataPoint(HyperbolicLengthSeries, AVal, 0)
            AddGoodDataPoint(HyperbolicLengthSeries, BurdenDistance, 0)
        End If

        If ShowHyperbolicBreakArea Then

            ' The area is converted into the target area unit when base units are off.
            Dim d_area_display_value As Double = Area

            If Not DisplayBaseUnits Then
                d_area_display_value = AreaUnitConverter.ConvertFromBase(d_area_display_value)
            End If

            ' The area is rounded to DisplayedDigits, which must be between 0 and 15 or Math.Round
            ' throws. The unit text switches between the converter's base and target unit.
            Dim str_Area As String = String.Format(My.Resources.UI_Strings.str_Area, Math.Round(d_area_display_value, DisplayedDigits), If(DisplayBaseUnits, AreaUnitConverter.BaseUnit, AreaUnitConverter.TargetUnit))

            AreaAnnotation.Text = str_Area

            ' Leaving here would also skip the break-extent block below.
            If BoreholeSeries.Points.Count = 0 Then
                Exit Sub
            End If

            AreaAnnotation.AnchorDataPoint = BoreholeSeries.Points.Item(0)
            Dim d_burdenDist As Double

            d_burdenDist = BurdenDistance

            If Not DisplayBaseUnits Then
                d_burdenDist = LengthUnitConverter.ConvertFromBase(d_burdenDist)
            End If

            ' When the axis maximum is non-positive or NaN, 10 is used instead, because NaN > 0 is
            ' False.
            Dim d_xMax As Double = If(Chart1.ChartAreas(0).AxisX.Maximum > 0, Chart1.ChartAreas(0).AxisX.Maximum, 10)

            ' This is the anchor offset in relative coordinates, half the burden's share of the x
            ' range. For example, a burden of 5 against a maximum of 10 gives 25.
            Dim d_symmetricAnchorX As Double = (d_burdenDist / d_xMax) * 100 / 2

            If d_symmetricAnchorX <= 100 Then
                AreaAnnotation.AnchorOffsetX = d_symmetricAnchorX
            End If

            ' The label is hidden when the area is not positive, or when the offset passes 100,
            ' which happens once the burden exceeds twice the x maximum.
            AreaAnnotation.Visible = If(Area > 0 AndAlso d_symmetricAnchorX <= 100, True, False)

        Else
            AreaAnnotation.Visible = False
        End If
        ''add breakextent annotation if applicable
        If BlastRadius > 0 Then

            ' The radius is converted to display units so the ellipse matches the plotted points.
            Dim d_breakExtentDisplayValue As Double = BlastRadius

            If Not DisplayBaseUnits Then
                d_breakExtentDisplayValue = LengthUnitConverter.ConvertFromBase(d_breakExtentDisplayValue)
            End If

            ' The box's corner is placed at (−r, −r), so a box 2r wide and high is centred on the
            ' borehole. For example, r = 4 spans −4 to 4 on both axes.
            BreakExtentAnnotation.X = -(d_breakExtentDisplayValue)
            BreakExtentAnnotation.Y = -(d_breakExtentDisplayValue)

            BreakExtentAnnotation.Alignment = Drawing.ContentAlignment.MiddleCenter

            ' Width and height are equal, so the ellipse is a circle whenever the two axes use the
            ' same scale.
            BreakExtentAnnotation.Width = 2 * (d_breakExtentDisplayValue)
            BreakExtentAnnotation.Height = 2 * (d_breakExtentDisplayValue)

            ' The annotation layout is recalculated now, so the new position applies on the coming
            ' paint.
            Chart1.UpdateAnnotations()

            BlastRadiusSeries.IsVisibleInLegend = True
            ' The ellipse is made visible on every replot with a positive radius, so a
            ' middle-click hide lasts only until the next replot. With a radius of 0 the previous
            ' visibility is kept.
            BreakExtentAnnotation.Visible = True

        End If

    End Sub

    ''' <summary>
    ''' This plots the same elements as SetValues, but in base units with no unit conversion and no
    ''' NaN check. The point colours are not pinned, and the area label rounds to 3 decimals.
    ''' </summary>
    Private Sub SetPlot()
        Dim dYValue As Double
        Dim d_HypeXValue As Double

        BoreholeSeries.Points.AddXY(0, 0)
        BoreholeSeries.IsVisibleInLegend = True

        If AVal > 0 Then
            APointSeries.Points.AddXY(AVal, 0)
            APointSeries.IsVisibleInLegend = True

            If BVal > 0 Then
                If ShowBValueVertices Then
                    BPointSeries.Points.AddXY(AVal, BVal)
                    BPointSeries.Points.AddXY(AVal, -BVal)
                    BPointSeries.IsVisibleInLegend = True
                End If
            End If
        End If

        If FocusPoint > 0 AndAlso ShowFocusPoint Then
            FocusSeries.Points.AddXY(FocusPoint, 0)
            FocusSeries.IsVisibleInLegend = True
        End If

        If AVal > 0 AndAlso BVal >= 0 AndAlso BurdenDistance > AVal Then

            For dYValue = BurdenDistance To AVal Step -0.01
                HyperbolaSeries.Points.AddXY(dYValue, BVal / AVal * Math.Sqrt(dYValue ^ 2 - AVal ^ 2))
            Next

            For d_HypeXValue = AVal To BurdenDistance Step 0.01
                HyperbolaSeries.Points.AddXY(d_HypeXValue, -(BVal / AVal) * Math.Sqrt(d_HypeXValue ^ 2 - AVal ^ 2))
            Next

            HyperbolaSeries.IsVisibleInLegend = True
        End If

        If BurdenDistance > 0 AndAlso AVal > 0 AndAlso BVal > 0 Then

            Dim TopAsym_i As Double = BurdenDistance + 1

            For d_Index As Double = 0 To TopAsym_i Step 1
                TopAsymptote.Points.AddXY(d_Index, d_Index * BVal / AVal)
                BotAsymptote.Points.AddXY(d_Index, -d_Index * BVal / AVal)
            Next

            TopAsymptote.IsVisibleInLegend = True
        End If

        If BurdenDistance > 0 Then

            If AVal > 0 AndAlso BVal > 0 Then
                ' Here the free-face line spans only the hyperbola's height at the burden, rounded
                ' up. For a = 3, b = 4, B = 5 that is −6 to 6.
                FreeFaceSeries.Points.AddXY(BurdenDistance, -Math.Ceiling(BVal / AVal * Math.Sqrt(BurdenDistance ^ 2 - AVal ^ 2)))
                FreeFaceSeries.Points.AddXY(BurdenDistance, Math.Ceiling(BVal / AVal * Math.Sqrt(BurdenDistance ^ 2 - AVal ^ 2)))
            Else
                FreeFaceSeries.Points.AddXY(BurdenDistance, Chart1.ChartAreas(0).AxisY.Minimum)
                FreeFaceSeries.Points.AddXY(BurdenDistance, Chart1.ChartAreas(0).AxisY.Maximum)
            End If

            FreeFaceSeries.IsVisibleInLegend = True
        End If

        If ShowHyperbolicBreakArea Then

            ' This uses a different resource string from SetValues and passes no unit argument.
            Dim str_Area As String = String.Format(My.Resources.UI_Strings.str_Area1, Math.Round(Area, 3))
            AreaAnnotation.Text = str_Area

            If BoreholeSeries.Points.Count > 0 Then

                AreaAnnotation.AnchorDataPoint = BoreholeSeries.Points.Item(0)

                Dim d_SymmetricAnchorX As Double = (BurdenDistance / Chart1.ChartAreas(0).AxisX.Maximum * 100) / 2

                AreaAnnotation.AnchorOffsetX = (d_SymmetricAnchorX)

                AreaAnnotation.Visible = Area > 0

            End If
        End If

    End Sub

    ''' <summary>
    ''' Every plotted point goes through this. It converts both coordinates to display units when
    ''' base units are off, pins the point's colour to the series colour, and turns the series'
    ''' legend entry back on after ClearChart turned it off.
    ''' </summary>
    Private Sub AddGoodDataPoint(ByVal ser As DataVisualization.Charting.Series, ByVal x_value As Double, ByVal y_value As Double)

        If Not DisplayBaseUnits Then
            x_value = LengthUnitConverter.ConvertFromBase(x_value)
            y_value = LengthUnitConverter.ConvertFromBase(y_value)
        End If

        ser.Points.AddXY(x_value, y_value)
        ' Each new point takes the series colour as it is now. A later SetLineStyle replots
        ' anyway, so the points are re-added with the new colour.
        ser.Points.Last().Color = ser.Color
        ser.IsVisibleInLegend = True

    End Sub

    ''' <summary>
    ''' This works out a fitted view around the hyperbola and the break circle, and keeps the axes
    ''' at the aspect ratio measured by Chart1_Paint.
    ''' </summary>
    Private Sub SetGoodViewArea()

        ' Without a drawable hyperbola, the axes are left exactly as they are.
        If AVal <= 0 OrElse BVal <= 0 OrElse BurdenDistance <= 0 Then
            Exit Sub
        End If

        Dim d_XMaxView As Double = BurdenDistance

        ' The Y extent is ± the hyperbola's height at the burden. For a = 3, b = 4, B = 5 that is
        ' ±5.333.
        BottomAsymptoteDistance = -(BVal / AVal) * Math.Sqrt(BurdenDistance ^ 2 - AVal ^ 2)
        TopAsymptoteDistance = BVal / AVal * Math.Sqrt(BurdenDistance ^ 2 - AVal ^ 2)

        ' The extent is widened to ±BlastRadius when the break circle is taller. For example, r =
        ' 7 gives ±7, while r = 2 leaves ±5.333.
        If BottomAsymptoteDistance > -BlastRadius Then
            BottomAsymptoteDistance = -BlastRadius
        End If

        If TopAsymptoteDistance < BlastRadius Then
            TopAsymptoteDistance = BlastRadius
        End If

        ' The values are converted to display units and rounded outward, so −5.333 becomes −6,
        ' 5.333 becomes 6, and an x maximum of 5 stays 5.
        If Not DisplayBaseUnits Then
            d_XMaxView = Math.Ceiling(LengthUnitConverter.ConvertFromBase(d_XMaxView))
            BottomAsymptoteDistance = Math.Floor(LengthUnitConverter.ConvertFromBase(BottomAsymptoteDistance))
            TopAsymptoteDistance = Math.Ceiling(LengthUnitConverter.ConvertFromBase(TopAsymptoteDistance))
        Else
            d_XMaxView = Math.Ceiling(d_XMaxView)
            BottomAsymptoteDistance = Math.Floor(BottomAsymptoteDistance)
            TopAsymptoteDistance = Math.Ceiling(TopAsymptoteDistance)
        End If

        ' The fitted limits are applied only while a best fit is pending. The property events tell
        ' listeners the limits changed even though the setters were bypassed.
        If _MaintainXMinXMax AndAlso AVal > 0 AndAlso BVal > 0 AndAlso BurdenDistance > 0 Then

            Chart1.ChartAreas(0).AxisY.Minimum = BottomAsymptoteDistance
            Chart1.ChartAreas(0).AxisY.Maximum = TopAsymptoteDistance
            OnPropertyChanged(PI_Y_MIN)
            OnPropertyChanged(PI_Y_MAX)

            Chart1.ChartAreas(0).AxisX.Minimum = 0
            Chart1.ChartAreas(0).AxisX.Maximum = d_XMaxView
            OnPropertyChanged(PI_X_MIN)
            OnPropertyChanged(PI_X_MAX)

            ' The fit is consumed here, so later replots keep whatever range is current.
            _MaintainXMinXMax = False
        End If

        ' A wide plot (_Zoom ≥ 1) stretches XMax to XMin + _Zoom × Y range. For example, Y −6 to 6
        ' with _Zoom 1.5 gives XMax = 18, so one unit spans equal pixels on both axes.
        If _Zoom >= 1 AndAlso MaintainAspectRatio Then
            Chart1.ChartAreas(0).AxisX.Maximum = (_Zoom * (Chart1.ChartAreas(0).AxisY.Maximum - Chart1.ChartAreas(0).AxisY.Minimum)) + Chart1.ChartAreas(0).AxisX.Minimum

            _XMax = Chart1.ChartAreas(0).AxisX.Maximum
            OnPropertyChanged(PI_X_MAX)
        ElseIf _Zoom < 1 AndAlso _Zoom > 0 Then

            If MaintainAspectRatio Then
                ' For example, X 0 to 5 with _Zoom 0.5 gives YMax = Ceiling(5) = 5, so Y runs −5
                ' to 5. These setters call UpdatePlot again, and that recursion stops because the
                ' setters ignore unchanged values.
                YMax = Convert.ToInt32(Math.Ceiling((XMax - XMin) / (2 * _Zoom)))
                YMin = -YMax
            End If
        End If

        ' Grid and labels are placed every whole unit in the current display unit.
        Chart1.ChartAreas(0).AxisY.Interval = 1
        Chart1.ChartAreas(0).AxisX.Interval = 1

    End Sub

    ''' <summary>
    ''' This formats each value in the active unit through DoubleExtensions.FormatDecimal and writes
    ''' the legend texts and axis titles from resource format strings. It runs last in UpdatePlot.
    ''' </summary>
    Private Sub UpdateLables()

        ' The unit name shown in both axis titles follows DisplayBaseUnits, matching the unit the
        ' plotted coordinates were converted to.
        Dim str_units As String = If(DisplayBaseUnits, LengthUnitConverter.BaseUnit, LengthUnitConverter.TargetUnit)
        Dim str_AVal As String = DoubleExtensions.FormatDecimal(AVal, LengthUnitConverter, DisplayBaseUnits, DisplayedDigits, DisplayTrailingZeros, True, " "c)
        Dim str_BVal As String = DoubleExtensions.FormatDecimal(BVal, LengthUnitConverter, DisplayBaseUnits, DisplayedDigits, DisplayTrailingZeros, True, " "c)
        Dim str_Burden As String = DoubleExtensions.FormatDecimal(BurdenDistance, LengthUnitConverter, DisplayBaseUnits, DisplayedDigits, DisplayTrailingZeros, True, " "c)
        Dim str_Focus As String = DoubleExtensions.FormatDecimal(FocusPoint, LengthUnitConverter, DisplayBaseUnits, DisplayedDigits, DisplayTrailingZeros, True, " "c)
        Dim str_BlastRadius As String = DoubleExtensions.FormatDecimal(BlastRadius, LengthUnitConverter, DisplayBaseUnits, DisplayedDigits, DisplayTrailingZeros, True, " "c)
        Dim str_HyperbolicLength As String = DoubleExtensions.FormatDecimal(HyperbolicLength, LengthUnitConverter, DisplayBaseUnits, DisplayedDigits, DisplayTrailingZeros, True, " "c)

        ' The hyperbola's legend entry shows both semi-axes, and each vertex series shows its own
        ' value.
        Dim str_legend As String = String.Format(My.Resources.UI_Strings.str_Hyperbola, str_AVal, str_BVal)
        HyperbolaSeries.LegendText = str_legend

        str_legend = String.Format(My.Resources.UI_Strings.str_Vertex_Value, str_BVal)
        BPointSeries.LegendText = str_legend

        str_legend = String.Format(My.Resources.UI_Strings.str_Vertex_Value1, str_AVal)
        APointSeries.LegendText = str_legend

        str_legend = String.Format(My.Resources.UI_Strings.str_Pattern_Burden1, str_Burden)
        FreeFaceSeries.LegendText = str_legend

        str_legend = String.Format(My.Resources.UI_Strings.str_Focus, str_Focus)
        FocusSeries.LegendText = str_legend

        ' The x axis is titled for the burden direction and the y axis for spacing, each with the
        ' current unit name.
        str_legend = String.Format(My.Resources.UI_Strings.str_Burden1, str_units)
        Chart1.ChartAreas(0).AxisX.Title = str_legend

        str_legend = String.Format(My.Resources.UI_Strings.str_Spacing1, str_units)
        Chart1.ChartAreas(0).AxisY.Title = str_legend

        BlastRadiusSeries.LegendText = String.Format(My.Resources.UI_Strings.str_Pattern_Extent_Radius1, str_BlastRadius)
        HyperbolicLengthSeries.LegendText = String.Format(My.Resources.UI_Strings.str_Reflection_Distance1, str_HyperbolicLength)
        BoreholeSeries.LegendText = My.Resources.UI_Strings.str_Borehole

        ' Only the top asymptote has a legend entry, so its text covers both lines.
        TopAsymptote.LegendText = My.Resources.UI_Strings.str_Asymptotes

    End Sub

    ''' <summary>
    ''' This empties every series and hides its legend entry. Annotations are left alone, and
    ''' SetValues decides whether they are visible.
    ''' </summary>
    Public Sub ClearChart()

        BoreholeSeries.Points.Clear()
        BoreholeSeries.IsVisibleInLegend = False

        APointSeries.Points.Clear()
        APointSeries.IsVisibleInLegend = False

        BPointSeries.Points.Clear()
        BPointSeries.IsVisibleInLegend = False

        HyperbolaSeries.Points.Clear()
        HyperbolaSeries.IsVisibleInLegend = False

        TopAsymptote.Points.Clear()
        TopAsymptote.IsVisibleInLegend = False

        BotAsymptote.Points.Clear()
        BotAsymptote.IsVisibleInLegend = False

        FreeFaceSeries.Points.Clear()
        FreeFaceSeries.IsVisibleInLegend = False

        FocusSeries.Points.Clear()
        FocusSeries.IsVisibleInLegend = False

        BlastRadiusSeries.Points.Clear()
        BlastRadiusSeries.IsVisibleInLegend = False

        ''clear the hyperbola length line
        HyperbolicLengthSeries.Points.Clear()
        HyperbolicLengthSeries.IsVisibleInLegend = False

    End Sub

    ''' <summary>
    ''' Sets the scale of the Chart back to default values.
    ''' </summary>
    Public Sub BestFit()
        ' This takes the same path as the context-menu item: it arms the one-shot fit and replots.
        UpsideDownVesion_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' This maps a GDI+ dash style to the chart's dash style.
    ''' </summary>
    Private Function DashStyleFromDrawingDashStyle(ByVal draw_dash_style As System.Drawing.Drawing2D.DashStyle) As DataVisualization.Charting.ChartDashStyle

        Dim dash_style As DataVisualization.Charting.ChartDashStyle

        Select Case draw_dash_style

            Case System.Drawing.Drawing2D.DashStyle.Dash
                dash_style = ChartDashStyle.Dash

            Case System.Drawing.Drawing2D.DashStyle.DashDot
                dash_style = ChartDashStyle.DashDot

            Case System.Drawing.Drawing2D.DashStyle.DashDotDot
                dash_style = ChartDashStyle.DashDotDot

            Case System.Drawing.Drawing2D.DashStyle.Dot
                dash_style = ChartDashStyle.Dot

            Case System.Drawing.Drawing2D.DashStyle.Solid
                dash_style = ChartDashStyle.Solid

            ' Custom has no chart counterpart and is drawn solid. Any value not listed falls
            ' through to NotSet.
            Case System.Drawing.Drawing2D.DashStyle.Custom
                dash_style = ChartDashStyle.Solid

            Case Else
                dash_style = ChartDashStyle.NotSet

        End Select

        Return dash_style

    End Function

    ''' <summary>
    ''' This maps back the other way. NotSet reads as Solid and any unlisted value as Custom, so a
    ''' round trip is not always the identity: Custom becomes Solid and then stays Solid.
    ''' </summary>
    Private Function DrawingDashStyleFromDashStyle(ByVal dash_style As DataVisualization.Charting.ChartDashStyle) As System.Drawing.Drawing2D.DashStyle

        Dim drawing_dash_style As System.Drawing.Drawing2D.DashStyle

        Select Case dash_style

            ' A series whose dash was never set therefore reports a solid LineStyle2.
            Case ChartDashStyle.NotSet
                drawing_dash_style = System.Drawing.Drawing2D.DashStyle.Solid

            Case ChartDashStyle.Solid
                drawing_dash_style = System.Drawing.Drawing2D.DashStyle.Solid

            Case ChartDashStyle.Dot
                drawing_dash_style = System.Drawing.Drawing2D.DashStyle.Dot

            Case ChartDashStyle.Dash
                drawing_dash_style = System.Drawing.Drawing2D.DashStyle.Dash

            Case ChartDashStyle.DashDot
                drawing_dash_style = System.Drawing.Drawing2D.DashStyle.DashDot

            Case ChartDashStyle.DashDotDot
                drawing_dash_style = System.Drawing.Drawing2D.DashStyle.DashDotDot

            Case Else
                drawing_dash_style = System.Drawing.Drawing2D.DashStyle.Custom

        End Select

        Return drawing_dash_style

    End Function

    ''' <summary>
    ''' This applies the colour, width and dash to the series line, then replots. Callers that style
    ''' two items replot twice.
    ''' </summary>
    Private Sub SetLineStyle(ByVal ser As DataVisualization.Charting.Series, ByVal style As LineStyle2)

        ser.Color = style.Color

        ser.BorderWidth = style.Thickness

        ser.BorderDashStyle = DashStyleFromDrawingDashStyle(style.DashStyle)
        UpdatePlot()

    End Sub

    ''' <summary>
    ''' This applies a TextStyle to an annotation and replots.
    ''' </summary>
    Private Sub SetTextStyle(ByVal anno As DataVisualization.Charting.Annotation, ByVal style As UUBase.Common.ObjectStyles.TextStyle)

        ' A new Font object is built on every call from the style's family, size and style.
        anno.Font = New System.Drawing.Font(style.FontFamily, style.FontSize, style.FontStyle)

        anno.ForeColor = style.TextColor

        UpdatePlot()

    End Sub

    ''' <summary>
    ''' For annotations, the outline colour, width and dash are set rather than the series
    ''' properties, and then the chart replots.
    ''' </summary>
    Private Sub SetLineStyle(ByVal anno As DataVisualization.Charting.Annotation, ByVal style As LineStyle2)

        anno.LineColor = style.Color

        anno.LineWidth = style.Thickness

        anno.LineDashStyle = DashStyleFromDrawingDashStyle(style.DashStyle)

        UpdatePlot()

    End Sub

    ''' <summary>
    ''' This builds a fresh LineStyle2 from the series' current settings. The getters cache it
    ''' without subscribing, so changes to it reach the chart only once it is assigned through a
    ''' setter.
    ''' </summary>
    Private Function GetLineStyle(ByVal ser As DataVisualization.Charting.Series) As LineStyle2

        Return New LineStyle2(ser.Color, ser.BorderWidth, DrawingDashStyleFromDashStyle(ser.BorderDashStyle))

    End Function
    Private Function GetLineStyle(ByVal ser As DataVisualization.Charting.Annotation) As LineStyle2

        Return New LineStyle2(ser.LineColor, ser.LineWidth, DrawingDashStyleFromDashStyle(ser.LineDashStyle))

    End Function

    ''' <summary>
    ''' This snapshots the annotation's font family, size, style and colour into a new TextStyle.
    ''' </summary>
    Private Function GetTextStyle(ByVal anno As DataVisualization.Charting.Annotation) As UUBase.Common.ObjectStyles.TextStyle

        Return New UUBase.Common.ObjectStyles.TextStyle With {.FontFamily = anno.Font.FontFamily, .FontSize = anno.Font.Size, .FontStyle = anno.Font.Style, .TextColor = anno.ForeColor}

    End Function

    ''' <summary>
    ''' On each paint this fills the hyperbolic area if requested, then remeasures the plot's aspect
    ''' ratio and replots when that ratio has changed.
    ''' </summary>
    Private Sub Chart1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Chart1.Paint

        If FillHyperbolicArea Then

            ' This is the negative of the hyperbolic length. For example, −(5 − 3) = −2.
            Dim d_reflection_distance As Double = -(BurdenDistance - AVal)

            ' YMin and YMax are in display units. They are converted to base units so they can be
            ' compared with the base-unit length.
            Dim d_hyperbola_y_validity_min As Double = If(DisplayBaseUnits, YMin, LengthUnitConverter.ConvertToBase(YMin))
            Dim d_hyperbola_y_validity_max As Double = If(DisplayBaseUnits, YMax, LengthUnitConverter.ConvertToBase(YMax))

            ' When −length lies above the bottom of the view, the fill band is narrowed to
            ' ±length, for example −2 to 2. Otherwise it spans the whole Y view.
            If d_reflection_distance > d_hyperbola_y_validity_min Then
                d_hyperbola_y_validity_min = d_reflection_distance
                d_hyperbola_y_validity_max = -d_reflection_distance
            End If

            ' The bounds go back to display units, because getPaths compares them with the plotted
            ' data values.
            If Not DisplayBaseUnits Then
                d_hyperbola_y_validity_min = LengthUnitConverter.ConvertFromBase(d_hyperbola_y_validity_min)
                d_hyperbola_y_validity_max = LengthUnitConverter.ConvertFromBase(d_hyperbola_y_validity_max)
            End If


            ' The result is a list of closed pixel polygons lying between the curve and the lower
            ' bound, clipped to the bounds.
            Dim hyp_validity_paths = getPaths(Chart1.ChartAreas(0), _
                                            HyperbolaSeries, d_hyperbola_y_validity_min, _
                                            d_hyperbola_y_validity_max)

            ' An alpha of 127 makes the fill about half transparent, so the curve and grid still
            ' show through.
            Using myBrush As New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(127, FillHyperbolicAreaColor))

                Dim path As System.Drawing.Drawing2D.GraphicsPath
                For Each path In hyp_validity_paths

                    e.Graphics.FillPath(myBrush, path)

                    ' Each path is disposed as soon as it has been filled, because getPaths hands
                    ' ownership to the caller.
                    path.Dispose()

                Next

            End Using
        End If

        ' This guards against empty or inverted ranges, which would give a zero pixel height and
        ' then a division by zero.
        If Chart1.ChartAreas(0).AxisY.Maximum > Chart1.ChartAreas(0).AxisY.Minimum AndAlso _
            Chart1.ChartAreas(0).AxisX.Maximum > Chart1.ChartAreas(0).AxisX.Minimum Then
            ' This is the pixel height of the plot between the Y axis limits.
            Dim plot_height As Double = Math.Abs(Chart1.ChartAreas(0).AxisY.ValueToPixelPosition(Chart1.ChartAreas(0).AxisY.Maximum) - Chart1.ChartAreas(0).AxisY.ValueToPixelPosition(Chart1.ChartAreas(0).AxisY.Minimum))

            ' This value is the ratio of pixel width to pixel height, not a width. For example, a
            ' 600×400 plot gives 1.5, which becomes _Zoom.
            Dim plot_width As Double = Math.Abs(Chart1.ChartAreas(0).AxisX.ValueToPixelPosition(Chart1.ChartAreas(0).AxisX.Maximum) - Chart1.ChartAreas(0).AxisX.ValueToPixelPosition(Chart1.ChartAreas(0).AxisX.Minimum)) / plot_height

            ' These positions are refreshed on every paint, using the current axis scaling.
            _PanStart = Chart1.ChartAreas(0).AxisX.ValueToPixelPosition(BlastRadius)

            _PanEnd = Chart1.ChartAreas(0).AxisY.ValueToPixelPosition(BlastRadius)

            ' The chart replots only when the ratio has changed and either the plot is stale or a
            ' resize asked for it. UpdatePlot causes another paint, and setting _IsPlotCurrent
            ' keeps that paint from replotting again.
            If Not (_Zoom = plot_width OrElse (_IsPlotCurrent AndAlso Not _ResetZoom)) Then
                _Zoom = plot_width
                UpdatePlot()
                _IsPlotCurrent = True
                _ResetZoom = False
            End If

        End If
    End Sub

    ''' <summary>
    ''' This walks the series points in order and collects runs of points above y_min into pixel
    ''' polygons. Each run is closed along the y_min row, using interpolated crossing points where
    ''' the curve enters or leaves the band. The caller owns and disposes the returned paths, and an
    ''' empty series gives an empty list.
    ''' </summary>
    Public Function getPaths(ByVal ca As DataVisualization.Charting.ChartArea, _
                          ByVal ser As DataVisualization.Charting.Series, _
                          ByVal y_min As Double, _
                          ByVal y_max As Double) As System.Collections.Generic.List(Of GraphicsPath)

        Dim retlist As New List(Of GraphicsPath)

        Dim pointColl As New List(Of System.Drawing.PointF)

        Dim beginIndex As Integer = 0

        ' This is the pixel row of the lower bound. Every closing edge runs along it.
        Dim ministart As Double = ca.AxisY.ValueToPixelPosition(y_min)
        ' The cached XMin/XMax values are used, not the live axis limits.
        Dim x_min As Double = XMin

        Dim x_max As Double = XMax

        Dim i As Integer
        For i = 0 To (ser.Points.Count() - 1) Step 1

            ' A point joins the current run while its y is above y_min. The last point is never
            ' added here, so the closing branch below always handles it.
            If ser.Points.Item(i).YValues(0) > y_min AndAlso i < ser.Points.Count() - 1 Then

                If pointColl.Count = 0 Then
                    beginIndex = i
                End If
                Dim xval As Double


                ' x is clamped into the [XMin, XMax] range. For example, with 0 to 4, a point at
                ' 4.5 is drawn at 4.
                xval = If(ser.Points.Item(i).XValue < x_min, x_min, ser.Points.Item(i).XValue)
                xval = If(ser.Points.Item(i).XValue > x_max, x_max, xval)

                ' A run that starts at the very first point has no earlier point to interpolate
                ' from, so it begins with a point directly below it on the y_min row.
                If i = 0 Then

                    pointColl.Insert(0, New PointF(Single.Parse(ca.AxisX.ValueToPixelPosition(xval).ToString), Single.Parse(ministart.ToString)))
                End If


                ' Points in the middle of a run also have y capped at y_max, which flattens the
                ' curve along the band's upper edge.
                pointColl.Add(pointfFromDataPoint(ser.Points.Item(i), ca, y_max, x_min, x_max))

                Continue For

            ElseIf pointColl.Count <= 0 Then

                ' Outside a run, points at or below y_min are skipped.
                Continue For

            End If

            ' A run that began after the first point is prefixed with the spot where the segment
            ' leading into it crosses y_min.
            If beginIndex > 0 Then
                ''add a point in the middle
                pointColl.Insert(0, median(pointfFromDataPoint(ser.Points.Item(beginIndex - 1), ca, x_min, x_max), _
                                           pointfFromDataPoint(ser.Points.Item(beginIndex), ca, x_min, x_max), _
                                            Single.Parse(ministart.ToString)))
            End If


            ' At the end of the series, the last point is kept if it is above y_min. The polygon
            ' is then dropped straight down to the y_min row.
            If i = ser.Points.Count() - 1 Then
                If ser.Points.Item(i).YValues(0) > y_min Then
                    pointColl.Add(pointfFromDataPoint(ser.Points.Item(i), ca, x_min, x_max))

                End If

                Dim xval As Double

                xval = If(ser.Points.Item(i).XValue < x_min, x_min, ser.Points.Item(i).XValue)
                xval = If(ser.Points.Item(i).XValue > x_max, x_max, xval)


                ' This is the point on the lower-bound row directly below the clamped final x.
                pointColl.Add(New PointF(Single.Parse(ca.AxisX.ValueToPixelPosition(xval).ToString), Single.Parse(ministart.ToString)))

            Else
                ' Otherwise the run is closed at the spot where the segment from the last inside
                ' point to the first outside point crosses y_min.
                pointColl.Add(median(pointfFromDataPoint(ser.Points.Item(i - 1), ca, x_min, x_max), _
                                      pointfFromDataPoint(ser.Points.Item(i), ca, x_min, x_max), _
                                       Single.Parse(ministart.ToString)))

            End If
            ' Each run becomes one closed figure with winding fill. The point list is then cleared
            ' so the next run starts afresh.
            Dim p1 = New GraphicsPath()
            p1.FillMode = System.Drawing.Drawing2D.FillMode.Winding
            p1.AddLines(pointColl.ToArray())
            p1.CloseFigure()
            retlist.Add(p1)
            ' Clearing the list here also resets the run-start test for the next point.
            pointColl.Clear()

        Next

        Return retlist
    End Function

    ''' <summary>
    ''' This converts a data point to pixel coordinates with no clamping. The Double pixel values
    ''' are narrowed to Single by formatting to a string and parsing it back.
    ''' </summary>
    Public Function pointfFromDataPoint(ByVal dp As DataVisualization.Charting.DataPoint, ByVal ca As DataVisualization.Charting.ChartArea) As PointF

        Return New PointF(Single.Parse(ca.AxisX.ValueToPixelPosition(dp.XValue).ToString), Single.Parse(ca.AxisY.ValueToPixelPosition(dp.YValues(0)).ToString))
    End Function

    ''' <summary>
    ''' This works like the overload above, but clamps x to [x_min, x_max] before the pixel
    ''' conversion. y is not clamped.
    ''' </summary>
    Public Function pointfFromDataPoint(ByVal dp As DataVisualization.Charting.DataPoint, ByVal ca As DataVisualization.Charting.ChartArea, ByVal x_min As Double, ByVal x_max As Double) As PointF

        Dim xval As Double = If(dp.XValue < x_min, x_min, dp.XValue)
        xval = If(dp.XValue > x_max, x_max, xval)
        Dim dist As Double = ca.AxisX.ValueToPixelPosition(xval)
        Return New PointF(Single.Parse(dist.ToString), _
                          Single.Parse(ca.AxisY.ValueToPixelPosition(dp.YValues(0)).ToString))

    End Function

    ''' <summary>
    ''' This clamps x as the overload above does and also caps y at y_max before the conversion.
    ''' </summary>
    Public Function pointfFromDataPoint(ByVal dp As DataVisualization.Charting.DataPoint, ByVal ca As DataVisualization.Charting.ChartArea, ByVal y_max As Double, ByVal x_min As Double, ByVal x_max As Double) As PointF

        Dim xval As Double = If(dp.XValue < x_min, x_min, dp.XValue)
        xval = If(dp.XValue > x_max, x_max, xval)
        Dim dist As Double = ca.AxisX.ValueToPixelPosition(xval)
        Return New PointF(Single.Parse(dist.ToString), _
                          Single.Parse(ca.AxisY.ValueToPixelPosition(If(dp.YValues(0) <= y_max, dp.YValues(0), y_max)).ToString))

    End Function

    ''' <summary>
    ''' This is a linear interpolation, not a median. It returns the point where the line from p1 to
    ''' p2 meets the row y = y0.
    ''' </summary>
    Public Function median(ByVal p1 As System.Drawing.PointF, ByVal p2 As System.Drawing.PointF, ByVal y0 As Single) As System.Drawing.PointF

        ' For example, p1 = (10, 100), p2 = (20, 200) and y0 = 150 give x = 20 − 10·50/100 = 15.
        ' Equal Y values divide by zero, which in Single arithmetic gives an infinite or NaN x.
        Dim x As Single = p2.X - (p2.X - p1.X) * (p2.Y - y0) / (p2.Y - p1.Y)
        Return New PointF(x, y0)

    End Function


    ''' <summary>
    ''' Event Handler for best fit clicks (local clicks as well as context menu item clicks).
    ''' </summary>
    Private Sub UpsideDownVesion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' This arms the one-shot best fit, which SetGoodViewArea applies and clears during this
        ' UpdatePlot.
        _MaintainXMinXMax = True
        UpdatePlot()

        ' Chart1.Update forces the repaint immediately, so the new aspect ratio is measured
        ' straight away.
        Chart1.Update()

    End Sub

    ''' <summary>
    ''' Raises the PropertyChanged Event with the provided property name.
    ''' </summary>
    Private Sub OnPropertyChanged(ByVal PropertyName As String)

        ' Every setter passes one of the PI_ constants, so listeners can match on those names.
        RaiseEvent PropertyChanged(Me, New ComponentModel.PropertyChangedEventArgs(PropertyName))

    End Sub

    ''' <summary>
    ''' The tooltip is owner-drawn with the default background and border. Its text is laid out with
    ''' text-box formatting.
    ''' </summary>
    Private Sub toolTip1_Draw(ByVal sender As Object, ByVal e As DrawToolTipEventArgs) Handles ToolTip1.Draw

        e.DrawBackground()

        e.DrawBorder()

        e.DrawText(TextFormatFlags.TextBoxControl)

    End Sub

    ''' <summary>
    ''' The tooltip is fixed at 150×64 pixels whatever the length of its text.
    ''' </summary>
    Private Sub toolTip1_Popup(ByVal sender As Object, ByVal e As PopupEventArgs) Handles ToolTip1.Popup

        Using fnt As New System.Drawing.Font("Segoe UI", 9)
            '  Build Custom Size
            e.ToolTipSize = New System.Drawing.Size(150, 64)
        End Using

    End Sub

    ''' <summary>
    ''' This checks that the pointer is inside the plot before handing it to SetHoverPosition.
    ''' </summary>
    Private Sub Chart1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Chart1.MouseMove

        Dim mouse_coordinates As System.Drawing.Point = New System.Drawing.Point(e.X, e.Y)

        Try

            ' These conversions sit inside Try. If any of them throws, cursor interaction is
            ' switched off and the hover is skipped for this move.
            If Chart1.ChartAreas(0).AxisX.PixelPositionToValue(e.X) >= Chart1.ChartAreas(0).AxisX.Minimum AndAlso _
               Chart1.ChartAreas(0).AxisX.PixelPositionToValue(e.X) <= Chart1.ChartAreas(0).AxisX.Maximum AndAlso _
               Chart1.ChartAreas(0).AxisY.PixelPositionToValue(e.Y) >= Chart1.ChartAreas(0).AxisY.Minimum Then

                Dim yVal As Double = Chart1.ChartAreas(0).AxisY.PixelPositionToValue(e.Y)
                Dim yMaxVal As Double = Chart1.ChartAreas(0).AxisY.Maximum

            End If

        Catch ex As Exception

            Chart1.ChartAreas(0).CursorX.IsUserEnabled = False
            Chart1.ChartAreas(0).CursorX.IsUserSelectionEnabled = False
            Chart1.ChartAreas(0).CursorY.IsUserEnabled = False
            Chart1.ChartAreas(0).CursorY.IsUserSelectionEnabled = False


            Exit Sub

        End Try

        ' The hover logic runs only when the range test above completes without an exception.
        SetHoverPosition(mouse_coordinates)

    End Sub

    ''' <summary>
    ''' Sets a cursor at the mouse's hoover position and displays a tooltip.
    ''' </summary>
    Private Sub SetHoverPosition(ByVal HoverPosition As System.Drawing.Point)

        ' Hover details are shown only for a drawable hyperbola: a, b and the burden must all be
        ' positive and not NaN.
        If Not (AVal <= 0 OrElse BVal <= 0 OrElse BurdenDistance <= 0) Then

            If Double.IsNaN(AVal) OrElse Double.IsNaN(BVal) OrElse Double.IsNaN(BurdenDistance) Then
                Exit Sub
            End If

            ' The pointer must lie inside all four axis limits. Otherwise the Else branch below
            ' hides the tooltip.
            If Chart1.ChartAreas(0).AxisX.PixelPositionToValue(HoverPosition.X) >= Chart1.ChartAreas(0).AxisX.Minimum AndAlso _
              Chart1.ChartAreas(0).AxisX.PixelPositionToValue(HoverPosition.X) <= Chart1.ChartAreas(0).AxisX.Maximum AndAlso _
              Chart1.ChartAreas(0).AxisY.PixelPositionToValue(HoverPosition.Y) >= Chart1.ChartAreas(0).AxisY.Minimum AndAlso _
              Chart1.ChartAreas(0).AxisY.PixelPositionToValue(HoverPosition.Y) <= Chart1.ChartAreas(0).AxisY.Maximum Then

                ' The cursor position snaps to steps of 0.01 in axis units.
                Chart1.ChartAreas(0).CursorX.Interval = 0.01
                Chart1.ChartAreas(0).CursorY.Interval = 0.01

                'Position the cursor
                Chart1.ChartAreas(0).CursorX.Position = Chart1.ChartAreas(0).AxisX.PixelPositionToValue(HoverPosition.X)
                Chart1.ChartAreas(0).CursorY.Position = Chart1.ChartAreas(0).AxisY.PixelPositionToValue(HoverPosition.Y)

                ' A zero line width hides the cursor lines. The cursor then only carries the
                ' position used below.
                Chart1.ChartAreas(0).CursorX.LineWidth = 0
                Chart1.ChartAreas(0).CursorY.LineWidth = 0

                ' A negative digit count skips the tooltip, since the formatters take
                ' DisplayedDigits directly.
                If DisplayedDigits >= 0 Then

                    ' This is the straight-line distance from the borehole at the origin, in axis
                    ' units. For example, a cursor at (3, 4) gives 5.
                    Dim d_focal_cursor_distance As Double = Math.Sqrt(Math.Pow(Chart1.ChartAreas(0).CursorX.Position, 2) + Math.Pow(Chart1.ChartAreas(0).CursorY.Position, 2))

                    Dim cursor_x As Double
                    Dim cursor_y As Double
                    Dim cursor_x_distance As Double
                    Dim cursor_y_distance As Double
                    Dim focal_cursor_distance As Double
                    Dim focal_cursor_distance_display_value As Double

                    ' In this branch the axis is in base units, so the second unit comes from
                    ' ConvertFromBase.
                    If DisplayBaseUnits Then

                        cursor_x = Chart1.ChartAreas(0).CursorX.Position
                        cursor_y = Chart1.ChartAreas(0).CursorY.Position
                        cursor_x_distance = LengthUnitConverter.ConvertFromBase(cursor_x)
                        cursor_y_distance = LengthUnitConverter.ConvertFromBase(cursor_y)

                        focal_cursor_distance = d_focal_cursor_distance
                        focal_cursor_distance_display_value = LengthUnitConverter.ConvertFromBase(focal_cursor_distance)

                    Else
                        ' Here the axis is already in the display unit, so the base values come
                        ' from ConvertToBase.
                        cursor_x_distance = Chart1.ChartAreas(0).CursorX.Position
                        cursor_y_distance = Chart1.ChartAreas(0).CursorY.Position
                        cursor_x = LengthUnitConverter.ConvertToBase(cursor_x_distance)
                        cursor_y = LengthUnitConverter.ConvertToBase(cursor_y_distance)

                        focal_cursor_distance_display_value = d_focal_cursor_distance
                        focal_cursor_distance = LengthUnitConverter.ConvertToBase(focal_cursor_distance_display_value)

                    End If

                    Dim displayed_corrdinate_x_locn_string As String = DoubleExtensions.FormatDecimalForDoubleLogChart(cursor_x, _
                                                                    LengthUnitConverter, _
                                                                    DisplayBaseUnits, _
                                                                    DisplayedDigits, _
                                                                    DisplayTrailingZeros, _
                                                                    True, _
                                                                    " "c)

                    ' The flag is inverted here so this string is formatted in the other unit from
                    ' the axis value.
                    Dim str_cursor_x_distance As String = DoubleExtensions.FormatDecimalForDoubleLogChart(cursor_x_distance, _
                                                                    LengthUnitConverter, _
                                                                    Not DisplayBaseUnits, _
                                                                    DisplayedDigits, _
                                                                    DisplayTrailingZeros, _
                                                                    True, _
                                                                    " "c)

                    ' y is shown as a magnitude, because the plot is symmetric about the x axis.
                    Dim str_cursor_y As String = DoubleExtensions.FormatDecimalForDoubleLogChart(Math.Abs(cursor_y), _
                                                                    LengthUnitConverter, _
                                                                    DisplayBaseUnits, _
                                                                    DisplayedDigits, _
                                                                    DisplayTrailingZeros, _
                                                                    True, _
                                                                    " "c)

                    Dim str_cursor_y_distance As String = DoubleExtensions.FormatDecimalForDoubleLogChart(Math.Abs(cursor_y_distance), _
                                                                    LengthUnitConverter, _
                                                                    Not DisplayBaseUnits, _
                                                                    DisplayedDigits, _
                                                                    DisplayTrailingZeros, _
                                                                    True, _
                                                                    " "c)

                    Dim str_Focus As String = DoubleExtensions.FormatDecimalForDoubleLogChart(focal_cursor_distance, _
                                                                    LengthUnitConverter, _
                                                                    DisplayBaseUnits, _
                                                                    DisplayedDigits, _
                                                                    DisplayTrailingZeros, _
                                                                    True, _
                                                                    " "c)

                    Dim str_Focus_display As String = DoubleExtensions.FormatDecimalForDoubleLogChart(focal_cursor_distance_display_value, _
                                                                    LengthUnitConverter, _
                                                                    Not DisplayBaseUnits, _
                                                                    DisplayedDigits, _
                                                                    DisplayTrailingZeros, _
                                                                    True, _
                                                                    " "c)

                    Dim str_BoreholeHyperDistance As String = String.Empty

                    ' The argument order swaps between the branches. The value in the axis's own
                    ' unit always fills placeholders 1, 3 and 5, and the other unit fills 2, 4 and
                    ' 6. Placeholder 0 gets an empty string.
                    If DisplayBaseUnits Then
                        str_BoreholeHyperDistance = String.Format(My.Resources.UI_Strings.str_Distance_from_Borehole_Distance, _
                                                                  "", _
                                                                  displayed_corrdinate_x_locn_string, _
                                                                  str_cursor_x_distance, _
                                                                  str_cursor_y, _
                                                                  str_cursor_y_distance, _
                                                                  str_Focus, _
                                                                  str_Focus_display)
                    Else
                        str_BoreholeHyperDistance = String.Format(My.Resources.UI_Strings.str_Distance_from_Borehole_Distance, _
                                                                  "", _
                                                                  str_cursor_x_distance, _
                                                                  displayed_corrdinate_x_locn_string, _
                                                                  str_cursor_y_distance, _
                                                                  str_cursor_y, _
                                                                  str_Focus_display, _
                                                                  str_Focus)
                    End If

                    ' The text is only reset after the pointer moves. Calling SetToolTip on every
                    ' event would restart the tooltip.
                    If PrevCursorPos <> HoverPosition Then

                        ToolTip1.SetToolTip(Chart1, str_BoreholeHyperDistance)

                        ToolTip1.Active = True
                        PrevCursorPos = HoverPosition

                    End If

                End If

            Else

                ' Outside the plot, the tooltip is hidden and cursor selection is turned off.
                ToolTip1.Active = False

                Chart1.ChartAreas(0).CursorX.IsUserEnabled = False
                Chart1.ChartAreas(0).CursorX.IsUserSelectionEnabled = False
                Chart1.ChartAreas(0).CursorY.IsUserEnabled = False
                Chart1.ChartAreas(0).CursorY.IsUserSelectionEnabled = False

            End If

        End If
    End Sub

    ''' <summary>
    ''' This pans by the drag distance. The x view start becomes the start captured when the pan
    ''' began, minus the mouse travel converted to axis units.
    ''' </summary>
    Private Sub MoveChartArea(ByVal HoverPosition As System.Drawing.Point)

        Chart1.ChartAreas(0).CursorX.IsUserSelectionEnabled = False
        Chart1.ChartAreas(0).CursorY.IsUserSelectionEnabled = False

        Dim p_display_mid_val As Double

        ' The scroll target is rounded to 2 decimals.
        Dim p_rounded_val As Double = Math.Round(_PanViewStartX - Chart1.ChartAreas(0).AxisX.PixelPositionToValue(HoverPosition.X) + Chart1.ChartAreas(0).AxisX.PixelPositionToValue(_PanPoint.X), 2)
        Chart1.ChartAreas(0).AxisX.ScaleView.Scroll(p_rounded_val)

        p_display_mid_val = Math.Round(Chart1.ChartAreas(0).AxisX.ScaleView.ViewMinimum, 2)

        ' Shifting the interval offsets by the new view start ties the label and minor-grid origin
        ' to the visible range.
        Chart1.ChartAreas(0).AxisX.IntervalOffset = -p_display_mid_val + Chart1.ChartAreas(0).AxisX.Minimum
        Chart1.ChartAreas(0).AxisX.MinorGrid.IntervalOffset = -p_display_mid_val + Chart1.ChartAreas(0).AxisX.Minimum

        Dim p_rounded_val2 As Double = Math.Round(_PanViewStartY + Chart1.ChartAreas(0).AxisX.PixelPositionToValue(HoverPosition.Y) - Chart1.ChartAreas(0).AxisX.PixelPositionToValue(_PanPoint.Y), 2)
        Chart1.ChartAreas(0).AxisY.ScaleView.Scroll(p_rounded_val2)

        p_display_mid_val = Math.Round(Chart1.ChartAreas(0).AxisY.ScaleView.ViewMinimum, 2)

        Chart1.ChartAreas(0).AxisY.IntervalOffset = -p_display_mid_val + Chart1.ChartAreas(0).AxisY.Minimum

        Chart1.ChartAreas(0).AxisY.MinorGrid.IntervalOffset = -p_display_mid_val + Chart1.ChartAreas(0).AxisY.Minimum

    End Sub

    ''' <summary>
    ''' A resize only sets this flag. The next paint then remeasures the aspect ratio and replots.
    ''' </summary>
    Private Sub RestoreZoom(sender As Object, e As EventArgs) Handles Chart1.Resize
        _ResetZoom = True
    End Sub

    ''' <summary>
    ''' A right click opens the chart menu, and a middle click toggles the break-extent ellipse.
    ''' </summary>
    Private Sub Chart1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Chart1.MouseClick

        If e.Button = Windows.Forms.MouseButtons.Right Then

            ' A new menu is built on every right click. Its disposal is queued with BeginInvoke,
            ' so it happens after the Closed event has finished rather than while the menu is
            ' still raising it.
            Dim mnu_chart As New ContextMenuStrip()
            AddHandler mnu_chart.Closed, Sub(s As Object, ev As ToolStripDropDownClosedEventArgs) BeginInvoke(New MethodInvoker(AddressOf mnu_chart.Dispose))

            Dim mnu_best_fit As ToolStripItem = mnu_chart.Items.Add(My.Resources.UI_Strings.str_Best_Fit_Image)
            mnu_best_fit.Tag = 1
            AddHandler mnu_best_fit.Click, AddressOf UpsideDownVesion_Click

            ' The reset item is offered only while the zoomed flag is set.
            If _IsZoomed Then
                Dim mnu_reset_zoom As ToolStripItem = mnu_chart.Items.Add(My.Resources.UI_Strings.str_Reset_Zoom)
                mnu_reset_zoom.Tag = 2
                AddHandler mnu_reset_zoom.Click, AddressOf btn_reset_zoom_Click
            End If

            mnu_chart.Show(Chart1, e.Location)

        ElseIf e.Button = Windows.Forms.MouseButtons.Middle Then

            ' The next replot with a positive BlastRadius makes the ellipse visible again.
            BreakExtentAnnotation.Visible = Not BreakExtentAnnotation.Visible

        End If

    End Sub


    ''' <summary>
    ''' This zooms an axis to the range from dFrom to DTo, each rounded to 2 decimals, then realigns
    ''' that axis's labels and grid.
    ''' </summary>
    Private Sub Zoom_Chart(ByVal ax As DataVisualization.Charting.Axis, ByVal dFrom As Double, ByVal DTo As Double)

        Dim p_display_From As Double

        ' For example, 1.234 to 4.567 becomes a view from 1.23 to 4.57.
        p_display_From = Math.Round(dFrom, 2)
        Dim p_rounded_val2 As Double

        p_rounded_val2 = Math.Round(DTo, 2) - p_display_From
        ax.ScaleView.Zoom(p_display_From, p_display_From + p_rounded_val2)

        ax.ScaleView.Scroll(p_display_From)
        ' Moving the interval origin to the view start keeps labels and minor gridlines at whole
        ' steps from the visible minimum.
        ax.IntervalOffset = -p_display_From + ax.Minimum
        ax.MinorGrid.IntervalOffset = -p_display_From + ax.Minimum


    End Sub

    ''' <summary>
    ''' This only shifts the label and minor-grid origin. The view itself does not move.
    ''' </summary>
    Private Sub Scroll(ByVal ax As DataVisualization.Charting.Axis, ByVal val As Double)

        ax.IntervalOffset = val

        ax.MinorGrid.IntervalOffset = val

    End Sub

    ''' <summary>
    ''' This returns the labels and gridlines to their normal origin once a pan or zoom is undone.
    ''' </summary>
    Private Sub ResetIntervalOffset()

        'Reset the Axis Area Interval Offsets.

        Chart1.ChartAreas(0).AxisX.IntervalOffset = 0
        Chart1.ChartAreas(0).AxisX.MinorGrid.IntervalOffset = 0
        Chart1.ChartAreas(0).AxisY.IntervalOffset = 0
        Chart1.ChartAreas(0).AxisY.MinorGrid.IntervalOffset = 0

    End Sub

    ''' <summary>
    ''' Setting the bounds to NaN removes any drawn selection on both cursors.
    ''' </summary>
    Private Sub ResetCursorView()

        Chart1.ChartAreas(0).CursorX.SelectionStart = Double.NaN

        Chart1.ChartAreas(0).CursorY.SelectionStart = Double.NaN

        Chart1.ChartAreas(0).CursorX.SelectionEnd = Double.NaN
        Chart1.ChartAreas(0).CursorY.SelectionEnd = Double.NaN

    End Sub

    ''' <summary>
    ''' Reset the zoom (when the reset button is clicked) IF the chart is indeed zoomed.
    ''' </summary>
    Private Sub btn_reset_zoom_Click(sender As Object, e As EventArgs) Handles btn_reset_zoom.Click

        ' Each ZoomReset steps back one saved zoom level, so it is repeated until each axis is
        ' fully unzoomed.
        If Chart1.ChartAreas(0).AxisX.ScaleView.IsZoomed OrElse Chart1.ChartAreas(0).AxisY.ScaleView.IsZoomed Then

            Do While Chart1.ChartAreas(0).AxisX.ScaleView.IsZoomed
                Chart1.ChartAreas(0).AxisX.ScaleView.ZoomReset()
            Loop

            Do While Chart1.ChartAreas(0).AxisY.ScaleView.IsZoomed
                Chart1.ChartAreas(0).AxisY.ScaleView.ZoomReset()
            Loop

        End If

        ' The offsets added by zooming or panning are cleared so the grid lines up with the
        ' restored view.
        ResetIntervalOffset()

        _IsZoomReset = True
        _IsZoomed = False

        ' Range selection is switched back on so the user can zoom again.
        Chart1.ChartAreas(0).CursorX.IsUserSelectionEnabled = True
        Chart1.ChartAreas(0).CursorY.IsUserSelectionEnabled = True

        ' The button stays disabled until something enables it again.
        btn_reset_zoom.Enabled = False

    End Sub
End Class
