' Lets a node get and set its mesh type classification.
Namespace ProjectTree.NodeClass

    Public Interface IClassifyMesh
        Property MeshType() As MeshProjectTreeNode.MeshTypeValues
    End Interface
End Namespace
