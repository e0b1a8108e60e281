Namespace ProjectTree.NodeClass
''' <summary>
''' Interface for nodes which can have their color changed
''' </summary>
Public Interface IColorizable
    ''' <summary>
    ''' Node's color
    ''' </summary>
    Property Color() As Color
    ''' <summary>
    ''' Returns if the node's color can be transparent
    ''' </summary>
    ReadOnly Property AllowTransparent() As Boolean

End Interface
End Namespace
