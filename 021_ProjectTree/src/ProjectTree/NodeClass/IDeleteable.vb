Namespace ProjectTree.NodeClass
''' <summary>
''' Delete interface for nodes
''' </summary>
Public Interface IDeleteable
    ''' <summary>
    ''' Deletes the node, delete question popup is also displayed
    ''' </summary>
    Sub Delete()
    ''' <summary>
    ''' Deletes the nodes
    ''' Delete question popup is according to confirm_delete parameter
    ''' </summary>
    Sub Delete(ByVal confirm_delete As Boolean)
    ''' <summary>
    ''' Returns if this node can be deleted
    ''' </summary>
    ReadOnly Property AllowDelete() As Boolean
End Interface
End Namespace
