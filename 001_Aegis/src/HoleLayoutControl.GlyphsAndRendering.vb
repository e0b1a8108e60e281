' Keeps a ring-layout view's renderer and its drag glyphs in step with the selected ring.
' CreateRenderer binds the view to the ring set's selected ring, fills in missing drill data,
' builds a RingRenderer2D, copies the display settings onto it, restores any saved viewport and
' then calls setupGlyphs. setupGlyphs rebuilds _glyphs as (screen point, colour, tag) tuples for
' whichever selection is active: hole, charge, slot deck, slot, primers, manual pivot control
' points, or the reference-line handles. RingSetGeometryHandler drops selections that no longer
' belong to the ring before rebuilding the glyphs, so no glyph points at a removed object.
#Region "Imports"

Imports System.Drawing.Drawing2D
Imports UUBase.Common.Core
Imports UUBase.Common.Math
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.ObjectStyles
Imports UUBase.RingGeneration

#End Region

Partial Public Class HoleLayoutControl
    Inherits StopeSectionControl2

#Region "Fields"

    ''' <summary>
    ''' Ring being edited, taken from _ringSet.SelectedRing in CreateRenderer; setupGlyphs does
    ''' nothing while it is Nothing.
    ''' </summary>
    Private _ringEntity As RingEntity

    ''' <summary>
    ''' Gates the final reference-line glyph set in setupGlyphs and is passed to the renderer's
    ''' ShowReferenceLine.
    ''' </summary>
    Private _showReferenceLine As Boolean

    Private _angleConverter As IAngleConverter

    ''' <summary>
    ''' Pan centre written onto a newly built renderer's viewport only when _restoreViewport is set.
    ''' </summary>
    Private _savedViewCenter As PointF?

    ''' <summary>
    ''' Zoom applied with _savedViewCenter under the same _restoreViewport condition, scale first.
    ''' </summary>
    Private _savedViewScale As Single?

    ''' <summary>
    ''' setupGlyphs reads this without a Nothing check in the hole and primer branches, so it must
    ''' be set before those selections build glyphs.
    ''' </summary>
    Private _displaySettingsCoordinator As RingRendererDisplaySettingsCoordinator

    ''' <summary>
    ''' With a manual pivoting region, shows its spline control points as grey glyphs.
    ''' </summary>
    Private _showPivotingRegionPoints As Boolean


    Private _restoreViewport As Boolean

    Private _showHoleCollarPivotLine As Boolean

    Private _showText As Boolean

    ''' <summary>
    ''' Rings found near _ringEntity in CreateRenderer; passed to the renderer as AdjacentRings.
    ''' </summary>
    Private _adjacentRings As List(Of RingEntity)

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' this sets up the glyphs that user displays in association with the current slot
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub setupGlyphs()
        If _ringEntity Is Nothing Then Exit Sub
        If _renderer Is Nothing Then Exit Sub

        ' Cleared first so that every early Exit Sub leaves no glyphs from the previous selection.
        _glyphs = {}
        ' A slot with no holes while a hole is selected shows the slot collar and toe; later
        ' branches may replace these.
        If _ringEntity.Ring IsNot Nothing AndAlso _ringEntity.Ring.Slot IsNot Nothing AndAlso _ringEntity.Ring.Slot.Holes IsNot Nothing AndAlso _ringEntity.Ring.Slot.Holes.Count = 0 AndAlso _selectedHole IsNot Nothing Then
            _glyphs = {New Tuple(Of PointF, Color, Object)(_renderer.To2d(_ringEntity.Ring.Slot.Coordinates.origin), Color.Green, Nothing), New Tuple(Of PointF, Color, Object)(_renderer.To2d(_ringEntity.Ring.Slot.Toe), Color.Green, Nothing)}
        End If

        ' Selected-hole branch, for holes outside a blast: pivot, mid-length point and toe glyphs;
        ' any early exit keeps what _glyphs already holds.
        If _selectedHole IsNot Nothing AndAlso Not SelectedHole.isInBlast() Then
            Dim pivotPoint As Point3 = Nothing

            ' The hole's stored pivot is preferred; otherwise the pivot is worked out from the
            ' ring.
            If _selectedHole.PivotPoint IsNot Nothing Then
                pivotPoint = _selectedHole.PivotPoint
            End If
            If _selectedHole.PivotPoint Is Nothing AndAlso _ringEntity IsNot Nothing Then
                pivotPoint = RingEntityAccessors.FindPivot(_ringEntity, _selectedHole)
            End If

            If pivotPoint Is Nothing Then Exit Sub

            Dim selectedPolyline = _renderer.SelectedPolyline
            If selectedPolyline Is Nothing Then Exit Sub

            Dim selectedPolylineHole = TryCast(selectedPolyline.AssociatedObject, Hole)
            If selectedPolylineHole Is Nothing Then Exit Sub

            ' Locked holes get no drag handles.
            If selectedPolylineHole.IsLocked Then Exit Sub
            Dim toeOffsetVector As VectorF
            ' Offset moves the toe glyph 1.5 units past the polyline end, along its normalised
            ' direction. For example, direction (0,4) gives the offset (0,1.5).
            Select Case _displaySettingsCoordinator.RendererDisplaySettings.RingGlyphDisplaySettings.ToeGlyphPosition
                Case Global.Aegis.Settings.NewProjectSettings.RingSetLevelDisplaySettings.RingView.ToeGlyphPositions.RingGlyphDisplaySettings.ToeGlyphPositions.Offset
                    toeOffsetVector = 1.5 * selectedPolyline.ApproximateDirectionVector.Norm()
                Case Global.Aegis.Settings.NewProjectSettings.RingSetLevelDisplaySettings.RingView.ToeGlyphPositions.RingGlyphDisplaySettings.ToeGlyphPositions.NoOffset
                    toeOffsetVector = New VectorF(0, 0)
            End Select
            Dim toeGlyph = New Tuple(Of PointF, Color, Object)(selectedPolyline.Points.Last() + toeOffsetVector, Color.Green, Nothing)
            Dim pivotPointGlyph = New Tuple(Of PointF, Color, Object)(_renderer.To2d(pivotPoint), Color.Green, Nothing)
            ' The centre glyph sits at half the hole polyline's length, measured along the
            ' polyline.
            Dim holeCenterGlyph = New Tuple(Of PointF, Color, Object)(_renderer.To2d(selectedPolylineHole.Polyline.GetPointOnPolyline(selectedPolylineHole.Polyline.Length / 2)), Color.Green, Nothing)
            _glyphs = {pivotPointGlyph, holeCenterGlyph, toeGlyph}
            Exit Sub
        End If

        ' Charge branch, for a BlastId of -1, the value the primer loop below treats as having no
        ' blast to check. Both ends of the charge polyline are drawn in the explosive colour.
        If _selectedCharge IsNot Nothing AndAlso _selectedCharge.BlastId = -1 Then
            Dim chargePolyline = _renderer.SelectedPolyline
            If chargePolyline Is Nothing Then Exit Sub

            Dim colorToUse As Color = _selectedCharge.Explosive.Color

            _glyphs = {
                New Tuple(Of PointF, Color, Object)(chargePolyline.Points.First(), colorToUse, Nothing),
                New Tuple(Of PointF, Color, Object)(chargePolyline.Points.Last(), colorToUse, Nothing)
            }
            Exit Sub
        End If

        ' Deck glyphs need a first charge whose hole is outside a blast; collar and toe use that
        ' charge's explosive colour, or red when it has none.
        If _selectedSlotDeck IsNot Nothing AndAlso _selectedSlotDeck.Charges IsNot Nothing AndAlso _selectedSlotDeck.Charges.Count > 0 AndAlso _selectedSlotDeck.Charges(0).Hole IsNot Nothing AndAlso Not _selectedSlotDeck.Charges(0).Hole.isInBlast() Then
            Dim glyphColor As Color = Drawing.Color.Red
            If _selectedSlotDeck.Charges IsNot Nothing AndAlso _selectedSlotDeck.Charges.Count > 0 AndAlso _selectedSlotDeck.Charges(0).Explosive IsNot Nothing Then
                glyphColor = _selectedSlotDeck.Charges(0).Explosive.Color
            End If
            _glyphs = {
                New Tuple(Of PointF, Color, Object)(_renderer.To2d(_selectedSlotDeck.Collar), glyphColor, Nothing),
                New Tuple(Of PointF, Color, Object)(_renderer.To2d(_selectedSlotDeck.Toe), glyphColor, Nothing)
            }
            Exit Sub
        End If

        ' Whole-slot branch, only while the slot is outside a blast and has no locked holes.
        If _slotSelected AndAlso _ringEntity.Ring IsNot Nothing AndAlso _ringEntity.Ring.Slot IsNot Nothing AndAlso Not Extensions.SlotExtensions.IsInBlast(_ringEntity.Ring.Slot) AndAlso Not _ringEntity.Ring.Slot.ContainsLockedHoles Then
            Dim collarPoint = _renderer.To2d(_ringEntity.Ring.Slot.Coordinates.origin)
            Dim toePoint = _renderer.To2d(_ringEntity.Ring.Slot.Toe)

            ' With no holes, or with the toe projecting onto the collar, a toe is made 10 units
            ' from the collar at the ring-plane rotation angle. For ang = 0 this gives an offset
            ' of (0, 10); for ang = π/2 it gives about (-10, 0).
            If _ringEntity.Ring.Slot.Holes.Count = 0 OrElse toePoint.Equals(collarPoint) Then
                Dim ang = UUBase.Common.Core.SlotExtensions.CalculateRingPlaneRotation(_ringEntity.Ring.Slot)
                Dim len = 10.0
                Dim dispx = -len * System.Math.Sin(ang)
                Dim dispy = len * System.Math.Cos(ang)
                toePoint = New PointF(CSng(collarPoint.X + dispx), CSng(collarPoint.Y + dispy))
            End If

            _glyphs = {
                New Tuple(Of PointF, Color, Object)(collarPoint, Color.Green, Nothing),
                New Tuple(Of PointF, Color, Object)(toePoint, Color.Green, Nothing)
            }

            Exit Sub
        End If

        ' Primers mode: one glyph per priming point of every charge in the ring.
        If _selectionMode = HoleLayoutControl.SelectionType.Primers Then
            Dim primerGlyphGroup As List(Of Tuple(Of PointF, Color, Object)) = New List(Of Tuple(Of PointF, Color, Object))

            For Each ringHole In _ringEntity.Ring.Holes
                For Each holeCharge In ringHole.Charges
                    ' Skips charges that have a blast whose priming position is locked.
                    If holeCharge.BlastId <> -1 AndAlso BlastExtensions.IsSafeLocked(Extensions.ChargeExtensions.Blast(holeCharge, _ringEntity?.RingSet?.Scenario), Blast.LockedBit.PrimingPosition) Then
                        Continue For
                    End If
                    For Each primer In holeCharge.primingPoints

