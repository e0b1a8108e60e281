Imports DevComponents.DotNetBar
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry

Namespace Aegis.Views

    ''' <summary>
    ''' The views as the main window joins them: a project with a wireframe and a ring set of loaded,
    ''' primed rings, opened in the started window; the ring picked in the ribbon is drawn in the ring
    ''' view, the ring set in the plan and long-section views, and the wireframe and rings stand in the
    ''' 3-D view.
    ''' </summary>
    Public Class MainWindowViewsTests

        Shared Sub New()
            Global.Aegis.Scenario.DEFAULT_PREFIX = "Scenario"
        End Sub

        Private Shared ReadOnly Anfo As New Explosive("ANFO", "ANFO", 850, 3.7, Nothing) With {.Color = Color.Orange}

        ''' <summary>A ring of three holes fanned up from y = y0, each charged from 2 m to 8 m and primed.</summary>
        Private Shared Function NewRing(id As String, y0 As Double) As Ring
            Dim ring As New Ring(id) With {.plane = New Plane3(New Point3(0, y0, 0), New Vector3(0, 1, 0))}
            For i As Integer = 0 To 2
                Dim hole As New Hole("H" & (i + 1), New Polyline({New Point3(i * 2.0, y0, 0), New Point3(i * 4.0 - 2, y0, 10)}), 0.045)
                ring.Holes.Add(hole)
                Dim charge As New Charge(hole.Polyline.CloneSection(2.0, 8.0), Anfo, 0.04)
                hole.addCharge(charge)
                charge.primingPoints.Add(New PrimingPoint(1, charge, Nothing, Nothing, 1, 1))
            Next
            Return ring
        End Function

        Private Shared Function NewProject(settings As Global.Aegis.GlobalSettings, ByRef ringSet As Global.Aegis.RingSet) As Global.Aegis.Project
            Dim project = settings.CreateDefaultProject()
            project.Metric = True
            project.CADMeshes.Add(New Global.Aegis.AegisMesh(Mesh.CreateBox(New Point3(-4, -2, -1), New Point3(8, 8, 12)), Color.Gray, "Stope"))
            Dim line As New Global.Aegis.AegisPath(New List(Of Point3) From {New Point3(2, -5, 1), New Point3(2, 10, 1)}, Color.Red, "RL", String.Empty)
            Dim stope As New Global.Aegis.RingSet("Stope 1", Global.Aegis.RingSet.SourceType.Generated, String.Empty, line, New DrillRig("R", "Rig", 1.8, 20, 1.6))
            project.ActiveScenario.RingSets.Add(stope)
            Dim entities = {0.0, 3.0, 6.0}.Select(Function(y, i) New Global.Aegis.RingEntity(stope, NewRing("R" & (i + 1), y)) With {.ReferencePoint = New Point3(2, y, 1)}).ToArray()
            Call New Global.Aegis.AddRingsToRingsetCommand(entities, stope).Execute()
            ringSet = stope
            Return project
        End Function

        Private Shared Function RibbonItem(main As Global.Aegis.Main, name As String) As BaseItem
            Dim ribbon = DirectCast(main.Controls.Find("Ribbon1", False).Single(), RibbonControl)
            Return Global.Tests.Aegis.MainWindow.MainWindowTests.Find(ribbon.Items.OfType(Of RibbonTabItem)().SelectMany(Function(t) t.Panel.Controls.OfType(Of RibbonBar)().SelectMany(Function(b) b.Items.Cast(Of BaseItem)())), name)
        End Function

        Private Shared Iterator Function AllControls(parent As Control) As IEnumerable(Of Control)
            For Each child As Control In parent.Controls
                Yield child
                For Each inner In AllControls(child)
                    Yield inner
                Next
            Next
        End Function

        ''' <summary>Paints the view as the screen would; a fault while drawing fails the test.</summary>
        Private Shared Sub Paint(view As Control)
            Using bmp As New Bitmap(view.Width, view.Height)
                view.DrawToBitmap(bmp, New Rectangle(0, 0, view.Width, view.Height))
            End Using
        End Sub

        <Fact>
        Public Sub RingSetOpenedInTheWindowIsDrawnInTheRingPlanLongSectionAnd3DViews()
            Dim settings As New Global.Aegis.GlobalSettings()
            Using main As New Global.Aegis.Main(settings)
                main.FlatFileRepository = New Global.UUBase.Data.Core.Files.CompressedFlatFileRepositoryService(Global.Aegis.ProjectConstants.DefaultDatabasePath)
                main.FlatFileRepository.Load()
                settings.ActiveRepository = main.FlatFileRepository
                main.Show()
                For Each button In {"Display3DViewButton", "DisplayPlanViewButton", "DisplayLongSectionViewButton", "DisplayRingSectionViewButton"}
                    DirectCast(RibbonItem(main, button), ButtonItem).RaiseClick()
                Next

                Dim ringSet As Global.Aegis.RingSet = Nothing
                Dim project = NewProject(settings, ringSet)
                settings.ActiveProject = project
                settings.InteractionObject.ActiveStope = ringSet
                ' The ribbon lists the rings of the active ring set; the second one is picked there.
                Dim rings = DirectCast(RibbonItem(main, "ringComboBox"), ComboBoxItem)
                Assert.Equal(3, rings.Items.Count)
                rings.SelectedIndex = 1
                Dim picked = ringSet.RingEntities(1)
                Assert.Same(picked, settings.InteractionObject.ActiveRingEntity)

                Dim controls = AllControls(main).ToList()
                Dim ringView = controls.OfType(Of Global.Aegis.HoleLayoutControl)().Single()
                Paint(ringView)
                Assert.Same(picked.Ring, ringView.Renderer.Ring)
                Dim charge = picked.Ring.Holes(1).Charges(0)
                Dim primer = ringView.Renderer.Viewport.Model2DToScreen(ringView.Renderer.To2d(charge.primingPoints(0).Position))
                Assert.Same(charge.primingPoints(0), ringView.Renderer.GetPrimerNearest(primer.X, primer.Y))

                Dim sections = controls.OfType(Of Global.Aegis.StopeLayoutControl)().ToList()
                Assert.Equal(New Global.Aegis.StopeLayoutControl.ViewType() {Global.Aegis.StopeLayoutControl.ViewType.PlanView, Global.Aegis.StopeLayoutControl.ViewType.LongSection}, sections.Select(Function(s) s.View).OrderBy(Function(v) v).ToArray())
                For Each section In sections
                    Paint(section)
                    Assert.Same(picked, section.Renderer.SelectedRing)
                    ' Holes crossing the section are drawn in the theme's colour.
                    Assert.Equal(settings.Theme.SlicedHoleColor, section.Renderer.SlicedHoleColor)
                Next

                ' The 3-D view holds the project's wireframe and rings, and takes a wireframe added later.
                Dim viewport = controls.OfType(Of Global.UU_CAD.CADViewportControl)().Single()
                Assert.Same(project.CADMeshes, viewport.CADMeshes)
                Assert.Same(project.CADEntities, viewport.CADEntities)
                Dim scene = controls.OfType(Of devDept.Eyeshot.Design)().Single()
                Assert.Equal(1 + 3, scene.Entities.Count)
                project.CADMeshes.Add(New Global.Aegis.AegisMesh(Mesh.CreateBox(New Point3(20, 0, 0), New Point3(22, 2, 2)), Color.Blue, "Pillar"))
                Assert.Equal(2 + 3, scene.Entities.Count)
            End Using
        End Sub

    End Class

End Namespace
