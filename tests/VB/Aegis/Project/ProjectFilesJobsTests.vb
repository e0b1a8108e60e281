Imports System.IO
Imports System.Reflection
Imports DevComponents.AdvTree
Imports DevComponents.DotNetBar

Namespace Aegis.Project

    ''' <summary>
    ''' Jobs of project files, scenarios, the project tree and the settings backup, from the main window as the start
    ''' shows it on a new project: its commands clicked, its file dialogs and message boxes answered as a user does.
    ''' </summary>
    Public Class ProjectFilesJobsTests
        Implements IDisposable

        Private ReadOnly _folder As String = Path.Combine(Path.GetTempPath(), "aegis-files-" & Guid.NewGuid().ToString("N"))
        Private ReadOnly _settings As New Global.Aegis.GlobalSettings()
        Private ReadOnly _main As New Global.Aegis.Main(_settings)

        ' A new scenario is named by a hidden string, which gives nothing back: the tests name it.
        Shared Sub New()
            Global.Aegis.Scenario.DEFAULT_PREFIX = "Scenario"
        End Sub

        Public Sub New()
            Directory.CreateDirectory(_folder)
            MainWindow.MainWindowJobsTests.ShowAsStarted(_main, _settings)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            MainWindow.RibbonWindow.Close(_main)
            Directory.Delete(_folder, True)
        End Sub

        ''' <summary>A command of the window's ribbon: its application menu or a tab's bars.</summary>
        Private Function Command(name As String) As ButtonItem
            Dim ribbon = DirectCast(_main.Controls.Find("Ribbon1", False).Single(), RibbonControl)
            Return DirectCast(If(MainWindow.MainWindowTests.Find(ribbon.Items, name), MainWindow.MainWindowJobsTests.RibbonItem(_main, name)), ButtonItem)
        End Function

        ''' <summary>
        ''' Clicks a command; the modal windows it opens are answered in turn, each by the next step (handed the window),
        ''' as a user answers them. Every step must have had its window.
        ''' </summary>
        Private Shared Sub Answering(click As Action, ParamArray steps As Action(Of Form)())
            Dim pending As New Queue(Of Action(Of Form))(steps)
            Dim answered As Form = Nothing
            Dim fault As Exception = Nothing
            Using timer As New Timer() With {.Interval = 50}
                AddHandler timer.Tick, Sub()
                                           Dim shown = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Modal AndAlso f.Visible)
                                           If shown Is Nothing OrElse shown Is answered Then Return
                                           answered = shown
                                           Dim [step] = If(pending.Count > 0, pending.Dequeue(), Sub(f) Throw New InvalidOperationException("Unexpected window: " & f.Text))
                                           ' Answered from the window's own message loop, so that the timer goes on while a window the step opens shows.
                                           shown.BeginInvoke(Sub()
                                                                 Try
                                                                     [step](shown)
                                                                 Catch ex As Exception
                                                                     ' A window that can't be answered is closed, so that the test goes on to fail.
                                                                     fault = If(fault, ex)
                                                                     shown.Close()
                                                                 End Try
                                                             End Sub)
                                       End Sub
                timer.Start()
                click()
                timer.Stop()
            End Using
            If fault IsNot Nothing Then Throw fault
            Assert.Empty(pending)
        End Sub

        ''' <summary>A file dialog given a file name typed in, then its Save or Open button pressed.</summary>
        Private Shared Function FileName(path As String) As Action(Of Form)
            Return Sub(dialog)
                       Dim box = Controls(Of ComboBox)(dialog).Single(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown)
                       box.Text = path
                       Press("Save", "Open")(dialog)
                   End Sub
        End Function

        ''' <summary>The button of the window that reads one of the texts pressed.</summary>
        Private Shared Function Press(ParamArray texts As String()) As Action(Of Form)
            Return Sub(window) Controls(Of Button)(window).First(Function(b) texts.Contains(b.Text.Replace("&", ""))).PerformClick()
        End Function

        Private Shared Function Controls(Of T As Control)(parent As Control) As IEnumerable(Of T)
            Return parent.Controls.Cast(Of Control)().SelectMany(Function(c) If(TypeOf c Is T, {DirectCast(c, T)}, Enumerable.Empty(Of T)()).Concat(Controls(Of T)(c)))
        End Function

        ''' <summary>Calls a protected handler of a control, as Windows Forms does for its message.</summary>
        Private Shared Sub Raise(target As Control, handler As String, e As EventArgs)
            target.GetType().GetMethod(handler, BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, {e.GetType()}, Nothing).Invoke(target, {e})
        End Sub

        Friend Shared Function Rows(nodes As NodeCollection) As IEnumerable(Of Node)
            Return nodes.Cast(Of Node)().SelectMany(Function(n) {n}.Concat(Rows(n.Nodes)))
        End Function

        ''' <summary>
        ''' A project file made elsewhere (another user's program), with the scenarios named besides its first: without a
        ''' designer licence the window is read-only and its own Save does nothing.
        ''' </summary>
        Private Function ProjectFile(name As String, ParamArray scenarios As String()) As String
            Dim project = New Global.Aegis.GlobalSettings().CreateDefaultProject()
            For Each id In scenarios
                project.Scenarios.Add(New Global.Aegis.Scenario(id))
            Next
            Dim file = Path.Combine(_folder, name & Global.Aegis.ProjectConstants.ProjectFileExtension)
            project.saveAs(file)
            Return file
        End Function

        ''' <summary>The landing screen, shown as the start shows it once the licence is settled.</summary>
        Private Function Landing() As Global.Aegis.LandingForm3
            Dim form As New Global.Aegis.LandingForm3(_settings)
            _main.ShowChildForm(form)
            Return form
        End Function

        Private Shared Function RecentGrid(landing As Form) As Global.CalteNor.StromaGrid
            Return DirectCast(landing.Controls.Find("recentDocumentsGrid", True).Single(), Global.CalteNor.StromaGrid)
        End Function

        ''' <summary>Right-clicks the first row of the grid; the menu it pops up is given back.</summary>
        Private Shared Function RightClickRow(grid As Global.CalteNor.StromaGrid) As Global.CalteNor.FileRowContextMenu
            Dim control = grid.GridControl
            Dim y = Enumerable.Range(0, control.Height).First(Function(v) TypeOf control.GetElementAt(20, v) Is DevComponents.DotNetBar.SuperGrid.GridCell)
            Dim click As New MouseEventArgs(MouseButtons.Right, 1, 20, y, 0)
            Raise(control, "OnMouseDown", click)
            Raise(control, "OnMouseClick", click)
            Return DirectCast(grid.CellContextMenu, Global.CalteNor.FileRowContextMenu)
        End Function

        <Fact>
        Public Sub CloneScenarioFromTheRibbonShowsTheCloneInTheProjectTree()
            ' The tree shows the new project (whose mine, ore and host rock rows have no entity: they show their prefix).
            Dim tree = MainWindow.RibbonWindow.Inner(Of AdvTree)(_main.Controls.Find("ProjectTreeControl", True).Single())
            Assert.Contains("Scenario", Rows(tree.Nodes).Select(Function(n) n.Text))
            Command("cloneScenarioButton").RaiseClick()
            Application.RaiseIdle(EventArgs.Empty)
            Assert.Equal({"Scenario", "Scenario 1"}, _settings.ActiveProject.Scenarios.Select(Function(s) s.ID))
            Assert.Same(_settings.ActiveProject.Scenarios(1), _settings.ActiveProject.ActiveScenario)
            Assert.Contains("Scenario 1", Rows(tree.Nodes).Select(Function(n) n.Text))
        End Sub

        <Fact>
        Public Sub LandingScreenListsTheProjectOpenedAndItsRowMenuOpensOrRemovesIt()
            Dim file = ProjectFile("Stope A")
            Dim first = Landing()
            Dim bar = DirectCast(first.Controls.Find("RibbonBar1", True).Single(), RibbonBar)
            Answering(Sub() bar.Items.Cast(Of BaseItem)().Single(Function(i) i.Name = "OpenProjectButton").RaiseClick(), FileName(file))
            Assert.True(first.IsDisposed)
            Dim opened = _settings.ActiveProject.Header
            Assert.Equal("Stope A", opened.Id)
            Command("CloseProjectMenuItem").RaiseClick()

            ' At the next start the screen lists the project: its name, creator, dates and folder.
            Dim second = Landing()
            Dim grid = RecentGrid(second)
            Dim row = grid.PrimaryGrid.Rows.Cast(Of DevComponents.DotNetBar.SuperGrid.GridRow)().Single()
            Assert.Equal({"Stope A", Environment.UserName, opened.LastModifiedDate, opened.CreateDate, _folder},
                         row.Cells.Cast(Of DevComponents.DotNetBar.SuperGrid.GridCell)().Select(Function(c) c.Value))

            ' A right click on the row selects it and pops up its menu, whose Open opens the project and closes the screen.
            Dim menu = RightClickRow(grid)
            Assert.Equal({menu.OpenButton, menu.OpenFileLocationButton, menu.RemoveFileButton}, menu.SubItems.Cast(Of BaseItem)())
            Assert.True(menu.OpenButton.Enabled AndAlso menu.OpenFileLocationButton.Enabled)
            menu.OpenButton.RaiseClick()
            Assert.Equal("Stope A", _settings.ActiveProject.Header.Id)
            Assert.True(second.IsDisposed)

            ' Its Remove takes the selected rows off the list.
            Dim third = Landing()
            RightClickRow(RecentGrid(third)).RemoveFileButton.RaiseClick()
            Assert.Empty(_settings.RecentDocuments)
            Assert.Empty(RecentGrid(third).PrimaryGrid.Rows)
        End Sub

        <Fact>
        Public Sub DroppingAWireframeFileOnTheViewOpensTheImportWithIt()
            Dim file = Path.Combine(_folder, "stope.dxf")
            ' Read only when the import runs: an empty drawing serves.
            IO.File.WriteAllText(file, "0" & vbLf & "EOF" & vbLf)
            Dim view = _main.Controls.Find("CadViewport", True).OfType(Of UU_CAD.CADViewportControl)().First()
            Dim drop As New DragEventArgs(New DataObject(DataFormats.FileDrop, {file}), 0, 10, 10, DragDropEffects.All, DragDropEffects.None)
            Raise(view, "OnDragEnter", drop)
            Assert.Equal(DragDropEffects.Link, drop.Effect)
            Raise(view, "OnDragDrop", drop)
            Dim import = Application.OpenForms.OfType(Of Global.Aegis.ImportWireframes)().Single()
            Dim grid = MainWindow.RibbonWindow.Inner(Of DevComponents.DotNetBar.SuperGrid.SuperGridControl)(import)
            Assert.Equal({"stope.dxf"}, grid.PrimaryGrid.Rows.Cast(Of DevComponents.DotNetBar.SuperGrid.GridRow)().Select(Function(r) DirectCast(r.DataItem, Global.Aegis.WireframeFileImporter).FileName))
        End Sub

        <Fact>
        Public Sub ScenariosTickedInABrowsedProjectAreImportedWithTheSuffixTyped()
            Dim file = ProjectFile("Source", "Stope 2")
            Command("ImportScenariosButton").RaiseClick()
            Dim import = Application.OpenForms.OfType(Of Global.Aegis.ImportScenario)().Single()
            Answering(Sub() DirectCast(import.Controls.Find("BrowseButton", True).Single(), ButtonX).PerformClick(), FileName(file))
            Dim tree = DirectCast(import.Controls.Find("SelectionTree", True).Single(), Global.Aegis.SelectableRingsStopesTree)
            Dim scenarios = Rows(tree.Nodes).OfType(Of Global.Aegis.SelectableRingsStopesTree.ScenarioNode)().ToList()
            Assert.Equal({"Scenario", "Stope 2"}, scenarios.Select(Function(n) n.Text))
            Assert.All(scenarios, Sub(n) Assert.True(n.Cells(1).CheckBoxVisible))
            ' Ticked as the user ticks it: the tree reads the check box of the row's check-box column.
            scenarios(1).Cells(1).SetChecked(CheckState.Checked, eTreeAction.Mouse)
            import.Controls.Find("tb_scenario_suffix", True).Single().Text = "_copy"
            DirectCast(import.Controls.Find("OkButton", True).Single(), ButtonX).PerformClick()
            Assert.Equal({"Scenario", "Stope 2_copy"}, _settings.ActiveProject.Scenarios.Select(Function(s) s.ID))
        End Sub

        <Fact>
        Public Sub BackedUpSettingsAreRestoredFromTheArchiveChosen()
            Dim overlay = Command("ShowPlannedHoleOverlayButton")
            Dim before = _settings.Theme.PlannedHoleOverlaySettings.ShowHoleOverlay
            Dim backups = Global.Aegis.ProjectConstants.SettingsBackupFolderName
            Dim earlier = If(Directory.Exists(backups), Directory.GetFiles(backups), {})
            Command("BackupSettingsButton").RaiseClick()
            Dim archive = Directory.GetFiles(backups).Except(earlier).Single()

            ' Changed after the backup, then restored from it: all the user's settings, confirmed.
            overlay.RaiseClick()
            Assert.NotEqual(before, _settings.Theme.PlannedHoleOverlaySettings.ShowHoleOverlay)
            Answering(Sub() Command("RestoreSettingsButton").RaiseClick(),
                      FileName(archive),
                      Sub(restore)
                          Controls(Of CheckBox)(restore).Single(Function(c) c.Name = "RestoreAllUserSettingsCheckBox").Checked = True
                          Press("OK")(restore)
                      End Sub,
                      Press("Yes"), Press("OK"))
            Assert.Equal(before, _settings.Theme.PlannedHoleOverlaySettings.ShowHoleOverlay)
        End Sub

        ''' <summary>
        ''' Save a Copy for a release before 77, which keeps no blast on a slot deck: the copy's slot deck leaves its blast,
        ''' the open project's keeps it.
        ''' </summary>
        <Fact>
        Public Sub CopySavedForAnOlderReleaseTakesTheSlotDecksOutOfTheirBlast()
            Dim ringSet As New Global.Aegis.RingSet("Stope 1", Global.Aegis.RingSet.SourceType.Generated, referenceLine:=New Global.Aegis.AegisPath({New Global.UUBase.Common.Math.Geometry.Point3(0, -1, 0), New Global.UUBase.Common.Math.Geometry.Point3(0, 10, 0)}, Color.Black, "Drive", ""))
            _settings.ActiveProject.ActiveScenario.RingSets.Add(ringSet)
            Dim ring As New Global.UUBase.Common.Core.Ring("R1") With {.plane = New Global.UUBase.Common.Math.Geometry.Plane3(New Global.UUBase.Common.Math.Geometry.Point3(0, 0, 0), New Global.UUBase.Common.Math.Geometry.Vector3(0, 1, 0))}
            Dim slot As New Global.UUBase.Common.Core.Slot()
            ring.Slot = slot
            Dim hole As New Global.UUBase.Common.Core.Hole("S1", New Global.UUBase.Common.Math.Geometry.Polyline({New Global.UUBase.Common.Math.Geometry.Point3(0.5, 0, 0), New Global.UUBase.Common.Math.Geometry.Point3(0.5, 0, 10)}), 0.045)
            ' The slot's charge fires in the scenario's first blast.
            Dim charge As New Global.UUBase.Common.Core.Charge(hole.Polyline.CloneSection(2.0, 9.0), New Global.UUBase.Common.Core.Explosive("ANFO", "ANFO", 850, 3.7, Nothing), 0.04) With {.BlastId = 0}
            hole.Charges.Add(charge)
            slot.Holes.Add(hole)
            Dim deck As New Global.UUBase.Common.Core.SlotDeck(2.0, 9.0, slot)
            deck.Charges.Add(charge)
            slot.Decks.Add(deck)
            Call New Global.Aegis.AddRingsToRingsetCommand({New Global.Aegis.RingEntity(ringSet, ring)}, ringSet).Execute()

            Dim file = Path.Combine(_folder, "Copy" & Global.Aegis.ProjectConstants.ProjectFileExtension)
            Answering(Sub() Command("btn_save_a_copy").RaiseClick(),
                      Sub(dialog)
                          Dim releases = Controls(Of ComboBox)(dialog).Single()
                          releases.SelectedItem = releases.Items.Cast(Of Global.calmeZo.Aegis.Base.Versions.AegisRelease)().Single(Function(r) r.Version = Global.calmeZo.Aegis.Base.Version.Aegis_2021_3)
                          Press("OK")(dialog)
                      End Sub,
                      FileName(file))
            Assert.Equal(0, deck.BlastId)
            Dim copy = Global.Aegis.Project.LoadFromFile(file, _main, _settings)
            Assert.Equal(-1, copy.Scenarios.Single().RingSets.Single().RingEntities.Single().Ring.Slot.Decks.Single().BlastId)
        End Sub

    End Class

    ''' <summary>
    ''' The ring trees of the bulk priming, integer hole rotation and move rings windows, opened from the ribbon on a
    ''' ring set of two rings: each ring row has its check box, which the window reads.
    ''' </summary>
    Public Class RingTreeCheckBoxTests

        ''' <summary>The ring tree of the window that a ribbon command opens: each ring row has its check box.</summary>
        Private Shared Function RingTree(Of TForm As Form)(window As MainWindow.RibbonWindow, command As String) As Global.Aegis.SelectableRingsStopesTree
            Dim tree = MainWindow.RibbonWindow.Inner(Of Global.Aegis.SelectableRingsStopesTree)(window.Click(Of TForm)(command))
            Dim rows = ProjectFilesJobsTests.Rows(tree.Nodes).OfType(Of Global.Aegis.SelectableRingsStopesTree.RingNode)().ToList()
            Assert.Equal({"R1", "R2"}, rows.Select(Function(r) r.Text))
            Assert.All(rows, Sub(r) Assert.True(r.Cells(1).CheckBoxVisible))
            Return tree
        End Function

        ''' <summary>Ticks the check box of a ring row as the user does.</summary>
        Private Shared Sub Tick(tree As Global.Aegis.SelectableRingsStopesTree, ring As Integer)
            ProjectFilesJobsTests.Rows(tree.Nodes).OfType(Of Global.Aegis.SelectableRingsStopesTree.RingNode)()(ring).Cells(1).SetChecked(CheckState.Checked, eTreeAction.Mouse)
        End Sub

        <Fact>
        Public Sub BulkPrimingAndHoleRotationTakeTheRingsTicked()
            Using window As New MainWindow.RibbonWindow()
                Dim tree = RingTree(Of Global.Aegis.BulkOperationsApplyPrimingRulesForm)(window, "btn_bulk_priming")
                Tick(tree, 1)
                Assert.Equal({window.RingSet.RingEntities(1)}, tree.GetSelectedRings())
                tree.FindForm().Close()

                tree = RingTree(Of Global.Aegis.Forms.Integer_Hole_Rotation.HoleRotationRoundingForm)(window, "mi_integer_hole_rotation")
                Tick(tree, 0)
                Assert.Equal({window.RingSet.RingEntities(0)}, tree.GetSelectedRings())
            End Using
        End Sub

        <Fact>
        Public Sub MoveRingsStartsWithEveryRingOfTheRingSetTicked()
            Using window As New MainWindow.RibbonWindow()
                Assert.Equal(window.RingSet.RingEntities, RingTree(Of Global.Aegis.MoveRings)(window, "moveRingsMenuItem").GetSelectedRings())
            End Using
        End Sub

    End Class

End Namespace
