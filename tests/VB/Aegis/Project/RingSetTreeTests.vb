Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry
Imports ProjectTree.NodeClass
Imports AegisProject = Aegis.Project

Namespace Aegis.Project

    ''' <summary>
    ''' Rings appended to a ring set (and taken away again by undo) show under the ring set's
    ''' project-tree node: the ring set tells its node that its structure changed.
    ''' </summary>
    Public Class RingSetTreeTests

        <Fact>
        Public Sub RingsAddedToARingSetAppearUnderItsTreeNodeAndLeaveOnUndo()
            Dim project As New AegisProject()
            Dim ringSet As New Global.Aegis.RingSet("Stope 1", Global.Aegis.RingSet.SourceType.Generated, referenceLine:=New Global.Aegis.AegisPath({New Point3(0, -1, 0), New Point3(0, 10, 0)}, Color.Black, "Drive", ""))
            project.ActiveScenario.RingSets.Add(ringSet)
            Dim node As New Global.Aegis.RingSetNode(ringSet, project)
            Dim ring As New Ring("R1") With {.plane = New Plane3(New Point3(0, 0, 0), New Vector3(0, 1, 0))}

            Dim add As New Global.Aegis.AddRingsToRingsetCommand({New Global.Aegis.RingEntity(ringSet, ring)}, ringSet)
            add.Execute()
            Assert.Single(node.Children.OfType(Of RingCollectionTreeNode)().Single().Children)

            add.Undo()
            Assert.Empty(node.Children.OfType(Of RingCollectionTreeNode)().Single().Children)
        End Sub

    End Class

End Namespace
