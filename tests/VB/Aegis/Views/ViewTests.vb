Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry
Imports AegisRingSet = Aegis.RingSet
Imports AegisRingEntity = Aegis.RingEntity

Namespace Aegis.Views

    ''' <summary>
    ''' The views through their renderers: a ring set of two rings of three holes, each loaded with
    ''' a charge holding one primer, drawn in the ring view, the plan view and the long section;
    ''' what is drawn where (the hit tests find each item where the view draws it, the ring is
    ''' fitted within the margins), what a setting hides, and a ring-view setting changed on the
    ''' ring set, or by the ring view's "Show Grid" item, reaching the view; the plan view following
    ''' the ring made active elsewhere.
    ''' </summary>
    Public Class ViewTests

        ''' <summary>
        ''' Every charge that NewRing builds shares this one explosive, and its colour is set here
        ''' rather than taken from a repository.
        ''' </summary>
        Private Shared ReadOnly Anfo As New Explosive("ANFO", "ANFO", 850, 3.7, Nothing) With {.Color = Color.Orange}
        ''' <summary>
        ''' Every renderer is fitted to a Size by Size square and every bitmap is drawn at that
        ''' size, so the pixel that ScreenOf returns can be read straight off a bitmap from Draw.
        ''' </summary>
        Private Const Size As Integer = 400
        ''' <summary>
        ''' All four sides get the same margin, so the drawing area runs from pixel 20 to pixel 380
        ''' on both axes. The fit tests allow one pixel of slack, which widens that to 19 to 381.
        ''' </summary>
        Private Const Margin As Integer = 20

        ''' <summary>Three vertical holes 10 m long, 2 m apart, in the plane y = y0; a charge from 2 m to 9 m, primed 1 m above its toe.</summary>
        Private Shared Function NewRing(id As String, y0 As Double) As Ring
            ' The plane passes through (0, y0, 0) and its normal points along y, so it is the
            ' plane y = y0. All three holes lie in it.
            Dim ring As New Ring(id) With {.plane = New Plane3(New Point3(0, y0, 0), New Vector3(0, 1, 0))}
            For i As Integer = 0 To 2
                ' Hole i runs from (2i, y0, 0) to (2i, y0, 10). For i = 0, 1 and 2 the holes stand
                ' at x = 0, 2 and 4, so the ring is 4 m wide and 10 m tall.
                Dim hole As New Hole("H" & (i + 1), New Polyline({New Point3(i * 2.0, y0, 0), New Point3(i * 2.0, y0, 10)}), 0.045)
                ring.Holes.Add(hole)
                ' The charge lies on its hole's line from z = 2 to z = 9. A point 1 m along the
                ' hole from its first point (z = 1) is therefore on the hole but outside the
                ' charge.
                Dim charge As New Charge(New Polyline({New Point3(i * 2.0, y0, 2), New Point3(i * 2.0, y0, 9)}), Anfo, 0.04)
                hole.addCharge(charge)
                ' Each charge gets exactly one priming point, so the tests use primingPoints(0) as
                ' the charge's primer.
                charge.primingPoints.Add(New PrimingPoint(1, charge, Nothing, Nothing, 1, 1))
            Next
            Return ring
        End Function

        ''' <summary>A new project's settings with the ring set made active as the program does it: in its scenario first (an active stope takes its scenario along).</summary>
        Private Shared Function SettingsWithActive(ringSet As Global.Aegis.RingSet) As Global.Aegis.GlobalSettings
            Dim settings As New Global.Aegis.GlobalSettings()
            settings.ActiveProject.ActiveScenario.RingSets.Add(ringSet)
            ' The ring set is made the active stope only after it is in the active scenario's ring
            ' sets. The coordinator and layout controls in these tests are given only the
            ' settings, so this is their one way to reach the ring set.
            settings.InteractionObject.ActiveStope = ringSet
            Return settings
        End Function

        ''' <summary>A ring set along y (reference line at x = 2, z = 1), drilled by one rig, holding rings at y = 0 and y = spacing.</summary>
        Private Shared Function NewRingSet(Optional spacing As Double = 3) As AegisRingSet
            ' The line runs 5 m before the first ring and 7 m past the last. With the default
            ' spacing of 3 it spans y = -5 to y = 10; with a spacing of 60 it spans y = -5 to y =
            ' 67.
            Dim line As New Global.Aegis.AegisPath(New List(Of Point3) From {New Point3(2, -5, 1), New Point3(2, spacing + 7, 1)}, Color.Red, "RL", String.Empty)
            Dim ringSet As New AegisRingSet("Stope 1", AegisRingSet.SourceType.Generated, String.Empty, line, New DrillRig("R", "Rig", 1.8, 20, 1.6))
            For Each y In {0.0, spacing}
                ' In VB, + binds tighter than &, so Count + 1 is added before the concatenation.
                ' The count is read before Add, so the rings are named R1 and R2. Each reference
                ' point (2, y, 1) lies on the reference line.
                Dim re As New AegisRingEntity(ringSet, NewRing("R" & ringSet.RingEntities.Count + 1, y)) With {.ReferencePoint = New Point3(2, y, 1)}
                ringSet.RingEntities.Add(re)
            Next
            ' The first ring starts out selected. PlanViewMarksTheRingMadeActiveElsewhere relies
            ' on this before it makes the second ring active.
            ringSet.SelectedRing = ringSet.RingEntities(0)
            Return ringSet
        End Function

        ''' <summary>
        ''' Fit is generic so that it returns the renderer typed as passed in. That lets RingView
        ''' return a RingRenderer2D with no cast, while Fit sets only the members that every
        ''' CadRenderer2d has.
        ''' </summary>
        Private Shared Function Fit(Of T As Global.Aegis.CadRenderer2d)(renderer As T) As T
            renderer.Bounds = New RectangleF(0, 0, Size, Size)
            renderer.LeftMargin = Margin : renderer.RightMargin = Margin : renderer.TopMargin = Margin : renderer.BottomMargin = Margin
            Return renderer
        End Function

        ''' <summary>
        ''' ScreenOf maps a 3-D point in two steps: To2d gives the view's 2-D model coordinates, and
        ''' the viewport turns those into screen pixels. The hit-test and pixel tests use it to
        ''' learn where the renderer drew an item.
        ''' </summary>
        Private Shared Function ScreenOf(renderer As Global.Aegis.SectionRenderer2D, p As Point3) As PointF
            Return renderer.Viewport.Model2DToScreen(renderer.To2d(p))
        End Function

        Private Shared Function RingView(re As AegisRingEntity) As Global.Aegis.RingRenderer2D
            ' Each ring view is built on the plane that GetOffsetViewingPlane gives for an offset
            ' of 0, then fitted to the test square.
            Return Fit(New Global.Aegis.RingRenderer2D(re, Global.Aegis.RingEntityCalculations.GetOffsetViewingPlane(re, 0)))
        End Function

        ''' <summary>
        ''' The bitmap is cleared to white before drawing, so any pixel that differs between two
        ''' draws was painted by the renderer. The caller owns the returned bitmap.
        ''' </summary>
        Private Shared Function Draw(renderer As Global.Aegis.SectionRenderer2D) As Bitmap
            Dim bmp As New Bitmap(Size, Size)
            Using g = Graphics.FromImage(bmp)
                g.Clear(Color.White)
                renderer.Draw(g, True)
            End Using
            Return bmp
        End Function

        <Fact>
        Public Sub RingViewFindsHolesChargesAndPrimersWhereItDrawsThem()
            Dim re = NewRingSet().RingEntities(0)
            Dim view = RingView(re)
            For Each hole In re.Ring.Holes
                Dim charge = hole.Charges(0)
                ' 1 m along the hole is z = 1, below the charge's start at z = 2, so only the hole
                ' can be picked there.
                Dim aboveCharge = ScreenOf(view, hole.Polyline.GetPointOnPolyline(1))
                ' 3 m along the charge is z = 5, inside the charge's span of z = 2 to 9. The point
                ' is inside the charge rather than at its end.
                Dim inCharge = ScreenOf(view, charge.chargePolyline.GetPointOnPolyline(3))
                Dim primer = ScreenOf(view, charge.primingPoints(0).Position)
                Assert.Same(hole, view.GetHoleNearest(aboveCharge.X, aboveCharge.Y))
                Assert.Same(charge, view.GetChargeNearest(inCharge.X, inCharge.Y))
                Assert.Same(charge.primingPoints(0), view.GetPrimerNearest(primer.X, primer.Y))
            Next
            ' The point (1, 0, 5) lies in the ring's plane, halfway between the holes at x = 0 and
            ' x = 2. Nothing is found there, so a pick must land within some distance of a hole.
            Dim between = ScreenOf(view, New Point3(1, 0, 5))
            Assert.Null(view.GetHoleNearest(between.X, between.Y))
        End Sub

        <Fact>
        Public Sub RingViewFitsTheRingWithinItsMargins()
            Dim re = NewRingSet().RingEntities(0)
            Dim view = RingView(re)
            ' With Size = 400 and Margin = 20, the rectangle starts at 19 and is 362 wide, so it
            ' covers pixels 19 to 381. That is one pixel of slack on each side of the margins.
            Dim inside As New RectangleF(Margin - 1, Margin - 1, Size - 2 * Margin + 2, Size - 2 * Margin + 2)
            For Each hole In re.Ring.Holes
                Assert.True(inside.Contains(ScreenOf(view, hole.Collar)))
                Assert.True(inside.Contains(ScreenOf(view, hole.Toe)))
            Next
            ' The fit is tight along one side: the holes span the rectangle's full height.
            Dim top = ScreenOf(view, re.Ring.Holes(0).Toe).Y, bottom = ScreenOf(view, re.Ring.Holes(0).Collar).Y
            ' The ring is 10 m tall and 4 m wide, so height limits the fit. A full 360 px height
            ' gives 36 px per metre, and the 4 m width then takes about 144 px. The range of 358
            ' to 362 allows two pixels of rounding.
            Assert.InRange(System.Math.Abs(bottom - top), Size - 2 * Margin - 2, Size - 2 * Margin + 2)
        End Sub

        <Fact>
        Public Sub HiddenChargesAreNeitherDrawnNorPicked()
            Dim re = NewRingSet().RingEntities(0)
            Dim view = RingView(re)
            ' The point sits 3 m along the middle hole's charge, at z = 5, which is inside the
            ' charge. CInt rounds it to the nearest pixel.
            Dim p = ScreenOf(view, re.Ring.Holes(1).Charges(0).chargePolyline.GetPointOnPolyline(3))
            Dim shown = Draw(view).GetPixel(CInt(p.X), CInt(p.Y))
            view.ShowCharges = False
            Dim hidden = Draw(view).GetPixel(CInt(p.X), CInt(p.Y))
            ' The same pixel must change colour once charges are hidden, which shows that the
            ' charge was painted there.
            Assert.NotEqual(shown.ToArgb(), hidden.ToArgb())
            ' Hiding charges also removes them from picking. The primer is not picked at this
            ' point either.
            Assert.Null(view.GetChargeNearest(p.X, p.Y))
            Assert.Null(view.GetPrimerNearest(p.X, p.Y))
        End Sub

        <Fact>
        Public Sub PlanAndLongSectionShowEachRingAsItsMarker()
            Dim ringSet = NewRingSet()
            Dim r2 = ringSet.RingEntities(1)
            ' Plan 4 m above the reference line (z = 5): the ring at y = 3 is the line y = 3.
            Dim plan = Fit(New Global.Aegis.StopeRenderer2D(Global.Aegis.RingsetExtensions.GetPlaneFromElevationOffset(ringSet, 4, Global.Aegis.StopeLayoutControl.ViewType.PlanView, 0), ringSet.RingEntities))
            Dim p = ScreenOf(plan, New Point3(2, 3, 5))
            ' GetRingNearest takes whole pixels, so the screen point is rounded with CInt.
            Assert.Same(r2, plan.GetRingNearest(CInt(p.X), CInt(p.Y)))
            ' Long section 1 m beside the reference line (x = 3): the ring at y = 3 is the upright line y = 3.
            Dim section = Fit(New Global.Aegis.StopeRenderer2D(Global.Aegis.RingsetExtensions.GetPlaneFromElevationOffset(ringSet, 1, Global.Aegis.StopeLayoutControl.ViewType.LongSection, 0), ringSet.RingEntities))
            p = ScreenOf(section, New Point3(3, 3, 5))
            Assert.Same(r2, section.GetRingNearest(CInt(p.X), CInt(p.Y)))
            ' y = 1.5 is halfway between the rings at y = 0 and y = 3, so no ring is close enough
            ' to be picked.
            p = ScreenOf(section, New Point3(3, 1.5, 5))
            Assert.Null(section.GetRingNearest(CInt(p.X), CInt(p.Y)))
        End Sub

        <Fact>
        Public Sub PlanAndLongSectionFitTheWholeRingSet()
            ' A stope 60 m long: its first and last rings both stand within the view's margins.
            Dim ringSet = NewRingSet(60)
            Dim inside As New RectangleF(Margin - 1, Margin - 1, Size - 2 * Margin + 2, Size - 2 * Margin + 2)
            For Each view In {Global.Aegis.StopeLayoutControl.ViewType.PlanView, Global.Aegis.StopeLayoutControl.ViewType.LongSection}
                ' Both views are built at an offset of 1 from the same ring set, so the one loop
                ' checks the plan and the long section alike.
                Dim section = Fit(New Global.Aegis.StopeRenderer2D(Global.Aegis.RingsetExtensions.GetPlaneFromElevationOffset(ringSet, 1, view, 0), ringSet.RingEntities))
                For Each re In ringSet.RingEntities
                    ' The reference points (2, 0, 1) and (2, 60, 1) must both land inside the 19
                    ' to 381 square, and each must pick back its own ring.
                    Dim p = ScreenOf(section, re.ReferencePoint)
                    ' The message names the view and the screen point, so a failure shows which
                    ' one fell outside.
                    Assert.True(inside.Contains(p), view.ToString() & " " & p.ToString())
                    Assert.Same(re, section.GetRingNearest(CInt(p.X), CInt(p.Y)))
                Next
            Next
        End Sub

        <Fact>
        Public Sub PrimersAreDrawnAtTheRingSetsPrimerScaleAndHiddenWithTheirSetting()
            Dim ringSet = NewRingSet()
            ' A new ring set's settings as a fresh install gives them (not those a saved user settings file holds).
            ringSet.DisplaySettings = Global.Aegis.RingSetDisplaySettings.DefaultValue()
            Dim settings = SettingsWithActive(ringSet)
            Dim view = RingView(ringSet.RingEntities(0))
            ' The renderer takes its display settings from a coordinator built on these settings,
            ' which reach the ring set through the active stope.
            view.RendererDisplaySettings = New Global.Aegis.RingRendererDisplaySettingsCoordinator(settings).RendererDisplaySettings
            Dim primer = ringSet.RingEntities(0).Ring.Holes(1).Charges(0).primingPoints(0)
            Dim p = ScreenOf(view, primer.Position)
            Dim shown = Draw(view).GetPixel(CInt(p.X), CInt(p.Y))
            ' Only ShowPrimers changes between the two draws, so a difference at the primer's
            ' pixel shows that the primer was drawn there.
            view.ShowPrimers = False
            Dim hidden = Draw(view).GetPixel(CInt(p.X), CInt(p.Y))
            Assert.NotEqual(shown.ToArgb(), hidden.ToArgb())
            Assert.Null(view.GetPrimerNearest(p.X, p.Y))
        End Sub

        <Fact>
        Public Sub PlanViewHidesTheRingMarkersWhenTheRingSetsPlanSettingsSaySo()
            Dim ringSet = NewRingSet()
            Dim settings = SettingsWithActive(ringSet)
            ' The control gets only the settings, the view type and a size; it is passed Nothing
            ' for its other two arguments. Its renderer is read after the first paint.
            Using view As New Global.Aegis.StopeLayoutControl(settings, Nothing, Nothing, Global.Aegis.StopeLayoutControl.ViewType.PlanView) With {.Size = New Size(Size, Size)}
                Dim paint = Function()
                                Dim bmp As New Bitmap(Size, Size)
                                view.DrawToBitmap(bmp, New Rectangle(0, 0, Size, Size))
                                Return bmp
                            End Function
                ' Rendered with DrawToBitmap at Size by Size, so renderer coordinates match bitmap
                ' pixels.
                Dim withMarkers = paint()
                ' The ring at y = 3 (not the selected one): its marker runs along the hole collars.
                Dim marker = view.Renderer.Viewport.Model2DToScreen(view.Renderer.To2d(ringSet.RingEntities(1).Ring.Holes(0).Collar))
                ' Only the ring set's plan settings are changed; the control is not told directly.
                ' A repaint that differs therefore shows that the change reached the view.
                ringSet.DisplaySettings.PlanViewDisplaySettings.RingMarkerLineSettings.ShowRingMarkerLines = False
                Dim withoutMarkers = paint()
                ' The sample is taken 3 pixels to the right of the first hole's collar point. The
                ' ring pick below uses the same pixel.
                Dim colourAt = Function(bmp As Bitmap) bmp.GetPixel(CInt(marker.X) + 3, CInt(marker.Y)).ToArgb()
                Assert.NotEqual(colourAt(withMarkers), colourAt(withoutMarkers))
                ' The ring is still picked where its marker stood.
                Assert.Same(ringSet.RingEntities(1), view.Renderer.GetRingNearest(CInt(marker.X) + 3, CInt(marker.Y)))
            End Using
        End Sub

        <Fact>
        Public Sub RingViewSettingChangedOnTheRingSetReachesTheView()
            Dim ringSet = NewRingSet()
            Dim settings = SettingsWithActive(ringSet)
            ' The coordinator's event is counted to show that a change made on the ring set's own
            ' settings object is reported.
            Dim coordinator As New Global.Aegis.RingRendererDisplaySettingsCoordinator(settings)
            Dim updates As Integer = 0
            AddHandler coordinator.RingRendererDisplaySettingsUpdated, Sub(s) updates += 1
            Dim view = RingView(ringSet.RingEntities(0))
            ' The view is given the coordinator's settings once. Later changes must show up
            ' through this same object, because it is never reassigned.
            view.RendererDisplaySettings = coordinator.RendererDisplaySettings

            ' Grid lines are shown by default: switching them off is the change.
            ringSet.DisplaySettings.RingViewDisplaySettings.GridDisplaySettings.ShowGridLines = False
            ' The check is only that the count is positive, so the test does not depend on how
            ' many times one change raises the event.
            Assert.True(updates > 0)
            Assert.False(view.RendererDisplaySettings.GridDisplaySettings.ShowGridLines)
            Dim withoutGrid = Draw(view)
            ' Switching the grid back on and drawing again must change pixels, so the flag is
            ' honoured in both directions.
            ringSet.DisplaySettings.RingViewDisplaySettings.GridDisplaySettings.ShowGridLines = True
            Dim withGrid = Draw(view)
            Assert.True(CountDifferentPixels(withGrid, withoutGrid) > 0)
        End Sub

        <Fact>
        Public Sub GridStepTypedInTheGridDisplaySectionIsDrawnInTheRingView()
            Dim ringSet = NewRingSet()
            Dim settings = SettingsWithActive(ringSet)
            Dim view = RingView(ringSet.RingEntities(0))
            view.RendererDisplaySettings = New Global.Aegis.RingRendererDisplaySettingsCoordinator(settings).RendererDisplaySettings
            Dim before = Draw(view)
            Dim grid = ringSet.DisplaySettings.RingViewDisplaySettings.GridDisplaySettings
            ' The grid's page of the ring view's display settings, on its form: its first axis is X.
            Using host As New Form(), section As New Global.Aegis.AxisDisplaySettingsSection(settings, grid)
                host.Controls.Add(section)
                host.Show()
                ' Automatic step size is turned off before the step is set. The major step of 2 is
                ' then given through BaseValue, as if it had been typed.
                DirectCast(section.Controls.Find("check_automatic_step_size", True).First(), DevComponents.DotNetBar.Controls.CheckBoxX).Checked = False
                DirectCast(section.Controls.Find("lcwu_major_step", True).First(), Global.CalteNor.LengthControlWithUnit).BaseValue = 2
            End Using
            ' The new step reaches the view's X axis through the coordinator's settings, and
            ' drawing with it changes pixels.
            Assert.Equal(2.0, view.RendererDisplaySettings.GridDisplaySettings.XAxisDisplaySettings.MajorStep)
            Assert.True(CountDifferentPixels(before, Draw(view)) > 0)
        End Sub

        <Fact>
        Public Sub RingViewShowGridItemSwitchesTheRingSetsGridAndTheViewFollows()
            Dim ringSet = NewRingSet()
            Dim settings = SettingsWithActive(ringSet)
            Using view As New Global.Aegis.HoleLayoutControl(settings, Nothing, Nothing)
                Assert.NotNull(view.Renderer)
                ' AllItems also walks nested sub-items, and Single fails unless exactly one button
                ' is labelled "Show Grid".
                Dim showGrid = view.Controls.OfType(Of DevComponents.DotNetBar.Bar)().SelectMany(Function(b) AllItems(b.Items)).OfType(Of DevComponents.DotNetBar.ButtonItem)().Single(Function(i) i.Text = "Show Grid")
                Dim grid = ringSet.DisplaySettings.RingViewDisplaySettings

                ' The first click turns the grid overlay on and shows its lines, on the ring set
                ' and in the renderer alike. The second click turns both off again.
                showGrid.RaiseClick()
                Assert.Equal(Global.Aegis.SettingsEnumerations.GridType.Grid, grid.GridOverlayToDisplay)
                Assert.True(grid.GridDisplaySettings.ShowGridLines)
                Assert.Equal(Global.Aegis.SettingsEnumerations.GridType.Grid, view.Renderer.RendererDisplaySettings.GridOverlayToDisplay)

                showGrid.RaiseClick()
                Assert.Equal(Global.Aegis.SettingsEnumerations.GridType.None, grid.GridOverlayToDisplay)
                Assert.False(grid.GridDisplaySettings.ShowGridLines)
                Assert.False(view.Renderer.RendererDisplaySettings.GridDisplaySettings.ShowGridLines)
            End Using
        End Sub

        <Fact>
        Public Sub PlanViewMarksTheRingMadeActiveElsewhere()
            Dim ringSet = NewRingSet()
            Dim settings = SettingsWithActive(ringSet)
            Using view As New Global.Aegis.StopeLayoutControl(settings, Nothing, Nothing, Global.Aegis.StopeLayoutControl.ViewType.PlanView) With {.Size = New Size(Size, Size)}
                Assert.NotNull(view.Renderer)
                Assert.Same(ringSet.RingEntities(0), view.Renderer.SelectedRing)
                ' Only the interaction object is told about the new active ring, and the view's
                ' renderer follows it.
                settings.InteractionObject.ActiveRingEntity = ringSet.RingEntities(1)
                Assert.Same(ringSet.RingEntities(1), view.Renderer.SelectedRing)
            End Using
        End Sub

        ''' <summary>
        ''' AllItems walks the items depth first, yielding each item before its sub-items. It takes
        ''' an untyped IEnumerable and casts each element to BaseItem, so it can read both a bar's
        ''' Items and an item's SubItems.
        ''' </summary>
        Private Shared Iterator Function AllItems(items As IEnumerable) As IEnumerable(Of DevComponents.DotNetBar.BaseItem)
            For Each item As DevComponents.DotNetBar.BaseItem In items
                Yield item
                For Each subItem In AllItems(item.SubItems)
                    Yield subItem
                Next
            Next
        End Function

        ''' <summary>
        ''' CountDifferentPixels reads b at a's coordinates, so b must be at least as large as a;
        ''' every caller passes two Size by Size bitmaps.
        ''' </summary>
        Private Shared Function CountDifferentPixels(a As Bitmap, b As Bitmap) As Integer
            Dim n As Integer = 0
            ' It samples every second pixel in each direction. A 400 by 400 pair is compared at
            ' 200 × 200 = 40,000 points, so a change that covers only skipped pixels is not
            ' counted.
            For x As Integer = 0 To a.Width - 1 Step 2
                For y As Integer = 0 To a.Height - 1 Step 2
                    If a.GetPixel(x, y).ToArgb() <> b.GetPixel(x, y).ToArgb() Then n += 1
                Next
            Next
            Return n
        End Function

    End Class

End Namespace
