' Contract for a node's secondary mesh: its color, transparency, visibility, an empty-state flag
' and deletion.
Namespace ProjectTree.NodeClass
Public Interface ISecondaryMeshDisplay
    Property Color() As Color
    ReadOnly Property AllowTransparent() As Boolean
    Property Visible() As Boolean
    ReadOnly Property NothingToDisplay() As Boolean
    ReadOnly Property AllowDelete() As Boolean
    Sub DeleteMesh()
End Interface
End Namespace
