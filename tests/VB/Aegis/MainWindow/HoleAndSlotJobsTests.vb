Imports DevComponents.DotNetBar

Namespace Aegis.MainWindow

    ''' <summary>The holes, slots and drilling windows, opened from their commands on the ribbon's ring set.</summary>
    Public Class HoleAndSlotJobsTests

        ''' <summary>A command on one of the window's bars.</summary>
        Private Shared Function BarItem(form As Control, name As String) As ButtonItem
            ' This is a breadth-first walk: the list grows while it is read, and index i chases
            ' its end.
            Dim controls As New List(Of Control) From {form}
            For i = 0 To Integer.MaxValue
                ' The loop ends when i reaches Count, once every control's children have been
                ' added. Integer.MaxValue is only the loop's bound.
                If i = controls.Count Then Exit For
                controls.AddRange(controls(i).Controls.Cast(Of Control)())
            Next
            ' DirectCast throws if the item found is not a ButtonItem.
            Return DirectCast(MainWindowTests.Find(controls.OfType(Of ItemHostControl)().SelectMany(Function(b) b.Items.Cast(Of BaseItem)()), name), ButtonItem)
        End Function

        <Fact>
        Public Sub DrillParametersApplyReDrillsEverySelectedRing()
            Using window As New RibbonWindow()
                ' A ring set made in the ring set window carries its layout parameters (the helper's set is made in code).
                window.RingSet.StopeLayoutParameters = New Global.UUBase.RingGeneration.StopeLayoutParameters()
                Dim form = window.Click(Of Global.Aegis.ChangeDrillParameters)("drillParameters2Button")
                ' The Ring objects are kept by reference, so the check below shows each entity was
                ' given a new Ring.
                Dim before = window.RingSet.RingEntities.Select(Function(r) r.Ring).ToList()
                ' Selecting all rings puts every ring in the Apply.
                BarItem(form, "selectAllButton").RaiseClick()
                Dim spacing = DirectCast(form.Controls.Find("toeSpacingUnitNumericDisplayTextbox", True).Single(), Global.CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox)
                spacing.Value = 1.5
                spacing.Focus()
                ' Focusing and then validating writes the typed value back through its binding,
                ' which by default updates on validation, before Apply reads it.
                form.ValidateChildren()
                DirectCast(form.Controls.Find("ApplyButton", True).Single(), Button).PerformClick()
                Application.DoEvents()
                ' Both rings are re-drilled at the new spacing, and both stay checked for the next Apply.
                Assert.Equal(2, RibbonWindow.Inner(Of Global.Aegis.MultiRingSelectionControl)(form).Rings.Count)
                Assert.All(window.RingSet.RingEntities, Sub(r) Assert.Equal(1.5, r.DrillingParameters.Spacing))
                ' Re-drilling replaces each ring's Ring object, so none of the old objects
                ' remains.
                Assert.All(window.RingSet.RingEntities, Sub(r) Assert.DoesNotContain(r.Ring, before))
            End Using
        End Sub

        <Fact>
        Public Sub HoleTableShowsTheActiveRingsHolesAndTakesATypedComment()
            Using window As New RibbonWindow()
                window.Item(Of ButtonItem)("DisplayRingGridViewButton").RaiseClick()
                Application.DoEvents()
                Dim grid = RibbonWindow.Inner(Of SuperGrid.SuperGridControl)(RibbonWindow.Inner(Of Global.Aegis.HoleGridControl)(window.Main))
                ' OfType keeps only grid rows, so rows of any other kind are skipped.
                Dim rows = grid.PrimaryGrid.Rows.OfType(Of SuperGrid.GridRow)().ToList()
                Dim holes = window.RingSet.RingEntities(0).Ring.Holes
                Dim names = rows.Select(Function(r) CStr(r.Cells(Global.Aegis.HoleGridAbstractRow.PI_NAME).Value)).ToList()
                ' The names are sorted because only the set of holes is asserted, not the order of
                ' the rows.
                Assert.Equal({"H1", "H2", "H3"}, names.OrderBy(Function(n) n))
                Assert.All(rows, Sub(r) Assert.Equal(10.0, CDbl(r.Cells(Global.Aegis.HoleGridAbstractRow.PI_LENGTH).Value), 6))
                ' The row is found by its hole name, not by its position, since the row order is
                ' not fixed above.
                Dim comment = rows(names.IndexOf("H2")).Cells(Global.Aegis.HoleGridAbstractRow.PI_COMMENTS)
                ' BeginEdit returns True only if the cell actually entered edit mode.
                Assert.True(comment.BeginEdit(True))
                DirectCast(comment.EditControl, Control).Text = "wet"
                ' EndEdit commits the typed text to the hole behind the row.
                comment.EndEdit()
                ' The grid's H2 row maps to holes(1), the second of the ring's holes.
                Assert.Equal("wet", holes(1).Comments)
            End Using
        End Sub

        ''' <summary>
        ''' Renaming holes edits a new project's naming rules in the window Main.LaserLinesBlastsAndHoleRenaming.vb opens (the commands then title it
        ''' with a hidden string, which finds nothing): leading zeros pad to the control's two digits at least.
        ''' </summary>
        <Fact>
        Public Sub RenameWindowPreviewsTheTypedNamingRules()
            ' The dialog is built directly with a fresh naming convention, and Using disposes both
            ' it and the window.
            Using window As New RibbonWindow(), dialog As New Global.Aegis.BatchRenameForm(window.Settings, New Global.UUBase.Common.Names.SequentialNamingConvention())
                dialog.Show()
                dialog.Controls.Find("tb_prefix", True).Single().Text = "P"
                DirectCast(dialog.Controls.Find("cb_show_leading_zeros", True).Single(), DevComponents.DotNetBar.Controls.CheckBoxX).Checked = True
                Dim preview = DirectCast(dialog.Controls.Find("PreviewListBox", True).Single(), ListBox)
                ' With prefix P and leading zeros on, the first two previews are P01 and P02.
                Assert.Equal({"P01", "P02"}, preview.Items.Cast(Of String)().Take(2))
            End Using
        End Sub

        <Fact>
        Public Sub ManualSurveyEntryPaintsItsGrid()
            Using window As New RibbonWindow()
                Dim form = window.Click(Of Global.Aegis.SurveyedHoles_ManualImportForm2)("ManualImport")
                Application.DoEvents()
                Dim grid = RibbonWindow.Inner(Of SuperGrid.SuperGridControl)(RibbonWindow.Inner(Of Global.Aegis.SurveyedHolesManualImportGrid)(form))
                ' The manual survey grid opens with six rows.
                Assert.Equal(6, grid.PrimaryGrid.Rows.Count)
                Using picture As New Bitmap(grid.Width, grid.Height)
                    ' Drawing the grid into a bitmap forces a paint, and the test passes as long
                    ' as the drawing does not throw.
                    grid.DrawToBitmap(picture, New Rectangle(Point.Empty, picture.Size))
                End Using
            End Using
        End Sub

        <Fact>
        Public Sub NewSlotPatternTakesAHoleClickedInAndIsSavedToTheGallery()
            Using window As New RibbonWindow()
                ' As the slot gallery's "New" entry does (Main.ScenariosBlastsAndGalleries.vb; the gallery is one for the program, so the windows
                ' of earlier tests still listen to it).
                window.Main.ShowChildForm(New Global.Aegis.SlotPatternEditor3(window.Settings, Nothing))
                Application.DoEvents()
                ' Single fails if another open editor is left over.
                Dim editor = Application.OpenForms.OfType(Of Global.Aegis.SlotPatternEditor3)().Single()
                Dim figures = DirectCast(RibbonWindow.Inner(Of Global.Aegis.StromaPropertyGrid)(editor).SelectedObject, Global.Aegis.CustomSlotProperties)
                ' The property grid's figures are text, so an empty pattern shows "0".
                Assert.Equal("0", figures.NumberOfHoles)

                ' The first entry under the insert button puts the editor into inserting a hole.
                BarItem(editor, "btn_insert_hole").SubItems.OfType(Of ButtonItem)().First().RaiseClick()
                Dim drawing = RibbonWindow.Inner(Of Global.Aegis.SlotEditor)(editor)
                ' The integer division \ gives whole pixel coordinates for the centre of the
                ' drawing.
                Dim centre As New MouseEventArgs(MouseButtons.Left, 1, drawing.Width \ 2, drawing.Height \ 2, 0)
                ' The move is sent before the click, in the order a real pointer raises them.
                For Each handler In {"OnMouseMove", "OnMouseClick"}
                    GetType(Global.Aegis.SlotEditor).GetMethod(handler, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(drawing, {centre})
                Next
                Assert.Equal(1, drawing.Slot.Holes.Count)

                BarItem(editor, "btn_save").RaiseClick()
                Dim name = drawing.Slot.Id
                ' Exactly one saved pattern must carry the editor's Id and hold one hole.
                Assert.Single(Global.Aegis.ProjectHelperFunctions.LoadAllSlotPatternsWithPreviews(), Function(p) p.Id = name AndAlso p.HoleCount = 1)
            End Using
        End Sub

        <Fact>
        Public Sub SlotParametersTakeATypedPlugDistanceOnApply()
            Using window As New RibbonWindow()
                Dim ring = window.RingSet.SelectedRing
                Dim radius = window.Rig.AvailableHoleDiameters(0).HoleDiameter / 2000
                ' A 2 by 2 square centred on the origin gives the slot a boundary around its
                ' single hole at 0, 0.
                Dim square As New Global.UUBase.Common.Math.Geometry.PathF({New PointF(-1, -1), New PointF(1, -1), New PointF(1, 1), New PointF(-1, 1)})
                window.Settings.Actions.AddSlotToRing(window.Main, ring, New Global.UUBase.Common.Core.SlotPattern("S", {New Global.UUBase.Common.Core.SlotPatternHole("1", 0, 0, radius, False, 0)}, square))
                Application.DoEvents()
                Dim form = window.Click(Of Global.Aegis.ChangeSlotParameters)("slotParameters2Button")
                Dim plug = DirectCast(form.Controls.Find("plugDistanceUnitNumericDisplayTextbox", True).Single(), Global.CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox)
                plug.Value = 0.5
                plug.Focus()
                ' As in the drill parameters test, focusing and validating writes the value back
                ' before Apply.
                form.ValidateChildren()
                DirectCast(form.Controls.Find("ApplyButton", True).Single(), Button).PerformClick()
                ' The value is checked to 6 decimals.
                Assert.Equal(0.5, ring.SlotParameters.PlugDistance, 6)
            End Using
        End Sub

        <Fact>
        Public Sub SlotHolePickedShowsItsDiameterAndTakesATypedPosition()
            Using window As New RibbonWindow()
                window.Main.ShowChildForm(New Global.Aegis.SlotPatternEditor3(window.Settings, Nothing))
                Application.DoEvents()
                Dim editor = Application.OpenForms.OfType(Of Global.Aegis.SlotPatternEditor3)().Single()
                Dim drawing = RibbonWindow.Inner(Of Global.Aegis.SlotEditor)(editor)
                Dim centre As New MouseEventArgs(MouseButtons.Left, 1, drawing.Width \ 2, drawing.Height \ 2, 0)
                ' The same move-then-click pair is reused, first to insert a hole and then to pick
                ' it.
                Dim clickCentre = Sub()
                                      For Each handler In {"OnMouseMove", "OnMouseClick"}
                                          GetType(Global.Aegis.SlotEditor).GetMethod(handler, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(drawing, {centre})
                                      Next
                                  End Sub
                Dim insert = BarItem(editor, "btn_insert_hole")
                insert.SubItems.OfType(Of ButtonItem)().First().RaiseClick()
                clickCentre()
                ' The insert button pressed again goes back to picking, and the hole is clicked.
                insert.RaiseClick()
                ' The second click at the same spot selects the hole inserted by the first one.
                clickCentre()
                ' Once the hole is picked, the property grid shows that hole's properties.
                Dim hole = DirectCast(RibbonWindow.Inner(Of Global.Aegis.StromaPropertyGrid)(editor).SelectedObject, Global.Aegis.CustomSlotPatternHole)
                ' Closed unsaved, the editor asks whether to save: No.
                ModalDialogs.Answer(Function(f) f.GetType().Name = "MessageBoxForm", Sub(message) message.Controls.OfType(Of Button)().Single(Function(b) b.Text = "No").PerformClick())
                Assert.StartsWith("Ø", hole.Diameters)
                ' The grid shows inches, so a typed 12 is a foot.
                hole.X = "12"
                ' The slot stores 12 inches as 12 × 0.0254 = 0.3048.
                Assert.Equal(0.3048, drawing.Slot.Holes.Single().X, 6)
                ' Reading the property back gives the value in inches, with its unit.
                Assert.Equal("12 (in)", hole.X)
            End Using
        End Sub

        <Fact>
        Public Sub BulkHoleDiameterForUnloadedHolesLeavesTheChargedHoles()
            Using window As New RibbonWindow()
                ' As the ring set's Bulk op command in the project tree opens it (Main.ProjectTreeNodeActions.vb).
                Dim form As New Global.Aegis.BulkOpForm(window.Settings, Global.Aegis.BulkOpForm.ContextLevel.Stope)
                window.Main.ShowChildForm(form)
                Application.DoEvents()
                ' Choosing the enum value brings up the change-diameter panel that is looked up
                ' next.
                DirectCast(form.Controls.Find("cmbSelectOp", True).Single(), Global.CalteNor.EnumerationComboBox).SelectedEnumValue = Global.Aegis.BulkOpForm.BulkOperation.ChangeHoleDiameter
                Dim panel = RibbonWindow.Inner(Of Global.Aegis.BulkOpChangeHoleDiameter)(form)
                DirectCast(panel.Controls.Find("cmbHoleDiameter", True).Single(), ComboBox).SelectedIndex = 0
                ' This restricts the change to holes that are not loaded.
                DirectCast(panel.Controls.Find("chkUnLoaded", True).Single(), Controls.CheckBoxX).Checked = True
                For Each row In Project.ProjectFilesJobsTests.Rows(RibbonWindow.Inner(Of Global.Aegis.SelectableRingObjectsTree)(form).Nodes).OfType(Of Global.Aegis.SelectableRingObjectsTree.HoleNode)()
                    ' Every hole node is checked through its second cell, as a mouse click would
                    ' check it.
                    row.Cells(1).SetChecked(CheckState.Checked, DevComponents.AdvTree.eTreeAction.Mouse)
                Next
                DirectCast(form.Controls.Find("btnOk", True).Single(), ButtonX).PerformClick()
                ' Every hole is charged, so none is changed.
                Assert.All(window.RingSet.RingEntities.SelectMany(Function(r) r.Ring.Holes), Sub(h) Assert.Equal(0.045, h.Radius, 6))
            End Using
        End Sub

    End Class

End Namespace