#Region "Primer Location"

                        Dim primingDisplaySettings = _displaySettingsCoordinator.RendererDisplaySettings.PrimingPointDisplaySettings

                        Dim primerColor As Color = primingDisplaySettings.DefaultColor

                        ' The colour comes from the primer, the detonator, or the detonator's
                        ' leg-length colour. Each source falls back to DefaultColor when its part
                        ' is missing.
                        Select Case primingDisplaySettings.ColorSetting
                            Case RingViewPrimingPointDisplaySettings.ColorSettingEnum.Primer
                                primerColor = If(primer.Primer Is Nothing, primingDisplaySettings.DefaultColor, primer.Primer.Color)

                            Case RingViewPrimingPointDisplaySettings.ColorSettingEnum.Detonator
                                primerColor = If(primer.Detonator Is Nothing, primingDisplaySettings.DefaultColor, primer.Detonator.DetonatorDisplayColor)

                            Case RingViewPrimingPointDisplaySettings.ColorSettingEnum.LegLength
                                ' The distance from primer to hole collar is what the detonator
                                ' turns into a leg length.
                                Dim distance = Point3.distanceBetween(primer.Position, primer.Charge.Hole.Collar)

                                If primer.Detonator IsNot Nothing Then
                                    Dim legLength = primer.Detonator.GetLegLength(distance)
                                    primerColor = primer.Detonator.GetLegLengthColor(legLength, primingDisplaySettings.DefaultColor)
                                Else
                                    primerColor = primingDisplaySettings.DefaultColor
                                End If
                        End Select

