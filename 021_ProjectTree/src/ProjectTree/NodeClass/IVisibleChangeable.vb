Namespace ProjectTree.NodeClass
''' <summary>
''' Node's Visible interface
''' </summary>
Public Interface IVisibleChangeable
    ''' <summary>
    ''' Node's visible value
    ''' </summary>
    Property Visible() As Boolean
End Interface
End Namespace
