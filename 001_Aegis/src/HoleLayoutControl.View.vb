Imports System.ComponentModel
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry
Imports UUBase.RingGeneration

''' <summary>
''' The ring view's start and the members its pieces call: it follows the active ring set and
''' ring, passes the selection and the display settings to its renderer, and turns the drags of
''' the view, a hole's end and a hole's pivot into edits of the ring.
''' </summary>
Partial Public Class HoleLayoutControl
    Inherits StopeSectionControl2

    ''' <summary>
    ''' The ring view of the program: it shows the selected ring of the active ring set and the
    ''' tools to edit it.
    ''' </summary>
    Public Sub New(global_settings As GlobalSettings, parent_form As IParentForm, state_manager As StateManager)
        MyBase.New()
        Name = "RingView"
        ' A right click on the ring opens its menu.
        EnableContextMenus = True
        _selectionMode = SelectionType.None
        _allowEdit = True
        _showCharges = True
        _showReferenceLine = True
        _holeScale = 1.0F
        _surveyedHoleScale = 1.0F
        _holeColor = Color.Black
        _surveyedHoleColor = Color.DarkBlue
        _pivotPointColor = Color.Blue
        _holeCollarPivotLineColor = Color.Gray
        _holeCollarPivotLineStyle = Drawing2D.DashStyle.Dash
        _slotHoleOutOfPlaneStyle = Drawing2D.DashStyle.Dot
        _pivotingRegionColor = Color.Gray
        offsetHoleColor = Color.DarkOrange
        offsetLineTextColor = Color.DarkOrange

        CreateHoleLayoutControlButtons()
        ShowSelectionButtons = True
        SelectionMode = SelectionType.Holes

        ControlStateManager = state_manager
        ControlParentForm = parent_form
        ControlGlobalSettings = global_settings
        If global_settings IsNot Nothing Then
            Dim io As ProjectInteractionObject = global_settings.InteractionObject
            AddHandler io.ActiveStopeChanged, AddressOf ActiveStopeChanged
            AddHandler io.ActiveRingChanged, AddressOf ActiveRingChanged
            AddHandler io.ActiveStope_DisplaySettingsPropertyChanged, AddressOf ActiveStopeDisplaySettingsChanged
            RingSet = io.ActiveStope
        End If
    End Sub

    Private Sub ActiveStopeChanged(sender As Object)
        RingSet = ControlGlobalSettings.InteractionObject.ActiveStope
    End Sub

    ''' <summary>Another ring of the ring set was made active: its section is shown.</summary>
    Private Sub ActiveRingChanged(sender As Object)
        Dim ring As RingEntity = ControlGlobalSettings.InteractionObject.ActiveRingEntity
        If ring Is Nothing OrElse _ringSet Is Nothing OrElse Not _ringSet.RingEntities.Contains(ring) Then Return
        If ring Is _ringEntity Then Return
        _selectedHole = Nothing : _selectedCharge = Nothing : _selectedPrimer = Nothing : _selectedSlotDeck = Nothing : _slotSelected = False
        SelectedRing = ring
        ResetOffsetsAndCreateView()
    End Sub

    Private Sub ActiveStopeDisplaySettingsChanged(sender As Object, e As PropertyChangedEventArgs)
        _viewUpdateRequired = True
        Invalidate()
    End Sub

    ''' <summary>The renderer of the ring shown (Nothing with no ring).</summary>
    <Browsable(False)>
    Public ReadOnly Property Renderer As RingRenderer2D
        Get
            Return _renderer
        End Get
    End Property

    ''' <summary>Passes the selection to the renderer and the ring, and rebuilds the handles.</summary>
    Private Sub RefreshSelection()
        If _renderer IsNot Nothing Then
            _renderer.SelectedHole = _selectedHole
            _renderer.SelectedCharge = _selectedCharge
            _renderer.SelectedDeck = _selectedSlotDeck
            _renderer.SelectedPrimer = _selectedPrimer
            _renderer.SlotSelected = _slotSelected
            _renderer.SelectedPolygon = If(_drillingRangeSelected AndAlso _ringEntity?.PivotingRegion IsNot Nothing,
                New PathF(Enumerable.Reverse(_renderer.To2d(_ringEntity.PivotingRegion.PlacementBoundary().points))), Nothing)
        End If
        If _ringEntity IsNot Nothing Then
            _ringEntity.SelectedHole = _selectedHole
            _ringEntity.SelectedCharge = _selectedCharge
            _ringEntity.SelectedSlotDeck = _selectedSlotDeck
            _ringEntity.SelectedPrimer = _selectedPrimer
            _ringEntity.SlotSelected = _slotSelected
        End If
        setupGlyphs()
        Invalidate()
    End Sub

    ''' <summary>The ring-view settings of the active ring set changed: they are drawn.</summary>
    Private Sub DisplaySettingsUpdatedHandler(sender As Object)
        ApplyOverlaySettings()
        setupGlyphs()
        Invalidate()
    End Sub

    ''' <summary>The overlays (grid, circles, remote drilling, priming points) follow the ring-view settings.</summary>
    Private Sub ApplyOverlaySettings()
        If _renderer Is Nothing Then Return
        If _displaySettingsCoordinator IsNot Nothing Then _renderer.RendererDisplaySettings = _displaySettingsCoordinator.RendererDisplaySettings
    End Sub

    ''' <summary>Charges and primers are drawn or hidden together.</summary>
    Private Sub ApplyChargeSettings()
        If _renderer Is Nothing Then Return
        _renderer.ShowCharges = _showCharges
        _renderer.ShowPrimers = _showCharges
    End Sub

    ''' <summary>The end of a hole's drag: its handles are rebuilt and the annotation cleared.</summary>
    Private Sub OnHoleEndDragFinished()
        showMouseAnnotation(String.Empty)
        setupGlyphs()
        Invalidate()
    End Sub

    Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        Dim dragged As Boolean = CurrentAction <> ActionType.None AndAlso _mouseDown
        CurrentAction = ActionType.None
        _dragStepPending = False
        _originalViewport = Nothing
        If dragged Then
            showMouseAnnotation(String.Empty)
            setupGlyphs()
            Invalidate()
        End If
    End Sub

    ''' <summary>Moves the view with the mouse (middle button): the point pressed stays under the cursor.</summary>
    Private Function DragView(location As Point) As Boolean
        If _originalViewport Is Nothing OrElse _viewport Is Nothing OrElse _renderer Is Nothing Then Return False
        Dim now As PointF = _originalViewport.ScreenTo2DModel(location)
        _viewport.Center = New PointF(_originalViewport.Center.X - (now.X - _start.X), _originalViewport.Center.Y - (now.Y - _start.Y))
        _renderer.Viewport = _viewport
        Invalidate()
        Return True
    End Function

    ''' <summary>
    ''' The hole redrilled from its pivot towards the cursor (dragging its toe). With Control held
    ''' the hole keeps its length.
    ''' </summary>
    Private Function DragHoleEnd(location As Point) As Hole
        If _ringEntity Is Nothing OrElse _selectedHole Is Nothing OrElse _startWorld Is Nothing Then Return Nothing
        Dim plane As Plane3 = _ringEntity.Ring.plane
        Dim cursor As Point3 = plane.project(_renderer.Model2DToWorld(_renderer.screenTo2DModel(location.X, location.Y)))
        Dim direction As Vector3 = cursor - _startWorld
        If direction.magnitude() = 0 Then Return Nothing
        Dim hole As Hole = DrillThrough(_startWorld, direction.norm(), plane)
        If hole IsNot Nothing AndAlso ModifierKeys = Keys.Control Then
            Dim kept As Hole = UUBase.Common.Core.HoleFactory.NewStraightHole(hole.Id, hole.Collar, hole.Collar + _selectedHole.length * hole.Direction, hole.Radius, False)
            kept.PivotPoint = hole.PivotPoint
            Return kept
        End If
        Return hole
    End Function

    ''' <summary>
    ''' The hole redrilled through the pivot nearest the cursor towards its toe, which stays
    ''' (dragging its pivot).
    ''' </summary>
    Private Function DragHolePivot(ring As RingEntity, hole As Hole, location As Point, start As PointF) As Hole
        If ring Is Nothing OrElse hole Is Nothing OrElse ring.PivotingRegion Is Nothing Then Return Nothing
        Dim plane As Plane3 = ring.Ring.plane
        Dim moved As Point3 = plane.project(_renderer.Model2DToWorld(_renderer.screenTo2DModel(location.X, location.Y)))
        Dim toe As Point3 = plane.project(hole.Toe)
        Dim pivot As Point3 = ring.PivotingRegion.FindNearestPivot(New Line(moved, toe))
        If pivot Is Nothing Then Return Nothing
        Dim direction As Vector3 = toe - pivot
        If direction.magnitude() = 0 Then Return Nothing
        If Not ring.Ring.PivotPoints.Contains(pivot) Then ring.Ring.PivotPoints.Add(pivot)
        Return DrillThrough(pivot, direction.norm(), plane)
    End Function

    ''' <summary>
    ''' Dragging the pivot with Control held: the hole keeps its direction and is moved to the
    ''' pivot nearest the cursor.
    ''' </summary>
    Private Sub DragHolePivotKeepingDirection(ring As RingEntity, hole As Hole, location As Point, start As PointF, start_world As Point3)
        If ring Is Nothing OrElse hole Is Nothing OrElse ring.PivotingRegion Is Nothing Then Return
        Dim plane As Plane3 = ring.Ring.plane
        Dim moved As Point3 = plane.project(_renderer.Model2DToWorld(_renderer.screenTo2DModel(location.X, location.Y)))
        Dim pivot As Point3 = ring.PivotingRegion.FindNearestPivot(New Line(moved, hole.Direction))
        If pivot Is Nothing Then Return
        Dim redrilled As Hole = DrillThrough(pivot, hole.Direction, plane)
        If redrilled Is Nothing OrElse redrilled.length <= 0 Then Return
        If Not ring.Ring.PivotPoints.Contains(pivot) Then ring.Ring.PivotPoints.Add(pivot)
        hole.Breakthrough = redrilled.Breakthrough
        hole.PivotPoint = pivot
        hole.UpdateToeAndAdjustCharges(redrilled.Toe)
        ring.HolesManuallyChanged(New Hole() {hole})
        RingEntityActions.RemoveUnusedPivots(ring)
        Refresh()
    End Sub

    ''' <summary>A hole drilled from a point in a direction by the ring set's ring generator.</summary>
    Private Function DrillThrough(origin As Point3, direction As Vector3, plane As Plane3) As Hole
        Dim rs As RingSet = _ringEntity.RingSet
        If rs Is Nothing OrElse rs.RingGenerator Is Nothing OrElse rs.Drill Is Nothing Then Return Nothing
        Dim drift As IEnumerable(Of LineSegment) = If(_ringEntity.UsePivotingRegionAsDrift AndAlso _ringEntity.PivotingRegion IsNot Nothing,
            _ringEntity.PivotingRegion.PlacementBoundary(_ringEntity.getPlane()).GetSegments(), Nothing)
        Try
            Dim hole As Hole = rs.RingGenerator.DrillHole(New Line(origin, direction), _selectedHole.Radius, plane, rs.Drill.MaximumHoleLength, _ringEntity.DrillingParameters, drift)
            If hole IsNot Nothing Then hole.PivotPoint = origin
            Return hole
        Catch ex As DrillingException
            _ringEntity.ErrorData = ex
            Return Nothing
        End Try
    End Function

    ''' <summary>The hole, charge or primer selection button pressed sets the selection mode.</summary>
    Private Sub HandleSelectItem(sender As Object, e As EventArgs)
        If sender Is holesButton Then
            SelectionMode = SelectionType.Holes
        ElseIf sender Is chargesButton Then
            SelectionMode = SelectionType.Charges
        ElseIf sender Is primersButton Then
            SelectionMode = SelectionType.Primers
        End If
    End Sub

    ''' <summary>Shows or hides the drilling guides (drill direction, interval and sweep handles).</summary>
    Private Sub HandleShowDisplayGuides(sender As Object, e As EventArgs)
        referenceLineVisible = referenceLineItem.Checked
        _showReferenceLine = referenceLineVisible
        If _renderer IsNot Nothing Then _renderer.ShowReferenceLine = _showReferenceLine
        setupGlyphs()
        Invalidate()
    End Sub

    ''' <summary>Forgets the cached section (the background and the slices), so the next paint draws it anew.</summary>
    Private Sub Clearmap()
        ClearSliceBuffer()
        _viewUpdateRequired = True
    End Sub

    ''' <summary>Writes what the mouse is over in the control's tooltip text.</summary>
    Private Sub UpdateStatusText()
        If HotObject Is Nothing Then Return
        Dim tip = GetTooltip(HotObject)
        If tip IsNot Nothing Then AccessibleDescription = tip.Item1
    End Sub

    ''' <summary>Marks the point under the pointer when one is set.</summary>
    Private Sub DrawSelectedEntities(g As Graphics)
        If _renderer Is Nothing OrElse _renderer.Viewport Is Nothing Then Return
        DrawPointMarkerCrosshair(g)
    End Sub

    ''' <summary>A circle of the charge spacing around a charge end being dragged.</summary>
    Private Sub DrawChargeSpacing(g As Graphics, charge_end As Point3, spacing As Double, color As Color)
        If charge_end Is Nothing OrElse _renderer Is Nothing OrElse _renderer.Viewport Is Nothing OrElse spacing <= 0 Then Return
        DrawPointMarkerCircle(g, charge_end, spacing, color)
    End Sub

    Private Sub HoleLayoutContextMenu_MoveRings(sender As Object, e As EventArgs)
        ShowChildForm(New MoveRings(_global))
    End Sub

    ''' <summary>Drills the ring again by its drilling rules, dropping its manual edits.</summary>
    Private Sub HoleLayoutContextMenu_ReDrillRing(sender As Object, e As EventArgs)
        If _ringEntity Is Nothing OrElse _ringSet Is Nothing Then Return
        _ringEntity.RevertEditStateToUneditedOrSlot()
        _ringSet.ReDrill(_ringEntity, Nothing, True, False)
        Invalidate()
    End Sub

    ''' <summary>The ring view as the forms' designers place it; the form hands it its settings afterwards.</summary>
    Public Sub New()
        Me.New(Nothing, Nothing, Nothing)
    End Sub

    Private _flipped As Boolean

    ''' <summary>Shows the ring mirrored (seen from the other side of its plane).</summary>
    Public Property Flipped As Boolean
        Get
            Return _flipped
        End Get
        Set(value As Boolean)
            If _flipped = value Then Return
            _flipped = value
            _viewUpdateRequired = True
            Invalidate()
            OnPropertyChanged(NameOf(Flipped))
        End Set
    End Property

    Public Property ShowHoleCollarPivotLines As Boolean
        Get
            Return _showHoleCollarPivotLine
        End Get
        Set(value As Boolean)
            If _showHoleCollarPivotLine = value Then Return
            _showHoleCollarPivotLine = value
            If _renderer IsNot Nothing Then _renderer.ShowHoleCollarPivotLine = value
            Invalidate()
            OnPropertyChanged(SHOW_HOLE_COLLAR_PIVOT_LINE_PROPERTY_IDENTIFIER)
        End Set
    End Property

    Public Property HoleCollarPivotLineColor As Color
        Get
            Return _holeCollarPivotLineColor
        End Get
        Set(value As Color)
            If _holeCollarPivotLineColor = value Then Return
            _holeCollarPivotLineColor = value
            If _renderer IsNot Nothing Then _renderer.HoleCollarPivotLineColor = value
            Invalidate()
            OnPropertyChanged(HOLE_COLLAR_PIVOT_LINE_COLOR_PROPERTY_IDENTIFIER)
        End Set
    End Property

    Public Property HoleCollarPivotLineStyle As Drawing2D.DashStyle
        Get
            Return _holeCollarPivotLineStyle
        End Get
        Set(value As Drawing2D.DashStyle)
            If _holeCollarPivotLineStyle = value Then Return
            _holeCollarPivotLineStyle = value
            If _renderer IsNot Nothing Then _renderer.HoleCollarPivotLineStyle = value
            Invalidate()
            OnPropertyChanged(HOLE_COLLAR_PIVOT_LINE_STYLE_PROPERTY_IDENTIFIER)
        End Set
    End Property

    Public Property Surveyedholelinestyle As Drawing2D.DashStyle
        Get
            Return _surveyedHoleLineStyle
        End Get
        Set(value As Drawing2D.DashStyle)
            If _surveyedHoleLineStyle = value Then Return
            _surveyedHoleLineStyle = value
            If _renderer IsNot Nothing Then _renderer.SurveyedHoleLineStyle = value
            Invalidate()
            OnPropertyChanged(SURVEYED_HOLE_LINE_STYLE_PROPERTY_IDENTIFIER)
        End Set
    End Property

    ''' <summary>Shows the holes' names beside them (the renderer's text).</summary>
    Public Property ShowHoleLabels As Boolean
        Get
            Return _showText
        End Get
        Set(value As Boolean)
            If _showText = value Then Return
            _showText = value
            If _renderer IsNot Nothing Then _renderer.ShowText = value
            Invalidate()
            OnPropertyChanged(PI_SHOW_HOLE_LABELS)
        End Set
    End Property

    ''' <summary>Shows or hides the display options drop-down of the tool bar.</summary>
    Public Property ShowOptionsButton As Boolean
        Get
            Return optionsButton Is Nothing OrElse optionsButton.Visible
        End Get
        Set(value As Boolean)
            If optionsButton Is Nothing OrElse optionsButton.Visible = value Then Return
            optionsButton.Visible = value
            OnPropertyChanged(NameOf(ShowOptionsButton))
        End Set
    End Property

    ''' <summary>The tool bar group of the hole/charge/primer selection buttons.</summary>
    <Browsable(False)>
    Public ReadOnly Property SelectionContainer As DevComponents.DotNetBar.ItemContainer
        Get
            Return selectionButtonsContainer
        End Get
    End Property

End Class
