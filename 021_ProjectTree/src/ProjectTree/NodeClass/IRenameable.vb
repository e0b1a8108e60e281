Namespace ProjectTree.NodeClass
''' <summary>
''' Node rename interface
''' </summary>
Public Interface IRenameable
    ''' <summary>
    ''' Normally node's ID can be changed
    ''' </summary>
    Property Id() As String
    ''' <summary>
    ''' Returns if ID can be changed
    ''' </summary>
    ReadOnly Property AllowRename() As Boolean
End Interface
End Namespace
