Imports Aegis.Rendering
Imports UUBase.Common.Core

''' <summary>
''' The ring view of the blast management window: the active ring's holes and charges (coloured
''' as the ring view settings say), the holes' names, the grid and the scale, with the charges
''' selectable one by one (their selection is the interaction object's charge selection), or the
''' ruler instead of the selection.
''' </summary>
Public Class BlastRingView
    Inherits SceneRenderer

    Private _chargeSelectionMode As SceneItemCollection
    Private _measurementMode As SceneItemCollection
    ''' <summary>
    ''' Created lazily on first use and not replaced by Setup, so every rebuild of the modes reuses
    ''' this one measuring tool and whatever it holds.
    ''' </summary>
    Private _measuringTool As InteractiveMeasuringTool
    Private _holeLines As ScreenElementHoleLines
    Private _chargeLines As ScreenElementChargeLines
    Private _chargeLayer As RingChargeUserInteractionLayer
    Private _displaySettings As BlastManagementRingViewSettings
    Private _interactionObject As BlastManagementFormInteractionObject

    Public ReadOnly Property ChargeSelectionMode As SceneItemCollection
        Get
            Return _chargeSelectionMode
        End Get
    End Property

    Public ReadOnly Property MeasurementMode As SceneItemCollection
        Get
            Return _measurementMode
        End Get
    End Property

    Public ReadOnly Property MeasureTool As InteractiveMeasuringTool
        Get
            If _measuringTool Is Nothing Then _measuringTool = New InteractiveMeasuringTool With {.Show = True}
            Return _measuringTool
        End Get
    End Property

    Public Property DisplaySettings As BlastManagementRingViewSettings
        Get
            ' Settings created here are not hooked to OnDisplaySettingsChanged; only settings
            ' assigned through the setter redraw the view when one of their properties changes.
            If _displaySettings Is Nothing Then _displaySettings = New BlastManagementRingViewSettings
            Return _displaySettings
        End Get
        Set(value As BlastManagementRingViewSettings)
            If value Is _displaySettings Then Return
            ' Unhooking the old settings first means a replaced settings object no longer triggers
            ' redraws of this view.
            If _displaySettings IsNot Nothing Then RemoveHandler _displaySettings.PropertyChanged, AddressOf OnDisplaySettingsChanged
            _displaySettings = value
            If _displaySettings IsNot Nothing Then AddHandler _displaySettings.PropertyChanged, AddressOf OnDisplaySettingsChanged
            ' Rebuilds every layer so that grid, scale, charge and hole-name layers take their
            ' settings from the new object.
            Setup()
        End Set
    End Property

    ''' <summary>The interaction object; the view follows its active ring and redraws after each action.</summary>
    Public Property InteractionObject As BlastManagementFormInteractionObject
        Get
            Return _interactionObject
        End Get
        Set(value As BlastManagementFormInteractionObject)
            If value Is _interactionObject Then Return
            ' Unhooking the old interaction object before switching stops its ring changes and
            ' actions from reaching this view.
            If _interactionObject IsNot Nothing Then
                RemoveHandler _interactionObject.ActiveRingChanged, AddressOf OnActiveRingChanged
                RemoveHandler _interactionObject.ActionPerformed, AddressOf OnRefresh
                RemoveHandler _interactionObject.RefreshRequested, AddressOf OnRefresh
            End If
            _interactionObject = value
            If _interactionObject IsNot Nothing Then
                AddHandler _interactionObject.ActiveRingChanged, AddressOf OnActiveRingChanged
                AddHandler _interactionObject.ActionPerformed, AddressOf OnRefresh
                AddHandler _interactionObject.RefreshRequested, AddressOf OnRefresh
            End If
            Setup()
        End Set
    End Property

    ''' <summary>Builds the layers of the active ring; the view starts in charge selection.</summary>
    Public Sub Setup()
        ' The ring may be Nothing, when there is no interaction object or no active ring; the
        ' layers are still built around it.
        Dim ring = _interactionObject?.ActiveRing
        _holeLines = New ScreenElementHoleLines With {.ActiveRing = ring}
        _chargeLines = New ScreenElementChargeLines With {.ActiveRing = ring}
        _chargeLayer = New RingChargeUserInteractionLayer With {.RingChargesScreenElement = _chargeLines}
        ' Hands the new layer's selected charges to the interaction object, so its SelectedCharges
        ' includes the charges clicked here. Each Setup makes a new layer, so charges picked one
        ' by one are dropped whenever the ring changes. Unless events are suspended, setting
        ' ChargeSelection raises RefreshRequested, which reaches OnRefresh.
        If _interactionObject IsNot Nothing Then _interactionObject.ChargeSelection = _chargeLayer.SelectedCharges

        ' The grid starts hidden and is the same object in both modes, so showing it in one mode
        ' shows it in the other.
        Dim grid As New WorldGridOverlay With {.Show = False, .GridDisplaySettings = DisplaySettings.GridDisplaySettings}
        Dim scale As New ScaleRatioOverlay With {.Settings = DisplaySettings.ScaleSettings}
        Dim holes As New DrawHolePolylinesInRing With {.HolePolylinesScreenElement = _holeLines}
        Dim charges As New DrawChargePolylinesInRing With {.ChargePolylinesScreenElement = _chargeLines, .Settings = DisplaySettings.ChargeDisplaySettings}
        Dim names As New RingHoleNamesLayer With {.Settings = DisplaySettings.HoleTextSettings, .HolePolylinesScreenElement = _holeLines}
        ' Only these four are switched on; the grid, scale and measuring tool keep their own Show
        ' state.
        For Each item As SceneItem In {holes, charges, names, _chargeLayer}
            item.Show = True
        Next

        ' The two modes share the same grid, scale, hole, charge and name items and differ only in
        ' their last item: the charge selection layer or the measuring tool.
        _chargeSelectionMode = New SceneItemCollection()
        _chargeSelectionMode.AddRange(New SceneItem() {grid, scale, holes, charges, names, _chargeLayer})
        _measurementMode = New SceneItemCollection()
        _measurementMode.AddRange(New SceneItem() {grid, scale, holes, charges, names, MeasureTool})

        Dim elements As New ScreenPositionObjectCollection()
        elements.AddRange(New ScreenPositionObject() {_holeLines, _chargeLines})
        ScreenElements = elements
        ' After every Setup the view is in charge selection mode, even when measurement mode was
        ' showing before.
        RenderingObjects = _chargeSelectionMode
    End Sub

    Private Sub OnActiveRingChanged(sender As Object)
        ' Setup must run first so that UpdateElements and ZoomFit work on the layers of the new
        ' ring.
        Setup()
        UpdateElements()
        ZoomFit()
    End Sub

    Private Sub OnRefresh(sender As Object)
        ' Redraws are skipped without an interaction object, so display-setting changes do not
        ' redraw the view then either.
        If _interactionObject Is Nothing OrElse _interactionObject.SuspendRaisingEvents Then Return
        OnSceneUpdated()
    End Sub

    Private Sub OnDisplaySettingsChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs)
        OnRefresh(sender)
    End Sub

End Class
