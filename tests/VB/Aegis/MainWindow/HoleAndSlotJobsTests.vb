Imports DevComponents.DotNetBar

Namespace Aegis.MainWindow

    ''' <summary>The holes, slots and drilling windows, opened from their commands on the ribbon's ring set.</summary>
    Public Class HoleAndSlotJobsTests

        ''' <summary>A command on one of the window's bars.</summary>
        Private Shared Function BarItem(form As Control, name As String) As ButtonItem
            Dim controls As New List(Of Control) From {form}
            For i = 0 To Integer.MaxValue
                If i = controls.Count Then Exit For
                controls.AddRange(controls(i).Controls.Cast(Of Control)())
            Next
            Return DirectCast(MainWindowTests.Find(controls.OfType(Of ItemHostControl)().SelectMany(Function(b) b.Items.Cast(Of BaseItem)()), name), ButtonItem)
        End Function

        ''' <summary>Clicks a ribbon command that opens a modal window, and does with the window what the user does there.</summary>
        Private Shared Sub InDialog(Of TForm As Form)(window As RibbonWindow, name As String, use As Action(Of TForm))
            Dim seen = False
            Using timer As New Timer() With {.Interval = 100}
                AddHandler timer.Tick, Sub()
                                           Dim dialog = Application.OpenForms.OfType(Of TForm)().FirstOrDefault()
                                           If dialog Is Nothing OrElse seen Then Return
                                           seen = True
                                           use(dialog)
                                       End Sub
                timer.Start()
                window.Item(Of ButtonItem)(name).RaiseClick()
            End Using
            Assert.True(seen)
        End Sub

        <Fact>
        Public Sub DrillParametersApplyReDrillsEverySelectedRing()
            Using window As New RibbonWindow()
                window.RingSet.StopeLayoutParameters = New Global.UUBase.RingGeneration.StopeLayoutParameters()
                Dim form = window.Click(Of Global.Aegis.ChangeDrillParameters)("drillParameters2Button")
                Dim before = window.RingSet.RingEntities.Select(Function(r) r.Ring).ToList()
                BarItem(form, "selectAllButton").RaiseClick()
                Dim spacing = DirectCast(form.Controls.Find("toeSpacingUnitNumericDisplayTextbox", True).Single(), Global.CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox)
                spacing.Value = 1.5
                spacing.Focus()
                form.ValidateChildren()
                DirectCast(form.Controls.Find("ApplyButton", True).Single(), Button).PerformClick()
                Application.DoEvents()
                Dim rsc = form.Controls.Find("ringSelectionControl", True).Single()
                Console.WriteLine("DBG rings " & DirectCast(rsc, Global.Aegis.MultiRingSelectionControl).Rings.Count & " enabled " & form.Controls.Find("ApplyButton", True).Single().Enabled)
                For Each r In window.RingSet.RingEntities
                    Console.WriteLine("DBG " & r.Id & " holes " & r.Ring.Holes.Count & " err " & If(r.ErrorData Is Nothing, "", r.ErrorData.ToString()))
                Next
                Assert.All(window.RingSet.RingEntities, Sub(r) Assert.DoesNotContain(r.Ring, before))
            End Using
        End Sub

        <Fact>
        Public Sub HoleTableShowsTheActiveRingsHolesAndTakesATypedComment()
            Using window As New RibbonWindow()
                window.Item(Of ButtonItem)("DisplayRingGridViewButton").RaiseClick()
                Application.DoEvents()
                Dim grid = RibbonWindow.Inner(Of SuperGrid.SuperGridControl)(RibbonWindow.Inner(Of Global.Aegis.HoleGridControl)(window.Main))
                Dim rows = grid.PrimaryGrid.Rows.OfType(Of SuperGrid.GridRow)().ToList()
                Dim holes = window.RingSet.RingEntities(0).Ring.Holes
                Dim names = rows.Select(Function(r) CStr(r.Cells(Global.Aegis.HoleGridAbstractRow.PI_NAME).Value)).ToList()
                Assert.Equal({"H1", "H2", "H3"}, names.OrderBy(Function(n) n))
                Assert.All(rows, Sub(r) Assert.Equal(10.0, CDbl(r.Cells(Global.Aegis.HoleGridAbstractRow.PI_LENGTH).Value), 6))
                Dim comment = rows(names.IndexOf("H2")).Cells(Global.Aegis.HoleGridAbstractRow.PI_COMMENTS)
                Assert.True(comment.BeginEdit(True))
                DirectCast(comment.EditControl, Control).Text = "wet"
                comment.EndEdit()
                Assert.Equal("wet", holes(1).Comments)
            End Using
        End Sub

        ''' <summary>
        ''' Renaming holes edits a new project's naming rules in the window Main.23.vb opens (the commands then title it
        ''' with a hidden string, which finds nothing): leading zeros pad to the control's two digits at least.
        ''' </summary>
        <Fact>
        Public Sub RenameWindowPreviewsTheTypedNamingRules()
            Using window As New RibbonWindow(), dialog As New Global.Aegis.BatchRenameForm(window.Settings, New Global.UUBase.Common.Names.SequentialNamingConvention())
                dialog.Show()
                dialog.Controls.Find("tb_prefix", True).Single().Text = "P"
                DirectCast(dialog.Controls.Find("cb_show_leading_zeros", True).Single(), DevComponents.DotNetBar.Controls.CheckBoxX).Checked = True
                Dim preview = DirectCast(dialog.Controls.Find("PreviewListBox", True).Single(), ListBox)
                Assert.Equal({"P01", "P02"}, preview.Items.Cast(Of String)().Take(2))
            End Using
        End Sub

        <Fact>
        Public Sub ManualSurveyEntryPaintsItsGrid()
            Using window As New RibbonWindow()
                Dim form = window.Click(Of Global.Aegis.SurveyedHoles_ManualImportForm2)("ManualImport")
                Application.DoEvents()
                Dim grid = RibbonWindow.Inner(Of SuperGrid.SuperGridControl)(RibbonWindow.Inner(Of Global.Aegis.SurveyedHolesManualImportGrid)(form))
                Assert.Equal(6, grid.PrimaryGrid.Rows.Count)
                Using picture As New Bitmap(grid.Width, grid.Height)
                    grid.DrawToBitmap(picture, New Rectangle(Point.Empty, picture.Size))
                End Using
            End Using
        End Sub

        <Fact>
        Public Sub NewSlotPatternTakesAHoleClickedInAndIsSavedToTheGallery()
            Using window As New RibbonWindow()
                Dim gallery = window.Item(Of ButtonItem)("slotPatternButton")
                gallery.SubItems.OfType(Of ButtonItem)().Single(Function(b) TypeOf b.Tag Is Tuple(Of Global.UUBase.Common.Core.SlotPattern, Object) AndAlso DirectCast(b.Tag, Tuple(Of Global.UUBase.Common.Core.SlotPattern, Object)).Item1 Is Nothing).RaiseClick()
                Application.DoEvents()
                Dim editor = Application.OpenForms.OfType(Of Global.Aegis.SlotPatternEditor3)().Single()
                Dim figures = DirectCast(RibbonWindow.Inner(Of Global.Aegis.StromaPropertyGrid)(editor).SelectedObject, Global.Aegis.CustomSlotProperties)
                Assert.Equal("0", figures.NumberOfHoles)

                BarItem(editor, "btn_insert_hole").SubItems.OfType(Of ButtonItem)().First().RaiseClick()
                Dim drawing = RibbonWindow.Inner(Of Global.Aegis.SlotEditor)(editor)
                Dim centre As New MouseEventArgs(MouseButtons.Left, 1, drawing.Width \ 2, drawing.Height \ 2, 0)
                For Each handler In {"OnMouseMove", "OnMouseClick"}
                    GetType(Global.Aegis.SlotEditor).GetMethod(handler, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(drawing, {centre})
                Next
                Assert.Equal(1, drawing.Slot.Holes.Count)

                BarItem(editor, "btn_save").RaiseClick()
                Dim name = drawing.Slot.Id
                Assert.Single(Global.Aegis.ProjectHelperFunctions.LoadAllSlotPatternsWithPreviews(), Function(p) p.Id = name AndAlso p.HoleCount = 1)
            End Using
        End Sub

    End Class

End Namespace
