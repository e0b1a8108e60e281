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
    ''' Hidden keeps the designer from writing this value into generated code.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Private ReadOnly Property ScaledDistanceConverter() As UnitConverter
        Get
            ' A new converter is built on every read, so it always matches the current blast type
            ' and scaling. Point blasts use cylindrical scaled distance and other blasts use
            ' spherical. Weight-scaled distance is based on charge; otherwise it is based on
            ' energy. Each converter maps the metric unit to the imperial one.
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
    ''' False is the field's initial value and matches the DefaultValue attribute, so the legends
    ''' start white.
    ''' </summary>
    Private vtq As Boolean
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    <DefaultValue(False)>
    Public Property LegendsTransparent() As Boolean

        Get
            Return vtq
        End Get

        Set(ByVal Value As Boolean)

            ' Returning early on an unchanged value avoids restyling the legends and raising a
            ' redundant change notification.
            If Value = vtq Then
                Return
            End If

            vtq = Value

            ' Only legends that exist at this moment are restyled. The interlaced row colour is
            ' set together with the background so that alternate rows do not show through a
            ' transparent legend.
            For Each l As DataVisualization.Charting.Legend In Chart1.Legends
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

    Private vtr As System.Drawing.Color
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property DataPointColor() As System.Drawing.Color

        Get
            Return vtr
        End Get

        Set(ByVal Value As System.Drawing.Color)

            ' An unchanged colour causes no redraw and no notification.
            If vtr = Value Then Exit Property

            vtr = Value
            ' The plot is redrawn before listeners are notified, so they see the new colour
            ' already applied.
            UpdatePlot()
            NotifyPropertyChanged(NameOf(DataPointColor))
        End Set

    End Property

    Private vts As System.Drawing.Color
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property ExcludedDataPointColor() As System.Drawing.Color

        Get
            Return vts
        End Get

        Set(ByVal Value As System.Drawing.Color)

            If vts = Value Then Exit Property

            vts = Value
            UpdatePlot()
            NotifyPropertyChanged(NameOf(ExcludedDataPointColor))
        End Set

    End Property

    Private vtt As System.Drawing.Color
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property SelectedPointColor() As System.Drawing.Color

        Get
            Return vtt
        End Get

        Set(ByVal Value As System.Drawing.Color)

            If vtt = Value Then Exit Property

            vtt = Value
            UpdatePlot()
            NotifyPropertyChanged(NameOf(SelectedPointColor))
        End Set

    End Property

    Private vtu As System.Drawing.Color
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property OriginalReflectionPointSeriesColor() As System.Drawing.Color

        Get
            Return vtu
        End Get

        Set(ByVal Value As System.Drawing.Color)

            If vtu = Value Then Exit Property

            vtu = Value
            UpdatePlot()
            NotifyPropertyChanged(NameOf(OriginalReflectionPointSeriesColor))
        End Set

    End Property


    Private vtv As LineStyle2
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property LineStyleFitSeries() As LineStyle2
        Get
            If vtv Is Nothing Then
                ' The first read takes the style the series already has. No change handler is
                ' attached here, so edits to a style obtained only through this getter do not
                ' repaint the series until it is passed back through the setter.
                vtv = GetLineStyleForSeries(FitSeries)
            End If
            Return vtv
        End Get
        Set(ByVal Value As LineStyle2)
            ' A Nothing style is ignored, so the current style and its subscription stay in place.
            If Value Is Nothing Then Exit Property
            Select Case True
                Case vtv Is Nothing
                    vtv = Value
                Case Else
                    ' The old style is unsubscribed before it is replaced, so its later edits no
                    ' longer touch this series. If the same instance is assigned again, removing
                    ' and re-adding still leaves exactly one subscription.
                    RemoveHandler vtv.PropertyChanged, AddressOf fitSeriesLineStyleChangedHandler
                    vtv = Value
            End Select

            AddHandler vtv.PropertyChanged, AddressOf fitSeriesLineStyleChangedHandler
            SetLineProperty(FitSeries, vtv)
            NotifyPropertyChanged(NameOf(LineStyleFitSeries))
        End Set
    End Property
    ''' <summary>
    ''' This handler is public and has a fixed signature because the setter adds and removes it by
    ''' address. RemoveHandler only matches if both calls use this same method.
    ''' </summary>
    Public Sub fitSeriesLineStyleChangedHandler(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
        NotifyPropertyChanged(NameOf(LineStyleFitSeries))
        SetLineProperty(FitSeries, vtv)
    End Sub

    Private vtw As LineStyle2
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property LineStylePredictedFitSeries() As LineStyle2
        Get
            If vtw Is Nothing Then
                vtw = GetLineStyleForSeries(PredictedFitSeries)
            End If
            Return vtw
        End Get
        Set(ByVal Value As LineStyle2)
            If Value Is Nothing Then Exit Property
            Select Case True
                Case vtw Is Nothing
                    vtw = Value
                Case Else
                    RemoveHandler vtw.PropertyChanged, AddressOf predictedFitSeriesLineStyleChangedHandler
                    vtw = Value
            End Select

            ' One style drives both the predicted fit and the predicted reflected fit, so the two
            ' curves always look alike.
            AddHandler vtw.PropertyChanged, AddressOf predictedFitSeriesLineStyleChangedHandler
            SetLineProperty(PredictedFitSeries, vtw)
            SetLineProperty(PredictedReflectedFitSeries, vtw)
            NotifyPropertyChanged(NameOf(LineStylePredictedFitSeries))
        End Set
    End Property
    Public Sub predictedFitSeriesLineStyleChangedHandler(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
        NotifyPropertyChanged(NameOf(LineStylePredictedFitSeries))
        SetLineProperty(PredictedFitSeries, vtw)
        SetLineProperty(PredictedReflectedFitSeries, vtw)
    End Sub

    Private vtx As LineStyle2
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
  Public Property LineStyleAltFitSeries() As LineStyle2
    Get
      If vtx Is Nothing Then
        vtx = GetLineStyleForSeries(AltFitSeries)
      End If
      Return vtx
    End Get
    Set(ByVal Value As LineStyle2)
      If Value Is Nothing Then Exit Property
      Select Case True
        Case vtx Is Nothing
        Case Else
          RemoveHandler vtx.PropertyChanged, AddressOf AltFitSeriesLineStyleChangedHandler
      End Select
      vtx = Value
      AddHandler vtx.PropertyChanged, AddressOf AltFitSeriesLineStyleChangedHandler
      SetLineProperty(AltFitSeries, vtx)
      NotifyPropertyChanged(NameOf(LineStyleAltFitSeries))
    End Set
  End Property

  Public Sub AltFitSeriesLineStyleChangedHandler(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
    NotifyPropertyChanged(NameOf(LineStyleAltFitSeries))
    SetLineProperty(AltFitSeries, vtx)
  End Sub


    Private vty As LineStyle2
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
  Public Property LineStyleReflectedFitSeries() As LineStyle2
    Get
      If vty Is Nothing Then
        vty = GetLineStyleForSeries(ReflectedFitSeries)
      End If
      Return vty
    End Get
    Set(ByVal Value As LineStyle2)
      If Value Is Nothing Then Exit Property
      Select Case True
        Case vty Is Nothing
        Case Else
          RemoveHandler vty.PropertyChanged, AddressOf ReflectedFitSeriesLineStyleChangedHandler
      End Select
      vty = Value
      AddHandler vty.PropertyChanged, AddressOf ReflectedFitSeriesLineStyleChangedHandler
      SetLineProperty(ReflectedFitSeries, vty)
            ' The anti-reflected series gets a fresh copy of this style's colour and thickness but
            ' is always dotted, so it stays visibly different from the reflected curve. Because it
            ' is a copy, edits to vty reach it only through the handler below, which builds a new
            ' copy on every change.
            SetLineProperty(AntiReflectedFitSeries, New LineStyle2 With {.Color = vty.Color, .Thickness = vty.Thickness, .DashStyle = Drawing2D.DashStyle.Dot})
            NotifyPropertyChanged(NameOf(LineStyleReflectedFitSeries))
    End Set
  End Property
  Public Sub ReflectedFitSeriesLineStyleChangedHandler(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
        NotifyPropertyChanged(NameOf(LineStyleReflectedFitSeries))
        ' This rebuilds the dotted copy from the current colour and thickness, since the
        ' anti-reflected series holds no link to vty.
        SetLineProperty(AntiReflectedFitSeries, New LineStyle2 With {.Color = vty.Color, .Thickness = vty.Thickness, .DashStyle = Drawing2D.DashStyle.Dot})
        SetLineProperty(ReflectedFitSeries, vty)
  End Sub

    Private vtz As LineStyle2
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
  Public Property LineStyleAltReflectedFitSeries() As LineStyle2
    Get
      If vtz Is Nothing Then
        vtz = GetLineStyleForSeries(AltReflectedFitSeries)
      End If
      Return vtz
    End Get
    Set(ByVal Value As LineStyle2)
      If Value Is Nothing Then Exit Property
      Select Case True
        Case vtz Is Nothing
        Case Else
          RemoveHandler vtz.PropertyChanged, AddressOf AltReflectedFitSeriesLineStyleChangedHandler
      End Select
      vtz = Value
      AddHandler vtz.PropertyChanged, AddressOf AltReflectedFitSeriesLineStyleChangedHandler
      SetLineProperty(AltReflectedFitSeries, vtz)
            ' The alt reflected and anti alt reflected series share the same style object and
            ' always change together, unlike the dotted reflected pair.
            SetLineProperty(AntiAltReflectedFitSeries, vtz)
            NotifyPropertyChanged(NameOf(LineStyleAltReflectedFitSeries))
    End Set
  End Property
  Public Sub AltReflectedFitSeriesLineStyleChangedHandler(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
    NotifyPropertyChanged(NameOf(LineStyleAltReflectedFitSeries))
    SetLineProperty(AltReflectedFitSeries, vtz)
    SetLineProperty(AntiAltReflectedFitSeries, vtz)
  End Sub


  Private vua As LineStyle2
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
  Public Property LineStyleDCSSeries() As LineStyle2
    Get
      If vua Is Nothing Then
        vua = GetLineStyleForSeries(NamedSeries1)
      End If
      Return vua
    End Get
    Set(ByVal Value As LineStyle2)
      If Value Is Nothing Then Exit Property
      Select Case True
        Case vua Is Nothing
        Case Else
          RemoveHandler vua.PropertyChanged, AddressOf DCSSeriesLineStyleChangedHandler
      End Select
      vua = Value
      AddHandler vua.PropertyChanged, AddressOf DCSSeriesLineStyleChangedHandler
      SetLineProperty(NamedSeries1, vua)
      NotifyPropertyChanged(NameOf(LineStyleDCSSeries))
    End Set
  End Property
  Public Sub DCSSeriesLineStyleChangedHandler(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
    NotifyPropertyChanged(NameOf(LineStyleDCSSeries))
    SetLineProperty(NamedSeries1, vua)
  End Sub

    Private vub As LineStyle2
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
  Public Property LineStyleSCSSeries() As LineStyle2
    Get
      If vub Is Nothing Then
        vub = GetLineStyleForSeries(NamedSeries2)
      End If
      Return vub
    End Get
    Set(ByVal Value As LineStyle2)
      If Value Is Nothing Then Exit Property
      Select Case True
        Case vub Is Nothing
        Case Else
          RemoveHandler vub.PropertyChanged, AddressOf SCSSeriesLineStyleChangedHandler
      End Select
      vub = Value
      AddHandler vub.PropertyChanged, AddressOf SCSSeriesLineStyleChangedHandler
      SetLineProperty(NamedSeries2, vub)
      NotifyPropertyChanged(NameOf(LineStyleSCSSeries))
    End Set
  End Property
  Public Sub SCSSeriesLineStyleChangedHandler(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
    NotifyPropertyChanged(NameOf(LineStyleSCSSeries))
    SetLineProperty(NamedSeries2, vub)
  End Sub

    Private vuc As LineStyle2
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
  Public Property LineStyleDTSSeries() As LineStyle2
    Get
      If vuc Is Nothing Then
        vuc = GetLineStyleForSeries(NamedSeries3)
      End If
      Return vuc
    End Get
    Set(ByVal Value As LineStyle2)
      If Value Is Nothing Then Exit Property
      Select Case True
        Case vuc Is Nothing
        Case Else
          RemoveHandler vuc.PropertyChanged, AddressOf DTSSeriesLineStyleChangedHandler
      End Select
      vuc = Value
      AddHandler vuc.PropertyChanged, AddressOf DTSSeriesLineStyleChangedHandler
      SetLineProperty(NamedSeries3, vuc)
      NotifyPropertyChanged(NameOf(LineStyleDTSSeries))
    End Set
  End Property
  Public Sub DTSSeriesLineStyleChangedHandler(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
    NotifyPropertyChanged(NameOf(LineStyleDTSSeries))
    SetLineProperty(NamedSeries3, vuc)
  End Sub

  Private vud As LineStyle2
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
  Public Property LineStyleSTSSeries() As LineStyle2
    Get
      If vud Is Nothing Then
        vud = GetLineStyleForSeries(STSSeries)
      End If
      Return vud
    End Get
    Set(ByVal Value As LineStyle2)
      If Value Is Nothing Then Exit Property
      Select Case True
        Case vud Is Nothing
        Case Else
          RemoveHandler vud.PropertyChanged, AddressOf STSSeriesLineStyleChangedHandler
      End Select
      vud = Value
      AddHandler vud.PropertyChanged, AddressOf STSSeriesLineStyleChangedHandler
      SetLineProperty(STSSeries, vud)
      NotifyPropertyChanged(NameOf(LineStyleSTSSeries))
    End Set
  End Property


End Class
