' Holds the chart control's appearance settings and pushes them onto the chart's series and
' legends. Point colours are stored and followed by a full UpdatePlot, while legend transparency
' is written straight onto every legend in Chart1. Each line-style property holds a LineStyle2
' object that starts from the series' current look via GetLineStyleForSeries. When a style is
' assigned, the PropertyChanged handler moves from the old object to the new one and
' SetLineProperty applies it, so later edits to the object redraw the matching series. Every
' setter that changes state raises NotifyPropertyChanged with its own property name.
#Region " Code Modules "

Imports Aegis.DoubleLogChartControl.UserCOntrolExtensionMethods
Imports System.ComponentModel
Imports DevComponents.DotNetBar.SuperGrid
Imports UUBase.Common.DragDrop.DragDrop.Classes
Imports UUBase.Common.ObjectStyles
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.SuperGrid.Style
Imports CalteNor.AxGrid
Imports UUBase.Common
Imports CalteNor.VisualObjects
Imports CalteNor.VisualObjects.ObjectStyles
Imports System.Math
Imports UUBase.Common.ObjectStyles.Visual_Styles
Imports calmeZo.GlobalResources
Imports UUBase.Common.Math.SpecialFunctions
Imports UUBase.Common.Math.Units

#End Region

Partial Class DoubleLogChartControl
    Inherits System.Windows.Forms.UserControl

    Implements UUBase.Common.Math.Units.IBaseOrTargetUnit

    Implements INotifyPropertyChanged

    Implements CalteNor.IDisplayDecimals

    ''' <summary>
    ''' Picks one of four converters from two flags: IsPointBlastType chooses cylindrical over
    ''' spherical, and IsWeightScaled chooses the weight variant over the by-energy variant. For
    ''' example, IsPointBlastType False with IsWeightScaled True gives a
    ''' SphericalScaledDistanceConverter. Each converter gets the metric and imperial units of its
    ''' own scaled-distance type. A new instance is built on every read, so it always matches the
    ''' flags' values at that moment.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Private ReadOnly Property ScaledDistanceConverter() As UnitConverter
        Get
            Dim converter As UnitConverter
            If IsPointBlastType Then
                If IsWeightScaled Then
                    converter = New CylindricalScaledDistanceConverter(CylindricalScaledDistance.unit.Metric, CylindricalScaledDistance.unit.Imperial)
                Else
                    converter = New CylindricalScaledDistanceByEnergyConverter(CylindricalScaledDistanceByEnergy.unit.Metric, CylindricalScaledDistanceByEnergy.unit.Imperial)
                End If
            Else
                If IsWeightScaled Then
                    converter = New SphericalScaledDistanceConverter(SphericalScaledDistance.unit.Metric, SphericalScaledDistance.unit.Imperial)
                Else
                    converter = New SphericalScaledDistanceByEnergyConverter(SphericalScaledDistanceByEnergy.unit.Metric, SphericalScaledDistanceByEnergy.unit.Imperial)
                End If
            End If
            Return converter
        End Get
    End Property

    ''' <summary>
    ''' Backing field, False until set, which matches the DefaultValue attribute. The legends only
    ''' change colour through the setter below.
    ''' </summary>
    Private m_LegendsTransparent As Boolean
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    <DefaultValue(False)>
    Public Property LegendsTransparent() As Boolean

        Get
            Return m_LegendsTransparent
        End Get

        Set(ByVal Value As Boolean)

            ' An equal value returns before the loop, so legends are not recoloured and no change
            ' notification is raised.
            If Value = m_LegendsTransparent Then
                Return
            End If

            m_LegendsTransparent = Value

            ' Only the legends already in Chart1 at the time of the set are touched; this loop is
            ' the only place here that applies the flag.
            For Each l As DataVisualization.Charting.Legend In Chart1.Legends
                ' BackColor and InterlacedRowsColor are switched together, so the rows match the
                ' background. Turning transparency off sets both to white; no earlier colour is
                ' kept or restored.
                If Value Then
                    l.BackColor = Color.Transparent
                    l.InterlacedRowsColor = Color.Transparent
                Else
                    l.BackColor = Color.White
                    l.InterlacedRowsColor = Color.White
                End If
            Next

            NotifyPropertyChanged(NameOf(LegendsTransparent))
        End Set

    End Property

    ''' <summary>
    ''' This field has no initializer, so it holds Color.Empty until a value is set. It is read by
    ''' the plotting code that UpdatePlot runs.
    ''' </summary>
    Private m_DataPointColor As System.Drawing.Color
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property DataPointColor() As System.Drawing.Color

        Get
            Return m_DataPointColor
        End Get

        Set(ByVal Value As System.Drawing.Color)

            ' Colours are compared by value. Setting the same colour again skips the replot and
            ' the notification.
            If m_DataPointColor = Value Then Exit Property

            m_DataPointColor = Value
            ' The plot is redrawn before listeners are told, so a PropertyChanged handler sees a
            ' chart that already uses the new colour.
            UpdatePlot()
            NotifyPropertyChanged(NameOf(DataPointColor))
        End Set

    End Property

    ''' <summary>
    ''' Same store, replot, then notify pattern as DataPointColor, for points shown as excluded.
    ''' </summary>
    Private m_ExcludedDataPointColor As System.Drawing.Color
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property ExcludedDataPointColor() As System.Drawing.Color

        Get
            Return m_ExcludedDataPointColor
        End Get

        Set(ByVal Value As System.Drawing.Color)

            If m_ExcludedDataPointColor = Value Then Exit Property

            m_ExcludedDataPointColor = Value
            UpdatePlot()
            NotifyPropertyChanged(NameOf(ExcludedDataPointColor))
        End Set

    End Property

    ''' <summary>
    ''' Same pattern, for the point currently selected.
    ''' </summary>
    Private m_SelectedPointColor As System.Drawing.Color
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property SelectedPointColor() As System.Drawing.Color

        Get
            Return m_SelectedPointColor
        End Get

        Set(ByVal Value As System.Drawing.Color)

            If m_SelectedPointColor = Value Then Exit Property

            m_SelectedPointColor = Value
            UpdatePlot()
            NotifyPropertyChanged(NameOf(SelectedPointColor))
        End Set

    End Property

    ''' <summary>
    ''' Same pattern. Any change triggers a full UpdatePlot, not a single series restyle.
    ''' </summary>
    Private m_OriginalReflectionPointSeriesColor As System.Drawing.Color
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property OriginalReflectionPointSeriesColor() As System.Drawing.Color

        Get
            Return m_OriginalReflectionPointSeriesColor
        End Get

        Set(ByVal Value As System.Drawing.Color)

            If m_OriginalReflectionPointSeriesColor = Value Then Exit Property

            m_OriginalReflectionPointSeriesColor = Value
            UpdatePlot()
            NotifyPropertyChanged(NameOf(OriginalReflectionPointSeriesColor))
        End Set

    End Property


    ''' <summary>
    ''' Null until the getter seeds it or the setter assigns it. It is the one LineStyle2 object
    ''' that drives FitSeries.
    ''' </summary>
    Private m_LineStyleFitSeries As LineStyle2
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property LineStyleFitSeries() As LineStyle2
        Get
            ' Lazy seeding copies the current look of FitSeries. No PropertyChanged handler is
            ' attached here, so edits to a seeded object reach the series only after the object
            ' has been passed through the setter.
            If m_LineStyleFitSeries Is Nothing Then
                m_LineStyleFitSeries = GetLineStyleForSeries(FitSeries)
            End If
            Return m_LineStyleFitSeries
        End Get
        Set(ByVal Value As LineStyle2)
            ' A Nothing value is ignored, so the style can be replaced but never cleared.
            If Value Is Nothing Then Exit Property
            ' The handler is detached from the old object before the field is replaced, so later
            ' edits to that old object stop redrawing FitSeries. Assigning the same instance again
            ' removes the handler and then adds it back, which leaves exactly one subscription.
            Select Case True
                Case m_LineStyleFitSeries Is Nothing
                    m_LineStyleFitSeries = Value
                Case Else
                    RemoveHandler m_LineStyleFitSeries.PropertyChanged, AddressOf fitSeriesLineStyleChangedHandler
                    m_LineStyleFitSeries = Value
            End Select

            ' The handler is attached first, then the style is applied at once, then listeners are
            ' notified. The series therefore reflects the new style even if no property of it ever
            ' changes.
            AddHandler m_LineStyleFitSeries.PropertyChanged, AddressOf fitSeriesLineStyleChangedHandler
            SetLineProperty(FitSeries, m_LineStyleFitSeries)
            NotifyPropertyChanged(NameOf(LineStyleFitSeries))
        End Set
    End Property
    ''' <summary>
    ''' Runs on any property change of the current fit style. It ignores sender and e and reapplies
    ''' the whole style, so a single changed field still rewrites every line setting.
    ''' </summary>
    Public Sub fitSeriesLineStyleChangedHandler(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
        NotifyPropertyChanged(NameOf(LineStyleFitSeries))
        SetLineProperty(FitSeries, m_LineStyleFitSeries)
    End Sub

    ''' <summary>
    ''' One object drives two series: PredictedFitSeries and PredictedReflectedFitSeries share it.
    ''' Only PredictedFitSeries is used to seed it.
    ''' </summary>
    Private m_LineStylePredictedFitSeries As LineStyle2
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property LineStylePredictedFitSeries() As LineStyle2
        Get
            If m_LineStylePredictedFitSeries Is Nothing Then
                m_LineStylePredictedFitSeries = GetLineStyleForSeries(PredictedFitSeries)
            End If
            Return m_LineStylePredictedFitSeries
        End Get
        Set(ByVal Value As LineStyle2)
            If Value Is Nothing Then Exit Property
            Select Case True
                Case m_LineStylePredictedFitSeries Is Nothing
                    m_LineStylePredictedFitSeries = Value
                Case Else
                    RemoveHandler m_LineStylePredictedFitSeries.PropertyChanged, AddressOf predictedFitSeriesLineStyleChangedHandler
                    m_LineStylePredictedFitSeries = Value
            End Select

            AddHandler m_LineStylePredictedFitSeries.PropertyChanged, AddressOf predictedFitSeriesLineStyleChangedHandler
            SetLineProperty(PredictedFitSeries, m_LineStylePredictedFitSeries)
            ' The reflected predicted curve gets the same object, so both curves always draw
            ' alike.
            SetLineProperty(PredictedReflectedFitSeries, m_LineStylePredictedFitSeries)
            NotifyPropertyChanged(NameOf(LineStylePredictedFitSeries))
        End Set
    End Property
    ''' <summary>
    ''' Both series are reapplied so the shared style stays in step across the pair.
    ''' </summary>
    Public Sub predictedFitSeriesLineStyleChangedHandler(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
        NotifyPropertyChanged(NameOf(LineStylePredictedFitSeries))
        SetLineProperty(PredictedFitSeries, m_LineStylePredictedFitSeries)
        SetLineProperty(PredictedReflectedFitSeries, m_LineStylePredictedFitSeries)
    End Sub

    ''' <summary>
    ''' Same pattern as the fit style. Here the field assignment sits after the Select Case, and the
    ''' empty first case means there is no old handler to remove.
    ''' </summary>
    Private m_LineStyleAltFitSeries As LineStyle2
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
  Public Property LineStyleAltFitSeries() As LineStyle2
    Get
      If m_LineStyleAltFitSeries Is Nothing Then
        m_LineStyleAltFitSeries = GetLineStyleForSeries(AltFitSeries)
      End If
      Return m_LineStyleAltFitSeries
    End Get
    Set(ByVal Value As LineStyle2)
      If Value Is Nothing Then Exit Property
      Select Case True
        ' Empty case: with no previous style there is nothing to detach, and the code falls
        ' through to the assignment.
        Case m_LineStyleAltFitSeries Is Nothing
        Case Else
          RemoveHandler m_LineStyleAltFitSeries.PropertyChanged, AddressOf AltFitSeriesLineStyleChangedHandler
      End Select
      m_LineStyleAltFitSeries = Value
      AddHandler m_LineStyleAltFitSeries.PropertyChanged, AddressOf AltFitSeriesLineStyleChangedHandler
      SetLineProperty(AltFitSeries, m_LineStyleAltFitSeries)
      NotifyPropertyChanged(NameOf(LineStyleAltFitSeries))
    End Set
  End Property

  ''' <summary>
  ''' Reapplies the alternative fit style on any property change of its object.
  ''' </summary>
  Public Sub AltFitSeriesLineStyleChangedHandler(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
    NotifyPropertyChanged(NameOf(LineStyleAltFitSeries))
    SetLineProperty(AltFitSeries, m_LineStyleAltFitSeries)
  End Sub


    ''' <summary>
    ''' Seeded from ReflectedFitSeries. Unlike the predicted pair, this style does not share its
    ''' object with its companion series.
    ''' </summary>
    Private m_LineStyleReflectedFitSeries As LineStyle2
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
  Public Property LineStyleReflectedFitSeries() As LineStyle2
    Get
      If m_LineStyleReflectedFitSeries Is Nothing Then
        m_LineStyleReflectedFitSeries = GetLineStyleForSeries(ReflectedFitSeries)
      End If
      Return m_LineStyleReflectedFitSeries
    End Get
    Set(ByVal Value As LineStyle2)
      If Value Is Nothing Then Exit Property
      Select Case True
        Case m_LineStyleReflectedFitSeries Is Nothing
        Case Else
          RemoveHandler m_LineStyleReflectedFitSeries.PropertyChanged, AddressOf ReflectedFitSeriesLineStyleChangedHandler
      End Select
      m_LineStyleReflectedFitSeries = Value
      AddHandler m_LineStyleReflectedFitSeries.PropertyChanged, AddressOf ReflectedFitSeriesLineStyleChangedHandler
      SetLineProperty(ReflectedFitSeries, m_LineStyleReflectedFitSeries)
            ' The anti-reflected series gets a fresh copy of this style's colour and thickness but
            ' is always dotted, so it stays visibly different from the reflected curve. Because it
            ' is a copy, edits to m_LineStyleReflectedFitSeries reach it only through the handler below, which builds a new
            ' copy on every change.
            SetLineProperty(AntiReflectedFitSeries, New LineStyle2 With {.Color = m_LineStyleReflectedFitSeries.Color, .Thickness = m_LineStyleReflectedFitSeries.Thickness, .DashStyle = Drawing2D.DashStyle.Dot})
            NotifyPropertyChanged(NameOf(LineStyleReflectedFitSeries))
    End Set
  End Property
  ''' <summary>
  ''' Notifies first, then rebuilds the dotted copy, then restyles the reflected series itself. Both
  ''' updates run on every change, whichever property changed.
  ''' </summary>
  Public Sub ReflectedFitSeriesLineStyleChangedHandler(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
        NotifyPropertyChanged(NameOf(LineStyleReflectedFitSeries))
        ' This rebuilds the dotted copy from the current colour and thickness, since the
        ' anti-reflected series holds no link to m_LineStyleReflectedFitSeries.
        SetLineProperty(AntiReflectedFitSeries, New LineStyle2 With {.Color = m_LineStyleReflectedFitSeries.Color, .Thickness = m_LineStyleReflectedFitSeries.Thickness, .DashStyle = Drawing2D.DashStyle.Dot})
        SetLineProperty(ReflectedFitSeries, m_LineStyleReflectedFitSeries)
  End Sub

    ''' <summary>
    ''' Unlike the reflected style, this object is shared as-is with AntiAltReflectedFitSeries, so
    ''' both series get the same dash style, not a dotted copy.
    ''' </summary>
    Private m_LineStyleAltReflectedFitSeries As LineStyle2
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
  Public Property LineStyleAltReflectedFitSeries() As LineStyle2
    Get
      If m_LineStyleAltReflectedFitSeries Is Nothing Then
        m_LineStyleAltReflectedFitSeries = GetLineStyleForSeries(AltReflectedFitSeries)
      End If
      Return m_LineStyleAltReflectedFitSeries
    End Get
    Set(ByVal Value As LineStyle2)
      If Value Is Nothing Then Exit Property
      Select Case True
        Case m_LineStyleAltReflectedFitSeries Is Nothing
        Case Else
          RemoveHandler m_LineStyleAltReflectedFitSeries.PropertyChanged, AddressOf AltReflectedFitSeriesLineStyleChangedHandler
      End Select
      m_LineStyleAltReflectedFitSeries = Value
      AddHandler m_LineStyleAltReflectedFitSeries.PropertyChanged, AddressOf AltReflectedFitSeriesLineStyleChangedHandler
      SetLineProperty(AltReflectedFitSeries, m_LineStyleAltReflectedFitSeries)
            ' The anti series receives the same reference, so later edits reach it through the
            ' handler below.
            SetLineProperty(AntiAltReflectedFitSeries, m_LineStyleAltReflectedFitSeries)
            NotifyPropertyChanged(NameOf(LineStyleAltReflectedFitSeries))
    End Set
  End Property
  ''' <summary>
  ''' Reapplies the one shared object to both alternative reflected series.
  ''' </summary>
  Public Sub AltReflectedFitSeriesLineStyleChangedHandler(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
    NotifyPropertyChanged(NameOf(LineStyleAltReflectedFitSeries))
    SetLineProperty(AltReflectedFitSeries, m_LineStyleAltReflectedFitSeries)
    SetLineProperty(AntiAltReflectedFitSeries, m_LineStyleAltReflectedFitSeries)
  End Sub


  ''' <summary>
  ''' Backs NamedSeries1. The getter seeds it from that series, and the setter moves the handler
  ''' onto the new object.
  ''' </summary>
  Private m_LineStyleDCSSeries As LineStyle2
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
  Public Property LineStyleDCSSeries() As LineStyle2
    Get
      If m_LineStyleDCSSeries Is Nothing Then
        m_LineStyleDCSSeries = GetLineStyleForSeries(NamedSeries1)
      End If
      Return m_LineStyleDCSSeries
    End Get
    Set(ByVal Value As LineStyle2)
      If Value Is Nothing Then Exit Property
      Select Case True
        Case m_LineStyleDCSSeries Is Nothing
        Case Else
          RemoveHandler m_LineStyleDCSSeries.PropertyChanged, AddressOf DCSSeriesLineStyleChangedHandler
      End Select
      m_LineStyleDCSSeries = Value
      AddHandler m_LineStyleDCSSeries.PropertyChanged, AddressOf DCSSeriesLineStyleChangedHandler
      SetLineProperty(NamedSeries1, m_LineStyleDCSSeries)
      NotifyPropertyChanged(NameOf(LineStyleDCSSeries))
    End Set
  End Property
  ''' <summary>
  ''' Reapplies the current object to NamedSeries1 on any change.
  ''' </summary>
  Public Sub DCSSeriesLineStyleChangedHandler(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
    NotifyPropertyChanged(NameOf(LineStyleDCSSeries))
    SetLineProperty(NamedSeries1, m_LineStyleDCSSeries)
  End Sub

    ''' <summary>
    ''' Same pattern, bound to NamedSeries2.
    ''' </summary>
    Private m_LineStyleSCSSeries As LineStyle2
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
  Public Property LineStyleSCSSeries() As LineStyle2
    Get
      If m_LineStyleSCSSeries Is Nothing Then
        m_LineStyleSCSSeries = GetLineStyleForSeries(NamedSeries2)
      End If
      Return m_LineStyleSCSSeries
    End Get
    Set(ByVal Value As LineStyle2)
      If Value Is Nothing Then Exit Property
      Select Case True
        Case m_LineStyleSCSSeries Is Nothing
        Case Else
          RemoveHandler m_LineStyleSCSSeries.PropertyChanged, AddressOf SCSSeriesLineStyleChangedHandler
      End Select
      m_LineStyleSCSSeries = Value
      AddHandler m_LineStyleSCSSeries.PropertyChanged, AddressOf SCSSeriesLineStyleChangedHandler
      SetLineProperty(NamedSeries2, m_LineStyleSCSSeries)
      NotifyPropertyChanged(NameOf(LineStyleSCSSeries))
    End Set
  End Property
  ''' <summary>
  ''' Reapplies the current object to NamedSeries2 on any change.
  ''' </summary>
  Public Sub SCSSeriesLineStyleChangedHandler(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
    NotifyPropertyChanged(NameOf(LineStyleSCSSeries))
    SetLineProperty(NamedSeries2, m_LineStyleSCSSeries)
  End Sub

    ''' <summary>
    ''' Same pattern, bound to NamedSeries3.
    ''' </summary>
    Private m_LineStyleDTSSeries As LineStyle2
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
  Public Property LineStyleDTSSeries() As LineStyle2
    Get
      If m_LineStyleDTSSeries Is Nothing Then
        m_LineStyleDTSSeries = GetLineStyleForSeries(NamedSeries3)
      End If
      Return m_LineStyleDTSSeries
    End Get
    Set(ByVal Value As LineStyle2)
      If Value Is Nothing Then Exit Property
      Select Case True
        Case m_LineStyleDTSSeries Is Nothing
        Case Else
          RemoveHandler m_LineStyleDTSSeries.PropertyChanged, AddressOf DTSSeriesLineStyleChangedHandler
      End Select
      m_LineStyleDTSSeries = Value
      AddHandler m_LineStyleDTSSeries.PropertyChanged, AddressOf DTSSeriesLineStyleChangedHandler
      SetLineProperty(NamedSeries3, m_LineStyleDTSSeries)
      NotifyPropertyChanged(NameOf(LineStyleDTSSeries))
    End Set
  End Property
  ''' <summary>
  ''' Reapplies the current object to NamedSeries3 on any change.
  ''' </summary>
  Public Sub DTSSeriesLineStyleChangedHandler(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
    NotifyPropertyChanged(NameOf(LineStyleDTSSeries))
    SetLineProperty(NamedSeries3, m_LineStyleDTSSeries)
  End Sub

  ''' <summary>
  ''' Same pattern, bound to STSSeries. It is seeded from that series on first read.
  ''' </summary>
  Private m_LineStyleSTSSeries As LineStyle2
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
  Public Property LineStyleSTSSeries() As LineStyle2
    Get
      If m_LineStyleSTSSeries Is Nothing Then
        m_LineStyleSTSSeries = GetLineStyleForSeries(STSSeries)
      End If
      Return m_LineStyleSTSSeries
    End Get
    Set(ByVal Value As LineStyle2)
      If Value Is Nothing Then Exit Property
      Select Case True
        Case m_LineStyleSTSSeries Is Nothing
        Case Else
          ' As in the other styles, the handler is detached only when an earlier object exists, so
          ' the first assignment skips this step.
          RemoveHandler m_LineStyleSTSSeries.PropertyChanged, AddressOf STSSeriesLineStyleChangedHandler
      End Select
      m_LineStyleSTSSeries = Value
      AddHandler m_LineStyleSTSSeries.PropertyChanged, AddressOf STSSeriesLineStyleChangedHandler
      SetLineProperty(STSSeries, m_LineStyleSTSSeries)
      NotifyPropertyChanged(NameOf(LineStyleSTSSeries))
    End Set
  End Property


End Class
