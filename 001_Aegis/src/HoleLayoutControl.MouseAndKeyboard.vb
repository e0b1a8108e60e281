' Handles mouse and keyboard input for the section view of a drilling ring. A mouse down picks a
' drag action. A click selects a hole, slot, charge, slot deck or primer according to the
' selection mode and may build a context menu. The wheel zooms within scale limits, and key-up
' deletes the selection or opens a spacing dialog. OnMouseDown and OnMouseClick both turn screen
' coordinates into 2D model points through the renderer and project them onto the ring plane to
' get the 3D point the mode handlers use. The fields here carry the started action's data to the
' rest of the partial class.
Option Strict On

Imports System.Linq.Enumerable
Imports Aegis.HoleLayoutContextMenu
Imports calmeZo.Common
Imports calmeZo.Common.Extensions.Linq.InlineComparers
Imports calmeZo.Extensions.LinqExtensions
Imports System.Math
Imports calmeZo.Extensions.DoubleExtensions
Imports calmeZo.Math.ArithmeticUtils
Imports calmeZo.Math.Geometry
Imports calmeZo.Utilities
Imports UU
Imports UUBase
Imports UUBase.Common.Core
Imports UUBase.Common.Core.DrillingSet
Imports UUBase.Common.Drawing
Imports UUBase.Common.Extensions.CoreExtensions
Imports UUBase.Common.Extensions.DrawingExtensions
Imports UUBase.Common.Extensions.ObservableCollectionExtensions
Imports UUBase.Common.Math.ArithmeticUtils
Imports UUBase.Common.Math.Geometry
Imports UUBase.RingGeneration

Partial Public Class HoleLayoutControl
    Inherits StopeSectionControl2