#End Region

                        primerGlyphGroup.Add(New Tuple(Of PointF, Color, Object)(_renderer.To2d(primer.Position), primerColor, Nothing))
                    Next
                Next
            Next

            _glyphs = primerGlyphGroup.ToArray()

            Exit Sub
        End If

        ' Manual control points are hidden while a drill range is being dragged and when the ring
        ' has locked holes.
        If _showPivotingRegionPoints AndAlso _ringEntity.PivotingRegionIsManual AndAlso CurrentAction <> HoleLayoutControl.ActionType.DraggingDrillRange AndAlso Not _ringEntity.ContainsLockedHoles Then
            Dim controlPointGlyphs = New List(Of Tuple(Of PointF, Color, Object))

            Dim splinePoints = _ringEntity.PivotingRegion.ControlPoints
            For i = 0 To splinePoints.Length - 1
                Dim pointLocation = splinePoints(i)
                Dim splineControlPointGlyph = New Tuple(Of PointF, Color, Object)(_renderer.To2d(pointLocation), Color.Gray, Nothing)
                controlPointGlyphs.Add(splineControlPointGlyph)
            Next

            _glyphs = controlPointGlyphs.ToArray()

            Exit Sub
        End If

        ' The reference-line handles below also need the ring outside any blast, unedited, with a
        ' pivoting region, and the reference line turned on.
        If _ringEntity.ContainsLockedHoles Then Exit Sub

        If RingEntityAccessors.RingAssociatedWithBlast(_ringEntity) OrElse _ringEntity.EditState <> RingEntity.EditStates.Unedited OrElse _ringEntity.PivotingRegion Is Nothing OrElse Not _showReferenceLine Then Exit Sub

        Dim glyphGroup = New List(Of Tuple(Of PointF, Color, Object))

        Dim pivotingAxis = _ringEntity.getDrillDirection()
        ' Extreme points of the pivoting region along the drill direction; they anchor the two
        ' angle-limit glyphs.
        Dim extremePoints = _ringEntity.PivotingRegion.FindExtremePoints(pivotingAxis)

        ' With an upward drill direction (z > 0) the pair is swapped, so Item1 and Item2 change
        ' which extreme they hold.
        If pivotingAxis.z > 0 Then
            extremePoints = New Tuple(Of Point3, Point3)(extremePoints.Item2, extremePoints.Item1)
        End If

        ' Default handle origin. The interval, target line and offset line may each override it in
        ' turn, and the offset line wins when present.
        Dim midPoint = Point3.midpoint(extremePoints.Item1, extremePoints.Item2)

        ' Interval ends lie ±IntervalWidth/2 from the offset reference point, along drill
        ' direction × plane normal. For example, width 4 puts them 2 units either side. Their tags
        ' are 1 and 2.
        If _ringEntity.DrillingParameters.UseInterval Then
            Dim parallelUnitVector = pivotingAxis.crossProduct(_ringEntity.getPlane().normal).norm()

            Dim r = _ringEntity.DrillingParameters.IntervalWidth / 2
            Dim intervalStart = _renderer.To2d(_ringEntity.OffsetReferencePoint - r * parallelUnitVector)
            Dim intervalEnd = _renderer.To2d(_ringEntity.OffsetReferencePoint + r * parallelUnitVector)

            glyphGroup.Add(New Tuple(Of PointF, Color, Object)(intervalStart, Color.Orange, 1))
            glyphGroup.Add(New Tuple(Of PointF, Color, Object)(intervalEnd, Color.Orange, 2))

            midPoint = _ringEntity.OffsetReferencePoint
        End If

        midPoint = If(_ringEntity.RingSet.TargetLine IsNot Nothing, _ringEntity.OffsetReferencePoint, midPoint)
        If _ringEntity.RingSet.OffsetLine IsNot Nothing Then
            midPoint = _ringEntity.GetOffsetLinePoint()
        End If

        ' Blue handle, tag 0, 10 units along the drill direction from the chosen origin.
        glyphGroup.Add(New Tuple(Of PointF, Color, Object)(_renderer.To2d(midPoint + (10 * pivotingAxis)), Color.Blue, 0))

        ' The plane normal is rotated about the drill direction by MinAngle here and by MaxAngle
        ' on the next line. The results are drawn 5 units from Item1 (tag 3) and from Item2 (tag
        ' 4).
        Dim maxPivotVector = _ringEntity.Ring.plane.normal.Rotate(_ringEntity.DrillingParameters.MinAngle, pivotingAxis)
        Dim minPivotVector = _ringEntity.Ring.plane.normal.Rotate(_ringEntity.DrillingParameters.MaxAngle, pivotingAxis)

        glyphGroup.Add(New Tuple(Of PointF, Color, Object)(_renderer.To2d(extremePoints.Item1 + (5 * maxPivotVector)), Color.Violet, 3))
        glyphGroup.Add(New Tuple(Of PointF, Color, Object)(_renderer.To2d(extremePoints.Item2 + (5 * minPivotVector)), Color.Violet, 4))

        _glyphs = glyphGroup.ToArray()
    End Sub

    Protected Overrides Sub SetupScale()
        If _renderer IsNot Nothing AndAlso _renderer.Viewport IsNot Nothing Then
            ' The charge scale grows as the view zooms out and never drops below 1. Viewport scale
            ' 20 gives 2; scale 80 gives 0.5, which is clamped to 1.
            _renderer.ChargeScale = System.Math.Max(1.0F, 40.0F / _renderer.Viewport.Scale)
        End If
    End Sub

    Protected Overrides Function CreateRenderer(offset As Double) As SectionRenderer2D
        ' Without a selected ring that has a Ring, the renderer is cleared and Nothing is
        ' returned.
        If _ringSet IsNot Nothing AndAlso _ringSet.SelectedRing IsNot Nothing AndAlso _ringSet.SelectedRing.Ring IsNot Nothing Then
            _ringEntity = _ringSet.SelectedRing

            ' Adjacent rings are refreshed only when the project, scenario and settings are all
            ' there; otherwise the earlier list is kept.
            If _global IsNot Nothing AndAlso _global.ActiveProject IsNot Nothing AndAlso _global.ActiveProject.ActiveScenario IsNot Nothing AndAlso _adjacentRingsSettings IsNot Nothing Then _adjacentRings = FindAdjacentRings(_ringEntity, _global.ActiveProject.ActiveScenario.RingSets, _adjacentRingsSettings.AdjacentRingTolerance)

            If _ringSet.Drill IsNot Nothing Then _angleConverter = _ringSet.Drill.RotationAngularConvention

            ' A missing pivoting region is built here for unlocked rings. A DrillingException is
            ' stored on the ring's ErrorData instead of being thrown, so the renderer is still
            ' created.
            If _ringEntity.PivotingRegion Is Nothing AndAlso _ringEntity.RingSet IsNot Nothing AndAlso _ringEntity.RingSet.DrillPlacementModule IsNot Nothing AndAlso Not _ringEntity.ContainsLockedHoles Then
                Try
                    _ringEntity.PivotingRegion = _ringEntity.RingSet.DrillPlacementModule.SetupDrill(_ringEntity.getPlane(), 0, 0, _ringEntity.ReferencePoint, _ringEntity.Azimuth, _ringSet.Drill IsNot Nothing AndAlso _ringSet.Drill.UseFixedPivots AndAlso _ringEntity.DrillingParameters.IsDrillRegionAlignedReferencePoint)
                Catch ex As DrillingException
                    _ringEntity.ErrorData = ex
                End Try
            End If
            _renderer = New RingRenderer2D(_ringEntity, GetPlane(offset))

            If _renderer IsNot Nothing Then
                ' The remote drilling model is built from the CAD meshes and the ring set's remote
                ' drilling settings. RefreshRemoteDrillingModel rebuilds it the same way.
                _renderer.RemoteDrillingModel = New RemoteDrillingModel(_ringEntity, New AegisMeshList(CADMeshes), Me.RingSet?.DisplaySettings?.RingViewDisplaySettings?.RemoteDrillingSettings)
            End If

            With _renderer
                ' A self-contained control draws from its own origin; otherwise the bounds use the
                ' control's location in its parent.
                .Bounds = (If(ControlSelfContained, New Rectangle(New Point(0, 0), Me.Size), New Rectangle(Me.Location, New Size(Me.Width, Me.Height))))
                .OverlayGrid = SectionRenderer2D.GridOverlyType.ElevationGrid
                ' ApplyOverlaySettings is a member of this control, not of the renderer. It runs
                ' after OverlayGrid is set.
                ApplyOverlaySettings()
                .ShowPrimers = ShowCharges
                .ShowReferenceLine = _showReferenceLine
                .ActiveRing = _ringEntity
                .LightTableRingsAhead = LightTableRingsAhead
                .LightTableRingsAheadLineStyle = LightTableRingsAheadLineStyle
                .LightTableRingsBehind = LightTableRingsBehind
                .LightTableRingsBehindLineStyle = LightTableRingsBehindLineStyle

                .LightTableRingsAheadCharges = LightTableRingsAheadCharges
                .LightTableRingsAheadChargesLineStyle = LightTableRingsAheadChargesLineStyle
                .LightTableRingsBehindCharges = LightTableRingsBehindCharges
                .LightTableRingsBehindChargesLineStyle = LightTableRingsBehindChargesLineStyle

                .PlanOverlayLineStyle = New LineStyle2(PlannedHoleColor, PlannedHoleThickness, PlannedHoleDash)

                .ShowSlotBackground = _showSlotBackground

                .slotHoleOutOfPlaneStyle = _slotHoleOutOfPlaneStyle
                .HoleScale = _holeScale
                .HoleColor = _holeColor

                .HoleLineStyle = _holeLineStyle

                .SurveyedHoleColor = _surveyedHoleColor
                .SurveyedHoleLineStyle = _surveyedHoleLineStyle
                .ReflectView = _flipped
                .SurveyedHoleScale = _surveyedHoleScale

                .ShowLightTableHoles = ShowLightTableHoles
                .ShowPlanOverlay = ShowPlannedHoles

                .AdjacentRings = _adjacentRings
                .AdjacentRingSettings = _adjacentRingsSettings

                .UseDefaultExplosiveColor = False
                .ShowText = _showText

                ' Also a control method, run before ShowCharges is copied onto the renderer.
                ApplyChargeSettings()
                .ShowCharges = _showCharges

                If _displaySettingsCoordinator IsNot Nothing Then
                    .RendererDisplaySettings = _displaySettingsCoordinator.RendererDisplaySettings
                End If
                .ShowPivotPoints = True
                .PivotPointColor = _pivotPointColor
                .ShowHoleCollarPivotLine = _showHoleCollarPivotLine
                .HoleCollarPivotLineColor = _holeCollarPivotLineColor
                .HoleCollarPivotLineScale = _holeScale
                .HoleCollarPivotLineStyle = _holeCollarPivotLineStyle
                .ShowReferencePoint = DebugShowReferencePoint
            End With

            ' A saved scale and centre are applied only to a viewport that exists; each one is
            ' checked separately.
            If _restoreViewport AndAlso _savedViewScale.HasValue Then
                If _renderer IsNot Nothing AndAlso _renderer.Viewport IsNot Nothing Then
                    _renderer.Viewport.Scale = _savedViewScale.Value
                End If
            End If

            If _restoreViewport AndAlso _savedViewCenter.HasValue Then
                If _renderer IsNot Nothing AndAlso _renderer.Viewport IsNot Nothing Then
                    _renderer.Viewport.Center = _savedViewCenter.Value
                End If
            End If

            ' Glyphs are built last because they use _renderer.To2d on the new renderer.
            setupGlyphs()
        Else
            _renderer = Nothing
        End If

        Return _renderer
    End Function

    ''' <summary>
    ''' Rebuilds the remote drilling model and glyphs on the current renderer. Invalidate runs even
    ''' when there is no renderer.
    ''' </summary>
    Private Sub RefreshRemoteDrillingModel(state As Object)
        If _renderer IsNot Nothing Then
            _renderer.RemoteDrillingModel = New RemoteDrillingModel(_ringEntity, New AegisMeshList(CADMeshes), Me.RingSet?.DisplaySettings?.RingViewDisplaySettings?.RemoteDrillingSettings)
            setupGlyphs()
        End If

        Invalidate()
    End Sub

    Protected Overrides Function GetPlane(offset As Double) As CoordinatePlane3
        Dim entt = _ringSet
        ' Viewing plane of the selected ring shifted by offset, or Nothing without a ring set.
        Return If(entt Is Nothing, Nothing, RingEntityCalculations.GetOffsetViewingPlane(entt.SelectedRing, offset))
    End Function

    Protected Overrides Sub RingSetGeometryHandler(sender As Object, e As EventArgs)
        ' Each selection whose object has left the ring or slot is reset through its property, not
        ' its field.
        If _selectedHole IsNot Nothing AndAlso Not _ringEntity.Ring.Holes.Contains(SelectedHole) Then SelectedHole = Nothing

        If _selectedCharge IsNot Nothing Then
            If Not _ringEntity.Ring.Holes.Contains(SelectedCharge.Hole) OrElse Not _selectedCharge.Hole.Charges.Contains(_selectedCharge) Then
                SelectedCharge = Nothing
            End If
        End If

        If _slotSelected AndAlso _ringEntity.Ring.Slot Is Nothing Then
            SlotSelected = False
        End If

        If _selectedSlotDeck IsNot Nothing AndAlso (_ringEntity.Ring.Slot Is Nothing OrElse Not _ringEntity.Ring.Slot.Decks.Contains(_selectedSlotDeck)) Then
            SelectedSlotDeck = Nothing
        End If

        ' Flags the view for rebuilding before the glyphs are recalculated and the control is
        ' repainted.
        _viewUpdateRequired = True
        setupGlyphs()
        Invalidate()
    End Sub

#End Region

End Class
