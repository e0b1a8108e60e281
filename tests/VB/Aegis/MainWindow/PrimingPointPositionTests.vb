Imports System.Reflection
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.SuperGrid
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry
Imports UUBase.Licensing.Entities

Namespace Aegis.MainWindow

    ''' <summary>
    ''' A priming point's place on its charge, with a designer licence held: added by a right click on a charge in the
    ''' ring view's primers mode, and typed in the priming point table's position cell. The ribbon window's charges run
    ''' from 2 m to 9 m down holes 10 m long.
    ''' </summary>
    Public Class PrimingPointPositionTests

        Private Const Flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

        Private Shared Function Designer() As AegisLicense
            Return New AegisLicense() With {.CurrentDesignerLicense = New AegisLicense.DesignerOptions() With {.Basic = True}}
        End Function

        <Fact>
        Public Sub APrimingPointAddedInTheRingViewLandsWhereTheChargeWasClicked()
            Using window As New RibbonWindow(Designer())
                window.Item(Of ButtonItem)("DisplayRingSectionViewButton").RaiseClick()
                Dim view = RibbonWindow.Inner(Of Global.Aegis.HoleLayoutControl)(window.Main)
                DirectCast(view.GetType().GetField("primersButton", Flags).GetValue(view), ButtonItem).RaiseClick()
                view.Refresh()
                Dim charge = window.RingSet.RingEntities(0).Ring.Holes(1).Charges(0)
                ' 5 m down the hole, 3 m into the charge from its collar end.
                Dim clicked = charge.Hole.Polyline.getPointAt(5.0)
                Dim at = view.Renderer.Viewport.Model2DToScreen(view.Renderer.To2d(clicked))
                GetType(Control).GetMethod("OnMouseClick", Flags).Invoke(view, {New MouseEventArgs(MouseButtons.Right, 1, CInt(at.X), CInt(at.Y), 0)})
                Dim menu = DirectCast(view.GetType().GetProperty("ContextMenuBar1", Flags).GetValue(view), ContextMenuBar).Items.OfType(Of Global.Aegis.HoleLayoutContextMenu)().Single()
                Dim add = menu.SubItems.OfType(Of ButtonItem)().Single(Function(i) i.Text = "Add Priming Point")
                Assert.True(add.Enabled)
                add.RaiseClick()

                Dim point = charge.primingPoints.Single()
                Assert.Equal(5.0, point.distanceToCollar, 1)
                Assert.True(Point3.distanceBetween(clicked, point.Position) < 0.1)
                ' It is drawn where it was put: the view finds it there.
                view.Refresh()
                Assert.Same(point, view.Renderer.GetPrimerNearest(at.X, at.Y))
            End Using
        End Sub

        <Fact>
        Public Sub ThePrimingPointTableTakesAPositionOnTheChargeInTheUnitItShows()
            Using window As New RibbonWindow(Designer())
                Dim ring = window.RingSet.RingEntities(0)
                Dim charge = ring.Ring.Holes(1).Charges(0)
                window.Settings.Actions.AddNewPrimingPoint(window.Main, ring, charge, 1.0)
                Dim point = charge.primingPoints.Single()
                window.Item(Of ButtonItem)("btn_priming_point_grid_view").RaiseClick()
                ring.SelectedCharge = charge
                Application.DoEvents()
                Dim table = RibbonWindow.Inner(Of SuperGridControl)(RibbonWindow.Inner(Of Global.Aegis.PrimingPointGrid)(window.Main))
                table.Refresh()
                Dim cell = DirectCast(table.PrimaryGrid.Rows.Single(), GridRow).Cells.Cast(Of GridCell)().Single(Function(c) c.GridColumn.DataPropertyName = Global.Aegis.PrimingPointGridBindingRow.PI_POSITION)
                ' A refusal is told in a message, which is closed.
                Dim refusals As New List(Of String)
                Dim answering = Function() ModalDialogs.Answer(Function(f) f.GetType().Name = "MessageBoxForm", Sub(message)
                                                                                                                   refusals.Add(message.Text)
                                                                                                                   message.Close()
                                                                                                               End Sub)

                ' The distance from the hole's collar, in metres as the project is: 1 m up from the charge's toe at 9 m.
                Using answering()
                    Assert.Equal("8", Global.Tests.CalteNor.UnitCellTests.TypeInto(table, cell, "8.5"))
                End Using
                Assert.Empty(refusals)
                Assert.Equal(8.5, point.distanceToCollar, 6)
                ' Above the charge's collar, though in the hole: refused.
                Using answering()
                    Global.Tests.CalteNor.UnitCellTests.TypeInto(table, cell, "1.5")
                End Using
                Assert.Single(refusals)
                Assert.Equal(8.5, point.distanceToCollar, 6)
            End Using
        End Sub

    End Class

End Namespace
