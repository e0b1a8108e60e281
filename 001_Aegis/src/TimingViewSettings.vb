' Holds the nested display-settings objects for a timing drawing view and raises PropertyChanged
' when any of them is replaced, or when the hole positioning, hole drawing or hole label objects
' report a change of their own. Each nested object is created lazily the first time its getter is
' read. The three layer flags (grid, compass, scale) are the requested visibility, and
' UpdateHolePlanSettings copies them into the nested grid, compass and scale settings only while
' the positioning mode is TruePositions. Clone builds a new instance from the nested objects' own
' Clone results and attaches fresh handlers to them. Load copies values into the existing nested
' objects between DisplaySettingsUpdateStarted and DisplaySettingsUpdateEnded, and both Clone and
' Load finish by setting the layer flags through CloneLoadBaseSettings.
Option Strict On
Option Explicit On
Option Infer On

Imports System.ComponentModel
Imports System.Drawing
Imports UUBase.Common.Core.Interfaces

''' <summary>
''' Collection of settings which controls the appearance of the drawing view when shown on a DnV control
''' </summary>
Public Class TimingViewSettings
    Implements INotifyPropertyChanged
    Implements IBindableObject

    ''' <summary>
    ''' this event is triggered whenever a property of this class changed
    ''' </summary>
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Public, so nested objects and outside callers can raise notifications with this instance as
    ''' sender; most callers pass a PI_ constant, though some setters pass the same text as a
    ''' literal.
    ''' </summary>
    Public Sub OnPropertyChanged(property_str As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(property_str))
    End Sub


    ''' <summary>
    ''' Raised only by Load, before and after its batch of nested Load calls, with e passed as
    ''' Nothing.
    ''' </summary>
    Public Event DisplaySettingsUpdateStarted(sender As Object, e As EventArgs)
    Public Event DisplaySettingsUpdateEnded(sender As Object, e As EventArgs)


    Public Sub New()

    End Sub

#Region "Properties"

    ''' <summary>
    ''' A getter that finds the field empty creates a default object without raising
    ''' PropertyChanged. The setter compares by reference, so assigning an equal but distinct
    ''' instance still notifies. No handler is attached, so changes made inside the compass object
    ''' do not notify through this class.
    ''' </summary>
    Private _compass_settings As CompassOverlaySettings
    Public Const PI_COMPASS_SETTINGS As String = "CompassSettings"
    Public Property CompassSettings As CompassOverlaySettings
        Get
            If _compass_settings Is Nothing Then
                _compass_settings = New CompassOverlaySettings
            End If

            Return _compass_settings
        End Get
        Set(value As CompassOverlaySettings)
            If value Is _compass_settings Then Exit Property
            _compass_settings = value
            OnPropertyChanged(PI_COMPASS_SETTINGS)
        End Set
    End Property

    ''' <summary>
    ''' Same lazy, reference-compared pattern as CompassSettings, with no handler on the nested
    ''' object.
    ''' </summary>
    Private _scale_settings As ScaleOverlaySettings
    Public Const PI_SCALE_SETTINGS As String = "ScaleSettings"
    Public Property ScaleSettings As ScaleOverlaySettings
        Get
            If _scale_settings Is Nothing Then
                _scale_settings = New ScaleOverlaySettings
            End If

            Return _scale_settings
        End Get
        Set(value As ScaleOverlaySettings)
            If value Is _scale_settings Then
                Exit Property
            End If

            _scale_settings = value
            OnPropertyChanged(PI_SCALE_SETTINGS)
        End Set
    End Property

    Private _GridDisplaySettings As GridDisplaySettings
    Public Const PI_GRID_DISPLAY_SETTINGS As String = "GridDisplaySettings"
    Public Property GridDisplaySettings As GridDisplaySettings
        Get
            ' Unlike most getters, this one stores the default through the property setter, so the
            ' first read also raises PropertyChanged("GridDisplaySettings"). The default shows the
            ' X and Y axes with automatic step size.
            If _GridDisplaySettings Is Nothing Then
                Dim grid_setting = New GridDisplaySettings()
                grid_setting.XAxisDisplaySettings.ShowAxis = True
                grid_setting.YAxisDisplaySettings.ShowAxis = True
                grid_setting.XAxisDisplaySettings.AutomaticStepSize = True
                grid_setting.YAxisDisplaySettings.AutomaticStepSize = True

                Me.GridDisplaySettings = grid_setting
            End If
            Return _GridDisplaySettings

        End Get
        Set(value As GridDisplaySettings)
            ' Object.Equals accepts Nothing on either side and uses the nested type's Equals,
            ' unlike the Is checks in most other setters.
            If Object.Equals(value, _GridDisplaySettings) Then Exit Property

            _GridDisplaySettings = value
            OnPropertyChanged("GridDisplaySettings")
        End Set
    End Property


    ''' <summary>
    ''' The three Show*Layer flags record what the user asked for. What is actually drawn is pushed
    ''' into the nested settings by UpdateHolePlanSettings.
    ''' </summary>
    Private _show_grid_layer As Boolean = False
    Public Const PI_SHOW_GRID_LAYER As String = "ShowGridLayer"
    Public Property ShowGridLayer As Boolean
        Get
            Return _show_grid_layer
        End Get
        Set(value As Boolean)
            ' When the value is unchanged, the setter exits without touching the nested settings
            ' and raises nothing.
            If value = _show_grid_layer Then Exit Property

            _show_grid_layer = value

            ' The nested Show values are updated before the notification, so listeners already see
            ' them. Example: ShowGridLayer = True in RelativeWithTrueSlot mode still leaves
            ' GridDisplaySettings.ShowGridLines False.
            UpdateHolePlanSettings()
            OnPropertyChanged(PI_SHOW_GRID_LAYER)

        End Set
    End Property

    Private _show_compass_layer As Boolean = False
    Public Const PI_SHOW_COMPASS_LAYER As String = "ShowCompassLayer"
    Public Property ShowCompassLayer As Boolean
        Get
            Return _show_compass_layer
        End Get
        Set(value As Boolean)
            If value = _show_compass_layer Then Exit Property
            _show_compass_layer = value
            UpdateHolePlanSettings()
            OnPropertyChanged(PI_SHOW_COMPASS_LAYER)

        End Set
    End Property

    Private _show_scale_layer As Boolean = False
    Public Const PI_SHOW_SCALE_LAYER As String = "ShowScaleLayer"
    Public Property ShowScaleLayer As Boolean
        Get
            Return _show_scale_layer
        End Get
        Set(value As Boolean)
            If value = _show_scale_layer Then Exit Property
            _show_scale_layer = value
            UpdateHolePlanSettings()
            OnPropertyChanged(PI_SHOW_SCALE_LAYER)

        End Set
    End Property


    ''' <summary>
    ''' Lazy and reference-compared, with no change handler, like CompassSettings.
    ''' </summary>
    Private _ring_label_settings As RingNameDisplaySettings
    Public Const PI_RING_LABEL_SETTINGS As String = "RingLabelSettings"
    Public Property RingLabelSettings As RingNameDisplaySettings
        Get

            If _ring_label_settings Is Nothing Then
                _ring_label_settings = New RingNameDisplaySettings
            End If
            Return _ring_label_settings
        End Get
        Set(value As RingNameDisplaySettings)
            If value Is _ring_label_settings Then Exit Property

            _ring_label_settings = value
            OnPropertyChanged(PI_RING_LABEL_SETTINGS)
        End Set
    End Property


    ''' <summary>
    ''' Compared with Object.Equals rather than Is. No handler is attached.
    ''' </summary>
    Private _ring_marker_settings As RingMarkersDisplaySettings
    Public Const PI_RING_MARKERS_DISPLAY_SETTINGS As String = "RingMarkerDisplaySettings"
    Public Property RingMarkerDisplaySettings As RingMarkersDisplaySettings
        Get
            If _ring_marker_settings Is Nothing Then
                _ring_marker_settings = New RingMarkersDisplaySettings
            End If

            Return _ring_marker_settings
        End Get
        Set(value As RingMarkersDisplaySettings)
            If Object.Equals(_ring_marker_settings, value) Then Exit Property

            _ring_marker_settings = value
            OnPropertyChanged(PI_RING_MARKERS_DISPLAY_SETTINGS)

        End Set
    End Property

    ''' <summary>
    ''' Lazy and reference-compared, with no change handler.
    ''' </summary>
    Private _ring_marker_position_settings As RingMarkerScreenElementSettings
    Public Const PI_RING_MARKERS_POSITION_SETTINGS As String = "RingMarkerPositionSettings"
    Public Property RingMarkerPositionSettings As RingMarkerScreenElementSettings
        Get
            If _ring_marker_position_settings Is Nothing Then
                _ring_marker_position_settings = New RingMarkerScreenElementSettings
            End If

            Return _ring_marker_position_settings
        End Get
        Set(value As RingMarkerScreenElementSettings)
            If _ring_marker_position_settings Is value Then Exit Property

            _ring_marker_position_settings = value
            OnPropertyChanged(PI_RING_MARKERS_POSITION_SETTINGS)
        End Set
    End Property


    ''' <summary>
    ''' These name the computed mode properties below. Nothing in this class raises them.
    ''' </summary>
    Public Const PI_IS_REALISTIC As String = "isRealisticMode"
    Public Const PI_IS_RELATIVE_COLLAR As String = "isRelativeCollarMode"
    Public Const PI_IS_RELATIVE_HOLE As String = "isRelativeHoleMode"

    ''' <summary>
    ''' Browsable(False) keeps these derived flags out of property grids. Reading any of them can
    ''' create the default HolePositionSettings through its getter.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property isRealisticMode As Boolean
        Get
            Return HolePositionSettings.HolePositionMode = HolesPositioningSettings.PositioningType.TruePositions
        End Get
    End Property


    <Browsable(False)>
    Public ReadOnly Property isRelativeCollarMode As Boolean
        Get
            Return HolePositionSettings.HolePositionMode = HolesPositioningSettings.PositioningType.RelativeWithTrueSlot
        End Get
    End Property


    <Browsable(False)>
    Public ReadOnly Property isRelativeHoleMode As Boolean
        Get
            Return HolePositionSettings.HolePositionMode = HolesPositioningSettings.PositioningType.RelativeHoles
        End Get
    End Property

    Private _hole_position_settings As HolesPositioningSettings
    Public Const PI_HOLE_POSITION_SETTINGS As String = "HolePositionSettings"
    Public Property HolePositionSettings As HolesPositioningSettings
        Get

            ' The default goes through the setter, so the change handler is attached to it and
            ' dependent settings are recomputed.
            If _hole_position_settings Is Nothing Then

                Me.HolePositionSettings = New HolesPositioningSettings
            End If

            Return _hole_position_settings
        End Get
        Set(value As HolesPositioningSettings)
            If value Is _hole_position_settings Then Exit Property

            ' The handler is detached from the outgoing object so it stops calling back into this
            ' instance once replaced.
            If Not _hole_position_settings Is Nothing Then
                RemoveHandler _hole_position_settings.PropertyChanged, AddressOf HolePositionSettingsChange
            End If

            _hole_position_settings = value
            ' Runs after the field is assigned, so the layer visibility is recomputed against the
            ' new object's positioning mode.
            UpdateHolePlanSettings()
            If Not _hole_position_settings Is Nothing Then

                ' After this, any property change on the positioning object reaches
                ' HolePositionSettingsChange, which recomputes layer visibility when the mode
                ' switches.
                AddHandler _hole_position_settings.PropertyChanged, AddressOf HolePositionSettingsChange
            End If

            OnPropertyChanged(PI_HOLE_POSITION_SETTINGS)
        End Set
    End Property

    Private _HoleDrawingSettings As RingsetHolesDisplaySettings
    Public Const PI_HOLES_DISPLAY_STYLE As String = "HoleDrawingSettings"
    Public Property HoleDrawingSettings As RingsetHolesDisplaySettings
        Get
            If _HoleDrawingSettings Is Nothing Then
                Me.HoleDrawingSettings = New RingsetHolesDisplaySettings
            End If

            Return _HoleDrawingSettings
        End Get
        Set(value As RingsetHolesDisplaySettings)
            If Object.Equals(value, _HoleDrawingSettings) Then Exit Property
            ' Handlers are swapped the same way as for HolePositionSettings, so changes inside the
            ' hole drawing object re-raise as "HoleDrawingSettings".
            If Not _HoleDrawingSettings Is Nothing Then RemoveHandler _HoleDrawingSettings.PropertyChanged, AddressOf HoleDrawingSettingsChange
            _HoleDrawingSettings = value
            If Not _HoleDrawingSettings Is Nothing Then AddHandler _HoleDrawingSettings.PropertyChanged, AddressOf HoleDrawingSettingsChange
            OnPropertyChanged("HoleDrawingSettings")
        End Set
    End Property

    Private _HolesLabelsStyle As RingsetHoleTimingLabelDisplayStyle
    Public Const PI_HOLE_LABELS_DISPLAY_STYLE As String = "HolesLabelsStyle"
    Public Property HolesLabelsStyle As RingsetHoleTimingLabelDisplayStyle
        Get
            If _HolesLabelsStyle Is Nothing Then
                Me.HolesLabelsStyle = New RingsetHoleTimingLabelDisplayStyle
            End If

            Return _HolesLabelsStyle
        End Get
        Set(value As RingsetHoleTimingLabelDisplayStyle)
            If Object.Equals(value, _HolesLabelsStyle) Then Exit Property
            ' Handlers are swapped so that nested label-style changes re-raise as
            ' "HolesLabelsStyle".
            If Not _HolesLabelsStyle Is Nothing Then RemoveHandler _HolesLabelsStyle.PropertyChanged, AddressOf HolesLabelsStyleChange
            _HolesLabelsStyle = value
            If Not _HolesLabelsStyle Is Nothing Then AddHandler _HolesLabelsStyle.PropertyChanged, AddressOf HolesLabelsStyleChange
            OnPropertyChanged("HolesLabelsStyle")
        End Set
    End Property

