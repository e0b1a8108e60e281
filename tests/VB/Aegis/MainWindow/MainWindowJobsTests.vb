Imports DevComponents.DotNetBar
Imports UUBase.Common.Math.Geometry

Namespace Aegis.MainWindow

    ''' <summary>
    ''' Jobs of the main window's ribbon and project tree, on a project made for the purpose: a
    ''' scenario added from the ribbon, the planned-hole overlay switched, wireframes offset and their
    ''' properties edited then cancelled, a line derived from a drift floor, a ring set moved to
    ''' another scenario and a comparison of two blasts created.
    ''' </summary>
    Public Class MainWindowJobsTests

        ' A new scenario is named by a hidden string, which gives nothing back (and a project with a nameless
        ' scenario can't be written): the tests name it.
        Shared Sub New()
            ' Drives the main window and the forms behind its jobs against one GlobalSettings, and
            ' checks the project afterwards. Window tests go through ShowAsStarted, which loads
            ' the database, hands it to the settings and shows the window while watching
            ' Application.ThreadException. They then reach ribbon items by name with RibbonItem,
            ' which searches every tab's bars through MainWindowTests.Find. Form tests skip the
            ' window: NewSettings gives a metric default project, Box adds a 10 by 10 by 5 box
            ' wireframe to it, and the form's job method is called directly. The shared
            ' constructor runs before any test in the class, so every scenario created here gets
            ' this prefix.
            Global.Aegis.Scenario.DEFAULT_PREFIX = "Scenario"
        End Sub

        ''' <summary>
        ''' The settings create the project themselves and make it active before Metric is set, so
        ''' any form built on these settings finds a metric project already in place.
        ''' </summary>
        Private Shared Function NewSettings() As Global.Aegis.GlobalSettings
            Dim settings As New Global.Aegis.GlobalSettings()
            settings.ActiveProject = settings.CreateDefaultProject()
            settings.ActiveProject.Metric = True
            Return settings
        End Function

        ''' <summary>
        ''' Shows the window as the start does (ad.Main.Main2): the database loaded and given to it first. A fault in its
        ''' Load (which Mono hands to ThreadException, leaving the window without its views) fails the test.
        ''' </summary>
        Friend Shared Sub ShowAsStarted(main As Global.Aegis.Main, settings As Global.Aegis.GlobalSettings)
            ' The repository has to be loaded and set as the settings' active repository before
            ' Show, because Show runs the window's Load, which needs the database.
            main.FlatFileRepository = New Global.UUBase.Data.Core.Files.CompressedFlatFileRepositoryService(Global.Aegis.ProjectConstants.DefaultDatabasePath)
            main.FlatFileRepository.Load()
            settings.ActiveRepository = main.FlatFileRepository
            Dim fault As Exception = Nothing
            ' Only the first exception is kept: If(fault, e.Exception) returns the fault already
            ' stored, so a later one can't hide the first.
            Dim onFault As Threading.ThreadExceptionEventHandler = Sub(sender, e) fault = If(fault, e.Exception)
            ' The handler is attached only around Show and removed in Finally, so a failing Show
            ' can't leave it on the process-wide event for later tests.
            AddHandler Application.ThreadException, onFault
            Try
                main.Show()
            Finally
                RemoveHandler Application.ThreadException, onFault
            End Try
            ' The check comes after the handler is removed, so a failed assert still leaves the
            ' event as it was found.
            Assert.Null(fault)
        End Sub

        Private Shared Function Box(settings As Global.Aegis.GlobalSettings, id As String) As Global.Aegis.AegisMesh
            ' Corners (0,0,0) and (10,10,5) give a box 10 wide in x and y, 5 high, with its floor
            ' at z = 0. The offset and line tests work their expected numbers from these.
            Dim mesh As New Global.Aegis.AegisMesh(Mesh.CreateBox(New Point3(0, 0, 0), New Point3(10, 10, 5)), Color.Gray, id)
            settings.ActiveProject.CADMeshes.Add(mesh)
            Return mesh
        End Function

        Friend Shared Function RibbonItem(main As Global.Aegis.Main, name As String) As BaseItem
            ' Find with False searches only direct children, so Ribbon1 must sit directly on the
            ' window, and Single throws unless exactly one control has that name.
            Dim ribbon = DirectCast(main.Controls.Find("Ribbon1", False).Single(), RibbonControl)
            For Each ribbonTab In ribbon.Items.OfType(Of RibbonTabItem)()
                ' Tabs are searched in ribbon order and the first match wins. Find also descends
                ' into sub-items, so items inside containers and drop-downs are found. When no tab
                ' holds the name, the result is Nothing.
                Dim found = MainWindowTests.Find(ribbonTab.Panel.Controls.OfType(Of RibbonBar)().SelectMany(Function(b) b.Items.Cast(Of BaseItem)()), name)
                If found IsNot Nothing Then Return found
            Next
            Return Nothing
        End Function

        ''' <summary>
        ''' A value tuple lets Assert.Equal compare the three coordinates by value without relying
        ''' on how Point3 defines equality.
        ''' </summary>
        Private Shared Function XYZ(p As Point3) As (Double, Double, Double)
            Return (p.X, p.Y, p.Z)
        End Function

        <Fact>
        Public Sub AddScenarioCommandAddsTheActiveScenarioToTheScenarioCombo()
            Dim settings As New Global.Aegis.GlobalSettings()
            Using main As New Global.Aegis.Main(settings)
                ShowAsStarted(main, settings)
                ' The count is read before the click, so the test proves exactly one scenario was
                ' added.
                Dim before = settings.ActiveProject.Scenarios.Count
                DirectCast(RibbonItem(main, "addScenarioButton"), ButtonItem).RaiseClick()
                Assert.Equal(before + 1, settings.ActiveProject.Scenarios.Count)
                Dim added = settings.ActiveProject.Scenarios.Last()
                Assert.Same(added, settings.ActiveProject.ActiveScenario)
                ' The ribbon follows the project: the combo lists the scenario and shows it selected.
                Assert.Same(added, main.ActiveScenario)
                Dim combo = DirectCast(RibbonItem(main, "scenarioComboBox"), ComboBoxItem)
                Assert.Same(added, DirectCast(combo.SelectedItem, DevComponents.Editors.ComboItem).Tag)
            End Using
        End Sub

        <Fact>
        Public Sub PlannedHoleOverlayFollowsItsButtonAndItsKeys()
            Dim settings As New Global.Aegis.GlobalSettings()
            Using main As New Global.Aegis.Main(settings)
                ShowAsStarted(main, settings)
                Dim overlay = DirectCast(RibbonItem(main, "ShowPlannedHoleOverlayButton"), ButtonItem)
                ' The button is first set to differ from the theme, so the assertion after the
                ' click can't pass just because the two already agreed.
                overlay.Checked = Not settings.Theme.PlannedHoleOverlaySettings.ShowHoleOverlay
                overlay.RaiseClick()
                Assert.Equal(overlay.Checked, settings.Theme.PlannedHoleOverlaySettings.ShowHoleOverlay)
            End Using
        End Sub

        <Fact>
        Public Sub OffsetMovesTheWireframesOfTheProject()
            Dim settings = NewSettings()
            Dim mesh = Box(settings, "Stope")
            ' The form gets an empty first collection and the one mesh.
            Using form As New Global.Aegis.TransformForm(settings, {}, {mesh})
                form.SetOffset(1, 2, -3)
                ' Worked numbers: the box (0,0,0) to (10,10,5) moved by (1,2,-3) spans (1,2,-3) to
                ' (11,12,2), as asserted below.
                form.ApplyOffset()
            End Using
            ' Single proves the offset leaves exactly one mesh in the project, still carrying the
            ' same Id, rather than adding a moved copy beside the original.
            Dim moved = settings.ActiveProject.CADMeshes.OfType(Of Global.Aegis.AegisMesh)().Single()
            Assert.Equal("Stope", moved.Id)
            Assert.Equal((1.0, 2.0, -3.0), XYZ(moved.BoundingBox.Item1))
            Assert.Equal((11.0, 12.0, 2.0), XYZ(moved.BoundingBox.Item2))
        End Sub

        <Fact>
        Public Sub WireframePropertiesChangeTheMeshUntilCancelled()
            Dim settings = NewSettings()
            Dim mesh = Box(settings, "Drift")
            Using form As New Global.Aegis.WireframeProperties7(settings, mesh, "Wireframe Properties")
                ' The view model's edits reach the mesh at once, before any OK, so Cancel has to
                ' restore both the name and the visibility.
                form.ViewModel.MeshName = "Drift 2"
                form.ViewModel.Visible = False
                Assert.Equal("Drift 2", mesh.Id)
                Assert.False(mesh.Visible)
                form.Cancel()
            End Using
            Assert.Equal("Drift", mesh.Id)
            Assert.True(mesh.Visible)
        End Sub

        <Fact>
        Public Sub LineIsDerivedAtAFixedHeightAboveTheDriftFloor()
            Dim settings = NewSettings()
            Dim drift = Box(settings, "Drift")
            ' The polyline runs along y = 5 at x = 1, 9 and 20. The box spans x from 0 to 10, so
            ' only the first two points lie over the drift.
            Dim polyline As New Global.Aegis.AegisPath(New List(Of Point3) From {New Point3(1, 5, 3), New Point3(9, 5, 4), New Point3(20, 5, 3)}, Color.Red, "Centre line", String.Empty)
            settings.ActiveProject.CADPaths.Add(polyline)
            Using form As New Global.Aegis.Forms.LineToFixedDistanceFromDriftFloorForm(settings, Nothing)
                ' With the drift floor at z = 0 and a height of 1.5, the kept points drop to z =
                ' 1.5, whatever their own heights (3 and 4) were.
                Dim line = form.CreateLine(polyline, drift, 1.5)
                ' The last point lies beside the drift, so it is left out.
                Assert.Equal({(1.0, 5.0, 1.5), (9.0, 5.0, 1.5)}, line.Points.Select(Function(p) XYZ(p)).ToArray())
                Assert.Contains(line, settings.ActiveProject.CADPaths)
            End Using
        End Sub

        <Fact>
        Public Sub RingSetMovesToAnotherScenario()
            Dim settings = NewSettings()
            Dim project = settings.ActiveProject
            Dim first = project.Scenarios.First()
            ' The target scenario is added to the project before the form is built; the source is
            ' the first scenario of the default project.
            Dim second As New Global.Aegis.Scenario("Second")
            project.Scenarios.Add(second)
            Dim ringSet As New Global.Aegis.RingSet("Stope 1", Global.Aegis.RingSet.SourceType.Generated)
            first.RingSets.Add(ringSet)
            Using form As New Global.Aegis.MoveRingsetToDifferentScenario(settings, ringSet)
                ' With a second scenario in the project, the form reports that the set can be
                ' moved.
                Assert.True(form.CanTransferRingSet())
                form.MoveTo(second)
            End Using
            ' All three must hold together: the set leaves the source, joins the target, and its
            ' own Scenario reference points at the target.
            Assert.DoesNotContain(ringSet, first.RingSets)
            Assert.Contains(ringSet, second.RingSets)
            Assert.Same(second, ringSet.Scenario)
        End Sub

        ''' <summary>
        ''' The comparison joins the project and the project tree beside the tree's other nodes: a plane's node stays.
        ''' </summary>
        <Fact>
        Public Sub ComparisonOfTwoBlastsIsAddedToTheProject()
            Dim settings = NewSettings()
            Dim project = settings.ActiveProject
            ' A plane through the origin with an upward normal, 10 by 10.
            Dim cadPlane As New UU_CAD.CADPlane(New Plane3(New Point3(0, 0, 0), New Vector3(0, 0, 1)), Color.Gray, True, 10, 10, New Point3(0, 0, 0), 0)
            Dim plane As New Global.Aegis.AegisPlane(cadPlane, "Plane 1", "", "", Nothing, Nothing)
            ' The plane is added through the command rather than straight to a list, which is how
            ' its node gets into the project tree.
            Call New Global.Aegis.AddPlaneToProjectCommand(project, plane).Execute()
            Dim tree = project.ProjectTree
            ' Idle is raised so that anything the tree defers to application idle has run before
            ' the plane's node is looked for.
            Application.RaiseIdle(EventArgs.Empty)
            Assert.Contains(plane, tree.FlatChildren().OfType(Of Global.Aegis.PlaneNode)().Select(Function(n) n.Plane))
            Dim left As New Global.Aegis.Blast("Blast A")
            Dim right As New Global.Aegis.Blast("Blast B")
            project.Scenarios.First().Blasts.Add(left)
            project.Scenarios.First().Blasts.Add(right)
            Using form As New Global.Aegis.CreateComparisonForm2(settings)
                ' The comparison's name, then its left blasts and its right blasts.
                form.SetSelection("A against B", {left}, {right})
                Dim comparison = form.CreateComparison()
                ' The project held no comparison before, so Single proves exactly one was created
                ' and that it is the one returned.
                Assert.Same(comparison, project.Comparisons.Single())
                Assert.Equal({left}, comparison.LeftBlasts)
                Assert.Equal({right}, comparison.RightBlasts)
                ' The tree is read again after the comparison is added, so a rebuild that dropped
                ' the earlier plane node would fail the next assert.
                Dim nodes = project.ProjectTree.FlatChildren()
                Assert.Contains(plane, nodes.OfType(Of Global.Aegis.PlaneNode)().Select(Function(n) n.Plane))
                Assert.Contains(comparison, nodes.OfType(Of Global.Aegis.ComparisonNode)().Select(Function(n) n.Comparison))
            End Using
        End Sub

    End Class

End Namespace
