Imports System.Reflection
Imports DevComponents.DotNetBar
Imports UUBase.Common.Core

Namespace Aegis.MainWindow

    ''' <summary>The ring view's right-click menus, on the ribbon window's first ring (holes 10 m long up from x = 0, 2 and 4 m).</summary>
    Public Class RingViewMenusTests

        ''' <summary>
        ''' Non-public instance members: the view's mouse handler, its menu bar, its primers button
        ''' and the menu's delete entry are all reached by reflection.
        ''' </summary>
        Private Const Flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

        ''' <summary>
        ''' Shows the ring section view from its ribbon button and pumps messages before finding the
        ''' view inside the main window; the view is refreshed before it is used.
        ''' </summary>
        Private Shared Function RingView(window As RibbonWindow) As Global.Aegis.HoleLayoutControl
            window.Item(Of ButtonItem)("DisplayRingSectionViewButton").RaiseClick()
            Application.DoEvents()
            Dim view = RibbonWindow.Inner(Of Global.Aegis.HoleLayoutControl)(window.Main)
            view.Refresh()
            Return view
        End Function

        ''' <summary>A right click in the ring view at a point of the ring; the menu it opens.</summary>
        Private Shared Function RightClick(view As Global.Aegis.HoleLayoutControl, at As Global.UUBase.Common.Math.Geometry.Point3) As Global.Aegis.HoleLayoutContextMenu
            ' The model point goes through the renderer's 2D projection and then the viewport to a
            ' screen pixel, rounded to whole pixels, so the click lands on that point of the ring.
            Dim screen = Point.Round(view.Renderer.Viewport.Model2DToScreen(view.Renderer.To2d(at)))
            ' OnMouseClick is protected on Control, so it is invoked by reflection with a single
            ' right-button click at that pixel instead of real mouse input.
            GetType(Control).GetMethod("OnMouseClick", Flags).Invoke(view, {New MouseEventArgs(MouseButtons.Right, 1, screen.X, screen.Y, 0)})
            Dim bar = DirectCast(view.GetType().GetProperty("ContextMenuBar1", Flags Or BindingFlags.Public).GetValue(view), ContextMenuBar)
            ' The last context menu of this type among the bar's items is taken as the one this
            ' click opened.
            Return bar.Items.OfType(Of Global.Aegis.HoleLayoutContextMenu)().Last()
        End Function

        <Fact>
        Public Sub TheMenuOfASelectedHoleHoldsEachOfItsEntriesOnce()
            Using window As New RibbonWindow()
                Dim view = RingView(window)
                ' Holes(1) is the middle hole (x = 2 m), and getPointAt(5.0) is halfway up its 10
                ' m line, so the click falls on the hole and should select it.
                Dim hole = window.RingSet.RingEntities(0).Ring.Holes(1)
                Dim menu = RightClick(view, hole.Polyline.getPointAt(5.0))
                Assert.Same(hole, window.RingSet.RingEntities(0).SelectedHole)
                Dim entries = menu.SubItems.Cast(Of BaseItem)().ToList()
                ' Equal counts mean that no entry object is listed twice.
                Assert.Equal(entries.Count, entries.Distinct().Count())
            End Using
        End Sub

        <Fact>
        Public Sub DeletingTheOnlyPrimingPointOfAChargeInABlastIsRefused()
            Using window As New RibbonWindow()
                Dim blast As New Global.Aegis.Blast("B1")
                window.Settings.ActiveProject.ActiveScenario.Blasts.Add(blast)
                Dim charge = window.RingSet.RingEntities(0).Ring.Holes(1).Charges(0)
                charge.BlastId = blast.Index
                ' The charge is in a blast and has exactly one priming point, which is the case
                ' where deletion is refused.
                charge.primingPoints.Add(New PrimingPoint(1, charge, Nothing, Nothing, 1, 1))
                Dim view = RingView(window)
                ' The view's private primers button is clicked and the view is refreshed before
                ' the priming point's position is right-clicked.
                DirectCast(view.GetType().GetField("primersButton", Flags).GetValue(view), ButtonItem).RaiseClick()
                view.Refresh()
                ' The priming point's menu, and its delete entry.
                Dim menu = RightClick(view, charge.primingPoints(0).Position)
                ' The menu's private delete entry must be among the items it shows.
                Dim delete = DirectCast(GetType(Global.Aegis.HoleLayoutContextMenu).GetField("removePrimingPoints", Flags).GetValue(menu), ButtonItem)
                Assert.Contains(delete, menu.SubItems.Cast(Of BaseItem)())
                Dim refusals As New List(Of String)
                ' The refusal comes as a message box; the answer records its text and closes it so
                ' that RaiseClick can return, and leaving the Using block stops the wait if no box
                ' came.
                Using ModalDialogs.Answer(Function(f) f.GetType().Name = "MessageBoxForm", Sub(message)
                                                                                              refusals.Add(message.Text)
                                                                                              message.Close()
                                                                                          End Sub)
                    delete.RaiseClick()
                End Using
                Assert.Single(refusals)
                ' Exactly one refusal was shown, and the priming point is still there.
                Assert.Single(charge.primingPoints)
            End Using
        End Sub

        <Fact>
        Public Sub TheStandaloneMenuOpensAtTheScreenPointGiven()
            Using window As New RibbonWindow()
                Dim view = RingView(window)
                ' The ring's menu, clear of the holes.
                Dim menu = RightClick(view, New Global.UUBase.Common.Math.Geometry.Point3(-3, 0, 1))
                Dim at = view.PointToScreen(New Point(30, 30))
                menu.ShowStandalone(view, at, False)
                ' The first sub item's private View field is its ToolStripItem, and that item's
                ' owner is the drop-down the menu is shown as.
                Dim strip = DirectCast(DirectCast(GetType(BaseItem).GetField("View", Flags).GetValue(menu.SubItems(0)), ToolStripItem).Owner, ToolStripDropDown)
                Try
                    Assert.Equal(at, strip.Bounds.Location)
                Finally
                    ' The drop-down is closed in Finally so that it stays open after neither a
                    ' passed nor a failed assert.
                    strip.Close()
                End Try
            End Using
        End Sub

    End Class

End Namespace