#End Region

#Region "IBindableObject"

    ''' <summary>
    ''' Satisfies IBindableObject by returning the typed Clone result.
    ''' </summary>
    Public Function BindableObjectClone() As IBindableObject Implements IBindableObject.Clone
        Return Clone()
    End Function

    Public Function Clone() As TimingViewSettings
        ' Nested values are assigned to fields rather than properties, so no events fire; the
        ' change handlers are attached on the copy below. The getters on this instance create
        ' defaults for any that are still Nothing.
        Dim copy As TimingViewSettings

        copy = New TimingViewSettings()
        copy._hole_position_settings = HolePositionSettings.Clone
        copy._ring_marker_settings = RingMarkerDisplaySettings.Clone
        copy._ring_marker_position_settings = RingMarkerPositionSettings.Clone
        copy._GridDisplaySettings = GridDisplaySettings.Clone
        copy._HoleDrawingSettings = HoleDrawingSettings.Clone

        copy._HolesLabelsStyle = HolesLabelsStyle.Clone
        copy._compass_settings = CompassSettings.Clone
        copy._scale_settings = ScaleSettings.Clone
        copy._ring_label_settings = RingLabelSettings.Clone

        ' AddressOf copy.X binds each handler to the copy, so nested changes on the copy raise the
        ' copy's PropertyChanged, not this instance's. Only these three nested objects get
        ' handlers, matching the setters that wire them.
        AddHandler copy._hole_position_settings.PropertyChanged, AddressOf copy.HolePositionSettingsChange
        AddHandler copy._HoleDrawingSettings.PropertyChanged, AddressOf copy.HoleDrawingSettingsChange
        AddHandler copy._HolesLabelsStyle.PropertyChanged, AddressOf copy.HolesLabelsStyleChange

        ' Layer flags are copied last. CloneLoadBaseSettings reads this instance's positioning
        ' mode and raises the three flag notifications on this instance.
        CloneLoadBaseSettings(copy, Me)

        Return copy
    End Function

    Public Sub Load(settings As IBindableObject) Implements IBindableObject.Load

        ' Input that is Nothing or of another type is ignored, and neither update event is raised.
        Dim load_settings = TryCast(settings, TimingViewSettings)

        If load_settings Is Nothing Then Exit Sub

        RaiseEvent DisplaySettingsUpdateStarted(Me, Nothing)

        ' Each nested object loads values in place, so existing instances and their attached
        ' handlers are kept. Hole positioning loads first, so the mode read later by
        ' CloneLoadBaseSettings is already the loaded one.
        Me.HolePositionSettings.Load(load_settings.HolePositionSettings)
        Me.RingMarkerDisplaySettings.Load(load_settings.RingMarkerDisplaySettings)
        Me.RingMarkerPositionSettings.Load(load_settings.RingMarkerPositionSettings)
        Me.GridDisplaySettings.Load(load_settings.GridDisplaySettings)
        Me.HoleDrawingSettings.Load(load_settings.HoleDrawingSettings)
        Me.HolesLabelsStyle.Load(load_settings.HolesLabelsStyle)
        Me.CompassSettings.Load(load_settings.CompassSettings)
        Me.ScaleSettings.Load(load_settings.ScaleSettings)
        Me.RingLabelSettings.Load(load_settings.RingLabelSettings)

        ' Flags are taken from load_settings after the nested values are loaded, so the
        ' TruePositions branch reads the source's final nested visibility.
        CloneLoadBaseSettings(Me, load_settings)

        RaiseEvent DisplaySettingsUpdateEnded(Me, Nothing)

    End Sub

    ''' <summary>
    ''' Here a is the target and b the source. In TruePositions mode the flags are read back from
    ''' b's nested visibility, which UpdateHolePlanSettings keeps equal to the flags in that mode.
    ''' In other modes the nested values are forced False, so b's flags are read directly. Example:
    ''' in TruePositions with b.CompassSettings.Show = True, a._show_compass_layer becomes True. The
    ''' fields are written directly, so UpdateHolePlanSettings is not rerun and the loaded nested
    ''' values stay as they are.
    ''' </summary>
    Private Sub CloneLoadBaseSettings(a As TimingViewSettings, b As TimingViewSettings)
        If HolePositionSettings.HolePositionMode = HolesPositioningSettings.PositioningType.TruePositions Then
            a._show_grid_layer = b.GridDisplaySettings.ShowGridLines
            a._show_compass_layer = b.CompassSettings.Show
            a._show_scale_layer = b.ScaleSettings.Show
        Else
            a._show_grid_layer = b.ShowGridLayer
            a._show_compass_layer = b.ShowCompassLayer
            a._show_scale_layer = b.ShowScaleLayer
        End If

        ' All three names are raised on this instance each time, even when the flags did not
        ' change.
        OnPropertyChanged(PI_SHOW_COMPASS_LAYER)
        OnPropertyChanged(PI_SHOW_GRID_LAYER)
        OnPropertyChanged(PI_SHOW_SCALE_LAYER)

    End Sub

    ''' <summary>
    ''' Visibility is flag AND TruePositions mode. Example: ShowScaleLayer = True in RelativeHoles
    ''' mode gives ScaleSettings.Show = False; once the mode becomes TruePositions,
    ''' HolePositionSettingsChange sets it True. The flags themselves are never cleared by a mode
    ''' switch.
    ''' </summary>
    Private Sub UpdateHolePlanSettings()
        Me.GridDisplaySettings.ShowGridLines = (ShowGridLayer AndAlso HolePositionSettings.HolePositionMode = HolesPositioningSettings.PositioningType.TruePositions)
        CompassSettings.Show = (ShowCompassLayer AndAlso HolePositionSettings.HolePositionMode = HolesPositioningSettings.PositioningType.TruePositions)
        ScaleSettings.Show = (ShowScaleLayer AndAlso HolePositionSettings.HolePositionMode = HolesPositioningSettings.PositioningType.TruePositions)
    End Sub

    ''' <summary>
    ''' Any property change on the positioning object, not just its mode, triggers the recompute and
    ''' re-raises under PI_HOLE_POSITION_SETTINGS.
    ''' </summary>
    Private Sub HolePositionSettingsChange(sender As Object, e As PropertyChangedEventArgs)
        UpdateHolePlanSettings()
        OnPropertyChanged(PI_HOLE_POSITION_SETTINGS)
    End Sub

    ''' <summary>
    ''' Builds a preset instance. Each ds.X access goes through the lazy getters, so the nested
    ''' defaults exist before they are overwritten. The grid getter's axis defaults are then
    ''' adjusted, with the Z axis hidden.
    ''' </summary>
    Public Shared Function DefaultValue() As TimingViewSettings
        Dim ds As New TimingViewSettings()

        ' RelativeWithTrueSlot keeps the grid, compass and scale hidden whatever the layer flags
        ' say.
        ds.HolePositionSettings.HolePositionMode = HolesPositioningSettings.PositioningType.RelativeWithTrueSlot
        ds.HolePositionSettings.SlotHoleScale = 2
        ds.HolePositionSettings.HoleScale = 10
        ds.HolePositionSettings.IsUniform = False
        ds.HolePositionSettings.SpacingRatio = 100

        ds.CompassSettings.Show = False
        ds.ScaleSettings.Show = False
        ds.GridDisplaySettings.ShowGridLines = False

        ds.GridDisplaySettings.ZAxisDisplaySettings.ShowAxis = False
        ds.GridDisplaySettings.XAxisDisplaySettings.ShowAxis = True
        ds.GridDisplaySettings.YAxisDisplaySettings.ShowAxis = True
        ' These flags already start False, so the setters exit early. The nested Show values come
        ' from the explicit assignments above.
        ds.ShowGridLayer = False
        ds.ShowCompassLayer = False
        ds.ShowScaleLayer = False
        ds.HolesLabelsStyle.HoleIDTextStyle.TextColor = Color.Black
        ds.HolesLabelsStyle.ShowAllHoleTimings = True
        ds.HoleDrawingSettings.SelectedHoleDrawingMode = RingsetHolesDisplaySettings.HoleDrawingMode.Blast
        ds.HoleDrawingSettings.ColorHolesByExplosiveSettings.ExplosiveHoleOutline.Color = Color.Black
        Return ds
    End Function

    ''' <summary>
    ''' Adapts the event signature to the parameterless overload, which raises the same text as
    ''' PI_HOLES_DISPLAY_STYLE.
    ''' </summary>
    Private Sub HoleDrawingSettingsChange(sender As Object, e As PropertyChangedEventArgs)
        HoleDrawingSettingsChange()
    End Sub

    Private Sub HoleDrawingSettingsChange()
        OnPropertyChanged("HoleDrawingSettings")
    End Sub

    ''' <summary>
    ''' Adapts the event signature to the parameterless overload, which raises the same text as
    ''' PI_HOLE_LABELS_DISPLAY_STYLE.
    ''' </summary>
    Private Sub HolesLabelsStyleChange(sender As Object, e As PropertyChangedEventArgs)
        HolesLabelsStyleChange()
    End Sub

    Private Sub HolesLabelsStyleChange()
        OnPropertyChanged("HolesLabelsStyle")
    End Sub
#End Region


End Class
