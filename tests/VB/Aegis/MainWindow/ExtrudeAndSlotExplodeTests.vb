Imports DevComponents.DotNetBar

Namespace Aegis.MainWindow

    ''' <summary>A stope extruded along a drive's line, and a ring's slot exploded from the ring view.</summary>
    Public Class ExtrudeAndSlotExplodeTests

        ''' <summary>
        ''' These flags reach protected instance members such as OnClick and
        ''' OnSelectionChangeCommitted, which the tests call by reflection to raise what a real
        ''' click or pick would.
        ''' </summary>
        Private Shared ReadOnly Flags As Reflection.BindingFlags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic

        <Fact>
        Public Sub ExtrudingAlongAnImportedLineKeepsTheTypedSectionAsAStopeOnOk()
            ' The GUID folder lets the file keep a fixed name. "Drive 31", the name without its
            ' extension, is the text the line is picked by below.
            Dim folder = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"))
            Dim file = IO.Path.Combine(IO.Directory.CreateDirectory(folder).FullName, "Drive 31.str")
            ' One Surpac string (number, Y, X, Z): 10 m north.
            IO.File.WriteAllLines(file, {"drive,01-Jan-20,,", "1,0,0,0,", "1,10,0,0,", "0,0,0,0,"})
            Using window As New RibbonWindow()
                ' As the project tree's polyline folder offers it (Main.ProjectTreeNodeActions.vb): the file picked, then OK.
                Dim import As New Global.Aegis.ImportPolylineForm(window.Settings)
                window.Main.ShowChildForm(import)
                ' The file answer is set up before the text box click that needs it.
                ModalDialogs.PickFile(file)
                GetType(Control).GetMethod("OnClick", Flags).Invoke(import.Controls.Find("fileNameStromaTextbox", True).Single(), {EventArgs.Empty})
                DirectCast(import.Controls.Find("okButton", True).Single(), Button).PerformClick()

                Dim form = window.Click(Of Global.Aegis.ExtrudeStopeAlongReferenceLine2)("ExtrudeAlongReferenceLineMenuItem")
                Dim lines = DirectCast(form.Controls.Find("ReferenceLineCombobox", True).Single(), ComboBox)
                ' Picked, the line is extruded at once at the window's starting section (0 x 0).
                lines.SelectedIndex = lines.Items.Cast(Of ButtonItem)().ToList().FindIndex(Function(i) i.Text = "Drive 31")
                ' Setting SelectedIndex in code does not raise SelectionChangeCommitted, which
                ' WinForms raises only for a user's change, so the event is raised by reflection.
                GetType(ComboBox).GetMethod("OnSelectionChangeCommitted", Flags).Invoke(lines, {EventArgs.Empty})
                RingSetCreationTests.TypeInto(form.Controls.Find("StopeWidthTextbox", True).Single(), "4")
                RingSetCreationTests.TypeInto(form.Controls.Find("StopeHeightTextbox", True).Single(), "5")
                ' OK asks for the mesh's name.
                ModalDialogs.Answer(Function(f) f.Modal, Sub(f)
                                                            RibbonWindow.Inner(Of TextBox)(f).Text = "Stope 31"
                                                            f.AcceptButton.PerformClick()
                                                        End Sub)
                ' The name answer is registered before OK because OK opens the name prompt.
                DirectCast(form.Controls.Find("OkButton", True).Single(), Button).PerformClick()

                Assert.Empty(Application.OpenForms.OfType(Of Global.Aegis.ExtrudeStopeAlongReferenceLine2)())
                ' Single fails unless exactly one mesh of the stope outline type exists.
                Dim stope = window.Settings.ActiveProject.CADMeshes.OfType(Of Global.Aegis.AegisMesh)().Single(Function(m) m.Type = Global.Aegis.AegisMesh.MeshType.StopeOutline)
                Assert.Equal("Stope 31", stope.Id)
                ' The section, 4 wide and 5 high, is swept along the 10 m string: 4 × 5 × 10 =
                ' 200, checked to 3 decimals.
                Assert.Equal(4 * 5 * 10, stope.volume, 3)
                Dim box = stope.BoundingBox
                ' The extents are rounded to 3 places so floating error cannot break the exact
                ' compare. The string runs along Y from 0 to 10, so the expected extents are X 4,
                ' Y 10 and Z 5.
                Assert.Equal({4.0, 10.0, 5.0}, {box.Item2.X - box.Item1.X, box.Item2.Y - box.Item1.Y, box.Item2.Z - box.Item1.Z}.Select(Function(d) Math.Round(d, 3)))
            End Using
            IO.Directory.Delete(folder, True)
        End Sub

        <Fact>
        Public Sub SlotOfASavedPatternExplodesFromTheRingViewIntoARingOfItsHoles()
            Using window As New RibbonWindow()
                ' Dividing by 2000 halves the diameter and scales it by 1/1000, so a diameter of
                ' 90 gives 0.045.
                Dim radius = window.Rig.AvailableHoleDiameters(0).HoleDiameter / 2000
                ' The GUID makes the pattern's Id unique, so the menu lookup by text below finds
                ' exactly one entry.
                Dim pattern As New Global.UUBase.Common.Core.SlotPattern("Cut " & Guid.NewGuid().ToString("N"), {
                    New Global.UUBase.Common.Core.SlotPatternHole("1", -0.5, 0, radius, False, 0), New Global.UUBase.Common.Core.SlotPatternHole("2", 0.5, 0, radius, False, 0)}, Nothing)
                ' Saved as the slot pattern editor saves it (without a boundary, which is drawn only if wanted).
                Dim saved = Global.UUBase.Common.Core.SlotSaveObjectFactory.SaveFileToFolder(pattern, Global.Aegis.ProjectConstants.SlotPatternPath, Global.Aegis.ProjectConstants.SlotPatternExtension, False)
                Try
                    window.Item(Of ButtonItem)("DisplayRingSectionViewButton").RaiseClick()
                    Application.DoEvents()
                    Dim view = RibbonWindow.Inner(Of Global.Aegis.HoleLayoutControl)(window.Main)
                    Dim ring = window.RingSet.SelectedRing
                    ' Clear of the holes, the ring's menu offers the saved patterns.
                    Dim menu = RightClick(view, New Point(20, view.Height - 20))
                    ' Each top-level entry and its direct sub-entries are flattened into one
                    ' sequence, so the pattern is found at either level.
                    Dim items = menu.SubItems.Cast(Of BaseItem)().SelectMany(Function(i) {i}.Concat(i.SubItems.Cast(Of BaseItem)()))
                    DirectCast(items.Single(Function(i) i.Text = pattern.Id), ButtonItem).RaiseClick()
                    ' The ring was captured before the click, and its Slot is read after the
                    ' pattern is applied.
                    Dim slot = ring.Ring.Slot
                    Assert.Equal(2, slot.Holes.Count)
                    ' The view draws the ring again, with its slot, once the slot is placed.
                    Application.DoEvents()
                    Dim renderer = view.Renderer
                    ' The midpoint between the slot's average collar and its toe is projected to
                    ' 2-D and then to screen pixels, so the right click lands on the slot.
                    Dim onSlot = renderer.Viewport.Model2DToScreen(renderer.To2d(Global.UUBase.Common.Math.Geometry.Point3.midpoint(slot.GetAverageCollarCoordinate(), slot.Toe)))
                    ' The slot's menu: Remove Slot, Explode Slot and its decks' menu (all named by hidden texts).
                    Dim slotMenu = RightClick(view, Point.Round(onSlot))
                    ' Every modal form that opens while the handler is active is recorded and
                    ' closed, so a prompt cannot block the test.
                    Dim shown As New List(Of Form)
                    ' The Using limits this answer to the explode click inside it.
                    Using ModalDialogs.Answer(Function(f) f.Modal, Sub(f)
                                                                       shown.Add(f)
                                                                       f.Close()
                                                                   End Sub)
                        DirectCast(slotMenu.SubItems(1), ButtonItem).RaiseClick()
                        Application.DoEvents()
                    End Using
                    ' No recorded form means exploding asked the user nothing.
                    Assert.Empty(shown)
                    Dim exploded = window.RingSet.RingEntities.Single(Function(r) r.Id = pattern.Id & "-1")
                    ' Three rings are the set's two plus the one exploded from the slot.
                    Assert.Equal(3, window.RingSet.RingEntities.Count)
                    ' Collars are compared as strings, in order, so each exploded hole must sit
                    ' where its slot hole sat.
                    Assert.Equal(slot.Holes.Select(Function(h) h.Collar.ToString()), exploded.Ring.Holes.Select(Function(h) h.Collar.ToString()))
                Finally
                    ' The saved file is removed even if an assert fails.
                    IO.File.Delete(saved)
                End Try
            End Using
        End Sub

        ''' <summary>A right click in the ring view; the menu it opens.</summary>
        Private Shared Function RightClick(view As Global.Aegis.HoleLayoutControl, at As Point) As Global.Aegis.HoleLayoutContextMenu
            ' The right button and the click point reach the view through its protected
            ' OnMouseClick.
            GetType(Control).GetMethod("OnMouseClick", Flags).Invoke(view, {New MouseEventArgs(MouseButtons.Right, 1, at.X, at.Y, 0)})
            Dim bar = DirectCast(view.GetType().GetProperty("ContextMenuBar1", Flags Or Reflection.BindingFlags.Public).GetValue(view), ContextMenuBar)
            ' Last returns the most recently added menu of this type when the bar holds several.
            Return bar.Items.OfType(Of Global.Aegis.HoleLayoutContextMenu)().Last()
        End Function

    End Class

End Namespace