#Region "Properties"
    ''' <summary>
    ''' Priming point picked on a mouse down in Primers mode; its Position becomes _startWorld when
    ''' a primer drag starts.
    ''' </summary>
    Private _holePoint As PrimingPoint
    ''' <summary>
    ''' 2D model point of the latest left or middle mouse down.
    ''' </summary>
    Private _start As PointF
    ''' <summary>
    ''' World point recorded when a drag starts. For slot and hole drags it is the end that stays
    ''' put (dragging the pivot stores the toe). For charge, deck and primer drags it is the grabbed
    ''' end itself.
    ''' </summary>
    Private _startWorld As Point3
    ''' <summary>
    ''' Menu built by the latest click; OnMouseClick detaches its NewHole handler before building
    ''' the next one.
    ''' </summary>
    Private _holeLayoutContextMenu As HoleLayoutContextMenu
    ''' <summary>
    ''' Reset to False on every mouse down; OnMouseClick only skips its work when this is True while
    ''' an action is in progress.
    ''' </summary>
    Private _mouseDown As Boolean
    ''' <summary>
    ''' Copy of the viewport taken on each left or middle mouse down, so a drag can be measured
    ''' against the view as it was.
    ''' </summary>
    Private _originalViewport As Viewport2D
    ''' <summary>
    ''' This and _detonator go into the default priming point added when a charge split leaves a
    ''' charge with none.
    ''' </summary>
    Private _primer As Primer
    Private _detonator As Detonator
    ''' <summary>
    ''' Position of the hot glyph in _glyphs when a control point drag starts; Array.IndexOf gives
    ''' -1 if it is not there.
    ''' </summary>
    Private _indexOfGlyph As Integer
    ''' <summary>
    ''' Copy of the pivoting region taken before a drill range or control point drag, kept apart
    ''' from the live region being edited.
    ''' </summary>
    Private _originalRegion As RingGeneration.PivotingRegion2
    ''' <summary>
    ''' Viewport centre recorded after each wheel step while _zoomEnabled is set; Nothing until the
    ''' first such step.
    ''' </summary>
    Private _zoomPosition As PointF?
    ''' <summary>
    ''' Viewport scale recorded alongside _zoomPosition, under the same condition.
    ''' </summary>
    Private _zoom As Single?

    Private _zoomEnabled As Boolean
#End Region

#Region "Mouse & Keyboard Handlers"
    ''' <summary>
    ''' Picks the drag action from the selection mode and from which part of the selected object is
    ''' nearest the pressed point. A selected drill range takes precedence over every mode. When
    ''' nothing suitable is selected, CurrentAction is left as it was, except in Primers mode, which
    ''' resets it to None.
    ''' </summary>
    Private Sub HandleHoleMouseDown(screenPos As Point, start3D As Point3)
        If _drillingRangeSelected Then
            'Start dragging a drill range control point.
            CurrentAction = ActionType.DraggingDrillRangeControlPoint
            ' Records which control point glyph is being dragged.
            _indexOfGlyph = Array.IndexOf(_glyphs, _hotGlyph)
            ' The clone keeps the region's state from before the drag.
            _originalRegion = _ringEntity.PivotingRegion.Clone()
            Return
        End If

        If _selectionMode = SelectionType.Holes Then
            If _slotSelected Then
                'If slot selected then holes cannot be selected.
                'We only find the closest part of the slot - i.e. do not apply any fuzz here.
                If start3D.distanceTo(_ringEntity.Ring.Slot.Coordinates.origin) < start3D.distanceTo(_ringEntity.Ring.Slot.Toe) Then
                    'Start dragging slot collar
                    CurrentAction = ActionType.DraggingSlotCollar
                    ' Dragging the collar leaves the toe fixed, so the toe is stored; the toe
                    ' branch below stores the collar instead.
                    _startWorld = _ringEntity.Ring.Slot.Toe
                Else
                    CurrentAction = ActionType.DraggingSlotToe
                    _startWorld = _ringEntity.Ring.Slot.Coordinates.origin
                End If
            Else
                ' No action is set unless a ring, its pivoting region and a selected hole all
                ' exist.
                If _ringEntity IsNot Nothing AndAlso _ringEntity.PivotingRegion IsNot Nothing AndAlso _selectedHole IsNot Nothing Then
                    ' A hole without a stored pivot gets one from FindPivot.
                    Dim pivot = If(_selectedHole.PivotPoint IsNot Nothing, _selectedHole.PivotPoint, _ringEntity.FindPivot(_selectedHole))
                    Dim pivotDist = start3D.distanceTo(pivot)

                    Dim bottomDist = start3D.distanceTo(_selectedHole.Toe)

                    ' The polyline midpoint stands for the middle of the hole when choosing a
                    ' middle drag.
                    Dim polyDist = start3D.distanceTo(_selectedHole.Polyline.GetPointOnPolyline(_selectedHole.Polyline.Length / 2))

                    ' Comparisons are strict, so ties fall through to the middle drag: pivot 2,
                    ' toe 2, middle 5 gives DraggingHoleMiddle even though the middle is farthest.
                    If pivotDist < bottomDist AndAlso pivotDist < polyDist Then
                        CurrentAction = ActionType.DraggingHolePivot
                        ' A pivot drag anchors on the toe; the end and middle drags anchor on the
                        ' pivot.
                        _startWorld = _selectedHole.Toe
                    ElseIf bottomDist < pivotDist AndAlso bottomDist < polyDist Then
                        _startWorld = pivot
                        CurrentAction = ActionType.DraggingHoleEnd
                    Else
                        CurrentAction = ActionType.DraggingHoleMiddle
                        _startWorld = pivot
                    End If
                End If
            End If
        ElseIf _selectionMode = SelectionType.Charges Then
            If _selectedCharge IsNot Nothing Then
                ' Equal distances go to the toe branch.
                If start3D.distanceTo(_selectedCharge.collar) < start3D.distanceTo(_selectedCharge.toe) Then
                    CurrentAction = ActionType.DraggingChargeCollar
                    _startWorld = _selectedCharge.collar
                Else
                    CurrentAction = ActionType.DraggingChargeToe
                    _startWorld = _selectedCharge.toe
                End If
            ElseIf _selectedSlotDeck IsNot Nothing Then
                If start3D.distanceTo(_selectedSlotDeck.Collar) < start3D.distanceTo(_selectedSlotDeck.Toe) Then
                    CurrentAction = ActionType.DraggingSlotDeckCollar
                    _startWorld = _selectedSlotDeck.Collar
                Else
                    CurrentAction = ActionType.DraggingSlotDeckToe
                    _startWorld = _selectedSlotDeck.Toe
                End If
            End If
        ElseIf _selectionMode = SelectionType.Primers Then
            ' A primer drag needs a primer that belongs to a charge inside a hole; otherwise the
            ' action is cleared.
            _holePoint = _renderer.GetPrimerNearest(screenPos.X, screenPos.Y)
            If _holePoint IsNot Nothing AndAlso _holePoint.Charge IsNot Nothing AndAlso _holePoint.Charge.Hole IsNot Nothing Then
                CurrentAction = ActionType.DraggingPrimer
                _startWorld = _holePoint.Position
            Else
                CurrentAction = ActionType.None
            End If
        End If
    End Sub

    ''' <summary>
    ''' Starts a view pan on the middle button. On the left button it either starts a glyph drag or,
    ''' over a manual drilling range, starts a range drag.
    ''' </summary>
    Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        _mouseDown = False
        ' Without a renderer and viewport there is no way to map the click, so the press is
        ' ignored.
        If _renderer Is Nothing OrElse _viewport Is Nothing Then Return

        Select Case e.Button
            Case MouseButtons.Middle
                ' Middle-button panning records the start point and the viewport so later moves
                ' can be measured against them.
                _start = _renderer.screenTo2DModel(e.X, e.Y)
                CurrentAction = ActionType.DraggingView
                _originalViewport = _viewport.Clone()
            Case MouseButtons.Left
                _start = _renderer.screenTo2DModel(e.X, e.Y)
                _originalViewport = _viewport.Clone()
                If _hotGlyph IsNot Nothing Then
                    ' The click is projected onto the ring's plane so the distance checks in
                    ' HandleHoleMouseDown work in that plane.
                    Dim start3D = _ringEntity.Ring.plane.project(_renderer.Model2DToWorld(_start))

                    ' A hot glyph whose Item3 is an Integer is a drilling handle (drill direction,
                    ' interval edge or sweep angle), and the integer is its index.
                    If TypeOf _hotGlyph.Item3 Is Integer Then
                        StartHandleDrag(DirectCast(_hotGlyph.Item3, Integer))
                    Else
                        HandleHoleMouseDown(e.Location, start3D)
                    End If
                ElseIf _ringEntity.PivotingRegionIsManual And _ringEntity.PivotingRegion IsNot Nothing And _ringEntity.Dump = 0 Then
                    ' The region is cloned before the hit test, so _originalRegion is refreshed
                    ' even when the press lands outside the range.
                    _originalRegion = _ringEntity.PivotingRegion.Clone()
                    ' The placement boundary, reversed and converted to 2D, is the polygon the
                    ' press is tested against.
                    Dim driillingRange As New PathF(Enumerable.Reverse(_renderer.To2d(_ringEntity.PivotingRegion.PlacementBoundary().points)))
                    Dim position = _renderer.screenTo2DModel(e.X, e.Y)
                    If driillingRange.ContainsPoint(position) Then
                        CurrentAction = ActionType.DraggingDrillRange
                        ' Selecting the range here makes the next mouse down in
                        ' HandleHoleMouseDown treat a hot glyph as a range control point.
                        DrillingRangeSelected = True
                    End If
                End If
        End Select
    End Sub

    ''' <summary>
    ''' A hit inside the slot takes priority over holes. Any other click clears the slot selection
    ''' and selects the nearest hole, which may be Nothing.
    ''' </summary>
    Private Sub HandleHoleMouseClick(screenPos As Point, start3D As Point3, mouseButton As MouseButtons)
        If _renderer.PointInSlot(screenPos.X, screenPos.Y) Then
            'Select the slot.
            SlotSelected = True
            ' A context menu is built only when something was hit; otherwise OnMouseClick falls
            ' back to the general ring menu.
            If ContextMenuRequested(mouseButton) Then
                _holeLayoutContextMenu = New HoleLayoutContextMenu(_ringSet.SelectedRing, _ringEntity.Ring.Slot, start3D, True, AllowEdit)
            End If
        Else
            SlotSelected = False

            SelectedHole = _renderer.GetHoleNearest(screenPos.X, screenPos.Y)
            If _selectedHole IsNot Nothing Then
                If ContextMenuRequested(mouseButton) Then
                    _holeLayoutContextMenu = New HoleLayoutContextMenu(_ringSet.SelectedRing, _selectedHole, start3D, True, AllowEdit)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' A slot deck under the pointer takes priority. Only when none is hit is the deck cleared and
    ''' the nearest charge selected.
    ''' </summary>
    Private Sub HandleChargeMouseClick(screenPos As Point, start3D As Point3, mouseButton As MouseButtons)
        Dim deck As SlotDeck = _renderer.GetDeckContaining(screenPos.X, screenPos.Y)
        If deck Is Nothing Then
            SelectedSlotDeck = Nothing
            SelectedCharge = _renderer.GetChargeNearest(screenPos.X, screenPos.Y)
        Else
            SelectedSlotDeck = deck
        End If

        ' Shift plus left click on a charge splits it at the clicked point, cutting an inert gap
        ' of minimumInertLength that ends at the click. Positions are projection components along
        ' the hole.
        If ModifierKeys = Keys.Shift AndAlso mouseButton = MouseButtons.Left AndAlso _selectedCharge IsNot Nothing Then
            'Splitting not allowed for charges that have blastids.
            If AllowEdit AndAlso _selectedCharge.BlastId = -1 Then
                Dim x1 = _selectedCharge.Hole.getProjectionComponent(_selectedCharge.collar)
                Dim x2 = _selectedCharge.Hole.getProjectionComponent(_selectedCharge.toe)
                Dim x = _selectedCharge.Hole.getProjectionComponent(start3D)
                ' Both minimum lengths default to 1.0 when the ring has no loading parameters.
                Dim minimumInertLength = 1.0
                If _ringEntity.LoadingParameters IsNot Nothing Then
                    minimumInertLength = _ringEntity.LoadingParameters.MinimumInertDeckLength
                End If

                Dim minimumChargeLength = 1.0
                If _ringEntity.LoadingParameters IsNot Nothing Then
                    minimumChargeLength = _ringEntity.LoadingParameters.MinChargeLength
                End If

                ' Example: collar at 2, toe at 10, click at 6, inert 1, minimum charge 1. Then
                ' newX1 = 5 and newX2 = 6; 5 - 2 = 3 > 1, so the charge ends at 5, and 10 - 6 = 4
                ' > 1, so the clone starts at 6, giving 2–5 and 6–10.
                Dim newX2 = x
                Dim newX1 = x - minimumInertLength
                ' The clone is made before the branches, so it exists, and is passed on below,
                ' even when it is never inserted.
                Dim newCharge = _selectedCharge.Clone(_selectedCharge.Hole)
                Dim blastID = _selectedCharge.BlastId
                ' If only the part after the gap is long enough, the charge just starts at the
                ' click: a click at 3.5 on 2–10 gives 2.5 - 2 = 0.5, not above 1, so From becomes
                ' 3.5. If neither part is long enough, the charge is removed.
                If newX1 - x1 > minimumChargeLength Then
                    _selectedCharge.To = newX1
                    If x2 - newX2 > minimumChargeLength Then
                        newCharge.From = newX2
                        Dim indexOfSelectedCharge = CType(_selectedCharge.Hole.Charges, System.Collections.ObjectModel.Collection(Of Charge)).IndexOf(_selectedCharge)

                        ' The clone goes in at the selected charge's old index, so it sits before
                        ' the shortened charge in the list. CType throws if Charges is not a
                        ' System.Collections.ObjectModel.Collection(Of Charge).
                        CType(_selectedCharge.Hole.Charges, System.Collections.ObjectModel.Collection(Of Charge)).Insert(indexOfSelectedCharge,
                                                                                          newCharge)
                    End If
                ElseIf x2 - newX2 > minimumChargeLength Then
                    _selectedCharge.From = newX2
                Else
                    CType(_selectedCharge.Hole.Charges, System.Collections.ObjectModel.Collection(Of Charge)).Remove(_selectedCharge)
                End If
                ' Each charge loses priming points whose relativePosition is past half its length.
                ' For a charge of length 3, points above 1.5 go. A charge left with none gets one
                ' point at relative position 0.
                Dim chargesToRemovePrimingPoints As Charge() = {_selectedCharge, newCharge}
                For Each currentCharge In chargesToRemovePrimingPoints
                    Dim chargeLength As Double
                    If currentCharge IsNot Nothing Then
                        chargeLength = currentCharge.length
                        currentCharge.primingPoints.RemoveAll(Function(pp) chargeLength / 2 < pp.relativePosition)

                        If currentCharge.primingPoints.Count = 0 Then
                            Dim newPrimingPoint = New PrimingPoint(0, currentCharge, _primer, _detonator, 1, 1)
                            currentCharge.primingPoints.Add(newPrimingPoint)
                        End If
                    End If
                Next
                ' The clone takes the original's BlastId, which this branch requires to be -1.
                newCharge.BlastId = blastID
                ' Both charges are reported as changed, then the selection is cleared.
                _ringEntity.ChargesManuallyChanged({_selectedCharge, newCharge})
                SelectedCharge = Nothing
            End If
        ElseIf _selectedCharge Is Nothing AndAlso _selectedSlotDeck Is Nothing Then
            Dim nearestHole = _renderer.GetHoleNearest(screenPos.X, screenPos.Y)
            If nearestHole IsNot Nothing Then
                If mouseButton = MouseButtons.Left Then
                    SelectedHole = nearestHole
                Else
                    If ContextMenuRequested(mouseButton) Then
                        _renderer.HotHole = nearestHole
                        Invalidate()
                        _holeLayoutContextMenu = New HoleLayoutContextMenu(_ringSet.SelectedRing, nearestHole, start3D, False, AllowEdit)
                    End If
                End If
            End If
        ElseIf _selectedSlotDeck IsNot Nothing AndAlso ContextMenuRequested(mouseButton) Then
            _holeLayoutContextMenu = New HoleLayoutContextMenu(_ringEntity, _selectedSlotDeck, start3D, True, AllowEdit)
        ElseIf ContextMenuRequested(mouseButton) Then
            _holeLayoutContextMenu = New HoleLayoutContextMenu(_ringSet.SelectedRing, _selectedCharge, start3D, True, AllowEdit)
        End If
    End Sub

    ''' <summary>
    ''' Tries the nearest primer, then the nearest charge, then the nearest hole. The Return after
    ''' the charge case means a charge hit never falls through to holes.
    ''' </summary>
    Private Sub HandlePrimerMouseClick(screenPos As Point, start3D As Point3, mouseButton As MouseButtons)
        SelectedPrimer = _renderer.GetPrimerNearest(screenPos.X, screenPos.Y)
        If _selectedPrimer Is Nothing Then
            Dim nearestCharge = _renderer.GetChargeNearest(screenPos.X, screenPos.Y)
            If nearestCharge IsNot Nothing Then
                If mouseButton = MouseButtons.Left Then
                    SelectedCharge = nearestCharge
                Else
                    If ContextMenuRequested(mouseButton) Then
                        _renderer.HotCharge = nearestCharge
                        Invalidate()
                        _holeLayoutContextMenu = New HoleLayoutContextMenu(_ringSet.SelectedRing, nearestCharge, start3D, False, AllowEdit)
                    End If
                End If
                Return
            End If

            Dim nearestHole = _renderer.GetHoleNearest(screenPos.X, screenPos.Y)
            If nearestHole IsNot Nothing Then
                If mouseButton = MouseButtons.Left Then
                    SelectedHole = nearestHole
                Else
                    If ContextMenuRequested(mouseButton) Then
                        _renderer.HotHole = nearestHole
                        Invalidate()
                        _holeLayoutContextMenu = New HoleLayoutContextMenu(_ringSet.SelectedRing, nearestHole, start3D, False, AllowEdit)
                    End If
                End If
            End If
        ElseIf ContextMenuRequested(mouseButton) Then
            _holeLayoutContextMenu = New HoleLayoutContextMenu(_ringSet.SelectedRing, _selectedPrimer, start3D, True, AllowEdit)
        End If
    End Sub

    ''' <summary>
    ''' Sends the click to the handler for the current selection mode; any other mode does nothing.
    ''' </summary>
    Private Sub HandleMouseClick(screenPos As Point, start3D As Point3, mouseButton As MouseButtons)
        If _selectionMode = SelectionType.Holes Then
            HandleHoleMouseClick(screenPos, start3D, mouseButton)
        ElseIf _selectionMode = SelectionType.Charges Then
            HandleChargeMouseClick(screenPos, start3D, mouseButton)
        ElseIf _selectionMode = SelectionType.Primers Then
            HandlePrimerMouseClick(screenPos, start3D, mouseButton)
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Turns a finished click into selection, a 3D click event and possibly a context menu, then
    ''' rechecks whether the click lies inside a manual drilling range.
    ''' </summary>
    Protected Overrides Sub OnMouseClick(e As MouseEventArgs)
        ' Detaching NewHole from the previous menu stops an old menu from still adding holes
        ' through AddDrillHole.
        If _holeLayoutContextMenu IsNot Nothing Then
            RemoveHandler _holeLayoutContextMenu.NewHole, AddressOf AddDrillHole
        End If
        ' A click that ends an action while _mouseDown is set is not treated as a selection click.
        If CurrentAction <> ActionType.None AndAlso _mouseDown Then Return

        ' Measuring is read before the base call, so a right click that ends or belongs to a
        ' measurement is left to the base class.
        Dim wasMeasuring = Measuring
        MyBase.OnMouseClick(e)
        If wasMeasuring AndAlso e.Button = MouseButtons.Right Then Return

        ' Cleared so that the handlers below start without a menu and only build one when the
        ' click warrants it.
        _holeLayoutContextMenu = Nothing
        If _renderer Is Nothing OrElse _ringEntity Is Nothing Then Return

        Dim plane = _ringEntity.getPlane()

        Dim point2D = _renderer.screenTo2DModel(e.X, e.Y)
        If plane Is Nothing Then Return

        ' Same screen-to-plane projection as in OnMouseDown, but using the plane from getPlane.
        Dim start3D = plane.project(_renderer.Model2DToWorld(point2D))

        HandleMouseClick(e.Location, start3D, e.Button)

        If e.Button = MouseButtons.Left Then
            ' Only left clicks raise MouseClicked3D, after the selection has been updated.
            RaiseEvent MouseClicked3D(Me, New MouseClicked3DEventArgs(start3D))
        End If

        ' Fallback menu for the whole ring when no handler built one, using the base control's
        ' menu bar.
        If _holeLayoutContextMenu Is Nothing AndAlso ContextMenuRequested(e.Button) AndAlso _ringSet IsNot Nothing AndAlso _ringSet.SelectedRing IsNot Nothing Then
            _holeLayoutContextMenu = New HoleLayoutContextMenu(_ringSet.SelectedRing, start3D, MyBase.ContextMenuBar1, AllowEdit)
        End If

        ' Every newly built menu is wired to the control's handlers before it pops up at the click
        ' location.
        If _holeLayoutContextMenu IsNot Nothing Then
            HotObject = Nothing
            AddHandler _holeLayoutContextMenu.MoveRings, AddressOf HoleLayoutContextMenu_MoveRings
            AddHandler _holeLayoutContextMenu.ReDrillRing, AddressOf HoleLayoutContextMenu_ReDrillRing
            AddHandler _holeLayoutContextMenu.NewHole, AddressOf AddDrillHole
            AddHandler _holeLayoutContextMenu.AddNewPrimingPoint, AddressOf ChargeAddPrimer
            AddHandler _holeLayoutContextMenu.AddNewCharge, AddressOf AddCharge
            AddHandler _holeLayoutContextMenu.CopyHoles, AddressOf HoleLayoutCopyActiveRingHandler
            AddHandler _holeLayoutContextMenu.AddSlot, AddressOf HandleNewSlot
            AddHandler _holeLayoutContextMenu.NewOrEditSlotPattern, AddressOf HoleLayoutNewSlotPatternHandler
            AddHandler _holeLayoutContextMenu.MoreParametersActivated, AddressOf HoleLayoutChangeHoleDrillingParameters
            AddHandler _holeLayoutContextMenu.ExtendContractHoles, AddressOf HoleLayoutExtendContractHolesHandler
            AddHandler _holeLayoutContextMenu.DeleteMultipleHoles, AddressOf HoleLayoutDeleteHoleHandler
            AddHandler _holeLayoutContextMenu.DeleteMultipleCharges, AddressOf HoleLayoutDeleteChargeHandler
            AddHandler _holeLayoutContextMenu.SplitChargeActivated, AddressOf AddChargeSplit
            AddHandler _holeLayoutContextMenu.IsoSurfaceRing, AddressOf HoleLayoutIsosurfaceRingsHandler
            AddHandler _holeLayoutContextMenu.SlotExploded, AddressOf ExplodeSlotCommand
            PopupContextMenu(_holeLayoutContextMenu, e.Location)
        End If

        ' Every click re-tests the manual drilling range, so clicking outside it deselects it.
        If _ringEntity.PivotingRegionIsManual AndAlso _ringEntity.PivotingRegion IsNot Nothing AndAlso _ringEntity.Dump = 0 Then
            Dim boundary2D = _renderer.To2d(_ringEntity.PivotingRegion.PlacementBoundary().points)
            Dim drillingRange As New PathF(Enumerable.Reverse(boundary2D))
            DrillingRangeSelected = drillingRange.ContainsPoint(point2D)
        End If
    End Sub

    ''' <summary>
    ''' Stops zooming past the scale bounds: at Scale 20000 or more a positive Delta is dropped, and
    ''' at 0.02 or less a negative Delta is dropped. Steps in the other direction still reach the
    ''' base class.
    ''' </summary>
    Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
        If _viewport IsNot Nothing Then
            If _viewport.Scale >= 20000 AndAlso e.Delta > 0 Then
                Return
            End If

            If _viewport.Scale <= 0.02 AndAlso e.Delta < 0 Then
                Return
            End If
        End If

        MyBase.OnMouseWheel(e)

        ' The scale and centre are read after the base call, so they hold the viewport as it is
        ' after this wheel step.
        If _viewport IsNot Nothing AndAlso _zoomEnabled Then
            _zoom = _viewport.Scale
        End If

        If _viewport IsNot Nothing AndAlso _zoomEnabled Then
            _zoomPosition = _viewport.Center
        End If
    End Sub

    ''' <summary>
    ''' Handles Delete and F12 only when editing is allowed, after the base class has seen the key.
    ''' </summary>
    Protected Overrides Sub OnKeyUp(e As KeyEventArgs)
        MyBase.OnKeyUp(e)

        If Not AllowEdit Then Return

        ' Delete removes the selection for the current mode. In Holes mode a selected hole and a
        ' selected slot are both deleted in one press.
        If e.KeyCode = Keys.Delete Then
            Select Case SelectionMode
                Case SelectionType.Holes
                    If _selectedHole IsNot Nothing Then
                        DeleteHole(_ringEntity, _selectedHole)
                    End If
                    ' DeleteSlot is called whenever the slot is selected, independent of the hole
                    ' check above.
                    If _slotSelected Then DeleteSlot(_ringEntity)
                Case SelectionType.Charges
                    If _selectedCharge IsNot Nothing Then
                        DeleteCharge(_ringEntity, _selectedCharge)
                    End If
                    If _selectedSlotDeck IsNot Nothing Then
                        DeleteSlotDeck(_ringEntity, _selectedSlotDeck)
                    End If
                Case SelectionType.Primers
                    If _selectedPrimer IsNot Nothing Then
                        DeletePrimer(_ringEntity, _selectedPrimer)
                    End If
            End Select
        ElseIf e.KeyCode = Keys.F12 Then
            ' F12 opens the collar/toe spacing dialog only when there is a ring entity and an
            ' active project, scenario and ring set.
            If _ringEntity Is Nothing OrElse _global.ActiveProject Is Nothing OrElse _global.ActiveProject.ActiveScenario Is Nothing OrElse _global.ActiveProject.ActiveScenario.ActiveRingSet Is Nothing Then Return
            ' Using disposes the dialog once its modal ShowDialog call returns.
            Using adjustContollarToeSpacing As New AdjustManualCollarToeSpacing(_global, _ringEntity)
                adjustContollarToeSpacing.ShowDialog(Me)
            End Using
        End If
    End Sub
End Class
