Imports System.ComponentModel
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry

''' <summary>
''' The plan view and the long-section view of the active ring set: the section of its rings by a
''' level plane (plan) or by the upright plane along its reference line (long section), moved by the
''' slider's offset. Each ring is drawn as its marker line with the crossings of its holes; a click
''' on a marker makes that ring the active ring.
''' </summary>
Public Class StopeLayoutControl
    Inherits StopeSectionControl2

    ''' <summary>
    ''' LongSection is an alias with the same value as LongitudinalSection, so the two compare equal
    ''' wherever the view type is tested.
    ''' </summary>
    Public Enum ViewType
        PlanView
        LongitudinalSection
        LongSection = LongitudinalSection
    End Enum

    ''' <summary>
    ''' Fixed at construction; it picks the control name, the plane asked of the ring set, which
    ''' settings section is read and several renderer options.
    ''' </summary>
    Private ReadOnly _viewType As ViewType
    ''' <summary>
    ''' Set by CreateRenderer and read by the mouse and ring handlers, which do nothing while it is
    ''' Nothing.
    ''' </summary>
    Private _renderer As StopeRenderer2D

    Public Sub New(global_settings As GlobalSettings, parent_form As IParentForm, state_manager As StateManager, view_type As ViewType)
        MyBase.New()
        _viewType = view_type
        Name = If(view_type = ViewType.PlanView, "PlanView", "LongSectionView")
        ControlStateManager = state_manager
        ControlParentForm = parent_form
        ControlGlobalSettings = global_settings
        ' Without global settings the control subscribes to nothing and gets no ring set, so it
        ' stays empty until RingSet is assigned.
        If global_settings IsNot Nothing Then
            Dim io As ProjectInteractionObject = global_settings.InteractionObject
            AddHandler io.ActiveStopeChanged, AddressOf ActiveStopeChanged
            AddHandler io.ActiveRingChanged, AddressOf ActiveRingChanged
            AddHandler io.ActiveStope_DisplaySettingsPropertyChanged, AddressOf ActiveStopeDisplaySettingsChanged
            ' Takes the stope active at construction; later changes arrive through
            ' ActiveStopeChanged.
            RingSet = io.ActiveStope
        End If
    End Sub

    ''' <summary>The kind of section the control shows.</summary>
    Public ReadOnly Property View As ViewType
        Get
            Return _viewType
        End Get
    End Property

    ''' <summary>The renderer of the section shown (Nothing with no ring set).</summary>
    <Browsable(False)>
    Public ReadOnly Property Renderer As StopeRenderer2D
        Get
            Return _renderer
        End Get
    End Property

    Private Sub ActiveStopeChanged(sender As Object)
        RingSet = ControlGlobalSettings.InteractionObject.ActiveStope
    End Sub

    Private Sub ActiveRingChanged(sender As Object)
        If _renderer IsNot Nothing AndAlso _ringSet IsNot Nothing Then
            ' A new active ring only changes the highlight, so the renderer is updated in place
            ' and repainted rather than rebuilt.
            _renderer.SelectedRing = _ringSet.SelectedRing
            Invalidate()
        End If
    End Sub

    Private Sub ActiveStopeDisplaySettingsChanged(sender As Object, e As PropertyChangedEventArgs)
        ' A display setting can change grid, marker or overlay settings that CreateRenderer
        ' copies, so the view is flagged for update as well as repainted.
        _viewUpdateRequired = True
        Invalidate()
    End Sub

    Protected Overrides Function GetPlane(offset As Double) As CoordinatePlane3
        ' Without a ring set or a reference line there is no plane, and CreateRenderer then
        ' returns Nothing.
        If _ringSet Is Nothing OrElse _ringSet.ReferenceLine Is Nothing Then Return Nothing
        Return _ringSet.GetPlaneFromElevationOffset(offset, _viewType, 0)
    End Function

    ''' <summary>The display settings of the ring set for this kind of view, as the stope renderer takes them.</summary>
    Private Function RendererSettings() As StopeRendererDisplaySettings
        ' Starts from the renderer's own defaults, which are returned unchanged when the ring set
        ' or its settings section is missing.
        Dim result As New StopeRendererDisplaySettings()
        Dim settings As RingSetDisplaySettings = _ringSet?.DisplaySettings
        If settings Is Nothing Then Return result
        If _viewType = ViewType.PlanView Then
            Dim plan As PlanViewDisplaySettings = settings.PlanViewDisplaySettings
            If plan IsNot Nothing Then
                result.RingMarkerLineSettings = plan.RingMarkerLineSettings
                result.GridSettings = plan.GridDisplaySettings
                result.BurdenCircleOverlayDisplaySettings = plan.BurdenCircleOverlayDisplaySettings
            End If
        Else
            Dim section As LongSectionViewDisplaySettings = settings.LongSectionViewDisplaySettings
            If section IsNot Nothing Then
                result.RingMarkerLineSettings = section.RingMarkerLineSettings
                ' The long section passes a grid overlay type converted to the renderer's
                ' enumeration, while the plan view passes its full grid settings instead.
                result.GridOverlayToDisplay = CType(section.GridOverlayToDisplay, SettingsEnumerations.GridType)
                result.BurdenCircleOverlayDisplaySettings = section.BurdenCircleOverlayDisplaySettings
            End If
        End If
        Return result
    End Function

    Protected Overrides Function CreateRenderer(offset As Double) As SectionRenderer2D
        ' Cleared first so that, when no plane can be made, Renderer reports Nothing rather than
        ' the renderer of an earlier section.
        _renderer = Nothing
        Dim plane = GetPlane(offset)
        If plane Is Nothing Then Return Nothing

        Dim renderer As New StopeRenderer2D(plane, _ringSet.RingEntities)
        With renderer
            .RendererDisplaySettings = RendererSettings()
            .AdjacentRingSettings = New AdjacentRingsDisplaySettings()
            .ReferenceLine = _ringSet.ReferenceLine
            ' The ring set's own reference line is the only one used to find the centre.
            .ReferenceLinesUsedToCalculateCenter = {_ringSet.ReferenceLine}.ToList()
            .ShowReferenceLine = True
            .ShowHoleIntersections = True
            ' Collars and toes are drawn only in the plan view; both views show hole crossings,
            ' pivot points and the reference line.
            .ShowHoleCollars = _viewType = ViewType.PlanView
            .ShowHoleToes = _viewType = ViewType.PlanView
            .ShowPivotPoints = True
            .SlotOutlineType = If(_viewType = ViewType.PlanView, StopeRenderer2D.DrillOutlineType.Plan, StopeRenderer2D.DrillOutlineType.LongSection)
            ' Metric unless an active project says otherwise, so a control without settings or
            ' without a project draws in metric.
            .IsMetric = ControlGlobalSettings Is Nothing OrElse ControlGlobalSettings.ActiveProject Is Nothing OrElse ControlGlobalSettings.ActiveProject.Metric
            .SelectedRing = _ringSet.SelectedRing
            .OverlayGrid = If(_viewType = ViewType.PlanView, SectionRenderer2D.GridOverlyType.PlanGrid, SectionRenderer2D.GridOverlyType.ElevationGrid)
            ' Hole crossings, collars and toes in the theme's colours.
            If ControlGlobalSettings IsNot Nothing Then
                .SlicedHoleColor = ControlGlobalSettings.Theme.SlicedHoleColor
                .HoleCollarColor = ControlGlobalSettings.Theme.HoleCollarColor
                .HoleToeColor = ControlGlobalSettings.Theme.HoleToeColor
            End If
        End With
        _renderer = renderer
        Return renderer
    End Function

    ''' <summary>
    ''' Geometry changes take the same path as display changes: flag the view for update and
    ''' repaint.
    ''' </summary>
    Protected Overrides Sub RingSetGeometryHandler(sender As Object, e As EventArgs)
        _viewUpdateRequired = True
        Invalidate()
    End Sub

    Protected Overrides Sub OnMouseClick(e As MouseEventArgs)
        MyBase.OnMouseClick(e)
        ' Only a left click with a renderer and a ring set selects; when no ring is found near the
        ' pointer the selection stays as it was.
        If e.Button <> MouseButtons.Left OrElse _renderer Is Nothing OrElse _ringSet Is Nothing Then Return
        Dim ring As RingEntity = _renderer.GetRingNearest(e.X, e.Y)
        If ring Is Nothing Then Return
        ' The selection goes to the ring set, to the interaction object when there are global
        ' settings, and to the renderer, then the view is repainted.
        _ringSet.SelectedRing = ring
        If ControlGlobalSettings IsNot Nothing Then ControlGlobalSettings.InteractionObject.ActiveRingEntity = ring
        _renderer.SelectedRing = ring
        Invalidate()
    End Sub

    Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        ' Hover tracking stops while any button is held, and a repaint happens only when the ring
        ' under the pointer changes.
        If _renderer Is Nothing OrElse e.Button <> MouseButtons.None Then Return
        Dim ring As RingEntity = _renderer.GetRingNearest(e.X, e.Y)
        If ring IsNot _renderer.HotRing Then
            _renderer.HotRing = ring
            Invalidate()
        End If
    End Sub

    ''' <summary>
    ''' The rings of the other ring sets that reach the plane: those with a hole that crosses it.
    ''' </summary>
    Public Shared Function FindAdjacentRings(ring_set As RingSet, ring_sets As IEnumerable(Of RingSet), plane As Plane3) As List(Of RingEntity)
        ' Always returns a list, empty when there are no ring sets or no plane; the given ring set
        ' and any missing ring set are skipped.
        Dim result As New List(Of RingEntity)
        If ring_sets Is Nothing OrElse plane Is Nothing Then Return result
        For Each other As RingSet In ring_sets
            If other Is ring_set OrElse other?.RingEntities Is Nothing Then Continue For
            For Each re As RingEntity In other.RingEntities
                If re.Ring Is Nothing Then Continue For
                ' A ring is added once as soon as any of its ring or slot holes with a polyline
                ' crosses the plane; holes without a polyline are ignored.
                If re.Ring.GetRingAndSlotHoles().Any(Function(h) h.Polyline IsNot Nothing AndAlso Intersections.PolylineIntersectionPoints(plane, h.Polyline).Count > 0) Then
                    result.Add(re)
                End If
            Next
        Next
        Return result
    End Function

    ''' <summary>
    ''' The reference lines of the other ring sets that come within tolerance of the plane.
    ''' </summary>
    Public Shared Function FindAdjacentReferenceLinePaths(ring_set As RingSet, ring_sets As IEnumerable(Of RingSet), plane As Plane3, tolerance As Double) As List(Of AegisPath)
        Dim result As New List(Of AegisPath)
        If ring_sets Is Nothing OrElse plane Is Nothing Then Return result
        For Each other As RingSet In ring_sets
            If other Is ring_set OrElse other?.ReferenceLine Is Nothing Then Continue For
            ' A reference line is near when any vertex lies within tolerance on either side of the
            ' plane or the line crosses it; with tolerance 0.5 a vertex at signed distance -0.3 is
            ' enough.
            Dim points = other.ReferenceLine.points
            Dim near As Boolean = points.Any(Function(p) System.Math.Abs(plane.signedDistanceTo(p)) <= tolerance) OrElse
                Intersections.PolylineIntersectionPoints(plane, other.ReferenceLine).Count > 0
            If near Then result.Add(other.ReferenceLine)
        Next
        Return result
    End Function

End Class
