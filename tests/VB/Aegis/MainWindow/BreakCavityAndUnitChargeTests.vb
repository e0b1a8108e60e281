Imports DevComponents.DotNetBar
Imports Tree = Tests.ProjectTree.ProjectTreeControlTests

Namespace Aegis.MainWindow

    ''' <summary>
    ''' The break cavity from the blast tab (Blast_IsosurfaceActiveButton) on a blast of charged holes, the break-mesh
    ''' row it leaves under the blast in the project tree, and the break workbook's unit charge calculator.
    ''' </summary>
    Public Class BreakCavityAndUnitChargeTests

        ''' <summary>
        ''' The ribbon's project with its ring set's charges in a blast, as the blast management window assigns them, made
        ''' active; the stope's void, which holds the whole ring, deleted (a cavity in a void breaks nothing).
        ''' </summary>
        Private Shared Function ChargedBlast(window As RibbonWindow) As Global.Aegis.Blast
            window.Settings.ActiveProject.CADMeshes.Remove(window.Mesh)
            Dim scenario = window.Settings.ActiveProject.ActiveScenario
            Dim blast As New Global.Aegis.Blast("B1") With {.Color = Color.Red}
            scenario.Blasts.Add(blast)
            Dim io As New Global.Aegis.BlastManagementFormInteractionObject(window.Settings.ActiveProject)
            io.SelectAllInActiveRingSet()
            io.AssignSelectedChargesToBlast(blast)
            scenario.ActiveBlast = blast
            Return blast
        End Function

        ''' <summary>
        ''' The break cavity window opened from the blast tab on the active blast (seen while it computes, if asked), once
        ''' its first cavity is computed.
        ''' </summary>
        Private Shared Function ComputedBreakCavity(window As RibbonWindow, Optional computing As Action(Of Form) = Nothing) As Global.Aegis.IsosurfaceForm
            ' It computes on a thread of its own, posting back to the test's thread (kept as the window's UI thread).
            WindowsFormsSynchronizationContext.AutoInstall = False
            Try
                TestUIThread.Enter()
                window.Item(Of ButtonItem)("Blast_IsosurfaceActiveButton").RaiseClick()
            Finally
                WindowsFormsSynchronizationContext.AutoInstall = True
            End Try
            Dim form = Application.OpenForms.OfType(Of Global.Aegis.IsosurfaceForm)().Single()
            computing?.Invoke(form)
            Assert.True(TestUIThread.WaitFor(Function() form.Controls.Find("okButton", True).Single().Enabled))
            Return form
        End Function

        <Fact>
        Public Sub BreakCavityWindowShowsItsProgressThenItsButtonsOnceComputed()
            Using window As New RibbonWindow()
                Dim blast = ChargedBlast(window)
                Dim progress As Control = Nothing
                Dim form = ComputedBreakCavity(window, Sub(computing)
                                                           ' The progress row shows below the buttons.
                                                           progress = computing.Controls.Find("ProgressBar1", True).Single()
                                                           Assert.True(progress.Visible)
                                                           Assert.InRange(progress.Bottom, 0, computing.ClientSize.Height)
                                                       End Sub)
                Dim ok = DirectCast(form.Controls.Find("okButton", True).Single(), Button)
                Assert.InRange(ok.Bottom, 0, form.ClientSize.Height)
                Assert.False(progress.Visible)
                ' The window shrinks back to its buttons.
                Assert.InRange(form.ClientSize.Height, ok.Bottom, progress.Bottom - 1)
                ok.PerformClick()
                Assert.True(form.IsDisposed)
                Assert.NotNull(blast.BreakMesh)
                Assert.True(blast.OreVolumeBroken > 0)
            End Using
        End Sub

        <Fact>
        Public Sub BreakMeshRowOfTheBlastAddsTheCavityToTheDrawingAndExportsIt()
            Using window As New RibbonWindow()
                Dim blast = ChargedBlast(window)
                ComputedBreakCavity(window).Controls.Find("okButton", True).OfType(Of Button)().Single().PerformClick()
                Dim control = DirectCast(window.Main.Controls.Find("ProjectTreeControl", True).Single(), Global.ProjectTree.ProjectTreeControl)
                Application.RaiseIdle(EventArgs.Empty)
                Dim row = Tree.Rows(Tree.TreeOf(control).Nodes).Select(Function(r) r.ProjectNode).OfType(Of Global.Aegis.BreakMeshNode)().Single()
                Assert.Same(blast.BreakMesh, row.Mesh)
                Assert.IsType(Of Global.Aegis.BlastNode)(row.Parent)

                ModalDialogs.Answer(Function(f) RibbonWindow.Inner(Of Global.calmeZo.UI.Controls.UserControls.InputControl)(f) IsNot Nothing,
                                    Sub(f)
                                        RibbonWindow.Inner(Of TextBox)(f).Text = "Cavity B1"
                                        f.Controls.Cast(Of Control)().SelectMany(Function(c) c.Controls.OfType(Of Button)()).Single(Function(b) b.DialogResult = DialogResult.OK).PerformClick()
                                    End Sub)
                Tree.Item(Tree.ContextMenu(control, row), Global.Aegis.BreakMeshNode.ADD_TO_DRAWING_COMMAND).RaiseClick()
                Dim added = window.Settings.ActiveProject.CADMeshes.OfType(Of Global.Aegis.AegisMesh)().Single(Function(m) m.Id = "Cavity B1")
                Assert.Equal(blast.BreakMesh.TriangleCount, added.TriangleCount)

                ' Export and Properties are named by hidden texts (empty): they stand in a submenu of no name, and both
                ' run the export. Its window asks for the file first, then OK writes it.
                Dim file = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".dxf")
                TestUIThread.Answering(window.Main,
                                       Sub(f) If TypeOf ModalDialogs.DialogOf(f) Is SaveFileDialog Then ImportExport.ExportTests.Save(f, "DXF", file),
                                       Sub() Tree.Item(Tree.ContextMenu(control, row), "").SubItems(0).RaiseClick())
                Application.OpenForms.OfType(Of Global.Aegis.ExportMeshes)().Single().Controls.Find("OkButton", True).OfType(Of Button)().Single().PerformClick()
                Assert.True(IO.File.Exists(file))
                IO.File.Delete(file)
            End Using
        End Sub

        <Fact>
        Public Sub UnitChargeCalculatorShowsTheUnitChargeOfTheHoleTyped()
            Using window As New RibbonWindow()
                Dim calculator = UnitChargeProductBoxesTests.Calculator(window)
                ' The charge of a metre of hole, 7.15 kg.
                Dim weight = DirectCast(calculator.Controls.Find("dui_unit_charge_weight2", True).Single(), Global.CalteNor.DoubleUnitInput3)
                Assert.Equal(Math.PI / 4 * 0.089 ^ 2 * 1150, weight.Value, 6)
                Assert.Equal("7.15", RibbonWindow.Inner(Of TextBox)(weight).Text)
            End Using
        End Sub

    End Class

End Namespace
