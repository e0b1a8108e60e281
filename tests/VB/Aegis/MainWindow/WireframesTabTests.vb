Imports System.Reflection
Imports DevComponents.DotNetBar
Imports UUBase.Common.Math.Geometry

Namespace Aegis.MainWindow

    ''' <summary>The wireframes tab's mesh tools: a tool begun from its command readies the project's wireframes for picking.</summary>
    Public Class WireframesTabTests

        Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public

        Private Shared Function Member(Of T)(owner As Object, name As String) As T
            Return CType(owner.GetType().GetProperty(name, Flags).GetValue(owner), T)
        End Function

        ''' <summary>Runs work on the modal window that open shows (from a timer of this thread), then closes it.</summary>
        Private Shared Sub WhileShown(Of TForm As Form)(open As Action, work As Action(Of TForm))
            Dim failure As Exception = Nothing
            Using timer As New Timer() With {.Interval = 50}
                AddHandler timer.Tick, Sub()
                                           Dim form = Application.OpenForms.OfType(Of TForm)().FirstOrDefault()
                                           If form Is Nothing Then Return
                                           timer.Stop()
                                           Try
                                               work(form)
                                           Catch ex As Exception
                                               failure = ex
                                           End Try
                                           form.Close()
                                       End Sub
                timer.Start()
                open()
            End Using
            If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
        End Sub

        <Fact>
        Public Sub MeshCleanCommandDimsEveryWireframeForPicking()
            Using window As New RibbonWindow()
                window.Mesh.brightness = UU_CAD.Intensity.Normal
                window.Item(Of ButtonItem)("MeshWeldButton").RaiseClick()
                Assert.Equal(UU_CAD.Intensity.Dark, window.Mesh.brightness)
                Assert.Empty(Global.Aegis.MeshCleanState.getInstance().SelectionSet)
            End Using
        End Sub

        <Fact>
        Public Sub VoxelizingTakesTheEdgeTypedInTheProjectsUnitAndOkAddsTheResult()
            Using window As New RibbonWindow()
                ' The form the voxelize tool opens on the wireframe picked.
                Dim form As New Global.Aegis.VoxelizeMeshForm(window.Settings, window.Mesh)
                form.Show()
                form.Width = 1600
                Dim edge = Member(Of Global.CalteNor.DoubleUnitInput3)(form, "dui_voxel_edge_length")
                Dim box = RibbonWindow.Inner(Of Controls.TextBoxX)(edge)
                ' The project is imperial: the edge is typed in feet.
                Assert.Equal("ft", edge.DisplayUnitString)
                box.Focus()
                box.Text = "2"
                Member(Of ButtonX)(form, "btn_start_stop").Focus()
                Assert.Equal(0.6096, edge.BaseValue, 6)
                TestUIThread.Enter()
                Member(Of ButtonX)(form, "btn_start_stop").PerformClick()
                Dim ok = Member(Of ButtonX)(form, "btn_ok")
                Assert.True(TestUIThread.WaitFor(Function() ok.Enabled))
                ok.PerformClick()
                Dim result = window.Settings.ActiveProject.CADMeshes.OfType(Of Global.Aegis.AegisMesh)().Single(Function(m) m IsNot window.Mesh)
                Assert.Equal("Stope CMS", result.Id)
                Assert.True(result.triangleIndices.Count > 0)
                Assert.True(Math.Abs(result.Volume) > 0.5 * Math.Abs(window.Mesh.Volume))
            End Using
        End Sub

        <Fact>
        Public Sub SplitMeshCutsThePickedWireframeAtTheTickedRingsAndOkAddsThePieces()
            Using window As New RibbonWindow()
                Dim form = window.Click(Of Global.Aegis.SplitMeshForm)("MeshSplitButton")
                ' The rings are handed on as the ring tree's tick handler does (its ring rows show their check box in
                ' another cell than the one it reads back), then the stope is picked in the wireframe tree.
                Dim rings = RibbonWindow.Inner(Of Global.Aegis.BMESelectRingsControl)(form)
                Assert.Equal(2, rings.Controller.Scenario.RingSets.Single().RingEntities.Count)
                rings.Controller.UpdateSelectedRings(rings.Controller.Scenario.RingSets.Single().RingEntities.ToList())
                Dim meshes = Member(Of Global.Aegis.WireframeComboTree)(form, "WireframeComboTree1")
                Member(Of Control)(form, "textbox_group_name").Text = "Stope pieces"
                TestUIThread.Enter()
                meshes.Tree.SelectedNode = meshes.Nodes(1).Nodes(0)
                Dim ok = Member(Of ButtonX)(form, "okButton")
                Assert.True(TestUIThread.WaitFor(Function() ok.Enabled))
                ' OK tells that the pieces were added: its message box is closed as it shows.
                Using closer As New Timer() With {.Interval = 50}
                    AddHandler closer.Tick, Sub()
                                                For Each box In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Owner Is form).ToList()
                                                    box.Close()
                                                Next
                                            End Sub
                    closer.Start()
                    ok.PerformClick()
                End Using
                ' The rings at y = 0 and y = 3 cut the stope (y from -5 to 5) in three.
                Dim pieces = window.Settings.ActiveProject.CADMeshes.OfType(Of Global.Aegis.AegisMesh)().Where(Function(m) m.GroupName = "Stope pieces").ToList()
                Assert.Equal(3, pieces.Count)
                Assert.Equal(window.Mesh.Volume, pieces.Sum(Function(p) p.Volume), 3)
            End Using
        End Sub

        <Fact>
        Public Sub DriftApproximationComputesAroundTheWireframePickedInItsWireframeTree()
            Using window As New RibbonWindow()
                Dim form = window.Click(Of Global.Aegis.DriftApproximationForm)("driftApproximationButton")
                ' The form posts its work back to the context it was made on; Mono's hands posts to the thread that
                ' first made one, so the test thread's own stands in for it.
                TestUIThread.Enter()
                form.GetType().GetField("uiSynchronizationContext", Flags).SetValue(form, Threading.SynchronizationContext.Current)
                Dim meshes = DirectCast(form.Controls.Find("meshSandComboControl", True).Single(), Global.Aegis.WireframeComboTree)
                Dim voids = meshes.Nodes(1)
                meshes.Tree.SelectedNode = voids.Nodes(0)
                Assert.Same(window.Mesh, form.Mesh)
                Dim ok = DirectCast(form.Controls.Find("okButton", True).Single(), Control)
                Assert.True(TestUIThread.WaitFor(Function() ok.Enabled))
                Dim approximation = window.Settings.ActiveProject.CADMeshes.OfType(Of Global.Aegis.AegisMesh)().Single(Function(m) m IsNot window.Mesh)
                Assert.Equal(Global.Aegis.AegisMesh.MeshType.Unspecified, approximation.Type)
                Assert.True(approximation.triangleIndices.Count > 0)
            End Using
        End Sub

        <Fact>
        Public Sub LinesFromRingsJoinThePointsPickedOnEachRing()
            Using window As New RibbonWindow()
                Dim before = window.Settings.ActiveProject.CADPaths.ToList()
                WhileShown(Of Global.Aegis.BuildLines)(
                    Sub() window.Item(Of ButtonItem)("FromRingsMenuItem").RaiseClick(),
                    Sub(form)
                        Dim tree = Member(Of Global.Aegis.LightProjectTree)(form, "ScenariosTree")
                        Dim view = Member(Of Global.Aegis.HoleLayoutControl)(form, "HoleLayoutControl1")
                        Dim click = view.GetType().GetMethod("OnMouseClick", Flags)
                        ' The active scenario's ring set's rings, one after the other.
                        For Each ring In tree.Nodes(0).Nodes(0).Nodes.Cast(Of DevComponents.AdvTree.Node)().ToList()
                            tree.SelectedNode = ring
                            Application.DoEvents()
                            click.Invoke(view, {New MouseEventArgs(MouseButtons.Left, 1, view.Width \ 2, view.Height \ 2, 0)})
                        Next
                        Member(Of ButtonItem)(form, "AddNewLinesButton").RaiseClick()
                    End Sub)
                Dim line = window.Settings.ActiveProject.CADPaths.OfType(Of Global.Aegis.AegisPath)().Single(Function(p) Not before.Contains(p))
                ' One point on each ring's plane (y = 0 and y = 3).
                Assert.Equal(0, line.Points(0).y, 6)
                Assert.Equal(3, line.Points(1).y, 6)
            End Using
        End Sub

    End Class

End Namespace
