' Renders the blast-timing view of the active ring set. It stacks CAD geometry, a reference line,
' overlays, ring markers and hole layers into two layer collections: one for selecting holes and
' one for measuring. Layers are created lazily and reused across rebuilds. They share two
' screen-position elements and the settings objects held by DisplaySettings. Setting
' InteractionObject hooks its events, pushes the active ring set into the shared elements and then
' calls Setup. Setup rebuilds the collections and makes hole selection the active set. Selection,
' settings and priming-point changes only raise OnSceneUpdated; a ring-set change reruns Setup and
' zooms to fit.
Imports System.ComponentModel
Imports Aegis.Rendering
Imports Aegis.Timing
Imports System.Drawing.Printing
Imports UUBase.Common
Imports UUBase.Common.Core
Imports UUBase.Extensions

Public Class TimingScene
    Inherits SceneRenderer

    ''' <summary>
    ''' Stays Nothing until Setup runs with an InteractionObject. Each Setup replaces it with a new
    ''' collection.
    ''' </summary>
    Private _holeSelectionMode As SceneItemCollection

    Public ReadOnly Property HoleSelectionMode As SceneItemCollection
        Get
            Return _holeSelectionMode
        End Get
    End Property

    Private _measurementMode As SceneItemCollection

    Public ReadOnly Property MeasurementMode As SceneItemCollection
        Get
            Return _measurementMode
        End Get
    End Property

    Private _reference As PolylineProjectionRenderer
    Private _geometry As CADMeshesRenderer

    Private _measureTool As InteractiveMeasuringTool

    Public ReadOnly Property MeasureTool As InteractiveMeasuringTool
        Get
            ' The tool is created once and kept, so every Setup adds the same instance to the
            ' rebuilt measurement collection.
            If _measureTool Is Nothing Then
                _measureTool = New InteractiveMeasuringTool()
            End If
            Return _measureTool
        End Get
    End Property

    Private _basicHolesLayer As RingsetHoles

    Public ReadOnly Property BasicHolesLayer As RingsetHoles
        Get
            If _basicHolesLayer Is Nothing Then
                ' Takes the hole drawing settings object that is current at first access, and
                ' shares the hole screen element with the label and selection layers.
                _basicHolesLayer = New RingsetHoles() With {.Settings = DisplaySettings.HoleDrawingSettings, .RingsetHolesScreenElement = RingsetHolesScreenElement}
            End If
            Return _basicHolesLayer
        End Get
    End Property

    Private _holeTimingLabelsLayer As RingsetHoleTimingLabels

    Public ReadOnly Property HoleTimingLabelsLayer As RingsetHoleTimingLabels
        Get
            If _holeTimingLabelsLayer Is Nothing Then
                _holeTimingLabelsLayer = New RingsetHoleTimingLabels() With {
                    .RingsetHolesScreenElement = RingsetHolesScreenElement,
                    .DisplayStyle = DisplaySettings.HolesLabelsStyle
                }
            End If

            Return _holeTimingLabelsLayer
        End Get
    End Property

    Private _holeSelectionLayer As RingsetHoleUserInteractionLayer

    Public ReadOnly Property HoleSelectionLayer As RingsetHoleUserInteractionLayer
        Get
            ' First access dereferences InteractionObject, so it expects that property to be set.
            ' Setup only reaches this after its own null check.
            If _holeSelectionLayer Is Nothing Then
                _holeSelectionLayer = New RingsetHoleUserInteractionLayer() With {.RingsetHolesScreenElement = RingsetHolesScreenElement}
                ' Both the about-to-reset notice and ordinary change notices lead to a redraw, so
                ' clearing the selection refreshes the scene as well as adding or removing single
                ' holes.
                AddHandler _holeSelectionLayer.SelectedHoles.NotifyCollectionAboutToBeReset, AddressOf HoleSelectionChangedHandler
                AddHandler _holeSelectionLayer.SelectedHoles.CollectionChanged, AddressOf HoleSelectionChangedHandler
                ' The interaction object and this layer share one selection collection. The
                ' InteractionObject setter repeats this hookup if the layer already exists.
                InteractionObject.SelectedHoles = _holeSelectionLayer.SelectedHoles
            End If
            Return _holeSelectionLayer
        End Get
    End Property

    Private _gridLayer As WorldGridOverlay

    Public ReadOnly Property GridLayer As WorldGridOverlay
        Get
            If _gridLayer Is Nothing Then
                ' The grid starts hidden; showing it depends on its Show flag being changed
                ' elsewhere.
                _gridLayer = New WorldGridOverlay() With {
                    .Show = False,
                    .GridDisplaySettings = DisplaySettings.GridDisplaySettings
                }
            End If
            Return _gridLayer
        End Get
    End Property

    Private _scaleRatio As ScaleRatioOverlay

    Public ReadOnly Property ScaleLabelLayer As ScaleRatioOverlay
        Get
            If _scaleRatio Is Nothing Then
                _scaleRatio = New ScaleRatioOverlay()
                _scaleRatio.Settings = DisplaySettings.ScaleSettings
            End If
            Return _scaleRatio
        End Get
    End Property

    Private _compassLayer As CompassOverlay

    Public ReadOnly Property CompassLayer As CompassOverlay
        Get
            If _compassLayer Is Nothing Then
                _compassLayer = New CompassOverlay()
                _compassLayer.Settings = DisplaySettings.CompassSettings
            End If
            Return _compassLayer
        End Get
    End Property

    Private _levelMarkersLayer As RingMarkers

    Public ReadOnly Property RingsLayer As RingMarkers
        Get
            If _levelMarkersLayer Is Nothing Then
                ' Ring markers are positioned through the shared ring-set screen element, which is
                ' itself tied to the hole element.
                _levelMarkersLayer = New RingMarkers() With {.RingsetScreenElement = RingsetScreenElement}
                _levelMarkersLayer.DisplaySettings = DisplaySettings.RingMarkerDisplaySettings
            End If
            Return _levelMarkersLayer
        End Get
    End Property

    Private _ringNames As RingNamesLayer

    Public ReadOnly Property RingNamesLayer As RingNamesLayer
        Get
            If _ringNames Is Nothing Then
                _ringNames = New RingNamesLayer() With {
                    .RingsetScreenElement = RingsetScreenElement,
                    .Settings = DisplaySettings.RingLabelSettings
                }
            End If

            Return _ringNames
        End Get
    End Property

    Private _displaySettings As TimingViewSettings

    Public Property DisplaySettings As TimingViewSettings
        Get
            If _displaySettings Is Nothing Then
                ' Goes through the setter rather than the field so that a default settings object
                ' also gets its change handlers attached.
                Me.DisplaySettings = New TimingViewSettings()
            End If
            Return _displaySettings
        End Get
        Set(value As TimingViewSettings)
            ' Returning on the same instance keeps handlers from being attached twice.
            If value Is _displaySettings Then Return
            If _displaySettings IsNot Nothing Then
                _displaySettings.RemoveNestedPropertyChangedHandlers(AddressOf OnDisplaySettingsPropertyChanged)
            End If
            If _displaySettings IsNot Nothing Then RemoveHandler _displaySettings.DisplaySettingsUpdateStarted, AddressOf DisplaySettings_DisplaySettingsUpdateStarted
            If _displaySettings IsNot Nothing Then RemoveHandler _displaySettings.DisplaySettingsUpdateEnded, AddressOf DisplaySettings_DisplaySettingsUpdateEnded
            _displaySettings = value
            If _displaySettings IsNot Nothing Then
                _displaySettings.AddNestedPropertyChangedHandlers(AddressOf OnDisplaySettingsPropertyChanged)

            End If
            If _displaySettings IsNot Nothing Then AddHandler _displaySettings.DisplaySettingsUpdateStarted, AddressOf DisplaySettings_DisplaySettingsUpdateStarted
            If _displaySettings Is Nothing Then Return
            AddHandler _displaySettings.DisplaySettingsUpdateEnded, AddressOf DisplaySettings_DisplaySettingsUpdateEnded
        End Set
    End Property

    ''' <summary>
    ''' Any nested settings change redraws the scene.
    ''' </summary>
    Private Sub OnDisplaySettingsPropertyChanged(sender As Object, e As EventArgs)
        OnSceneUpdated()
    End Sub

    Private Sub DisplaySettings_DisplaySettingsUpdateStarted(sender As Object, e As EventArgs)
        ' During a batch settings update, nested handlers are detached so that each individual
        ' property change does not trigger its own redraw.
        _displaySettings?.RemoveNestedPropertyChangedHandlers(AddressOf OnDisplaySettingsPropertyChanged)
    End Sub

    Private Sub DisplaySettings_DisplaySettingsUpdateEnded(sender As Object, e As EventArgs)
        If _displaySettings IsNot Nothing Then
            ' Reattaches the handlers and then raises one redraw for the whole batch.
            _displaySettings.AddNestedPropertyChangedHandlers(AddressOf OnDisplaySettingsPropertyChanged)
        End If
        OnSceneUpdated()
    End Sub

    Private _ringsetHolesScreenElement As HolesScreenElement

    Public Property RingsetHolesScreenElement As HolesScreenElement
        Get
            If _ringsetHolesScreenElement Is Nothing Then
                ' Uses the setter so the default element also receives the hole position settings.
                Me.RingsetHolesScreenElement = New HolesScreenElement()
            End If
            Return _ringsetHolesScreenElement
        End Get
        Set(value As HolesScreenElement)
            If value Is _ringsetHolesScreenElement Then Return
            _ringsetHolesScreenElement = value
            ' Any element assigned here has its Settings replaced with this scene's hole position
            ' settings.
            _ringsetHolesScreenElement.Settings = DisplaySettings.HolePositionSettings
        End Set
    End Property

    Private _ringsetScreenElement As RingMarkerScreenElement

    Public Property RingsetScreenElement As RingMarkerScreenElement
        Get
            If _ringsetScreenElement Is Nothing Then
                ' Unlike the hole element, settings and the hole link are applied only when the
                ' getter creates the element; an element passed to the setter is stored as given.
                _ringsetScreenElement = New RingMarkerScreenElement
                _ringsetScreenElement.Settings = DisplaySettings.RingMarkerPositionSettings
                _ringsetScreenElement.RingsetHolesScreenElement = RingsetHolesScreenElement
            End If

            Return _ringsetScreenElement
        End Get
        Set(value As RingMarkerScreenElement)
            If value Is _ringsetScreenElement Then Return
            _ringsetScreenElement = value
        End Set
    End Property

    Private _interactionObject As TimingManagerInteractionObject

    Public Property InteractionObject As TimingManagerInteractionObject
        Get
            Return _interactionObject
        End Get
        Set(value As TimingManagerInteractionObject)
            If value Is _interactionObject Then Return
            If _interactionObject IsNot Nothing Then
                RemoveHandler _interactionObject.ActiveRingSetChanged, AddressOf OnActiveStopeChanged
                RemoveHandler _interactionObject.PrimingPointPropertyChanged, AddressOf PrimingPointPropertyChangedHandler
            End If
            _interactionObject = value
            If _interactionObject IsNot Nothing Then
                AddHandler _interactionObject.ActiveRingSetChanged, AddressOf OnActiveStopeChanged
                ' If the selection layer does not exist yet, its getter makes this link when it is
                ' first created.
                If _holeSelectionLayer IsNot Nothing Then _interactionObject.SelectedHoles = _holeSelectionLayer.SelectedHoles
            End If
            If _interactionObject IsNot Nothing Then
                AddHandler _interactionObject.PrimingPointPropertyChanged, AddressOf PrimingPointPropertyChangedHandler
            End If
            ' Both screen elements receive the new object's active ring set, or Nothing when there
            ' is no object or no active set.
            RingsetHolesScreenElement.Ringset = If(_interactionObject IsNot Nothing AndAlso _interactionObject.ActiveRingSet IsNot Nothing, _interactionObject.ActiveRingSet, Nothing)
            RingsetScreenElement.Ringset = If(_interactionObject IsNot Nothing AndAlso _interactionObject.ActiveRingSet IsNot Nothing, _interactionObject.ActiveRingSet, Nothing)
            ' Blasts come from the active ring set's scenario; a missing object, ring set or
            ' scenario gives Nothing.
            BasicHolesLayer.Blasts = If(_interactionObject?.ActiveRingSet?.Scenario IsNot Nothing, _interactionObject.ActiveRingSet.Scenario.Blasts, Nothing)
            ' Setup returns early for Nothing, so clearing the object leaves the previously built
            ' collections in place.
            Setup()
        End Set
    End Property

    Private _bottomMargin As Integer

    Public Property BottomMargin As Integer
        Get
            Return _bottomMargin
        End Get
        Set(Value As Integer)
            If _bottomMargin = Value Then Return
            _bottomMargin = Value
            ' Fixed 20-unit margins on each side, with the bottom widened by BottomMargin; for
            ' example, a value of 30 gives a bottom margin of 50.
            Viewport.Margin = New Margins(20, 20, 20, 20 + _bottomMargin)
        End Set
    End Property

    Public Sub Setup()
        If InteractionObject Is Nothing Then Return
        ' Geometry and reference renderers are rebuilt on every call from the active project and
        ' ring set, while the overlay and hole layers are the lazily kept instances.
        _geometry = New CADMeshesRenderer() With {.CADMeshes = InteractionObject.ActiveProject.CADMeshes}
        _reference = New PolylineProjectionRenderer(If(InteractionObject.ActiveRingSet IsNot Nothing, InteractionObject.ActiveRingSet.ReferenceLine, Nothing))

        _holeSelectionMode = New SceneItemCollection()
        ' Hole selection mode holds ten layers, including the interactive selection layer and the
        ' timing labels.
        _holeSelectionMode.AddRange({_geometry, _reference, GridLayer, ScaleLabelLayer, RingsLayer, CompassLayer, RingNamesLayer, BasicHolesLayer, HoleSelectionLayer, HoleTimingLabelsLayer})

        _measurementMode = New SceneItemCollection()
        ' Measurement mode uses the same base layers but leaves out selection and timing labels;
        ' the measuring tool added next makes nine items.
        _measurementMode.AddRange({_geometry, _reference, GridLayer, ScaleLabelLayer, RingsLayer, CompassLayer, RingNamesLayer, BasicHolesLayer})

        _measurementMode.Add(MeasureTool)
        Dim basicScreenElements As New ScreenPositionObjectCollection
        ' Reads the backing fields directly; they are already filled because the layer properties
        ' above and the InteractionObject setter accessed both screen-element properties.
        basicScreenElements.AddRange({_ringsetHolesScreenElement, _ringsetScreenElement})

        ScreenElements = basicScreenElements
        ' Rendering always restarts in hole selection mode; MeasurementMode is only built and
        ' exposed here.
        RenderingObjects = _holeSelectionMode

        UpdateElements()
    End Sub

    Public Sub OnActiveStopeChanged(sender As Object)
        RingsetHolesScreenElement.Ringset = If(InteractionObject.ActiveRingSet IsNot Nothing, InteractionObject.ActiveRingSet, Nothing)
        RingsetScreenElement.Ringset = If(InteractionObject.ActiveRingSet IsNot Nothing, InteractionObject.ActiveRingSet, Nothing)
        ' Same ring-set sync as the InteractionObject setter, followed by a rebuild and a zoom so
        ' the view frames the new ring set.
        BasicHolesLayer.Blasts = If(InteractionObject.ActiveRingSet?.Scenario IsNot Nothing, InteractionObject.ActiveRingSet.Scenario.Blasts, Nothing)

        Setup()
        ZoomFit()
    End Sub

    Public Sub HoleSelectionChangedHandler(sender As Object, e As EventArgs)
        OnSceneUpdated()
    End Sub

    Public Sub PrimingPointPropertyChangedHandler(sender As Object, e As PropertyChangedEventArgs)
        ' Only CenterOnRing changes on a priming point affect drawing; other property changes are
        ' ignored.
        If e.PropertyName = "CenterOnRing" Then
            OnSceneUpdated()
        End If
    End Sub

End Class
