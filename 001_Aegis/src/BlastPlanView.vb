' Renders a plan view of a blast ringset by assembling lazily built layers and screen-position
' elements into scene item collections for the SceneRenderer base. The interaction object supplies
' the active project, ringset, ring, blasts and selected holes, and the display settings object
' supplies per-layer settings. Assigning either one rewires its event handlers and, where needed,
' calls Setup to rebuild. Setup discards the cached layers so their getters recreate them from the
' current state, then fills a hole-selection set and a measurement set from the same layer
' instances and renders the first. Change notifications from settings, the selection layer and the
' interaction object end in OnSceneUpdated unless the interaction object suspends events.
Imports Aegis.Rendering
Imports UUBase.Common.DataStructures
Imports UUBase.Extensions
Imports UU.Entities.Vertical

Public Class BlastPlanView
    Inherits SceneRenderer

    ''' <summary>
    ''' Scene items for hole picking: every layer, including the selection, label and tooltip
    ''' layers. Rebuilt by each Setup.
    ''' </summary>
    Private _holeSelectionMode As SceneItemCollection
    Public ReadOnly Property HoleSelectionMode As SceneItemCollection
        Get
            Return _holeSelectionMode
        End Get
    End Property

    ''' <summary>
    ''' Holds the same layer instances as the hole-selection set, without selection, labels and
    ''' tooltip, plus the measuring tool.
    ''' </summary>
    Private _measurementMode As SceneItemCollection
    Public ReadOnly Property MeasurementMode As SceneItemCollection
        Get
            Return _measurementMode
        End Get
    End Property

    Private _measuringTool As InteractiveMeasuringTool

    ''' <summary>
    ''' Created on first use and not reset by ClearLayers, so one tool instance persists across
    ''' every Setup.
    ''' </summary>
    Public ReadOnly Property MeasureTool As InteractiveMeasuringTool
        Get
            If _measuringTool Is Nothing Then
                _measuringTool = New InteractiveMeasuringTool
            End If

            Return _measuringTool
        End Get
    End Property


    Private _blastLayer As RingsetHolesColoredByMultiBlast
    ''' <summary>
    ''' Like the other lazy layers, it is built on first access after ClearLayers from whatever
    ''' DisplaySettings and InteractionObject hold then, so InteractionObject must be set before it
    ''' is read.
    ''' </summary>
    Public ReadOnly Property BasicHolesLayer As RingsetHolesColoredByMultiBlast
        Get
            If _blastLayer Is Nothing Then
                _blastLayer = New RingsetHolesColoredByMultiBlast With {
                    .Settings = DisplaySettings.MultiBlastHoleDrawingSettings,
                    .RingsetHolesScreenElement = RingsetHolesScreenElement,
                    .Blasts = InteractionObject.Blasts
                }
            End If
            Return _blastLayer
        End Get
    End Property

    Private _labelsLayer As RingsetHoleAndBlastLabels
    Public ReadOnly Property HoleLabelsLayer As RingsetHoleAndBlastLabels
        Get
            If _labelsLayer Is Nothing Then
                _labelsLayer = New RingsetHoleAndBlastLabels With {
                        .RingsetHolesScreenElement = RingsetHolesScreenElement,
                        .DisplayStyle = DisplaySettings.HolesLabelsStyle,
                        .ActiveScenario = InteractionObject.ActiveScenario
                }
            End If

            Return _labelsLayer
        End Get
    End Property

    Private _holeSelectionLayer As RingSetHolesToggleClickSelectionLayer
    Public ReadOnly Property HoleSelectionLayer As RingSetHolesToggleClickSelectionLayer
        Get
            ' Handlers are attached only when a new layer instance is created here, once per
            ' instance.
            If _holeSelectionLayer Is Nothing Then
                _holeSelectionLayer = New RingSetHolesToggleClickSelectionLayer With {
                    .RingsetHolesScreenElement = RingsetHolesScreenElement,
                    .RingsetRingsScreenElement = RingsetScreenElement
                }

                ' A pending reset and an ordinary change of the selected holes both go to the same
                ' redraw handler.
                AddHandler _holeSelectionLayer.SelectedHoles.NotifyCollectionAboutToBeReset, AddressOf HoleSelectionChangedHandler

                AddHandler _holeSelectionLayer.SelectedHoles.CollectionChanged, AddressOf HoleSelectionChangedHandler

                AddHandler _holeSelectionLayer.RingClicked, AddressOf RingClickedHandler

                AddHandler _holeSelectionLayer.PropertyChanged, AddressOf OnHoleSelectionLayerPropertyChanged

                ' Publishes this layer's collection as the interaction object's SelectedHoles, so
                ' after each Setup the form works with the newly created layer's selection.
                InteractionObject.SelectedHoles = _holeSelectionLayer.SelectedHoles
            End If

            Return _holeSelectionLayer
        End Get
    End Property

    Private _gridLayer As WorldGridOverlay
    Public ReadOnly Property GridLayer As WorldGridOverlay
        Get
            If _gridLayer Is Nothing Then
                ' The grid starts hidden each time the layer is recreated.
                _gridLayer = New WorldGridOverlay() With {
                    .Show = False,
                    .GridDisplaySettings = DisplaySettings.GridDisplaySettings
                }
            End If
            Return _gridLayer
        End Get
    End Property

    Private _scaleLayer As ScaleRatioOverlay
    Public ReadOnly Property ScaleLabelLayer As ScaleRatioOverlay
        Get
            If _scaleLayer Is Nothing Then
                _scaleLayer = New ScaleRatioOverlay
                _scaleLayer.Settings = DisplaySettings.ScaleSettings
            End If
            Return _scaleLayer
        End Get
    End Property

    Private _compassOverlay As CompassOverlay
    Public ReadOnly Property CompassLayer As CompassOverlay
        Get
            If _compassOverlay Is Nothing Then
                _compassOverlay = New CompassOverlay
                _compassOverlay.Settings = DisplaySettings.CompassSettings
            End If
            Return _compassOverlay
        End Get
    End Property

    Private _ringsLayer As RingMarkers
    Public ReadOnly Property RingsLayer As RingMarkers
        Get
            If _ringsLayer Is Nothing Then
                _ringsLayer = New RingMarkers() With {
                    .RingsetScreenElement = RingsetScreenElement
                }
                _ringsLayer.DisplaySettings = DisplaySettings.RingMarkerDisplaySettings

                ' The active ring is read from the interaction object at creation time.
                _ringsLayer.ActiveRing = InteractionObject.ActiveRing
            End If

            Return _ringsLayer
        End Get
    End Property

    Private _ringLabels As RingNamesLayer
    Public ReadOnly Property RingNamesLayer As RingNamesLayer
        Get
            If _ringLabels Is Nothing Then
                _ringLabels = New RingNamesLayer() With {
                    .RingsetScreenElement = RingsetScreenElement,
                    .Settings = DisplaySettings.RingLabelSettings
                }
            End If
            Return _ringLabels
        End Get
    End Property

    Private _tooltipLayer As RingHoleTooltipOverlay
    Public ReadOnly Property TooltipLayer As RingHoleTooltipOverlay
        Get
            If _tooltipLayer Is Nothing Then
                ' Parent is captured when the overlay is created, so it must be assigned before
                ' the first Setup that builds this layer.
                _tooltipLayer = New RingHoleTooltipOverlay(Parent)
            End If

            Return _tooltipLayer
        End Get
    End Property

    Public Property Parent As Control

    Private _displaySettings As BlastManagementPlanViewSettings
    Public Property DisplaySettings As BlastManagementPlanViewSettings
        Get
            ' The first lazy creation goes through the setter; because no settings existed before,
            ' hadSettings is False there and Setup is not called.
            If _displaySettings Is Nothing Then
                Me.DisplaySettings = New BlastManagementPlanViewSettings
            End If
            Return _displaySettings
        End Get
        Set(ByVal value As BlastManagementPlanViewSettings)
            If value Is _displaySettings Then
                Return
            End If

            ' Detaching from the old settings stops them from triggering redraws of this view.
            If _displaySettings IsNot Nothing Then
                _displaySettings.RemoveNestedPropertyChangedHandlers(AddressOf OnDisplaySettingsPropertiesChanged)
            End If

            If _displaySettings IsNot Nothing Then
                RemoveHandler _displaySettings.DisplaySettingsUpdateStarted, AddressOf OnDisplaySettingsUpdateStarted
            End If

            If _displaySettings IsNot Nothing Then
                RemoveHandler _displaySettings.DisplaySettingsUpdateEnded, AddressOf OnDisplaySettingsUpdateEnded
            End If

            Dim hadSettings As Boolean = _displaySettings IsNot Nothing
            _displaySettings = value

            If _displaySettings IsNot Nothing Then
                _displaySettings.AddNestedPropertyChangedHandlers(AddressOf OnDisplaySettingsPropertiesChanged)
            End If

            If _displaySettings IsNot Nothing Then
                AddHandler _displaySettings.DisplaySettingsUpdateStarted, AddressOf OnDisplaySettingsUpdateStarted
            End If

            If _displaySettings IsNot Nothing Then
                AddHandler _displaySettings.DisplaySettingsUpdateEnded, AddressOf OnDisplaySettingsUpdateEnded
            End If

            ' Screen elements that already exist get the new position settings here; ones not yet
            ' created read them in their own getters.
            If _displaySettings IsNot Nothing AndAlso _ringsetHolesScreenElement IsNot Nothing Then
                _ringsetHolesScreenElement.Settings = _displaySettings.HolePositionSettings
            End If

            If _displaySettings IsNot Nothing AndAlso _ringsetScreenElement IsNot Nothing Then
                _ringsetScreenElement.Settings = _displaySettings.RingMarkerPositionSettings
            End If

            ' Rebuild only when replacing existing settings, because layers built earlier still
            ' hold sub-settings objects taken from the old instance.
            If hadSettings Then
                Setup()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Any nested settings change redraws the scene unless the interaction object has events
    ''' suspended.
    ''' </summary>
    Private Sub OnDisplaySettingsPropertiesChanged(sender As Object, e As EventArgs)
        If InteractionObject IsNot Nothing AndAlso Not InteractionObject.SuspendRaisingEvents Then
            OnSceneUpdated()
        End If
    End Sub

    ''' <summary>
    ''' During a batch update the nested handlers are detached, so a run of property changes does
    ''' not redraw once per change.
    ''' </summary>
    Private Sub OnDisplaySettingsUpdateStarted(sender As Object, e As EventArgs)
        If _displaySettings IsNot Nothing Then
            _displaySettings.RemoveNestedPropertyChangedHandlers(AddressOf OnDisplaySettingsPropertiesChanged)
        End If
    End Sub

    ''' <summary>
    ''' At the end of the batch the handlers are reattached and a single redraw covers all changes
    ''' made meanwhile.
    ''' </summary>
    Private Sub OnDisplaySettingsUpdateEnded(sender As Object, e As EventArgs)
        If _displaySettings IsNot Nothing Then
            _displaySettings.AddNestedPropertyChangedHandlers(AddressOf OnDisplaySettingsPropertiesChanged)
        End If

        If InteractionObject IsNot Nothing AndAlso Not InteractionObject.SuspendRaisingEvents Then
            OnSceneUpdated()
        End If
    End Sub

    Private _ringsetHolesScreenElement As BlastColorHolesScreenElement
    Public Property RingsetHolesScreenElement As BlastColorHolesScreenElement
        Get
            ' Created through the setter so the new element receives hole position settings and
            ' blasts.
            If _ringsetHolesScreenElement Is Nothing Then
                Me.RingsetHolesScreenElement = New BlastColorHolesScreenElement
            End If
            Return _ringsetHolesScreenElement
        End Get
        Set(ByVal value As BlastColorHolesScreenElement)
            If (value Is _ringsetHolesScreenElement) Then
                Return
            End If

            _ringsetHolesScreenElement = value

            If _ringsetHolesScreenElement Is Nothing Then
                Return
            End If

            ' Requires InteractionObject to be set, since its Blasts are read here.
            _ringsetHolesScreenElement.Settings = DisplaySettings.HolePositionSettings
            _ringsetHolesScreenElement.Blasts = InteractionObject.Blasts
        End Set
    End Property

    Private _ringsetScreenElement As RingMarkerScreenElement
    Public Property RingsetScreenElement As RingMarkerScreenElement
        Get
            ' Created with ring marker position settings and linked to the holes element; the
            ' setter below only stores a value and applies neither.
            If _ringsetScreenElement Is Nothing Then
                _ringsetScreenElement = New RingMarkerScreenElement
                _ringsetScreenElement.Settings = DisplaySettings.RingMarkerPositionSettings

                _ringsetScreenElement.RingsetHolesScreenElement = RingsetHolesScreenElement
            End If

            Return _ringsetScreenElement
        End Get
        Set(ByVal value As RingMarkerScreenElement)
            If value IsNot _ringsetScreenElement Then
                _ringsetScreenElement = value
            End If
        End Set
    End Property

    Private _interactionObject As BlastManagementFormInteractionObject
    Public Property InteractionObject As BlastManagementFormInteractionObject
        Set(value As BlastManagementFormInteractionObject)
            ' Assigning the same instance again leaves handlers and the scene unchanged.
            If value Is _interactionObject Then Exit Property


            ' Old handlers are removed before the swap so the previous interaction object no
            ' longer drives this view.
            If _interactionObject IsNot Nothing Then
                RemoveHandler _interactionObject.ActiveRingsetChanged, AddressOf OnActiveRingSetChanged
            End If

            If _interactionObject IsNot Nothing Then
                RemoveHandler _interactionObject.ActiveRingChanged, AddressOf OnActiveRingChanged
            End If

            If _interactionObject IsNot Nothing Then
                RemoveHandler _interactionObject.ActionPerformed, AddressOf InteractionObject_ActionPerformed
            End If

            If _interactionObject IsNot Nothing Then
                RemoveHandler _interactionObject.RefreshRequested, AddressOf InteractionObject_RefreshRequested
            End If

            _interactionObject = value

            If _interactionObject IsNot Nothing Then
                AddHandler _interactionObject.ActiveRingsetChanged, AddressOf OnActiveRingSetChanged
            End If

            If _interactionObject IsNot Nothing Then
                AddHandler _interactionObject.ActiveRingChanged, AddressOf OnActiveRingChanged
            End If

            If _interactionObject IsNot Nothing Then
                AddHandler _interactionObject.ActionPerformed, AddressOf InteractionObject_ActionPerformed
            End If

            If _interactionObject IsNot Nothing Then
                AddHandler _interactionObject.RefreshRequested, AddressOf InteractionObject_RefreshRequested
            End If

            ' A null interaction object or one without an active ringset clears the ringset on
            ' both screen elements.
            RingsetHolesScreenElement.Ringset = If(_interactionObject IsNot Nothing AndAlso _interactionObject.ActiveRingset IsNot Nothing, _interactionObject.ActiveRingset, Nothing)
            If _interactionObject IsNot Nothing Then
                RingsetHolesScreenElement.Blasts = _interactionObject.Blasts
            End If

            RingsetScreenElement.Ringset = If(_interactionObject IsNot Nothing AndAlso _interactionObject.ActiveRingset IsNot Nothing, _interactionObject.ActiveRingset, Nothing)
            RingsLayer.ActiveRing = If(_interactionObject IsNot Nothing AndAlso _interactionObject.ActiveRing IsNot Nothing, _interactionObject.ActiveRing, Nothing)

            ' Setup rebuilds the layers for the new data, then ZoomFit frames the result.
            Setup()

            ZoomFit()
        End Set
        Get
            Return _interactionObject
        End Get
    End Property

    Private _bottomMargin As Integer
    Public Property BottomMargin As Integer
        Set(ByVal value As Integer)
            If _bottomMargin <> value Then
                _bottomMargin = value
                ' The viewport keeps 20 on each side and adds the bottom margin on top; for
                ' example, a BottomMargin of 30 gives a bottom of 50.
                Viewport.Margin = New Printing.Margins(20, 20, 20, 20 + _bottomMargin)
            End If
        End Set
        Get
            Return _bottomMargin
        End Get
    End Property


    ''' <summary>
    ''' Rebuilt by every Setup, except the hull element, which is created once and reused.
    ''' </summary>
    Private _ringsHolesLayer As PolylineProjectionRenderer
    Private _cadMeshHullScreenElement As MeshHullScreenElement
    Private _cadMeshesRenderer As CADMeshesRenderer

    Public Sub Setup()
        ' Without an interaction object nothing is built and the previous layers stay in place.
        If _interactionObject Is Nothing Then
            Return
        End If

        ' Clearing the cached fields makes each layer getter below create a fresh instance using
        ' current settings and interaction state.
        ClearLayers()

        ' The hull element keeps the ShowHull value from its first creation; later Setups pass the
        ' current ShowHull only to the new renderer.
        If _cadMeshHullScreenElement Is Nothing Then
            _cadMeshHullScreenElement = New MeshHullScreenElement(DisplaySettings.ShowHull)
        End If
        _cadMeshesRenderer = New CADMeshesRenderer With {
                .MeshHullScreenElement = _cadMeshHullScreenElement,
                .CADMeshes = _interactionObject.ActiveProject?.CADMeshes,
                .ShowHull = DisplaySettings.ShowHull
        }

        ' Projects the active ringset's reference line, or Nothing when no ringset is active.
        _ringsHolesLayer = New PolylineProjectionRenderer(If(_interactionObject.ActiveRingset IsNot Nothing, _interactionObject.ActiveRingset.ReferenceLine, Nothing))

        _holeSelectionMode = New SceneItemCollection()
        ' Reading BasicHolesLayer and RingsLayer here forces creation of the holes and ring marker
        ' screen elements, so their fields are populated when read below.
        _holeSelectionMode.AddRange(New SceneItem() {_cadMeshesRenderer, _ringsHolesLayer, GridLayer, ScaleLabelLayer, RingsLayer, CompassLayer, RingNamesLayer, BasicHolesLayer, HoleSelectionLayer, HoleLabelsLayer, TooltipLayer})

        _measurementMode = New SceneItemCollection()
        _measurementMode.AddRange(New SceneItem() {_cadMeshesRenderer, _ringsHolesLayer, GridLayer, ScaleLabelLayer, RingsLayer, CompassLayer, RingNamesLayer, BasicHolesLayer})
        ' The measuring tool is added to the measurement set only, after the shared layers.
        _measurementMode.Add(MeasureTool)

        Dim screenPositionObjects As New ScreenPositionObjectCollection()
        screenPositionObjects.AddRange(New ScreenPositionObject() {_ringsetHolesScreenElement, _ringsetScreenElement, _cadMeshHullScreenElement})
        ' Screen-position elements here are the holes, ring markers and mesh hull, shared by both
        ' modes.
        ScreenElements = screenPositionObjects

        ' Hole selection is the active mode after every Setup.
        RenderingObjects = _holeSelectionMode
        UpdateElements()
    End Sub

    ''' <summary>
    ''' Only layer caches are reset; the measuring tool, screen elements and hull element survive.
    ''' </summary>
    Private Sub ClearLayers()
        _gridLayer = Nothing
        _scaleLayer = Nothing
        _ringsLayer = Nothing
        _compassOverlay = Nothing
        _ringLabels = Nothing
        _tooltipLayer = Nothing
        _blastLayer = Nothing
        _holeSelectionLayer = Nothing
        _labelsLayer = Nothing
    End Sub

    ''' <summary>
    ''' Both screen elements get the new ringset before Setup rebuilds layers around it and ZoomFit
    ''' reframes the view.
    ''' </summary>
    Public Sub OnActiveRingSetChanged(sender As Object)
        RingsetHolesScreenElement.Ringset = If(_interactionObject.ActiveRingset IsNot Nothing, _interactionObject.ActiveRingset, Nothing)

        RingsetScreenElement.Ringset = If(_interactionObject.ActiveRingset IsNot Nothing, _interactionObject.ActiveRingset, Nothing)

        Setup()
        ZoomFit()
    End Sub

    Public Sub OnActiveRingChanged(sender As Object)
        ' The following Setup recreates the rings layer, which again reads ActiveRing from the
        ' interaction object.
        RingsLayer.ActiveRing = If(_interactionObject.ActiveRing IsNot Nothing, _interactionObject.ActiveRing, Nothing)

        Setup()
    End Sub

    Public Sub HoleSelectionChangedHandler(ByVal sender As Object, ByVal e As EventArgs)
        ' Skipped while events are suspended, so bulk selection changes do not redraw repeatedly.
        If InteractionObject Is Nothing OrElse InteractionObject.SuspendRaisingEvents Then Return
        OnSceneUpdated()
    End Sub

    Public Sub RingClickedHandler(ByVal sender As Object, ByVal e As RingSetHolesToggleClickSelectionLayer.RingClickedEventArgs)
        ' Clicking a ring makes it the active ring on the interaction object; clicks that hit no
        ' ring are ignored.
        If InteractionObject Is Nothing OrElse e.RingEntity Is Nothing Then Return
        InteractionObject.ActiveRing = e.RingEntity
    End Sub

    Private Sub OnHoleSelectionLayerPropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs)
        ' Only HotHole changes are forwarded, so the tooltip follows the hole under the pointer.
        If e.PropertyName = NameOf(HoleSelectionLayer.HotHole) Then
            TooltipLayer.HotHole = HoleSelectionLayer.HotHole
        End If
    End Sub

    Private Sub InteractionObject_ActionPerformed(sender As Object)
        ' Any action on the interaction object triggers a redraw unless events are suspended.
        If InteractionObject Is Nothing OrElse InteractionObject.SuspendRaisingEvents Then Return

        OnSceneUpdated()
    End Sub

    Private Sub InteractionObject_RefreshRequested(sender As Object)
        ' An explicit refresh request redraws under the same suspension rule.
        If InteractionObject Is Nothing OrElse InteractionObject.SuspendRaisingEvents Then Return

        OnSceneUpdated()
    End Sub

End Class
