Namespace Aegis.MainWindow

    ''' <summary>The wireframes tab's mesh tools: a tool begun from its command readies the project's wireframes for picking.</summary>
    Public Class WireframesTabTests

        <Fact>
        Public Sub MeshCleanCommandDimsEveryWireframeForPicking()
            Using window As New RibbonWindow()
                window.Mesh.brightness = UU_CAD.Intensity.Normal
                window.Item(Of DevComponents.DotNetBar.ButtonItem)("MeshWeldButton").RaiseClick()
                Assert.Equal(UU_CAD.Intensity.Dark, window.Mesh.brightness)
                Assert.Empty(Global.Aegis.MeshCleanState.getInstance().SelectionSet)
            End Using
        End Sub

        <Fact>
        Public Sub DriftApproximationTakesTheWireframePickedInItsWireframeTree()
            Using window As New RibbonWindow()
                Dim form = window.Click(Of Global.Aegis.DriftApproximationForm)("driftApproximationButton")
                Dim meshes = DirectCast(form.Controls.Find("meshSandComboControl", True).Single(), Global.Aegis.WireframeComboTree)
                Dim voids = meshes.Nodes(1)
                meshes.Tree.SelectedNode = voids.Nodes(0)
                Assert.Same(window.Mesh, form.Mesh)
            End Using
        End Sub

    End Class

End Namespace
